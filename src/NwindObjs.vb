Namespace NwindObjs

    ''' <summary>
    ''' Northwind data held as application objects rather than entities.
    ''' </summary>
    Public Class NwindObj
        Public ReadOnly LineItems As New List(Of LineItem)
    End Class

    Public Class LineItem
        Public OrderID As Integer
        Public ProductID As Integer
        Public UnitPrice As Decimal
        Public Quantity As Short
        Public Discount As Single
    End Class

End Namespace
