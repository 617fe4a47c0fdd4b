' Stand-in for the Scripting runtime (scrrun.dll): FileSystemObject with its Folder, File, Drive and
' TextStream objects, over System.IO. Only the members the program calls are here. Windows names
' are read as the file system would: backslashes and a drive letter ("c:\a\b" is "/a/b" off
' Windows), trailing spaces and dots of a name dropped. Errors carry the numbers the scripting
' runtime gives (53 file not found, 58 already exists, 70 permission denied, 76 path not found).

Public Enum IOMode
    ForReading = 1
    ForWriting = 2
    ForAppending = 8
End Enum

Public Enum Tristate
    TristateUseDefault = -2
    TristateTrue = -1
    TristateFalse = 0
End Enum

' The file attribute enumeration, under the name the type library gives it.
Public Enum __MIDL___MIDL_itf_scrrun_0000_0000_0001
    Normal = 0
    [ReadOnly] = 1
    Hidden = 2
    System = 4
    Volume = 8
    Directory = 16
    Archive = 32
    [Alias] = 1024
    Compressed = 2048
End Enum

Public Class FileSystemObject

    ''' <summary>The local full path of a Windows-style name.</summary>
    Friend Shared Function Chemin(ByVal Nom As String) As String
        If Path.DirectorySeparatorChar <> "\"c Then
            If Nom.Length >= 2 AndAlso Nom(1) = ":"c AndAlso Char.IsLetter(Nom(0)) Then Nom = Nom.Substring(2)
            Nom = Nom.Replace("\"c, "/"c)
            If Nom = "" Then Nom = "/"
        End If
        Nom = Path.GetFullPath(Nom)
        Dim racine As Integer = Path.GetPathRoot(Nom).Length
        While Nom.Length > racine AndAlso (Nom.EndsWith(" ") OrElse Nom.EndsWith(".") OrElse Nom.EndsWith(Path.DirectorySeparatorChar))
            Nom = Nom.Substring(0, Nom.Length - 1)
        End While
        Return Nom
    End Function

    ''' <summary>Runs a file system action; its failure is raised under the scripting runtime's number.</summary>
    Private Shared Sub Essai(ByVal Action As Action)
        Try
            Action()
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            If TypeOf ex Is FileNotFoundException Then Err.Raise(53, "FileSystemObject", ex.Message)
            If TypeOf ex Is DirectoryNotFoundException Then Err.Raise(76, "FileSystemObject", ex.Message)
            Err.Raise(70, "FileSystemObject", ex.Message)
        End Try
    End Sub

    ''' <summary>The local path of a file that must exist (error 53).</summary>
    Private Shared Function FichierExistant(ByVal Nom As String) As String
        Nom = Chemin(Nom)
        If Not IO.File.Exists(Nom) Then Err.Raise(53, "FileSystemObject", "Fichier introuvable")
        Return Nom
    End Function

    ''' <summary>The local path of a folder that must exist (error 76).</summary>
    Private Shared Function DossierExistant(ByVal Nom As String) As String
        Nom = Chemin(Nom)
        If Not IO.Directory.Exists(Nom) Then Err.Raise(76, "FileSystemObject", "Chemin d'accès introuvable")
        Return Nom
    End Function

    ''' <summary>Where a file goes: a folder stands for the same name in it.</summary>
    Private Shared Function CheminCible(ByVal Origine As String, ByVal Destination As String) As String
        Dim nom As String = Chemin(Destination)
        Return If(IO.Directory.Exists(nom), IO.Path.Combine(nom, IO.Path.GetFileName(Origine)), nom)
    End Function

    Public Function FileExists(ByVal FileSpec As String) As Boolean
        Return IO.File.Exists(Chemin(FileSpec))
    End Function

    Public Function FolderExists(ByVal FolderSpec As String) As Boolean
        Return Directory.Exists(Chemin(FolderSpec))
    End Function

    Public Function DriveExists(ByVal DriveSpec As String) As Boolean
        ' A bare drive letter such as "d" is a relative name here and resolves under the current
        ' directory, so it tests the current drive, where the scripting runtime reads it as drive
        ' D.
        Dim racine As String = Path.GetPathRoot(Chemin(DriveSpec))
        For Each d As DriveInfo In DriveInfo.GetDrives()
            If String.Equals(d.Name, racine, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Public Function GetFile(ByVal FilePath As String) As File
        Return New File(FichierExistant(FilePath))
    End Function

    Public Function GetFolder(ByVal FolderPath As String) As Folder
        Return New Folder(DossierExistant(FolderPath))
    End Function

    Public Function GetDrive(ByVal DriveSpec As String) As Drive
        If Not DriveExists(DriveSpec) Then Err.Raise(68, "FileSystemObject", "Périphérique non disponible")
        Return New Drive(Path.GetPathRoot(Chemin(DriveSpec)))
    End Function

    Public Function CreateFolder(ByVal Path As String) As Folder
        Dim nom As String = Chemin(Path)
        If IO.Directory.Exists(nom) OrElse IO.File.Exists(nom) Then Err.Raise(58, "FileSystemObject", "Le fichier existe déjà")
        ' CreateDirectory also makes any missing parent folders, where the scripting runtime
        ' raises error 76 when the parent folder does not exist.
        IO.Directory.CreateDirectory(nom)
        Return New Folder(nom)
    End Function

    ''' <summary>Deletes a file, or every file that matches the wildcards of the last name.</summary>
    Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
        Dim nom As String = Chemin(FileSpec)
        Dim motif As String = IO.Path.GetFileName(nom)
        Dim fichiers As String()
        If motif.IndexOfAny(New Char() {"*"c, "?"c}) >= 0 Then
            fichiers = IO.Directory.GetFiles(DossierExistant(IO.Path.GetDirectoryName(nom)), motif)
        Else
            fichiers = If(IO.File.Exists(nom), New String() {nom}, New String() {})
        End If
        If fichiers.Length = 0 Then Err.Raise(53, "FileSystemObject", "Fichier introuvable")
        Essai(Sub() Array.ForEach(fichiers, AddressOf IO.File.Delete))
    End Sub

    Public Sub DeleteFolder(ByVal FolderSpec As String, Optional ByVal Force As Boolean = False)
        ' Wildcards are not expanded and Force is unused; the scripting runtime accepts wildcards
        ' in the last name of FolderSpec and uses Force for read-only contents.
        Dim nom As String = DossierExistant(FolderSpec)
        Essai(Sub() IO.Directory.Delete(nom, True))
    End Sub

    Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
        ' Source must name one existing file, where the scripting runtime also accepts wildcards
        ' in its last name.
        Dim origine As String = FichierExistant(Source)
        Dim cible As String = CheminCible(origine, Destination)
        If IO.File.Exists(cible) AndAlso Not OverWriteFiles Then Err.Raise(58, "FileSystemObject", "Le fichier existe déjà")
        Essai(Sub() IO.File.Copy(origine, cible, True))
    End Sub

    ''' <summary>Moves or renames a file; a move onto its own name changes nothing.</summary>
    Public Sub MoveFile(ByVal Source As String, ByVal Destination As String)
        ' Source must name one existing file, where the scripting runtime also accepts wildcards
        ' in its last name.
        Dim origine As String = FichierExistant(Source)
        Dim cible As String = CheminCible(origine, Destination)
        If cible = origine Then Exit Sub
        If IO.File.Exists(cible) Then Err.Raise(58, "FileSystemObject", "Le fichier existe déjà")
        Essai(Sub() IO.File.Move(origine, cible))
    End Sub

    Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As IOMode = IOMode.ForReading,
            Optional ByVal Create As Boolean = False, Optional ByVal Format As Tristate = Tristate.TristateFalse) As TextStream
        Dim nom As String = If(Create, Chemin(FileName), FichierExistant(FileName))
        Dim mode As FileMode = If(IOMode = IOMode.ForReading, FileMode.Open, If(IOMode = IOMode.ForWriting, FileMode.Create, FileMode.Append))
        Dim acces As FileAccess = If(IOMode = IOMode.ForReading, FileAccess.Read, FileAccess.Write)
        Dim flux As TextStream = Nothing
        Essai(Sub() flux = New TextStream(New FileStream(nom, mode, acces, FileShare.Read)))
        Return flux
    End Function

End Class

Public Class TextStream
    Private ReadOnly m_Flux As FileStream

    Friend Sub New(ByVal Flux As FileStream)
        m_Flux = Flux
    End Sub

    Public Sub Close()
        m_Flux.Close()
    End Sub
End Class

Public Class File
    Private ReadOnly m_Info As FileInfo

    Friend Sub New(ByVal Nom As String)
        m_Info = New FileInfo(Nom)
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_Info.Name
        End Get
    End Property

    ''' <summary>The attribute bits the scripting runtime knows (a plain file is 0).</summary>
    Public ReadOnly Property Attributes() As __MIDL___MIDL_itf_scrrun_0000_0000_0001
        Get
            Return CType(CInt(m_Info.Attributes) And &HC37, __MIDL___MIDL_itf_scrrun_0000_0000_0001)
        End Get
    End Property

    Public ReadOnly Property DateCreated() As Date
        Get
            Return m_Info.CreationTime
        End Get
    End Property

    Public ReadOnly Property DateLastModified() As Date
        Get
            Return m_Info.LastWriteTime
        End Get
    End Property

    Public ReadOnly Property DateLastAccessed() As Date
        Get
            Return m_Info.LastAccessTime
        End Get
    End Property

    ''' <summary>No file-type registry here: the type is named from the extension ("TXT File").</summary>
    Public ReadOnly Property Type() As String
        Get
            Dim ext As String = m_Info.Extension.TrimStart("."c).ToUpperInvariant()
            Return If(ext = "", "File", ext & " File")
        End Get
    End Property

    Public ReadOnly Property Size() As Double
        Get
            Return m_Info.Length
        End Get
    End Property
End Class

Public Class Folder
    Private ReadOnly m_Info As DirectoryInfo

    Friend Sub New(ByVal Nom As String)
        m_Info = New DirectoryInfo(Nom)
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_Info.Name
        End Get
    End Property

    Public ReadOnly Property DateLastModified() As Date
        Get
            Return m_Info.LastWriteTime
        End Get
    End Property

    ''' <summary>The bytes of every file below the folder.</summary>
    Public ReadOnly Property Size() As Double
        Get
            Dim total As Double = 0
            For Each f As FileInfo In m_Info.GetFiles("*", SearchOption.AllDirectories)
                total += f.Length
            Next
            Return total
        End Get
    End Property

    ''' <summary>
    ''' A List indexed by position, where the scripting runtime's Files collection is keyed by file
    ''' name.
    ''' </summary>
    Public ReadOnly Property Files() As List(Of File)
        Get
            Dim liste As New List(Of File)
            For Each f As FileInfo In m_Info.GetFiles()
                liste.Add(New File(f.FullName))
            Next
            Return liste
        End Get
    End Property

    Public ReadOnly Property SubFolders() As List(Of Folder)
        Get
            Dim liste As New List(Of Folder)
            For Each d As DirectoryInfo In m_Info.GetDirectories()
                liste.Add(New Folder(d.FullName))
            Next
            Return liste
        End Get
    End Property
End Class

Public Class Drive
    Private ReadOnly m_Info As DriveInfo

    Friend Sub New(ByVal Racine As String)
        m_Info = New DriveInfo(Racine)
    End Sub

    Public ReadOnly Property AvailableSpace() As Double
        Get
            Return m_Info.AvailableFreeSpace
        End Get
    End Property

    Public ReadOnly Property FreeSpace() As Double
        Get
            Return m_Info.TotalFreeSpace
        End Get
    End Property

    Public ReadOnly Property TotalSize() As Double
        Get
            Return m_Info.TotalSize
        End Get
    End Property
End Class
