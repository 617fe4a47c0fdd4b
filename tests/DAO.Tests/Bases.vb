Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>A fresh database made from the shipped schema script (002_Talmera/data/&lt;name&gt;.sql) in a temp folder.</summary>
Friend Module Bases
    Friend Function Fresh(ByVal name As String) As String
        Dim dir = AppContext.BaseDirectory
        While Not Directory.Exists(Path.Combine(dir, "002_Talmera", "data"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim target = Path.Combine(Path.GetTempPath(), "dao-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(target)
        Dim file = Path.Combine(target, name & ".mdb")
        Using c As New SqliteConnection("Data Source=" & file)
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = IO.File.ReadAllText(Path.Combine(dir, "002_Talmera", "data", name & ".sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return file
    End Function

    ''' <summary>The number VB code sees in Err.Number for what action raised.</summary>
    Friend Function ErrNumber(ByVal action As Action) As Integer
        Try
            action()
        Catch ex As Exception
            Return Err.Number
        End Try
        Return 0
    End Function
End Module
