' Stand-in for DAO 3.6 / Jet (COM, not on this machine): TableDefs, Fields, Indexes and custom Properties.
' An index is the SQLite index "table|name" ("table|name|primary" for the primary one); custom table
' properties (sep_demo, max_demo, rw_demo, delete_demo...) are rows of the side table MSysDaoProperties.

Public Class TableDefs
    Inherits DaoCollection(Of TableDef)
    Private ReadOnly _db As Database

    Friend Sub New(ByVal db As Database)
        _db = db
        For Each r In db.Connection.Records("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY name")
            Add(New TableDef(db, r.GetString(0), True))
        Next
    End Sub

    ''' <summary>Creates the table, its indexes and its properties in the file.</summary>
    Public Sub Append(ByVal td As TableDef)
        If IndexOf(td.Name) >= 0 Then Throw Conn.Fault(3010, "Table '" & td.Name & "' already exists.")
        If td.Fields.Count = 0 Then Throw Conn.Fault(3264, "No field defined--cannot append TableDef or Index.")
        Dim cols As New List(Of String)
        For Each f As Field In td.Fields
            cols.Add(f.ColumnSql())
        Next
        _db.Connection.Run("CREATE TABLE " & JetSql.Quote(td.Name) & " (" & String.Join(", ", cols) & ")")
        td.Attach()
        For Each i As Index In New List(Of Index)(td.Indexes.Items)
            td.Indexes.Create(i)
        Next
        For Each p As [Property] In td.Properties
            td.Properties.Save(p)
        Next
        _db.SchemaChanged()
    End Sub

    Public Sub Delete(ByVal Name As String)
        Existing(Name)
        _db.Connection.Run("DROP TABLE " & JetSql.Quote(Name))
        If Properties.Exists(_db.Connection) Then _db.Connection.Run("DELETE FROM MSysDaoProperties WHERE nom_table = @t", New Dictionary(Of String, Object) From {{"@t", Name}})
        _db.Connection.Stores.Remove(Name)
        _db.SchemaChanged()
    End Sub

    Public Sub Refresh()
        _db.SchemaChanged()
    End Sub
End Class

Public Class TableDef
    Implements INamed
    Friend ReadOnly Db As Database
    Private _attached As Boolean
    Private _fields As Fields
    Private _indexes As Indexes
    Private _properties As Properties
    Public Property Name As String Implements INamed.Name
    Public Property Connect As String = ""
    Public Property SourceTableName As String = ""
    Private _attributes As Integer

    Friend Sub New(ByVal db As Database, ByVal name As String, ByVal attached As Boolean)
        Me.Db = db
        Me.Name = name
        _attached = attached
        If attached AndAlso name.StartsWith("MSys", StringComparison.OrdinalIgnoreCase) Then _attributes = TableDefAttributeEnum.dbSystemObject
    End Sub

    Friend ReadOnly Property Attached As Boolean
        Get
            Return _attached
        End Get
    End Property

    Friend Sub Attach()
        _attached = True
    End Sub

    Public Property Attributes As Integer
        Get
            Return _attributes
        End Get
        Set(ByVal value As Integer)
            _attributes = value
        End Set
    End Property

    Public ReadOnly Property Fields As Fields
        Get
            If _fields Is Nothing Then
                _fields = New Fields(Me, Nothing)
                If _attached Then _fields.Load()
            End If
            Return _fields
        End Get
    End Property

    Public ReadOnly Property Indexes As Indexes
        Get
            If _indexes Is Nothing Then _indexes = New Indexes(Me)
            Return _indexes
        End Get
    End Property

    Public ReadOnly Property Properties As Properties
        Get
            If _properties Is Nothing Then _properties = New Properties(Me)
            Return _properties
        End Get
    End Property

    Public Function CreateField(Optional ByVal Name As Object = Nothing, Optional ByVal Type As Object = Nothing, Optional ByVal Size As Object = Nothing) As Field
        Return Field.Define(Name, Type, Size, Me.Name)
    End Function

    Public Function CreateIndex(Optional ByVal Name As Object = Nothing) As Index
        Return New Index(CStr(Arg(Name, "")))
    End Function

    ''' <summary>
    ''' The DDL argument is ignored in this stub. In DAO, a True value means users without
    ''' permission to write the table's definition can't change or delete the property.
    ''' </summary>
    Public Function CreateProperty(Optional ByVal Name As Object = Nothing, Optional ByVal Type As Object = Nothing, Optional ByVal Value As Object = Nothing, Optional ByVal DDL As Object = Nothing) As [Property]
        Return New [Property](CStr(Arg(Name, "")), CType(CInt(Arg(Type, DataTypeEnum.dbText)), DataTypeEnum), Value)
    End Function
End Class

''' <summary>The fields of a TableDef, of an Index or of a Recordset.</summary>
Public Class Fields
    Inherits DaoCollection(Of Field)
    Private ReadOnly _table As TableDef
    Private ReadOnly _recordset As Recordset

    Friend Sub New(ByVal table As TableDef, ByVal rs As Recordset)
        _table = table
        _recordset = rs
    End Sub

    Friend Sub Load()
        For Each r In _table.Db.Connection.Records("PRAGMA table_info(" & JetSql.Quote(_table.Name) & ")")
            Dim size As Integer
            Dim declared = Convert.ToString(r("type"))
            Dim f = Field.Define(r("name"), Values.TypeOfName(declared, size), Nothing, _table.Name)
            f.Size = size
            f.Required = Convert.ToInt64(r("notnull")) <> 0
            ' Every field read back here reports AllowZeroLength as True, whatever the table was
            ' defined with, whereas DAO gives back the setting stored with the table.
            f.AllowZeroLength = True
            If Convert.ToInt64(r("pk")) = 1 AndAlso declared.ToUpperInvariant() = "INTEGER" Then f.Attributes = FieldAttributeEnum.dbFixedField Or FieldAttributeEnum.dbAutoIncrField
            If Not IsDBNull(r("dflt_value")) Then f.DefaultValue = CStr(r("dflt_value"))
            f.OrdinalPosition = Count
            Add(f)
        Next
    End Sub

    ''' <summary>Lookup by name; a Jet name "table.field" also finds "field", and the reverse.</summary>
    Protected Overrides Function Find(ByVal Index As Object) As Integer
        Dim i = IndexOf(Index)
        If i >= 0 OrElse Not TypeOf Index Is String Then Return i
        Dim n = CStr(Index)
        For j = 0 To Count - 1
            Dim k = Items(j).Name
            If n.Contains("."c) AndAlso String.Equals(k, n.Substring(n.LastIndexOf("."c) + 1), StringComparison.OrdinalIgnoreCase) Then Return j
            If k.EndsWith("." & n, StringComparison.OrdinalIgnoreCase) Then Return j
        Next
        Return -1
    End Function

    ''' <summary>On a table in the file the column is added at once (ALTER TABLE).</summary>
    Public Sub Append(ByVal f As Field)
        If _recordset IsNot Nothing Then Throw Conn.Fault(3219, "Invalid operation.")
        If IndexOf(f.Name) >= 0 Then Throw Conn.Fault(3191, "Cannot define field more than once.")
        Alter(" ADD COLUMN " & f.ColumnSql())
        f.OrdinalPosition = Count
        Add(f)
    End Sub

    Public Sub Delete(ByVal Name As String)
        Dim i = Existing(Name)
        Alter(" DROP COLUMN " & JetSql.Quote(Items(i).Name))
        Items.RemoveAt(i)
    End Sub

    ''' <summary>Changes the columns of a table in the file; its shared rows are read again.</summary>
    Private Sub Alter(ByVal change As String)
        If _table Is Nothing OrElse Not _table.Attached Then Return
        _table.Db.Connection.Run("ALTER TABLE " & JetSql.Quote(_table.Name) & change)
        _table.Db.Connection.Stores.Remove(_table.Name)
    End Sub

    Public Sub Refresh()
    End Sub
End Class

''' <summary>A field of a TableDef or an Index, or a column of a Recordset (then Value reads and writes
''' the current record).</summary>
Public Class Field
    Implements INamed
    Private ReadOnly _recordset As Recordset
    Private ReadOnly _column As Integer
    Public Property Name As String Implements INamed.Name
    Public Property Type As Short
    Public Property Size As Integer
    Public Property Attributes As Integer
    Public Property Required As Boolean
    Public Property AllowZeroLength As Boolean
    Public Property DefaultValue As Object = ""
    Public Property OrdinalPosition As Short
    Public Property SourceTable As String = ""

    Friend Sub New()
    End Sub

    Friend Sub New(ByVal rs As Recordset, ByVal column As Integer, ByVal info As ColumnInfo)
        _recordset = rs
        _column = column
        Name = info.Name
        Type = info.Type
        Size = info.Size
        Attributes = If(info.AutoIncrement, FieldAttributeEnum.dbFixedField Or FieldAttributeEnum.dbAutoIncrField, 0)
        SourceTable = If(info.Table, "")
        OrdinalPosition = CShort(column)
    End Sub

    Friend Shared Function Define(ByVal name As Object, ByVal type As Object, ByVal size As Object, ByVal table As String) As Field
        Dim f As New Field()
        f.Name = CStr(Arg(name, ""))
        f.Type = CShort(Arg(type, 0))
        f.Size = CInt(Arg(size, 0))
        If f.Size = 0 AndAlso f.Type = DataTypeEnum.dbText Then f.Size = 50
        f.SourceTable = table
        Return f
    End Function

    Public Property Value As Object
        Get
            If _recordset Is Nothing Then Return DBNull.Value
            Return _recordset.GetValue(_column)
        End Get
        Set(ByVal v As Object)
            If _recordset Is Nothing Then Throw Conn.Fault(3219, "Invalid operation.")
            _recordset.SetValue(_column, v)
        End Set
    End Property

    Friend Function ColumnSql() As String
        If (Attributes And FieldAttributeEnum.dbAutoIncrField) <> 0 Then Return JetSql.Quote(Name) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Dim s = JetSql.Quote(Name) & " " & Values.TypeName(CType(Type, DataTypeEnum), Size)
        If Required Then s &= " NOT NULL"
        Dim d = If(DefaultValue Is Nothing, "", CStr(DefaultValue))
        If d <> "" Then s &= " DEFAULT (" & JetSql.Translate(d) & ")"
        Return s
    End Function
End Class

Public Class Indexes
    Inherits DaoCollection(Of Index)
    Private ReadOnly _table As TableDef

    Friend Sub New(ByVal table As TableDef)
        _table = table
        If Not table.Attached Then Return
        Dim c = table.Db.Connection
        Dim prefix = table.Name & "|"
        For Each r In c.Records("PRAGMA index_list(" & JetSql.Quote(table.Name) & ")")
            Dim n = CStr(r("name"))
            If Not n.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim parts = n.Substring(prefix.Length).Split("|"c)
            Dim i As New Index(parts(0))
            i.Primary = parts.Length > 1 AndAlso parts(1) = "primary"
            i.Unique = Convert.ToInt64(r("unique")) <> 0
            Add(i)
        Next
        For Each i As Index In Items
            For Each r In c.Records("PRAGMA index_info(" & JetSql.Quote(SqlName(i)) & ")")
                i.Fields.Append(i.CreateField(CStr(r("name"))))
            Next
        Next
    End Sub

    Private Function SqlName(ByVal i As Index) As String
        Return _table.Name & "|" & i.Name & If(i.Primary, "|primary", "")
    End Function

    Public Sub Append(ByVal i As Index)
        If IndexOf(i.Name) >= 0 Then Throw Conn.Fault(3284, "Index already exists.")
        If i.Primary AndAlso Items.Exists(Function(x) x.Primary) Then Throw Conn.Fault(3283, "Primary key already exists.")
        If _table.Attached Then Create(i)
        Add(i)
    End Sub

    Friend Sub Create(ByVal i As Index)
        If i.Fields.Count = 0 Then Throw Conn.Fault(3264, "No field defined--cannot append TableDef or Index.")
        Dim cols As New List(Of String)
        For Each f As Field In i.Fields
            cols.Add(JetSql.Quote(f.Name) & If((f.Attributes And 1) <> 0, " DESC", ""))
        Next
        _table.Db.Connection.RunChecked("CREATE " & If(i.Primary OrElse i.Unique, "UNIQUE ", "") & "INDEX " & JetSql.Quote(SqlName(i)) & " ON " & JetSql.Quote(_table.Name) & " (" & String.Join(", ", cols) & ")")
    End Sub

    Public Sub Delete(ByVal Name As String)
        Dim n = Existing(Name)
        If _table.Attached Then _table.Db.Connection.Run("DROP INDEX " & JetSql.Quote(SqlName(Items(n))))
        Items.RemoveAt(n)
    End Sub
End Class

Public Class Index
    Implements INamed
    Public Property Name As String Implements INamed.Name
    Public Property Primary As Boolean
    Public Property Unique As Boolean
    Public ReadOnly Property Fields As New Fields(Nothing, Nothing)

    Friend Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    Public Function CreateField(Optional ByVal Name As Object = Nothing, Optional ByVal Type As Object = Nothing, Optional ByVal Size As Object = Nothing) As Field
        Return Field.Define(Name, Type, Size, "")
    End Function
End Class

''' <summary>Custom properties of a table, kept in MSysDaoProperties; a missing one raises 3270.</summary>
Public Class Properties
    Inherits DaoCollection(Of [Property])
    Private ReadOnly _table As TableDef

    Friend Sub New(ByVal table As TableDef)
        _table = table
        ' In this stub the collection holds only the custom properties kept in MSysDaoProperties,
        ' unlike DAO, where a TableDef's Properties also lists its built-in properties such as
        ' Name and Attributes.
        If table Is Nothing OrElse Not table.Attached OrElse Not Exists(table.Db.Connection) Then Return
        For Each r In table.Db.Connection.Records("SELECT nom, type, valeur FROM MSysDaoProperties WHERE nom_table = @t ORDER BY rowid", New Dictionary(Of String, Object) From {{"@t", table.Name}})
            Dim t = CType(Convert.ToInt32(r("type")), DataTypeEnum)
            Add(New [Property](CStr(r("nom")), t, Values.FromDb(r("valeur"), t)) With {.Owner = Me})
        Next
    End Sub

    Friend Shared Function Exists(ByVal c As Conn) As Boolean
        Return Convert.ToInt64(c.Scalar("SELECT count(*) FROM sqlite_master WHERE name = 'MSysDaoProperties'")) > 0
    End Function

    Protected Overrides Function Missing() As Exception
        Return Conn.Fault(3270, "Property not found.")
    End Function

    Public Sub Append(ByVal p As [Property])
        If IndexOf(p.Name) >= 0 Then Throw Conn.Fault(3367, "Cannot append. An object with that name already exists in the collection.")
        p.Owner = Me
        Add(p)
        Save(p)
    End Sub

    Public Sub Delete(ByVal Name As String)
        Dim i = Existing(Name)
        If _table IsNot Nothing AndAlso _table.Attached Then _table.Db.Connection.Run("DELETE FROM MSysDaoProperties WHERE nom_table = @t AND nom = @n", New Dictionary(Of String, Object) From {{"@t", _table.Name}, {"@n", Items(i).Name}})
        Items.RemoveAt(i)
    End Sub

    Friend Sub Save(ByVal p As [Property])
        If _table Is Nothing OrElse Not _table.Attached Then Return
        Dim c = _table.Db.Connection
        c.Run("CREATE TABLE IF NOT EXISTS MSysDaoProperties (nom_table VARCHAR(64) NOT NULL, nom VARCHAR(64) NOT NULL, type SHORT, valeur, PRIMARY KEY (nom_table, nom))")
        c.Run("INSERT OR REPLACE INTO MSysDaoProperties (nom_table, nom, type, valeur) VALUES (@t, @n, @y, @v)", New Dictionary(Of String, Object) From {{"@t", _table.Name}, {"@n", p.Name}, {"@y", CInt(p.Type)}, {"@v", p.Value}})
    End Sub
End Class

Public Class [Property]
    Implements INamed
    Friend Owner As Properties
    Private _value As Object
    Public Property Name As String Implements INamed.Name
    Public Property Type As DataTypeEnum

    Friend Sub New(ByVal name As String, ByVal type As DataTypeEnum, ByVal value As Object)
        Me.Name = name
        Me.Type = type
        _value = Arg(value, DBNull.Value)
    End Sub

    ''' <summary>Setting it on a table in the file writes it there at once.</summary>
    Public Property Value As Object
        Get
            Return _value
        End Get
        Set(ByVal v As Object)
            _value = v
            If Owner IsNot Nothing Then Owner.Save(Me)
        End Set
    End Property
End Class
