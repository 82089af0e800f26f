''' <summary>
''' The jobs of the grid form, as the program starts it, against the seeded Northwind database.
''' The form is never closed: closing it ends the program.
''' </summary>
<Collection("Northwind")>
Public Class GridFormTests
    Implements IDisposable

    Private ReadOnly form As frmVbDlinqGrids

    ''' <summary>
    ''' Runs before every test. RemoveAbogc comes first, then the form is shown. Dispose calls
    ''' RemoveAbogc again, so any ABOGC rows added by btnNewCustomer do not reach the next test in
    ''' the Northwind collection.
    ''' </summary>
    Public Sub New()
        RemoveAbogc()
        form = ShowGridForm()
    End Sub

    ''' <summary>
    ''' Hides rather than closes the form, then repeats the cleanup the constructor starts with.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Hide()
        RemoveAbogc()
    End Sub

    ''' <summary>
    ''' A grid is found by adding a suffix to the table name. For example, "Orders" looks up the
    ''' control named OrdersDataGridView.
    ''' </summary>
    Private Function Grid(ByVal name As String) As DataGridView
        Return Find(Of DataGridView)(form, name & "DataGridView")
    End Function

    ''' <summary>
    ''' Single throws unless ABOGC has exactly one order. So every caller also checks that no extra
    ''' order was saved, including a blank one left by the orders grid's new row.
    ''' </summary>
    Private Function AbogcOrder(ByVal db As Nwind.Northwind) As Nwind.Orders
        Return Customer(db, "ABOGC").Orders.Single()
    End Function

    <Fact>
    Public Sub ShowsCustomersInKeyOrderWithTheFirstCustomersOrders()
        ' The nine seeded customers are listed in key order. The orders grid follows the first
        ' row, so it holds ALPIN's four orders, and its column 1 is the customer key.
        Assert.Equal({"ALPIN", "BAYVI", "CEDAR", "DELTA", "EMBER", "FJORD", "GLACI", "HARBO", "IRONW"},
                     Column(Grid("Customers"), 0))
        Assert.Equal({"10250", "10259", "10264", "10270"}, Column(Grid("Orders"), 0))
        Assert.Equal({"ALPIN", "ALPIN", "ALPIN", "ALPIN"}, Column(Grid("Orders"), 1))
        ' With no new customer, only the new-customer button is enabled. The tests below expect
        ' the two buttons to swap after btnNewCustomer.
        Assert.True(Find(Of Button)(form, "btnNewCustomer").Enabled)
        Assert.False(Find(Of Button)(form, "btnDropCustomer").Enabled)
    End Sub

    <Fact>
    Public Sub BrowsingShowsTheOrdersAndLinesOfTheCurrentRow()
        SelectRow(Grid("Orders"), 3)
        ' An orders row is picked before the customer changes. Customer row 3 is DELTA, so the
        ' orders grid must refill with DELTA's two orders. Then orders row 1 (10263) shows that
        ' order's two lines.
        SelectRow(Grid("Customers"), 3)
        Assert.Equal({"10253", "10263"}, Column(Grid("Orders"), 0))
        SelectRow(Grid("Orders"), 1)
        Assert.Equal({"10263", "10263"}, Column(Grid("OrderDetails"), 0))
    End Sub

    <Fact>
    Public Sub LeavingTheNewRowsOfTheOrdersAndLinesAddsAndDeletesNothing()
        ' The counts are taken before browsing. The asserts then show that moving through the
        ' grids changes nothing, and that only the button adds rows.
        Dim before As New Nwind.Northwind(NwindConn)
        Dim orders = before.Orders.Count()
        Dim lines = before.OrderDetails.Count()
        ' Row 1 is BAYVI. The steps enter and leave the empty new rows of both child grids, within
        ' one customer and across two. None of these moves may insert a blank order or line, or
        ' delete an existing one.
        SelectRow(Grid("Customers"), 1)
        SelectRow(Grid("Orders"), Grid("Orders").NewRowIndex)
        SelectRow(Grid("Orders"), 0)
        SelectRow(Grid("OrderDetails"), Grid("OrderDetails").NewRowIndex - 1)
        SelectRow(Grid("OrderDetails"), Grid("OrderDetails").NewRowIndex)
        SelectRow(Grid("OrderDetails"), 0)
        SelectRow(Grid("OrderDetails"), Grid("OrderDetails").NewRowIndex)
        SelectRow(Grid("Orders"), 1)
        SelectRow(Grid("OrderDetails"), Grid("OrderDetails").NewRowIndex)
        SelectRow(Grid("Customers"), 2)
        SelectRow(Grid("Orders"), Grid("Orders").NewRowIndex)
        SelectRow(Grid("Customers"), 1)

        ' Back on BAYVI, its three seeded orders remain.
        Assert.Equal({"10251", "10262", "10271"}, Column(Grid("Orders"), 0))
        Dim db As New Nwind.Northwind(NwindConn)
        Assert.Equal(orders, db.Orders.Count())
        Assert.Equal(lines, db.OrderDetails.Count())
        ' Count runs a fresh query each time, so the same db sees what the click saved: one order
        ' with three lines.
        Click(form, "btnNewCustomer")
        Assert.Equal(orders + 1, db.Orders.Count())
        Assert.Equal(lines + 3, db.OrderDetails.Count())
    End Sub

    <Fact>
    Public Sub AddNewCustomerSavesItWithAnOrderOfThreeLines()
        Click(form, "btnNewCustomer")

        ' A new context reads the saved order from the database, not from the form's objects.
        Dim order = AbogcOrder(New Nwind.Northwind(NwindConn))
        ' Products 1, 2 and 3 must appear in that order, each line carrying the new order's ID,
        ' with ABOGC listed first in the customers grid.
        Assert.Equal({1, 2, 3}, order.OrderDetails.Select(Function(d) d.ProductID))
        Assert.All(order.OrderDetails, Sub(d) Assert.Equal(order.OrderID, d.OrderID))
        Assert.Equal("ABOGC", Column(Grid("Customers"), 0)(0))
        Assert.Equal({order.OrderID.ToString()}, Column(Grid("Orders"), 0))
        Assert.False(Find(Of Button)(form, "btnNewCustomer").Enabled)
        Assert.True(Find(Of Button)(form, "btnDropCustomer").Enabled)
        ' Only non-empty is checked, since the time text differs from run to run.
        Assert.NotEqual("", Find(Of TextBox)(form, "txtTime").Text)
    End Sub

    <Fact>
    Public Sub DropNewCustomerDeletesItWithItsOrderAndLines()
        Click(form, "btnNewCustomer")
        ' The order ID is read before the drop, so the lines can still be looked for once the
        ' order is gone.
        Dim orderId = AbogcOrder(New Nwind.Northwind(NwindConn)).OrderID
        Click(form, "btnDropCustomer")

        Dim db As New Nwind.Northwind(NwindConn)
        Assert.Null(Customer(db, "ABOGC"))
        Assert.DoesNotContain(db.OrderDetails, Function(d) d.OrderID = orderId)
        Assert.Equal("ALPIN", Column(Grid("Customers"), 0)(0))
        Assert.True(Find(Of Button)(form, "btnNewCustomer").Enabled)
        Assert.False(Find(Of Button)(form, "btnDropCustomer").Enabled)
    End Sub

    <Fact>
    Public Sub UpdateDataSavesTheCheckedEdits()
        Click(form, "btnNewCustomer")
        ' Customers column 2 and details column 1 (Quantity) are edited. The matching boxes become
        ' checked, and chkOrder is expected to stay disabled with no order cell edited.
        EditCell(Grid("Customers"), 2, "Jane Bogus")
        EditCell(Grid("OrderDetails"), 1, "7")

        Assert.True(Find(Of CheckBox)(form, "chkCustomer").Checked)
        Assert.True(Find(Of CheckBox)(form, "chkDetails").Checked)
        Assert.False(Find(Of CheckBox)(form, "chkOrder").Enabled)
        Click(form, "btnUpdateData")

        Dim db As New Nwind.Northwind(NwindConn)
        Assert.Equal("Jane Bogus", Customer(db, "ABOGC").ContactName)
        Assert.Equal(7, AbogcOrder(db).OrderDetails.First().Quantity)
        ' A completed save leaves btnUpdateData disabled.
        Assert.False(Find(Of Button)(form, "btnUpdateData").Enabled)
    End Sub

    <Fact>
    Public Sub UpdateDataSavesALineTypedIntoTheNewRowAndNoBlankOrder()
        Click(form, "btnNewCustomer")
        ' A line is typed into the details new row: product 4 in column 2 and quantity 5 in column
        ' 1. Freight (orders column 7) is also set. Moving to the orders new row must save that
        ' line without creating an empty order, which AbogcOrder's Single would reject.
        SelectRow(Grid("OrderDetails"), Grid("OrderDetails").NewRowIndex)
        EditCell(Grid("OrderDetails"), 2, "4")
        EditCell(Grid("OrderDetails"), 1, "5")
        EditCell(Grid("Orders"), 7, "20")
        SelectRow(Grid("Orders"), Grid("Orders").NewRowIndex)

        Assert.True(Find(Of CheckBox)(form, "chkOrder").Checked)
        Assert.True(Find(Of CheckBox)(form, "chkDetails").Checked)
        Click(form, "btnUpdateData")

        Dim order = AbogcOrder(New Nwind.Northwind(NwindConn))
        Assert.Equal(20D, order.Freight.Value)
        Assert.Equal({1, 2, 3, 4}, order.OrderDetails.Select(Function(d) d.ProductID))
        Assert.Equal(5, order.OrderDetails.Last().Quantity)
    End Sub

    <Fact>
    Public Sub UpdateDataWithNoBoxCheckedPutsTheEditsBack()
        Click(form, "btnNewCustomer")
        ' Column 8 is the ship name. With chkOrder unchecked, the update must restore "A Bogus
        ' Customer, Inc." in both the grid and the database.
        EditCell(Grid("Orders"), 8, "Another Ship Name")
        Assert.True(Find(Of CheckBox)(form, "chkOrder").Checked)
        Find(Of CheckBox)(form, "chkOrder").Checked = False
        Click(form, "btnUpdateData")

        Assert.Equal("A Bogus Customer, Inc.", Column(Grid("Orders"), 8)(0))
        Assert.Equal("A Bogus Customer, Inc.", AbogcOrder(New Nwind.Northwind(NwindConn)).ShipName)
    End Sub

    <Fact>
    Public Sub DeletingAnOrderRowAsksAndDeletesItWithItsLines()
        Click(form, "btnNewCustomer")
        Dim orderId = AbogcOrder(New Nwind.Northwind(NwindConn)).OrderID

        ' DeleteRow answers each message with the named button and returns one entry per message.
        ' Cancel leaves the single order in place, and OK then removes it with its lines.
        Assert.Equal({"Deleting Orders and Order Details Records"}, DeleteRow(Grid("Orders"), 0, "Cancel"))
        Assert.Single(Column(Grid("Orders"), 0))
        DeleteRow(Grid("Orders"), 0, "OK")

        Dim db As New Nwind.Northwind(NwindConn)
        Assert.Empty(Customer(db, "ABOGC").Orders)
        Assert.DoesNotContain(db.OrderDetails, Function(d) d.OrderID = orderId)
        Assert.Empty(Column(Grid("Orders"), 0))
        Assert.Empty(Column(Grid("OrderDetails"), 0))

        ' The drop must also work for a customer that no longer has any orders.
        Click(form, "btnDropCustomer")
        Assert.Null(Customer(New Nwind.Northwind(NwindConn), "ABOGC"))
        Assert.Equal("ALPIN", Column(Grid("Customers"), 0)(0))
    End Sub

    <Fact>
    Public Sub DeletingALineAsksAndDeletesIt()
        Click(form, "btnNewCustomer")

        ' Row 1 holds product 2. After it is deleted, product 3 moves up into row 1, so deleting
        ' row 1 again leaves only product 1.
        Assert.Equal({"Deleting Order Details Record"}, DeleteRow(Grid("OrderDetails"), 1, "OK"))

        Assert.Equal({1, 3}, AbogcOrder(New Nwind.Northwind(NwindConn)).OrderDetails.Select(Function(d) d.ProductID))
        Assert.Equal({"1", "3"}, Column(Grid("OrderDetails"), 2))

        Assert.Equal({"Deleting Order Details Record"}, DeleteRow(Grid("OrderDetails"), 1, "OK"))
        Assert.Equal({1}, AbogcOrder(New Nwind.Northwind(NwindConn)).OrderDetails.Select(Function(d) d.ProductID))
        Assert.Equal({"1"}, Column(Grid("OrderDetails"), 2))
    End Sub

    <Fact>
    Public Sub DeletingACustomerRowIsRefusedUnlessItIsTheNewCustomer()
        Click(form, "btnNewCustomer")

        ' Row 1 is the seeded ALPIN, behind ABOGC at row 0. Deleting it shows no message and
        ' removes nothing, so ten rows stay. Row 0 asks once and is deleted with its records.
        Assert.Empty(DeleteRow(Grid("Customers"), 1, "OK"))
        Assert.Equal(10, Column(Grid("Customers"), 0).Count)
        Assert.Equal({"Deleting Customer and Related Records"}, DeleteRow(Grid("Customers"), 0, "OK"))

        Assert.Null(Customer(New Nwind.Northwind(NwindConn), "ABOGC"))
        Assert.Equal("ALPIN", Column(Grid("Customers"), 0)(0))
        Assert.True(Find(Of Button)(form, "btnNewCustomer").Enabled)
    End Sub

    <Fact>
    Public Sub ALineValueTheGridCannotTakeShowsItsMessage()
        ' The text "many" in the quantity column raises one message, answered with OK. The first
        ' line keeps its quantity of 10.
        Dim messages = Answering("OK", Sub() EditCell(Grid("OrderDetails"), 1, "many"))

        Assert.Single(messages)
        Assert.Equal("10", Column(Grid("OrderDetails"), 1)(0))
    End Sub

    <Fact>
    Public Sub ShowXLinqTestFormHidesTheGridForm()
        ' The grid form hides as the demo form shows. The demo form is hidden too, never closed,
        ' for the same reason as the grid form.
        Click(form, "btnShowXlinq")

        Assert.False(form.Visible)
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is frmVbLinqDemo AndAlso f.Visible)
        Application.OpenForms.OfType(Of frmVbLinqDemo).First().Hide()
    End Sub

End Class
