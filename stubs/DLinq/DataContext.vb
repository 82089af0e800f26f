' Stand-in for the DLinq library (not to be had): the DataContext, which reads and saves entities
' through Npgsql, with every value passed as a parameter.
Imports System.Data.Common
Imports Npgsql

Namespace System.Data.DLinq

    ''' <summary>
    ''' Fills each public Table field of the class that inherits it, and keeps one object per row.
    ''' Changes are noticed through the entities' ObjectChanging event and saved by SubmitChanges.
    ''' </summary>
    Public Class DataContext
        Private ReadOnly _connection As IDbConnection
        Private ReadOnly _rows As New Dictionary(Of Type, Dictionary(Of String, Object))
        Private ReadOnly _tracked As New HashSet(Of Object)
        Private ReadOnly _original As New Dictionary(Of Object, Object())
        Private ReadOnly _inserts As New List(Of Object)
        Private ReadOnly _deletes As New List(Of Object)
        Private ReadOnly _removed As New List(Of Object)

        Public Sub New()
            Me.New("")
        End Sub

        ''' <summary>
        ''' Data Source names the host, Initial Catalog the database, and Integrated Security logs
        ''' in as the user who runs the program.
        ''' </summary>
        Public Sub New(ByVal connection As String)
            Me.New(New NpgsqlConnection(ToNpgsql(connection)))
        End Sub

        Public Sub New(ByVal connection As IDbConnection)
            _connection = connection
            For Each f In Me.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public)
                If f.FieldType.IsGenericType AndAlso f.FieldType.GetGenericTypeDefinition() Is GetType(Table(Of )) Then
                    f.SetValue(Me, Activator.CreateInstance(f.FieldType, BindingFlags.Instance Or BindingFlags.NonPublic,
                                                            Nothing, New Object() {Me}, Nothing))
                End If
            Next
        End Sub

        Private Shared Function ToNpgsql(ByVal connection As String) As String
            Dim given As New DbConnectionStringBuilder() With {.ConnectionString = connection}
            ' Only Data Source, Initial Catalog and Integrated Security are carried over, and the
            ' host falls back to localhost; in this stub any other keys in the given string, such
            ' as a user ID or password, are dropped, whereas the library connects with the
            ' connection string as it is given.
            Dim result As New NpgsqlConnectionStringBuilder() With {.Host = "localhost"}
            Dim value As Object = Nothing
            If given.TryGetValue("Data Source", value) Then result.Host = CStr(value)
            If given.TryGetValue("Initial Catalog", value) Then result.Database = CStr(value)
            If given.TryGetValue("Integrated Security", value) AndAlso CBool(value) Then
                result.Username = Environment.UserName
            End If
            Return result.ConnectionString
        End Function

#Region "Reading"
        ''' <summary>The rows of a table, or those whose column key holds keyValue, ordered by key.</summary>
        Friend Function Query(ByVal meta As MetaType, ByVal key As MetaColumn, ByVal keyValue As Object) As List(Of Object)
            Dim sql = "SELECT " & String.Join(", ", meta.Columns.Select(Function(c) Quote(c.Name))) &
                      " FROM " & Quote(meta.Table)
            If key IsNot Nothing Then sql &= " WHERE " & Quote(key.Name) & " = @p0"
            sql &= " ORDER BY " & String.Join(", ", meta.Ids.Select(Function(c) Quote(c.Name)))
            Return Execute(
                Function()
                    Dim result As New List(Of Object)
                    Using cmd = Command(sql, If(key Is Nothing, {}, {keyValue}), Nothing), reader = cmd.ExecuteReader()
                        While reader.Read()
                            result.Add(Materialize(meta, reader))
                        End While
                    End Using
                    Return result
                End Function)
        End Function

        Private Function Materialize(ByVal meta As MetaType, ByVal record As IDataRecord) As Object
            Dim values = meta.Columns.Select(Function(c, i) FromDb(record(i), c.Field.FieldType)).ToArray()
            Dim entity As Object = Nothing
            If RowsOf(meta.Type).TryGetValue(meta.KeyOf(values), entity) Then Return entity
            entity = Activator.CreateInstance(meta.Type)
            For i = 0 To values.Length - 1
                meta.Columns(i).Field.SetValue(entity, values(i))
            Next
            Track(meta, entity, False)
            Return entity
        End Function

        Private Function RowsOf(ByVal t As Type) As Dictionary(Of String, Object)
            Dim rows As Dictionary(Of String, Object) = Nothing
            If Not _rows.TryGetValue(t, rows) Then
                rows = New Dictionary(Of String, Object)
                _rows(t) = rows
            End If
            Return rows
        End Function

        ''' <summary>
        ''' Takes an entity into the context: one object for its row, its changes noticed, its sets
        ''' and references loading from the database when first used.
        ''' </summary>
        Private Sub Track(ByVal meta As MetaType, ByVal entity As Object, ByVal isNew As Boolean)
            RowsOf(meta.Type)(meta.KeyOf(meta.Values(entity))) = entity
            _tracked.Add(entity)
            AddHandler DirectCast(entity, IChangeNotifier).ObjectChanging, AddressOf OnObjectChanging
            Wire(meta, entity, isNew)
        End Sub

        ''' <summary>
        ''' Gives the entity's sets their children by OtherKey and its references their parent by
        ''' ThisKey, read when first used; a new entity keeps the ones it was given.
        ''' </summary>
        Private Sub Wire(ByVal meta As MetaType, ByVal entity As Object, ByVal isNew As Boolean)
            For Each a In meta.Associations
                Dim other = MetaType.Of(a.OtherType)
                If a.IsSet Then
                    Dim key = other.Column(a.Key)
                    Dim id = meta.Ids(0)
                    DirectCast(a.Field.GetValue(entity), IEntitySet).Attach(Me,
                        If(isNew, Nothing, Function() Query(other, key, id.Field.GetValue(entity))))
                Else
                    Dim key = meta.Column(a.Key)
                    a.Field.SetValue(entity, DirectCast(a.Field.GetValue(entity), IEntityRef).Reset(
                        Function() Find(other, key.Field.GetValue(entity)), isNew))
                End If
            Next
        End Sub

        Private Function Find(ByVal meta As MetaType, ByVal keyValue As Object) As Object
            If keyValue Is Nothing Then Return Nothing
            Dim entity As Object = Nothing
            If RowsOf(meta.Type).TryGetValue(MetaType.KeyText(keyValue), entity) Then Return entity
            Return Query(meta, meta.Ids(0), keyValue).FirstOrDefault()
        End Function

        Private Sub OnObjectChanging(ByVal sender As Object, ByVal e As EventArgs)
            If Not _original.ContainsKey(sender) Then
                _original(sender) = MetaType.Of(sender.GetType()).Values(sender)
            End If
        End Sub
#End Region

#Region "Changes"
        Friend Sub Insert(ByVal entity As Object)
            If Not _inserts.Contains(entity) Then _inserts.Add(entity)
        End Sub

        Friend Sub Delete(ByVal entity As Object)
            If _inserts.Remove(entity) Then Return
            If _tracked.Contains(entity) AndAlso Not _deletes.Contains(entity) Then _deletes.Add(entity)
        End Sub

        ''' <summary>A child that leaves its parent's set is deleted, unless it joins a set again.</summary>
        Friend Sub ChildRemoved(ByVal entity As Object)
            If _tracked.Contains(entity) AndAlso Not _removed.Contains(entity) Then _removed.Add(entity)
        End Sub

        Friend Sub ChildAdded(ByVal entity As Object)
            _removed.Remove(entity)
        End Sub

        ''' <summary>
        ''' Saves in one transaction: new entities (those added to a Table, and the new ones that
        ''' sets hold) parents first, each identity key read back and handed to its children; the
        ''' columns changed since they were read; deleted rows, each once.
        ''' </summary>
        Public Sub SubmitChanges()
            Dim news As New List(Of Object)
            For Each entity In _inserts.Concat(_tracked.ToList())
                CollectNew(entity, news)
            Next
            Dim deletes = _deletes.Union(_removed).ToList()
            Dim updates = _original.Keys.Where(Function(e) _tracked.Contains(e) AndAlso Not deletes.Contains(e)).ToList()
            Execute(
                Function()
                    Using tx = _connection.BeginTransaction()
                        For Each entity In news
                            InsertRow(entity, news, tx)
                        Next
                        For Each entity In updates
                            UpdateRow(entity, tx)
                        Next
                        For Each entity In deletes
                            DeleteRow(entity, tx)
                        Next
                        tx.Commit()
                    End Using
                    Return True
                End Function)
            For Each entity In deletes
                Dim meta = MetaType.Of(entity.GetType())
                RowsOf(meta.Type).Remove(meta.KeyOf(KeyValues(entity)))
                _tracked.Remove(entity)
                RemoveHandler DirectCast(entity, IChangeNotifier).ObjectChanging, AddressOf OnObjectChanging
            Next
            For Each entity In updates
                Dim meta = MetaType.Of(entity.GetType())
                RowsOf(meta.Type).Remove(meta.KeyOf(_original(entity)))
                RowsOf(meta.Type)(meta.KeyOf(meta.Values(entity))) = entity
            Next
            For Each entity In news
                Track(MetaType.Of(entity.GetType()), entity, True)
            Next
            Forget()
        End Sub

        ''' <summary>Puts every changed entity back to the values it was read with and forgets pending inserts and deletes.</summary>
        Public Sub RejectChanges()
            For Each pair In _original
                Dim meta = MetaType.Of(pair.Key.GetType())
                For i = 0 To meta.Columns.Count - 1
                    meta.Columns(i).Field.SetValue(pair.Key, pair.Value(i))
                Next
                ' Its children and parents are read again, as they stand in the database.
                Wire(meta, pair.Key, False)
            Next
            Forget()
        End Sub

        Private Sub Forget()
            _original.Clear()
            _inserts.Clear()
            _deletes.Clear()
            _removed.Clear()
        End Sub

        Private Sub CollectNew(ByVal entity As Object, ByVal news As List(Of Object))
            If Not _tracked.Contains(entity) Then
                If news.Contains(entity) Then Return
                news.Add(entity)
            End If
            For Each a In MetaType.Of(entity.GetType()).Associations.Where(Function(x) x.IsSet)
                For Each child In DirectCast(a.Field.GetValue(entity), IEntitySet).Loaded
                    If Not _tracked.Contains(child) Then
                        HandKey(entity, a, child)
                        CollectNew(child, news)
                    End If
                Next
            Next
        End Sub

        ''' <summary>Gives a new child the key of the parent whose set holds it.</summary>
        Private Shared Sub HandKey(ByVal parent As Object, ByVal a As MetaAssociation, ByVal child As Object)
            Dim key = MetaType.Of(a.OtherType).Column(a.Key)
            key.Field.SetValue(child, FromDb(MetaType.Of(parent.GetType()).Ids(0).Field.GetValue(parent), key.Field.FieldType))
        End Sub

        Private Sub InsertRow(ByVal entity As Object, ByVal news As List(Of Object), ByVal tx As IDbTransaction)
            Dim meta = MetaType.Of(entity.GetType())
            Dim given = meta.Columns.Where(Function(c) Not c.AutoGen).ToList()
            Dim generated = meta.Columns.Where(Function(c) c.AutoGen).ToList()
            Dim sql = "INSERT INTO " & Quote(meta.Table) & " (" & String.Join(", ", given.Select(Function(c) Quote(c.Name))) &
                      ") VALUES (" & String.Join(", ", given.Select(Function(c, i) "@p" & i)) & ")"
            If generated.Count > 0 Then sql &= " RETURNING " & String.Join(", ", generated.Select(Function(c) Quote(c.Name)))
            Using cmd = Command(sql, given.Select(Function(c) c.Field.GetValue(entity)).ToArray(), tx), reader = cmd.ExecuteReader()
                reader.Read()
                For i = 0 To generated.Count - 1
                    generated(i).Field.SetValue(entity, FromDb(reader(i), generated(i).Field.FieldType))
                Next
            End Using
            For Each a In meta.Associations.Where(Function(x) x.IsSet)
                For Each child In DirectCast(a.Field.GetValue(entity), IEntitySet).Loaded
                    If news.Contains(child) Then HandKey(entity, a, child)
                Next
            Next
        End Sub

        Private Sub UpdateRow(ByVal entity As Object, ByVal tx As IDbTransaction)
            Dim meta = MetaType.Of(entity.GetType())
            Dim before = _original(entity)
            Dim now = meta.Values(entity)
            Dim changed = Enumerable.Range(0, now.Length).Where(Function(i) Not Object.Equals(before(i), now(i))).ToList()
            If changed.Count = 0 Then Return
            Dim values = changed.Select(Function(i) now(i)).ToList()
            ' The UPDATE here, like the DELETE in DeleteRow, matches the row on its key columns
            ' alone, and the affected row count is never checked. In this stub, a row that someone
            ' else changed or removed after it was read is overwritten or silently missed. The
            ' library instead compares the values it read and throws on such a conflict.
            Dim sql = "UPDATE " & Quote(meta.Table) & " SET " &
                      String.Join(", ", changed.Select(Function(i, n) Quote(meta.Columns(i).Name) & " = @p" & n)) &
                      WhereKey(meta, before, values)
            Using cmd = Command(sql, values.ToArray(), tx)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Private Sub DeleteRow(ByVal entity As Object, ByVal tx As IDbTransaction)
            Dim meta = MetaType.Of(entity.GetType())
            Dim values As New List(Of Object)
            Dim sql = "DELETE FROM " & Quote(meta.Table) & WhereKey(meta, KeyValues(entity), values)
            Using cmd = Command(sql, values.ToArray(), tx)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>The column values a row was read with, where it has changed since.</summary>
        Private Function KeyValues(ByVal entity As Object) As Object()
            Dim before As Object() = Nothing
            Return If(_original.TryGetValue(entity, before), before, MetaType.Of(entity.GetType()).Values(entity))
        End Function

        ''' <summary>A WHERE clause on the key; its values are added to the parameters.</summary>
        Private Shared Function WhereKey(ByVal meta As MetaType, ByVal row As Object(), ByVal values As List(Of Object)) As String
            Dim terms As New List(Of String)
            For Each c In meta.Ids
                terms.Add(Quote(c.Name) & " = @p" & values.Count)
                values.Add(row(meta.Columns.IndexOf(c)))
            Next
            Return " WHERE " & String.Join(" AND ", terms)
        End Function
#End Region

#Region "Commands"
        Private Function Execute(Of TResult)(ByVal work As Func(Of TResult)) As TResult
            Dim opened = _connection.State <> ConnectionState.Open
            If opened Then _connection.Open()
            Try
                Return work()
            Finally
                If opened Then _connection.Close()
            End Try
        End Function

        Private Function Command(ByVal sql As String, ByVal values As Object(), ByVal tx As IDbTransaction) As IDbCommand
            Dim cmd = _connection.CreateCommand()
            cmd.CommandText = sql
            cmd.Transaction = tx
            For i = 0 To values.Length - 1
                Dim p = cmd.CreateParameter()
                p.ParameterName = "p" & i
                p.Value = If(values(i), DBNull.Value)
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

        Private Shared Function Quote(ByVal name As String) As String
            Return """" & name & """"
        End Function

        Private Shared Function FromDb(ByVal value As Object, ByVal fieldType As Type) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
            Dim target = If(Nullable.GetUnderlyingType(fieldType), fieldType)
            Return If(target.IsInstanceOfType(value), value, Convert.ChangeType(value, target))
        End Function
#End Region
    End Class

End Namespace
