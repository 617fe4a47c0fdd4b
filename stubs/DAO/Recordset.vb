' Stand-in for DAO 3.6 / Jet (COM, not on this machine): Recordset over SQLite.
' A table-type recordset works on the rows of its table, which every table-type recordset (and clone)
' of that table in the file shares, ordered by its own current Index, with Seek. A dynaset or snapshot
' holds the rows of its query; a dynaset of a one-table query writes its changes back by rowid.
Imports Mono.Data.Sqlite

Friend Class ColumnInfo
    Friend Name As String
    Friend Type As DataTypeEnum
    Friend Size As Integer
    Friend Table As String
    Friend AutoIncrement As Boolean
End Class

Friend Class Row
    Friend Id As Long
    Friend Values As Object()
    Friend Deleted As Boolean
End Class

''' <summary>The rows behind one or more recordsets; Version changes whenever rows are added, removed or
''' edited, and Stale is set when SQL changed the table behind the store's back.</summary>
Friend Class RowStore
    Friend Columns As New List(Of ColumnInfo)
    Friend Rows As New List(Of Row)
    Friend Table As String
    Friend Version As Integer
    Friend Stale As Boolean
    Private ReadOnly _sql As String
    Private ReadOnly _args As Dictionary(Of String, Object)
    Private ReadOnly _conn As Conn

    Friend Sub New(ByVal c As Conn, ByVal sql As String, ByVal args As Dictionary(Of String, Object), ByVal table As String)
        _conn = c
        _sql = sql
        _args = args
        Me.Table = table
        Load()
    End Sub

    Friend Sub Load()
        Dim byId As New Dictionary(Of Long, Row)
        For Each r In Rows
            byId(r.Id) = r
        Next
        Dim fresh As New List(Of Row)
        Try
            Using cmd = _conn.Command(_sql, _args)
                Using rd = cmd.ExecuteReader()
                    Dim first = Columns.Count = 0
                    Dim offset = If(Table Is Nothing, 0, 1)
                    If first Then
                        Dim autoCol = If(Table Is Nothing, Nothing, AutoColumn())
                        For i = offset To rd.FieldCount - 1
                            Dim size As Integer
                            Dim declared = rd.GetDataTypeName(i)
                            Dim ci As New ColumnInfo With {.Name = rd.GetName(i), .Table = Table}
                            ci.Type = If(String.IsNullOrEmpty(declared), DataTypeEnum.dbText, Values.TypeOfName(declared, size))
                            ci.Size = size
                            ci.AutoIncrement = autoCol IsNot Nothing AndAlso String.Equals(ci.Name, autoCol, StringComparison.OrdinalIgnoreCase)
                            Columns.Add(ci)
                        Next
                    End If
                    Dim untyped = Columns.FindAll(Function(x) x.Type = DataTypeEnum.dbText AndAlso x.Size = 0)
                    While rd.Read()
                        Dim id = If(Table Is Nothing, fresh.Count, Convert.ToInt64(rd.GetValue(0)))
                        Dim vals(Columns.Count - 1) As Object
                        For i = 0 To Columns.Count - 1
                            Dim raw As Object
                            Try
                                raw = rd.GetValue(i + offset)
                            Catch ex As FormatException
                                raw = rd.GetString(i + offset)
                            End Try
                            If first AndAlso fresh.Count = 0 AndAlso untyped.Contains(Columns(i)) AndAlso Not IsDBNull(raw) Then Columns(i).Type = Values.TypeOfValue(raw)
                            vals(i) = Values.FromDb(raw, Columns(i).Type)
                        Next
                        Dim row As Row = Nothing
                        If byId.TryGetValue(id, row) Then
                            row.Values = vals
                            byId.Remove(id)
                        Else
                            row = New Row With {.Id = id, .Values = vals}
                        End If
                        fresh.Add(row)
                    End While
                    If first Then Qualify(rd)
                End Using
            End Using
        Catch ex As SqliteException
            Throw Conn.Fault(ex)
        End Try
        For Each gone In byId.Values
            gone.Deleted = True
        Next
        Rows = fresh
        Stale = False
        Version += 1
    End Sub

    ''' <summary>Jet names a column "table.field" when two tables of a join give the same name.</summary>
    Private Sub Qualify(ByVal rd As SqliteDataReader)
        Dim dup = Columns.FindAll(Function(c) Columns.FindAll(Function(o) String.Equals(o.Name, c.Name, StringComparison.OrdinalIgnoreCase)).Count > 1)
        If dup.Count = 0 Then Return
        Try
            Dim schema = rd.GetSchemaTable()
            For Each c In dup
                Dim t = Convert.ToString(schema.Rows(Columns.IndexOf(c) + If(Table Is Nothing, 0, 1))("BaseTableName"))
                If t <> "" Then c.Name = t & "." & c.Name
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Function AutoColumn() As String
        For Each r In _conn.Records("PRAGMA table_info(" & JetSql.Quote(Table) & ")")
            If Convert.ToInt64(r("pk")) = 1 AndAlso Convert.ToString(r("type")).ToUpperInvariant() = "INTEGER" Then Return CStr(r("name"))
        Next
        Return Nothing
    End Function

    Friend Function Reread(ByVal id As Long) As Row
        Dim cols As New List(Of String)
        For Each c In Columns
            cols.Add(JetSql.Quote(c.Name))
        Next
        Using cmd = _conn.Command("SELECT " & String.Join(", ", cols) & " FROM " & JetSql.Quote(Table) & " WHERE rowid = @id", New Dictionary(Of String, Object) From {{"@id", id}})
            Using rd = cmd.ExecuteReader()
                rd.Read()
                Dim vals(Columns.Count - 1) As Object
                For i = 0 To Columns.Count - 1
                    vals(i) = Values.FromDb(rd.GetValue(i), Columns(i).Type)
                Next
                Return New Row With {.Id = id, .Values = vals}
            End Using
        End Using
    End Function
End Class

Public Class Recordset
    Implements INamed
    Private ReadOnly _db As Database
    Private _store As RowStore
    Private ReadOnly _shared As Boolean
    Private ReadOnly _readOnly As Boolean
    Private _view As New List(Of Row)
    Private _viewVersion As Integer = -1
    Private _pos As Integer
    Private _current As Row
    Private _index As String = ""
    Private _keys As Integer() = {}
    Private _mode As Integer ' 0 none, 1 Edit, 2 AddNew
    Private _buffer As Object()
    Private _dirty As Boolean()
    Private _fields As Fields
    Private _closed As Boolean
    Public ReadOnly Property Name As String Implements INamed.Name
    Public ReadOnly Property Type As RecordsetTypeEnum
    Public ReadOnly Property NoMatch As Boolean
    ''' <summary>
    ''' LockEdits is only stored. In DAO it chooses pessimistic or optimistic locking of the edited
    ''' record, while Edit here takes no lock.
    ''' </summary>
    Public Property LockEdits As Boolean = True
    ''' <summary>
    ''' Sort is only stored and nothing here reads it. In DAO it orders the recordset that
    ''' OpenRecordset later makes from this one.
    ''' </summary>
    Public Property Sort As String = ""

    Friend Sub New(ByVal db As Database, ByVal name As String, ByVal type As RecordsetTypeEnum, ByVal [readOnly] As Boolean, ByVal sql As String, ByVal args As Dictionary(Of String, Object))
        _db = db
        Me.Name = name
        Me.Type = type
        _readOnly = [readOnly] OrElse type = RecordsetTypeEnum.dbOpenSnapshot
        Dim c = db.Connection
        If type = RecordsetTypeEnum.dbOpenTable Then
            _shared = True
            If Not c.Stores.TryGetValue(name, _store) Then
                _store = New RowStore(c, "SELECT rowid, * FROM " & JetSql.Quote(name), Nothing, name)
                c.Stores(name) = _store
            End If
        Else
            Dim q = JetSql.Translate(sql)
            ' Only a plain one-table SELECT gets a table to write back to. A dynaset over a join
            ' or DISTINCT is read-only here, though DAO can update many join dynasets.
            Dim table = JetSql.SingleTable(q)
            If table IsNot Nothing Then q = q.Insert(q.IndexOf("SELECT", StringComparison.OrdinalIgnoreCase) + 6, " " & JetSql.Quote(table) & ".rowid AS __daorowid, ")
            _store = New RowStore(c, q, args, table)
        End If
        MoveTo(0)
    End Sub

    Private Sub New(ByVal source As Recordset)
        _db = source._db
        _store = source._store
        _shared = source._shared
        _readOnly = source._readOnly
        Name = source.Name
        Type = source.Type
        ' The clone starts on the first record, whereas a DAO clone has no current record until a
        ' Bookmark is set or it is moved.
        MoveTo(0)
    End Sub

    ''' <summary>Brings the view up to date with the store, staying on the current record.</summary>
    Private Sub Sync()
        If _closed Then Throw Conn.Fault(3420, "Object invalid or no longer set.")
        If _store.Stale Then _store.Load()
        If _viewVersion = _store.Version Then Return
        _view = New List(Of Row)(_store.Rows)
        If _keys.Length > 0 Then
            Dim order = New Dictionary(Of Row, Integer)
            For i = 0 To _view.Count - 1
                order(_view(i)) = i
            Next
            _view.Sort(Function(a, b)
                           Dim r = CompareKeys(a, Array.ConvertAll(_keys, Function(c) b.Values(c)), _keys.Length)
                           Return If(r <> 0, r, order(a).CompareTo(order(b)))
                       End Function)
        End If
        _viewVersion = _store.Version
        If _current IsNot Nothing AndAlso Not _current.Deleted Then
            Dim i = _view.IndexOf(_current)
            If i >= 0 Then _pos = i
        End If
        If _pos > _view.Count Then _pos = _view.Count
    End Sub

    Private Function CompareKeys(ByVal row As Row, ByVal keys As Object(), ByVal n As Integer) As Integer
        For k = 0 To n - 1
            Dim r = Values.Compare(row.Values(_keys(k)), keys(k))
            If r <> 0 Then Return r
        Next
        Return 0
    End Function

    Private Sub MoveTo(ByVal pos As Integer)
        Sync()
        _mode = 0
        _pos = Math.Max(-1, Math.Min(pos, _view.Count))
        _current = If(_pos >= 0 AndAlso _pos < _view.Count, _view(_pos), Nothing)
    End Sub

    Private Function CurrentRow() As Row
        Sync()
        If _current Is Nothing Then Throw NoCurrentRecord()
        If _current.Deleted Then Throw Conn.Fault(3167, "Record is deleted.")
        Return _current
    End Function

    Public ReadOnly Property EOF As Boolean
        Get
            Sync()
            Return _pos >= _view.Count
        End Get
    End Property

    Public ReadOnly Property BOF As Boolean
        Get
            Sync()
            Return _pos < 0 OrElse _view.Count = 0
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Sync()
            ' The full count is known at once here. In DAO, a dynaset or snapshot reports only the
            ' records visited so far until MoveLast.
            Return _view.Count
        End Get
    End Property

    Private Shared Function NoCurrentRecord() As Exception
        Return Conn.Fault(3021, "No current record.")
    End Function

    Public Sub MoveFirst()
        If RecordCount = 0 Then Throw NoCurrentRecord()
        MoveTo(0)
    End Sub

    ''' <summary>
    ''' Options is ignored; in DAO it can ask for an asynchronous move.
    ''' </summary>
    Public Sub MoveLast(Optional ByVal Options As Integer = 0)
        If RecordCount = 0 Then Throw NoCurrentRecord()
        MoveTo(_view.Count - 1)
    End Sub

    ''' <summary>After Delete the next record is already at the deleted one's place.</summary>
    Public Sub MoveNext()
        Sync()
        If _current IsNot Nothing AndAlso _current.Deleted Then
            MoveTo(_pos)
        ElseIf _pos >= _view.Count Then
            Throw NoCurrentRecord()
        Else
            MoveTo(_pos + 1)
        End If
    End Sub

    Public Sub MovePrevious()
        Sync()
        ' On an empty recordset _pos is 0, so this moves to -1 without the error DAO raises
        ' whenever BOF is already True.
        If _pos < 0 Then Throw NoCurrentRecord()
        MoveTo(_pos - 1)
    End Sub

    Public Sub Move(ByVal Rows As Integer, Optional ByVal StartBookmark As Object = Nothing)
        Sync()
        If _current Is Nothing AndAlso Rows <> 0 Then Throw NoCurrentRecord()
        ' StartBookmark is ignored, so the move always counts from the current record; DAO counts
        ' from that bookmark when one is given.
        MoveTo(_pos + Rows)
    End Sub

    ''' <summary>The index by name (fields joined by "-" in this program); the first record becomes current.</summary>
    Public Property Index As String
        Get
            Return _index
        End Get
        Set(ByVal value As String)
            CheckTable()
            Dim idx = _db.TableDefs(_store.Table).Indexes
            Dim n = idx.IndexOf(value)
            If n < 0 Then Throw Conn.Fault(3800, "'" & value & "' is not an index in this table.")
            Dim keys As New List(Of Integer)
            For Each f As Field In idx(n).Fields
                keys.Add(_store.Columns.FindIndex(Function(c) String.Equals(c.Name, f.Name, StringComparison.OrdinalIgnoreCase)))
            Next
            _index = idx(n).Name
            _keys = keys.ToArray()
            _viewVersion = -1
            MoveTo(0)
        End Set
    End Property

    ''' <summary>Finds, by the current Index, the first record equal to (=), after (&gt;, &gt;=) or the last
    ''' before (&lt;, &lt;=) the keys; a shorter key compares the first index fields only.</summary>
    Public Sub Seek(ByVal Comparison As String, ByVal ParamArray Keys As Object())
        CheckTable()
        If _keys.Length = 0 Then Throw Conn.Fault(3019, "Operation invalid without a current index.")
        Sync()
        Dim n = Math.Min(Keys.Length, _keys.Length)
        Dim k(n - 1) As Object
        For i = 0 To n - 1
            Dim v = Keys(i)
            If TypeOf v Is Field Then v = DirectCast(v, Field).Value
            k(i) = If(IsDBNull(v) OrElse v Is Nothing, DBNull.Value, Values.FromDb(Values.ToDb(v), _store.Columns(_keys(i)).Type))
        Next
        Dim found = -1
        Select Case Comparison.Trim()
            Case "="
                found = _view.FindIndex(Function(r) CompareKeys(r, k, n) = 0)
            Case ">="
                found = _view.FindIndex(Function(r) CompareKeys(r, k, n) >= 0)
            Case ">"
                found = _view.FindIndex(Function(r) CompareKeys(r, k, n) > 0)
            Case "<="
                found = _view.FindLastIndex(Function(r) CompareKeys(r, k, n) <= 0)
            Case "<"
                found = _view.FindLastIndex(Function(r) CompareKeys(r, k, n) < 0)
            Case Else
                Throw Conn.Fault(3001, "Invalid argument.")
        End Select
        _NoMatch = found < 0
        MoveTo(If(found < 0, _view.Count, found))
    End Sub

    Public ReadOnly Property Fields As Fields
        Get
            If _fields Is Nothing Then
                _fields = New Fields(Nothing, Me)
                For i = 0 To _store.Columns.Count - 1
                    _fields.Add(New Field(Me, i, _store.Columns(i)))
                Next
            End If
            Return _fields
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            Return Fields(Index)
        End Get
    End Property

    ''' <summary>The custom properties of the table (sep_demo...); none for a query.</summary>
    Public ReadOnly Property Properties As Properties
        Get
            If _store.Table IsNot Nothing AndAlso _db.TableDefs.IndexOf(_store.Table) >= 0 Then Return _db.TableDefs(_store.Table).Properties
            Return New Properties(Nothing)
        End Get
    End Property

    Friend Function GetValue(ByVal column As Integer) As Object
        If _mode <> 0 Then Return _buffer(column)
        Return CurrentRow().Values(column)
    End Function

    Friend Sub SetValue(ByVal column As Integer, ByVal v As Object)
        If _mode = 0 Then Throw Conn.Fault(3020, "Update or CancelUpdate without AddNew or Edit.")
        Dim c = _store.Columns(column)
        If c.AutoIncrement AndAlso _mode = 1 Then Throw Conn.Fault(3164, "Field cannot be updated.")
        _buffer(column) = Values.FromDb(Values.ToDb(v), c.Type)
        _dirty(column) = True
    End Sub

    Private Sub CheckTable()
        If Type <> RecordsetTypeEnum.dbOpenTable Then Throw Conn.Fault(3251, "Operation is not supported for this type of object.")
    End Sub

    Private Sub CheckUpdatable()
        If _readOnly OrElse _store.Table Is Nothing Then Throw Conn.Fault(3027, "Cannot update. Database or object is read-only.")
    End Sub

    Public Sub Edit()
        CheckUpdatable()
        _buffer = CType(CurrentRow().Values.Clone(), Object())
        _dirty = New Boolean(_buffer.Length - 1) {}
        _mode = 1
    End Sub

    ''' <summary>A new record with its defaults; an AutoNumber already holds its next value, as in Jet.</summary>
    Public Sub AddNew()
        CheckUpdatable()
        Sync()
        _buffer = New Object(_store.Columns.Count - 1) {}
        _dirty = New Boolean(_buffer.Length - 1) {}
        Dim td = _db.TableDefs(_store.Table)
        For i = 0 To _buffer.Length - 1
            Dim c = _store.Columns(i)
            _buffer(i) = DBNull.Value
            If c.AutoIncrement Then
                Dim seq = _db.Connection.Scalar("SELECT max(ifnull((SELECT seq FROM sqlite_sequence WHERE name = @t), 0), ifnull((SELECT max(rowid) FROM " & JetSql.Quote(_store.Table) & "), 0)) + 1", New Dictionary(Of String, Object) From {{"@t", _store.Table}})
                _buffer(i) = CInt(seq)
                _dirty(i) = True
            ElseIf td.Fields.IndexOf(c.Name) >= 0 AndAlso CStr(td.Fields(c.Name).DefaultValue) <> "" Then
                _buffer(i) = Values.FromDb(_db.Connection.Scalar("SELECT " & td.Fields(c.Name).DefaultValue), c.Type)
            End If
        Next
        _mode = 2
    End Sub

    Public Sub CancelUpdate()
        _mode = 0
    End Sub

    ''' <summary>Writes the Edit or AddNew buffer; after AddNew the record that was current stays current.</summary>
    Public Sub Update(Optional ByVal UpdateType As Integer = 1, Optional ByVal Force As Boolean = False)
        If _mode = 0 Then Throw Conn.Fault(3020, "Update or CancelUpdate without AddNew or Edit.")
        Dim cols As New List(Of String), args As New Dictionary(Of String, Object)
        For i = 0 To _buffer.Length - 1
            If Not _dirty(i) Then Continue For
            cols.Add(JetSql.Quote(_store.Columns(i).Name))
            args("@p" & i) = _buffer(i)
        Next
        Dim c = _db.Connection
        Try
            If _mode = 1 Then
                If cols.Count > 0 Then
                    Dim sets As New List(Of String)
                    For Each k In args.Keys
                        sets.Add(cols(sets.Count) & " = " & k)
                    Next
                    args("@rowid") = _current.Id
                    c.Run("UPDATE " & JetSql.Quote(_store.Table) & " SET " & String.Join(", ", sets) & " WHERE rowid = @rowid", args)
                    _current.Values = _buffer
                End If
            Else
                If cols.Count = 0 Then
                    c.Run("INSERT INTO " & JetSql.Quote(_store.Table) & " DEFAULT VALUES")
                Else
                    c.Run("INSERT INTO " & JetSql.Quote(_store.Table) & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", args.Keys) & ")", args)
                End If
                Dim id = Convert.ToInt64(c.Scalar("SELECT last_insert_rowid()"))
                _store.Rows.Add(_store.Reread(id))
            End If
        Catch ex As SqliteException
            Throw Conn.Fault(ex)
        End Try
        _mode = 0
        Changed()
    End Sub

    ''' <summary>The other cursors on the rows see the change; a query's rows leave the table's shared rows stale.</summary>
    Private Sub Changed()
        _store.Version += 1
        If Not _shared Then _db.Connection.Invalidate(_store.Table)
    End Sub

    Public Sub Delete()
        CheckUpdatable()
        Dim row = CurrentRow()
        _db.Connection.RunChecked("DELETE FROM " & JetSql.Quote(_store.Table) & " WHERE rowid = @id", New Dictionary(Of String, Object) From {{"@id", row.Id}})
        row.Deleted = True
        _store.Rows.Remove(row)
        Changed()
    End Sub

    ''' <summary>A second cursor on the same rows, in physical order until its Index is set.</summary>
    Public Function Clone() As Recordset
        Sync()
        Dim r As New Recordset(Me)
        _db.Recordsets.Add(r)
        Return r
    End Function

    Public Sub Close()
        If _closed Then Return
        _closed = True
        _db.Recordsets.Remove(Me)
    End Sub
End Class
