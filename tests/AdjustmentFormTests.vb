Imports System.Collections.Specialized
Imports OfficeOpenXml

Public Class AdjustmentFormTests
    Inherits FormTests

    ''' <summary>
    ''' dir is the fresh working directory from FormTests, so each test gets its own CSV.
    ''' </summary>
    Private ReadOnly skuCsv As String = Path.Combine(dir, "skus.csv")

    Public Sub New()
        ' The CSV is a header plus two SKUs, with the SKU in the first column and the description
        ' in the second.
        File.WriteAllText(skuCsv, "SKU,Description" & vbLf & "100,Widget" & vbLf & "200,Gadget" & vbLf)
        ' The relative path lands in the working directory NewWorkDir set, and the form trims the
        ' trailing newline.
        File.WriteAllText("sku_path.txt", skuCsv & vbLf)
        Dim users As New StringCollection()
        users.AddRange({"Ann", "Bob"})
        ' These settings must exist before any form is shown, because Form1 reads them in Load.
        Global.ICQA.My.Settings.UserList = users
        Global.ICQA.My.Settings.DCNumber = "6001"
    End Sub

    <Fact>
    Public Sub FillsItsFieldsAndExportsTheAdjustment()
        ' Shown lets Load run, which registers CurrentInstance and fills the combo, the DC label
        ' and the SKU list.
        Dim frm = Shown(New Global.ICQA.Form1())
        Assert.Same(frm, Global.ICQA.Form1.CurrentInstance)
        Assert.Equal({"Ann", "Bob"}, frm.cboAssociate.Items.Cast(Of String)().ToArray())
        Assert.Equal("6001", frm.lblDCNumber.Text)
        ' Each Text change fires TextChanged, which repeats the lookup.
        frm.txtSKU.Text = "999"
        Assert.Equal("SKU not found", frm.lblDescription.Text)
        frm.txtSKU.Text = "200"
        Assert.Equal("Gadget", frm.lblDescription.Text)

        frm.cboAssociate.SelectedItem = "Bob"
        ' A negative quantity is accepted, because only whole-number parsing is checked.
        frm.txtQuantity.Text = "-3"
        ' This is taken before the click so NewestExport ignores exports from earlier runs.
        Dim since = DateTime.Now
        Run(Sub() frm.btnExport.PerformClick())

        Dim exported = NewestExport("Adjustment_*.xlsx", since)
        Assert.NotNull(exported)
        Using package As New ExcelPackage(New FileInfo(exported))
            Dim ws = package.Workbook.Worksheets.First()
            Assert.Equal({"DC Number", "Associate", "Date", "SKU", "Description", "Quantity"},
                         Enumerable.Range(1, 6).Select(Function(c) ws.Cells(1, c).Text).ToArray())
            ' The date uses the same yyyy-MM-dd format the form writes, and the quantity cell
            ' reads "-3".
            Assert.Equal({"6001", "Bob", DateTime.Today.ToString("yyyy-MM-dd"), "200", "Gadget", "-3"},
                         Enumerable.Range(1, 6).Select(Function(c) ws.Cells(2, c).Text).ToArray())
        End Using

        frm.Close()
        ' Closing the form clears the shared reference in FormClosed.
        Assert.Null(Global.ICQA.Form1.CurrentInstance)
    End Sub

    <Fact>
    Public Sub ExportRefusesWhatIsMissingAndWritesNothing()
        Dim frm = Shown(New Global.ICQA.Form1())
        Dim since = DateTime.Now
        frm.txtSKU.Text = "100"
        frm.txtQuantity.Text = "2"
        ' No associate is selected yet, so the first check fails even though the SKU and quantity
        ' are valid.
        Assert.Equal({"Please select an associate."}, Run(Sub() frm.btnExport.PerformClick()))

        frm.cboAssociate.SelectedItem = "Ann"
        frm.txtSKU.Text = "101"
        ' "101" is not listed, and the SKU check runs before the quantity check.
        Assert.Equal({"SKU not found: 101"}, Run(Sub() frm.btnExport.PerformClick()))

        frm.txtSKU.Text = "100"
        frm.txtQuantity.Text = "1.5"
        Assert.Equal({"Quantity must be a whole number."}, Run(Sub() frm.btnExport.PerformClick()))
        ' None of the three refused clicks wrote a workbook.
        Assert.Null(NewestExport("Adjustment_*.xlsx", since))
    End Sub

    <Fact>
    Public Sub ModifySkuSavesTheEditedListAndTheOpenFormFindsIt()
        Dim frm = Shown(New Global.ICQA.Form1())
        Dim admin = Shown(New Global.ICQA.AdminForm())
        ' Run hands the EditSKUForm that AdminForm opens to this callback from its own loop, then
        ' closes it.
        Dim texts = Run(Sub() admin.btnEditSKU.PerformClick(),
                        Sub(f)
                            Dim edit = DirectCast(f, Global.ICQA.EditSKUForm)
                            Dim grid = edit.dgvSKUs
                            grid.Rows(0).Cells(1).Value = "Big Widget"
                            Dim table = DirectCast(grid.DataSource, DataTable)
                            table.Rows.Add("300", "Gizmo")
                            ' An all-empty row is skipped on save, so it must not reach the file.
                            table.Rows.Add()
                            edit.btnSave.PerformClick()
                        End Sub)

        Assert.Equal({"SKU list saved"}, texts)
        ' The header comes first, then the edited cell and the new row, and the blank row is gone.
        Assert.Equal({"SKU,Description", "100,Big Widget", "200,Gadget", "300,Gizmo"}, File.ReadAllLines(skuCsv))
        frm.txtSKU.Text = "300"
        ' The save reloaded the open Form1, so the new SKU is found without reopening it.
        Assert.Equal("Gizmo", frm.lblDescription.Text)
    End Sub

    <Fact>
    Public Sub ModifySkuKeepsTheHeaderOfAListWithNoRows()
        ' For a header-only list, saving must still keep the column names.
        File.WriteAllText(skuCsv, "SKU,Description" & vbLf)
        Dim edit = Shown(New Global.ICQA.EditSKUForm(skuCsv))
        Run(Sub() edit.btnSave.PerformClick())
        Assert.Equal({"SKU,Description"}, File.ReadAllLines(skuCsv))
    End Sub

    <Fact>
    Public Sub ModifySkuWithAMissingListSaysSoAndCloses()
        Dim edit As New Global.ICQA.EditSKUForm(Path.Combine(dir, "gone.csv"))
        ' The reader shows its own message first, then Load closes the form because the file does
        ' not exist.
        Assert.Equal({"CSV file not found: " & Path.Combine(dir, "gone.csv")}, Run(Sub() edit.Show()))
        ' Closing a form shown without a dialog disposes it.
        Assert.True(edit.IsDisposed)
    End Sub

End Class
