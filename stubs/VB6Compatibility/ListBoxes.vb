' Stand-in for the VB6 DriveListBox, DirListBox and FileListBox controls of
' Microsoft.VisualBasic.Compatibility.VB6: they list the real drives, folders and files of the
' machine. Off Windows, a path given as "c:\dossier\sous" is read as "/dossier/sous" and the only
' drive is "/", as Environment.GetLogicalDrives reports it.

Namespace VB6

    Friend Module Chemins
        ''' <summary>The full local path of a name that may carry a drive letter and backslashes.</summary>
        Friend Function CheminLocal(ByVal Nom As String) As String
            If System.IO.Path.DirectorySeparatorChar <> "\"c Then
                If Nom.Length >= 2 AndAlso Nom(1) = ":"c AndAlso Char.IsLetter(Nom(0)) Then Nom = Nom.Substring(2)
                Nom = Nom.Replace("\"c, "/"c)
                If Nom = "" Then Nom = "/"
            ElseIf Nom.Length = 2 AndAlso Nom(1) = ":"c Then
                Nom &= "\"
            End If
            Nom = System.IO.Path.GetFullPath(Nom)
            If Nom.Length > System.IO.Path.GetPathRoot(Nom).Length Then Nom = Nom.TrimEnd(System.IO.Path.DirectorySeparatorChar)
            Return Nom
        End Function
    End Module

    ''' <summary>The drives of the machine; Drive reads or chooses the selected one.</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each d As String In Environment.GetLogicalDrives()
                Items.Add(d.ToLowerInvariant())
            Next
            Dim courant As String = System.IO.Path.GetPathRoot(Environment.CurrentDirectory).ToLowerInvariant()
            SelectedIndex = Items.IndexOf(courant)
        End Sub

        Public Property Drive() As String
            Get
                Return If(SelectedIndex < 0, "", CStr(Items(SelectedIndex)))
            End Get
            Set(ByVal value As String)
                For i As Integer = 0 To Items.Count - 1
                    If value <> "" AndAlso CStr(Items(i)).StartsWith(value.ToLowerInvariant()) Then
                        SelectedIndex = i
                        Exit Property
                    End If
                Next
                Err.Raise(68, "DriveListBox", "Périphérique non disponible")
            End Set
        End Property
    End Class

    ''' <summary>The current folder, its parents and its subfolders; a double click opens a folder.
    ''' Change is raised when Path changes.</summary>
    Public Class DirListBox
        Inherits ListBox

        Public Event Change As EventHandler
        Private m_Path As String = ""
        Private ReadOnly m_Chemins As New List(Of String)

        Public Sub New()
            Path = Environment.CurrentDirectory
        End Sub

        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                Dim nouveau As String = CheminLocal(value)
                If Not System.IO.Directory.Exists(nouveau) Then Err.Raise(76, "DirListBox", "Chemin d'accès introuvable")
                Dim change As Boolean = (nouveau <> m_Path)
                m_Path = nouveau
                Remplir()
                If change Then RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub Remplir()
            Dim parents As New List(Of String)
            Dim d As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(m_Path)
            While d IsNot Nothing
                parents.Insert(0, d.FullName)
                d = d.Parent
            End While
            BeginUpdate()
            Items.Clear()
            m_Chemins.Clear()
            For i As Integer = 0 To parents.Count - 1
                m_Chemins.Add(parents(i))
                Items.Add(New String(" "c, 2 * i) & If(i = 0, parents(i), System.IO.Path.GetFileName(parents(i))))
            Next
            Dim sous As String() = New String() {}
            Try
                sous = System.IO.Directory.GetDirectories(m_Path)
            Catch ex As UnauthorizedAccessException
            End Try
            Array.Sort(sous, StringComparer.OrdinalIgnoreCase)
            For Each s As String In sous
                m_Chemins.Add(s)
                Items.Add(New String(" "c, 2 * parents.Count) & System.IO.Path.GetFileName(s))
            Next
            SelectedIndex = parents.Count - 1
            EndUpdate()
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex >= 0 Then Path = m_Chemins(SelectedIndex)
        End Sub
    End Class

    ''' <summary>The files of Path that match Pattern (several patterns separated by ";"), hidden
    ''' and system files left out.</summary>
    Public Class FileListBox
        Inherits ListBox

        Private m_Path As String = ""
        Private m_Pattern As String = "*.*"

        Public Sub New()
            Path = Environment.CurrentDirectory
        End Sub

        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                Dim nouveau As String = CheminLocal(value)
                If Not System.IO.Directory.Exists(nouveau) Then Err.Raise(76, "FileListBox", "Chemin d'accès introuvable")
                m_Path = nouveau
                ' Changing Path raises no PathChange event in this stub, while the VB6 FileListBox
                ' raises one.
                Remplir()
            End Set
        End Property

        Public Property Pattern() As String
            Get
                Return m_Pattern
            End Get
            Set(ByVal value As String)
                m_Pattern = value
                ' Setting Pattern raises no PatternChange event in this stub, unlike the VB6
                ' FileListBox.
                Remplir()
            End Set
        End Property

        Private Sub Remplir()
            Dim noms As New List(Of String)
            For Each motif As String In m_Pattern.Split(";"c)
                If motif.Trim() = "" Then Continue For
                For Each f As String In System.IO.Directory.GetFiles(m_Path, motif.Trim())
                    Dim nom As String = System.IO.Path.GetFileName(f)
                    ' Hidden and system files are always left out in this stub. The VB6
                    ' FileListBox leaves them out only while its Hidden and System properties are
                    ' False, which is their default.
                    If (System.IO.File.GetAttributes(f) And (System.IO.FileAttributes.Hidden Or System.IO.FileAttributes.System)) = 0 AndAlso Not noms.Contains(nom) Then noms.Add(nom)
                Next
            Next
            noms.Sort(StringComparer.OrdinalIgnoreCase)
            BeginUpdate()
            Items.Clear()
            For Each nom As String In noms
                Items.Add(nom)
            Next
            EndUpdate()
        End Sub
    End Class

End Namespace
