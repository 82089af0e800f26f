Imports System.Data.SqlClient
Imports System.Data.DLinq
Imports System.Windows.Forms


Public Class frmVbDlinqGrids


    Dim blnFilled As Boolean
    Dim dbNwind As Nwind.Northwind
    Dim SWatch As Stopwatch = New Stopwatch

    ''' <summary>
    ''' End stops the whole application, including the form opened by btnShowXlinq.
    ''' </summary>
    Private Sub frmVbDlinqGrids_FormClosed(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        End
    End Sub


    Private Sub frmVbDlinqGrids_Load(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles MyBase.Load

        dbNwind = New Nwind.Northwind(My.Settings.NwindConn)
        CustomersBindingSource.DataSource = dbNwind.Customers
        ' Mono drops the chained DataMembers set in InitializeComponent, before the parent list
        ' exists, and its grids keep the columns they bound then; both are bound again here.
        OrdersBindingSource.DataMember = "Orders"
        OrderDetailsBindingSource.DataMember = "OrderDetails"
        OrdersDataGridView.DataSource = Nothing
        OrdersDataGridView.DataSource = OrdersBindingSource
        OrderDetailsDataGridView.DataSource = Nothing
        OrderDetailsDataGridView.DataSource = OrderDetailsBindingSource

        ' Lets the grid build its rows before Rows(0) is read below.
        Application.DoEvents()

        ' Set only after binding so the CurrentItemChanged handlers ignore the events raised while
        ' the grid first fills.
        blnFilled = True

        ' Button state depends only on the first row, so ABOGC counts as present only when it is
        ' listed first.
        If CustomersDataGridView.Rows(0).Cells(0).Value.ToString = "ABOGC" Then
            btnNewCustomer.Enabled = False
            btnDropCustomer.Enabled = True
        Else
            btnNewCustomer.Enabled = True
            btnDropCustomer.Enabled = False
        End If

    End Sub


    Private Sub CustomersDataGridView_DataError( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles CustomersDataGridView.DataError
        ' Handling DataError replaces the grid's default error dialog with the exception message.
        MsgBox(e.Exception.Message)
    End Sub


    ''' <summary>
    ''' An empty handler still suppresses the grid's default error dialog for order cells.
    ''' </summary>
    Private Sub OrdersDataGridView_DataError( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles OrdersDataGridView.DataError

    End Sub


    Private Sub OrderDetailsDataGridView_DataError( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles OrderDetailsDataGridView.DataError
        MsgBox(e.Exception.Message)
    End Sub


    Private Sub btnNewCustomer_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnNewCustomer.Click

        AddNewCustomer()
    End Sub


    Private Sub btnDropCustomer_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnDropCustomer.Click

        DropNewCustomer()
    End Sub


    Private Sub btnUpdateData_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnUpdateData.Click, CustomersBindingNavigatorSaveItem.Click

        UpdateNewCustomerObjects()
    End Sub


    Private Sub AddNewCustomer()

        ' Timing covers building the objects and SubmitChanges, not the reload that follows.
        SWatch.Start("")

        ' create a new customer Object with a new order that has
        ' three items per order

        Dim newOD As New Nwind.OrderDetails
        With newOD
            .ProductID = 1
            .Quantity = 12
            .UnitPrice = 22.25
            .Discount = 0.05
        End With
        Dim newOD2 As New Nwind.OrderDetails
        With newOD2
            .ProductID = 2
            .Quantity = 25
            .UnitPrice = 15.5
            .Discount = 0.1
        End With
        Dim newOD3 As New Nwind.OrderDetails
        With newOD3
            .ProductID = 3
            .Quantity = 50
            .UnitPrice = 12.75
            .Discount = 0.15
        End With

        Dim newOrder As New Nwind.Orders
        With newOrder
            ' Must match the CustomerID given to newCust below.
            .CustomerID = "ABOGC"
            .EmployeeID = 1
            .OrderDate = Now()
            ' Required two weeks after ordering, e.g. ordered on the 1st, required on the 15th.
            .RequiredDate = Now().AddDays(14)
            .ShippedDate = Nothing
            .ShipVia = 2
            .Freight = 15.15
            .ShipName = "A Bogus Customer, Inc."
            .ShipAddress = "1000 Broadway"
            .ShipCity = "Oakland"
            .ShipRegion = "CA"
            .ShipPostalCode = "94608"
            .ShipCountry = "USA"
            ' Only newCust is added to the context; the order and its three lines reach the
            ' database through these collections in the same SubmitChanges.
            With .OrderDetails
                .Add(newOD)
                .Add(newOD2)
                .Add(newOD3)
            End With
        End With


        Dim newCust As New Nwind.Customers
        With newCust
            .CustomerID = "ABOGC"
            .CompanyName = "A Bogus Customer, Inc."
            .ContactName = "Joe Bogus"
            .ContactTitle = "President and CEO"
            .Address = "1000 Broadway"
            .City = "Oakland"
            .Region = "CA"
            .PostalCode = "94608"
            .Country = "USA"
            .Phone = "(510) 555-1212"
            .Fax = "(510) 555-1213"
            .Orders.Add(newOrder)
        End With
        dbNwind.Customers.Add(newCust)

        dbNwind.SubmitChanges()

        ' Shows seconds with three decimals and grouping, e.g. 1234.5 becomes "1,234.500".
        txtTime.Text = Format(SWatch.ElapsedTime(), "#,##0.000")

        Dim q = From cust In dbNwind.Customers _
                Where cust.CustomerID = "ABOGC" _
            Select cust.CustomerID

        ' reload the grid with DB  from DB if new customer exists now
        If q.Count > 0 Then
            ' A new context makes the grid show rows loaded from the database instead of the
            ' objects just added.
            dbNwind = New Nwind.Northwind(My.Settings.NwindConn)
            ' Mono: the current row must stand in the list bound next, so the first is made current.
            CustomersBindingSource.MoveFirst()
            CustomersBindingSource.DataSource = dbNwind.Customers
            CustomersDataGridView.Rows(0).Selected = True
            btnNewCustomer.Enabled = False
            btnDropCustomer.Enabled = True
        Else
            btnNewCustomer.Enabled = True
            btnDropCustomer.Enabled = False
            CustomersDataGridView.Rows(0).Selected = False
        End If

        CustomersBindingNavigatorSaveItem.Enabled = False
        btnUpdateData.Enabled = False
        chkCustomer.Enabled = False
        chkOrder.Enabled = False
        chkDetails.Enabled = False


    End Sub


    Private Sub DropNewCustomer()


        SWatch.Start("")

        'get a current customer object
        Dim dtCust2Delete = (From cust In dbNwind.Customers _
                    Where cust.CustomerID = "ABOGC" _
                    Select cust).First
        dbNwind.Customers.Remove(dtCust2Delete)

        dbNwind.SubmitChanges()

        txtTime.Text = Format(SWatch.ElapsedTime(), "#,##0.000")

        Dim q = From cust In dbNwind.Customers _
            Where cust.CustomerID = "ABOGC" _
            Select cust

        If q.Count > 0 Then
            btnNewCustomer.Enabled = False
            btnDropCustomer.Enabled = True
        Else
            ' A new context drops the removed objects so the grid is rebound to current data.
            dbNwind = New Nwind.Northwind(My.Settings.NwindConn)
            ' Mono: the current row must stand in the list bound next, so the first is made current,
            ' and the orders' position must fit the first customer's orders, also where 'ABOGC' has
            ' none left.
            CustomersBindingSource.MoveFirst()
            FitPosition(OrdersBindingSource, 1)
            CustomersBindingSource.DataSource = dbNwind.Customers
            btnNewCustomer.Enabled = True
            btnDropCustomer.Enabled = False
            CustomersBindingNavigatorSaveItem.Enabled = False
            btnUpdateData.Enabled = False
            chkCustomer.Enabled = False
            chkCustomer.Checked = False
            chkOrder.Enabled = False
            chkOrder.Checked = False
            chkDetails.Enabled = False
            chkDetails.Checked = False
        End If

    End Sub

    Private Sub UpdateNewCustomerObjects()
        SWatch.Start("")

        ' make sure edit is persisted to the current row

        CustomersBindingSource.MoveFirst()
        OrdersBindingSource.MoveFirst()
        OrderDetailsBindingSource.MoveFirst()

        If chkCustomer.Checked Then
            CustomersDataGridView.EndEdit()

            'get a current customer object
            Dim dtCust2Update = (From cust In dbNwind.Customers _
                                Where cust.CustomerID = "ABOGC" _
                        Select cust).First

            If Not dtCust2Update Is Nothing Then
                With dtCust2Update
                    ' update each field in case any changes were made
                    Dim currRow As DataGridViewRow
                    currRow = CustomersDataGridView.CurrentRow
                    ' Cells(1) to Cells(10) follow the designer column order CompanyName,
                    ' ContactName, ContactTitle, Address, City, Region, PostalCode, Country,
                    ' Phone, Fax; Cells(0) is the read-only CustomerID, so reordering grid columns
                    ' breaks this mapping.
                    .CompanyName = currRow.Cells(1).Value.ToString
                    .ContactName = currRow.Cells(2).Value.ToString
                    .ContactTitle = currRow.Cells(3).Value.ToString
                    .Address = currRow.Cells(4).Value.ToString
                    .City = currRow.Cells(5).Value.ToString
                    .Region = currRow.Cells(6).Value.ToString
                    .PostalCode = currRow.Cells(7).Value.ToString
                    .Country = currRow.Cells(8).Value.ToString
                    .Phone = currRow.Cells(9).Value.ToString
                    .Fax = currRow.Cells(10).Value.ToString

                End With
            End If

        Else
            ' An unchecked entity has its pending cell edit abandoned rather than committed.
            CustomersDataGridView.CancelEdit()
        End If

        If chkOrder.Checked Then
            OrdersDataGridView.EndEdit()
        Else
            OrdersDataGridView.CancelEdit()
        End If

        If chkDetails.Checked Then
            OrderDetailsDataGridView.EndEdit()
        Else
            OrderDetailsDataGridView.CancelEdit()
        End If

        If chkCustomer.Checked Or _
           chkOrder.Checked Or _
           chkDetails.Checked Then

            dbNwind.SubmitChanges()

        Else
            ' With no box checked, every pending change in the context is discarded instead of
            ' saved.
            dbNwind.RejectChanges()

        End If

        txtTime.Text = Format(SWatch.ElapsedTime(), "#,##0.000")

        ' False keeps the column schema and only re-reads the values.
        Me.CustomersBindingSource.ResetBindings(False)
        CustomersDataGridView.Refresh()
        OrdersDataGridView.Refresh()
        OrderDetailsDataGridView.Refresh()

        ' disable Save buttons
        CustomersBindingNavigatorSaveItem.Enabled = False
        ' Save controls stay disabled until another ABOGC row becomes dirty.
        btnUpdateData.Enabled = False
        chkCustomer.Enabled = False
        chkCustomer.Checked = False
        chkOrder.Enabled = False
        chkOrder.Checked = False
        chkDetails.Enabled = False
        chkDetails.Checked = False

    End Sub


    Private Sub CustomersBindingSource_CurrentItemChanged( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles CustomersBindingSource.CurrentItemChanged

        Try
            ' Save controls are enabled only for a dirty ABOGC row; any exception from reading the
            ' current row leaves them as they are.
            If blnFilled AndAlso _
                CustomersDataGridView.CurrentRow.Cells(0).Value = "ABOGC" AndAlso _
                (CustomersDataGridView.IsCurrentRowDirty OrElse blnCellEdited) Then

                ' enable Save buttons

                CustomersBindingNavigatorSaveItem.Enabled = True
                btnUpdateData.Enabled = True
                chkCustomer.Enabled = True
                chkCustomer.Checked = True

            End If

        Catch
        End Try


    End Sub

    Private Sub OrdersBindingSource_CurrentItemChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles OrdersBindingSource.CurrentItemChanged

        Try
            If blnFilled AndAlso _
                OrdersDataGridView.CurrentRow.Cells(1).Value = "ABOGC" AndAlso _
                (OrdersDataGridView.IsCurrentRowDirty OrElse blnCellEdited) Then

                ' enable Save buttons

                CustomersBindingNavigatorSaveItem.Enabled = True
                btnUpdateData.Enabled = True
                chkOrder.Enabled = True
                chkOrder.Checked = True

            End If

        Catch
        End Try

    End Sub


    Private Sub OrderDetailsBindingSource_CurrentItemChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles OrderDetailsBindingSource.CurrentItemChanged

        Try
            If blnFilled AndAlso _
                   OrdersDataGridView.CurrentRow.Cells(1).Value = "ABOGC" Then

                If OrderDetailsDataGridView.IsCurrentRowDirty OrElse blnCellEdited Then

                    ' enable Save buttons

                    CustomersBindingNavigatorSaveItem.Enabled = True
                    btnUpdateData.Enabled = True
                    chkDetails.Enabled = True
                    chkDetails.Checked = True

                End If
            End If

        Catch
        End Try

    End Sub

    ' Mono deletes the selected rows on the Delete key without raising UserDeletingRow and
    ' UserDeletedRow: here each selected row is offered to them and removed where they allow it,
    ' and the selection is cleared so that Mono deletes nothing more. No cell stays current, so
    ' that removing the rows moves none onto the new row.
    Private Sub DataGridViews_KeyDown( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles CustomersDataGridView.KeyDown, OrdersDataGridView.KeyDown, OrderDetailsDataGridView.KeyDown

        Dim grid = CType(sender, DataGridView)
        If e.KeyCode <> Keys.Delete Then Return
        Dim rows = grid.SelectedRows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
        grid.ClearSelection()
        grid.CurrentCell = Nothing
        For Each row In rows
            Dim args As New DataGridViewRowCancelEventArgs(row)
            InvokeGrid(grid, "OnUserDeletingRow", args)
            If Not args.Cancel Then
                CType(grid.DataSource, BindingSource).RemoveAt(row.Index)
                InvokeGrid(grid, "OnUserDeletedRow", New DataGridViewRowEventArgs(row))
            End If
        Next
    End Sub

    Private Sub InvokeGrid(ByVal grid As DataGridView, ByVal strMethod As String, ByVal ParamArray args() As Object)
        GetType(DataGridView).GetMethod(strMethod, _
            System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance) _
            .Invoke(grid, args)
    End Sub

    ' Mono keeps IsCurrentRowDirty False and raises no CurrentItemChanged when a grid writes an
    ' edited cell to its current item; the grids' CellValueChanged runs the matching handler in
    ' its place, with the row marked as edited.
    Dim blnCellEdited As Boolean

    Private Sub DataGridViews_CellValueChanged( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles CustomersDataGridView.CellValueChanged, OrdersDataGridView.CellValueChanged, _
                    OrderDetailsDataGridView.CellValueChanged

        blnCellEdited = True
        ' A value typed into the new row's item keeps it.
        ForgetNewRowItem(sender)
        If sender Is CustomersDataGridView Then CustomersBindingSource_CurrentItemChanged(sender, e)
        If sender Is OrdersDataGridView Then OrdersBindingSource_CurrentItemChanged(sender, e)
        If sender Is OrderDetailsDataGridView Then OrderDetailsBindingSource_CurrentItemChanged(sender, e)
        blnCellEdited = False
    End Sub

    ''' <summary>
    ''' Mono swaps a child list when the parent row changes while the child CurrencyManager keeps
    ''' its old position, and throws where that position does not fit the new list. These run
    ''' before the swap and set the child positions to fit: the first row, or none for an empty list.
    ''' </summary>
    Private Sub CustomersBindingSource_CurrentChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles CustomersBindingSource.CurrentChanged

        DropNewRowItem(OrdersDataGridView, e)
        DropNewRowItem(OrderDetailsDataGridView, e)
        Dim cust = TryCast(CustomersBindingSource.Current, Nwind.Customers)
        If cust IsNot Nothing Then
            FitPosition(OrdersBindingSource, cust.Orders.Count)
            FitPosition(OrderDetailsBindingSource, If(cust.Orders.Count > 0, cust.Orders(0).OrderDetails.Count, 0))
        End If
    End Sub

    Private Sub OrdersBindingSource_CurrentChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles OrdersBindingSource.CurrentChanged

        DropNewRowItem(OrderDetailsDataGridView, e)
        Dim order = TryCast(OrdersBindingSource.Current, Nwind.Orders)
        FitPosition(OrderDetailsBindingSource, If(order Is Nothing, 0, order.OrderDetails.Count))
    End Sub

    Private Sub FitPosition(ByVal source As BindingSource, ByVal intCount As Integer)
        GetType(CurrencyManager).GetField("listposition", _
            System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance) _
            .SetValue(source.CurrencyManager, If(intCount > 0, 0, -1))
    End Sub

    ''' <summary>
    ''' Mono adds an item for a grid's new row when the row becomes current, two where the last row
    ''' was current, and on leaving the row it runs CancelEdit, which adds one more and raises
    ''' UserDeletedRow for a row nobody deleted. Here, as in .NET, one item is added and its row
    ''' takes the new row's place, with a new row below it. While nothing is typed into the item,
    ''' Mono is kept in its state of editing a new row, so that it adds no other, and the item
    ''' leaves the list when another row becomes current, the grid loses the focus or the parent
    ''' row changes.
    ''' </summary>
    Dim NewRowItems As New Dictionary(Of DataGridView, Object)

    Private Sub ChildGrids_CurrentCellChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles OrdersDataGridView.CurrentCellChanged, OrderDetailsDataGridView.CurrentCellChanged

        Dim grid = CType(sender, DataGridView)
        Dim row = grid.CurrentRow
        If row IsNot Nothing AndAlso NewRowItems.ContainsKey(grid) AndAlso _
           row.DataBoundItem Is NewRowItems(grid) Then Return
        DropNewRowItem(grid, e)
        If row IsNot Nothing AndAlso row.IsNewRow AndAlso row.DataBoundItem Is Nothing Then
            Dim item = CType(grid.DataSource, BindingSource).AddNew()
            InvokeGrid(grid, "RemoveEditingRow")
            KeepNewRowItem(grid, item)
        End If
    End Sub

    ''' <summary>Raised where Mono added the new row's item itself, after the position moved.</summary>
    Private Sub ChildGrids_UserAddedRow( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) _
            Handles OrdersDataGridView.UserAddedRow, OrderDetailsDataGridView.UserAddedRow

        KeepNewRowItem(sender, e.Row.DataBoundItem)
    End Sub

    Private Sub KeepNewRowItem(ByVal grid As DataGridView, ByVal item As Object)
        SetNewRowEditing(grid, False)
        InvokeGrid(grid, "PrepareEditingRow", False, False)
        SetNewRowEditing(grid, True)
        NewRowItems(grid) = item
    End Sub

    Private Sub DropNewRowItem( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles OrdersDataGridView.Leave, OrderDetailsDataGridView.Leave

        Dim grid = CType(sender, DataGridView)
        If Not NewRowItems.ContainsKey(grid) Then Return
        Dim item = NewRowItems(grid)
        ForgetNewRowItem(grid)
        If grid.CurrentRow IsNot Nothing AndAlso grid.CurrentRow.DataBoundItem Is item Then
            grid.CurrentCell = Nothing
        End If
        CType(grid.DataSource, BindingSource).Remove(item)
    End Sub

    Private Sub ForgetNewRowItem(ByVal grid As DataGridView)
        NewRowItems.Remove(grid)
        SetNewRowEditing(grid, False)
    End Sub

    Private Sub SetNewRowEditing(ByVal grid As DataGridView, ByVal blnEditing As Boolean)
        GetType(DataGridView).GetField("new_row_editing", _
            System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance) _
            .SetValue(grid, blnEditing)
    End Sub

    Private Sub CustomersDataGridView_UserDeletingRow( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) _
            Handles CustomersDataGridView.UserDeletingRow
        ' Only the ABOGC row may be deleted from the grid; other customers are always cancelled.
        If e.Row.Cells(0).Value = "ABOGC" Then
            Dim Msg As String
            Dim Title As String

            Title = "Deleting Customer and Related Records"
            Msg = "Click OK to delete the customer record and its related " & _
                "order(s) and line items(s) from the database." + vbCrLf + vbCrLf + _
                "Click Cancel to abandon the deletion."

            If MsgBox(Msg, _
                MsgBoxStyle.OkCancel + MsgBoxStyle.Question, _
                Title) = vbOK Then
                CustomersDataGridView.EndEdit()
            Else
                e.Cancel = True
            End If
        Else 'non-ABOGC customer
            ' must disable possibility of deleting customers with existing orders
            ' to prevent innate concurrency error in the CustomersDataGridView
            e.Cancel = True
        End If

    End Sub

    Private Sub CustomersDataGridView_UserDeletedRow( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) _
            Handles CustomersDataGridView.UserDeletedRow
        ' The grid deletion is written to the database through the same code as the Drop button.
        btnDropCustomer.PerformClick()
    End Sub

    Private Sub OrdersDataGridView_UserDeletingRow( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) _
            Handles OrdersDataGridView.UserDeletingRow
        Dim Msg As String
        Dim Title As String

        Title = "Deleting Orders and Order Details Records"
        Msg = "Click OK to delete the order record and and its line items(s) from the database." + _
            vbCrLf + vbCrLf + _
            "Click Cancel to abandon the deletion."

        If MsgBox(Msg, _
            MsgBoxStyle.OkCancel + MsgBoxStyle.Question, _
            Title) = vbOK Then
            OrdersDataGridView.EndEdit()

        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub OrdersDataGridView_UserDeletedRow( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) _
        Handles OrdersDataGridView.UserDeletedRow

        ' SubmitChanges() cascades the delete to the OrderDetails 
        ' and, fortunately, stops any concurrency exception
        dbNwind.SubmitChanges()

    End Sub

    ' store order and product IDs for cascade delete
    Dim delOrderID As Integer
    ''' <summary>
    ''' These hold the deleted line's key between UserDeletingRow and UserDeletedRow.
    ''' </summary>
    Dim delProductID As Integer

    Private Sub OrderDetailsDataGridView_UserDeletingRow( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) _
            Handles OrderDetailsDataGridView.UserDeletingRow
        Dim Msg As String
        Dim Title As String

        Title = "Deleting Order Details Record"
        Msg = "Click OK to delete the Order Details record from the database." + _
            vbCrLf + vbCrLf + _
            "Click Cancel to abandon the deletion."

        If MsgBox(Msg, _
            MsgBoxStyle.OkCancel + MsgBoxStyle.Question, _
            Title) = vbOK Then
            OrderDetailsDataGridView.EndEdit()
            ' store IDs in case of cascade delete
            delOrderID = e.Row.Cells(0).Value
            delProductID = e.Row.Cells(2).Value
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub OrderDetailsDataGridView_UserDeletedRow( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) _
        Handles OrderDetailsDataGridView.UserDeletedRow
        ' resolve multiple way foreign key for cascade delete
        Dim itemToDelete = From d As Nwind.OrderDetails In dbNwind.OrderDetails _
                           Where d.OrderID = delOrderID And _
                                 d.ProductID = delProductID _
                            Select d
        ' Removing and submitting at once keeps the database in step with the grid.
        dbNwind.OrderDetails.Remove(itemToDelete.First)
        dbNwind.SubmitChanges()


    End Sub

    ' customer object used to capture and handle DLinq events
    Public WithEvents CustEvent As Nwind.Customers

    Private Sub CustEvent_ObjectChanging(ByVal sender As Object, ByVal args As EventArgs) Handles CustEvent.ObjectChanging

    End Sub


    Private Sub btnShowXlinq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowXlinq.Click
        ' Hiding rather than closing keeps FormClosed, and so End, from running.
        Me.Hide()
        frmVbLinqDemo.Show()
    End Sub

End Class
