' Loads a store list from a CSV file and lets the user narrow it by typing into three text boxes.
' On load, the form reads the CSV path from a small text file, parses the CSV into storeTable and
' binds it to a read-only grid. Each text change rebuilds a row filter from the non-empty boxes
' and rebinds the grid to a fresh DataView over the same table. FilterData depends on Load having
' filled storeTable first. The Friend Shared CSV parser can also be called from elsewhere in the
' assembly.
Imports System.Data
Imports System.Linq
Imports System.Windows.Forms
Imports System.IO

Public Class StoreLookupForm
    Private storeTable As DataTable
    ''' <summary>
    ''' This is a relative path, so it is resolved against the process's current working directory.
    ''' </summary>
    Private Const STORE_PATH_FILE As String = "store_path.txt"

    Private Sub StoreLookupForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowIcon = False

        Dim csvPath As String = ""
        If File.Exists(STORE_PATH_FILE) Then
            ' Trim strips the trailing newline a text editor usually leaves after the path.
            csvPath = File.ReadAllText(STORE_PATH_FILE).Trim()
        End If

        If String.IsNullOrWhiteSpace(csvPath) OrElse Not File.Exists(csvPath) Then
            MessageBox.Show("Store list file not found. Please set it in the Admin panel.")
            ' The form closes before binding, and the Return stops the grid setup from running on
            ' a null table.
            Me.Close()
            Return
        End If

        storeTable = LoadCsvToDataTable(csvPath)
        dgvStores.DataSource = storeTable

        dgvStores.ReadOnly = True
        dgvStores.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvStores.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvStores.AllowUserToAddRows = False
        dgvStores.AllowUserToDeleteRows = False
        dgvStores.AllowUserToOrderColumns = False
        dgvStores.AllowUserToResizeRows = False
        dgvStores.MultiSelect = False
    End Sub

    Friend Shared Function LoadCsvToDataTable(csvPath As String) As DataTable
        Dim dt As New DataTable()

        If Not File.Exists(csvPath) Then
            MessageBox.Show("CSV file not found: " & csvPath)
            Return dt
        End If

        Dim lines() As String = File.ReadAllLines(csvPath)
        ' Blank lines are dropped first, so the first non-blank line is the header; a header alone
        ' gives a table with columns and no rows, and no line at all a table with no columns.
        Dim dataLines() As String = lines.Where(Function(line) Not String.IsNullOrWhiteSpace(line)).ToArray()
        If dataLines.Length < 1 Then Return dt

        ' Add columns
        Dim headers() As String = dataLines(0).Split(","c)
        For Each header As String In headers
            ' Repeated header names make Columns.Add throw.
            dt.Columns.Add(header.Trim())
        Next

        ' Add rows
        For i As Integer = 1 To dataLines.Length - 1
            ' Rows are fitted to the header width. With three columns, "12,4" becomes "12,4,''"
            ' and "12,4,A,B" drops "B".
            Dim rowValues() As String = dataLines(i).Split(","c)
            If rowValues.Length = dt.Columns.Count Then
                dt.Rows.Add(rowValues)
            ElseIf rowValues.Length > dt.Columns.Count Then
                dt.Rows.Add(rowValues.Take(dt.Columns.Count).ToArray())
            ElseIf rowValues.Length < dt.Columns.Count Then
                dt.Rows.Add(rowValues.Concat(Enumerable.Repeat("", dt.Columns.Count - rowValues.Length)).ToArray())
            End If
        Next

        Return dt
    End Function

    ''' <summary>
    ''' The value sits inside a quoted LIKE literal. Wildcards and brackets are bracketed so they
    ''' match literally, and quotes are doubled, so "O'Hare 5%" becomes "O''Hare 5[%]".
    ''' </summary>
    Private Function EscapeLikeValue(value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In value
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Sub FilterData()
        ' Nothing until Load has read the CSV, or when the CSV has no header to filter by.
        If storeTable Is Nothing OrElse storeTable.Columns.Count = 0 Then Return

        Dim filter As String = ""
        If txtStore.Text.Trim() <> "" Then
            ' These column names must match the trimmed CSV headers, or setting RowFilter raises
            ' an exception.
            filter &= String.Format("[Store Number] LIKE '%{0}%'", EscapeLikeValue(txtStore.Text.Trim()))
        End If
        If txtDoor.Text.Trim() <> "" Then
            If filter <> "" Then filter &= " AND "
            filter &= String.Format("[Door Number] LIKE '%{0}%'", EscapeLikeValue(txtDoor.Text.Trim()))
        End If
        If txtPts.Text.Trim() <> "" Then
            If filter <> "" Then filter &= " AND "
            filter &= String.Format("[PTS Location] LIKE '%{0}%'", EscapeLikeValue(txtPts.Text.Trim()))
        End If

        Dim view As New DataView(storeTable)
        ' An empty filter shows every row.
        view.RowFilter = filter
        dgvStores.DataSource = view
    End Sub

    Private Sub txtStore_TextChanged(sender As Object, e As EventArgs) Handles txtStore.TextChanged, txtDoor.TextChanged, txtPts.TextChanged
        FilterData()
    End Sub
End Class
