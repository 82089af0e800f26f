' Maps the Customers and Shippers tables to entity classes through System.Data.DLinq attributes,
' and exposes those two plus the other tables as Table fields on a Northwind DataContext. Each
' entity keeps column values in private fields named by the Storage setting. Its property setters
' raise ObjectChanging before a differing value overwrites the field, so a listener still sees the
' entity in its pre-change state. Each entity's Orders collection is an EntitySet wired to attach
' and detach callbacks that point an added or removed order back at its parent, keeping both sides
' of the one-to-many link in step.
Imports System.Data.DLinq


Namespace Nwind
    ''' <summary>
    ''' Each public Table field gives one table to query, typed by its entity class; the
    ''' constructors only decide how the base context gets its connection.
    ''' </summary>
    Public Class Northwind
        Inherits System.Data.DLinq.DataContext
        
        Public Customers As System.Data.DLinq.Table(Of Customers)
        
        Public Shippers As System.Data.DLinq.Table(Of Shippers)
        
        Public Suppliers As System.Data.DLinq.Table(Of Suppliers)
        
        Public Orders As System.Data.DLinq.Table(Of Orders)
        
        Public Products As System.Data.DLinq.Table(Of Products)
        
        Public OrderDetails As System.Data.DLinq.Table(Of OrderDetails)
        
        Public CustomerCustomerDemo As System.Data.DLinq.Table(Of CustomerCustomerDemo)
        
        Public CustomerDemographics As System.Data.DLinq.Table(Of CustomerDemographics)
        
        Public Region As System.Data.DLinq.Table(Of Region)
        
        Public Territories As System.Data.DLinq.Table(Of Territories)
        
        Public EmployeeTerritories As System.Data.DLinq.Table(Of EmployeeTerritories)
        
        Public Employees As System.Data.DLinq.Table(Of Employees)
        
        Public Categories As System.Data.DLinq.Table(Of Categories)
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The overloads differ only in the connection source: none, a connection string, or an
        ''' existing IDbConnection object.
        ''' </summary>
        Public Sub New(ByVal connection As String)
            MyBase.New(connection)
        End Sub
        
        Public Sub New(ByVal connection As System.Data.IDbConnection)
            MyBase.New(connection)
        End Sub
    End Class
    
    ''' <summary>
    ''' Entity for one Customers row; implementing IChangeNotifier lets a tracker subscribe to
    ''' ObjectChanging and learn of an edit before it is applied.
    ''' </summary>
    <System.Data.DLinq.TableAttribute(Name:="Customers")>  _
    Public Class Customers
        Implements System.Data.DLinq.IChangeNotifier
        
        ''' <summary>
        ''' Holds the primary key (Id:=true) as a fixed five-character NChar; its setter raises
        ''' ObjectChanging like any other column.
        ''' </summary>
        Private _CustomerID As String
        
        Private _CompanyName As String
        
        Private _ContactName As String
        
        Private _ContactTitle As String
        
        Private _Address As String
        
        Private _City As String
        
        Private _Region As String
        
        Private _PostalCode As String
        
        Private _Country As String
        
        Private _Phone As String
        
        Private _Fax As String
        
        Private _Orders As System.Data.DLinq.EntitySet(Of Orders)
        
        Public Sub New()
            MyBase.New
            ' The set is created once here and never replaced; the Orders setter copies into it
            ' with Assign, so these two callbacks stay attached for the object's lifetime.
            Me._Orders = New System.Data.DLinq.EntitySet(Of Orders)(AddressOf Me.attach_Orders, AddressOf Me.detach_Orders)
        End Sub
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_CustomerID", DbType:="NChar(5) NOT NULL", Id:=true)>  _
        Public Property CustomerID() As String
            Get
                Return Me._CustomerID
            End Get
            Set
                ' VB string <> treats Nothing and the empty string as equal and is case-sensitive
                ' under the default Option Compare Binary, so assigning "" while the field is
                ' Nothing raises no event and leaves the field Nothing.
                If (Me._CustomerID <> value) Then
                    ' Called before the assignment so handlers read the old value; every setter
                    ' below follows the same order.
                    Me.OnChanging
                    Me._CustomerID = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_CompanyName", DbType:="NVarChar(40) NOT NULL")>  _
        Public Property CompanyName() As String
            Get
                Return Me._CompanyName
            End Get
            Set
                If (Me._CompanyName <> value) Then
                    Me.OnChanging
                    Me._CompanyName = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_ContactName", DbType:="NVarChar(30)")>  _
        Public Property ContactName() As String
            Get
                Return Me._ContactName
            End Get
            Set
                If (Me._ContactName <> value) Then
                    Me.OnChanging
                    Me._ContactName = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_ContactTitle", DbType:="NVarChar(30)")>  _
        Public Property ContactTitle() As String
            Get
                Return Me._ContactTitle
            End Get
            Set
                If (Me._ContactTitle <> value) Then
                    Me.OnChanging
                    Me._ContactTitle = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_Address", DbType:="NVarChar(60)")>  _
        Public Property Address() As String
            Get
                Return Me._Address
            End Get
            Set
                If (Me._Address <> value) Then
                    Me.OnChanging
                    Me._Address = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_City", DbType:="NVarChar(15)")>  _
        Public Property City() As String
            Get
                Return Me._City
            End Get
            Set
                If (Me._City <> value) Then
                    Me.OnChanging
                    Me._City = value
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A text column of the customer, unrelated to the Region table field exposed on Northwind.
        ''' </summary>
        <System.Data.DLinq.ColumnAttribute(Storage:="_Region", DbType:="NVarChar(15)")>  _
        Public Property Region() As String
            Get
                Return Me._Region
            End Get
            Set
                If (Me._Region <> value) Then
                    Me.OnChanging
                    Me._Region = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_PostalCode", DbType:="NVarChar(10)")>  _
        Public Property PostalCode() As String
            Get
                Return Me._PostalCode
            End Get
            Set
                If (Me._PostalCode <> value) Then
                    Me.OnChanging
                    Me._PostalCode = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_Country", DbType:="NVarChar(15)")>  _
        Public Property Country() As String
            Get
                Return Me._Country
            End Get
            Set
                If (Me._Country <> value) Then
                    Me.OnChanging
                    Me._Country = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_Phone", DbType:="NVarChar(24)")>  _
        Public Property Phone() As String
            Get
                Return Me._Phone
            End Get
            Set
                If (Me._Phone <> value) Then
                    Me.OnChanging
                    Me._Phone = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_Fax", DbType:="NVarChar(24)")>  _
        Public Property Fax() As String
            Get
                Return Me._Fax
            End Get
            Set
                If (Me._Fax <> value) Then
                    Me.OnChanging
                    Me._Fax = value
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' OtherKey names the Orders member holding the foreign key that must match this entity's
        ''' Id column CustomerID; Name is the relationship's name.
        ''' </summary>
        <System.Data.DLinq.AssociationAttribute(Name:="FK_Orders_Customers", Storage:="_Orders", OtherKey:="CustomerID")>  _
        Public Property Orders() As System.Data.DLinq.EntitySet(Of Orders)
            Get
                Return Me._Orders
            End Get
            Set
                ' Assign fills the existing set from value instead of swapping the reference,
                ' which would lose the attach and detach callbacks.
                Me._Orders.Assign(value)
            End Set
        End Property
        
        Public Event ObjectChanging As System.Data.DLinq.ObjectChangingEventHandler Implements System.Data.DLinq.IChangeNotifier.ObjectChanging
        
        Protected Overridable Sub OnChanging()
            ' ObjectChangingEvent is the hidden backing delegate VB generates for the event;
            ' checking it skips the raise when nobody subscribed. EventArgs.Empty is passed
            ' because handlers get everything from the sender.
            If (Not (Me.ObjectChangingEvent) Is Nothing) Then
                RaiseEvent ObjectChanging(Me, EventArgs.Empty)
            End If
        End Sub
        
        ''' <summary>
        ''' Called by the EntitySet when an order is added: the customer is flagged as changing,
        ''' then the order points back at it, so adding order X to c.Orders leaves X.Customers equal
        ''' to c.
        ''' </summary>
        Private Sub attach_Orders(ByVal entity As Orders)
            Me.OnChanging
            entity.Customers = Me
        End Sub
        
        ''' <summary>
        ''' Mirror of attach_Orders for removal: flags the customer as changing, then clears the
        ''' order's Customers reference.
        ''' </summary>
        Private Sub detach_Orders(ByVal entity As Orders)
            Me.OnChanging
            entity.Customers = Nothing
        End Sub
    End Class
    
    ''' <summary>
    ''' Same pattern as Customers, but keyed by a database-generated integer.
    ''' </summary>
    <System.Data.DLinq.TableAttribute(Name:="Shippers")>  _
    Public Class Shippers
        Implements System.Data.DLinq.IChangeNotifier
        
        Private _ShipperID As Integer
        
        Private _CompanyName As String
        
        Private _Phone As String
        
        Private _Orders As System.Data.DLinq.EntitySet(Of Orders)
        
        Public Sub New()
            MyBase.New
            ' Zero marks a new, unsaved shipper; the IDENTITY column supplies the real key, and
            ' since ShipperID has no setter only the mapping writes it, through the Storage field.
            Me._ShipperID = 0
            Me._Orders = New System.Data.DLinq.EntitySet(Of Orders)(AddressOf Me.attach_Orders, AddressOf Me.detach_Orders)
        End Sub
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_ShipperID", AutoGen:=true, DbType:="Int NOT NULL IDENTITY", Id:=true)>  _
        Public ReadOnly Property ShipperID() As Integer
            Get
                Return Me._ShipperID
            End Get
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_CompanyName", DbType:="NVarChar(40) NOT NULL")>  _
        Public Property CompanyName() As String
            Get
                Return Me._CompanyName
            End Get
            Set
                If (Me._CompanyName <> value) Then
                    Me.OnChanging
                    Me._CompanyName = value
                End If
            End Set
        End Property
        
        <System.Data.DLinq.ColumnAttribute(Storage:="_Phone", DbType:="NVarChar(24)")>  _
        Public Property Phone() As String
            Get
                Return Me._Phone
            End Get
            Set
                If (Me._Phone <> value) Then
                    Me.OnChanging
                    Me._Phone = value
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' OtherKey is ShipVia, so orders for this shipper are matched through their ShipVia member
        ''' rather than a member named ShipperID.
        ''' </summary>
        <System.Data.DLinq.AssociationAttribute(Name:="FK_Orders_Shippers", Storage:="_Orders", OtherKey:="ShipVia")>  _
        Public Property Orders() As System.Data.DLinq.EntitySet(Of Orders)
            Get
                Return Me._Orders
            End Get
            Set
                ' As in Customers, the existing set is refilled so its callbacks survive.
                Me._Orders.Assign(value)
            End Set
        End Property
        
        Public Event ObjectChanging As System.Data.DLinq.ObjectChangingEventHandler Implements System.Data.DLinq.IChangeNotifier.ObjectChanging
        
        Protected Overridable Sub OnChanging()
            If (Not (Me.ObjectChangingEvent) Is Nothing) Then
                RaiseEvent ObjectChanging(Me, EventArgs.Empty)
            End If
        End Sub
        
        ''' <summary>
        ''' Same back-reference upkeep as in Customers, but through the order's Shippers member.
        ''' </summary>
        Private Sub attach_Orders(ByVal entity As Orders)
            Me.OnChanging
            entity.Shippers = Me
        End Sub
        
        ''' <summary>
        ''' Clears the order's Shippers reference when it leaves this shipper's set.
        ''' </summary>
        Private Sub detach_Orders(ByVal entity As Orders)
            Me.OnChanging
            entity.Shippers = Nothing
        End Sub
    End Class
    
End Namespace
