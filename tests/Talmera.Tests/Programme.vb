Imports System.Runtime.InteropServices
Imports Mono.Data.Sqlite

''' <summary>
''' Une installation neuve du programme dans un dossier temporaire (l'exécutable et les
''' bibliothèques de sa sortie de construction, les bases faites des scripts livrés,
''' Talmera.ini tiré de Talmera.ini.in), lancée avec mono sur l'écran X de la session de test,
''' dont on lit les fenêtres et où l'on tape.
''' </summary>
Friend NotInheritable Class Programme
    Implements IDisposable

    Public ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "talmera-" & Guid.NewGuid().ToString("N"))
    Private _processus As Process

    Public Sub New()
        ' bin/<configuration>/net48 du test : le programme est construit dans la même configuration.
        Dim bin As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar))
        Dim racine As DirectoryInfo = bin
        Do Until Directory.Exists(Path.Combine(racine.FullName, "002_Talmera", "data"))
            racine = racine.Parent
        Loop
        Dim data As String = Path.Combine(racine.FullName, "002_Talmera", "data")
        Dim sortie As String = Path.Combine(racine.FullName, "002_Talmera", "src", "bin", bin.Parent.Name, bin.Name)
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

    Public Sub Lancer()
        Dim info As New ProcessStartInfo("mono", "Talmera.exe") With {.WorkingDirectory = Dossier, .UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        _processus = Process.Start(info)
    End Sub

    ''' <summary>Vrai dès qu'une fenêtre porte ce titre (en moins de secondes secondes).</summary>
    Public Function AttendreFenetre(ByVal titre As String, Optional ByVal secondes As Integer = 60) As Boolean
        Dim fin As Date = Now.AddSeconds(secondes)
        Do
            If Fenetres().Contains(titre) Then Return True
            Threading.Thread.Sleep(250)
        Loop While Now < fin And Not _processus.HasExited
        Return False
    End Function

    ''' <summary>Titres de toutes les fenêtres X de l'écran.</summary>
    Public Function Fenetres() As List(Of String)
        Dim titres As New List(Of String)
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Parcourir(d, XDefaultRootWindow(d), titres)
        XCloseDisplay(d)
        Return titres
    End Function

    Private Shared Sub Parcourir(ByVal d As IntPtr, ByVal w As IntPtr, ByVal titres As List(Of String))
        Dim racine, parent, enfants, nom As IntPtr
        Dim n As UInteger
        If XFetchName(d, w, nom) <> 0 And nom <> IntPtr.Zero Then
            titres.Add(Marshal.PtrToStringAnsi(nom))
            XFree(nom)
        End If
        If XQueryTree(d, w, racine, parent, enfants, n) = 0 Then Exit Sub
        For i As Integer = 0 To CInt(n) - 1
            Parcourir(d, Marshal.ReadIntPtr(enfants, i * IntPtr.Size), titres)
        Next
        If enfants <> IntPtr.Zero Then XFree(enfants)
    End Sub

    ''' <summary>Tape une touche (nom de keysym X : "Return"…) dans la fenêtre qui a le focus.</summary>
    Public Sub Touche(ByVal keysym As String)
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim code As UInteger = XKeysymToKeycode(d, XStringToKeysym(keysym))
        XTestFakeKeyEvent(d, code, 1, IntPtr.Zero)
        XTestFakeKeyEvent(d, code, 0, IntPtr.Zero)
        XFlush(d)
        XCloseDisplay(d)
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

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal nom As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal d As IntPtr) As Integer
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal d As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByRef racine As IntPtr, ByRef parent As IntPtr, ByRef enfants As IntPtr, ByRef n As UInteger) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByRef nom As IntPtr) As Integer
    Private Declare Function XFree Lib "libX11.so.6" (ByVal p As IntPtr) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (ByVal d As IntPtr) As Integer
    Private Declare Ansi Function XStringToKeysym Lib "libX11.so.6" (ByVal s As String) As IntPtr
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal d As IntPtr, ByVal k As IntPtr) As Byte
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (ByVal d As IntPtr, ByVal code As UInteger, ByVal presse As Integer, ByVal delai As IntPtr) As Integer

End Class
