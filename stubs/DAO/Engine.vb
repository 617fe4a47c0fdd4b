' Stand-in for DAO 3.6 / Jet (COM, not on this machine): DBEngine, Workspace and the shared SQLite connections.
' A ".mdb" path opens an SQLite file through Mono.Data.Sqlite; the errors carry DAO's numbers (Err.Number).
Imports System.IO
Imports Mono.Data.Sqlite

Public Class DBEngine
    Private ReadOnly _workspaces As New Workspaces()
    Public Property DefaultUser As String = "admin"
    Public Property DefaultPassword As String = ""
    Public Property SystemDB As String = ""

    Public ReadOnly Property Workspaces As Workspaces
        Get
            If _workspaces.Count = 0 Then _workspaces.Add(New Workspace("#Default Workspace#"))
            Return _workspaces
        End Get
    End Property

    Public Function CreateWorkspace(ByVal Name As String, ByVal UserName As String, ByVal Password As String, Optional ByVal UseType As Object = Nothing) As Workspace
        Dim w As New Workspace(Name)
        Workspaces.Add(w)
        Return w
    End Function

    Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As Database
        Return Workspaces(0).OpenDatabase(Name, Options, [ReadOnly], Connect)
    End Function

    Public Function CreateDatabase(ByVal Name As String, ByVal Locale As String, Optional ByVal Options As Object = Nothing) As Database
        Return Workspaces(0).CreateDatabase(Name, Locale, Options)
    End Function

    Public Sub BeginTrans()
        Workspaces(0).BeginTrans()
    End Sub

    Public Sub CommitTrans(Optional ByVal Options As Integer = 0)
        Workspaces(0).CommitTrans(Options)
    End Sub

    Public Sub Rollback()
        Workspaces(0).Rollback()
    End Sub

    ''' <summary>Jet flushes its caches and locks; SQLite writes through, so there is nothing to do.</summary>
    Public Sub Idle(Optional ByVal Action As Object = Nothing)
    End Sub

    ''' <summary>Copies SrcName, compacted, to DstName, which must not exist (error 3204). As with Jet, the
    ''' source must not be open (error 3356): the program renames the files afterwards.</summary>
    Public Sub CompactDatabase(ByVal SrcName As String, ByVal DstName As String, Optional ByVal DstLocale As Object = Nothing, Optional ByVal Options As Object = Nothing, Optional ByVal SrcLocale As Object = Nothing)
        Dim src = Conn.Existing(SrcName), dst = Conn.Resolve(DstName)
        If File.Exists(dst) Then Throw Conn.Fault(3204, "Database already exists.")
        If Conn.IsOpen(src) Then Throw Conn.Fault(3356, "You attempted to open a database that is already opened exclusively by another user.")
        Using c = Conn.OpenRaw(src)
            Using cmd = c.CreateCommand()
                cmd.CommandText = "VACUUM INTO @dst"
                cmd.Parameters.AddWithValue("@dst", dst)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Rebuilds the file in place (VACUUM); a file that is not a database raises 3049.</summary>
    Public Sub RepairDatabase(ByVal Name As String)
        Try
            Using c = Conn.OpenRaw(Conn.Existing(Name))
                Using cmd = c.CreateCommand()
                    cmd.CommandText = "VACUUM"
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As SqliteException
            Throw Conn.Fault(3049, "Cannot open database '" & Name & "'. " & ex.Message)
        End Try
    End Sub
End Class

''' <summary>The class the upgraded code creates (New DAO.DBEngineClass()).</summary>
Public Class DBEngineClass
    Inherits DBEngine
End Class

Public Class Workspace
    Implements INamed
    Private ReadOnly _databases As New Databases()
    Private _depth As Integer
    Public ReadOnly Property Name As String Implements INamed.Name

    Friend Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    Public ReadOnly Property Databases As Databases
        Get
            Return _databases
        End Get
    End Property

    Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As Database
        Return Attach(New Database(Me, Name, Conn.Acquire(Conn.Existing(Name)), CBool(Arg([ReadOnly], False))))
    End Function

    Public Function CreateDatabase(ByVal Name As String, ByVal Locale As String, Optional ByVal Options As Object = Nothing) As Database
        Dim path = Conn.Resolve(Name)
        If File.Exists(path) Then Throw Conn.Fault(3204, "Database already exists.")
        Return Attach(New Database(Me, Name, Conn.Acquire(path), False))
    End Function

    Private Function Attach(ByVal db As Database) As Database
        _databases.Add(db)
        For i = 1 To _depth
            db.Connection.Begin()
        Next
        Return db
    End Function

    Friend Sub Detach(ByVal db As Database)
        _databases.Remove(db)
    End Sub

    ''' <summary>A transaction spans every database open in the workspace; up to five may nest.</summary>
    Public Sub BeginTrans()
        _depth += 1
        For Each c In OpenConnections()
            c.Begin()
        Next
    End Sub

    Public Sub CommitTrans(Optional ByVal Options As Integer = 0)
        For Each c In EndTrans()
            c.Commit()
        Next
    End Sub

    Public Sub Rollback()
        For Each c In EndTrans()
            c.Rollback()
        Next
    End Sub

    ''' <summary>Leaves the innermost transaction: the connections that end it.</summary>
    Private Function EndTrans() As List(Of Conn)
        If _depth = 0 Then Throw Conn.Fault(3034, "You tried to commit or rollback a transaction without first beginning a transaction.")
        _depth -= 1
        Return OpenConnections()
    End Function

    Private Function OpenConnections() As List(Of Conn)
        Dim l As New List(Of Conn)
        For Each d As Database In _databases
            If Not l.Contains(d.Connection) Then l.Add(d.Connection)
        Next
        Return l
    End Function
End Class

Public Class Workspaces
    Inherits DaoCollection(Of Workspace)
End Class

Public Class Databases
    Inherits DaoCollection(Of Database)
End Class

''' <summary>What a DAO collection finds its items by.</summary>
Friend Interface INamed
    ReadOnly Property Name As String
End Interface

''' <summary>Collections indexed by position or by name, as DAO's are; a missing item raises 3265.</summary>
Public MustInherit Class DaoCollection(Of T)
    Implements IEnumerable
    Friend ReadOnly Items As New List(Of T)

    Default Public ReadOnly Property Item(ByVal Index As Object) As T
        Get
            Dim i = Find(Index)
            If i < 0 Then Throw Missing()
            Return Items(i)
        End Get
    End Property

    Protected Overridable Function Find(ByVal Index As Object) As Integer
        Return IndexOf(Index)
    End Function

    Protected Overridable Function Missing() As Exception
        Return Conn.Fault(3265, "Item not found in this collection.")
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Friend Function IndexOf(ByVal Index As Object) As Integer
        If TypeOf Index Is String Then
            For i = 0 To Items.Count - 1
                If String.Equals(DirectCast(Items(i), INamed).Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End If
        Dim n = CInt(Index)
        Return If(n >= 0 AndAlso n < Items.Count, n, -1)
    End Function

    ''' <summary>The position of a named item that must be there (3265 otherwise).</summary>
    Friend Function Existing(ByVal Name As String) As Integer
        Dim i = IndexOf(Name)
        If i < 0 Then Throw MyClass.Missing()
        Return i
    End Function

    Friend Sub Add(ByVal item As T)
        Items.Add(item)
    End Sub

    Friend Sub Remove(ByVal item As T)
        Items.Remove(item)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.GetEnumerator()
    End Function
End Class

''' <summary>One SQLite connection per file, shared by every Database opened on it, so that the
''' recordsets of one table see each other's changes and transactions do not lock each other out.</summary>
Friend Class Conn
    Private Shared ReadOnly Open As New Dictionary(Of String, Conn)(StringComparer.Ordinal)
    Friend ReadOnly Path As String
    Friend ReadOnly Connection As SqliteConnection
    Private _users As Integer
    Private _savepoints As Integer
    ''' <summary>Rows of the tables opened as table-type recordsets, shared by them (see Recordset).</summary>
    Friend ReadOnly Stores As New Dictionary(Of String, RowStore)(StringComparer.OrdinalIgnoreCase)

    Private Sub New(ByVal path As String)
        Me.Path = path
        Connection = OpenRaw(path)
    End Sub

    Friend Shared Function OpenRaw(ByVal path As String) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & path & ";Version=3;")
        c.Open()
        Using cmd = c.CreateCommand()
            cmd.CommandText = "PRAGMA busy_timeout = 5000"
            cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    Friend Shared Function Acquire(ByVal path As String) As Conn
        SyncLock Open
            Dim c As Conn = Nothing
            If Not Open.TryGetValue(path, c) Then
                Try
                    c = New Conn(path)
                Catch ex As Exception
                    Throw Fault(3049, "Cannot open database '" & path & "'. " & ex.Message)
                End Try
                Open(path) = c
            End If
            c._users += 1
            Return c
        End SyncLock
    End Function

    Friend Shared Function IsOpen(ByVal path As String) As Boolean
        SyncLock Open
            Return Open.ContainsKey(path)
        End SyncLock
    End Function

    Friend Sub Release()
        SyncLock Open
            _users -= 1
            If _users > 0 Then Return
            Open.Remove(Path)
        End SyncLock
        Stores.Clear()
        Connection.Close()
        Connection.Dispose()
    End Sub

    Friend Sub Begin()
        _savepoints += 1
        Run("SAVEPOINT dao" & _savepoints)
    End Sub

    Friend Sub Commit()
        If _savepoints = 0 Then Return
        Run("RELEASE dao" & _savepoints)
        _savepoints -= 1
    End Sub

    Friend Sub Rollback()
        If _savepoints = 0 Then Return
        Run("ROLLBACK TO dao" & _savepoints)
        Run("RELEASE dao" & _savepoints)
        _savepoints -= 1
        Invalidate(Nothing)
    End Sub

    ''' <summary>Marks the shared rows of a table (or of all tables) as stale after SQL changed them.</summary>
    Friend Sub Invalidate(ByVal table As String)
        For Each kv In Stores
            If table Is Nothing OrElse String.Equals(kv.Key, table, StringComparison.OrdinalIgnoreCase) Then kv.Value.Stale = True
        Next
    End Sub

    Friend Function Run(ByVal sql As String, Optional ByVal args As Dictionary(Of String, Object) = Nothing) As Integer
        Using cmd = Command(sql, args)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Run, an SQLite failure raised under DAO's number.</summary>
    Friend Function RunChecked(ByVal sql As String, Optional ByVal args As Dictionary(Of String, Object) = Nothing) As Integer
        Try
            Return Run(sql, args)
        Catch ex As SqliteException
            Throw Fault(ex)
        End Try
    End Function

    ''' <summary>The rows of a query, one after the other.</summary>
    Friend Iterator Function Records(ByVal sql As String, Optional ByVal args As Dictionary(Of String, Object) = Nothing) As IEnumerable(Of SqliteDataReader)
        Using cmd = Command(sql, args)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Yield r
                End While
            End Using
        End Using
    End Function

    Friend Function Scalar(ByVal sql As String, Optional ByVal args As Dictionary(Of String, Object) = Nothing) As Object
        Using cmd = Command(sql, args)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Friend Function Command(ByVal sql As String, Optional ByVal args As Dictionary(Of String, Object) = Nothing) As SqliteCommand
        Dim cmd = Connection.CreateCommand()
        cmd.CommandText = sql
        If args IsNot Nothing Then
            For Each kv In args
                cmd.Parameters.AddWithValue(kv.Key, Values.ToDb(kv.Value))
            Next
        End If
        Return cmd
    End Function

    ''' <summary>A DAO-like error: Err.Number in VB code gives number.</summary>
    Friend Shared Function Fault(ByVal number As Integer, ByVal message As String) As Exception
        Return New Runtime.InteropServices.COMException(message, &H800A0000 Or number)
    End Function

    ''' <summary>An SQLite failure under DAO's numbers: 3022 duplicate key, 3078 missing table, 3265 missing column, 3075 syntax, 3049 other.</summary>
    Friend Shared Function Fault(ByVal ex As SqliteException) As Exception
        Dim m = ex.Message
        If m.Contains("UNIQUE") Then Return Fault(3022, "The changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship. " & m)
        If m.Contains("no such table") Then Return Fault(3078, "The Microsoft Jet database engine cannot find the input table or query. " & m)
        If m.Contains("no such column") Then Return Fault(3061, "Too few parameters. " & m)
        If m.Contains("syntax error") Then Return Fault(3075, "Syntax error in query expression. " & m)
        If m.Contains("NOT NULL") Then Return Fault(3314, "The field cannot contain a Null value. " & m)
        If m.Contains("locked") OrElse m.Contains("busy") Then Return Fault(3260, "Couldn't update; currently locked. " & m)
        Return Fault(3049, m)
    End Function

    ''' <summary>The local path of a database file that must exist (3024 otherwise).</summary>
    Friend Shared Function Existing(ByVal name As String) As String
        Dim path = Resolve(name)
        If Not File.Exists(path) Then Throw Fault(3024, "Could not find file '" & name & "'.")
        Return path
    End Function

    ''' <summary>The program writes Windows paths: backslashes become the local separator, and each
    ''' part is matched without regard to case, as on Windows.</summary>
    Friend Shared Function Resolve(ByVal name As String) As String
        If IO.Path.DirectorySeparatorChar = "\"c Then Return IO.Path.GetFullPath(name)
        Dim p = IO.Path.GetFullPath(name.Replace("\"c, "/"c))
        If File.Exists(p) OrElse Directory.Exists(p) Then Return p
        Dim parent = IO.Path.GetDirectoryName(p)
        If parent Is Nothing Then Return p
        parent = Resolve(parent)
        If Directory.Exists(parent) Then
            Dim leaf = IO.Path.GetFileName(p)
            For Each e In Directory.EnumerateFileSystemEntries(parent)
                If String.Equals(IO.Path.GetFileName(e), leaf, StringComparison.OrdinalIgnoreCase) Then Return e
            Next
        End If
        Return IO.Path.Combine(parent, IO.Path.GetFileName(p))
    End Function
End Class
