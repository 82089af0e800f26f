''' <summary>
''' The grid form as the program starts it, against the seeded Northwind database.
''' </summary>
<Collection("Northwind")>
Public Class GridFormTests

    Private Shared Function Grid(ByVal form As Form, ByVal name As String) As DataGridView
        Return CType(form.Controls.Find(name, True)(0), DataGridView)
    End Function

    Private Shared Function Column(ByVal grid As DataGridView, ByVal index As Integer) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow) _
                   .Select(Function(r) Convert.ToString(r.Cells(index).Value)).ToList()
    End Function

    <Fact>
    Public Sub ShowsCustomersInKeyOrderWithTheFirstCustomersOrders()
        Dim form As New frmVbDlinqGrids
        form.Show()
        Application.DoEvents()
        Try
            Assert.Equal({"ALPIN", "BAYVI", "CEDAR", "DELTA", "EMBER", "FJORD", "GLACI", "HARBO", "IRONW"},
                         Column(Grid(form, "CustomersDataGridView"), 0))
            Assert.Equal({"10250", "10259", "10264", "10270"}, Column(Grid(form, "OrdersDataGridView"), 0))
            Assert.Equal({"ALPIN", "ALPIN", "ALPIN", "ALPIN"}, Column(Grid(form, "OrdersDataGridView"), 1))
        Finally
            form.Hide()
        End Try
    End Sub

End Class
