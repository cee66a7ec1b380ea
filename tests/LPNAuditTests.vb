Imports OfficeOpenXml

Public Class LPNAuditTests
    Inherits FormTests

    ''' <summary>
    ''' These are the column names the audit form maps. The second test drops the last one so
    ''' loading fails.
    ''' </summary>
    Private Shared ReadOnly Headers() As String = {"Store", "Location", "oLPN Nbr", "oLPN Close Time", "Store Consol Location"}

    ''' <summary>
    ''' This builds a one-sheet workbook in the test directory, with the headers in row 1 and each
    ''' array as a following row.
    ''' </summary>
    Private Function Workbook(name As String, headers() As String, ParamArray rows()() As String) As String
        Dim file = Path.Combine(dir, name)
        Using package As New ExcelPackage()
            package.Workbook.Worksheets.Add("Sheet1").Cells("A1").LoadFromArrays({headers}.Concat(rows))
            package.SaveAs(New FileInfo(file))
        End Using
        Return file
    End Function

    Private Shared Function Status(frm As Global.ICQA.LPNAuditForm) As String
        ' The form's controls are private, so the tests reach them by name through reflection.
        Return GetPrivate(Of Label)(frm, "lblStatus").Text
    End Function

    Private Shared Function Rows(frm As Global.ICQA.LPNAuditForm) As String()
        ' Each grid row is rendered as "LPN:Scanned" so the whole list compares in one assertion.
        Return GetPrivate(Of DataGridView)(frm, "dgvLPNs").Rows.Cast(Of DataGridViewRow)().
            Select(Function(r) CStr(r.Cells("LPN").Value) & ":" & CStr(r.Cells("Scanned").Value)).ToArray()
    End Function

    Private Shared Sub Drop(frm As Global.ICQA.LPNAuditForm, file As String)
        ' This calls the drop handler directly with a FileDrop payload, as if the file were
        ' dragged onto the panel.
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        CallPrivate(frm, "pnlDragDrop_DragDrop", frm, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Private Shared Sub Scan(frm As Global.ICQA.LPNAuditForm, lpn As String)
        GetPrivate(Of TextBox)(frm, "txtLPNInput").Text = lpn
        ' This sets the text and sends Enter to the key handler, as a scanner would.
        CallPrivate(frm, "txtLPNInput_KeyDown", frm, New KeyEventArgs(Keys.Enter))
    End Sub

    <Fact>
    Public Sub AuditsADroppedExportAndExportsTheMissingLPNs()
        ' The rows are out of order and one LPN is all digits.
        Dim file = Workbook("OLPNs_in_PTS_BP_1.xlsx", Headers,
                            {"S2", "L2", "P300", "9:00", "D2"}, {"S1", "L1", "P100", "8:00", "D1"},
                            {"S9", "L9", "12345", "7:00", "D9"}, {"S3", "L3", "P200", "8:30", "D3"})
        Dim frm = Shown(New Global.ICQA.LPNAuditForm())
        Drop(frm, file)
        Assert.Equal("Loaded: OLPNs_in_PTS_BP_1.xlsx", Status(frm))
        ' The grid comes out sorted by LPN, and the numeric LPN 12345 is left out.
        Assert.Equal({"P100:Not Scanned", "P200:Not Scanned", "P300:Not Scanned"}, Rows(frm))

        ' Lowercase "p300" still marks P300, so matching ignores case.
        Scan(frm, "p300")
        ' An unknown LPN is added with status Added LPN, and scanning it again adds no second row.
        Scan(frm, "P999")
        Assert.Equal("LPN P999 not found. Added to list, Check status on WMS", Status(frm))
        Scan(frm, "P999")
        Assert.Equal({"P100:Not Scanned", "P200:Not Scanned", "P300:Scanned", "P999:Added LPN"}, Rows(frm))

        ' Reset drops the added LPN and returns every loaded one to Not Scanned.
        GetPrivate(Of Button)(frm, "btnResetAudit").PerformClick()
        Assert.Equal({"P100:Not Scanned", "P200:Not Scanned", "P300:Not Scanned"}, Rows(frm))

        Scan(frm, "P200")
        Dim since = DateTime.Now
        ' Ending the audit writes an LPN_Audit_Results_ workbook to the temp folder with an Audit
        ' Results sheet.
        Run(Sub() GetPrivate(Of Button)(frm, "btnEndAudit").PerformClick())
        Using package As New ExcelPackage(New FileInfo(NewestExport("LPN_Audit_Results_*.xlsx", since)))
            Dim ws = package.Workbook.Worksheets("Audit Results")
            Assert.Equal({"LPN", "Status", "Store"}, {ws.Cells(1, 1).Text, ws.Cells(1, 2).Text, ws.Cells(1, 3).Text})
            ' LPNs left unscanned are reported as Missing, each with the Store from its source
            ' row.
            Assert.Equal({"P100:Missing:S1", "P200:Scanned:S3", "P300:Missing:S2"},
                         Enumerable.Range(2, 3).Select(Function(r) ws.Cells(r, 1).Text & ":" & ws.Cells(r, 2).Text & ":" & ws.Cells(r, 3).Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub RefusesAnotherFileNameAndASheetWithoutTheMappedHeaders()
        Dim frm = Shown(New Global.ICQA.LPNAuditForm())
        Drop(frm, Workbook("stock.xlsx", Headers, {"S1", "L1", "P100", "8:00", "D1"}))
        ' The name check comes before any reading, since this file has the right headers but the
        ' wrong name.
        Assert.Equal("Invalid file. Must start with OLPNs_in_PTS_BP and be .xlsx.", Status(frm))

        ' The name is right but the Store Consol Location column is missing, so loading fails and
        ' the grid stays empty.
        Drop(frm, Workbook("OLPNs_in_PTS_BP_2.xlsx", Headers.Take(4).ToArray(), {"S1", "L1", "P100", "8:00"}))
        Assert.StartsWith("Failed to load Excel", Status(frm))
        Assert.Empty(Rows(frm))
    End Sub

End Class
