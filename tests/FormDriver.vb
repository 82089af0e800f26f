Imports System.Reflection

''' <summary>
''' Drives the program's forms as a user would: clicks, cell edits, the Delete key, and answers to
''' message boxes. Also reads and tidies the Northwind database through the program's own classes.
''' </summary>
Friend Module FormDriver

    Public Const NwindConn As String = "Data Source=localhost;Initial Catalog=Northwind;Integrated Security=True"

    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Public Function ShowGridForm() As frmVbDlinqGrids
        Dim form As New frmVbDlinqGrids
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Sub Click(ByVal form As Form, ByVal name As String)
        Find(Of Button)(form, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The texts of a grid column, the new row left out.</summary>
    Public Function Column(ByVal grid As DataGridView, ByVal index As Integer) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow) _
                   .Select(Function(r) Convert.ToString(r.Cells(index).Value)).ToList()
    End Function

    Public Sub SelectRow(ByVal grid As DataGridView, ByVal row As Integer)
        grid.CurrentCell = grid.Rows(row).Cells(1)
        Application.DoEvents()
    End Sub

    ''' <summary>Types text into a cell of the current row and moves on to the next cell.</summary>
    Public Sub EditCell(ByVal grid As DataGridView, ByVal col As Integer, ByVal text As String)
        grid.CurrentCell = grid.CurrentRow.Cells(col)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.CurrentCell = grid.CurrentRow.Cells(col + 1)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs an action; each message box it shows is answered with the button named, and its
    ''' caption is returned.
    ''' </summary>
    Public Function Answering(ByVal button As String, ByVal action As Action) As List(Of String)
        Dim captions As New List(Of String)
        Dim watch As New Timer With {.Interval = 200}
        AddHandler watch.Tick,
            Sub()
                For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                    captions.Add(box.Text)
                    box.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
                Next
            End Sub
        watch.Start()
        Try
            action()
        Finally
            watch.Stop()
        End Try
        Return captions
    End Function

    ''' <summary>Selects a row and presses Delete on the grid, answering the message box, if any, with the button named.</summary>
    Public Function DeleteRow(ByVal grid As DataGridView, ByVal row As Integer, ByVal button As String) As List(Of String)
        SelectRow(grid, row)
        grid.Rows(row).Selected = True
        Return Answering(button,
            Sub()
                GetType(DataGridView).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance) _
                    .Invoke(grid, New Object() {New KeyEventArgs(Keys.Delete)})
                Application.DoEvents()
            End Sub)
    End Function

    Public Function Customer(ByVal db As Nwind.Northwind, ByVal id As String) As Nwind.Customers
        Return db.Customers.FirstOrDefault(Function(c) c.CustomerID = id)
    End Function

    ''' <summary>Leaves the database as the tests found it: no customer ABOGC.</summary>
    Public Sub RemoveAbogc()
        Dim db As New Nwind.Northwind(NwindConn)
        Dim abogc = Customer(db, "ABOGC")
        If abogc IsNot Nothing Then
            db.Customers.Remove(abogc)
            db.SubmitChanges()
        End If
    End Sub

End Module
