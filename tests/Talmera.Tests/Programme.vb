Imports Mono.Data.Sqlite

''' <summary>
''' Une installation neuve du programme dans un dossier temporaire (l'exécutable et les
''' bibliothèques de sa sortie de construction, les bases faites des scripts livrés,
''' Talmera.ini tiré de Talmera.ini.in), lancée avec mono sur l'écran X de la session de test.
''' </summary>
Friend NotInheritable Class Programme
    Implements IDisposable

    Public ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "talmera-" & Guid.NewGuid().ToString("N"))
    Private _processus As Process

    Public Sub New()
        ' bin/<configuration>/net48 du test : le programme est construit dans la même configuration.
        Dim bin As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar))
        Dim data As String = Path.Combine(Racine(), "002_Talmera", "data")
        Dim sortie As String = Path.Combine(Racine(), "002_Talmera", "src", "bin", bin.Parent.Name, bin.Name)
        Directory.CreateDirectory(Dossier)
        For Each f As String In Directory.GetFiles(sortie)
            If f.EndsWith(".dll") Or Path.GetFileName(f).StartsWith("Talmera.exe") Then File.Copy(f, Path.Combine(Dossier, Path.GetFileName(f)))
        Next
        For Each script As String In Directory.GetFiles(data, "*.sql")
            Executer(Path.GetFileNameWithoutExtension(script), File.ReadAllText(script))
        Next
        File.WriteAllText(Path.Combine(Dossier, "Talmera.ini"), File.ReadAllText(Path.Combine(data, "Talmera.ini.in")).Replace("@PROGRAM_DIR@", Dossier))
        For Each d As String In {"hprim", "bioserv", "basedoc"}
            Directory.CreateDirectory(Path.Combine(Dossier, d))
        Next
    End Sub

    ''' <summary>Le dossier des sources, celui qui tient 002_Talmera.</summary>
    Private Shared Function Racine() As String
        Dim dossier As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dossier, "002_Talmera", "data"))
            dossier = Path.GetDirectoryName(dossier.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return dossier
    End Function

    ''' <summary>Les données des tests : tests/Talmera.Tests/Data.</summary>
    Public Shared Function Donnees() As String
        Return Path.Combine(Racine(), "tests", "Talmera.Tests", "Data")
    End Function

    ''' <summary>Exécute du SQL dans la base nom.mdb du dossier.</summary>
    Public Sub Executer(ByVal base As String, ByVal sql As String)
        Using c As New SqliteConnection("Data Source=" & Path.Combine(Dossier, base & ".mdb"))
            c.Open()
            Using cmd As SqliteCommand = c.CreateCommand()
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Les lignes que rend la requête dans la base nom.mdb du dossier, leurs champs séparés par |.</summary>
    Public Function Lire(ByVal base As String, ByVal sql As String) As List(Of String)
        Dim lignes As New List(Of String)
        Using c As New SqliteConnection("Data Source=" & Path.Combine(Dossier, base & ".mdb"))
            c.Open()
            Using cmd As SqliteCommand = c.CreateCommand()
                cmd.CommandText = sql
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        lignes.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(k) Convert.ToString(r.GetValue(k)))))
                    End While
                End Using
            End Using
        End Using
        Return lignes
    End Function

    ''' <summary>Lance le programme, qui doit montrer une fenêtre de ce titre en moins d'une minute.</summary>
    Public Sub Lancer(ByVal titre As String)
        Dim info As New ProcessStartInfo("mono", "Talmera.exe") With {.WorkingDirectory = Dossier, .UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        _processus = Process.Start(info)
        Assert.True(Ecran.Jusqua(Function() _processus.HasExited OrElse Ecran.Titres().Contains(titre), 60) AndAlso Not _processus.HasExited, "Aucune fenêtre " & titre)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _processus IsNot Nothing AndAlso Not _processus.HasExited Then
            _processus.Kill()
            _processus.WaitForExit(10000)
        End If
        Try
            Directory.Delete(Dossier, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
