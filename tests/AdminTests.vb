Imports System.Collections.Specialized

Public Class AdminTests
    Inherits FormTests

    <Fact>
    Public Sub ShowsTheSavedPathsAndSavesTheTrimmedDCNumberForTheOpenAdjustmentForm()
        ' The spaces and newline around the path must not appear in the label.
        File.WriteAllText("sku_path.txt", " /data/skus.csv " & vbLf)
        File.WriteAllText("store_path.txt", "/data/stores.csv")
        Global.ICQA.My.Settings.DCNumber = "6001"
        ' The Adjustment Form opens first so the DC save can reload it through CurrentInstance.
        Dim adjustment = Shown(New Global.ICQA.Form1())
        Dim admin = Shown(New Global.ICQA.AdminForm())
        Assert.Equal("Current SKU path: /data/skus.csv", admin.lblPath.Text)
        Assert.Equal("Current Store List path: /data/stores.csv", admin.lblStorepath.Text)

        ' The spaces around the number check that the saved value is trimmed.
        admin.txtDCNumber.Text = " 7002 "
        Assert.Equal({"DC Number saved: 7002"}, Run(Sub() admin.btnSaveDCNumber.PerformClick()))
        Assert.Equal("7002", Global.ICQA.My.Settings.DCNumber)
        ' The open form's label changing shows that the save reloaded it.
        Assert.Equal("7002", adjustment.lblDCNumber.Text)
    End Sub

    <Fact>
    Public Sub ModifySkuWithoutAPathFileSaysSo()
        Dim admin = Shown(New Global.ICQA.AdminForm())
        ' With no sku_path.txt in the fresh directory, the label shows (none).
        Assert.Equal("Current SKU path: (none)", admin.lblPath.Text)
        Assert.Equal({"SKU path not found! Please select your SKU list first."}, Run(Sub() admin.btnEditSKU.PerformClick()))
    End Sub

    <Fact>
    Public Sub ManageUsersAddsRefusesRemovesAndSavesOnClose()
        Dim users As New StringCollection()
        users.Add("Ann")
        Global.ICQA.My.Settings.UserList = users
        Dim adjustment = Shown(New Global.ICQA.Form1())
        Dim frm = Shown(New Global.ICQA.ManageUsersForm())
        ' Bob and Cara are added and the blank name is refused. " Ann" is refused as a duplicate
        ' of Ann after trimming, while "ann" is kept, so the duplicate check respects case.
        For Each name In {"Bob", "  ", " Ann", "ann", "Cara"}
            frm.txtNewUser.Text = name
            frm.btnAdd.PerformClick()
        Next
        frm.lstUsers.SelectedItem = "Bob"
        frm.btnRemove.PerformClick()
        Assert.Equal({"Ann", "ann", "Cara"}, frm.lstUsers.Items.Cast(Of String)().ToArray())

        ' Users are saved on close rather than on each add, and the open Adjustment Form is
        ' reloaded.
        frm.Close()
        Assert.Equal({"Ann", "ann", "Cara"}, Global.ICQA.My.Settings.UserList.Cast(Of String)().ToArray())
        Assert.Equal({"Ann", "ann", "Cara"}, adjustment.cboAssociate.Items.Cast(Of String)().ToArray())
    End Sub

    <Fact>
    Public Sub DebugPanelSavesBothUrlsTrimmedAndKeepsTheVersion()
        Global.ICQA.My.Settings.UpdateExeUrl = ""
        Global.ICQA.My.Settings.LatestVersionUrl = ""
        Dim frm = Shown(New Global.ICQA.frmDebugSettings())
        ' Both URLs carry spaces to check that they are trimmed on save.
        frm.txtUpdateExeUrl.Text = " http://localhost/ICQA.exe "
        frm.txtLatestVersionUrl.Text = " http://localhost/version.txt "
        ' The version box is edited, but AppVersion must stay at 1.0.0.
        frm.txtAppVersion.Text = "9.9.9"
        Assert.Equal({"Settings saved. Restart program for changes to take effect."}, Run(Sub() frm.btnSave.PerformClick()))
        Assert.Equal("http://localhost/ICQA.exe", Global.ICQA.My.Settings.UpdateExeUrl)
        Assert.Equal("http://localhost/version.txt", Global.ICQA.My.Settings.LatestVersionUrl)
        Assert.Equal("1.0.0", Global.ICQA.My.Settings.AppVersion)
        ' Saving also closes the panel.
        Assert.True(frm.IsDisposed)
    End Sub

End Class
