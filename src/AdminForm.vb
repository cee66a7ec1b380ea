' Lets an administrator choose the SKU and store list CSV files, set the DC number and open the
' user and SKU editors. The two file paths are kept as plain text in sku_path.txt and
' store_path.txt, which resolve against the process's current directory, while the DC number goes
' into My.Settings. Load reads both files and the setting back into the labels and textbox, and
' the browse handlers overwrite the files. Saving the DC number also asks the running Form1 to
' reload its settings.
Imports System.IO
Public Class AdminForm

    ''' <summary>
    ''' Read once, when the class is first used; Load reads My.Settings.AppVersion directly rather
    ''' than this field.
    ''' </summary>
    Public Shared ReadOnly AppVersion As String = My.Settings.AppVersion

    Private Sub AdminForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The click handlers repeat these same literals, so renaming a file means changing every
        ' occurrence.
        Const skuFile As String = "sku_path.txt"
        Const storepathFile As String = "store_path.txt"

        lblVersion.Text = "Version " & My.Settings.AppVersion
        ' Show current path if it exists
        If System.IO.File.Exists(skuFile) Then
            lblPath.Text = "Current SKU path: " & System.IO.File.ReadAllText(skuFile).Trim()
        Else
            lblPath.Text = "Current SKU path: (none)"
        End If
        If System.IO.File.Exists(storepathFile) Then
            lblStorepath.Text = "Current Store List path: " & System.IO.File.ReadAllText(storepathFile).Trim()
        Else
            lblStorepath.Text = "Current Store List path: (none)"
        End If

        ' A blank or whitespace-only setting leaves the textbox showing its designer default.
        If Not String.IsNullOrWhiteSpace(My.Settings.DCNumber) Then
            txtDCNumber.Text = My.Settings.DCNumber
        End If
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Using ofd As New OpenFileDialog()
            ofd.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            ofd.Title = "Select SKU File"
            ofd.RestoreDirectory = True
            If ofd.ShowDialog() = DialogResult.OK Then
                ' Replaces the whole file with just the chosen path; readers trim it back out.
                System.IO.File.WriteAllText("sku_path.txt", ofd.FileName)
                lblPath.Text = "Current SKU path: " & ofd.FileName
                MessageBox.Show("SKU path saved: " & ofd.FileName)
            End If
        End Using
    End Sub

    Private Sub btnSetStorePath_Click(sender As Object, e As EventArgs) Handles btnSetStorePath.Click
        Using ofd As New OpenFileDialog()
            ofd.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            ofd.Title = "Select Store List File"
            ofd.RestoreDirectory = True
            If ofd.ShowDialog() = DialogResult.OK Then
                System.IO.File.WriteAllText("store_path.txt", ofd.FileName)
                lblStorepath.Text = "Current Store List path: " & ofd.FileName
                MessageBox.Show("Store List path saved: " & ofd.FileName)
            End If
        End Using
    End Sub

    Private Sub btnManageUsers_Click(sender As Object, e As EventArgs) Handles btnManageUsers.Click
        Dim manageUsersForm As New ManageUsersForm()
        manageUsersForm.ShowDialog()
    End Sub

    Private Sub btnSaveDCNumber_Click(sender As Object, e As EventArgs) Handles btnSaveDCNumber.Click
        ' The trimmed text is saved even when empty.
        My.Settings.DCNumber = txtDCNumber.Text.Trim()
        My.Settings.Save()
        MessageBox.Show("DC Number saved: " & txtDCNumber.Text.Trim())

        ' Auto-refresh Form1
        If Form1.CurrentInstance IsNot Nothing Then
            Form1.CurrentInstance.ReloadSettingsData()
        End If
    End Sub

    Private Sub btnEditSKU_Click(sender As Object, e As EventArgs) Handles btnEditSKU.Click
        Dim skuPath As String = ""
        ' Only existence is checked, so a file holding blank text passes and the editor receives
        ' an empty path.
        If System.IO.File.Exists("sku_path.txt") Then
            skuPath = System.IO.File.ReadAllText("sku_path.txt").Trim()
        Else
            MessageBox.Show("SKU path not found! Please select your SKU list first.", "Error")
            Exit Sub
        End If

        Dim editForm As New EditSKUForm(skuPath)
        editForm.ShowDialog()
    End Sub

End Class
