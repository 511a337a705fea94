''' <summary>
''' Drives CreateDataTable.Form1 through controls looked up by the names Button1 and DataGrid1.
''' Renaming those controls breaks these tests. One test checks that repeated clicks leave the grid
''' bound to exactly four customers. The other checks that focus can move from the grid to the
''' button before any click.
''' </summary>
Public Class CreateDataTableTests

    <Fact>
    Public Sub EachClickBindsTheGridToANewTableOfTheFourCustomers()
        Using form As New CreateDataTable.Form1
            form.Show()
            Dim button = CType(form.Controls("Button1"), Button)
            Dim grid = CType(form.Controls("DataGrid1"), DataGrid)

            ' A second click checks that the grid ends with four rows, not eight, which matches
            ' the test's name.
            button.PerformClick()
            button.PerformClick()

            Assert.Equal("Customers", grid.DataMember)
            Dim table = CType(grid.DataSource, DataSet).Tables("Customers")
            ' Each row becomes its first two columns plus the ID column, for example "Cary Grant
            ' 2345".
            Dim rows = table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray.Take(2).Concat({r("ID")})))
            Assert.Equal(New String() {"Cary Grant 2345", "Jimmy Stewart 2346", "Grace Kelly 2347", "Janet Leigh 2348"}, rows)
        End Using
    End Sub

    <Fact>
    Public Sub FocusLeavingTheGridBeforeTheFirstClickDoesNotThrow()
        Using form As New CreateDataTable.Form1
            form.Show()
            form.Controls("DataGrid1").Select()

            ' A real click on the button moves the focus to it first.
            form.Controls("Button1").Select()

            Assert.True(form.Controls("Button1").Focused)
        End Using
    End Sub
End Class
