''' <summary>
''' Shows the update settings for editing: on load the two update URLs and the app version fill text
''' boxes, and Save trims and stores only the two URLs, then closes the form.
''' </summary>
Public Class frmDebugSettings

    Private Sub frmDebugSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUpdateExeUrl.Text = My.Settings.UpdateExeUrl
        txtLatestVersionUrl.Text = My.Settings.LatestVersionUrl
        txtAppVersion.Text = My.Settings.AppVersion
    End Sub


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        My.Settings.UpdateExeUrl = txtUpdateExeUrl.Text.Trim()
        My.Settings.LatestVersionUrl = txtLatestVersionUrl.Text.Trim()
        My.Settings.Save()
        MessageBox.Show("Settings saved. Restart program for changes to take effect.", "Saved")
        Me.Close()

    End Sub
End Class
