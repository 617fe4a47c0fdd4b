' Stand-in for the kernel32 profile functions (GetPrivateProfileString, GetPrivateProfileInt,
' WritePrivateProfileString, GetProfileString): they read and write real ini files, kept as Windows keeps
' them, in Windows-1252 text with CRLF line ends. Section and key names ignore case.
' A buffer that the DLL fills is ByRef here: it gets the value, a Chr(0), then what it held beyond them.
Public Module Profils

    Private ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)

    ''' <summary>
    ''' The Windows directory: the WINDIR setting, else the program's folder.
    ''' </summary>
    Friend Function RepertoireWindows() As String
        Dim repertoire = Environment.GetEnvironmentVariable("WINDIR")
        If String.IsNullOrEmpty(repertoire) Then repertoire = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        Return repertoire
    End Function

    ''' <summary>
    ''' The file a Windows name stands for here: "\" separators, each part found whatever its case, as
    ''' Windows finds it, and a bare name in the Windows directory.
    ''' </summary>
    Friend Function CheminReel(ByVal nom As String) As String
        nom = nom.Replace("\"c, Path.DirectorySeparatorChar)
        If Path.GetFileName(nom) = nom Then nom = Path.Combine(RepertoireWindows(), nom)
        Dim parties = nom.Split(Path.DirectorySeparatorChar)
        Dim chemin = If(parties(0) = "", Path.DirectorySeparatorChar.ToString(), parties(0))
        For Each partie In parties.Skip(1)
            If partie = "" Then Continue For
            Dim suivant = Path.Combine(chemin, partie)
            If Not File.Exists(suivant) AndAlso Not Directory.Exists(suivant) AndAlso Directory.Exists(chemin) Then
                suivant = If(Directory.GetFileSystemEntries(chemin).FirstOrDefault(Function(e) String.Equals(Path.GetFileName(e), partie, StringComparison.OrdinalIgnoreCase)), suivant)
            End If
            chemin = suivant
        Next
        Return chemin
    End Function

    ''' <summary>
    ''' Copies at most taille - 1 characters of valeur and a Chr(0) into the front of tampon; returns the count copied.
    ''' </summary>
    Friend Function Remplir(ByRef tampon As String, ByVal valeur As String, ByVal taille As Integer) As Integer
        If taille <= 0 Then Return 0
        If valeur.Length > taille - 1 Then valeur = valeur.Substring(0, taille - 1)
        tampon = valeur & vbNullChar & If(tampon Is Nothing OrElse tampon.Length <= valeur.Length + 1, "", tampon.Substring(valeur.Length + 1))
        Return valeur.Length
    End Function

    Private Function LireLignes(ByVal fichier As String) As List(Of String)
        If Not File.Exists(fichier) Then Return New List(Of String)
        Return File.ReadAllText(fichier, Ansi).Split({vbCrLf, vbLf}, StringSplitOptions.None).ToList()
    End Function

    Private Function LigneSection(ByVal lignes As List(Of String), ByVal section As String) As Integer
        Return lignes.FindIndex(Function(l)
                                    Dim t = l.Trim()
                                    Return t.StartsWith("[") AndAlso t.IndexOf("]"c) > 0 AndAlso
                                        String.Equals(t.Substring(1, t.IndexOf("]"c) - 1).Trim(), section.Trim(), StringComparison.OrdinalIgnoreCase)
                                End Function)
    End Function

    ''' <summary>
    ''' The line of the key in the section that starts at debut, or -1; then fin is the section's last non-blank line.
    ''' </summary>
    Private Function LigneCle(ByVal lignes As List(Of String), ByVal debut As Integer, ByVal cle As String, ByRef fin As Integer) As Integer
        fin = debut
        For i = debut + 1 To lignes.Count - 1
            Dim t = lignes(i).Trim()
            If t.StartsWith("[") Then Exit For
            If t <> "" Then fin = i
            Dim egal = t.IndexOf("="c)
            If egal >= 0 AndAlso String.Equals(t.Substring(0, egal).Trim(), cle.Trim(), StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The value of the key, trimmed and without one pair of enclosing quotes; Nothing when the key is missing.
    ''' </summary>
    Private Function LireValeur(ByVal section As String, ByVal cle As String, ByVal fichier As String) As String
        Dim lignes = LireLignes(CheminReel(fichier))
        Dim debut = LigneSection(lignes, section)
        If debut < 0 Then Return Nothing
        Dim fin As Integer
        Dim i = LigneCle(lignes, debut, cle, fin)
        If i < 0 Then Return Nothing
        Dim valeur = lignes(i).Substring(lignes(i).IndexOf("="c) + 1).Trim()
        If valeur.Length > 1 AndAlso (valeur(0) = """"c OrElse valeur(0) = "'"c) AndAlso valeur(valeur.Length - 1) = valeur(0) Then
            valeur = valeur.Substring(1, valeur.Length - 2)
        End If
        Return valeur
    End Function

    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim valeur = LireValeur(lpApplicationName, lpKeyName, lpFileName)
        If valeur Is Nothing Then valeur = If(lpDefault, "").TrimEnd(" "c)
        Return Remplir(lpReturnedString, valeur, nSize)
    End Function

    ''' <summary>
    ''' The leading whole number of the value (0 when it has none); nDefault when the key is missing or empty.
    ''' </summary>
    Public Function GetPrivateProfileInt(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
        Dim valeur = LireValeur(lpApplicationName, lpKeyName, lpFileName)
        If String.IsNullOrEmpty(valeur) Then Return nDefault
        Dim nombre = System.Text.RegularExpressions.Regex.Match(valeur, "^[-+]?\d+")
        Return If(nombre.Success, CInt(nombre.Value), 0)
    End Function

    ''' <summary>
    ''' Writes key=value, replacing the key's line or adding it at the end of its section; a missing section
    ''' goes at the end of the file, and a missing file is made. Returns 0 when the file can't be written.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            Dim fichier = CheminReel(lpFileName)
            Dim lignes = LireLignes(fichier)
            Dim ligne = lpKeyName & "=" & lpString
            Dim debut = LigneSection(lignes, lpApplicationName)
            If debut < 0 Then
                If lignes.Count > 0 AndAlso lignes(lignes.Count - 1) = "" Then lignes.RemoveAt(lignes.Count - 1)
                lignes.AddRange({"[" & lpApplicationName & "]", ligne, ""})
            Else
                Dim fin As Integer
                Dim i = LigneCle(lignes, debut, lpKeyName, fin)
                If i >= 0 Then lignes(i) = ligne Else lignes.Insert(fin + 1, ligne)
            End If
            File.WriteAllText(fichier, String.Join(vbCrLf, lignes), Ansi)
            Return 1
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads win.ini, in the Windows directory.
    ''' </summary>
    Public Function GetProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer) As Integer
        Return GetPrivateProfileString(lpAppName, lpKeyName, lpDefault, lpReturnedString, nSize, "win.ini")
    End Function

End Module
