Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' The buttons of the XLinq test form, against the seeded Northwind database. The form is never
''' closed: closing it ends the program.
''' </summary>
<Collection("Northwind")>
Public Class XLinqFormTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own demo form, shown in the constructor and only hidden in Dispose.
    ''' </summary>
    Private ReadOnly form As New frmVbLinqDemo

    Public Sub New()
        form.Show()
        ' Processes the pending window messages, so the newly shown form is drawn before the first
        ' click.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Hide()
    End Sub

    Private ReadOnly Property Text() As String
        Get
            Return Find(Of TextBox)(form, "txtXML").Text
        End Get
    End Property

    Private Function Lines() As List(Of String)
        ' Splitting on both CRLF and LF works with either line ending. StringSplitOptions.None
        ' keeps empty lines, so positions such as listed(7) count them.
        Return Text.Split({vbCrLf, vbLf}, StringSplitOptions.None).ToList()
    End Function

    Private Shared Function OutputFile(ByVal name As String) As String
        ' The form's output files sit beside the executable. Tests delete them first so a stale
        ' file cannot satisfy a load check.
        Return Path.Combine(Application.StartupPath, name)
    End Function

    <Fact>
    Public Sub LiteralXmlNamespacesShowsTheOrderWithItsTotals()
        Click(form, "cmdLiteralXMLNamespace")

        ' All four prefixes must be declared under the same namespace root.
        For Each prefix In {"so", "bt", "st", "li"}
            Assert.Contains("xmlns:" & prefix & "=""http://www.northwind.com/ns/", Text)
        Next
        Assert.Contains("<so:Items>584.00</so:Items>", Text)
        Assert.Contains("<so:OrderTotal>632.29</so:OrderTotal>", Text)
        ' The ship date line must match a whole line, not just a part of the text.
        Assert.Contains("1996-07-25 = ShipDate", Lines())
    End Sub

    <Fact>
    Public Sub LiteralXmlFromDLinqShowsAndSavesTheOrdersShippedToSwitzerland()
        ' Deleting first makes the final count depend only on the file this click writes.
        File.Delete(OutputFile("LiteralXmlFromNwind.xml"))
        Click(form, "btnCreateFromNwind")

        ' The text box holds the whole document. The eight orders come out in ascending ID order.
        Dim orders = XElement.Parse(Text).Elements("SalesOrder").ToList()
        Assert.Equal({"10250", "10256", "10259", "10260", "10264", "10266", "10270", "10272"},
                     orders.Select(Function(o) o.Attribute("OrderID").Value))
        Dim first = orders(0)
        Assert.Equal("Alpine Provisions", first.Element("BillTo").Element("CompanyName").Value)
        Assert.Equal("1996-08-30", first.Element("ShipDate").Value)
        Assert.Equal("Fig Jam", first.Element("LineItems").Element("LineItem").Element("ProductName").Value)
        Assert.NotEqual("", Find(Of TextBox)(form, "txtTime").Text)
        ' The saved file must have one root child per SalesOrder shown, eight here.
        Assert.Equal(orders.Count, XDocument.Load(OutputFile("LiteralXmlFromNwind.xml")).Root.Elements().Count())
    End Sub

    <Fact>
    Public Sub CreateNwindXmlFilesWritesEachTableWithItsCount()
        ' Each entry gives the expected number of root children per file. The LineItems file holds
        ' the order details.
        Dim counts = New Dictionary(Of String, Integer) From {
            {"Customers", 9}, {"Orders", 24}, {"LineItems", 60}, {"Products", 8},
            {"Suppliers", 3}, {"Employees", 4}, {"Shippers", 3}}
        For Each name In counts.Keys
            File.Delete(OutputFile(name & ".xml"))
        Next
        Find(Of CheckBox)(form, "chkTest").Checked = False
        Click(form, "btnCreateXmlFiles")

        For Each pair In counts
            Assert.Equal(pair.Value, XDocument.Load(OutputFile(pair.Key & ".xml")).Root.Elements().Count())
        Next
        ' There is one Created line per table, seven in all, and each caption repeats its file's
        ' count as groups.
        Assert.Equal(7, Lines().Where(Function(l) l.StartsWith("Created ")).Count())
        Assert.Contains("Created Customers XML Document (9 groups)", Text)
        Assert.Contains("Created LineItems (Order Details) XML Document (60 groups)", Text)
    End Sub

    <Fact>
    Public Sub DisplayDataListsByTheBranchTheCheckBoxesPick()
        ' Each key holds the chkJoins and chkOrderBy states as text, which CBool turns into
        ' booleans. Each value is the first line item listed for that pair.
        Dim firstLineItem As New Dictionary(Of String, String) From {
            {"False False", "10252; 1; 22.2500"}, {"False True", "10261; 1; 22.2500"},
            {"True False", "10250; 6; 11.2000"}, {"True True", "10270; 6; 11.2000"}}
        For Each pair In firstLineItem
            Dim flags = pair.Key.Split(" "c)
            Find(Of CheckBox)(form, "chkJoins").Checked = CBool(flags(0))
            Find(Of CheckBox)(form, "chkOrderBy").Checked = CBool(flags(1))
            Click(form, "btnCreateXmlFiles")

            Dim listed = Lines()
            Assert.Equal({"ALPIN; Alpine Provisions", "GLACI; Glacier Fine Foods"}, listed.Skip(2).Take(2))
            Assert.Equal("10261; Cedar Market; 1996-09-28T00:00:00", listed(7))
            ' The first line item comes two lines after the Created LineItems caption. With both
            ' boxes off it must read 10252; 1; 22.2500.
            Dim lineItems = listed.IndexOf(listed.First(Function(l) l.StartsWith("Created LineItems")))
            Assert.Equal(pair.Value, listed(lineItems + 2))
        Next
    End Sub

    <Fact>
    Public Sub OpenDLinqGridFormHidesThisFormAndShowsTheGridForm()
        Click(form, "btnOpenDlinq")

        Assert.False(form.Visible)
        ' Single also fails if more than one visible grid form is open.
        Dim grids = Application.OpenForms.OfType(Of frmVbDlinqGrids).Single(Function(f) f.Visible)
        grids.Hide()
    End Sub

    <Fact>
    Public Sub XmlDocFromJoinsShowsAndSavesTheOrdersShippedToSwitzerland()
        File.Delete(OutputFile("XmlDocFromJoins.xml"))
        Click(form, "btnXmlFromJoins")

        Dim orders = XElement.Parse(Text).Elements("SalesOrder").ToList()
        Assert.Equal({"10250", "10256", "10259", "10260", "10264", "10266", "10270", "10272"},
                     orders.Select(Function(o) o.Attribute("OrderID").Value))
        ' The second order is Glacier Fine Foods' 10256, with three items in the order listed.
        Assert.Equal("Glacier Fine Foods", orders(1).Element("CompanyName").Value)
        Assert.Equal({"Alpine Cheese", "Orange Marmalade", "Oat Biscuits"},
                     orders(1).Element("LineItems").Elements().Select(Function(li) li.Element("ProductName").Value))
        Assert.NotEqual("", Find(Of TextBox)(form, "txtTime").Text)
        Assert.Equal(orders.Count, XDocument.Load(OutputFile("XmlDocFromJoins.xml")).Root.Elements().Count())
    End Sub

    <Fact>
    Public Sub PopulateNwindObjectsReadsTheXmlFilesOnceTheyAreWritten()
        File.Delete(OutputFile("Orders.xml"))
        Click(form, "cmdPopulateObjects")
        ' Without Orders.xml, the button only prints a hint telling the user to create the files
        ' first.
        Assert.Contains("click Create Nwind XML Files first", Text)

        Find(Of CheckBox)(form, "chkTest").Checked = False
        Click(form, "btnCreateXmlFiles")
        Click(form, "cmdPopulateObjects")
        ' The first 42 characters are compared, exactly the length of the expected text. The 24
        ' and 60 match the Orders and LineItems file counts.
        Assert.Equal("Populated 24 Order and 60 LineItem objects", Lines()(0).Substring(0, 42))
        Assert.NotEqual("", Find(Of TextBox)(form, "txtTime").Text)
    End Sub

    <Fact>
    Public Sub PopulateNwindObjectsListsByTheBranchTheCheckBoxesPick()
        ' The files are written once with chkTest cleared, then chkTest is set for all four
        ' branches.
        Find(Of CheckBox)(form, "chkTest").Checked = False
        Click(form, "btnCreateXmlFiles")
        Find(Of CheckBox)(form, "chkTest").Checked = True
        Dim expected As New Dictionary(Of String, String) From {
            {"False False", "10252; 1; 22.2500 27"}, {"False True", "10261; 1; 22.2500 27"},
            {"True False", "10252; 1; 22.2500 15"}, {"True True", "10261; 1; 22.2500 15"}}
        For Each pair In expected
            Dim flags = pair.Key.Split(" "c)
            Find(Of CheckBox)(form, "chkJoins").Checked = CBool(flags(0))
            Find(Of CheckBox)(form, "chkOrderBy").Checked = CBool(flags(1))
            Click(form, "cmdPopulateObjects")

            ' An item line is one with exactly three semicolon-separated fields. The expected
            ' value joins the first item and the item count, for example 27 items with chkJoins
            ' off and 15 with it on.
            Dim items = Lines().Where(Function(l) l.Split(";"c).Length = 3).ToList()
            Assert.Equal(pair.Value, items(0) & " " & items.Count)
        Next
    End Sub

End Class
