Imports OfficeOpenXml

Public Class ToolbarTests
    Inherits FormTests

    <Fact>
    Public Sub ConcatenateTemplateIsAWorkbook()
        Dim file = Path.Combine(dir, "Concatenate.xlsm")
        ' The embedded template is written to disk so EPPlus can open it. A single worksheet shows
        ' it reads as a workbook.
        IO.File.WriteAllBytes(file, Global.ICQA.My.Resources.ConcatenateTemplate)
        Using package As New ExcelPackage(New FileInfo(file))
            Assert.Equal(1, package.Workbook.Worksheets.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CartonizeTFOpens()
        ' This only checks the form's caption.
        Assert.Equal("CartonizeTF", Shown(New Global.ICQA.CartonizeTFForm()).Text)
    End Sub

End Class
