' Stand-in for DAO 3.6 / Jet: how DAO's field types are stored in SQLite and read back.
' Declared types: BIT, BYTE, SHORT, LONG, CURRENCY, SINGLE, DOUBLE, DATETIME, VARCHAR(n), LONGTEXT, LONGBINARY;
' an AutoNumber is "INTEGER PRIMARY KEY AUTOINCREMENT". True is stored as -1, as Jet does, and a date as
' 'yyyy-MM-dd HH:mm:ss' text, so that comparisons and ORDER BY work.
Imports System.Globalization

Friend Module Values
    Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"

    ''' <summary>An optional argument's value, or the default where it was left out (Nothing or Missing).</summary>
    Friend Function Arg(ByVal v As Object, ByVal omitted As Object) As Object
        Return If(v Is Nothing OrElse TypeOf v Is Reflection.Missing, omitted, v)
    End Function

    Friend Function TypeName(ByVal type As DataTypeEnum, ByVal size As Integer) As String
        Select Case type
            Case DataTypeEnum.dbBoolean : Return "BIT"
            Case DataTypeEnum.dbByte : Return "BYTE"
            Case DataTypeEnum.dbInteger : Return "SHORT"
            Case DataTypeEnum.dbLong : Return "LONG"
            Case DataTypeEnum.dbCurrency : Return "CURRENCY"
            Case DataTypeEnum.dbSingle : Return "SINGLE"
            Case DataTypeEnum.dbDouble : Return "DOUBLE"
            Case DataTypeEnum.dbDate : Return "DATETIME"
            Case DataTypeEnum.dbMemo : Return "LONGTEXT"
            Case DataTypeEnum.dbLongBinary : Return "LONGBINARY"
            Case Else : Return "VARCHAR(" & If(size > 0, size, 50) & ")"
        End Select
    End Function

    ''' <summary>DAO type and size of an SQLite declared type (Jet DDL names included).</summary>
    Friend Function TypeOfName(ByVal declared As String, ByRef size As Integer) As DataTypeEnum
        Dim t = If(declared, "").ToUpperInvariant().Trim()
        Dim p = t.IndexOf("("c)
        size = 0
        If p >= 0 Then
            Integer.TryParse(t.Substring(p + 1).TrimEnd(")"c, " "c), size)
            t = t.Substring(0, p).Trim()
        End If
        Select Case t
            Case "BIT", "BOOLEAN", "YESNO", "LOGICAL" : size = 1 : Return DataTypeEnum.dbBoolean
            Case "BYTE", "TINYINT" : size = 1 : Return DataTypeEnum.dbByte
            Case "SHORT", "SMALLINT", "INTEGER2" : size = 2 : Return DataTypeEnum.dbInteger
            Case "LONG", "INT", "INTEGER", "COUNTER", "AUTOINCREMENT", "BIGINT" : size = 4 : Return DataTypeEnum.dbLong
            Case "CURRENCY", "MONEY" : size = 8 : Return DataTypeEnum.dbCurrency
            Case "SINGLE", "REAL", "FLOAT4" : size = 4 : Return DataTypeEnum.dbSingle
            Case "DOUBLE", "FLOAT", "NUMERIC", "DECIMAL" : size = 8 : Return DataTypeEnum.dbDouble
            Case "DATETIME", "DATE", "TIME", "TIMESTAMP" : size = 8 : Return DataTypeEnum.dbDate
            Case "LONGTEXT", "MEMO", "NOTE", "CLOB" : size = 0 : Return DataTypeEnum.dbMemo
            Case "LONGBINARY", "BLOB", "IMAGE", "OLEOBJECT", "GENERAL" : size = 0 : Return DataTypeEnum.dbLongBinary
            Case Else
                If size = 0 Then size = 255
                Return DataTypeEnum.dbText
        End Select
    End Function

    ''' <summary>The DAO type of a value SQLite gave back without a declared type.</summary>
    Friend Function TypeOfValue(ByVal v As Object) As DataTypeEnum
        If TypeOf v Is Boolean Then Return DataTypeEnum.dbBoolean
        If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short Then Return DataTypeEnum.dbLong
        If TypeOf v Is Double OrElse TypeOf v Is Single Then Return DataTypeEnum.dbDouble
        If TypeOf v Is Decimal Then Return DataTypeEnum.dbCurrency
        If TypeOf v Is Date Then Return DataTypeEnum.dbDate
        If TypeOf v Is Byte() Then Return DataTypeEnum.dbLongBinary
        Return DataTypeEnum.dbText
    End Function

    ''' <summary>A value as a DAO field of that type gives it (Integer for dbLong, Short for dbInteger...).
    ''' A value that does not fit raises 3421, as Jet does.</summary>
    Friend Function FromDb(ByVal v As Object, ByVal type As DataTypeEnum) As Object
        If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
        Try
            Select Case type
                Case DataTypeEnum.dbBoolean : Return CBool(v)
                Case DataTypeEnum.dbByte : Return CByte(v)
                Case DataTypeEnum.dbInteger : Return CShort(v)
                Case DataTypeEnum.dbLong : Return CInt(v)
                Case DataTypeEnum.dbCurrency : Return CDec(v)
                Case DataTypeEnum.dbSingle : Return CSng(v)
                Case DataTypeEnum.dbDouble : Return CDbl(v)
                Case DataTypeEnum.dbDate
                    If TypeOf v Is Date Then Return v
                    If TypeOf v Is String Then
                        Dim d As Date
                        If Date.TryParseExact(CStr(v), {DateFormat, "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                    End If
                    Return CDate(v)
                Case DataTypeEnum.dbLongBinary
                    If TypeOf v Is Byte() Then Return v
                    Return Text.Encoding.Default.GetBytes(CStr(v))
                Case Else
                    If TypeOf v Is Byte() Then Return Text.Encoding.Default.GetString(DirectCast(v, Byte()))
                    If TypeOf v Is Double Then Return CDbl(v).ToString(CultureInfo.InvariantCulture)
                    Return CStr(v)
            End Select
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is FormatException
            Throw Conn.Fault(3421, "Data type conversion error.")
        End Try
    End Function

    ''' <summary>A value given to a field (or a parameter) in the form SQLite stores it.</summary>
    Friend Function ToDb(ByVal v As Object) As Object
        If TypeOf v Is Field Then v = DirectCast(v, Field).Value
        If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
        If TypeOf v Is Date Then Return CDate(v).ToString(DateFormat, CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), -1L, 0L)
        If TypeOf v Is Decimal Then Return CDbl(v)
        Return v
    End Function

    ''' <summary>A SQL literal of a value (field defaults and Jet #date# literals).</summary>
    Friend Function Literal(ByVal v As Object) As String
        v = ToDb(v)
        If IsDBNull(v) Then Return "NULL"
        If TypeOf v Is String Then Return "'" & CStr(v).Replace("'", "''") & "'"
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Jet's order: Null first, text without regard to case, numbers and dates by value.</summary>
    Friend Function Compare(ByVal a As Object, ByVal b As Object) As Integer
        Dim na = a Is Nothing OrElse IsDBNull(a), nb = b Is Nothing OrElse IsDBNull(b)
        If na OrElse nb Then Return If(na, If(nb, 0, -1), 1)
        If TypeOf a Is String OrElse TypeOf b Is String Then
            If IsNumeric(a) AndAlso IsNumeric(b) AndAlso Not (TypeOf a Is String AndAlso TypeOf b Is String) Then Return CDbl(a).CompareTo(CDbl(b))
            Return String.Compare(CStr(a), CStr(b), CultureInfo.CurrentCulture, CompareOptions.IgnoreCase)
        End If
        If TypeOf a Is Date OrElse TypeOf b Is Date Then Return CDate(a).CompareTo(CDate(b))
        If TypeOf a Is Byte() OrElse TypeOf b Is Byte() Then Return 0
        Return CDbl(a).CompareTo(CDbl(b))
    End Function
End Module
