' Maps the Suppliers, Orders, Products and Order Details tables onto entity classes for DLinq,
' whose Table, Column and Association attributes give each class its table, each field its column
' type and each relation its key. Every settable column property compares the new value with the
' stored one and, only when they differ, raises ObjectChanging before writing the field. Relations
' are kept on both sides: a child's EntityRef setter adds or removes the child in the parent's
' EntitySet, and the parent's attach and detach callbacks set the child's reference back. Each
' side writes its own field before touching the other, which stops the two setters from calling
' each other without end.
Imports System.ComponentModel
Imports System.Data.DLinq

Namespace Nwind

''' <summary>
''' Entity for the Suppliers table; a supplier's products are linked to it through the SupplierID
''' column on the Products side.
''' </summary>
<Table(Name:="Suppliers")> _
Public Class Suppliers 
	Implements IChangeNotifier

	#Region "Private Fields"
	''' <summary>
	''' Identity key generated by the database; it reads 0 on a new object, and because the property
	''' is read only, only the mapper can fill it, through the field named in Storage.
	''' </summary>
	Dim _SupplierID As Integer = 0
	Dim _CompanyName As String
	Dim _ContactName As String
	Dim _ContactTitle As String
	Dim _Address As String
	Dim _City As String
	Dim _Region As String
	Dim _PostalCode As String
	Dim _Country As String
	Dim _Phone As String
	Dim _Fax As String
	Dim _HomePage As String
	''' <summary>
	''' Built with this entity's attach and detach callbacks, which the set calls as products are
	''' added or removed, so the products' own Suppliers references follow changes made through this
	''' set.
	''' </summary>
	Dim _Products As New EntitySet(Of Products)(AddressOf attach_Products, AddressOf detach_Products)
	#End Region

	#Region "Public Properties and Events"
	''' <summary>
	''' Storage names the private field, so the mapper reads and writes _SupplierID directly rather
	''' than going through a property.
	''' </summary>
	<Column(Storage:="_SupplierID", DbType:="Int NOT NULL IDENTITY", Id:=true, AutoGen:=true)> _
 Public ReadOnly Property SupplierID() As Integer
		Get
			Return Me._SupplierID
		End Get
	End Property

	<Column(Storage:="_CompanyName", DbType:="NVarChar(40) NOT NULL")> _
 Public Property CompanyName() As String
		Get
			Return Me._CompanyName
		End Get
		Set
			' A write happens only on a real change, so assigning the value already held raises no
			' event and leaves the entity unmarked.
			If (Not (Me._CompanyName = value)) Then
				' The event is raised before the field is written, so a listener handling it still
				' sees the old value in place.
				Me.OnChanging
				Me._CompanyName = value
			End If
		End Set
	End Property

	<Column(Storage:="_ContactName", DbType:="NVarChar(30)")> _
 Public Property ContactName() As String
		Get
			Return Me._ContactName
		End Get
		Set
			If (Not (Me._ContactName = value)) Then
				Me.OnChanging
				Me._ContactName = value
			End If
		End Set
	End Property

	<Column(Storage:="_ContactTitle", DbType:="NVarChar(30)")> _
 Public Property ContactTitle() As String
		Get
			Return Me._ContactTitle
		End Get
		Set
			If (Not (Me._ContactTitle = value)) Then
				Me.OnChanging
				Me._ContactTitle = value
			End If
		End Set
	End Property

	<Column(Storage:="_Address", DbType:="NVarChar(60)")> _
 Public Property Address() As String
		Get
			Return Me._Address
		End Get
		Set
			If (Not (Me._Address = value)) Then
				Me.OnChanging
				Me._Address = value
			End If
		End Set
	End Property

	<Column(Storage:="_City", DbType:="NVarChar(15)")> _
 Public Property City() As String
		Get
			Return Me._City
		End Get
		Set
			If (Not (Me._City = value)) Then
				Me.OnChanging
				Me._City = value
			End If
		End Set
	End Property

	<Column(Storage:="_Region", DbType:="NVarChar(15)")> _
 Public Property Region() As String
		Get
			Return Me._Region
		End Get
		Set
			If (Not (Me._Region = value)) Then
				Me.OnChanging
				Me._Region = value
			End If
		End Set
	End Property

	<Column(Storage:="_PostalCode", DbType:="NVarChar(10)")> _
 Public Property PostalCode() As String
		Get
			Return Me._PostalCode
		End Get
		Set
			If (Not (Me._PostalCode = value)) Then
				Me.OnChanging
				Me._PostalCode = value
			End If
		End Set
	End Property

	<Column(Storage:="_Country", DbType:="NVarChar(15)")> _
 Public Property Country() As String
		Get
			Return Me._Country
		End Get
		Set
			If (Not (Me._Country = value)) Then
				Me.OnChanging
				Me._Country = value
			End If
		End Set
	End Property

	<Column(Storage:="_Phone", DbType:="NVarChar(24)")> _
 Public Property Phone() As String
		Get
			Return Me._Phone
		End Get
		Set
			If (Not (Me._Phone = value)) Then
				Me.OnChanging
				Me._Phone = value
			End If
		End Set
	End Property

	<Column(Storage:="_Fax", DbType:="NVarChar(24)")> _
 Public Property Fax() As String
		Get
			Return Me._Fax
		End Get
		Set
			If (Not (Me._Fax = value)) Then
				Me.OnChanging
				Me._Fax = value
			End If
		End Set
	End Property

	<Column(Storage:="_HomePage", DbType:="NText")> _
 Public Property HomePage() As String
		Get
			Return Me._HomePage
		End Get
		Set
			If (Not (Me._HomePage = value)) Then
				Me.OnChanging
				Me._HomePage = value
			End If
		End Set
	End Property

	''' <summary>
	''' OtherKey names the column on the Products side that holds this supplier's key; this class
	''' stores no key of its own for the relation.
	''' </summary>
	<Association(Name:="FK_Products_Suppliers", Storage:="_Products", OtherKey:="SupplierID")> _
		Public Property Products() As EntitySet(Of Products)
		Get
			Return Me._Products
		End Get
		Set
			' Assign keeps the same EntitySet object, with its attach and detach callbacks, and
			' loads the given products into it, instead of swapping in the caller's set.
			Me._Products.Assign(value)
		End Set
	End Property

	''' <summary>
	''' Raised with this entity as sender and empty arguments, so a listener learns which object is
	''' about to change but not which member.
	''' </summary>
	Public Event ObjectChanging As ObjectChangingEventHandler Implements IChangeNotifier.ObjectChanging
	#End Region

	#Region "EntitySet<T> Attach and Detach Methods"
	''' <summary>
	''' Called by _Products when a product joins the set: this supplier is marked changed, then
	''' pointing the product's Suppliers reference here runs the product's setter, which also clears
	''' it from any earlier supplier.
	''' </summary>
	Private Overloads Sub attach_Products(ByVal entity As Products)
		Me.OnChanging
		entity.Suppliers = Me
	End Sub

	''' <summary>
	''' Called by _Products when a product leaves the set; setting the product's reference to
	''' Nothing keeps its side in step with the set.
	''' </summary>
	Private Overloads Sub detach_Products(ByVal entity As Products)
		Me.OnChanging
		entity.Suppliers = Nothing
	End Sub
	#End Region

	#Region "Change Notification Support"
	''' <summary>
	''' Every change notice for this class goes through here; it is Overridable, so a subclass can
	''' act on each pending change.
	''' </summary>
	Protected Overridable Sub OnChanging()
		RaiseEvent ObjectChanging(Me, EventArgs.Empty)
	End Sub
	#End Region
End Class

''' <summary>
''' Entity for the Orders table, the child of customers, employees and shippers and the parent of
''' order detail lines.
''' </summary>
<Table(Name:="Orders")> _
Public Class Orders 
	Implements IChangeNotifier

	#Region "Private Fields"
	''' <summary>
	''' Identity key, read only and filled by the mapper after the database generates it; 0 until
	''' then.
	''' </summary>
	Dim _OrderID As Integer = 0
	Dim _CustomerID As String
	''' <summary>
	''' Foreign key column for the Employees relation; ShipVia below is the key for Shippers and
	''' CustomerID above the key for Customers.
	''' </summary>
	Dim _EmployeeID As Integer
	Dim _OrderDate As Nullable(Of DateTime)
	Dim _RequiredDate As Nullable(Of DateTime)
	Dim _ShippedDate As Nullable(Of DateTime)
	Dim _ShipVia As Integer
	Dim _Freight As Nullable(Of Decimal)
	Dim _ShipName As String
	Dim _ShipAddress As String
	Dim _ShipCity As String
	Dim _ShipRegion As String
	Dim _ShipPostalCode As String
	Dim _ShipCountry As String
	''' <summary>
	''' Its callbacks keep each detail line's Orders reference pointed at this order as lines are
	''' added to or removed from the set.
	''' </summary>
	Dim _OrderDetails As New EntitySet(Of OrderDetails)(AddressOf attach_OrderDetails, AddressOf detach_OrderDetails)
	Dim _Customers As EntityRef(Of Customers)
	Dim _Employees As EntityRef(Of Employees)
	Dim _Shippers As EntityRef(Of Shippers)
	#End Region

	#Region "Public Properties and Events"
	<Column(Storage:="_OrderID", DbType:="Int NOT NULL IDENTITY", Id:=true, AutoGen:=true)> _
 Public ReadOnly Property OrderID() As Integer
		Get
			Return Me._OrderID
		End Get
	End Property

	<Column(Storage:="_CustomerID", DbType:="NChar(5)")> _
 Public Property CustomerID() As String
		Get
			Return Me._CustomerID
		End Get
		Set
			If (Not (Me._CustomerID = value)) Then
				Me.OnChanging
				Me._CustomerID = value
			End If
		End Set
	End Property

	<Column(Storage:="_EmployeeID", DbType:="Int")> _
 Public Property EmployeeID() As Integer
		Get
			Return Me._EmployeeID
		End Get
		Set
			' Value types are compared with Equals instead of the string = used above.
			If (Not (Me._EmployeeID.Equals(value) = true)) Then
				Me.OnChanging
				Me._EmployeeID = value
			End If
		End Set
	End Property

	<Column(Storage:="_OrderDate", DbType:="DateTime")> _
 Public Property OrderDate() As Nullable(Of DateTime)
		Get
			Return Me._OrderDate
		End Get
		Set
			' Nullable Equals counts two empty values as equal, so assigning Nothing over Nothing
			' raises no event.
			If (Not (Me._OrderDate.Equals(value) = true)) Then
				Me.OnChanging
				Me._OrderDate = value
			End If
		End Set
	End Property

	<Column(Storage:="_RequiredDate", DbType:="DateTime")> _
 Public Property RequiredDate() As Nullable(Of DateTime)
		Get
			Return Me._RequiredDate
		End Get
		Set
			If (Not (Me._RequiredDate.Equals(value) = true)) Then
				Me.OnChanging
				Me._RequiredDate = value
			End If
		End Set
	End Property

	<Column(Storage:="_ShippedDate", DbType:="DateTime")> _
 Public Property ShippedDate() As Nullable(Of DateTime)
		Get
			Return Me._ShippedDate
		End Get
		Set
			If (Not (Me._ShippedDate.Equals(value) = true)) Then
				Me.OnChanging
				Me._ShippedDate = value
			End If
		End Set
	End Property

	<Column(Storage:="_ShipVia", DbType:="Int")> _
 Public Property ShipVia() As Integer
		Get
			Return Me._ShipVia
		End Get
		Set
			If (Not (Me._ShipVia.Equals(value) = true)) Then
				Me.OnChanging
				Me._ShipVia = value
			End If
		End Set
	End Property

	<Column(Storage:="_Freight", DbType:="Money")> _
 Public Property Freight() As Nullable(Of Decimal)
		Get
			Return Me._Freight
		End Get
		Set
			If (Not (Me._Freight.Equals(value) = true)) Then
				Me.OnChanging
				Me._Freight = value
			End If
		End Set
	End Property

	<Column(Storage:="_ShipName", DbType:="NVarChar(40)")> _
 Public Property ShipName() As String
		Get
			Return Me._ShipName
		End Get
		Set
			If (Not (Me._ShipName = value)) Then
				Me.OnChanging
				Me._ShipName = value
			End If
		End Set
	End Property

	<Column(Storage:="_ShipAddress", DbType:="NVarChar(60)")> _
 Public Property ShipAddress() As String
		Get
			Return Me._ShipAddress
		End Get
		Set
			If (Not (Me._ShipAddress = value)) Then
				Me.OnChanging
				Me._ShipAddress = value
			End If
		End Set
	End Property

	<Column(Storage:="_ShipCity", DbType:="NVarChar(15)")> _
 Public Property ShipCity() As String
		Get
			Return Me._ShipCity
		End Get
		Set
			If (Not (Me._ShipCity = value)) Then
				Me.OnChanging
				Me._ShipCity = value
			End If
		End Set
	End Property

	<Column(Storage:="_ShipRegion", DbType:="NVarChar(15)")> _
 Public Property ShipRegion() As String
		Get
			Return Me._ShipRegion
		End Get
		Set
			If (Not (Me._ShipRegion = value)) Then
				Me.OnChanging
				Me._ShipRegion = value
			End If
		End Set
	End Property

	<Column(Storage:="_ShipPostalCode", DbType:="NVarChar(10)")> _
 Public Property ShipPostalCode() As String
		Get
			Return Me._ShipPostalCode
		End Get
		Set
			If (Not (Me._ShipPostalCode = value)) Then
				Me.OnChanging
				Me._ShipPostalCode = value
			End If
		End Set
	End Property

	<Column(Storage:="_ShipCountry", DbType:="NVarChar(15)")> _
 Public Property ShipCountry() As String
		Get
			Return Me._ShipCountry
		End Get
		Set
			If (Not (Me._ShipCountry = value)) Then
				Me.OnChanging
				Me._ShipCountry = value
			End If
		End Set
	End Property

	''' <summary>
	''' OtherKey names the OrderID column on the detail rows that points back to this order.
	''' </summary>
	<Association(Name:="FK_Order_Details_Orders", Storage:="_OrderDetails", OtherKey:="OrderID")> _
		Public Property OrderDetails() As EntitySet(Of OrderDetails)
		Get
			Return Me._OrderDetails
		End Get
		Set
			Me._OrderDetails.Assign(value)
		End Set
	End Property

	''' <summary>
	''' ThisKey names this entity's CustomerID field as the key that holds the relation.
	''' </summary>
	<Association(Name:="FK_Orders_Customers", Storage:="_Customers", ThisKey:="CustomerID")> _
		Public Property Customers() As Customers
		Get
			Return Me._Customers.Entity
		End Get
		Set
			' The old customer is captured first, because _Customers is cleared or overwritten
			' before the old side is updated.
			Dim previousValue As Customers = Me._Customers.Entity
			' Identity, not value equality, decides a change: a different object standing for the
			' same customer still counts as a new reference.
			If (Not (Object.ReferenceEquals(previousValue, value) = true)) Then
				Me.OnChanging
				If (Not (previousValue) Is Nothing) Then
					' Cleared before Remove and written before Add, so a callback from the other
					' side that sets this property back meets an equal reference at the
					' ReferenceEquals test and returns.
					Me._Customers.Entity = Nothing
					previousValue.Orders.Remove(Me)
				End If
				Me._Customers.Entity = value
				If (Not (value) Is Nothing) Then
					value.Orders.Add(Me)
				End If
			End If
		End Set
	End Property

	<Association(Name:="FK_Orders_Employees", Storage:="_Employees", ThisKey:="EmployeeID")> _
		Public Property Employees() As Employees
		Get
			Return Me._Employees.Entity
		End Get
		Set
			' Same steps as the Customers setter, keyed by EmployeeID.
			Dim previousValue As Employees = Me._Employees.Entity
			If (Not (Object.ReferenceEquals(previousValue, value) = true)) Then
				Me.OnChanging
				If (Not (previousValue) Is Nothing) Then
					Me._Employees.Entity = Nothing
					previousValue.Orders.Remove(Me)
				End If
				Me._Employees.Entity = value
				If (Not (value) Is Nothing) Then
					value.Orders.Add(Me)
				End If
			End If
		End Set
	End Property

	<Association(Name:="FK_Orders_Shippers", Storage:="_Shippers", ThisKey:="ShipVia")> _
		Public Property Shippers() As Shippers
		Get
			Return Me._Shippers.Entity
		End Get
		Set
			' Same steps as the Customers setter, keyed by ShipVia.
			Dim previousValue As Shippers = Me._Shippers.Entity
			If (Not (Object.ReferenceEquals(previousValue, value) = true)) Then
				Me.OnChanging
				If (Not (previousValue) Is Nothing) Then
					Me._Shippers.Entity = Nothing
					previousValue.Orders.Remove(Me)
				End If
				Me._Shippers.Entity = value
				If (Not (value) Is Nothing) Then
					value.Orders.Add(Me)
				End If
			End If
		End Set
	End Property

	Public Event ObjectChanging As ObjectChangingEventHandler Implements IChangeNotifier.ObjectChanging
	#End Region

	#Region "EntitySet<T> Attach and Detach Methods"
	''' <summary>
	''' Called by _OrderDetails when a line joins this order; the order is marked changed before the
	''' line's Orders setter runs and finds this order already in place or records it.
	''' </summary>
	Private Overloads Sub attach_OrderDetails(ByVal entity As OrderDetails)
		Me.OnChanging
		entity.Orders = Me
	End Sub

	''' <summary>
	''' Called by _OrderDetails when a line leaves this order; clearing the line's Orders reference
	''' runs its setter, which stops at once if the reference was already cleared.
	''' </summary>
	Private Overloads Sub detach_OrderDetails(ByVal entity As OrderDetails)
		Me.OnChanging
		entity.Orders = Nothing
	End Sub
	#End Region

	#Region "Change Notification Support"
	''' <summary>
	''' Only raiser of ObjectChanging for Orders.
	''' </summary>
	Protected Overridable Sub OnChanging()
		RaiseEvent ObjectChanging(Me, EventArgs.Empty)
	End Sub
	#End Region
End Class

''' <summary>
''' Entity for the Products table, child of Categories and Suppliers and parent of order detail
''' lines.
''' </summary>
<Table(Name:="Products")> _
Public Class Products 
	Implements IChangeNotifier

	#Region "Private Fields"
	''' <summary>
	''' Identity key, read only and filled by the mapper after the database generates it.
	''' </summary>
	Dim _ProductID As Integer = 0
	Dim _ProductName As String
	''' <summary>
	''' Nullable because the Int column allows NULL, so a product may have no supplier or category.
	''' </summary>
	Dim _SupplierID As Nullable(Of Integer)
	Dim _CategoryID As Nullable(Of Integer)
	Dim _QuantityPerUnit As String
	Dim _UnitPrice As Nullable(Of Decimal)
	Dim _UnitsInStock As Nullable(Of Short)
	Dim _UnitsOnOrder As Nullable(Of Short)
	Dim _ReorderLevel As Nullable(Of Short)
	Dim _Discontinued As Boolean
	''' <summary>
	''' Its callbacks set each detail line's Products reference to this product as lines come and
	''' go.
	''' </summary>
	Dim _OrderDetails As New EntitySet(Of OrderDetails)(AddressOf attach_OrderDetails, AddressOf detach_OrderDetails)
	Dim _Categories As EntityRef(Of Categories)
	Dim _Suppliers As EntityRef(Of Suppliers)
	#End Region

	#Region "Public Properties and Events"
	<Column(Storage:="_ProductID", DbType:="Int NOT NULL IDENTITY", Id:=true, AutoGen:=true)> _
 Public ReadOnly Property ProductID() As Integer
		Get
			Return Me._ProductID
		End Get
	End Property

	<Column(Storage:="_ProductName", DbType:="NVarChar(40) NOT NULL")> _
 Public Property ProductName() As String
		Get
			Return Me._ProductName
		End Get
		Set
			If (Not (Me._ProductName = value)) Then
				Me.OnChanging
				Me._ProductName = value
			End If
		End Set
	End Property

	<Column(Storage:="_SupplierID", DbType:="Int")> _
 Public Property SupplierID() As Nullable(Of Integer)
		Get
			Return Me._SupplierID
		End Get
		Set
			If (Not (Me._SupplierID.Equals(value) = true)) Then
				Me.OnChanging
				Me._SupplierID = value
			End If
		End Set
	End Property

	<Column(Storage:="_CategoryID", DbType:="Int")> _
 Public Property CategoryID() As Nullable(Of Integer)
		Get
			Return Me._CategoryID
		End Get
		Set
			If (Not (Me._CategoryID.Equals(value) = true)) Then
				Me.OnChanging
				Me._CategoryID = value
			End If
		End Set
	End Property

	<Column(Storage:="_QuantityPerUnit", DbType:="NVarChar(20)")> _
 Public Property QuantityPerUnit() As String
		Get
			Return Me._QuantityPerUnit
		End Get
		Set
			If (Not (Me._QuantityPerUnit = value)) Then
				Me.OnChanging
				Me._QuantityPerUnit = value
			End If
		End Set
	End Property

	<Column(Storage:="_UnitPrice", DbType:="Money")> _
 Public Property UnitPrice() As Nullable(Of Decimal)
		Get
			Return Me._UnitPrice
		End Get
		Set
			If (Not (Me._UnitPrice.Equals(value) = true)) Then
				Me.OnChanging
				Me._UnitPrice = value
			End If
		End Set
	End Property

	<Column(Storage:="_UnitsInStock", DbType:="SmallInt")> _
 Public Property UnitsInStock() As Nullable(Of Short)
		Get
			Return Me._UnitsInStock
		End Get
		Set
			If (Not (Me._UnitsInStock.Equals(value) = true)) Then
				Me.OnChanging
				Me._UnitsInStock = value
			End If
		End Set
	End Property

	<Column(Storage:="_UnitsOnOrder", DbType:="SmallInt")> _
 Public Property UnitsOnOrder() As Nullable(Of Short)
		Get
			Return Me._UnitsOnOrder
		End Get
		Set
			If (Not (Me._UnitsOnOrder.Equals(value) = true)) Then
				Me.OnChanging
				Me._UnitsOnOrder = value
			End If
		End Set
	End Property

	<Column(Storage:="_ReorderLevel", DbType:="SmallInt")> _
 Public Property ReorderLevel() As Nullable(Of Short)
		Get
			Return Me._ReorderLevel
		End Get
		Set
			If (Not (Me._ReorderLevel.Equals(value) = true)) Then
				Me.OnChanging
				Me._ReorderLevel = value
			End If
		End Set
	End Property

	''' <summary>
	''' Plain Boolean, matching the Bit NOT NULL column, so it starts False rather than empty.
	''' </summary>
	<Column(Storage:="_Discontinued", DbType:="Bit NOT NULL")> _
 Public Property Discontinued() As Boolean
		Get
			Return Me._Discontinued
		End Get
		Set
			If (Not (Me._Discontinued = value)) Then
				Me.OnChanging
				Me._Discontinued = value
			End If
		End Set
	End Property

	''' <summary>
	''' OtherKey names the ProductID column on the detail rows that points to this product.
	''' </summary>
	<Association(Name:="FK_Order_Details_Products", Storage:="_OrderDetails", OtherKey:="ProductID")> _
		Public Property OrderDetails() As EntitySet(Of OrderDetails)
		Get
			Return Me._OrderDetails
		End Get
		Set
			Me._OrderDetails.Assign(value)
		End Set
	End Property

	<Association(Name:="FK_Products_Categories", Storage:="_Categories", ThisKey:="CategoryID")> _
		Public Property Categories() As Categories
		Get
			Return Me._Categories.Entity
		End Get
		Set
			' The same order as in Orders applies: the old category is dropped from the field
			' before Remove, and the new one is set before Add.
			Dim previousValue As Categories = Me._Categories.Entity
			If (Not (Object.ReferenceEquals(previousValue, value) = true)) Then
				Me.OnChanging
				If (Not (previousValue) Is Nothing) Then
					Me._Categories.Entity = Nothing
					previousValue.Products.Remove(Me)
				End If
				Me._Categories.Entity = value
				If (Not (value) Is Nothing) Then
					value.Products.Add(Me)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Reverse side of the FK_Products_Suppliers association declared on Suppliers.Products.
	''' </summary>
	<Association(Name:="FK_Products_Suppliers", Storage:="_Suppliers", ThisKey:="SupplierID")> _
		Public Property Suppliers() As Suppliers
		Get
			Return Me._Suppliers.Entity
		End Get
		Set
			Dim previousValue As Suppliers = Me._Suppliers.Entity
			If (Not (Object.ReferenceEquals(previousValue, value) = true)) Then
				Me.OnChanging
				If (Not (previousValue) Is Nothing) Then
					Me._Suppliers.Entity = Nothing
					previousValue.Products.Remove(Me)
				End If
				Me._Suppliers.Entity = value
				If (Not (value) Is Nothing) Then
					value.Products.Add(Me)
				End If
			End If
		End Set
	End Property

	Public Event ObjectChanging As ObjectChangingEventHandler Implements IChangeNotifier.ObjectChanging
	#End Region

	#Region "EntitySet<T> Attach and Detach Methods"
	''' <summary>
	''' Called by _OrderDetails on add; marks this product changed, then sets the line's Products
	''' reference back here.
	''' </summary>
	Private Overloads Sub attach_OrderDetails(ByVal entity As OrderDetails)
		Me.OnChanging
		entity.Products = Me
	End Sub

	''' <summary>
	''' Called by _OrderDetails on remove; clearing the line's reference runs its setter, which
	''' returns early if already cleared.
	''' </summary>
	Private Overloads Sub detach_OrderDetails(ByVal entity As OrderDetails)
		Me.OnChanging
		entity.Products = Nothing
	End Sub
	#End Region

	#Region "Change Notification Support"
	Protected Overridable Sub OnChanging()
		RaiseEvent ObjectChanging(Me, EventArgs.Empty)
	End Sub
	#End Region
End Class

''' <summary>
''' Entity for the Order Details table, one row per product on an order, linking Orders to Products.
''' </summary>
<Table(Name:="Order Details")> _
Public Class OrderDetails 
	Implements IChangeNotifier

	#Region "Private Fields"
	''' <summary>
	''' Composite key: OrderID and ProductID are both marked Id and neither is generated, so both
	''' start at 0 until set, and together they identify a row.
	''' </summary>
	Dim _OrderID As Integer
	Dim _ProductID As Integer
	''' <summary>
	''' Non-nullable types matching the NOT NULL columns, so these start at 0 rather than empty.
	''' </summary>
	Dim _UnitPrice As Decimal
	Dim _Quantity As Short
	Dim _Discount As Single
	Dim _Orders As EntityRef(Of Orders)
	Dim _Products As EntityRef(Of Products)
	#End Region

	#Region "Public Properties and Events"
	<Column(Storage:="_OrderID", DbType:="Int NOT NULL", Id:=true)> _
 Public Property OrderID() As Integer
		Get
			Return Me._OrderID
		End Get
		Set
			If (Not (Me._OrderID = value)) Then
				Me.OnChanging
				Me._OrderID = value
			End If
		End Set
	End Property

	<Column(Storage:="_ProductID", DbType:="Int NOT NULL", Id:=true)> _
 Public Property ProductID() As Integer
		Get
			Return Me._ProductID
		End Get
		Set
			If (Not (Me._ProductID = value)) Then
				Me.OnChanging
				Me._ProductID = value
			End If
		End Set
	End Property

	<Column(Storage:="_UnitPrice", DbType:="Money NOT NULL")> _
 Public Property UnitPrice() As Decimal
		Get
			Return Me._UnitPrice
		End Get
		Set
			' Not binds after the comparisons, so this reads as "not equal" and fires only on a
			' differing price.
			If (Not (Me._UnitPrice = value) = true) Then
				Me.OnChanging
				Me._UnitPrice = value
			End If
		End Set
	End Property

	<Column(Storage:="_Quantity", DbType:="SmallInt NOT NULL")> _
 Public Property Quantity() As Short
		Get
			Return Me._Quantity
		End Get
		Set
			If (Not (Me._Quantity = value)) Then
				Me.OnChanging
				Me._Quantity = value
			End If
		End Set
	End Property

	<Column(Storage:="_Discount", DbType:="Real NOT NULL")> _
 Public Property Discount() As Single
		Get
			Return Me._Discount
		End Get
		Set
			' Single values are compared exactly, so any difference in the stored bits counts as a
			' change.
			If (Not (Me._Discount = value)) Then
				Me.OnChanging
				Me._Discount = value
			End If
		End Set
	End Property

	''' <summary>
	''' Example: with no order, setting detail.Orders = orderA raises detail's event, stores orderA,
	''' then orderA.OrderDetails.Add calls orderA's attach_OrderDetails, which raises orderA's event
	''' and sets detail.Orders = orderA again; that call meets the same reference and returns.
	''' </summary>
	<Association(Name:="FK_Order_Details_Orders", Storage:="_Orders", ThisKey:="OrderID")> _
		Public Property Orders() As Orders
		Get
			Return Me._Orders.Entity
		End Get
		Set
			Dim previousValue As Orders = Me._Orders.Entity
			If (Not (Object.ReferenceEquals(previousValue, value) = true)) Then
				Me.OnChanging
				If (Not (previousValue) Is Nothing) Then
					' Cleared before Remove, so when orderA's detach callback sets this property
					' to Nothing, the setter sees Nothing over Nothing and stops.
					Me._Orders.Entity = Nothing
					previousValue.OrderDetails.Remove(Me)
				End If
				' Written before Add, so the attach callback that sets this property back finds
				' the same reference and does nothing.
				Me._Orders.Entity = value
				If (Not (value) Is Nothing) Then
					value.OrderDetails.Add(Me)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Same steps as the Orders setter, keyed by ProductID, and tied to the product's OrderDetails
	''' set.
	''' </summary>
	<Association(Name:="FK_Order_Details_Products", Storage:="_Products", ThisKey:="ProductID")> _
		Public Property Products() As Products
		Get
			Return Me._Products.Entity
		End Get
		Set
			Dim previousValue As Products = Me._Products.Entity
			If (Not (Object.ReferenceEquals(previousValue, value) = true)) Then
				Me.OnChanging
				If (Not (previousValue) Is Nothing) Then
					Me._Products.Entity = Nothing
					previousValue.OrderDetails.Remove(Me)
				End If
				Me._Products.Entity = value
				If (Not (value) Is Nothing) Then
					value.OrderDetails.Add(Me)
				End If
			End If
		End Set
	End Property

	Public Event ObjectChanging As ObjectChangingEventHandler Implements IChangeNotifier.ObjectChanging
	#End Region

	#Region "Change Notification Support"
	''' <summary>
	''' Only raiser of ObjectChanging for OrderDetails; unlike the other classes this one has no
	''' EntitySet and so no attach or detach callbacks.
	''' </summary>
	Protected Overridable Sub OnChanging()
		RaiseEvent ObjectChanging(Me, EventArgs.Empty)
	End Sub
	#End Region
End Class
End Namespace
