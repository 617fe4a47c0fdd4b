' Stand-in for DAO 3.6 / Jet (COM, not on this machine): Database and QueryDef over one SQLite file.

Public Class Database
    Implements INamed
    Friend ReadOnly Connection As Conn
    Friend ReadOnly Workspace As Workspace
    Private ReadOnly _readOnly As Boolean
    Private _tableDefs As TableDefs
    Private _closed As Boolean
    Public ReadOnly Property Name As String Implements INamed.Name
    Public ReadOnly Property Recordsets As New Recordsets()

    Friend Sub New(ByVal ws As Workspace, ByVal name As String, ByVal c As Conn, ByVal [readOnly] As Boolean)
        Workspace = ws
        Me.Name = name
        Connection = c
        _readOnly = [readOnly]
    End Sub

    Public ReadOnly Property TableDefs As TableDefs
        Get
            If _tableDefs Is Nothing Then _tableDefs = New TableDefs(Me)
            Return _tableDefs
        End Get
    End Property

    Friend Sub SchemaChanged()
        _tableDefs = Nothing
    End Sub

    ''' <summary>A table name opens a table-type recordset (the default for a table), anything else
    ''' is Jet SQL run as a dynaset or a snapshot.</summary>
    Public Function OpenRecordset(ByVal Name As String, Optional ByVal Type As Object = Nothing, Optional ByVal Options As Object = Nothing, Optional ByVal LockEdit As Object = Nothing) As Recordset
        Dim isTable = TableDefs.IndexOf(Name) >= 0
        Dim t = CType(CInt(Arg(Type, If(isTable, RecordsetTypeEnum.dbOpenTable, RecordsetTypeEnum.dbOpenDynaset))), RecordsetTypeEnum)
        Dim ro = _readOnly OrElse (CInt(Arg(Options, 0)) And RecordsetOptionEnum.dbReadOnly) <> 0
        Dim rs As Recordset
        If t = RecordsetTypeEnum.dbOpenTable Then
            If Not isTable Then Throw Conn.Fault(3078, "The Microsoft Jet database engine cannot find the input table or query '" & Name & "'.")
            rs = New Recordset(Me, TableDefs(Name).Name, t, ro, Nothing, Nothing)
        Else
            rs = New Recordset(Me, Name, t, ro, If(isTable, "SELECT * FROM [" & Name & "]", Name), Nothing)
        End If
        Recordsets.Add(rs)
        Return rs
    End Function

    ''' <summary>Runs an action query. With dbFailOnError a failure undoes the statement and raises the
    ''' error; without it, rows that break a key or a required field are skipped silently, as Jet does.</summary>
    Public Sub Execute(ByVal Query As String, Optional ByVal Options As Object = Nothing)
        Dim failOnError = (CInt(Arg(Options, 0)) And RecordsetOptionEnum.dbFailOnError) <> 0
        Try
            ExecuteSql(Query, Nothing)
        Catch ex As Runtime.InteropServices.COMException When Not failOnError AndAlso ((ex.ErrorCode And &HFFFF) = 3022 OrElse (ex.ErrorCode And &HFFFF) = 3314)
        End Try
    End Sub

    Friend Function ExecuteSql(ByVal jet As String, ByVal args As Dictionary(Of String, Object)) As Integer
        If _readOnly Then Throw Conn.Fault(3027, "Cannot update. Database or object is read-only.")
        Dim sql = JetSql.Translate(jet)
        Dim n = Connection.RunChecked(sql, args)
        Dim target = JetSql.TargetTable(sql)
        Connection.Invalidate(target)
        If target Is Nothing Then SchemaChanged()
        Return n
    End Function

    Public Function CreateTableDef(Optional ByVal Name As Object = Nothing, Optional ByVal Attributes As Object = Nothing, Optional ByVal SourceTableName As Object = Nothing, Optional ByVal Connect As Object = Nothing) As TableDef
        Return New TableDef(Me, CStr(Arg(Name, "")), False) With {.Attributes = CInt(Arg(Attributes, 0)), .SourceTableName = CStr(Arg(SourceTableName, "")), .Connect = CStr(Arg(Connect, ""))}
    End Function

    Public Function CreateQueryDef(Optional ByVal Name As Object = Nothing, Optional ByVal SQLText As Object = Nothing) As QueryDef
        ' The Name argument is ignored and the QueryDef is never added to any collection, whereas
        ' DAO saves a QueryDef created with a name in the database's QueryDefs.
        Return New QueryDef(Me, CStr(Arg(SQLText, "")))
    End Function

    Public Sub Close()
        If _closed Then Return
        _closed = True
        For Each r As Recordset In New List(Of Recordset)(Recordsets.Items)
            r.Close()
        Next
        Workspace.Detach(Me)
        Connection.Release()
    End Sub
End Class

Public Class Recordsets
    Inherits DaoCollection(Of Recordset)
End Class

''' <summary>A Jet query with a PARAMETERS clause; the parameters are bound, never pasted into the SQL.</summary>
Public Class QueryDef
    Private ReadOnly _db As Database
    Friend ReadOnly SQL As String
    Public ReadOnly Property Parameters As New Parameters()

    Friend Sub New(ByVal db As Database, ByVal text As String)
        _db = db
        SQL = text
        For Each p In JetSql.ParameterNames(text)
            Parameters.Add(New Parameter(p))
        Next
    End Sub

    Private Function Args() As Dictionary(Of String, Object)
        Dim d As New Dictionary(Of String, Object)
        For Each p As Parameter In Parameters
            d("@" & p.Name) = p.Value
        Next
        Return d
    End Function

    ''' <summary>
    ''' Options is ignored here, so a duplicate key or a Null in a required field always raises,
    ''' even without dbFailOnError, where DAO would skip the row.
    ''' </summary>
    Public Sub Execute(Optional ByVal Options As Object = Nothing)
        _db.ExecuteSql(SQL, Args())
    End Sub

    Public Function OpenRecordset(Optional ByVal Type As Object = Nothing, Optional ByVal Options As Object = Nothing, Optional ByVal LockEdit As Object = Nothing) As Recordset
        Dim t = CType(CInt(Arg(Type, RecordsetTypeEnum.dbOpenDynaset)), RecordsetTypeEnum)
        ' Options is ignored here, so dbReadOnly has no effect and only a snapshot comes out
        ' read-only, unlike DAO, which honours dbReadOnly.
        Dim rs As New Recordset(_db, SQL, t, t = RecordsetTypeEnum.dbOpenSnapshot, SQL, Args())
        _db.Recordsets.Add(rs)
        Return rs
    End Function

    Public Sub Close()
    End Sub
End Class

Public Class Parameter
    Implements INamed
    Public ReadOnly Property Name As String Implements INamed.Name
    Public Property Value As Object = DBNull.Value
    Friend Sub New(ByVal name As String)
        Me.Name = name
    End Sub
End Class

Public Class Parameters
    Inherits DaoCollection(Of Parameter)
End Class
