' Stand-in for the DLinq library (not to be had): the children of an entity, bindable to a grid.
Namespace System.Data.DLinq

    ''' <summary>
    ''' The child rows of an entity. One that the DataContext read loads its children by OtherKey
    ''' when first used; Add and Remove call the entity's attach and detach callbacks and tell the
    ''' context, which saves them in SubmitChanges.
    ''' </summary>
    Public Class EntitySet(Of T As Class)
        Implements IList(Of T), IList, IEntitySet

        Private ReadOnly _items As New List(Of T)
        Private ReadOnly _onAdd As Action(Of T)
        Private ReadOnly _onRemove As Action(Of T)
        Private _loader As Func(Of IEnumerable)
        Private _context As DataContext

        Public Sub New(ByVal onAdd As Action(Of T), ByVal onRemove As Action(Of T))
            _onAdd = onAdd
            _onRemove = onRemove
        End Sub

        Private Sub Load()
            If _loader IsNot Nothing Then
                Dim loader = _loader
                _loader = Nothing
                _items.AddRange(loader().Cast(Of T))
            End If
        End Sub

        Public Sub Add(ByVal item As T) Implements ICollection(Of T).Add
            Load()
            If _items.Contains(item) Then Return
            _items.Add(item)
            If _context IsNot Nothing Then _context.ChildAdded(item)
            If _onAdd IsNot Nothing Then _onAdd(item)
        End Sub

        Public Function Remove(ByVal item As T) As Boolean Implements ICollection(Of T).Remove
            Load()
            If Not _items.Remove(item) Then Return False
            If _context IsNot Nothing Then _context.ChildRemoved(item)
            If _onRemove IsNot Nothing Then _onRemove(item)
            Return True
        End Function

        ''' <summary>Makes the set hold the given entities: those not among them are removed, the others added.</summary>
        Public Sub Assign(ByVal entities As IEnumerable(Of T))
            Dim wanted = If(entities Is Nothing, New List(Of T), entities.ToList())
            For Each entity In Me.ToList()
                If Not wanted.Contains(entity) Then Remove(entity)
            Next
            For Each entity In wanted
                Add(entity)
            Next
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection(Of T).Count, ICollection.Count
            Get
                Load()
                Return _items.Count
            End Get
        End Property

        Default Public Property Item(ByVal index As Integer) As T Implements IList(Of T).Item
            Get
                Load()
                Return _items(index)
            End Get
            Set(ByVal value As T)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Load()
            Return _items.ToList().GetEnumerator()
        End Function

        Public Function IndexOf(ByVal item As T) As Integer Implements IList(Of T).IndexOf
            Load()
            Return _items.IndexOf(item)
        End Function

        Public Function Contains(ByVal item As T) As Boolean Implements ICollection(Of T).Contains
            Return IndexOf(item) >= 0
        End Function

        Public Sub RemoveAt(ByVal index As Integer) Implements IList(Of T).RemoveAt, IList.RemoveAt
            Remove(Item(index))
        End Sub

        Public Sub Clear() Implements ICollection(Of T).Clear, IList.Clear
            Assign(Nothing)
        End Sub

        ' A grid adds a new row at the end of the list, wherever it asks for it.
        Private Sub Insert(ByVal index As Integer, ByVal item As T) Implements IList(Of T).Insert
            Add(item)
        End Sub

        Private Sub CopyTo(ByVal array() As T, ByVal arrayIndex As Integer) Implements ICollection(Of T).CopyTo
            Load()
            _items.CopyTo(array, arrayIndex)
        End Sub

        Private ReadOnly Property IsReadOnly() As Boolean Implements ICollection(Of T).IsReadOnly, IList.IsReadOnly
            Get
                Return False
            End Get
        End Property

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Private Function IList_Add(ByVal value As Object) As Integer Implements IList.Add
            Add(CType(value, T))
            Return IndexOf(CType(value, T))
        End Function

        Private Function IList_Contains(ByVal value As Object) As Boolean Implements IList.Contains
            Return Contains(TryCast(value, T))
        End Function

        Private Function IList_IndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
            Return IndexOf(TryCast(value, T))
        End Function

        Private Sub IList_Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
            Add(CType(value, T))
        End Sub

        Private Sub IList_Remove(ByVal value As Object) Implements IList.Remove
            Remove(CType(value, T))
        End Sub

        Private ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
            Get
                Return False
            End Get
        End Property

        Private Property IList_Item(ByVal index As Integer) As Object Implements IList.Item
            Get
                Return Item(index)
            End Get
            Set(ByVal value As Object)
                Item(index) = CType(value, T)
            End Set
        End Property

        Private Sub ICollection_CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            Load()
            CType(_items, ICollection).CopyTo(array, index)
        End Sub

        Private ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property

        Private ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        Private Sub Attach(ByVal context As DataContext, ByVal loader As Func(Of IEnumerable)) Implements IEntitySet.Attach
            _context = context
            If loader IsNot Nothing Then
                _items.Clear()
                _loader = loader
            End If
        End Sub

        Private ReadOnly Property Loaded() As IEnumerable Implements IEntitySet.Loaded
            Get
                Return If(_loader Is Nothing, _items.ToList(), New List(Of T))
            End Get
        End Property
    End Class

    ''' <summary>What the DataContext asks of an EntitySet, whatever its element type.</summary>
    Friend Interface IEntitySet
        ''' <summary>
        ''' Ties the set to the context. With a loader, the set is emptied and the loader fills it
        ''' again when it is next used; without one, it keeps what it holds.
        ''' </summary>
        Sub Attach(ByVal context As DataContext, ByVal loader As Func(Of IEnumerable))
        ''' <summary>The entities that the set holds now, without loading it.</summary>
        ReadOnly Property Loaded() As IEnumerable
    End Interface

End Namespace
