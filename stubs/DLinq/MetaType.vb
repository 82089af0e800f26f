' Stand-in for the DLinq library (not to be had): the mapping that the attributes of an entity class give.
Namespace System.Data.DLinq

    Friend Class MetaColumn
        Public Member As String
        Public Name As String
        Public Field As FieldInfo
        Public Id As Boolean
        Public AutoGen As Boolean
    End Class

    ''' <summary>A relation: Key is ThisKey of a parent reference, OtherKey of a set of children.</summary>
    Friend Class MetaAssociation
        Public Field As FieldInfo
        Public OtherType As Type
        Public IsSet As Boolean
        Public Key As String
    End Class

    Friend Class MetaType
        Public ReadOnly Type As Type
        Public ReadOnly Table As String
        Public ReadOnly Columns As New List(Of MetaColumn)
        Public ReadOnly Ids As List(Of MetaColumn)
        Public ReadOnly Associations As New List(Of MetaAssociation)

        Private Shared ReadOnly _all As New Dictionary(Of Type, MetaType)

        Public Shared Function [Of](ByVal t As Type) As MetaType
            SyncLock _all
                Dim meta As MetaType = Nothing
                If Not _all.TryGetValue(t, meta) Then
                    meta = New MetaType(t)
                    _all(t) = meta
                End If
                Return meta
            End SyncLock
        End Function

        Private Sub New(ByVal t As Type)
            Type = t
            Table = If(t.GetCustomAttribute(Of TableAttribute)()?.Name, t.Name)
            For Each p In t.GetProperties()
                Dim c = p.GetCustomAttribute(Of ColumnAttribute)()
                If c IsNot Nothing Then
                    Columns.Add(New MetaColumn With {.Member = p.Name, .Name = If(c.Name, p.Name),
                        .Field = Storage(t, c.Storage), .Id = c.Id, .AutoGen = c.AutoGen})
                End If
                Dim a = p.GetCustomAttribute(Of AssociationAttribute)()
                If a IsNot Nothing Then
                    Dim f = Storage(t, a.Storage)
                    Dim isSet = f.FieldType.GetGenericTypeDefinition() Is GetType(EntitySet(Of ))
                    Associations.Add(New MetaAssociation With {.Field = f, .IsSet = isSet,
                        .OtherType = f.FieldType.GetGenericArguments()(0), .Key = If(isSet, a.OtherKey, a.ThisKey)})
                End If
            Next
            Ids = Columns.Where(Function(c) c.Id).ToList()
        End Sub

        Private Shared Function Storage(ByVal t As Type, ByVal name As String) As FieldInfo
            Return t.GetField(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        End Function

        Public Function Column(ByVal member As String) As MetaColumn
            Return Columns.First(Function(c) c.Member = member)
        End Function

        Public Function Values(ByVal entity As Object) As Object()
            Return Columns.Select(Function(c) c.Field.GetValue(entity)).ToArray()
        End Function

        ''' <summary>The identity of a row: its key values, trailing blanks of fixed-width text left out.</summary>
        Public Function KeyOf(ByVal values As Object()) As String
            Return String.Join("|", Ids.Select(Function(c) KeyText(values(Columns.IndexOf(c)))))
        End Function

        Public Shared Function KeyText(ByVal value As Object) As String
            Return Convert.ToString(value).TrimEnd()
        End Function
    End Class

End Namespace
