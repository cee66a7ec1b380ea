Imports System.IO

Public Class EditSKUForm

    Private ReadOnly skuPath As String
    Private skuTable As DataTable

    Public Sub New(skuPath As String)
        InitializeComponent()
        Me.skuPath = skuPath
    End Sub

    Private Sub EditSKUForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The reader gives its own message when the file is missing.
        skuTable = StoreLookupForm.LoadCsvToDataTable(skuPath)
        If Not File.Exists(skuPath) Then
            Me.Close()
            Return
        End If
        dgvSKUs.DataSource = skuTable
    End Sub

    ''' <summary>
    ''' Writes the header line and every row that holds a value back to the same path, then
    ''' reloads an open Adjustment Form so its SKU lookup reads the new list.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        dgvSKUs.EndEdit()
        BindingContext(skuTable).EndCurrentEdit()
        Dim lines As New List(Of String) From {String.Join(",", skuTable.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))}
        For Each row As DataRow In skuTable.Rows
            If row.ItemArray.Any(Function(v) Convert.ToString(v) <> "") Then lines.Add(String.Join(",", row.ItemArray))
        Next
        File.WriteAllLines(skuPath, lines)
        MessageBox.Show("SKU list saved")

        If Form1.CurrentInstance IsNot Nothing Then
            Form1.CurrentInstance.ReloadSettingsData()
        End If
    End Sub

End Class
