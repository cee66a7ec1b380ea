Imports System.Reflection

''' <summary>
''' Test helpers: a fresh working directory for the path files, reflection into private members,
''' and a timer that answers what a step opens. Under Mono a message box is a Form in OpenForms.
''' </summary>
Friend Module Ui

    Friend Function NewWorkDir() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "icqa_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Directory.SetCurrentDirectory(dir)
        Return dir
    End Function

    ''' <summary>A private field, or the property that stands for a WithEvents field.</summary>
    Friend Function GetPrivate(Of T)(obj As Object, name As String) As T
        Dim field = obj.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        If field IsNot Nothing Then Return CType(field.GetValue(obj), T)
        Return CType(obj.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj), T)
    End Function

    Friend Sub CallPrivate(obj As Object, name As String, ParamArray args() As Object)
        obj.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(obj, args)
    End Sub

    ''' <summary>
    ''' Runs a step, closes every message box it opens and hands each other form it opens to
    ''' onForm once, from the form's own loop, and then closes it. Returns the texts of the message
    ''' boxes; what onForm throws is thrown here.
    ''' </summary>
    Friend Function Run(stepAction As Action, Optional onForm As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim failure As Exception = Nothing
        Dim seen As New HashSet(Of Form)(Windows.Forms.Application.OpenForms.Cast(Of Form)())
        Using t As New Timer With {.Interval = 30}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not seen.Add(f) Then Continue For
                                       If f.GetType().Name = "MessageBoxForm" Then
                                           texts.Add(GetPrivate(Of String)(f, "msgbox_text"))
                                           f.Close()
                                       ElseIf onForm IsNot Nothing Then
                                           f.BeginInvoke(New MethodInvoker(Sub()
                                                                               Try
                                                                                   onForm(f)
                                                                               Catch ex As Exception
                                                                                   failure = ex
                                                                               End Try
                                                                               f.Close()
                                                                           End Sub))
                                       End If
                                   Next
                               End Sub
            t.Start()
            stepAction()
            Windows.Forms.Application.DoEvents()
        End Using
        If failure IsNot Nothing Then Throw failure
        Return texts
    End Function

    ''' <summary>Shows a form the way the toolbar does and lets its Load run.</summary>
    Friend Function Shown(Of T As Form)(frm As T) As T
        frm.Show()
        Windows.Forms.Application.DoEvents()
        Return frm
    End Function

    ''' <summary>The newest file in the temp folder that matches the pattern and was written after since.</summary>
    Friend Function NewestExport(pattern As String, since As DateTime) As String
        Return New DirectoryInfo(Path.GetTempPath()).GetFiles(pattern).
            Where(Function(f) f.LastWriteTime >= since).
            OrderByDescending(Function(f) f.LastWriteTime).Select(Function(f) f.FullName).FirstOrDefault()
    End Function

End Module

''' <summary>
''' Each test starts in a fresh working directory and closes the forms it left open.
''' </summary>
Public MustInherit Class FormTests
    Implements IDisposable

    Protected ReadOnly dir As String = NewWorkDir()

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
    End Sub

End Class
