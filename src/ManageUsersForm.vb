' Edits the user names stored in My.Settings.UserList. Load copies the stored names into the list
' box, and add and remove change only the list box. The whole list is written back to the settings
' when the form closes, however it is closed, and then Form1 is told to reload.
Imports System.Collections.Specialized
Public Class ManageUsersForm

    Private Sub ManageUsersForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstUsers.Items.Clear()
        If My.Settings.UserList IsNot Nothing Then
            lstUsers.Items.AddRange(My.Settings.UserList.Cast(Of String)().ToArray())
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim newUser As String = txtNewUser.Text.Trim()
        ' Items.Contains compares with Equals, so names that differ only in case are both
        ' accepted.
        If Not String.IsNullOrWhiteSpace(newUser) AndAlso Not lstUsers.Items.Contains(newUser) Then
            lstUsers.Items.Add(newUser)
            txtNewUser.Clear()
        End If
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If lstUsers.SelectedItem IsNot Nothing Then
            lstUsers.Items.Remove(lstUsers.SelectedItem)
        End If
    End Sub

    Private Sub ManageUsersForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Save users to Settings
        Dim col As New StringCollection()
        ' The saved list is a fresh collection in list box order, so removed names drop out
        ' entirely.
        For Each item As String In lstUsers.Items
            col.Add(item)
        Next
        My.Settings.UserList = col
        My.Settings.Save()

        ' Auto-refresh Form1
        If Form1.CurrentInstance IsNot Nothing Then
            Form1.CurrentInstance.ReloadSettingsData()
        End If
    End Sub

End Class
