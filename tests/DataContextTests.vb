''' <summary>
''' The rules of the DLinq stand-in that the grid form's jobs rest on, through the program's own
''' Northwind classes.
''' </summary>
<Collection("Northwind")>
Public Class DataContextTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a fresh ABOGC customer.
    ''' Any ABOGC left over is removed first. The customer is then saved with exactly one order,
    ''' whose lines are for products 1, 2 and 3.
    ''' </summary>
    Public Sub New()
        RemoveAbogc()
        Dim db As New Nwind.Northwind(NwindConn)
        Dim abogc As New Nwind.Customers With {.CustomerID = "ABOGC", .CompanyName = "A Bogus Customer, Inc."}
        ' The order is reached only through the new customer's Orders set, so the single submit
        ' must save the customer, the order and its lines together.
        abogc.Orders.Add(NewOrder(1, 2, 3))
        db.Customers.Add(abogc)
        db.SubmitChanges()
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test, so nothing a test saves outlives it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveAbogc()
    End Sub

    ''' <summary>
    ''' No OrderID or CustomerID is set here; the tests expect submitting to supply both.
    ''' </summary>
    Private Shared Function NewOrder(ByVal ParamArray productIds As Integer()) As Nwind.Orders
        Dim order As New Nwind.Orders With {.EmployeeID = 1, .ShipVia = 1, .ShipName = "Test"}
        For Each id In productIds
            order.OrderDetails.Add(New Nwind.OrderDetails With {.ProductID = id, .Quantity = 1, .UnitPrice = 1D})
        Next
        Return order
    End Function

    ''' <summary>
    ''' A fresh context reads the database itself, not the objects the test's own context tracks.
    ''' </summary>
    Private Shared Function AbogcOrders() As List(Of Nwind.Orders)
        Return Customer(New Nwind.Northwind(NwindConn), "ABOGC").Orders.ToList()
    End Function

    <Fact>
    Public Sub ANewOrderInAReadCustomersSetGetsItsKeyAndHandsItToItsLines()
        Dim db As New Nwind.Northwind(NwindConn)
        Dim order = NewOrder(4, 5)
        Customer(db, "ABOGC").Orders.Add(order)
        db.SubmitChanges()

        ' The key is read from the very object that was submitted, so the submit must have written
        ' it back.
        Assert.True(order.OrderID > AbogcOrders()(0).OrderID)
        Dim saved = AbogcOrders().Single(Function(o) o.OrderID = order.OrderID)
        ' Trim allows for blanks padding fixed-width key text.
        Assert.Equal("ABOGC", saved.CustomerID.Trim())
        Assert.Equal({4, 5}, saved.OrderDetails.Select(Function(d) d.ProductID))
        Assert.All(order.OrderDetails, Sub(d) Assert.Equal(order.OrderID, d.OrderID))
    End Sub

    <Fact>
    Public Sub ALineRemovedFromItsOrderAndItsTableIsDeletedOnce()
        Dim db As New Nwind.Northwind(NwindConn)
        Dim order = Customer(db, "ABOGC").Orders.Single()
        Dim line = order.OrderDetails.First(Function(d) d.ProductID = 2)
        ' The same row is removed twice, once through its order and once through the table. Both
        ' removals together must delete it only once, and a second submit must find nothing left
        ' to do.
        order.OrderDetails.Remove(line)
        db.OrderDetails.Remove(db.OrderDetails.Single(Function(d) d.OrderID = order.OrderID AndAlso d.ProductID = 2))
        db.SubmitChanges()
        db.SubmitChanges()

        Assert.Equal({1, 3}, AbogcOrders().Single().OrderDetails.Select(Function(d) d.ProductID))
    End Sub

    <Fact>
    Public Sub RejectChangesPutsBackValuesAndForgetsInsertsAndDeletes()
        Dim db As New Nwind.Northwind(NwindConn)
        Dim abogc = Customer(db, "ABOGC")
        Dim order = abogc.Orders.Single()
        abogc.ContactName = "Changed"
        order.OrderDetails.Remove(order.OrderDetails.First())
        abogc.Orders.Add(NewOrder(6))
        ' Rejecting must undo all three kinds of change, so the submit after it saves nothing.
        db.RejectChanges()
        db.SubmitChanges()

        Assert.Null(abogc.ContactName)
        ' The order object in memory must also hold its three lines again.
        Assert.Equal(3, order.OrderDetails.Count)
        Dim saved = AbogcOrders()
        Assert.Equal(3, saved.Single().OrderDetails.Count)
        Assert.Null(Customer(New Nwind.Northwind(NwindConn), "ABOGC").ContactName)
    End Sub

    <Fact>
    Public Sub AFailedSubmitSavesNothing()
        Dim db As New Nwind.Northwind(NwindConn)
        Dim abogc = Customer(db, "ABOGC")
        abogc.ContactName = "Changed"
        ' The line for product 999 is expected to make the submit throw. The assertions then show
        ' that neither the new order nor the contact name change was saved.
        abogc.Orders.Add(NewOrder(999))

        Assert.ThrowsAny(Of Exception)(Sub() db.SubmitChanges())
        Assert.Single(AbogcOrders())
        Assert.Null(Customer(New Nwind.Northwind(NwindConn), "ABOGC").ContactName)
    End Sub

End Class
