''' <summary>
''' Exercises the store lookup form, which reads the CSV named in store_path.txt and filters its
''' rows as any of three text boxes changes. The first test shows blank lines skipped, matches found
''' by substring regardless of case, filters combining, and "*" matched as a literal character
''' rather than a wildcard. The second checks that a header-only or empty file filters to nothing
''' without throwing. The third checks that a missing path file brings a message and closes the
''' form.
''' </summary>
Public Class StoreLookupTests
    Inherits FormTests

    Private Shared Function Stores(frm As Global.ICQA.StoreLookupForm) As String()
        Return frm.dgvStores.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    <Fact>
    Public Sub FiltersTheStoreListByItsThreeFields()
        File.WriteAllText("stores.csv", "Store Number,Door Number,PTS Location" & vbLf & "101,D1,PTS-A" & vbLf & vbLf & "102,D2,PTS-B" & vbLf & "1*3,D1,PTS-C" & vbLf)
        File.WriteAllText("store_path.txt", "stores.csv" & vbLf)
        Dim frm = Shown(New Global.ICQA.StoreLookupForm())
        Assert.Equal({"101", "102", "1*3"}, Stores(frm))

        frm.txtStore.Text = "10"
        Assert.Equal({"101", "102"}, Stores(frm))
        frm.txtDoor.Text = "d1"
        Assert.Equal({"101"}, Stores(frm))
        frm.txtStore.Text = ""
        frm.txtPts.Text = "C"
        Assert.Equal({"1*3"}, Stores(frm))
        frm.txtDoor.Text = ""
        frm.txtPts.Text = ""
        frm.txtStore.Text = "*"
        Assert.Equal({"1*3"}, Stores(frm))
    End Sub

    <Fact>
    Public Sub AListWithOnlyAHeaderOrNoLinesFiltersWithoutFailing()
        File.WriteAllText("store_path.txt", "stores.csv")
        For Each content In {"Store Number,Door Number,PTS Location" & vbLf, ""}
            File.WriteAllText("stores.csv", content)
            Dim frm = Shown(New Global.ICQA.StoreLookupForm())
            frm.txtStore.Text = "10"
            Assert.Empty(Stores(frm))
        Next
    End Sub

    <Fact>
    Public Sub WithoutAPathFileSaysSoAndCloses()
        Dim frm As New Global.ICQA.StoreLookupForm()
        Assert.Equal({"Store list file not found. Please set it in the Admin panel."}, Run(Sub() frm.Show()))
        Assert.True(frm.IsDisposed)
    End Sub

End Class
