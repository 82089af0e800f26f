' Stand-in for the DLinq library (not to be had): the mapping attributes and the change
' notification that the program's entity classes use.
Namespace System.Data.DLinq

    ''' <summary>Maps an entity class to a database table.</summary>
    <AttributeUsage(AttributeTargets.Class)> _
    Public Class TableAttribute
        Inherits Attribute
        Public Property Name As String
    End Class

    ''' <summary>Maps a property to a column; the value lives in the field that Storage names.</summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Public Class ColumnAttribute
        Inherits Attribute
        Public Property Name As String
        Public Property Storage As String
        Public Property DbType As String
        Public Property Id As Boolean
        Public Property AutoGen As Boolean
    End Class

    ''' <summary>
    ''' Maps a property to a relation: ThisKey for a parent (EntityRef), OtherKey for children
    ''' (EntitySet); the relation object lives in the field that Storage names.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Public Class AssociationAttribute
        Inherits Attribute
        Public Property Name As String
        Public Property Storage As String
        Public Property ThisKey As String
        Public Property OtherKey As String
    End Class

    Public Delegate Sub ObjectChangingEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>An entity raises ObjectChanging before it changes, so the context can keep its old values.</summary>
    Public Interface IChangeNotifier
        Event ObjectChanging As ObjectChangingEventHandler
    End Interface

End Namespace
