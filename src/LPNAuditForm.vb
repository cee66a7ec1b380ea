' Builds a borderless, dark-themed window for auditing LPNs against an Excel export. A file picked
' in the dialog or dropped on the panel is checked by name and extension, read with EPPlus into a
' sorted DataTable, kept as a stored copy, and copied into the grid. Each Enter in the text box
' finds the typed LPN among the grid rows and either marks it Scanned or appends an Added LPN row.
' Reset redraws the grid from the stored copy. End Audit writes the grid to a workbook in the temp
' folder, reporting Not Scanned rows as Missing.
Imports System.IO
Imports OfficeOpenXml

Public Class LPNAuditForm
    Inherits Form

    ' --- UI Controls ---
    Private WithEvents btnResetAudit As Button
    Private WithEvents btnEndAudit As Button
    Private WithEvents btnImportExcel As Button
    Private WithEvents txtLPNInput As TextBox
    Private lblStatus As Label
    Private dgvLPNs As DataGridView

    ' --- Window ---
    Private pnlHeader As Panel
    Private lblTitle As Label
    ''' <summary>
    ''' Colour the close-button fade moves toward; the MouseEnter and MouseLeave handlers set it,
    ''' and every timer tick reads it.
    ''' </summary>
    Private closeBtnTargetColor As Color = Color.Transparent
    Private closeBtnAnimTimer As Timer
    ''' <summary>
    ''' Colour currently painted on the close button, stepped one tick at a time toward
    ''' closeBtnTargetColor; the constructor seeds it from the button's starting BackColor.
    ''' </summary>
    Private closeBtnCurrentColor As Color
    Private btnClose As Button
    ''' <summary>
    ''' Window drag state: the constructor's header handlers record the screen cursor position and
    ''' form location at MouseDown, so each MouseMove can place the form at its start location plus
    ''' the cursor's offset.
    ''' </summary>
    Private dragging As Boolean = False
    Private dragCursorPoint As Point
    Private dragFormPoint As Point

    ' --- Drag&Drop ---
    Private pnlDragDrop As Panel
    Private lblDragDrop As Label

    ' --- Data ---
    Private lpnIndex As New System.Collections.Generic.Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Copy of the last table that loaded successfully; it stays Nothing until a file loads, and
    ''' Reset Audit checks for that before redrawing.
    ''' </summary>
    Private originalLPNTable As DataTable = Nothing

    Public Sub New()
        Me.Text = "Audit LPNs"
        Me.FormBorderStyle = FormBorderStyle.None
        Me.BackColor = Color.FromArgb(36, 37, 41)
        Me.Size = New Size(700, 700)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.DoubleBuffered = True

        ' Header Panel
        pnlHeader = New Panel With {
            .Height = 44,
            .Dock = DockStyle.Top,
            .BackColor = Color.FromArgb(34, 35, 39)
        }
        Me.Controls.Add(pnlHeader)

        lblTitle = New Label With {
            .Text = "PTS LPN Audit",
            .ForeColor = Color.White,
            .Font = New Font("Segoe UI", 16, FontStyle.Bold),
            .Location = New Point(22, 9),
            .AutoSize = True
        }
        pnlHeader.Controls.Add(lblTitle)

        ' Me.Width - 58 puts the button near the right edge of the 700-wide form, at x 642.
        btnClose = New Button With {
            .Text = "✕",
            .Font = New Font("Segoe UI", 14, FontStyle.Regular),
            .ForeColor = Color.White,
            .FlatStyle = FlatStyle.Flat,
            .BackColor = Color.FromArgb(36, 36, 36),
            .Size = New Size(36, 28),
            .Location = New Point(Me.Width - 58, 8),
            .TabStop = False
        }
        btnClose.FlatAppearance.BorderSize = 0
        pnlHeader.Controls.Add(btnClose)
        AddHandler btnClose.Click, Sub() Me.Close()
        ' A 15 ms tick drives the colour fade; the hover handlers only change the target and
        ' restart the timer, and the tick handler stops it once the target is reached.
        closeBtnAnimTimer = New Timer With {.Interval = 15}
        AddHandler closeBtnAnimTimer.Tick, AddressOf CloseBtnAnimTimer_Tick
        closeBtnCurrentColor = btnClose.BackColor
        AddHandler btnClose.MouseEnter, Sub()
                                            closeBtnTargetColor = Color.FromArgb(48, 20, 20)
                                            closeBtnAnimTimer.Start()
                                        End Sub
        AddHandler btnClose.MouseLeave, Sub()
                                            closeBtnTargetColor = Color.FromArgb(36, 36, 36)
                                            closeBtnAnimTimer.Start()
                                        End Sub

        ' Dragging events
        AddHandler pnlHeader.MouseDown, AddressOf pnlHeader_MouseDown
        AddHandler pnlHeader.MouseMove, AddressOf pnlHeader_MouseMove
        AddHandler pnlHeader.MouseUp, AddressOf pnlHeader_MouseUp

        ' Drag and drop panel
        pnlDragDrop = New Panel With {
            .Size = New Size(620, 68),
            .Location = New Point(30, 62),
            .BackColor = Color.FromArgb(30, 31, 34),
            .AllowDrop = True
        }
        lblDragDrop = New Label With {
            .Text = "Drag and drop Excel file here",
            .ForeColor = Color.Gainsboro,
            .Font = New Font("Segoe UI", 14, FontStyle.Regular),
            .AutoSize = False,
            .TextAlign = ContentAlignment.MiddleCenter,
            .Dock = DockStyle.Fill
        }
        pnlDragDrop.Controls.Add(lblDragDrop)
        Me.Controls.Add(pnlDragDrop)

        ' DragEnter decides whether the cursor shows a copy or no-drop effect; LoadAndShowExcel
        ' repeats the same name check when the drop arrives.
        AddHandler pnlDragDrop.DragEnter, AddressOf pnlDragDrop_DragEnter
        AddHandler pnlDragDrop.DragDrop, AddressOf pnlDragDrop_DragDrop

        ' LPN Entry Label and TextBox (inline)
        Dim lblLPNEntry As New Label With {
            .Text = "LPN",
            .ForeColor = Color.White,
            .Font = New Font("Segoe UI", 12, FontStyle.Bold),
            .Location = New Point(36, 145),
            .AutoSize = True
        }
        Me.Controls.Add(lblLPNEntry)
        ' Now the textbox is inline with the label
        txtLPNInput = New TextBox With {
            .Font = New Font("Segoe UI", 13, FontStyle.Regular),
            .Location = New Point(82, 140),
            .Width = 180,
            .BackColor = Color.FromArgb(40, 41, 46),
            .ForeColor = Color.White,
            .BorderStyle = BorderStyle.FixedSingle
        }
        Me.Controls.Add(txtLPNInput)


        ' Audit Buttons
        btnResetAudit = New Button With {
            .Text = "Reset Audit",
            .FlatStyle = FlatStyle.Flat,
            .Location = New Point(280, 140),
            .Size = New Size(100, 36),
            .ForeColor = Color.White,
            .BackColor = Color.FromArgb(46, 47, 52)
        }
        btnResetAudit.FlatAppearance.BorderColor = Color.FromArgb(64, 64, 64)
        btnResetAudit.FlatAppearance.BorderSize = 1
        Me.Controls.Add(btnResetAudit)

        btnEndAudit = New Button With {
            .Text = "End Audit",
            .FlatStyle = FlatStyle.Flat,
            .Location = New Point(390, 140),
            .Size = New Size(100, 36),
            .ForeColor = Color.White,
            .BackColor = Color.FromArgb(46, 47, 52)
        }
        btnEndAudit.FlatAppearance.BorderColor = Color.FromArgb(64, 64, 64)
        btnEndAudit.FlatAppearance.BorderSize = 1
        Me.Controls.Add(btnEndAudit)

        ' Import Excel Button
        btnImportExcel = New Button With {
            .Text = "Import Excel",
            .FlatStyle = FlatStyle.Flat,
            .Location = New Point(500, 140),
            .Size = New Size(150, 36),
            .ForeColor = Color.White,
            .BackColor = Color.FromArgb(46, 47, 52)
        }
        btnImportExcel.FlatAppearance.BorderColor = Color.FromArgb(64, 64, 64)
        btnImportExcel.FlatAppearance.BorderSize = 1
        Me.Controls.Add(btnImportExcel)
        AddHandler btnImportExcel.Click, AddressOf btnImportExcel_Click

        ' Status Label
        lblStatus = New Label With {
            .Text = "",
            .ForeColor = Color.Gainsboro,
            .Location = New Point(36, 185),
            .AutoSize = True
        }
        Me.Controls.Add(lblStatus)

        ' List of LPNs (DataGridView)
        Dim lblLPNList As New Label With {
            .Text = "Sorted LPNs",
            .ForeColor = Color.Gainsboro,
            .Font = New Font("Segoe UI", 12, FontStyle.Regular),
            .Location = New Point(36, 215),
            .AutoSize = True
        }
        Me.Controls.Add(lblLPNList)

        ' The grid is read-only and users cannot add or delete rows, so rows change only through
        ' DisplayLPNTable and MarkLPNAsScanned.
        dgvLPNs = New DataGridView With {
            .Location = New Point(36, 240),
            .Size = New Size(620, 390),
            .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False,
            .ReadOnly = True,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing,
            .RowHeadersVisible = False
        }
        Me.Controls.Add(dgvLPNs)

        ' Dark theme for DGV
        With dgvLPNs
            .EnableHeadersVisualStyles = False
            .BackgroundColor = Color.FromArgb(33, 34, 38)
            .DefaultCellStyle.BackColor = Color.FromArgb(33, 34, 38)
            .DefaultCellStyle.ForeColor = Color.White
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(48, 49, 54)
            .DefaultCellStyle.SelectionForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(36, 37, 41)
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(40, 41, 46)
            .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 11, FontStyle.Bold)
            .GridColor = Color.FromArgb(38, 39, 45)
        End With

        ' Columns are created now so the empty grid shows headers before any file loads;
        ' DisplayLPNTable rebuilds them on each load.
        InitializeDGVColumns()
        AddHandler dgvLPNs.CellFormatting, AddressOf dgvLPNs_CellFormatting

        ' Restyles every Button placed directly on the form, overriding the per-button settings
        ' above and giving them one font; btnClose sits inside pnlHeader, so this loop does not
        ' touch it.
        For Each btn As Button In Me.Controls.OfType(Of Button)()
            btn.FlatStyle = FlatStyle.Flat
            btn.FlatAppearance.BorderColor = Color.FromArgb(64, 64, 64)
            btn.FlatAppearance.BorderSize = 1
            btn.BackColor = Color.FromArgb(46, 47, 52)
            btn.ForeColor = Color.White
            btn.Font = New Font("Segoe UI", 11, FontStyle.Regular)
        Next

        ' Button Handlers
        AddHandler btnResetAudit.Click, AddressOf btnResetAudit_Click
        AddHandler btnEndAudit.Click, AddressOf btnEndAudit_Click

        ' Real-time audit via TextBox
        AddHandler txtLPNInput.KeyDown, AddressOf txtLPNInput_KeyDown
    End Sub

    ''' <summary>
    ''' Only Closed fills the leftover width; the other columns size to their content. The column
    ''' Names (LPN, Scanned, Store, Location, Closed, Dock Door) are the keys the rest of the class
    ''' uses to find cells, and Scanned is shown under the header Status.
    ''' </summary>
    Private Sub InitializeDGVColumns()
        dgvLPNs.Columns.Clear()
        dgvLPNs.Columns.Add("LPN", "LPN")
        dgvLPNs.Columns.Add("Scanned", "Status")
        dgvLPNs.Columns.Add("Store", "Store")
        dgvLPNs.Columns.Add("Location", "Location")
        dgvLPNs.Columns.Add("Closed", "Closed")
        dgvLPNs.Columns.Add("Dock Door", "Dock Door")

        For Each column As DataGridViewColumn In dgvLPNs.Columns
            If column.Name = "Closed" Then
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
            column.ReadOnly = True
            column.Resizable = DataGridViewTriState.False
            If column.Name = "Scanned" Then
                column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                column.DefaultCellStyle.Font = New Font("Segoe UI", 11, FontStyle.Bold)
            End If
        Next
    End Sub

    'Load & Excel map & sort
    Private Sub LoadAndShowExcel(filePath As String)
        ' The extension is lowercased and the name uppercased, so the check ignores case:
        ' oLPNs_in_pts_bp_1.XLSX passes. A .xls file or any other name only sets the status text
        ' and returns, leaving the grid and the stored copy as they were.
        Dim extension = Path.GetExtension(filePath).ToLower()
        Dim fileName = Path.GetFileName(filePath)
        If extension <> ".xlsx" _
           OrElse Not fileName.ToUpper().StartsWith("OLPNS_IN_PTS_BP") Then
            lblStatus.Text = "Invalid file. Must start with OLPNs_in_PTS_BP and be .xlsx."
            Exit Sub
        End If
        Try
            ' EPPlus reads only the .xlsx format, so the name check accepts no other extension.
            Using package As New ExcelPackage(New FileInfo(filePath))
                ' Only the first worksheet is read; First throws on a workbook with no sheets, and
                ' the Catch below reports that.
                Dim ws As ExcelWorksheet = package.Workbook.Worksheets.First
                Dim dt As DataTable = WorksheetToTable(ws)
                originalLPNTable = dt.Copy() ' <-- Save original import after sorting/logic
                DisplayLPNTable(dt)
                lblStatus.Text = $"Loaded: {Path.GetFileName(filePath)}"
            End Using
        Catch ex As Exception
            ' A failure while reading or mapping leaves originalLPNTable and the grid from any
            ' earlier load in place.
            lblStatus.Text = "Failed to load Excel: " & ex.Message
        End Try
    End Sub

    'Excel map
    Private Function WorksheetToTable(ws As ExcelWorksheet) As DataTable
        Dim dt As New DataTable

        ' EPPlus returns Nothing for Dimension on a sheet with no cells, so an empty sheet throws
        ' here and is reported by LoadAndShowExcel's Catch.
        Dim startColumn As Integer = ws.Dimension.Start.Column
        Dim endColumn As Integer = ws.Dimension.End.Column
        Dim startRow As Integer = ws.Dimension.Start.Row
        Dim endRow As Integer = ws.Dimension.End.Row

        ' Find header indexes
        Dim headerColumns As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For column As Integer = startColumn To endColumn
            Dim header As String = ws.Cells(startRow, column).Text.Trim
            ' Because the header text is assigned as a key, a header name that repeats keeps its
            ' rightmost column, and lookups below ignore case.
            headerColumns(header) = column
        Next

        ' Mapping of excel columns to app display columns
        Dim columnMapping As New Dictionary(Of String, String) From {
        {"Store", "Store"},
        {"Location", "Location"},
        {"oLPN Nbr", "LPN"},
        {"oLPN Close Time", "Closed"},
        {"Store Consol Location", "Dock Door"}
    }

        ' Load DataTable with those columns
        For Each key In columnMapping.Values
            dt.Columns.Add(key)
        Next
        ' Scanned is added last, so the table's column order differs from the grid's;
        ' DisplayLPNTable copies values by column name, not by position.
        dt.Columns.Add("Scanned") ' For status column

        ' Load Rows (LPN column must contain "P")
        lpnIndex.Clear()
        ' Headers are taken from the first used row of the sheet, not always row 1. If any of the
        ' five mapped headers is missing, headerColumns() throws KeyNotFoundException, and
        ' LoadAndShowExcel shows it as "Failed to load Excel".
        For row As Integer = startRow + 1 To endRow
            ' Cell Text is the displayed, formatted text, so close times and numbers arrive as
            ' they look in Excel and are stored as strings.
            Dim lpnNbr As String = ws.Cells(row, headerColumns("oLPN Nbr")).Text.Trim
            ' Rows whose LPN lacks the letter P in either case are skipped, and so are blank rows;
            ' P00123 and abcp9 are kept, 12345 is not.
            If Not lpnNbr.ToUpper().Contains("P") Then Continue For

            Dim dr As DataRow = dt.NewRow
            dr("LPN") = lpnNbr
            dr("Store") = ws.Cells(row, headerColumns("Store")).Text.Trim
            dr("Location") = ws.Cells(row, headerColumns("Location")).Text.Trim
            dr("Closed") = ws.Cells(row, headerColumns("oLPN Close Time")).Text.Trim
            dr("Dock Door") = ws.Cells(row, headerColumns("Store Consol Location")).Text.Trim

            dr("Scanned") = "Not Scanned"
            ' The position is read before Add, so the first kept row maps to 0 and the second to
            ' 1; a repeated LPN keeps the later position.
            lpnIndex(lpnNbr) = dt.Rows.Count
            dt.Rows.Add(dr)
        Next

        ' Sort after data is loaded
        Dim dv As New DataView(dt)
        dv.Sort = "LPN ASC, Store ASC"
        Dim sortedDt As DataTable = dv.ToTable()

        Return sortedDt
    End Function

    Private Sub DisplayLPNTable(dt As DataTable)
        ' Rows are added unbound, value by value, so the grid holds its own copies and scan edits
        ' never reach dt or originalLPNTable; clearing the columns also drops any sort the user
        ' clicked.
        dgvLPNs.Rows.Clear()

        dgvLPNs.Columns.Clear()
        dgvLPNs.Columns.Add("LPN", "LPN")
        dgvLPNs.Columns.Add("Scanned", "Status")
        dgvLPNs.Columns.Add("Store", "Store")
        dgvLPNs.Columns.Add("Location", "Location")
        dgvLPNs.Columns.Add("Closed", "Closed")
        dgvLPNs.Columns.Add("Dock Door", "Dock Door")

        For Each col As DataGridViewColumn In dgvLPNs.Columns
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            ' Automatic sort mode lets header clicks reorder rows; MarkLPNAsScanned searches every
            ' row, so it does not depend on the order.
            col.SortMode = DataGridViewColumnSortMode.Automatic
            col.ReadOnly = True
            col.Resizable = DataGridViewTriState.False
            If col.Name = "Scanned" Then
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                col.DefaultCellStyle.Font = New Font("Segoe UI", 11, FontStyle.Bold)
            End If
        Next

        For Each row As DataRow In dt.Rows
            ' Values are passed in grid column order: LPN, Scanned, Store, Location, Closed, Dock
            ' Door.
            dgvLPNs.Rows.Add(row("LPN"), row("Scanned"), row("Store"), row("Location"), row("Closed"), row("Dock Door"))
        Next
    End Sub

    ''' <summary>
    ''' Colours only the Status column by its text, giving Scanned, Not Scanned and Added LPN their
    ''' own colours. Any other text keeps the default fore colour but still gets the bold, centred
    ''' style. Copying ForeColor to SelectionForeColor keeps the colour visible on a selected row.
    ''' </summary>
    Private Sub dgvLPNs_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
        If dgvLPNs.Columns(e.ColumnIndex).Name = "Scanned" AndAlso e.Value IsNot Nothing Then
            Dim val = e.Value.ToString()
            If val = "Scanned" Then
                e.CellStyle.ForeColor = Color.FromArgb(128, 220, 255)
            ElseIf val = "Not Scanned" Then
                e.CellStyle.ForeColor = Color.FromArgb(255, 180, 120)
            ElseIf val = "Added LPN" Then
                e.CellStyle.ForeColor = Color.Red
            End If
            e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
            e.CellStyle.Font = New Font("Segoe UI", 11, FontStyle.Bold)
            e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End If
    End Sub

    'Audit logic
    Private Sub txtLPNInput_KeyDown(sender As Object, e As KeyEventArgs)
        ' SelectAll leaves the entered value highlighted so the next scan overwrites it, and
        ' SuppressKeyPress keeps Enter from being passed on to the TextBox.
        If e.KeyCode = Keys.Enter AndAlso txtLPNInput.Text.Length > 0 Then
            MarkLPNAsScanned(txtLPNInput.Text.Trim())
            txtLPNInput.SelectAll()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Searches the grid rows in order, ignoring case, and stops at the first match. A matched Not
    ''' Scanned or Scanned row becomes Scanned, so scanning twice just repeats the message. An
    ''' unmatched LPN is appended as an Added LPN row with N/A in the other columns, so scanning it
    ''' again reaches the existing-row branch.
    ''' </summary>
    Private Sub MarkLPNAsScanned(lpn As String)
        For i As Integer = 0 To dgvLPNs.Rows.Count - 1
            If dgvLPNs.Rows(i).Cells("LPN").Value.ToString().Equals(lpn, StringComparison.OrdinalIgnoreCase) Then
                ' A row added for an LPN that is not in the file keeps its "Added LPN" flag.
                If dgvLPNs.Rows(i).Cells("Scanned").Value.ToString() = "Added LPN" Then
                    lblStatus.Text = $"LPN {lpn} not found. Already added to list, Check status on WMS"
                    Return
                End If
                dgvLPNs.Rows(i).Cells("Scanned").Value = "Scanned"
                lblStatus.Text = $"{lpn} marked as Scanned."
                Return
            End If
        Next
        'LPN doesn't exist
        dgvLPNs.Rows.Add(lpn, "Added LPN", "N/A", "N/A", "N/A", "N/A")
        lblStatus.Text = $"LPN {lpn} not found. Added to list, Check status on WMS"
    End Sub

    'Audit buttons
    ' Reset Audit
    Private Sub btnResetAudit_Click(sender As Object, e As EventArgs)
        ' The grid is redrawn from a copy, so the stored table itself is never handed to the grid
        ' and stays available for later resets; every file row returns to Not Scanned because the
        ' stored copy holds no scan marks.
        If originalLPNTable IsNot Nothing Then
            DisplayLPNTable(originalLPNTable.Copy()) ' <-- Reload original data
            lblStatus.Text = "Audit reset. All LPNs reloaded and 'Added LPN' rows removed."
        Else
            lblStatus.Text = "No file loaded yet."
        End If
    End Sub

    'End Audit
    Private Sub btnEndAudit_Click(sender As Object, e As EventArgs)
        lblStatus.Text = "Audit ended. Export logic goes here."
        ExportAuditResults()
    End Sub

    'Drag handlers
    Private Sub pnlHeader_MouseDown(sender As Object, e As MouseEventArgs)
        ' Cursor.Position is in screen coordinates, so the offset stays correct while the form
        ' moves under the cursor.
        dragging = True
        dragCursorPoint = Cursor.Position
        dragFormPoint = Me.Location
    End Sub

    Private Sub pnlHeader_MouseMove(sender As Object, e As MouseEventArgs)
        If dragging Then
            ' Example: pressed with the cursor at (500, 300) and the form at (200, 100); moving
            ' the cursor to (530, 320) gives an offset of (30, 20) and places the form at (230,
            ' 120).
            Dim dif As New Point(Cursor.Position.X - dragCursorPoint.X, Cursor.Position.Y - dragCursorPoint.Y)
            Me.Location = New Point(dragFormPoint.X + dif.X, dragFormPoint.Y + dif.Y)
        End If
    End Sub

    Private Sub pnlHeader_MouseUp(sender As Object, e As MouseEventArgs)
        dragging = False
    End Sub

    'Button animations
    Private Sub CloseBtnAnimTimer_Tick(sender As Object, e As EventArgs)
        ' Each channel moves at most 24 per tick. Going from (36, 36, 36) to (48, 20, 20) takes
        ' one tick, since R rises by 12 and G and B fall by 16. Both colours come from FromArgb,
        ' so they compare equal once the channels match and the timer stops.
        Dim stepSize = 24
        closeBtnCurrentColor = Color.FromArgb(
            Approach(closeBtnCurrentColor.R, closeBtnTargetColor.R, stepSize),
            Approach(closeBtnCurrentColor.G, closeBtnTargetColor.G, stepSize),
            Approach(closeBtnCurrentColor.B, closeBtnTargetColor.B, stepSize)
        )
        btnClose.BackColor = closeBtnCurrentColor
        If closeBtnCurrentColor = closeBtnTargetColor Then closeBtnAnimTimer.Stop()
    End Sub

    ''' <summary>
    ''' Moves current toward target by at most stepSize without passing it: Approach(36, 48, 24)
    ''' gives 48, Approach(100, 20, 24) gives 76, and equal values are returned unchanged.
    ''' </summary>
    Private Function Approach(current As Integer, target As Integer, stepSize As Integer) As Integer
        If current < target Then
            Return Math.Min(current + stepSize, target)
        ElseIf current > target Then
            Return Math.Max(current - stepSize, target)
        End If
        Return current
    End Function

    'Drag and drop
    Private Sub pnlDragDrop_DragEnter(sender As Object, e As DragEventArgs)
        ' Only the first dropped file is checked, with the same .xlsx and OLPNS_IN_PTS_BP prefix
        ' test as LoadAndShowExcel; if the data is not a file list, Effect is left unchanged.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If files.Length > 0 Then
                Dim extension = Path.GetExtension(files(0)).ToLower()
                Dim fileName = Path.GetFileName(files(0))
                If extension = ".xlsx" AndAlso
                   fileName.ToUpper().StartsWith("OLPNS_IN_PTS_BP") Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the first file is loaded even if several are dropped; LoadAndShowExcel does its own
    ''' name check and reports errors in the status label.
    ''' </summary>
    Private Sub pnlDragDrop_DragDrop(sender As Object, e As DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If files.Length > 0 Then
                Dim filePath = files(0)
                LoadAndShowExcel(filePath)
            End If
        End If
    End Sub

    'Export
    Private Sub ExportAuditResults()
        ' The workbook goes to the user's temp folder, and its name carries the local time down to
        ' the second.
        Dim filePath = Path.Combine(Path.GetTempPath(), "LPN_Audit_Results_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".xlsx")

        Using package As New OfficeOpenXml.ExcelPackage()
            Dim wsAudit = package.Workbook.Worksheets.Add("Audit Results")
            ' Write DGV headers to Excel
            For colIndex = 0 To dgvLPNs.Columns.Count - 1
                wsAudit.Cells(1, colIndex + 1).Value = dgvLPNs.Columns(colIndex).HeaderText
            Next

            ' If not scanned, mark as "Missing"
            For rowIndex = 0 To dgvLPNs.Rows.Count - 1
                For colIndex = 0 To dgvLPNs.Columns.Count - 1
                    Dim cellValue = dgvLPNs.Rows(rowIndex).Cells(colIndex).Value
                    ' Only modify Scanned column
                    If dgvLPNs.Columns(colIndex).Name = "Scanned" Then
                        ' Only Not Scanned becomes Missing; Scanned and Added LPN rows are written
                        ' unchanged.
                        If cellValue IsNot Nothing AndAlso cellValue.ToString() = "Not Scanned" Then
                            wsAudit.Cells(rowIndex + 2, colIndex + 1).Value = "Missing"
                        Else
                            ' If scanned or other, write original value
                            wsAudit.Cells(rowIndex + 2, colIndex + 1).Value = cellValue
                        End If
                    Else
                        wsAudit.Cells(rowIndex + 2, colIndex + 1).Value = cellValue
                    End If
                Next
            Next

            ' The header row is always written, so Dimension covers at least that row and is never
            ' Nothing here.
            wsAudit.Cells(wsAudit.Dimension.Address).AutoFitColumns()
            package.SaveAs(New FileInfo(filePath))
        End Using

        ' Open Excel file
        Try
            ' Passing the path to explorer.exe opens the file with the program associated with
            ' .xlsx; since the file is already saved, a failure only shows a message.
            System.Diagnostics.Process.Start("explorer.exe", filePath)
        Catch ex As Exception
            MessageBox.Show("Exported, but couldn't open Excel: " & ex.Message)
        End Try
    End Sub

    'Button to import excel
    Private Sub btnImportExcel_Click(sender As Object, e As EventArgs)
        ' The filter only limits what the dialog lists; LoadAndShowExcel still requires the
        ' OLPNS_IN_PTS_BP prefix.
        Using ofd As New OpenFileDialog()
            ofd.Filter = "Excel Files (*.xlsx)|*.xlsx"
            ofd.Title = "Import Excel File"
            ofd.RestoreDirectory = True
            If ofd.ShowDialog() = DialogResult.OK Then
                Dim filePath As String = ofd.FileName
                LoadAndShowExcel(filePath)
            End If
        End Using
    End Sub

End Class
