Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Mono's DataGrid ends the current edit when it loses focus, with no check for a binding, so
        ' the focused, unbound grid threw on the first click elsewhere; an empty table binds it.
        DataGrid1.DataSource = New DataTable()

    End Sub

    ''' <summary>
    ''' Each click builds a new table and data set and rebinds the grid, so rows never pile up
    ''' across clicks.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim customersTable As DataTable
        ' "Customers" is also the data member the grid binds to on the last line, so renaming
        ' the table means renaming it there too.
        customersTable = New DataTable("Customers")

        ' Create columns.

        Dim firstnameColumn As DataColumn
        firstnameColumn = New DataColumn("First Name")
        firstnameColumn.DataType = Type.GetType("System.String")  ' Strings.

        ' Add column to the table object.
        customersTable.Columns.Add(firstnameColumn)

        ' Create second column for last names.
        Dim lastnameColumn As DataColumn
        lastnameColumn = New DataColumn("Last Name")
        lastnameColumn.DataType = Type.GetType("System.String")  ' Strings.
        customersTable.Columns.Add(lastnameColumn)

        ' Create third column for phone.
        Dim phoneColumn As DataColumn
        phoneColumn = New DataColumn("Phone")
        phoneColumn.DataType = Type.GetType("System.String")  ' Strings.
        customersTable.Columns.Add(phoneColumn)

        ' Create fourth column for ID.
        Dim idColumn As DataColumn
        idColumn = New DataColumn("ID")
        idColumn.DataType = Type.GetType("System.Int32")  ' Integers.
        customersTable.Columns.Add(idColumn)


        ' Create four new DataRow objects and add them to the table.
        Dim row1 As DataRow
        ' NewRow gives a row with this table's columns, but it stays detached until Rows.Add.
        ' The names used in its indexer must match the column names exactly.
        row1 = customersTable.NewRow()

        row1("First Name") = "Cary"
        row1("Last Name") = "Grant"
        row1("Phone") = "(555) 499-1234"
        ' The ID column is Int32, so a value that can't convert to an integer fails here.
        row1("ID") = 2345

        customersTable.Rows.Add(row1)

        Dim row2 As DataRow
        row2 = customersTable.NewRow()

        row2("First Name") = "Jimmy"
        row2("Last Name") = "Stewart"
        row2("Phone") = "(555) 499-4321"
        row2("ID") = 2346

        customersTable.Rows.Add(row2)

        Dim row3 As DataRow
        row3 = customersTable.NewRow()

        row3("First Name") = "Grace"
        row3("Last Name") = "Kelly"
        row3("Phone") = "(555) 499-9999"
        row3("ID") = 2347

        customersTable.Rows.Add(row3)

        Dim row4 As DataRow
        row4 = customersTable.NewRow()

        row4("First Name") = "Janet"
        row4("Last Name") = "Leigh"
        row4("Phone") = "(555) 499-1010"
        row4("ID") = 2348

        customersTable.Rows.Add(row4)


        ' Create a new DataSet object and add the table to it.
        Dim customersDataSet As DataSet
        customersDataSet = New DataSet()

        ' Add the table.
        ' A table can belong to only one data set at a time. Because the table is new on every
        ' click, this add never meets one that is already owned.
        customersDataSet.Tables.Add(customersTable)

        ' Bind the DataGrid to the data.
        DataGrid1.SetDataBinding(customersDataSet, "Customers")

    End Sub
End Class
