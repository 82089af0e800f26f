' Builds XML files from the tables reached through dbNwind, in this order: Customers, Orders,
' LineItems, Products, Suppliers, Employees and Shippers. Each file is saved under strPath, and a
' line is added to txtXML with its root-child count and the SWatch reading at that point. When
' blnTest is set, the Customers, Orders and LineItems files are reloaded from disk and queried
' with LINQ to XML. blnJoin and blnOrderBy then choose one of four line-item queries. The non-join
' queries use the Orders document loaded in the earlier test block, so these blocks must keep
' their order.
Imports System.Xml.Linq
Imports System.Data.DLinq
Imports System.Linq

Partial Public Class frmVbLinqDemo
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' blnJoin and blnOrderBy are read only when blnTest is True. They pick among four line-item test
  ''' queries: Mod-5 filter or per-order lookup, each sorted or unsorted.
  ''' </summary>
  Private Sub GenerateAndTestNwindXmlFiles(blnTest As Boolean,
                                           blnJoin As Boolean,
                                           blnOrderBy As Boolean)
    Dim strCountry As String = "Switzerland"

    ' The work runs on the UI thread and blocks it. Clearing the boxes and calling DoEvents first
    ' lets the form repaint with the wait cursor before the long work starts.
    Me.Cursor = Cursors.WaitCursor
    txtXML.Text = ""
    txtTime.Text = ""
    Application.DoEvents()

    ' SWatch is started once and never restarted here, so each reported time is read from the same
    ' running watch.
    SWatch.Start("")
    ' Navigation through c.Orders and o.OrderDetails nests each customer's orders, and each
    ' order's line items, inside the Customer element. The price element here is named Price, but
    ' LineItems.xml names it UnitPrice, so queries must not be shared between the two files.
    Dim CustomersXml As New XDocument( _
      New XDeclaration("1.0", Nothing, Nothing), _
      New XElement(XName.Get("Customers", ""), _
        From c In dbNwind.Customers _
        Select _
          New XElement(XName.Get("Customer"), _
            New XElement(XName.Get("CustomerID"), c.CustomerID), _
            New XElement(XName.Get("CompanyName"), c.CompanyName), _
            New XElement(XName.Get("Country"), c.Country), _
            From o In c.Orders _
            Select _
              New XElement(XName.Get("Order"), _
                New XElement(XName.Get("OrderID"), o.OrderID), _
                New XElement(XName.Get("ShipName"), o.ShipName), _
                From d In o.OrderDetails _
                Select _
                  New XElement(XName.Get("LineItem"), _
                    New XElement(XName.Get("OrderID"), d.OrderID), _
                    New XElement(XName.Get("ProductID"), d.ProductID), _
                    New XElement(XName.Get("Price"), d.UnitPrice), _
                    New XElement(XName.Get("Quantity"), d.Quantity) _
                  ) _
              ) _
          ) _
      ))
    ' strPath is joined directly to the file name, so it must already end with a path separator.
    CustomersXml.Save(strPath & "Customers.xml", True)
    ' Only direct Customer children of the root are counted, not the nested Order or LineItem
    ' elements.
    Dim strCount As String = CustomersXml.Root.Elements("Customer") _
                             .Count.ToString
    txtXML.Text = "Created Customers XML Document (" & strCount & _
      " groups) at " & Format(SWatch.ElapsedTime, "##0.000") & _
      " s." & vbCrLf & vbCrLf

    If blnTest Then
      ' The test reads the saved file instead of CustomersXml, so it checks what was actually
      ' written. A customer whose Country was Nothing gets an empty element, so its Value is ""
      ' and it never matches.
      Dim custCust = XDocument.Load(strPath & "Customers.xml")
      For Each c In ( _
          From x In custCust.Root.Elements("Customer") _
          Where x.Element("Country").Value = strCountry _
          Select x)
        txtXML.Text += c.Element("CustomerID").Value & "; " & _
          c.Element("CompanyName").Value & vbCrLf
      Next
      txtXML.Text += vbCrLf
      Application.DoEvents()
    End If

    ' A flat copy of all orders that adds OrderDate, which the Customers document leaves out. The
    ' tests below filter and sort on that date.
    Dim OrdersXml As New XDocument( _
      New XDeclaration("1.0", Nothing, Nothing), _
      New XElement(XName.Get("Orders", ""), _
        From o In dbNwind.Orders _
        Select _
          New XElement(XName.Get("Order"), _
            New XElement(XName.Get("OrderID"), o.OrderID), _
            New XElement(XName.Get("ShipName"), o.ShipName), _
            New XElement(XName.Get("OrderDate"), o.OrderDate) _
        ) _
      ))
    OrdersXml.Save(strPath & "Orders.xml", True)
    strCount = OrdersXml.Root.Elements("Order").Count.ToString
    txtXML.Text += "Created Order XML Document (" & strCount & _
      " groups) at " & Format(SWatch.ElapsedTime, "##0.000") & _
      " s." & vbCrLf & vbCrLf

    Dim Orders As XDocument = Nothing
    If blnTest Then
      ' Orders is set only inside this block. The non-join branch further down reads it, which is
      ' safe only because that branch also needs blnTest.
      Orders = XDocument.Load(strPath & "Orders.xml")
      ' The sort is on the date text, not a parsed date. XElement writes a DateTime in ISO form,
      ' such as 1996-09-30T00:00:00, so a descending text sort is also newest-first by date.
      For Each o In ( _
          From x In Orders.Root.Elements("Order") _
          Where CDate(x.Element("OrderDate").Value).Year = 1996 _
              AndAlso _
              CDate(x.Element("OrderDate").Value).Month = 9 _
          Select x _
          Order By x.Element("OrderDate").Value Descending)
        txtXML.Text += o.Element("OrderID").Value & "; " & _
          o.Element("ShipName").Value & "; " & _
          o.Element("OrderDate").Value & vbCrLf
      Next
      txtXML.Text += vbCrLf
      Application.DoEvents()
    End If

    ' LineItems.xml also holds Discount. It is the source for every line-item test below.
    Dim LineItemsXml As New XDocument( _
      New XDeclaration("1.0", Nothing, Nothing), _
      New XElement(XName.Get("LineItems", ""), _
        From d In dbNwind.OrderDetails _
        Select _
          New XElement(XName.Get("LineItem"), _
            New XElement(XName.Get("OrderID"), d.OrderID), _
            New XElement(XName.Get("ProductID"), d.ProductID), _
            New XElement(XName.Get("UnitPrice"), d.UnitPrice), _
            New XElement(XName.Get("Quantity"), d.Quantity), _
            New XElement(XName.Get("Discount"), d.Discount) _
        ) _
      ))
    LineItemsXml.Save(strPath & "LineItems.xml", True)
    strCount = LineItemsXml.Root.Elements("LineItem").Count.ToString
    txtXML.Text += "Created LineItems (Order Details) XML Document (" & _
      strCount & _
      " groups) at " & Format(SWatch.ElapsedTime, "##0.000") & _
      " s." & vbCrLf & vbCrLf

    If blnTest Then
      Dim lndLineItems As XDocument = _
         XDocument.Load(strPath & "LineItems.xml")
      If blnJoin Then
        If blnOrderBy Then
          ' Only rows whose OrderID is a multiple of 5 pass: 10250 and 10255 pass, 10251 does not.
          ' Sorting on the parsed integer OrderId before Take 15 returns the 15 rows with the
          ' highest such IDs. Only the original element i is printed, so ProductId and UnitPrice
          ' are parsed but not used in the output.
          For Each lcx In ( _
              From c In ( _
                  From o In lndLineItems.Root.Elements("LineItem") _
                  Where CInt(o.Element("OrderID").Value) Mod 5 = 0 _
                  Select New With { _
                    .i = o, _
                    .OrderId = CInt(o.Element("OrderID").Value), _
                    .ProductId = CInt(o.Element("ProductID").Value), _
                    .UnitPrice = Convert.ToDecimal( _
                      o.Element("UnitPrice").Value) _
                  }) _
              Order By c.OrderId Descending _
              Take 15)
            txtXML.Text += lcx.i.Element("OrderID").Value & "; " & _
              lcx.i.Element("ProductID").Value & "; " & _
              lcx.i.Element("UnitPrice").Value & vbCrLf
            Application.DoEvents()
          Next
        Else
          ' The same Mod-5 filter without sorting. Take 15 returns the first 15 matches in
          ' document order.
          For Each lcx In ( _
              From c In ( _
                  From o In lndLineItems.Root.Elements("LineItem") _
                  Where CInt(o.Element("OrderID").Value) Mod 5 = 0 _
                  Select New With { _
                    .i = o, _
                    .OrderId = CInt(o.Element("OrderID").Value), _
                    .ProductId = CInt(o.Element("ProductID").Value), _
                    .UnitPrice = Convert.ToDecimal( _
                      o.Element("UnitPrice").Value) _
                  }) _
              Take 15)
            txtXML.Text += lcx.i.Element("OrderID").Value & "; " & _
              lcx.i.Element("ProductID").Value & "; " & _
              lcx.i.Element("UnitPrice").Value & vbCrLf
            Application.DoEvents()
          Next
        End If
      Else
        ' For each of up to 10 orders from September 1996, every LineItem element is scanned and
        ' matched by OrderID text, taking up to 15 items per order. The text match works because
        ' both files write OrderID from the same integer value.
        Dim strOrderID As String = Nothing
        If blnOrderBy Then
          ' Sorting by date text before Take 10 keeps the 10 newest orders from that month.
          For Each ordX In ( _
              From o In Orders.Root.Elements("Order") _
              Where CDate(o.Element("OrderDate").Value).Year = 1996 _
                  AndAlso _
                  CDate(o.Element("OrderDate").Value).Month = 9 _
              Select o _
              Order By o.Element("OrderDate").Value Descending _
              Take 10)
            strOrderID = ordX.Element("OrderID").Value
            For Each ordD In ( _
                From d In lndLineItems.Root.Elements("LineItem") _
                Where d.Element("OrderID").Value = strOrderID _
                Select d _
                Take 15)
              txtXML.Text += ordD.Element("OrderID").Value & "; " & _
                ordD.Element("ProductID").Value & "; " & _
                ordD.Element("UnitPrice").Value & vbCrLf
              Application.DoEvents()
            Next
          Next
        Else
          ' Without sorting, the 10 orders are simply the first matches in document order.
          For Each ordX In ( _
              From o In Orders.Root.Elements("Order") _
              Where CDate(o.Element("OrderDate").Value).Year = 1996 _
                  AndAlso _
                  CDate(o.Element("OrderDate").Value).Month = 9 _
              Select o _
              Take 10)
            strOrderID = ordX.Element("OrderID").Value
            For Each ordD In ( _
                From d In lndLineItems.Root.Elements("LineItem") _
                Where d.Element("OrderID").Value = strOrderID _
                Select d _
                Take 15)
              txtXML.Text += ordD.Element("OrderID").Value & "; " & _
                ordD.Element("ProductID").Value & "; " & _
                ordD.Element("UnitPrice").Value & vbCrLf
              Application.DoEvents()
            Next
          Next
        End If
        ' Only this branch adds a blank separator line. The join branch output runs straight into
        ' the next status line.
        txtXML.Text += vbCrLf
      End If
    End If

    ' The remaining documents are flat copies, with no reload or test query after them.
    Dim ProductsXml As New XDocument( _
      New XDeclaration("1.0", Nothing, Nothing), _
      New XElement(XName.Get("Products", ""), _
        From p In dbNwind.Products _
        Select _
          New XElement(XName.Get("Product"), _
            New XElement(XName.Get("ProductID"), p.ProductID), _
            New XElement(XName.Get("ProductName"), p.ProductName), _
            New XElement(XName.Get("UnitPrice"), p.UnitPrice) _
        ) _
      ))
    ProductsXml.Save(strPath & "Products.xml", True)
    strCount = ProductsXml.Root.Elements("Product").Count.ToString
    txtXML.Text += "Created Products XML Document (" & strCount & _
      " groups) at " & Format(SWatch.ElapsedTime, "##0.000") & _
      " s." & vbCrLf & vbCrLf

    Dim SuppliersXml As New XDocument( _
      New XDeclaration("1.0", Nothing, Nothing), _
      New XElement(XName.Get("Suppliers", ""), _
        From s In dbNwind.Suppliers _
        Select _
          New XElement(XName.Get("Supplier"), _
            New XElement(XName.Get("SupplierID"), s.SupplierID), _
            New XElement(XName.Get("CompanyName"), s.CompanyName) _
        ) _
      ))
    SuppliersXml.Save(strPath & "Suppliers.xml", True)
    strCount = SuppliersXml.Root.Elements("Supplier").Count.ToString
    txtXML.Text += "Created Suppliers XML Document (" & strCount & _
      " groups) at " & Format(SWatch.ElapsedTime, "##0.000") & _
      " s." & vbCrLf & vbCrLf

    Dim EmployeesXml As New XDocument( _
      New XDeclaration("1.0", Nothing, Nothing), _
      New XElement(XName.Get("Employees", ""), _
        From e In dbNwind.Employees _
        Select _
          New XElement(XName.Get("Employee"), _
            New XElement(XName.Get("EmployeeID"), e.EmployeeID), _
            New XElement(XName.Get("EmployeeName"), _
                         e.FirstName & " " & e.LastName), _
            New XElement(XName.Get("Title"), e.Title) _
        ) _
      ))
    EmployeesXml.Save(strPath & "Employees.xml", True)
    strCount = EmployeesXml.Root.Elements("Employee").Count.ToString
    txtXML.Text += "Created Employees XML Document (" & strCount & _
      " groups) at " & Format(SWatch.ElapsedTime, "##0.000") & _
      " s." & vbCrLf & vbCrLf

    Dim ShippersXml As New XDocument( _
      New XDeclaration("1.0", Nothing, Nothing), _
      New XElement(XName.Get("Shippers", ""), _
        From s In dbNwind.Shippers _
        Select _
          New XElement(XName.Get("Shipper"), _
            New XElement(XName.Get("ShipperID"), s.ShipperID), _
            New XElement(XName.Get("CompanyName"), s.CompanyName) _
        ) _
      ))
    ShippersXml.Save(strPath & "Shippers.xml", True)
    strCount = ShippersXml.Root.Elements("Shipper").Count.ToString
    txtXML.Text += "Created Shippers XML Document (" & strCount & _
      " groups) at " & Format(SWatch.ElapsedTime, "##0.000") & _
      " s." & vbCrLf & vbCrLf

    ' txtTime shows the last reading of the same watch, with a thousands separator, so it covers
    ' all the generation and any test output.
    Me.Cursor = Cursors.Default
    txtTime.Text = Format(SWatch.ElapsedTime, "#,##0.000")
  End Sub

End Class
