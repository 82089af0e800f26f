Partial Public Class frmVbLinqDemo
    Inherits System.Windows.Forms.Form

#Region " Build an XML document from joined Northwind tables "

    Private Sub btnXmlFromJoins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXmlFromJoins.Click
        XmlDocFromJoins()
    End Sub

    ''' <summary>
    ''' Builds the SalesOrders of the orders shipped to Switzerland as LiteralXmlFromNwind does, but
    ''' finds each order's customer and each line's product by joining the tables on their keys
    ''' rather than through the EntityRef and EntitySet properties.
    ''' </summary>
    Private Sub XmlDocFromJoins()
        ' Clearing the text box and pumping messages lets the box and the wait cursor repaint
        ' before the query blocks the UI thread.
        Me.Cursor = Cursors.WaitCursor
        txtXML.Text = ""
        Application.DoEvents()

        SWatch.Start("")
        ' The country is a constant in the Where clause, so the filter runs as part of the
        ' database query.
        Const strCountry As String = "Switzerland"
        ' The outer join pairs each order with its customer, so an order whose CustomerID matches
        ' no customer produces no SalesOrder. The inner query runs once for each order and joins
        ' that order's details with Products. Its Where on d.OrderID = so.OrderID ties each
        ' LineItems element to its own order, and a detail with no matching product is left out.
        Dim xdSalesOrders As New XDocument( _
                                New XDeclaration("1.0", Nothing, "yes"), _
                                New XElement(XName.Get("SalesOrders", ""), _
                                    From so In dbNwind.Orders _
                                    Join c In dbNwind.Customers On so.CustomerID Equals c.CustomerID _
                                    Where so.ShipCountry = strCountry _
                                    Select _
                                    <SalesOrder OrderID=<%= so.OrderID %>
                                        EmployeeID=<%= so.EmployeeID %>
                                        ShipVia=<%= so.ShipVia %>>
                                        <OrderDate><%= Format(so.OrderDate, "yyyy-MM-dd") %></OrderDate>
                                        <CustomerID><%= so.CustomerID %></CustomerID>
                                        <CompanyName><%= c.CompanyName %></CompanyName>
                                        <LineItems>
                                            <%= From d In dbNwind.OrderDetails _
                                                Join p In dbNwind.Products On d.ProductID Equals p.ProductID _
                                                Where d.OrderID = so.OrderID _
                                                Select _
                                                <LineItem ProductID=<%= d.ProductID %>
                                                    UnitPrice=<%= d.UnitPrice %>
                                                    Quantity=<%= d.Quantity %>
                                                    Discount=<%= d.Discount %>>
                                                    <ProductName><%= p.ProductName %></ProductName>
                                                </LineItem> %>
                                        </LineItems>
                                    </SalesOrder>))
        txtXML.Text = xdSalesOrders.ToString
        ' The time is read after ToString, so it covers the query, the element building and the
        ' rendering, but not the Save below.
        txtTime.Text = Format(SWatch.ElapsedTime, "#,##0.000")
        ' The file name is appended to strPath with no separator added, so strPath must already
        ' end with one.
        xdSalesOrders.Save(strPath & "XmlDocFromJoins.xml")
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region " Populate application objects from the Nwind XML files "

    Private Sub cmdPopulateObjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPopulateObjects.Click
        ' The three check box states are read once at click time and passed as flags.
        PopulateNwindObjects(chkTest.Checked, chkJoins.Checked, chkOrderBy.Checked)
    End Sub

    ''' <summary>
    ''' Fills objNwind with Order and LineItem objects read from Orders.xml and LineItems.xml under
    ''' strPath, reporting their counts and the stopwatch reading in txtXML. blnTest lists line
    ''' items of up to 10 September 1996 orders; blnJoin and blnOrderBy pick how, as in
    ''' GenerateAndTestNwindXmlFiles.
    ''' </summary>
    Private Sub PopulateNwindObjects(ByVal blnTest As Boolean, _
                                     ByVal blnJoin As Boolean, _
                                     ByVal blnOrderBy As Boolean)
        ' Both files come from GenerateAndTestNwindXmlFiles. If either file is absent, the method
        ' returns before it replaces objNwind or changes the cursor.
        If Not (IO.File.Exists(strPath & "Orders.xml") AndAlso IO.File.Exists(strPath & "LineItems.xml")) Then
            txtXML.Text = "Orders.xml and LineItems.xml are not there yet: click Create Nwind XML Files first."
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        txtXML.Text = ""
        txtTime.Text = ""
        Application.DoEvents()

        SWatch.Start("")
        ' A fresh NwindObj replaces the previous one, so clicking twice does not double the lists.
        objNwind = New NwindObjs.NwindObj
        ' Casting an XElement to Integer or DateTime parses its text. A missing element makes the
        ' cast, or the .Value call, throw.
        objNwind.Orders.AddRange( _
            From o In XDocument.Load(strPath & "Orders.xml").Root.Elements("Order") _
            Select New NwindObjs.Order With { _
                .OrderID = CType(o.Element("OrderID"), Integer), _
                .ShipName = o.Element("ShipName").Value, _
                .OrderDate = CType(o.Element("OrderDate"), DateTime)})
        ' Quantity is parsed as Integer and then narrowed to the Short field, and Discount is
        ' parsed as Single.
        objNwind.LineItems.AddRange( _
            From d In XDocument.Load(strPath & "LineItems.xml").Root.Elements("LineItem") _
            Select New NwindObjs.LineItem With { _
                .OrderID = CType(d.Element("OrderID"), Integer), _
                .ProductID = CType(d.Element("ProductID"), Integer), _
                .UnitPrice = CType(d.Element("UnitPrice"), Decimal), _
                .Quantity = CType(d.Element("Quantity"), Integer), _
                .Discount = CType(d.Element("Discount"), Single)})
        ' The reading here covers loading and converting both files.
        txtXML.Text = "Populated " & objNwind.Orders.Count & " Order and " & _
          objNwind.LineItems.Count & " LineItem objects at " & _
          Format(SWatch.ElapsedTime, "##0.000") & " s." & vbCrLf & vbCrLf

        If blnTest Then
            ' This query is deferred, so it filters the September 1996 orders each time it is
            ' enumerated and does nothing until the For Each below.
            Dim sepOrders = From o In objNwind.Orders _
                            Where o.OrderDate.Year = 1996 AndAlso o.OrderDate.Month = 9 _
                            Select o
            Dim lineItems As IEnumerable(Of NwindObjs.LineItem)
            If blnJoin Then
                ' One join of the orders with every line item object.
                lineItems = From o In sepOrders.Take(10) _
                            Join li In objNwind.LineItems On o.OrderID Equals li.OrderID _
                            Select li
                ' Sorting comes after the join and before Take(15), so the rows shown are the 15
                ' highest OrderIDs among the first 10 orders' line items. Without sorting they
                ' follow join order: each order in turn, with its items in list order.
                If blnOrderBy Then lineItems = lineItems.OrderByDescending(Function(li) li.OrderID)
                lineItems = lineItems.Take(15)
            Else
                ' Nested iterators: up to 15 line items for each order.
                If blnOrderBy Then sepOrders = sepOrders.OrderByDescending(Function(o) o.OrderDate)
                ' Here the sort acts on the orders, by date descending, before the first 10 are
                ' picked. Each order contributes up to 15 items, so there are at most 150 rows;
                ' for example, 10 orders of 3 items each give 30.
                lineItems = From o In sepOrders.Take(10) _
                            From li In objNwind.LineItems.Where(Function(x) x.OrderID = o.OrderID).Take(15) _
                            Select li
            End If
            ' Enumerating here runs the whole deferred chain, and each row is appended to the text
            ' box.
            For Each li In lineItems
                txtXML.Text += li.OrderID & "; " & li.ProductID & "; " & li.UnitPrice & vbCrLf
            Next
            txtXML.Text += vbCrLf
        End If

        Me.Cursor = Cursors.Default
        ' The final reading includes the optional test listing, which the count line's reading
        ' does not.
        txtTime.Text = Format(SWatch.ElapsedTime, "#,##0.000")
    End Sub

#End Region

End Class
