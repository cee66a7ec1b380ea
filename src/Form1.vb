Imports System.IO
Imports OfficeOpenXml

''' <summary>
''' The Adjustment Form picks an associate, looks up a SKU's description as it is typed, and exports
''' one adjustment row to a workbook in the temp folder.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The open Adjustment Form, or Nothing. AdminForm and ManageUsersForm reload it after they
    ''' save settings.
    ''' </summary>
    Public Shared CurrentInstance As Form1
    ''' <summary>
    ''' This table is replaced on each reload, not cleared. While it has no rows, every lookup
    ''' returns Nothing.
    ''' </summary>
    Private skuTable As New DataTable()

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This is set before the reload so other forms can find this one. FormClosed clears it
        ' again.
        CurrentInstance = Me
        ReloadSettingsData()
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CurrentInstance = Nothing
    End Sub

    ''' <summary>
    ''' Reads the user list, the DC number and the SKU list named in sku_path.txt. A missing path
    ''' file or CSV leaves the SKU list empty.
    ''' </summary>
    Public Sub ReloadSettingsData()
        ' The list is cleared first so a reload after users are saved replaces the names instead
        ' of appending them.
        cboAssociate.Items.Clear()
        If My.Settings.UserList IsNot Nothing Then
            cboAssociate.Items.AddRange(My.Settings.UserList.Cast(Of String)().ToArray())
        End If
        lblDCNumber.Text = My.Settings.DCNumber

        ' A fresh table is made before the checks, so a path that no longer exists empties the
        ' list instead of keeping the old rows.
        skuTable = New DataTable()
        If File.Exists("sku_path.txt") Then
            ' The path is trimmed because the file may end in a newline or carry spaces, as in "
            ' /data/skus.csv ".
            Dim skuPath As String = File.ReadAllText("sku_path.txt").Trim()
            If File.Exists(skuPath) Then skuTable = StoreLookupForm.LoadCsvToDataTable(skuPath)
        End If
        ' This looks up the SKU already in the box against the new list.
        ShowDescription()
    End Sub

    ''' <summary>
    ''' The SKU is the first column of the list and its description the second; Nothing when the
    ''' SKU is not listed.
    ''' </summary>
    Private Function FindDescription(sku As String) As String
        ' This is a linear scan where the first match wins, so a duplicated SKU gets the
        ' description of its earliest row.
        For Each row As DataRow In skuTable.Rows
            If row(0).ToString().Trim().Equals(sku, StringComparison.OrdinalIgnoreCase) Then Return row(1).ToString().Trim()
        Next
        Return Nothing
    End Function

    Private Sub ShowDescription()
        Dim sku As String = txtSKU.Text.Trim()
        ' An empty box shows nothing. For example, with SKUs 100 and 200 listed, typing "999"
        ' shows "SKU not found".
        lblDescription.Text = If(sku = "", "", If(FindDescription(sku), "SKU not found"))
    End Sub

    Private Sub txtSKU_TextChanged(sender As Object, e As EventArgs) Handles txtSKU.TextChanged
        ShowDescription()
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim sku As String = txtSKU.Text.Trim()
        Dim description As String = FindDescription(sku)
        Dim quantity As Integer
        ' The checks run in the order associate, SKU, quantity. Each exits at its first failure,
        ' so only one message shows and no file is written.
        If cboAssociate.SelectedItem Is Nothing Then
            MessageBox.Show("Please select an associate.")
            Exit Sub
        End If
        If description Is Nothing Then
            MessageBox.Show("SKU not found: " & sku)
            Exit Sub
        End If
        ' TryParse accepts a sign, so "-3" passes while "1.5" is refused.
        If Not Integer.TryParse(txtQuantity.Text.Trim(), quantity) Then
            MessageBox.Show("Quantity must be a whole number.")
            Exit Sub
        End If

        ' The file goes to the temp folder with the Adjustment_ prefix, which is what the tests
        ' search for.
        Dim filePath = Path.Combine(Path.GetTempPath(), "Adjustment_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".xlsx")
        Using package As New ExcelPackage()
            Dim ws = package.Workbook.Worksheets.Add("Adjustment")
            Dim headers() As String = {"DC Number", "Associate", "Date", "SKU", "Description", "Quantity"}
            ' Values line up with the headers by index. The quantity stays an Integer, so its cell
            ' holds a number.
            Dim values() As Object = {lblDCNumber.Text, cboAssociate.SelectedItem, DateTime.Now.ToString("yyyy-MM-dd"), sku, description, quantity}
            For i = 0 To headers.Length - 1
                ws.Cells(1, i + 1).Value = headers(i)
                ws.Cells(2, i + 1).Value = values(i)
            Next
            ' With both rows written, Dimension spans A1:F2, so all six columns are fitted.
            ws.Cells(ws.Dimension.Address).AutoFitColumns()
            package.SaveAs(New FileInfo(filePath))
        End Using

        Try
            ' A failure here comes after the save, which is why the message still says the file
            ' was exported.
            System.Diagnostics.Process.Start("explorer.exe", filePath)
        Catch ex As Exception
            MessageBox.Show("Exported, but couldn't open Excel: " & ex.Message)
        End Try
    End Sub

End Class
