' Turns Northwind entity objects into LINQ to XML elements with VB XML literals, and supplies
' country predicates for queries over those objects or elements. LiteralXmlQuery builds a nested
' SalesOrder tree, calling BuildLineItem once per order detail through a query embedded in the
' literal. NwindXmlFilesQuery builds flat Customer and Order elements whose Country and
' ShipCountry children its predicates later read. Each predicate compares against the owning
' instance's strCountry at call time. ItemAndOrder and ItemAndShipCountry are two-member pairs
' whose equality and hash codes use both members.
Imports System.Security
Imports System.Math
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Data.Linq
Imports VbLinqDemo.Nwind
Imports VbLinqDemo.XLinqSamples
Imports VbLinqDemo.Samples
Imports VbLinqDemo.XLinqSamples.AirportsAustralia


Partial Public Class frmVbLinqDemo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the sales-order builders with a predicate over entity orders. Callers set strCountry
    ''' on an instance and pass its methods into queries.
    ''' </summary>
    Public Class LiteralXmlQuery

        ''' <summary>
        ''' Read by IsShippedToCountry on every call, so changing it between enumerations changes
        ''' which orders pass.
        ''' </summary>
        Public strCountry As String
        Public a As frmVbLinqDemo

        Friend Function BuildSalesOrder(ByVal o As Nwind.Orders) As System.Xml.Linq.XElement
            ' Every navigation (Customers, Employees, Shippers) is dereferenced, so an order
            ' lacking any of them throws while the literal is built. Embedded values that are
            ' Nothing give empty elements rather than missing ones. The LineItems query yields one
            ' LineItem child per detail, in the order OrderDetails enumerates them. Freight is
            ' turned into currency text by Format with "C2", which follows the current culture, so
            ' the XML holds display strings, not numbers.
            Dim SalesOrder = <SalesOrder EmployeeID=<%= o.EmployeeID %> ShipVia=<%= o.ShipVia %>>
                                 <OrderID><%= o.OrderID %></OrderID>
                                 <BillTo CustomerID=<%= o.Customers.CustomerID %>>
                                     <CompanyName><%= o.Customers.CompanyName %></CompanyName>
                                     <Address><%= o.Customers.Address %></Address>
                                     <City><%= o.Customers.City %></City>
                                     <Region><%= o.Customers.Region %></Region>
                                     <PostalCode><%= o.Customers.PostalCode %></PostalCode>
                                     <Country><%= o.Customers.Country %></Country>
                                 </BillTo>
                                 <CustomerContact>
                                     <CustomerID><%= o.Customers.CustomerID %></CustomerID>
                                     <ContactName><%= o.Customers.ContactName %></ContactName>
                                     <ContactTitle><%= o.Customers.ContactTitle %></ContactTitle>
                                     <Phone><%= o.Customers.Phone %></Phone>
                                     <Fax><%= o.Customers.Fax %></Fax>
                                 </CustomerContact>
                                 <OrderDate><%= o.OrderDate %></OrderDate>
                                 <RequiredDate><%= o.RequiredDate %></RequiredDate>
                                 <ShipTo>
                                     <ShipName><%= o.ShipName %></ShipName>
                                     <ShipAddress><%= o.ShipAddress %></ShipAddress>
                                     <ShipCity><%= o.ShipCity %></ShipCity>
                                     <ShipRegion><%= o.ShipRegion %></ShipRegion>
                                     <ShipPostalCode><%= o.ShipPostalCode %></ShipPostalCode>
                                     <ShipCountry><%= o.ShipCountry %></ShipCountry>
                                 </ShipTo>
                                 <LineItems>
                                     <%= From d In o.OrderDetails
                                         Select BuildLineItem(d) %>
                                 </LineItems>
                                 <SalesContact>
                                     <SalesPerson><%= o.Employees.FirstName & " " & o.Employees.LastName %></SalesPerson>
                                     <SalesTitle><%= o.Employees.Title %></SalesTitle>
                                     <SalesPhone><%= "(206) 555-1212 X" & o.Employees.Extension %></SalesPhone>
                                     <SalesEmail><%= o.Employees.FirstName & "." & o.Employees.LastName & "@northwind.com" %></SalesEmail>
                                 </SalesContact>
                                 <ShippingInfo>
                                     <ShippedDate><%= o.ShippedDate %></ShippedDate>
                                     <ShipperID><%= o.ShipVia %></ShipperID>
                                     <Shipper><%= o.Shippers.CompanyName %></Shipper>
                                     <Freight><%= Format(o.Freight, "C2") %></Freight>
                                 </ShippingInfo>
                             </SalesOrder>

            Return SalesOrder
        End Function

        ''' <summary>
        ''' Produces one LineItem child for BuildSalesOrder. Extended is computed here, not read
        ''' from the data: Quantity 10, UnitPrice 14.00 and Discount 0.2 give 10 * 14 * 0.8 = 112,
        ''' formatted with "C2". Discount 0.2 under "P1" becomes 20.0 with a percent sign, with
        ''' spacing set by the culture.
        ''' </summary>
        Friend Function BuildLineItem(ByVal d As Nwind.OrderDetails) As _
                System.Xml.Linq.XElement
            Dim LineItem = <LineItem OrderID=<%= d.OrderID %>>
                               <Quantity><%= d.Quantity %></Quantity>
                               <ProductID><%= d.ProductID %></ProductID>
                               <Product><%= d.Products.ProductName %></Product>
                               <Brand><%= d.Products.Suppliers.CompanyName %></Brand>
                               <Origin><%= d.Products.Suppliers.Country %></Origin>
                               <Package><%= d.Products.QuantityPerUnit %></Package>
                               <UnitPrice><%= Format(d.UnitPrice, "C2") %></UnitPrice>
                               <Discount><%= Format(d.Discount, "P1") %></Discount>
                               <Extended><%= Format(d.Quantity * d.UnitPrice * (1.0F - d.Discount), "C2") %></Extended>
                           </LineItem>
            Return LineItem
        End Function

        ''' <summary>
        ''' Reads strCountry each time it runs, not when the closure is created. The filter
        ''' therefore follows whatever value the field holds while the query is being enumerated.
        ''' </summary>
        Friend Function IsShippedToCountry(ByVal o As Nwind.Orders) As Boolean
            IsShippedToCountry = _
                (o.ShipCountry = Me.strCountry)
        End Function

    End Class


    ''' <summary>
    ''' Pairs two elements so that a query can treat them as one comparable value.
    ''' </summary>
    Public Class ItemAndOrder
        Implements IEquatable(Of ItemAndOrder)

        Private _i As System.Xml.Linq.XElement
        Private _o As System.Xml.Linq.XElement

        ''' <summary>
        ''' Both members are checked in turn, and the second is compared only when the first
        ''' matches. XElement does not override Equals, so two pairs are equal only when they hold
        ''' the very same element instances, not elements with equal XML. _i and _o must be set
        ''' before comparing, or the call on them throws.
        ''' </summary>
        Public Overloads Function Equals(ByVal val As ItemAndOrder) As Boolean Implements IEquatable(Of ItemAndOrder).Equals
            Dim result As Boolean = True

            If val Is Nothing Then
                result = False
            Else
                If Not _i.Equals(val._i) Then
                    result = False
                Else
                    If Not _o.Equals(val._o) Then
                        result = False
                    End If
                End If
            End If

            Return result
        End Function

        ''' <summary>
        ''' TryCast gives Nothing for any object that is not an ItemAndOrder, so the typed overload
        ''' returns False for it.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return Equals(TryCast(obj, ItemAndOrder))
        End Function

        Public Property i() As System.Xml.Linq.XElement
            Get
                Return _i
            End Get
            Set(ByVal value As System.Xml.Linq.XElement)
                _i = value
            End Set
        End Property
        Public Property o() As System.Xml.Linq.XElement
            Get
                Return _o
            End Get
            Set(ByVal value As System.Xml.Linq.XElement)
                _o = value
            End Set
        End Property

        ''' <summary>
        ''' XOR of both member hashes keeps equal pairs hashing alike, as Equals requires. Swapping
        ''' i and o gives the same hash, but Equals still tells the two apart. Both members must be
        ''' non-null here too.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim result As Integer = 0

            result = result Xor _i.GetHashCode()
            result = result Xor _o.GetHashCode()

            Return result
        End Function

        ''' <summary>
        ''' XElement.ToString renders each element's full XML, so the text can be long for large
        ''' elements.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "{ " & "i := " & _i.ToString() & " " & "o := " & _o.ToString() & " " & "}"
        End Function
    End Class

    ''' <summary>
    ''' Pairs an element with a sequence of ShipCountry elements. The sequence takes part in
    ''' equality as an object, not through its contents.
    ''' </summary>
    Public Class ItemAndShipCountry
        Implements IEquatable(Of ItemAndShipCountry)

        Private _i As System.Xml.Linq.XElement
        Private _ShipCountry As System.Collections.Generic.IEnumerable(Of System.Xml.Linq.XElement)

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return Equals(TryCast(obj, ItemAndShipCountry))
        End Function

        ''' <summary>
        ''' The sequence is compared with its own Equals, not element by element. Two separately
        ''' evaluated queries yielding the same elements therefore do not make the pairs equal
        ''' unless they are the same sequence object. Null members throw here.
        ''' </summary>
        Public Overloads Function Equals(ByVal val As ItemAndShipCountry) As Boolean Implements IEquatable(Of ItemAndShipCountry).Equals
            Dim result As Boolean = True

            If val Is Nothing Then
                result = False
            Else
                If Not _i.Equals(val._i) Then
                    result = False
                Else
                    If Not _ShipCountry.Equals(val._ShipCountry) Then
                        result = False
                    End If
                End If
            End If

            Return result
        End Function

        Public Property i() As System.Xml.Linq.XElement
            Get
                Return _i
            End Get
            Set(ByVal value As System.Xml.Linq.XElement)
                _i = value
            End Set
        End Property
        Public Property ShipCountry() As System.Collections.Generic.IEnumerable(Of System.Xml.Linq.XElement)
            Get
                Return _ShipCountry
            End Get
            Set(ByVal value As System.Collections.Generic.IEnumerable(Of System.Xml.Linq.XElement))
                _ShipCountry = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the sequence object's own hash code, which keeps it consistent with Equals above.
        ''' Both members must be set first.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim result As Integer = 0

            result = result Xor _i.GetHashCode()
            result = result Xor _ShipCountry.GetHashCode()

            Return result
        End Function

        Public Overrides Function ToString() As String
            ' The sequence's own ToString is used, so the output lists its elements only if its
            ' type overrides ToString.
            Return "{ " & "i := " & _i.ToString() & " " & "ShipCountry := " & _ShipCountry.ToString() & " " & "}"
        End Function
    End Class

    Partial Public Class NwindXmlFilesQuery

        ''' <summary>
        ''' The lambdas below read these fields when they run. strCountry must be assigned before
        ''' any query using the country filters is enumerated.
        ''' </summary>
        Public Orders As System.Xml.Linq.XDocument
        Public strCountry As String
        Public strOrderID As String
        Public i_54 As System.Xml.Linq.XElement
        Public i_50 As System.Xml.Linq.XElement
        Public eh As ItemAndShipCountry
        Public ei As ItemAndOrder
        Public be As frmVbLinqDemo
        Public ej As ItemAndShipCountry
        Public ek As ItemAndOrder

        ''' <summary>
        ''' Writes every customer field as its own child in a fixed order. Country is always
        ''' present, so IsInCountry can index it. A field that is Nothing gives an empty child whose
        ''' Value is an empty string.
        ''' </summary>
        Friend Function BuildCustomer(ByVal c As Nwind.Customers) As _
                System.Xml.Linq.XElement
            Dim Customer = <Customer>
                               <CustomerID><%= c.CustomerID %></CustomerID>
                               <CompanyName><%= c.CompanyName %></CompanyName>
                               <ContactName><%= c.ContactName %></ContactName>
                               <ContactTitle><%= c.ContactTitle %></ContactTitle>
                               <Address><%= c.Address %></Address>
                               <City><%= c.City %></City>
                               <Region><%= c.Region %></Region>
                               <PostalCode><%= c.PostalCode %></PostalCode>
                               <Country><%= c.Country %></Country>
                               <Phone><%= c.Phone %></Phone>
                               <Fax><%= c.Fax %></Fax>
                           </Customer>

            Return Customer
        End Function

        ''' <summary>
        ''' The Country lookup assumes the element has a Country child. Elements built by
        ''' BuildCustomer always have one. Any other input without it makes the Value access fail.
        ''' </summary>
        Friend Function IsInCountry(ByVal c As System.Xml.Linq.XElement) As _
                Boolean
            ' The Country child axis returns matching children, and index 0 takes the first one's
            ' text. For a Customer built from a customer in Germany, the result is True only while
            ' strCountry is "Germany" at the moment of the call.
            IsInCountry = _
                (c.<Country>(0).Value = Me.strCountry)
        End Function

        ''' <summary>
        ''' Unlike BuildSalesOrder, this writes no customer, line-item or sales-contact data, only
        ''' the order's own fields and its shipper name. o.Shippers must be non-null. Freight is
        ''' currency text formatted as in the sales order.
        ''' </summary>
        Friend Function BuildOrder(ByVal o As Nwind.Orders) As System.Xml.Linq.XElement
            Dim Order = <Order>
                            <OrderID><%= o.OrderID %></OrderID>
                            <EmployeeID><%= o.EmployeeID %></EmployeeID>
                            <OrderDate><%= o.OrderDate %></OrderDate>
                            <RequiredDate><%= o.RequiredDate %></RequiredDate>
                            <ShippedDate><%= o.ShippedDate %></ShippedDate>
                            <ShipperID><%= o.ShipVia %></ShipperID>
                            <Shipper><%= o.Shippers.CompanyName %></Shipper>
                            <Freight><%= Format(o.Freight, "C2") %></Freight>
                            <ShipName><%= o.ShipName %></ShipName>
                            <ShipAddress><%= o.ShipAddress %></ShipAddress>
                            <ShipCity><%= o.ShipCity %></ShipCity>
                            <ShipRegion><%= o.ShipRegion %></ShipRegion>
                            <ShipPostalCode><%= o.ShipPostalCode %></ShipPostalCode>
                            <ShipCountry><%= o.ShipCountry %></ShipCountry>
                        </Order>
            Return Order
        End Function

        ''' <summary>
        ''' The ShipCountry lookup assumes the element has a ShipCountry child, which BuildOrder
        ''' always writes.
        ''' </summary>
        Friend Function IsShippedToCountry(ByVal o As System.Xml.Linq.XElement) As Boolean
            ' Reads the first ShipCountry child. An order saved with no ShipCountry has an empty
            ' child here, whose Value is an empty string, and that is what gets compared with
            ' strCountry.
            IsShippedToCountry = _
                (o.<ShipCountry>(0).Value = Me.strCountry)
        End Function

    End Class

End Class
