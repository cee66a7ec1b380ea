''' <summary>
''' A form that declares no members of its own, so it behaves as a plain Form.
''' </summary>
Public Class CartonizeTFForm

End Class
