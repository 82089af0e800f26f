Imports System.Xml.Linq
Imports System.Linq
Imports VbLinqDemo.Nwind

Partial Public Class frmVbLinqDemo
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer "
#End Region

    Private Sub SalesOrderLiteralWithNamespaces()
        Dim xeBillTo As XElement
        Dim xeShipTo As XElement
        Dim xeLineItem1 As XElement
        Dim xeLineItem2 As XElement
        Dim xeLineItem3 As XElement
        Dim xeSalesOrder As XElement
        Dim xeSalesOrderItems As XElement

        ' Each fragment declares its own prefix and namespace. When it is embedded in the sales
        ' order, its xmlns declaration stays on that child element rather than moving to the root.
        xeBillTo = _
            <bt:BillTo CustomerID="RATTC" xmlns:bt="http://www.northwind.com/ns/BillTo">
                <bt:CompanyName><%= "Rattlesnake Canyon Grocery" %></bt:CompanyName>
                <bt:ContactName><%= "Paula Wilson" %></bt:ContactName>
                <bt:ContactTitle><%= "Assistant Sales Representative" %></bt:ContactTitle>
                <bt:Address><%= "2817 Milton Dr." %></bt:Address>
                <bt:City><%= "Albuquerque" %></bt:City>
                <bt:Region><%= "NM" %></bt:Region>
                <bt:PostalCode><%= "87110" %></bt:PostalCode>
                <bt:Country><%= "USA" %></bt:Country>
                <bt:Phone><%= "(505) 555-5939" %></bt:Phone>
                <bt:Fax><%= "(505) 555-3620" %></bt:Fax>
            </bt:BillTo>

        xeShipTo = _
            <st:ShipTo xmlns:st="http://www.northwind.com/ns/ShipTo">
                <st:ShipName><%= "Rattlesnake Canyon Grocery" %></st:ShipName>
                <st:ShipAddress><%= "2821 Milton Dr." %></st:ShipAddress>
                <st:ShipCity><%= "Albuquerque" %></st:ShipCity>
                <st:ShipRegion><%= "NM" %></st:ShipRegion>
                <st:ShipPostalCode><%= "87110" %></st:ShipPostalCode>
                <st:ShipCountry><%= "USA" %></st:ShipCountry>
            </st:ShipTo>

        ' Children are looked up by name, not position, so the different child order in the third
        ' item does not change the totals.
        xeLineItem1 = _
            <li:LineItem OrderID="10262" xmlns:li="http://www.northwind.com/ns/LineItem">
                <li:ProductID><%= "5" %></li:ProductID>
                <li:UnitPrice><%= "17" %></li:UnitPrice>
                <li:Quantity><%= "12" %></li:Quantity>
                <li:Discount><%= "0.2" %></li:Discount>
            </li:LineItem>

        xeLineItem2 = _
            <li:LineItem OrderID="10262" xmlns:li="http://www.northwind.com/ns/LineItem">
                <li:ProductID><%= "7" %></li:ProductID>
                <li:UnitPrice><%= "24" %></li:UnitPrice>
                <li:Quantity><%= "15" %></li:Quantity>
                <li:Discount><%= "0" %></li:Discount>
            </li:LineItem>

        xeLineItem3 = _
            <li:LineItem OrderID="10262" xmlns:li="http://www.northwind.com/ns/LineItem">
                <li:Quantity><%= "2" %></li:Quantity>
                <li:ProductID><%= "56" %></li:ProductID>
                <li:UnitPrice><%= "30.4" %></li:UnitPrice>
                <li:Discount><%= "0" %></li:Discount>
            </li:LineItem>

        xeSalesOrder = _
            <so:SalesOrder OrderID="10262" EmployeeID="8" ShipVia="3" xmlns:so="http://www.northwind.com/ns/SalesOrder">
                <%= xeBillTo %>
                <so:OrderDate><%= "1996-07-22" %></so:OrderDate>
                <so:RequiredDate><%= "1996-08-19" %></so:RequiredDate>
                <so:ShipDate><%= "1996-07-25" %></so:ShipDate>
                <so:Freight><%= "48.29" %></so:Freight>

                <%= xeShipTo %>

                <so:LineItems>
                    <%= xeLineItem1 %>
                    <%= xeLineItem2 %>
                    <%= xeLineItem3 %>
                </so:LineItems>

            </so:SalesOrder>

        ' Use XFluent LINQ to select first child of name specified within quotes
        xeSalesOrderItems = xeSalesOrder.Element("{http://www.northwind.com/ns/SalesOrder}LineItems")

        ' In some cases, you would want to check for existence of an element or
        '  attribute before adding some element(s).  This is one possibility for
        '  performing this check:
        If Not (xeSalesOrderItems Is Nothing) Then

            ' The summary repeats the freight value 48.29 from so:Freight, so both must be changed
            ' together. With the items above, OrderTotal = 584.00 + 48.29 = 632.29.
            xeSalesOrderItems.AddAfterSelf( _
                <so:Summary>
                    <so:Items><%= Format(SalesOrderTotalNS(xeSalesOrder), "#,##0.00") %></so:Items>
                    <so:Freight><%= 48.29 %></so:Freight>
                    <so:OrderTotal><%= Format(SalesOrderTotalNS(xeSalesOrder) + 48.29, "#,##0.00") %></so:OrderTotal>
                </so:Summary> _
            )

        Else

            ' Perhaps return an error or no results for this directly-derived element
            '  value or attribute value?

        End If

        ' Display the created XElements in the TextBox
        txtXML.Text = xeSalesOrder.ToString & vbCrLf

        ' Use an XElement as an iterator.  One advantage of the XElement as an
        '  iterator is avoiding direct reference to the underlying namespace URI
        With txtXML
            ' Each name is built from local name plus namespace URI, and (0) takes the first
            ' matching element.
            .Text &= vbCrLf & "Demonstration of iterator over namespaced XElements"

            ' The iterator also makes possible selection using array subscripting
            .Text &= vbCrLf & _
                xeSalesOrder.Elements(XName.Get("OrderDate", "http://www.northwind.com/ns/SalesOrder"))(0).Value & " = OrderDate"
            .Text &= vbCrLf & _
                xeSalesOrder.Elements(XName.Get("RequiredDate", "http://www.northwind.com/ns/SalesOrder"))(0).Value & " = RequiredDate"
            .Text &= vbCrLf & _
                xeSalesOrder.Elements(XName.Get("ShipDate", "http://www.northwind.com/ns/SalesOrder"))(0).Value & " = ShipDate"
            .Text &= vbCrLf & _
                xeBillTo.Elements(XName.Get("CompanyName", "http://www.northwind.com/ns/BillTo"))(0).Value & " = CompanyName"

        End With

        ' Alternatives to get around problems caused by too many XNamespace xmlns: attributes
        '  1) Hang on to all created XElements in an XElement collection that you add
        '      new XElements to one-by-one
        '      (Simplest but requires separate tracking of relationship between XElements)
        '  2) Create new XElement Type and inherit from XElement and create NS.AddXmlns method
        '      to allow you to add attributes containing additional new Namespace values
        '  3) If you plan on transforming the XElements, you can go the "all the xmlns
        '      attributes must be written to the deepest existing element request" approach
        '      and add the xmlns attributes for namespaces at the top both on the root node and
        '      on any other descendent nodes when you write the transform
        '       (The transform code can be taken on pass through the XElement and identifying
        '       all the namespaces and then writing xmlns attributes for each on the element
        '       nodes you're passing AND transforming)
        '  3 also provides a solution for the redundant xmlns attributes you see in many XElement
        '      returns where the same root-level namespace declared attribute exists for both
        '      the deepest descendent and its parent node.
        '       If you don't design your transforms this way, these duplicates can be pruned out
        '           (Remove all internal non-root/non-deepest related nodes that have redundant
        '           Namespace declarations compared against their parent Xelements

        ' One other problem you could experience is preserving XElements that include prefixed
        '  attributes since you're likely to use XElement descendant and child selection in many
        '  of your XElement manipulations

    End Sub

    Public Function SalesOrderTotal(ByVal xeSO As XElement) As Decimal
        Dim decResult As Decimal = 0
        Dim xeLineItem As XElement
        Dim decUnitPrice As Decimal
        Dim intQuantity As Integer
        Dim decDiscount As Decimal

        ' These names have no namespace, so this loop matches only un-namespaced LineItem
        ' elements. Descendants searches every depth, not just direct children.
        For Each xeLineItem In xeSO.Descendants("LineItem")
            decUnitPrice = xeLineItem.Element("UnitPrice")
            intQuantity = xeLineItem.Element("Quantity")
            decDiscount = xeLineItem.Element("Discount")
            decResult = decResult + (intQuantity * decUnitPrice) * _
            (1 - decDiscount)
        Next

        Dim decSimpleTotal As Decimal = Me.TotalSalesOrder(xeSO)
        Dim decSimpleSumTotal As Decimal = Me.SumSalesOrder(xeSO)

        ' Math.Round on a Decimal rounds half to even by default, so 0.125 becomes 0.12, not 0.13.
        Return Math.Round(decResult, 2)
    End Function

    Public Function SalesOrderTotalNS(ByVal xeSO As XElement) As Decimal
        Dim decResult As Decimal = 0
        Dim xeLineItem As XElement
        Dim decUnitPrice As Decimal
        Dim intQuantity As Integer
        Dim decDiscount As Decimal

        ' Only elements in the LineItem namespace match here, so this is the total that works on
        ' the namespaced order built above. With its three items: 12 * 17 * (1 - 0.2) = 163.20,
        ' plus 15 * 24 * 1 = 360.00, plus 2 * 30.4 * 1 = 60.80, giving 584.00.
        For Each xeLineItem In xeSO.Descendants("{http://www.northwind.com/ns/LineItem}LineItem")
            decUnitPrice = xeLineItem.Element("{http://www.northwind.com/ns/LineItem}UnitPrice")
            intQuantity = xeLineItem.Element("{http://www.northwind.com/ns/LineItem}Quantity")
            decDiscount = xeLineItem.Element("{http://www.northwind.com/ns/LineItem}Discount")
            decResult = decResult + (intQuantity * decUnitPrice) * _
            (1 - decDiscount)
        Next

        Return Math.Round(decResult, 2)
    End Function

    Public Function TotalSalesOrder(ByVal xeSO As XElement) As Decimal
        Dim decAggregate As Decimal = 0
        Dim xeChild As XElement

        For Each xeChild In xeSO.Descendants("LineItem")
            ' Quantity is converted to Integer and then to Decimal so the whole product stays in
            ' Decimal, with no Double rounding. Only the first Quantity, UnitPrice and Discount
            ' child of each item is used.
            decAggregate += CType(CType(xeChild.Elements("Quantity")(0), Integer), Decimal) _
            * CType(xeChild.Elements("UnitPrice")(0), Decimal) * (1 - CType(xeChild.Elements("Discount")(0), Decimal))
        Next

        ' This rounds once, after all items are added, not per item, so it can differ from summing
        ' rounded line amounts.
        decAggregate = Math.Round(decAggregate, 2)

        Return decAggregate
    End Function

    Public Function SumSalesOrder(ByVal xeSO As XElement) As Decimal
        ' Integer times Decimal gives Decimal, so the lambda yields Decimals for Sum. An order
        ' with no LineItem elements sums to 0.
        Dim decResult As Decimal = _
          Enumerable.Sum( _
            Enumerable.Select( _
              xeSO.Descendants("LineItem"), Function(xeLineItem As XElement) _
                (CType(xeLineItem.Elements("Quantity")(0), Integer) * CType(xeLineItem.Elements("UnitPrice")(0), Decimal)) * _
                (1 - CType(xeLineItem.Elements("Discount")(0), Decimal))))

        Return Math.Round(decResult, 2)
    End Function

#Region " Build an XML file from Northwind rows "

    Private Sub btnCreateFromNwind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateFromNwind.Click
        LiteralXmlFromNwind()
    End Sub

    Private Sub LiteralXmlFromNwind()
        Me.Cursor = Cursors.WaitCursor
        txtXML.Text = ""
        ' This lets the cleared text box and wait cursor repaint before the query blocks the UI
        ' thread.
        Application.DoEvents()

        SWatch.Start("")
        ' The country is a constant compared in the Where clause, so the filter is part of the
        ' database query rather than applied to rows already fetched.
        Const strCountry As String = "Switzerland"
        ' The root is created with an empty namespace, so SalesOrders and all literal children
        ' below are un-namespaced. SalesOrderTotal can match those names, unlike the literal order
        ' above.
        Dim xdSalesOrders As New XDocument( _
                                New XDeclaration("1.0", Nothing, "yes"), _
                                New XElement(XName.Get("SalesOrders", ""), _
                                    ( _
                                    From so In dbNwind.Orders _
                                        Where so.ShipCountry = strCountry _
                                       Select _
                                       <SalesOrder OrderID=<%= so.OrderID %>
                                                    EmployeeID=<%= so.EmployeeID %>
                                                    ShipVia=<%= so.ShipVia %>>
                                           <OrderDate><%= Format(so.OrderDate, "yyyy-MM-dd") %></OrderDate>
                                           <CustomerID><%= so.CustomerID %></CustomerID>
                                           <BillTo>
                                               <CompanyName><%= so.Customers.CompanyName %></CompanyName>
                                               <ContactName><%= so.Customers.ContactName %></ContactName>
                                               <ContactTitle><%= so.Customers.ContactTitle %></ContactTitle>
                                               <Address><%= so.Customers.Address %></Address>
                                               <City><%= so.Customers.City %></City>
                                               <Region><%= so.Customers.Region %></Region>
                                               <PostalCode><%= so.Customers.PostalCode %></PostalCode>
                                               <Country><%= so.Customers.Country %></Country>
                                               <Phone><%= so.Customers.Phone %></Phone>
                                               <Fax><%= so.Customers.Fax %></Fax>
                                           </BillTo>
                                           <RequiredDate><%= Format(so.RequiredDate, "yyyy-MM-dd") %></RequiredDate>
                                           <ShipDate><%= Format(so.ShippedDate, "yyyy-MM-dd") %></ShipDate>
                                           <Freight><%= Format(so.Freight, "#,##0.00") %></Freight>
                                           <ShipTo>
                                               <ShipName><%= so.ShipName %></ShipName>
                                               <ShipAddress><%= so.ShipAddress %></ShipAddress>
                                               <ShipCity><%= so.ShipCity %></ShipCity>
                                               <ShipRegion><%= so.ShipRegion %></ShipRegion>
                                               <ShipPostalCode><%= so.ShipPostalCode %></ShipPostalCode>
                                               <ShipCountry><%= so.ShipCountry %></ShipCountry>
                                           </ShipTo>
                                           <LineItems>
                                               <%= From soi In so.OrderDetails _
                                                   Select _
                                                   <LineItem ProductID=<%= soi.Products.ProductID %>
                                                            UnitPrice=<%= soi.UnitPrice %>
                                                                Quantity=<%= soi.Quantity %>
                                                                Discount=<%= soi.Discount %>>
                                                           <ProductName><%= soi.Products.ProductName %></ProductName>
                                                           <ExtendedPrice><%= FormatCurrency((soi.Quantity * soi.UnitPrice), 2) %></ExtendedPrice>
                                                   </LineItem>
                                               %>
                                           </LineItems>
                                       </SalesOrder> _
                                ))
                             )
        txtXML.Text = xdSalesOrders.ToString
        ' The elapsed time covers the query, building the document and rendering it to text, but
        ' not the file save that follows.
        txtTime.Text = Format(SWatch.ElapsedTime, "#,##0.000")
        xdSalesOrders.Save(strPath & "LiteralXmlFromNwind.xml")
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region " Generate and test XML file transformed from Nwind "
    Private Sub btnCreateXmlFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateXmlFiles.Click
        ' The three check box states are read once at click time and passed as flags.
        GenerateAndTestNwindXmlFiles(chkTest.Checked, chkJoins.Checked, chkOrderBy.Checked)
    End Sub
#End Region

End Class
