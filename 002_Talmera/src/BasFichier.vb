' Wraps file, folder and drive operations on Windows paths around one shared
' Scripting.FileSystemObject, a few Win32 file-time calls and System.IO. Many public routines
' check that the target exists and then hand the work to a private zzz counterpart, which reports
' failures through MssgErreur instead of raising them. Most paths first pass through
' zzzNomCompletFichier, which makes relative input absolute and turns a bare drive or a trailing
' backslash into a "*.*" pattern. ExtraitRepertoire, ExtraitDisque and the listing, copy and
' delete routines all build on that normalized form. Option Compare Text makes string = and <>
' tests, and InStr calls without an explicit method, ignore case, as Windows file names do.
Option Compare Text
Module BasFichier
    
    ''' <summary>
    ''' Mirrors the Win32 SYSTEMTIME layout: eight 16-bit fields in this exact order.
    ''' SystemTimeToFileTime reads it field by field, so reordering or retyping a field would
    ''' corrupt the conversion.
    ''' </summary>
    Public Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMillisecs As Short
    End Structure
    ''' <summary>
    ''' Holds the 64-bit Win32 FILETIME count of 100-nanosecond intervals as its low and high 32-bit
    ''' halves, in the order the API expects.
    ''' </summary>
    Public Structure FileTime
        Dim dwLowDate As Integer
        Dim dwHighDate As Integer
    End Structure

    ''' <summary>
    ''' Converts a local date to a UTC FILETIME. The date is split into a SYSTEMTIME with
    ''' milliseconds left at 0, SystemTimeToFileTime turns it into ticks, and
    ''' LocalFileTimeToFileTime shifts that to UTC, writing straight into the function's return
    ''' value.
    ''' </summary>
    Public Function CVDateFileTime(ByRef Sdate As Object) As FileTime
        Dim systemtime2 As SYSTEMTIME
        Dim FileTime1 As FileTime
        systemtime2.wYear = Year(Sdate)
        systemtime2.wMonth = Month(Sdate)
        systemtime2.wDay = Microsoft.VisualBasic.DateAndTime.Day(Sdate)
        ' Weekday counts Sunday as 1 by default, so subtracting one gives the Win32 numbering,
        ' where Sunday is 0.
        systemtime2.wDayOfWeek = Weekday(Sdate) - 1
        systemtime2.wHour = Hour(Sdate)
        systemtime2.wMinute = Minute(Sdate)
        systemtime2.wSecond = Second(Sdate)
        'Conversion de la date en filetime
        Dim a As Integer = SystemTimeToFileTime(systemtime2, FileTime1)
        'Conversion de l'heure locale en heure universelle
        a = LocalFileTimeToFileTime(FileTime1, CVDateFileTime)

    End Function

    ''' <summary>
    ''' Win32 constant values passed to CreateFile in zzzEcritureParametresFichier.
    ''' </summary>
    Private Const FILE_SHARE_READ As Integer = 1
    Private Const FILE_SHARE_WRITE As Integer = 2
    Private Const OPEN_EXISTING As Short = 3
    Private Const GENERIC_WRITE As Integer = &H40000000

    ''' <summary>
    ''' A single FileSystemObject created with the module and shared by the routines below.
    ''' Existence tests, listing, deletes, moves, copies and drive queries all go through it.
    ''' </summary>
    Public Fso As Scripting.FileSystemObject = New Scripting.FileSystemObject
    ''' <summary>
    ''' A snapshot of a file's size, three timestamps and type text, as read by
    ''' zzzLectureParametresFichier. zzzEcritureParametresFichier writes back only the three dates.
    ''' </summary>
    Public Structure TypeParametresFichier
        Dim taille As Decimal
        Dim DateLecture As Date
        Dim DateCreation As Date
        Dim DateEcriture As Date
        Dim Type As String
    End Structure
    Public Structure TypeParametresDisque
        Dim Path As String
        Dim DriveLetter As String
        Dim Type As String
        Dim IsReady As Boolean
        Dim SerialNumber As String
        Dim AvailableSpace As Decimal
        Dim TotalSize As String
        Dim FreeSpace As Decimal
    End Structure

    ''' <summary>
    ''' Bit flags for CompareFichiers and zzzCompareFichiers. Combine them with Or; each test runs
    ''' only when its bit is set.
    ''' </summary>
    Public Const IdCompareFichierTaille As Short = 1
    Public Const IdCompareFichierDate As Short = 2
    Public Const IdCompareFichierBytes As Short = 4

    ''' <summary>
    ''' All three flags together (1 Or 2 Or 4 = 7). This is the default comparison and the full
    ''' check run after a byte copy.
    ''' </summary>
    Public Const IdCompareFichierComplet As Decimal = IdCompareFichierTaille Or IdCompareFichierDate Or IdCompareFichierBytes

    ''' <summary>
    ''' Changes only the last-write time. The presence check reports a missing file first.
    ''' zzzEcritureDateFichier then rewrites all three timestamps, keeping the creation and access
    ''' times it has just read.
    ''' </summary>
    Public Sub EcritureDateFichier(ByRef NomCompletFichier As String, ByRef dateFichier As Date)
        zzzTestPresenceFichierObligatoire(NomCompletFichier)
        zzzEcritureDateFichier(NomCompletFichier, dateFichier)
    End Sub
    ''' <summary>
    ''' Public entry point for the mandatory presence check. A missing file is reported through
    ''' MssgErreur; nothing is returned.
    ''' </summary>
    Public Sub TestPresenceFichierObligatoire(ByRef NomCompletFichier As String)
        zzzTestPresenceFichierObligatoire(NomCompletFichier)
    End Sub
    ''' <summary>
    ''' Tests whether a file name matches a pattern that may end its base name and/or its extension
    ''' with one star, optionally also requiring the same directory. It returns False and fills
    ''' LibelleErreur at the first mismatch. Example: "C:\d\report1.TXT" against "C:\d\rep*.t*"
    ''' gives the prefix "rep" for the name and ".t" for the extension. Both are found at position 1
    ''' with case ignored, so the result is True.
    ''' </summary>
    Public Function CompareNomFichiers(ByRef NomCompletFichier As String, ByRef NomCompletFichierAvecStar As String, ByRef FlgCompareRepertoire As Boolean, Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = False) As Boolean

        Dim Repertoire1, Repertoire2 As String
        Dim nom1, nom2, ext1, ext2 As String
        Dim FlgStar1, FlgStar2 As Boolean
        Dim Libelle As String = ""

        CompareNomFichiers = False
        LibelleErreur = ""
        ' With the directory check on, both directories must exist and must be equal after
        ' normalization by ExtraitRepertoire. A missing one jumps to Err carrying the presence
        ' message.
        If FlgCompareRepertoire Then
            Repertoire1 = ExtraitRepertoire(NomCompletFichier)
            Repertoire2 = ExtraitRepertoire(NomCompletFichierAvecStar)
            If Not zzzTestPresenceRepertoire(Repertoire1, Libelle) Then GoTo Err
            If Not zzzTestPresenceRepertoire(Repertoire2, Libelle) Then GoTo Err
            Libelle = "Les Répertoires des fichiers sont différents :" & Repertoire1 & " , " & Repertoire2
            If Repertoire1 <> Repertoire2 Then GoTo Err
        End If


        ' Both names are split with System.IO.Path. The extension keeps its leading dot and is
        ' empty when the name has none.
        nom1 = System.IO.Path.GetFileNameWithoutExtension(NomCompletFichier)
        ext1 = System.IO.Path.GetExtension(NomCompletFichier)

        nom2 = System.IO.Path.GetFileNameWithoutExtension(NomCompletFichierAvecStar)
        ext2 = System.IO.Path.GetExtension(NomCompletFichierAvecStar)

        ' A star counts as a wildcard only when the first star is also the last character. So
        ' "ab*" becomes the prefix "ab", "a*b" is compared literally, and a lone "*" leaves an
        ' empty prefix.
        FlgStar1 = (InStr(nom2, "*") = Len(nom2)) And (Len(nom2) > 0)
        If FlgStar1 Then nom2 = Left(nom2, Len(nom2) - 1)

        ' GetExtension keeps the dot, so ".t*" keeps ".t" and matches ".txt". For "*.*" the prefix
        ' is ".", and a file with no extension is accepted as well, so every file matches
        ' "*.*".
        FlgStar2 = (InStr(ext2, "*") = Len(ext2)) And (Len(ext2) > 0)
        If FlgStar2 Then ext2 = Left(ext2, Len(ext2) - 1)

        ' Libelle is set before each test so that the Err path reports the step that failed.
        Libelle = "Différence dans le nom : " & nom1 & " , " & nom2
        If FlgStar1 Then
            ' Prefix test: nom1 must start with nom2, ignoring case.
            If InStr(nom1, nom2, CompareMethod.Text) <> 1 Then GoTo Err
        Else
            ' Without a star the names must be equal, with case ignored under Option Compare Text.
            If nom1 <> nom2 Then GoTo Err
        End If

        Libelle = "Différence dans l'extension : " & ext1 & " , " & ext2
        If FlgStar2 Then
            If InStr(ext1, ext2, CompareMethod.Text) <> 1 And Not (ext2 = "." And ext1 = "") Then GoTo Err
        Else
            If ext1 <> ext2 Then GoTo Err
        End If
        CompareNomFichiers = True

        Exit Function
' Every mismatch and every missing directory ends here with the result still False.
' FlgMessageErreur is passed on to MssgErreur.
Err:
        LibelleErreur = "CompareNomFichiers: " & NomCompletFichier & " , " & NomCompletFichierAvecStar & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(LibelleErreur, FlgMessageErreur, False, False)

        Exit Function
    End Function

    ''' <summary>
    ''' Makes sure the name ends with a backslash, adding one only when it is missing. An empty name
    ''' becomes "\", which zzzNomCompletFichier later reads as the root of the current drive.
    ''' </summary>
    Public Function AjouteSlashRepertoire(ByVal NomRepertoire As String) As String

        If NomRepertoire.Length = 0 Then
            AjouteSlashRepertoire = "\"
        ElseIf Right(NomRepertoire, 1) <> "\" Then
            AjouteSlashRepertoire = NomRepertoire & "\"
        Else
            AjouteSlashRepertoire = NomRepertoire
        End If
        Exit Function

    End Function

    ''' <summary>
    ''' Lists the files matching a path or pattern, resetting ListeFichier first. Entries are full
    ''' paths, and slot 0 holds "" when nothing matched, so callers skip empty strings. When the
    ''' directory part does not exist, the problem is reported and the list is not touched.
    ''' </summary>
    Public Sub ListeFichiers(ByRef NomCompletRepertoireouFichierAvecStar As String,
                ByRef ListeFichier() As String, ByRef FlgSousRepertoire As Boolean)
        Dim Libelle As String = ""
        Dim Repertoire As String : Repertoire = ExtraitRepertoire(NomCompletRepertoireouFichierAvecStar)
        If zzzTestPresenceRepertoire(Repertoire, Libelle) Then
            zzzListeFichiers(NomCompletRepertoireouFichierAvecStar, ListeFichier, FlgSousRepertoire, True)
            Exit Sub
        End If
        Libelle = "zzzTestPresenceRepertoireObligatoire: " & NomCompletRepertoireouFichierAvecStar & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Recursive worker. It appends the matching files of one folder to ListeFichiers. With
    ''' FlgSousRepertoire set, it then applies the same file pattern to each subfolder with
    ''' FlgRazListe False, so all results build up in one array.
    ''' </summary>
    Private Sub zzzListeFichiers(ByRef NomCompletRepertoireouFichierAvecStar As String,
                ByRef ListeFichiers() As String, ByRef FlgSousRepertoire As Boolean,
                ByRef FlgRazListe As Boolean)
        Dim i As String
        Dim Libelle As String = ""
        Dim Repertoire As String
        Dim NomComplet As String
        ' Probes slot 0 under Resume Next. If reading it raises an error, or a reset was asked
        ' for, the array is reset to a single empty slot.
        On Error Resume Next
        If ListeFichiers IsNot Nothing Then
            i = ListeFichiers(0)
        End If
        If Err.Number <> 0 Or FlgRazListe Then
            ReDim ListeFichiers(0)
        End If
        On Error GoTo Err
        ' Normalizing first turns a bare folder such as "C:\data\" into "C:\data\*.*". Repertoire
        ' is then "C:\data\" and every file in it is a candidate.
        NomComplet = zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar)
        Repertoire = AjouteSlashRepertoire(ExtraitRepertoire(NomComplet))

        Dim beg As Scripting.Folder = Fso.GetFolder(Repertoire)
        Dim elt2 As Scripting.Folder
        Dim elt As Object
        Dim NomFichier As String
        For Each elt In beg.Files
            NomFichier = Repertoire & elt.name
            ' Keeps files that pass the name match (directory included) and have no attribute set
            ' other than Archive. Read-only, hidden and system files are therefore left out of the
            ' list.
            If CompareNomFichiers(NomFichier, NomComplet, True, Libelle) And (elt.Attributes And Not Scripting.__MIDL___MIDL_itf_scrrun_0000_0000_0001.Archive) = 0 Then
                ' The last slot is reused while it is empty. The first match fills slot 0 and each
                ' later one grows the array by one; with no match the array stays {""}.
                If ListeFichiers(UBound(ListeFichiers)) <> "" Then
                    ReDim Preserve ListeFichiers(UBound(ListeFichiers) + 1)
                End If
                ListeFichiers(UBound(ListeFichiers)) = Repertoire & elt.name
            End If
        Next

        If FlgSousRepertoire Then
            For Each elt2 In beg.SubFolders
                ' Builds the subfolder pattern from the file-name part of the normalized pattern.
                ' For example, "C:\data\*.txt" with subfolder "old" gives "C:\data\old\*.txt".
                NomFichier = Repertoire & AjouteSlashRepertoire(elt2.Name) & System.IO.Path.GetFileName(NomComplet)
                zzzListeFichiers(NomFichier, ListeFichiers, True, False)
            Next
        End If

        Exit Sub
' Errors are reported rather than raised, so the caller continues with whatever the array holds so
' far.
Err:
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzListeFichiers: " & NomCompletRepertoireouFichierAvecStar & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        Exit Sub

    End Sub
    ''' <summary>
    ''' Collects folder paths, each ending in a backslash, under NomCompletRepertoire. All direct
    ''' children of a folder are appended before the routine recurses into them. For C:\a containing
    ''' b\x and c, the order is C:\a\b\, C:\a\c\, C:\a\b\x\.
    ''' </summary>
    Public Sub zzzListeSousRepertoires(ByVal NomCompletRepertoire As String,
                ByRef ListeSousRepertoires() As String, ByRef FlgSousRepertoire As Boolean,
                ByRef FlgRazListe As Boolean)

        Dim beg As Object
        Dim elt As Object, liste As Object, elt2 As Object
        Dim Libelle As String, i As String

        ' Resets to one empty slot when there is no array yet or FlgRazListe is set. Recursive
        ' calls pass False so entries keep building up.
        If ListeSousRepertoires Is Nothing Or FlgRazListe Then
            ReDim ListeSousRepertoires(0)
        End If
        Try
            i = ListeSousRepertoires(0)
        Catch ex As Exception
        End Try
        Try
            Libelle = AjouteSlashRepertoire(NomCompletRepertoire)
            beg = Fso.GetFolder(Libelle)
            liste = beg.SubFolders
            For Each elt In liste
                ' Same append rule as the file listing: an empty last slot is filled before the
                ' array grows.
                If ListeSousRepertoires(UBound(ListeSousRepertoires)) <> "" Then
                    ReDim Preserve ListeSousRepertoires(UBound(ListeSousRepertoires) + 1)
                End If
                ListeSousRepertoires(UBound(ListeSousRepertoires)) =
                                AjouteSlashRepertoire(NomCompletRepertoire) & elt.name & "\"
            Next
            If FlgSousRepertoire Then
                ' Walks the same SubFolders collection again and passes FlgSousRepertoire on, so
                ' the whole tree below is visited depth-first, after each level's own entries.
                For Each elt2 In liste
                    zzzListeSousRepertoires(AjouteSlashRepertoire(NomCompletRepertoire) & elt2.name, ListeSousRepertoires,
                        FlgSousRepertoire, False)
                Next
            End If
        Catch ex As Exception
            ' A failure inside one folder's call is reported and that call returns. The calling
            ' level, having caught nothing, carries on with its remaining subfolders.
            Libelle = ex.Message & " - " & Err.Description
            Libelle = "Erreur n° " & Libelle
            Libelle = "zzzListeSousRepertoires: " & NomCompletRepertoire & " , " & FlgSousRepertoire & vbCrLf & AjouteCrLf(Libelle)
            MssgErreur(Libelle, True, True, True)
        End Try

    End Sub
    ''' <summary>
    ''' Removes one trailing backslash if there is one. "D:\" becomes "D:", which
    ''' zzzNomCompletFichier later expands back to "D:\*.*".
    ''' </summary>
    Public Function SupprimeSlashRepertoire(ByRef NomRepertoire As String) As String

        If Len(NomRepertoire) = 0 Then
            SupprimeSlashRepertoire = ""
        ElseIf Right(NomRepertoire, 1) = "\" Then
            SupprimeSlashRepertoire = Left(NomRepertoire, Len(NomRepertoire) - 1)
        Else
            SupprimeSlashRepertoire = NomRepertoire
        End If
        Exit Function

    End Function

    ''' <summary>
    ''' Deletes a folder only when it exists. The name must end with a backslash for
    ''' zzzEffaceRepertoireOuFichiers to treat it as a folder; otherwise it is handled as a single
    ''' file name.
    ''' </summary>
    Public Sub EffaceRepertoire(ByRef NomCompletRepertoire As String)

        If zzzTestPresenceRepertoire(NomCompletRepertoire) Then
            zzzEffaceRepertoireOuFichiers(NomCompletRepertoire)
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Deletes one file only when it exists; a missing file is silently ignored.
    ''' </summary>
    Public Sub EffaceFichier(ByRef NomCompletFichier As String)

        If zzzTestPresenceFichier(NomCompletFichier) Then
            zzzEffaceRepertoireOuFichiers(NomCompletFichier)
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Passes the pattern straight to FileSystemObject.DeleteFile, which accepts wildcards in the
    ''' last component. Every error, including no file matching, is swallowed.
    ''' </summary>
    Public Sub EffaceFichiers(ByVal NomCompletFichierAvecStar As String)
        Try
            Fso.DeleteFile(NomCompletFichierAvecStar)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes each non-empty entry that still exists. The empty strings left by the listing
    ''' routines are skipped.
    ''' </summary>
    Public Sub EffaceListeFichiers(ByRef ListeFichiers() As String)
        Dim i As Short

        For i = 0 To UBound(ListeFichiers)
            If ListeFichiers(i) <> "" Then
                If zzzTestPresenceFichier(ListeFichiers(i)) Then
                    zzzEffaceRepertoireOuFichiers(ListeFichiers(i))
                End If
            End If
        Next
        Exit Sub

    End Sub

    ''' <summary>
    ''' Chooses the action from the form of the name. A trailing backslash deletes the folder with
    ''' its contents. A star deletes the files zzzListeFichiers matches in that one folder, leaving
    ''' subfolders alone. Anything else deletes a single existing file, and empty input does
    ''' nothing.
    ''' </summary>
    Private Sub zzzEffaceRepertoireOuFichiers(ByRef NomCompletRepertoireouFichierAvecStar As String)

        Dim i As Short
        Dim str As String, st As String, TabFichiers() As String
        On Error GoTo Err
        If NomCompletRepertoireouFichierAvecStar = "" Then
            Exit Sub
        End If
        If Right(NomCompletRepertoireouFichierAvecStar, 1) = "\" Then
            ' effacement du répertoire
            st = SupprimeSlashRepertoire(NomCompletRepertoireouFichierAvecStar)
            If zzzTestPresenceRepertoire(st) Then
                Fso.DeleteFolder(st)
            End If
        ElseIf InStr(NomCompletRepertoireouFichierAvecStar, "*") Then
            ' Files with any attribute other than Archive are not listed, so they survive a
            ' wildcard delete.
            zzzListeFichiers(NomCompletRepertoireouFichierAvecStar, TabFichiers, False, True)
            For i = 0 To UBound(TabFichiers)
                st = TabFichiers(i)
                If st <> "" Then
                    Fso.DeleteFile(st)
                End If
            Next
        Else
            st = NomCompletRepertoireouFichierAvecStar
            If zzzTestPresenceFichier(st) Then
                Fso.DeleteFile(st)
            End If
        End If
        Exit Sub
' Failures are reported through MssgErreur rather than raised, so callers go on after a failed
' delete.
Err:
        str = Err.Number & " - " & Err.Description
        str = "Erreur n° " & str
        str = "zzzEffaceRepertoireOuFichiers: " & st & vbCrLf & AjouteCrLf(str)
        MssgErreur(str, True, True, True)

    End Sub

    ''' <summary>
    ''' Public comparison: both files must exist, then zzzCompareFichiers applies the tests chosen
    ''' in OptionCompareFichier. A False comparison result also falls through into Err, so
    ''' LibelleErreur then holds the detail of the first difference found.
    ''' </summary>
    Public Function CompareFichiers(ByRef NomCompletFichier1 As String, ByRef NomCompletFichier2 As String,
                Optional ByRef OptionCompareFichier As Short = IdCompareFichierComplet,
                Optional ByRef LibelleErreur As String = "",
                Optional ByRef FlgMessageErreur As Boolean = False) As Boolean

        Dim Libelle As String = ""

        CompareFichiers = False
        LibelleErreur = ""
        If Not zzzTestPresenceFichier(NomCompletFichier1, Libelle) Then GoTo Err
        If Not zzzTestPresenceFichier(NomCompletFichier2, Libelle) Then GoTo Err

        CompareFichiers = zzzCompareFichiers(NomCompletFichier1, NomCompletFichier2, OptionCompareFichier, Libelle)
        If CompareFichiers Then Exit Function
Err:
        LibelleErreur = "CompareFichiers:" & NomCompletFichier1 & "   " & NomCompletFichier2 & "   " &
            OptionCompareFichier & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(LibelleErreur, FlgMessageErreur, True, False)

        Exit Function
    End Function

    ''' <summary>
    ''' Returns the size in bytes from FileInfo.Length, widened to Decimal. On error the message is
    ''' shown and 0 is returned.
    ''' </summary>
    Private Function zzzTailleFichier(ByVal NomCompletFichier As String) As Decimal

        zzzTailleFichier = 0
        On Error GoTo Err

        Return New System.IO.FileInfo(NomCompletFichier).Length

Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzTailleFichier: " & NomCompletFichier & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the last-modified time through the FileSystemObject. On failure it returns the
    ''' OLE-automation zero date set on entry.
    ''' </summary>
    Private Function zzzLectureDateFichier(ByRef NomCompletFichier As String) As Date

        zzzLectureDateFichier = Date.FromOADate(0)
        On Error GoTo Err
        Dim fic As Object
        fic = Fso.GetFile(NomCompletFichier)
        Return fic.DateLastModified
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzLectureDateFichier: " & NomCompletFichier & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        Exit Function
    End Function
    ''' <summary>
    ''' SetFileTime in zzzEcritureParametresFichier writes all three timestamps. The current ones
    ''' are therefore read first, and only DateEcriture is replaced.
    ''' </summary>
    Private Sub zzzEcritureDateFichier(ByRef NomCompletFichier As String, ByRef dateFichier As Date)
        Dim ParametresFichier As TypeParametresFichier
        ParametresFichier = zzzLectureParametresFichier(NomCompletFichier)
        ParametresFichier.DateEcriture = dateFichier
        zzzEcritureParametresFichier(ParametresFichier, NomCompletFichier)
    End Sub
    ''' <summary>
    ''' Folder counterpart of zzzLectureDateFichier. The name gets a trailing backslash before
    ''' GetFolder, and the zero date is returned on failure.
    ''' </summary>
    Private Function zzzLectureDateRepertoire(ByRef NomCompletRepertoire As String) As Date

        zzzLectureDateRepertoire = Date.FromOADate(0)
        On Error GoTo Err
        Dim Repertoire As Object
        Repertoire = Fso.GetFolder(AjouteSlashRepertoire(NomCompletRepertoire))
        Return Repertoire.DateLastModified
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzLectureDateRepertoire: " & NomCompletRepertoire & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        Exit Function
    End Function

    ''' <summary>
    ''' Returns the drive's total capacity in bytes from the FileSystemObject Drive, or 0 on
    ''' failure.
    ''' </summary>
    Private Function zzzTailleMaxDisque(ByRef NomCompletDisque As String) As Decimal

        zzzTailleMaxDisque = 0
        On Error GoTo Err
        Dim Disque As Object
        Disque = Fso.GetDrive(NomCompletDisque)
        Return Disque.TotalSize
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzTailleMaxDisque   " & NomCompletDisque & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the drive's free space in bytes from the FileSystemObject Drive, or 0 on failure.
    ''' </summary>
    Private Function zzzTailleLibreDisque(ByRef NomCompletDisque As String) As Decimal

        zzzTailleLibreDisque = 0
        On Error GoTo Err
        Dim Disque As Object
        Disque = Fso.GetDrive(NomCompletDisque)
        Return Disque.FreeSpace

Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzTailleLibreDisque: " & NomCompletDisque & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Function
    End Function

    ''' <summary>
    ''' Runs the chosen tests in the order size, date, bytes, and stops at the first difference,
    ''' leaving its description in LibelleErreur. It returns True only when every chosen test
    ''' passes. An exception is reported and leaves the result False.
    ''' </summary>
    Private Function zzzCompareFichiers(ByRef NomCompletFichier1 As String, ByRef NomCompletFichier2 As String,
                ByRef OptionCompareFichier As Short,
                ByRef LibelleErreur As String) As Boolean
        Dim NumFichier1, NumFichier2 As Short
        Dim Libelle As String
        Try
            zzzCompareFichiers = False
            LibelleErreur = ""
            ' And on two integers gives a nonzero mask when the flag is set, which converts to
            ' True.
            If OptionCompareFichier And IdCompareFichierTaille Then
                Dim TailleFichier1 As Decimal = zzzTailleFichier(NomCompletFichier1)
                Dim TailleFichier2 As Decimal = zzzTailleFichier(NomCompletFichier2)
                Libelle = "Différence de taille   -   Taille Fichier1: " & TailleFichier1 & "  Taille Fichier2: " & TailleFichier2
                If TailleFichier1 <> TailleFichier2 Then
                    LibelleErreur = Libelle
                    zzzCompareFichiers = False
                    Exit Function
                End If
            End If

            If OptionCompareFichier And IdCompareFichierDate Then
                Dim DateFichier1 As Date = zzzLectureDateFichier(NomCompletFichier1)
                Dim DateFichier2 As Date = zzzLectureDateFichier(NomCompletFichier2)
                Libelle = "Différence de date   -   Date Fichier1: " & DateFichier1 & "  Date Fichier2: " & DateFichier2
                ' Dates are compared as OLE-automation day counts against a small fixed tolerance
                ' rather than for equality. A gap smaller than that fraction of a day counts as
                ' the same date.
                If Math.Abs(DateFichier1.ToOADate - DateFichier2.ToOADate) > 0.00005787104017407609 Then
                    LibelleErreur = Libelle
                    zzzCompareFichiers = False
                    Exit Function
                End If
            End If

            If OptionCompareFichier And IdCompareFichierBytes Then
                Dim Bytes1(), Bytes2() As Byte
                Dim l As Integer, n As Integer

                ' Both files are opened read-only, in shared binary mode, on free VB file numbers.
                ' They are closed on a byte mismatch or after the Try block.
                NumFichier1 = FreeFile()
                FileOpen(NumFichier1, NomCompletFichier1, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                NumFichier2 = FreeFile()
                FileOpen(NumFichier2, NomCompletFichier2, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

                ' Only the length of the shorter file is compared byte by byte. A difference in
                ' length is left to the size test.
                l = LOF(NumFichier1)
                If l > LOF(NumFichier2) Then l = LOF(NumFichier2)

                While l <> 0
                    ' Each chunk holds at most 10001 bytes (indices 0 to 10000). Example: l =
                    ' 25000 reads 10001, 10001, then 4998 bytes, and l reaches 0.
                    If l > 10001 Then
                        ReDim Bytes1(10000)
                    Else
                        ReDim Bytes1(l - 1)
                    End If
                    ReDim Bytes2(UBound(Bytes1))
                    l = l - UBound(Bytes1) - 1

                    ' FileGet fills the whole array from the current position, so both files move
                    ' forward in step, one chunk at a time.
                    FileGet(NumFichier1, Bytes1)
                    FileGet(NumFichier2, Bytes2)
                    For n = 0 To UBound(Bytes1)
                        If Bytes1(n) <> Bytes2(n) Then Exit For
                    Next
                    ' Exit For leaves n at the first differing index, counted from the start of
                    ' the current chunk. A full pass with no difference leaves n one past UBound.
                    If n <= UBound(Bytes1) Then
                        Libelle = "Difference à l'octet n° " & n & " : " & Bytes1(n) & " - " & Bytes2(n)
                        LibelleErreur = Libelle
                        zzzCompareFichiers = False
                        FileClose(NumFichier1, NumFichier2)
                        Exit Function
                    End If
                End While
                If l <> 0 Then
                    Libelle = "Différence à la fin du fichier" & ": EOF(n1): " & EOF(NumFichier1) & "   EOF(n2): " & EOF(NumFichier2) & "   n: " & l
                    LibelleErreur = Libelle
                    zzzCompareFichiers = False
                    Exit Function
                End If
            End If

            zzzCompareFichiers = True
        Catch ex As Exception
            Libelle = Err.Number & " - " & Err.Description
            Libelle = "Erreur n° " & Libelle
            Libelle = "zzzCompareFichiers: " & NomCompletFichier1 & " , " & NomCompletFichier2 & " , " & OptionCompareFichier & vbCrLf & AjouteCrLf(Libelle)
            MssgErreur(Libelle, True, True, True)
        End Try
        Try
            ' Closes both files on every path that reaches this point; any error raised by this
            ' close is ignored.
            FileClose(NumFichier1, NumFichier2)
        Catch ex As Exception

        End Try

        Exit Function

    End Function
    ''' <summary>
    ''' Copies the timestamps from one file to another. Size and type are read but not written.
    ''' </summary>
    Private Sub zzzCopieParametresFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
        Dim ParametresFichiers As TypeParametresFichier
        ParametresFichiers = zzzLectureParametresFichier(NomCompletOrigine)
        zzzEcritureParametresFichier(ParametresFichiers, NomCompletDestination)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs the mandatory presence check before reading the file's last-write time.
    ''' </summary>
    Public Function LectureDateFichier(ByRef NomCompletFichier As String) As Date

        zzzTestPresenceFichierObligatoire(NomCompletFichier)
        Return zzzLectureDateFichier(NomCompletFichier)
    End Function
    ''' <summary>
    ''' The date is read after the presence report whatever that report found. A missing folder
    ''' gives the zero date from zzzLectureDateRepertoire.
    ''' </summary>
    Public Function LectureDateRepertoire(ByRef NomCompletRepertoire As String,
            Optional ByRef LibelleErreur As String = "",
            Optional ByRef FlgMessageErreur As Boolean = True) As Date

        TestPresenceRepertoire(NomCompletRepertoire, LibelleErreur, FlgMessageErreur)
        Return zzzLectureDateRepertoire(NomCompletRepertoire)
    End Function

    ''' <summary>
    ''' Runs the mandatory presence check, then returns size, dates and type.
    ''' </summary>
    Public Function LectureParametresFichier(ByRef NomCompletFichier As String) As TypeParametresFichier
        zzzTestPresenceFichierObligatoire(NomCompletFichier)
        Return zzzLectureParametresFichier(NomCompletFichier)

    End Function

    ''' <summary>
    ''' Runs the mandatory presence check, then writes the three timestamps held in
    ''' ParametresFichier.
    ''' </summary>
    Public Sub EcritureParametresFichier(ByRef ParametresFichier As TypeParametresFichier, ByRef NomCompletFichier As String)

        zzzTestPresenceFichierObligatoire(NomCompletFichier)
        zzzEcritureParametresFichier(ParametresFichier, NomCompletFichier)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Reads creation, last-write and last-access times, type and size from the FileSystemObject
    ''' File. On error, fields already filled keep their values and the rest keep their defaults.
    ''' </summary>
    Private Function zzzLectureParametresFichier(ByRef NomCompletFichier As String) As TypeParametresFichier

        zzzLectureParametresFichier = New TypeParametresFichier
        On Error GoTo Err

        With zzzLectureParametresFichier
            Dim Fichier As Object
            Fichier = Fso.GetFile(NomCompletFichier)
            .DateCreation = Fichier.DateCreated
            .DateEcriture = Fichier.DateLastModified
            .DateLecture = Fichier.DateLastAccessed
            .Type = Fichier.Type
            .taille = Fichier.Size

        End With
        Exit Function
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzLectureParametresFichier: " & NomCompletFichier & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Function
    End Function

    Private Function zzzLectureParametresDisque(ByRef NomCompletDisque As String) As TypeParametresDisque

        zzzLectureParametresDisque = New TypeParametresDisque

        On Error GoTo Err

        With zzzLectureParametresDisque
            Dim fic As Scripting.Drive
            fic = Fso.GetDrive(NomCompletDisque)
            .AvailableSpace = fic.AvailableSpace
            .DriveLetter = fic.AvailableSpace
            .FreeSpace = fic.AvailableSpace
            .IsReady = fic.AvailableSpace
            .Path = fic.AvailableSpace
            .IsReady = fic.AvailableSpace
            .IsReady = fic.AvailableSpace
            .IsReady = fic.AvailableSpace
            .IsReady = fic.AvailableSpace
        End With
        Exit Function
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzLectureParametresDisque: " & NomCompletDisque & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        Exit Function
    End Function

    ''' <summary>
    ''' Writes the three dates through Win32. CreateFile opens the existing file for writing to get
    ''' a handle. SetFileTime stores creation, last-access and last-write times, in that argument
    ''' order, after CVDateFileTime turns each local date into UTC. CloseHandle then releases the
    ''' handle.
    ''' </summary>
    Private Sub zzzEcritureParametresFichier(ByRef ParametresFichier As TypeParametresFichier, ByRef NomCompletFichier As String)

        On Error GoTo Err

        With ParametresFichier
            Dim Fichier As Object
            ' GetFile raises an error for a missing file, which sends control to Err before any
            ' handle is opened.
            Fichier = Fso.GetFile(NomCompletFichier)
            Dim Handle As Integer
            Dim l As Integer
            Handle = CreateFile(NomCompletFichier, GENERIC_WRITE, OPEN_EXISTING, 0, OPEN_EXISTING, 0, 0)
            l = SetFileTime(Handle, CVDateFileTime(.DateCreation), CVDateFileTime(.DateLecture), CVDateFileTime(.DateEcriture))
            l = CloseHandle(Handle)
        End With
        Exit Sub
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzEcritureParametresFichier: " & NomCompletFichier & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Uses System.IO.File.Copy without overwrite, so the destination must not already exist.
    ''' zzzCopieFichier deletes the temporary name beforehand.
    ''' </summary>
    Private Sub zzzCopieFichierBytes(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
        Dim NumFichierOrigine, NumFichierDestination As Short
        On Error GoTo Err
        System.IO.File.Copy(NomCompletOrigine, NomCompletDestination)
        Exit Sub
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzCopieFichierBytes: " & NomCompletOrigine & " , " & NomCompletDestination & vbCrLf &
            AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        On Error Resume Next
        FileClose(NumFichierOrigine)
        FileClose(NumFichierDestination)

        Exit Sub
    End Sub

    ''' <summary>
    ''' Copies through the FileSystemObject with overwrite set, so an existing destination is
    ''' replaced.
    ''' </summary>
    Private Sub zzzCopieFichierFso(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
        On Error GoTo Err
        Fso.CopyFile(NomCompletOrigine, NomCompletDestination, True)
        Exit Sub
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzCopieFichierFso: " & NomCompletOrigine & " , " & NomCompletDestination & vbCrLf &
            AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Deletes one file only if it exists, reporting any delete failure through MssgErreur.
    ''' </summary>
    Private Sub zzzEffaceFichier(ByRef NomCompletFichier As String)

        On Error GoTo Err
        If zzzTestPresenceFichier(NomCompletFichier) Then
            Fso.DeleteFile(NomCompletFichier)
        End If
        Exit Sub
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzEffaceFichier: " & NomCompletFichier & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Returns the root of the normalized path. "D:\a\b.txt" gives "D:\", and "\\srv\share\f.txt"
    ''' gives "\\srv\", up to the backslash after the machine name. Relative input gets the current
    ''' directory's drive through zzzNomCompletFichier.
    ''' </summary>
    Public Function ExtraitDisque(ByRef NomCompletRepertoireouFichierAvecStar As String) As String
        Dim i As Short
        Dim Libelle As String = ""
        Dim str As String
        ExtraitDisque = ""
        str = zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar)
        If Mid(str, 2, 1) = ":" Then
            ExtraitDisque = Left(str, 2) & "\"
        ElseIf Left(str, 2) = "\\" Then
            ' The search starts at position 3 to skip the leading "\\". If there is no backslash
            ' after the machine name, the problem is reported and "" is returned.
            i = InStr(3, str, "\")
            If i = 0 Then
                GoTo Err
            End If
            ExtraitDisque = Left(str, i)
        Else
            Libelle = "Impossible d'extraire Disque"
            GoTo Err
        End If
        Exit Function
Err:

        Libelle = "ExtraitDisque: " & NomCompletRepertoireouFichierAvecStar & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Function

    End Function


    ''' <summary>
    ''' Returns the last folder name in the file's directory: "D:\Rep\Sub\f.txt" gives "Sub". For a
    ''' file at the root, "D:\f.txt" reduces to "D:", which has no backslash, so the result is "".
    ''' </summary>
    Public Function ExtraitNomRepertoire(ByRef NomCompletFichier As String) As String

        Dim i, j As Short
        Dim Libelle As String
        Libelle = SupprimeSlashRepertoire(ExtraitRepertoire(NomCompletFichier))
        ExtraitNomRepertoire = ""
        j = 0
        While True
            ' Each backslash found moves j forward and keeps the text after it. When the loop
            ' ends, the result holds the text after the last backslash.
            i = InStr(j + 1, Libelle, "\")
            If i = 0 Then Exit While
            j = i
            ExtraitNomRepertoire = Mid(Libelle, j + 1)
        End While

        Exit Function
    End Function

#Region "Fonctions de test"
    ''' <summary>
    ''' Debug helper that prints ExtraitRepertoire's output for one input to the Immediate window.
    ''' </summary>
    Private Function xxxTestExtraitRepertoire(ByRef nom As String) As String

        Debug.Print("ExtraitRepertoire(""" & nom & """) = """ & ExtraitRepertoire(nom) & """")
        Return ""
    End Function
    ''' <summary>
    ''' Debug helper that prints ExtraitRepertoireParent's output for one input.
    ''' </summary>
    Private Function xxxTestExtraitRepertoireParent(ByRef nom As String) As String

        Debug.Print("ExtraitRepertoireParent(""" & nom & """) = """ & ExtraitRepertoireParent(nom) & """")
        Return ""
    End Function
    ''' <summary>
    ''' Debug helper that prints ExtraitDisque's output for one input.
    ''' </summary>
    Private Function xxxTestExtraitDisque(ByRef nom As String) As String

        Debug.Print("ExtraitDisque(""" & nom & """) = """ & ExtraitDisque(nom) & """")
        Return ""
    End Function

    ''' <summary>
    ''' Manual test driver. It sets the current drive and folder so that relative inputs resolve
    ''' against C:\temp, and breaks into the debugger at Stop. It then prints results for drive,
    ''' UNC, relative and malformed paths, and ends the whole program with End.
    ''' </summary>
    Public Sub xxxTestFichier()
        Dim n As String

        ChDrive("c")
        ChDir("\temp")
        Debug.Print("")
        Stop
        n = "D:\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitRepertoire(n)
        n = "D:\NomCompletFichier.Ext"
        xxxTestExtraitRepertoire(n)
        n = "D:\Repertoire\NomCompletFichier"
        xxxTestExtraitRepertoire(n)
        n = "D:\Repertoire\"
        xxxTestExtraitRepertoire(n)
        n = "D:\"
        xxxTestExtraitRepertoire(n)
        n = "D\"
        xxxTestExtraitRepertoire(n)
        n = "D:\"
        xxxTestExtraitRepertoire(n)
        n = "D"
        xxxTestExtraitRepertoire(n)

        Debug.Print("")
        n = "D:\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitRepertoireParent(n)
        n = "D:\NomCompletFichier.Ext"
        xxxTestExtraitRepertoireParent(n)
        n = "D:\Repertoire\NomCompletFichier"
        xxxTestExtraitRepertoireParent(n)
        n = "D:\Repertoire\"
        xxxTestExtraitRepertoireParent(n)
        n = "D:\"
        xxxTestExtraitRepertoireParent(n)
        n = "D\"
        xxxTestExtraitRepertoireParent(n)
        n = "D:\"
        xxxTestExtraitRepertoireParent(n)
        n = "D"
        xxxTestExtraitRepertoireParent(n)

        Debug.Print("")
        n = "\\NomOrdinateur\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitRepertoire(n)
        n = "\\NomOrdinateur\NomCompletFichier*"
        xxxTestExtraitRepertoire(n)
        n = "\\NomOrdinateur\Repertoire\NomCompletFichier*"
        xxxTestExtraitRepertoire(n)
        n = "\\a\"
        xxxTestExtraitRepertoire(n)
        n = "\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitRepertoire(n)
        n = "\"
        xxxTestExtraitRepertoire(n)
        n = ""
        xxxTestExtraitRepertoire(n)

        Debug.Print("")
        n = "\\NomOrdinateur\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitRepertoireParent(n)
        n = "\\NomOrdinateur\NomCompletFichier*"
        xxxTestExtraitRepertoireParent(n)
        n = "\\NomOrdinateur\Repertoire\NomCompletFichier*"
        xxxTestExtraitRepertoireParent(n)
        n = "\\a\"
        xxxTestExtraitRepertoireParent(n)
        n = "\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitRepertoireParent(n)
        n = "\"
        xxxTestExtraitRepertoireParent(n)
        n = ""
        xxxTestExtraitRepertoireParent(n)

        Debug.Print("")
        n = "D:\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitDisque(n)
        n = "D:\Repertoire\NomCompletFichier"
        xxxTestExtraitDisque(n)
        n = "D:\Repertoire\"
        xxxTestExtraitDisque(n)
        n = "D:\"
        xxxTestExtraitDisque(n)
        n = "D"
        xxxTestExtraitDisque(n)

        n = "\\NomOrdinateur\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitDisque(n)
        n = "\\NomOrdinateur\Repertoire\NomCompletFichier*"
        xxxTestExtraitDisque(n)
        n = "\NomOrdinateur\Repertoire\NomCompletFichier*"
        xxxTestExtraitDisque(n)
        n = "\NomOrdinateur\Repertoire\NomCompletFichier*"
        xxxTestExtraitDisque(n)

        n = "\Repertoire\NomCompletFichier.Ext"
        xxxTestExtraitDisque(n)
        n = "D"
        xxxTestExtraitDisque(n)
        n = ""
        xxxTestExtraitDisque(n)
        n = "\"
        xxxTestExtraitDisque(n)
        Debug.Print("")
        End
    End Sub

#End Region

    ''' <summary>
    ''' Debug helper that prints zzzNomCompletFichier's output for one input.
    ''' </summary>
    Private Function xxxTestNomCompletFichier(ByRef nom As String) As String

        Debug.Print("TestNomCompletFichier(""" & nom & """) = """ & zzzNomCompletFichier(nom) & """")
        Return ""
    End Function


    ''' <summary>
    ''' Public access to the path normalization done by zzzNomCompletFichier.
    ''' </summary>
    Public Function NomCompletFichier(ByRef NomCompletRepertoireouFichierAvecStar As String) As String
        Return zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar)
    End Function

    ''' <summary>
    ''' Turns a path or pattern into an absolute one, checks the drive or UNC prefix, and appends
    ''' "*.*" when the input names a folder. "D:" gives "D:\*.*", "D:\Rep\" gives "D:\Rep\*.*", and
    ''' "\\srv" gives "\\srv\*.*". With current directory C:\w, "x.txt" gives "C:\w\x.txt" and "\y"
    ''' gives "C:\y". Invalid input is reported and the partly processed value is returned.
    ''' </summary>
    Private Function zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar As String) As String

        Dim Libelle As String

        On Error GoTo Err
        Dim v As String, i1 As Short, i2 As Short

        v = NomCompletRepertoireouFichierAvecStar
        i1 = InStr(v, ":")
        i2 = InStr(v, "\\")

        ' A drive colon and a UNC "\\" cannot both appear in the same path.
        If i1 <> 0 And i2 <> 0 Then
            Libelle = "Erreur : et \\ incompatible"
            GoTo ErrLibelle
        End If
        If i1 <> 0 Then
            ' The colon must be the second character and must follow a letter. The letter is
            ' lower-cased first, so "d:" and "D:" both pass.
            If i1 <> 2 Then
                Libelle = "Erreur position :"
                GoTo ErrLibelle
            Else
                i1 = Asc(LCase(Left(v, 1)))
                If i1 < Asc("a") Or i1 > Asc("z") Then
                    Libelle = "Erreur lettre drive"
                    GoTo ErrLibelle
                End If
            End If

        Else
            If i2 <> 0 Then
                If i2 <> 1 Then
                    Libelle = "Erreur position \\"
                    GoTo ErrLibelle
                Else
                    ' At least one character must follow the leading "\\".
                    If Len(v) < 3 Then
                        Libelle = "Erreur NomOrdinateur"
                        GoTo ErrLibelle
                    End If
                    ' A backslash at position 3 would mean an empty machine name and is rejected.
                    ' With no backslash after the name, one is added so "\\srv" is treated as a
                    ' folder.
                    i2 = InStr(3, v, "\")
                    If i2 = 0 Then
                        v = v & "\"
                    ElseIf i2 < 4 Then
                        Libelle = "Erreur NomOrdinateur"
                        GoTo ErrLibelle
                    End If

                End If
            Else
                ' Relative paths: a leading backslash is rooted on the current drive; anything
                ' else is placed under the current directory.
                If Left(v, 1) = "\" Then
                    v = ExtraitDisque(System.IO.Directory.GetCurrentDirectory()) & Mid(v, 2)
                Else
                    v = AjouteSlashRepertoire(System.IO.Directory.GetCurrentDirectory()) & v
                End If

            End If
        End If

        ' A bare drive or a trailing backslash means a folder. It is turned into an all-files
        ' pattern, which ExtraitRepertoire and zzzListeFichiers rely on.
        If Right(v, 1) = ":" Then
            Return v & "\*.*"
        ElseIf Right(v, 1) = "\" Then
            Return v & "*.*"
        End If
        Return v
Err:
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
ErrLibelle:
        Libelle = "zzzNomCompletFichier: " & NomCompletRepertoireouFichierAvecStar & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        Return v
    End Function
    ''' <summary>
    ''' Returns the directory part of the normalized path with a trailing backslash. The loop starts
    ''' at the colon (or 0) and steps to each following backslash, so j ends at the last one.
    ''' "D:\Rep\f.ext" visits 2, 3 and 7 and returns "D:\Rep\"; "D:\" first becomes "D:\*.*" and
    ''' returns "D:\".
    ''' </summary>
    Public Function ExtraitRepertoire(ByRef NomCompletRepertoireouFichierAvecStar As String) As String

        Dim i, j As Short
        Dim Libelle As String
        ExtraitRepertoire = ""
        Libelle = zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar)
        i = InStr(Libelle, ":")
        Do
            j = i
            i = InStr(j + 1, Libelle, "\")
        Loop While i <> 0

        ' j stays 0 only when normalization left neither a colon nor a backslash.
        If j = 0 Then
            Libelle = "Impossible d'extraire le repertoire"
        Else
            ExtraitRepertoire = AjouteSlashRepertoire(Left(Libelle, j))
            Exit Function
        End If

        Libelle = "ExtraitRepertoire: " & NomCompletRepertoireouFichierAvecStar & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Function

    End Function
    ''' <summary>
    ''' Drops the trailing backslash and extracts again: "D:\Rep\" becomes "D:\Rep", which gives
    ''' "D:\". At a root, "D:\" becomes "D:", then "D:\*.*", then "D:\", so a root's parent is
    ''' itself. zzzCreeRepertoire checks for exactly that to stop.
    ''' </summary>
    Public Function ExtraitRepertoireParent(ByRef NomCompletRepertoireouFichierAvecStar As String) As String

        Dim rep As String
        rep = ExtraitRepertoire(NomCompletRepertoireouFichierAvecStar)
        rep = Left(rep, Len(rep) - 1)
        ExtraitRepertoireParent = ExtraitRepertoire(rep)
        Exit Function

    End Function
    ''' <summary>
    ''' Copies every listed match, keeping each file's path relative to the source directory. With
    ''' source "C:\src\*.txt" and target "D:\dst\", "C:\src\sub\a.txt" goes to "D:\dst\sub\a.txt".
    ''' The target is concatenated directly, so it must end with a backslash. The previous cursor is
    ''' restored at the end.
    ''' </summary>
    Public Sub CopieFichiers(ByRef NomCompletRepertoireouFichierAvecStar As String, ByRef NomCompletRepertoire As String,
            Optional ByRef FlgSousRepertoire As Boolean = False, Optional ByRef FlgCopieBytes As Boolean = True)
        Dim i, k As Short, ListeFichiers() As String
        Dim Rep As String, oldcursor As System.Windows.Forms.Cursor

        oldcursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Rep = ExtraitRepertoire(NomCompletRepertoireouFichierAvecStar)
        zzzListeFichiers(NomCompletRepertoireouFichierAvecStar, ListeFichiers, FlgSousRepertoire, True)

        For i = 0 To UBound(ListeFichiers)
            If ListeFichiers(i) <> "" Then
                ' k is where the source directory starts in the listed path, found without regard
                ' to case. The text after it is the part that is copied under the target.
                k = InStr(ListeFichiers(i), Rep)
                zzzCopieFichier(ListeFichiers(i), NomCompletRepertoire & Mid(ListeFichiers(i), k + Len(Rep)), FlgCopieBytes)
            End If
        Next

        System.Windows.Forms.Cursor.Current = oldcursor
        Exit Sub
    End Sub

    ''' <summary>
    ''' Copies one file. The source must exist and an existing destination is deleted first;
    ''' zzzCopieFichier then copies through a temporary name.
    ''' </summary>
    Public Sub CopieFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String,
            Optional ByRef FlgCopieBytes As Boolean = True)

        Dim oldcursor As System.Windows.Forms.Cursor
        oldcursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        zzzTestPresenceFichierObligatoire(NomCompletOrigine)
        If zzzTestPresenceFichier(NomCompletDestination) Then
            zzzEffaceFichier(NomCompletDestination)
        End If

        zzzCopieFichier(NomCompletOrigine, NomCompletDestination, FlgCopieBytes)

        System.Windows.Forms.Cursor.Current = oldcursor
        Exit Sub
    End Sub

    ''' <summary>
    ''' Copies to a temporary file named after the source base name with extension ".$$$", in the
    ''' destination folder, then renames it to the real destination. Example: "C:\src\a.txt" to
    ''' "D:\out\b.txt" writes "D:\out\a.$$$" and renames it to "D:\out\b.txt". The old destination
    ''' is removed only once the temporary copy is in place.
    ''' </summary>
    Private Sub zzzCopieFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String,
            Optional ByRef FlgCopieBytes As Boolean = True)

        Dim Libelle As String
        Dim Repertoireorigine, RepertoireDestination As String
        Dim NomOrigine As String, NomDestination As String
        Dim NomDestination2 As String, Extension As String

        Repertoireorigine = ExtraitRepertoire(NomCompletOrigine)
        RepertoireDestination = ExtraitRepertoire(NomCompletDestination)

        NomOrigine = System.IO.Path.GetFileName(NomCompletOrigine)
        NomDestination = System.IO.Path.GetFileName(NomCompletDestination)
        NomDestination2 = System.IO.Path.GetFileNameWithoutExtension(NomDestination)

        Libelle = "Erreur dans le nom Destination: " & NomDestination
        ' A name with no base part, such as ".txt", is rejected as destination and as source.
        If NomDestination2 = "" Then
            GoTo Err
        End If
        NomDestination2 = System.IO.Path.GetFileNameWithoutExtension(NomOrigine)
        Libelle = "Erreur dans le nom Origine: " & NomOrigine
        If NomDestination2 = "" Then
            GoTo Err
        End If
        Extension = System.IO.Path.GetExtension(NomOrigine)
        Libelle = "Erreur dans l'extension du nom Origine: " & NomOrigine
        ' The ".$$$" extension is reserved for the temporary copy, so a source that already has it
        ' is refused.
        If Extension = ".$$$" Then
            GoTo Err
        End If
        Extension = System.IO.Path.GetExtension(NomDestination)
        Libelle = "Erreur dans l'extension du nom Destination: " & NomDestination
        If NomDestination2 = "$$$" Then
            GoTo Err
        End If

        NomDestination2 = System.IO.Path.GetFileNameWithoutExtension(NomOrigine) & ".$$$"

        ' Creates the destination folder chain if needed. Any leftover temporary file is then
        ' deleted so File.Copy, which does not overwrite, can succeed.
        zzzCreeRepertoire(RepertoireDestination)

        zzzEffaceRepertoireOuFichiers(RepertoireDestination & NomDestination2)

        ' Byte mode copies the data, copies the timestamps, then checks size, date and every byte.
        ' FileSystemObject mode copies with overwrite set and skips that check.
        If FlgCopieBytes Then
            zzzCopieFichierBytes(Repertoireorigine & NomOrigine, RepertoireDestination & NomDestination2)
            zzzCopieParametresFichier(Repertoireorigine & NomOrigine, RepertoireDestination & NomDestination2)
            If Not zzzCompareFichiers(Repertoireorigine & NomOrigine, RepertoireDestination & NomDestination2,
                    IdCompareFichierComplet, Libelle) Then GoTo Err
        Else
            zzzCopieFichierFso(Repertoireorigine & NomOrigine, RepertoireDestination & NomDestination2)
        End If

        ' The old destination is removed and the temporary file renamed into place only after the
        ' copy step has finished.
        zzzEffaceRepertoireOuFichiers(NomCompletDestination)
        zzzRenommeFichier(RepertoireDestination & NomDestination2, RepertoireDestination & NomDestination)

        ' A final size-and-date check compares the source with the renamed destination.
        If Not zzzCompareFichiers(NomCompletOrigine, NomCompletDestination, IdCompareFichierTaille Or IdCompareFichierDate, Libelle) Then GoTo Err

        Exit Sub
Err:
        Libelle = "zzzCopieFichier: " & NomCompletOrigine & " , " & NomCompletDestination & " , " & FlgCopieBytes & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Public entry for creating a folder along with any missing parents.
    ''' </summary>
    Public Sub CreeRepertoire(ByRef NomCompletRepertoire As String)

        zzzCreeRepertoire(NomCompletRepertoire)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Creates the folder after first creating any missing parents, recursively. Example: with only
    ''' D:\ present, "D:\a\b" asks for parent "D:\a\". That recursion finds "D:\" present and
    ''' creates "D:\a\", then "D:\a\b\" is created. A missing root, whose parent is itself, is
    ''' reported instead of recursing forever.
    ''' </summary>
    Private Sub zzzCreeRepertoire(ByRef NomCompletRepertoire As String)
        Dim Libelle As String
        Dim rep1, rep2 As String
        On Error GoTo Err
        rep1 = AjouteSlashRepertoire(NomCompletRepertoire)
        If Not zzzTestPresenceRepertoire(rep1) Then
            rep2 = ExtraitRepertoireParent(rep1)
            If rep2 = rep1 Then
                Libelle = "Impossible de créer le repertoire " & rep1
                GoTo ErrLibelle
            End If
            If Not zzzTestPresenceRepertoire(rep2) Then
                zzzCreeRepertoire(rep2)
            End If
            Fso.CreateFolder(rep1)
        End If
        Exit Sub
Err:
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
ErrLibelle:
        Libelle = "zzzCreeRepertoire: " & NomCompletRepertoire & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        Exit Sub
    End Sub

    ''' <summary>
    ''' Wraps zzzTestPresenceRepertoire and sends a message through MssgErreur when the folder is
    ''' missing. TailleRepertoire, if passed as a non-Nothing value, receives the folder size.
    ''' </summary>
    Public Function TestPresenceRepertoire(ByVal NomCompletRepertoire As String,
        Optional ByVal LibelleErreur As String = "", Optional ByVal FlgMessageErreur As Boolean = False,
        Optional ByRef TailleRepertoire As Object = Nothing) As Boolean

        TestPresenceRepertoire = zzzTestPresenceRepertoire(NomCompletRepertoire, LibelleErreur, TailleRepertoire)
        If Not TestPresenceRepertoire Then
            LibelleErreur = "TestPresenceRepertoire: " & NomCompletRepertoire & vbCrLf & AjouteCrLf(LibelleErreur)
            MssgErreur(LibelleErreur, FlgMessageErreur, True, False)
        End If
        Exit Function

    End Function

    ''' <summary>
    ''' Checks FolderExists on the name with a trailing backslash added. TailleRepertoire is an
    ''' opt-in output. A caller passing any non-Nothing value gets Folder.Size as Decimal, a missing
    ''' folder sets it to 0, and Nothing skips the size lookup.
    ''' </summary>
    Public Function zzzTestPresenceRepertoire(ByVal NomCompletRepertoire As String,
            Optional ByRef libelle As String = "", Optional ByRef TailleRepertoire As Object = Nothing) As Boolean
        Dim NomRepertoire As String
        Dim Repertoire As Scripting.Folder
        Dim Message As String

        On Error GoTo Err

        zzzTestPresenceRepertoire = False
        libelle = ""
        NomRepertoire = AjouteSlashRepertoire(NomCompletRepertoire)
        zzzTestPresenceRepertoire = Fso.FolderExists(NomRepertoire)
        If Not zzzTestPresenceRepertoire Then
            libelle = "le répertoire n'existe pas"
            TailleRepertoire = 0
        Else
            libelle = "le répertoire existe"
            If Not IsNothing(TailleRepertoire) Then
                Repertoire = Fso.GetFolder(NomCompletRepertoire)
                TailleRepertoire = CDec(Repertoire.Size)
            End If
        End If

        Exit Function

Err:
        Message = Err.Number & " - " & Err.Description
        Message = "Erreur n° " & Message
        Message = "zzzTestPresenceRepertoire   " & NomCompletRepertoire & vbCrLf & AjouteCrLf(Message)
        MssgErreur(Message, True, True, True)

        Exit Function

    End Function

    ''' <summary>
    ''' Public drive check. The size outputs follow the opt-in rule of zzzTestPresenceDisque.
    ''' </summary>
    Public Function TestPresenceDisque(ByRef NomDisque As String, Optional ByRef TailleMaxDisque As Object = Nothing, Optional ByRef TailleLibreDisque As Object = Nothing) As Boolean

        TestPresenceDisque = zzzTestPresenceDisque(NomDisque, "", TailleMaxDisque, TailleLibreDisque)

    End Function

    ''' <summary>
    ''' Follows the same opt-in pattern as the folder test: each size output is filled only when it
    ''' was passed a non-Nothing value. Both are set to 0 when the drive does not exist.
    ''' </summary>
    Private Function zzzTestPresenceDisque(ByRef NomDisque As String, Optional ByRef libelle As String = "", Optional ByRef TailleMaxDisque As Object = Nothing, Optional ByRef TailleLibreDisque As Object = Nothing) As Boolean
        Dim NomDisque2 As String

        On Error GoTo Err

        zzzTestPresenceDisque = False
        libelle = ""
        NomDisque2 = AjouteSlashRepertoire(NomDisque)
        zzzTestPresenceDisque = Fso.DriveExists(NomDisque2)
        If Not zzzTestPresenceDisque Then
            libelle = "le disque n'existe pas"
            TailleMaxDisque = 0
            TailleLibreDisque = 0
        Else
            libelle = "le disque existe"
            If Not IsNothing(TailleMaxDisque) Then
                TailleMaxDisque = zzzTailleMaxDisque(NomDisque)
            End If
            If Not IsNothing(TailleLibreDisque) Then
                TailleLibreDisque = zzzTailleLibreDisque(NomDisque)
            End If

        End If

        Exit Function

Err:
        Dim Message As String
        Message = Err.Number & " - " & Err.Description
        Message = "Erreur n° " & Message
        Message = "zzzTestPresenceDisque   " & NomDisque & vbCrLf & AjouteCrLf(Message)
        MssgErreur(Message, True, True, True)

        Exit Function

    End Function

    ''' <summary>
    ''' Moves a file, creating the destination folder and replacing any existing destination. Names
    ''' that are equal, compared without regard to case under Option Compare Text, cause no action,
    ''' so a change of letter case alone is not applied.
    ''' </summary>
    Public Sub RenommeFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)

        If NomCompletOrigine = NomCompletDestination Then
            Exit Sub
        End If

        zzzCreeRepertoire(ExtraitRepertoire(NomCompletDestination))

        zzzEffaceFichier(NomCompletDestination)
        zzzRenommeFichier(NomCompletOrigine, NomCompletDestination)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Moves the file with FileSystemObject.MoveFile once the source is known to exist. A missing
    ''' source is reported with the presence message.
    ''' </summary>
    Private Sub zzzRenommeFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
        Dim Libelle As String = ""

        On Error GoTo Err
        If Not zzzTestPresenceFichier(NomCompletOrigine, Libelle) Then
            GoTo ErrLibelle
        End If
        Fso.MoveFile(NomCompletOrigine, NomCompletDestination)
        Exit Sub

Err:
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
ErrLibelle:
        Libelle = "zzzRenommeFichier: " & NomCompletOrigine & " , " & NomCompletDestination & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Public wrapper for the existence test; it returns only True or False.
    ''' </summary>
    Public Function TestPresenceFichier(ByRef NomCompletFichier As String) As Boolean

        Return zzzTestPresenceFichier(NomCompletFichier)

    End Function

    ''' <summary>
    ''' Public wrapper for the lock test on a single file.
    ''' </summary>
    Public Function TestVerrouFichier(ByRef NomCompletFichier As String) As Boolean

        Return zzzTestVerrouFichier(NomCompletFichier)

    End Function

    ''' <summary>
    ''' FileExists gives the answer. LibelleRetour says which case applied, and TailleFichier
    ''' follows the same opt-in rule as the folder test.
    ''' </summary>
    Private Function zzzTestPresenceFichier(ByVal NomCompletFichier As String,
        Optional ByRef LibelleRetour As String = "", Optional ByRef TailleFichier As Object = Nothing) As Boolean

        On Error GoTo Err

        zzzTestPresenceFichier = False
        LibelleRetour = ""
        zzzTestPresenceFichier = Fso.FileExists(NomCompletFichier)
        If Not zzzTestPresenceFichier Then
            LibelleRetour = "le fichier " & NomCompletFichier & " n'existe pas"
            TailleFichier = 0
        Else
            If Not IsNothing(TailleFichier) Then TailleFichier = zzzTailleFichier(NomCompletFichier)
            LibelleRetour = "le fichier " & NomCompletFichier & " existe"
        End If
        Exit Function
Err:
        Dim Libelle As String
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
        Libelle = "zzzTestPresenceFichier   " & NomCompletFichier & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)

        Exit Function

    End Function

    ''' <summary>
    ''' Returns True when the file exists and the system refuses access. It first tries a move to
    ''' the same name plus a trailing space, then an open for appending. Error 70 at either step, or
    ''' no stream returned, counts as locked. A missing file is reported and the result is False.
    ''' </summary>
    Private Function zzzTestVerrouFichier(ByRef NomCompletFichier As String,
            Optional ByRef LibelleRetour As String = "",
            Optional ByRef TailleFichier As Object = Nothing) As Boolean

        Dim Libelle As String = ""

        On Error GoTo Err

        zzzTestVerrouFichier = False
        LibelleRetour = ""
        If Not zzzTestPresenceFichier(NomCompletFichier, Libelle) Then
            GoTo ErrLibelle
        End If
        ' From here on, errors do not jump; Err.Number is read right after each attempt.
        On Error Resume Next
        Fso.MoveFile(NomCompletFichier, NomCompletFichier & " ")
        zzzTestVerrouFichier = Err.Number = 70   'Permission refusée
        If Not zzzTestVerrouFichier Then

            Dim fic As Object
            fic = Fso.OpenTextFile(NomCompletFichier, Scripting.IOMode.ForAppending, False, Scripting.Tristate.TristateFalse)
            zzzTestVerrouFichier = Err.Number = 70 Or fic Is Nothing
            fic.close()
        End If
        Exit Function
Err:
        Libelle = Err.Number & " - " & Err.Description
        Libelle = "Erreur n° " & Libelle
ErrLibelle:
        Libelle = "zzzTestVerrouFichier   " & NomCompletFichier & vbCrLf & AjouteCrLf(Libelle)
        MssgErreur(Libelle, True, True, True)
    End Function
    ''' <summary>
    ''' Reports a missing file through MssgErreur. Nothing is returned to the caller, so the public
    ''' routines that call this one read the file straight afterwards.
    ''' </summary>
    Private Sub zzzTestPresenceFichierObligatoire(ByRef NomCompletFichier As String, Optional ByRef TailleFichier As Object = Nothing)
        Dim libelle As String = ""
        If Not zzzTestPresenceFichier(NomCompletFichier, libelle, TailleFichier) Then
            libelle = "zzzTestPresenceFichier   " & NomCompletFichier & vbCrLf & AjouteCrLf(libelle)
            MssgErreur(libelle, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Passes its own Decimal return value (0, not Nothing) as the opt-in size argument, so
    ''' zzzTestPresenceFichier writes the size into it. A missing file gives 0.
    ''' </summary>
    Public Function TailleFichier(ByRef NomCompletFichier As String) As Decimal
        zzzTestPresenceFichier(NomCompletFichier, "", TailleFichier)
    End Function
    ''' <summary>
    ''' Finds the drive of the path with ExtraitDisque and passes Nothing for the total size. Only
    ''' the free-space output, its own return value, is filled.
    ''' </summary>
    Public Function TailleLibreDisque(ByRef NomCompletRepertoireouFichierAvecStar As String) As Decimal
        TailleLibreDisque = 0
        zzzTestPresenceDisque(ExtraitDisque(NomCompletRepertoireouFichierAvecStar), "", Nothing, TailleLibreDisque)
    End Function

    ''' <summary>
    ''' Uses the same opt-in trick as TailleFichier to get Folder.Size, or 0 when the folder is
    ''' missing.
    ''' </summary>
    Public Function TailleRepertoire(ByRef NomCompletRepertoire As String) As Decimal

        zzzTestPresenceRepertoire(NomCompletRepertoire, "", TailleRepertoire)

    End Function


    ''' <summary>
    ''' Replaces the first "¤" in the folder name with Si. "C:\¤\data" becomes "C:\¤\data\" and then
    ''' "C:\" &amp; Si &amp; "\data\". When "¤" sits just before the added backslash, as in "C:\x¤",
    ''' the result is "C:\x" &amp; Si with no trailing backslash. Without "¤", the folder is
    ''' returned with its backslash added.
    ''' </summary>
    Public Function MajRepertoire(ByRef NomRepertoire As String, ByRef Si As String) As String

        Dim index As Short
        Dim rep As String

        MajRepertoire = ""
        rep = AjouteSlashRepertoire(NomRepertoire)
        index = InStr(rep, "¤")
        If index > 0 Then
            If index > 1 Then
                MajRepertoire = Left(rep, index - 1)
            End If
            MajRepertoire = MajRepertoire & Si
            If index < Len(rep) - 1 Then
                MajRepertoire = MajRepertoire & Mid(rep, index + 1)
            End If
        Else
            MajRepertoire = rep
        End If
        Exit Function

    End Function

End Module
