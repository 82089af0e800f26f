' Stand-in for the DLinq library (not to be had): a reference from a child to its parent row.
Namespace System.Data.DLinq

    ''' <summary>
    ''' Holds a parent entity. One that the DataContext read from the database loads the parent by
    ''' ThisKey when Entity is first read.
    ''' </summary>
    Public Structure EntityRef(Of T As Class)
        Implements IEntityRef

        Private _entity As T
        Private _loader As Func(Of Object)
        Private _loaded As Boolean

        Public Property Entity() As T
            Get
                If Not _loaded AndAlso _loader IsNot Nothing Then
                    _entity = CType(_loader(), T)
                    _loaded = True
                End If
                Return _entity
            End Get
            Set(ByVal value As T)
                _entity = value
                _loaded = True
            End Set
        End Property

        Private Function Reset(ByVal loader As Func(Of Object), ByVal keepEntity As Boolean) As Object Implements IEntityRef.Reset
            If Not (keepEntity AndAlso _loaded) Then
                _entity = Nothing
                _loaded = False
                _loader = loader
            End If
            Return Me
        End Function
    End Structure

    ''' <summary>What the DataContext asks of an EntityRef, whatever its entity type.</summary>
    Friend Interface IEntityRef
        ''' <summary>
        ''' The reference as it is to be stored again: one that loads its parent with the loader
        ''' when next read, or, with keepEntity, the parent already set where there is one.
        ''' </summary>
        Function Reset(ByVal loader As Func(Of Object), ByVal keepEntity As Boolean) As Object
    End Interface

End Namespace
