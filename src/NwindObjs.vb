Namespace NwindObjs

    ''' <summary>
    ''' Northwind data held as application objects rather than entities: the orders and line items
    ''' read from the XML files that Create Nwind XML Files writes.
    ''' </summary>
    Public Class NwindObj
        Public ReadOnly Orders As New List(Of Order)
        Public ReadOnly LineItems As New List(Of LineItem)
    End Class

    Public Class Order
        Public OrderID As Integer
        Public ShipName As String
        Public OrderDate As DateTime
    End Class

    Public Class LineItem
        Public OrderID As Integer
        Public ProductID As Integer
        Public UnitPrice As Decimal
        Public Quantity As Short
        Public Discount As Single
    End Class

End Namespace
