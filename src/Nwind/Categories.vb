Imports System.Data.DLinq

Namespace Nwind

    ''' <summary>
    ''' Implements IChangeNotifier so that handlers on ObjectChanging hear of a change to the
    ''' product set before the change is made.
    ''' </summary>
    <Table(Name:="Categories")> _
    Public Class Categories
        Implements System.Data.DLinq.IChangeNotifier

        ''' <summary>
        ''' Stays 0 until the database assigns the identity when the new row is saved.
        ''' </summary>
        Private _CategoryID As Integer = 0

        Private _Products As EntitySet(Of Products)

        Public Sub New()
            MyBase.New()
            ' Adding to or removing from this set runs attach_Products or detach_Products, which
            ' set or clear each product's Categories.
            Me._Products = New EntitySet(Of Products)(AddressOf Me.attach_Products, AddressOf Me.detach_Products)
        End Sub

        ''' <summary>
        ''' Id marks this column as the key, and AutoGen means the database supplies the value,
        ''' which is why the property has no setter.
        ''' </summary>
        <Column(Storage:="_CategoryID", DbType:="Int NOT NULL IDENTITY", Id:=True, AutoGen:=True)> _
        Public ReadOnly Property CategoryID() As Integer
            Get
                Return Me._CategoryID
            End Get
        End Property

        ''' <summary>
        ''' OtherKey names the CategoryID on Products that links each product back to this category.
        ''' </summary>
        <Association(Name:="FK_Products_Categories", Storage:="_Products", OtherKey:="CategoryID")> _
        Public Property Products() As EntitySet(Of Products)
            Get
                Return Me._Products
            End Get
            Set(ByVal value As EntitySet(Of Products))
                ' The setter keeps the EntitySet instance made in the constructor, so its attach
                ' and detach callbacks stay in place.
                Me._Products.Assign(value)
            End Set
        End Property

        Public Event ObjectChanging As System.Data.DLinq.ObjectChangingEventHandler Implements System.Data.DLinq.IChangeNotifier.ObjectChanging

        Protected Overridable Sub OnChanging()
            ' ObjectChangingEvent is the backing field that VB creates for the event, so the event
            ' is raised only when at least one handler is attached.
            If ((Me.ObjectChangingEvent Is Nothing) = False) Then
                RaiseEvent ObjectChanging(Me, System.EventArgs.Empty)
            End If
        End Sub

        Private Sub attach_Products(ByVal entity As Products)
            ' The change is signalled before the product's back-reference is set.
            Me.OnChanging()
            entity.Categories = Me
        End Sub

        Private Sub detach_Products(ByVal entity As Products)
            Me.OnChanging()
            entity.Categories = Nothing
        End Sub
    End Class

End Namespace
