' Stand-in for DAO 3.6 / Jet (COM, not on this machine): Database and QueryDef over one SQLite file.
Imports Mono.Data.Sqlite

Public Class Database
    Friend ReadOnly Connection As Conn
    Friend ReadOnly Workspace As Workspace
    Private ReadOnly _readOnly As Boolean
    Private _tableDefs As TableDefs
    Private _closed As Boolean
    Public ReadOnly Property Name As String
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
        Dim t As RecordsetTypeEnum
        If Type Is Nothing OrElse TypeOf Type Is Reflection.Missing Then
            t = If(isTable, RecordsetTypeEnum.dbOpenTable, RecordsetTypeEnum.dbOpenDynaset)
        Else
            t = CType(CInt(Type), RecordsetTypeEnum)
        End If
        Dim ro = _readOnly OrElse (Options IsNot Nothing AndAlso Not TypeOf Options Is Reflection.Missing AndAlso (CInt(Options) And RecordsetOptionEnum.dbReadOnly) <> 0)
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
        Dim failOnError = Options IsNot Nothing AndAlso Not TypeOf Options Is Reflection.Missing AndAlso (CInt(Options) And RecordsetOptionEnum.dbFailOnError) <> 0
        Try
            ExecuteSql(Query, Nothing)
        Catch ex As Runtime.InteropServices.COMException When Not failOnError AndAlso ((ex.ErrorCode And &HFFFF) = 3022 OrElse (ex.ErrorCode And &HFFFF) = 3314)
        End Try
    End Sub

    Friend Function ExecuteSql(ByVal jet As String, ByVal args As Dictionary(Of String, Object)) As Integer
        If _readOnly Then Throw Conn.Fault(3027, "Cannot update. Database or object is read-only.")
        Dim sql = JetSql.Translate(jet)
        Dim n As Integer
        Try
            n = Connection.Run(sql, args)
        Catch ex As SqliteException
            Throw Conn.Fault(ex)
        End Try
        Dim target = JetSql.TargetTable(sql)
        Connection.Invalidate(target)
        If target Is Nothing Then SchemaChanged()
        Return n
    End Function

    Public Function CreateTableDef(Optional ByVal Name As Object = Nothing, Optional ByVal Attributes As Object = Nothing, Optional ByVal SourceTableName As Object = Nothing, Optional ByVal Connect As Object = Nothing) As TableDef
        Dim td As New TableDef(Me, If(Name Is Nothing OrElse TypeOf Name Is Reflection.Missing, "", CStr(Name)), False)
        If Attributes IsNot Nothing AndAlso Not TypeOf Attributes Is Reflection.Missing Then td.Attributes = CInt(Attributes)
        If SourceTableName IsNot Nothing AndAlso Not TypeOf SourceTableName Is Reflection.Missing Then td.SourceTableName = CStr(SourceTableName)
        If Connect IsNot Nothing AndAlso Not TypeOf Connect Is Reflection.Missing Then td.Connect = CStr(Connect)
        Return td
    End Function

    Public Function CreateQueryDef(Optional ByVal Name As Object = Nothing, Optional ByVal SQLText As Object = Nothing) As QueryDef
        Return New QueryDef(Me, If(SQLText Is Nothing OrElse TypeOf SQLText Is Reflection.Missing, "", CStr(SQLText)))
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
    Protected Overrides Function KeyOf(ByVal item As Recordset) As String
        Return item.Name
    End Function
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

    Public Sub Execute(Optional ByVal Options As Object = Nothing)
        _db.ExecuteSql(SQL, Args())
    End Sub

    Public Function OpenRecordset(Optional ByVal Type As Object = Nothing, Optional ByVal Options As Object = Nothing, Optional ByVal LockEdit As Object = Nothing) As Recordset
        Dim t = RecordsetTypeEnum.dbOpenDynaset
        If Type IsNot Nothing AndAlso Not TypeOf Type Is Reflection.Missing Then t = CType(CInt(Type), RecordsetTypeEnum)
        Dim rs As New Recordset(_db, SQL, t, t = RecordsetTypeEnum.dbOpenSnapshot, SQL, Args())
        _db.Recordsets.Add(rs)
        Return rs
    End Function

    Public Sub Close()
    End Sub
End Class

Public Class Parameter
    Public ReadOnly Property Name As String
    Public Property Value As Object = DBNull.Value
    Friend Sub New(ByVal name As String)
        Me.Name = name
    End Sub
End Class

Public Class Parameters
    Inherits DaoCollection(Of Parameter)
    Protected Overrides Function KeyOf(ByVal item As Parameter) As String
        Return item.Name
    End Function
End Class
