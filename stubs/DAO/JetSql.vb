' Stand-in for DAO 3.6 / Jet: turns the Jet SQL the program writes into SQLite SQL.
' [name] -> "name", "text" -> 'text', True/False -> -1/0, #date# -> 'yyyy-MM-dd HH:mm:ss', & -> ||,
' Like "*x?" -> LIKE '%x_', MOD -> %, DISTINCTROW -> DISTINCT, DELETE * FROM -> DELETE FROM, and the
' names of a PARAMETERS clause -> bound @names.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Friend Module JetSql
    Friend Function Quote(ByVal name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    ''' <summary>The names declared by "PARAMETERS a Text (255), b Long;", in order.</summary>
    Friend Function ParameterNames(ByVal jet As String) As List(Of String)
        Dim names As New List(Of String)
        Dim m = Regex.Match(jet, "^\s*PARAMETERS\s+([^;]*);", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Return names
        For Each part In Regex.Split(m.Groups(1).Value, ",(?![^(]*\))")
            Dim p = Regex.Match(part.Trim(), "^(\[[^\]]+\]|\S+)")
            If p.Success Then names.Add(p.Value.Trim("["c, "]"c))
        Next
        Return names
    End Function

    Friend Function Translate(ByVal jet As String) As String
        Dim params = ParameterNames(jet)
        Dim s = Regex.Replace(jet, "^\s*PARAMETERS\s+[^;]*;", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        s = Regex.Replace(s, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
        Dim sb As New StringBuilder()
        Dim inLike = False, likeDepth = 0, depth = 0
        Dim i = 0
        While i < s.Length
            Dim c = s(i)
            If c = "'"c OrElse c = """"c Then
                Dim text As New StringBuilder()
                i += 1
                While i < s.Length
                    If s(i) = c Then
                        If i + 1 < s.Length AndAlso s(i + 1) = c Then
                            text.Append(c) : i += 2 : Continue While
                        End If
                        Exit While
                    End If
                    text.Append(s(i)) : i += 1
                End While
                i += 1
                Dim t = text.ToString()
                ' Only * and ? are mapped. Jet's # wildcard for one digit and its [list] character
                ' sets stay as written, and SQLite's LIKE matches them as literal characters.
                If inLike Then t = t.Replace("*"c, "%"c).Replace("?"c, "_"c)
                sb.Append("'").Append(t.Replace("'", "''")).Append("'")
            ElseIf c = "["c Then
                Dim e = s.IndexOf("]"c, i)
                If e < 0 Then e = s.Length
                sb.Append(Quote(s.Substring(i + 1, e - i - 1)))
                i = e + 1
            ElseIf c = "#"c Then
                Dim e = s.IndexOf("#"c, i + 1)
                If e < 0 Then e = s.Length
                Dim d = Date.Parse(s.Substring(i + 1, e - i - 1), CultureInfo.InvariantCulture)
                sb.Append(Values.Literal(d))
                i = e + 1
            ElseIf c = "&"c Then
                ' Jet's & treats a Null operand as an empty string, but SQLite's || gives NULL
                ' when either side is NULL, so a concatenation with a Null field gives Null here.
                sb.Append(" || ")
                i += 1
            ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                Dim e = i
                While e < s.Length AndAlso (Char.IsLetterOrDigit(s(e)) OrElse s(e) = "_"c)
                    e += 1
                End While
                Dim w = s.Substring(i, e - i)
                Dim qualified = i > 0 AndAlso s(i - 1) = "."c
                Select Case If(qualified, "", w.ToUpperInvariant())
                    Case "TRUE" : sb.Append("-1")
                    Case "FALSE" : sb.Append("0")
                    Case "MOD" : sb.Append("%")
                    Case "DISTINCTROW" : sb.Append("DISTINCT")
                    Case "LIKE"
                        sb.Append(w) : inLike = True : likeDepth = depth
                    Case "AND", "OR", "WHERE", "ORDER", "GROUP", "HAVING", "UNION"
                        sb.Append(w) : inLike = False
                    Case Else
                        If Not qualified AndAlso params.Exists(Function(p) String.Equals(p, w, StringComparison.OrdinalIgnoreCase)) Then
                            sb.Append("@").Append(params.Find(Function(p) String.Equals(p, w, StringComparison.OrdinalIgnoreCase)))
                        Else
                            sb.Append(w)
                        End If
                End Select
                i = e
            Else
                If c = "("c Then depth += 1
                If c = ")"c Then
                    depth -= 1
                    If depth < likeDepth Then inLike = False
                End If
                If c = ";"c OrElse c = ","c Then inLike = False
                sb.Append(c)
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function

    ''' <summary>The table an INSERT, UPDATE or DELETE changes; Nothing for anything else (DDL).</summary>
    Friend Function TargetTable(ByVal sql As String) As String
        Dim m = Regex.Match(sql, "^\s*(?:INSERT\s+(?:OR\s+\w+\s+)?INTO|UPDATE|DELETE\s+FROM)\s+(""(?:[^""]|"""")+""|[^\s(;]+)", RegexOptions.IgnoreCase)
        If Not m.Success Then Return Nothing
        Return Unquote(m.Groups(1).Value)
    End Function

    ''' <summary>The table of a plain one-table SELECT (no join, grouping or DISTINCT), whose rows a
    ''' dynaset may then update; Nothing otherwise.</summary>
    Friend Function SingleTable(ByVal sql As String) As String
        Dim m = Regex.Match(sql, "^\s*SELECT\s+(?!DISTINCT\b|TOP\b)(.+?)\s+FROM\s+(""(?:[^""]|"""")+""|[A-Za-z_][\w]*)\s*(WHERE\b.*|ORDER\b.*|;\s*|)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Return Nothing
        If Regex.IsMatch(m.Groups(1).Value, "\b(count|sum|max|min|avg|first|last)\s*\(", RegexOptions.IgnoreCase) Then Return Nothing
        If Regex.IsMatch(m.Groups(3).Value, "\b(GROUP\s+BY|UNION)\b", RegexOptions.IgnoreCase) Then Return Nothing
        Return Unquote(m.Groups(2).Value)
    End Function

    ''' <summary>A table name as written in the SQL, without its quotes.</summary>
    Private Function Unquote(ByVal t As String) As String
        If t.StartsWith("""") Then t = t.Substring(1, t.Length - 2).Replace("""""", """")
        Return t
    End Function
End Module
