' Stand-in for the DLinq library (not to be had): a table of the database as seen by a DataContext.
Imports System.ComponentModel

Namespace System.Data.DLinq

    ''' <summary>
    ''' The rows of one table, read from the database, ordered by key, each time it is enumerated.
    ''' Bound to a grid, it gives a list of the rows as they were when bound. Add and Remove wait for
    ''' SubmitChanges.
    ''' </summary>
    Public Class Table(Of T As Class)
        Implements IEnumerable(Of T), IListSource

        Private ReadOnly _context As DataContext

        Friend Sub New(ByVal context As DataContext)
            _context = context
        End Sub

        Public Sub Add(ByVal entity As T)
            _context.Insert(entity)
        End Sub

        Public Sub Remove(ByVal entity As T)
            _context.Delete(entity)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return _context.Query(MetaType.Of(GetType(T)), Nothing, Nothing).Cast(Of T).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Private Function GetList() As IList Implements IListSource.GetList
            Return New BindingList(Of T)(Me.ToList())
        End Function

        Private ReadOnly Property ContainsListCollection() As Boolean Implements IListSource.ContainsListCollection
            Get
                Return False
            End Get
        End Property
    End Class

End Namespace
