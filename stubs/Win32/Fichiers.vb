' Stand-in for the kernel32 file-time functions (CreateFile, SetFileTime, CloseHandle, SystemTimeToFileTime,
' LocalFileTimeToFileTime). A handle names the file it was opened on; the times are set through System.IO.
' The SYSTEMTIME and FILETIME structures are the caller's own: they pass here As Object and are read and
' filled by their field names (wYear … wMillisecs, dwLowDate/dwHighDate), as the DLL reads their layout.
Public Module Fichiers

    Private ReadOnly Ouverts As New Dictionary(Of Integer, String)
    Private DernierHandle As Integer = 100

    ''' <summary>
    ''' dwCreationDisposition counts as FileMode does (1 new, 2 always, 3 existing, 4 open or create, 5 truncate).
    ''' Returns -1 (INVALID_HANDLE_VALUE) when the file can't be opened that way.
    ''' </summary>
    Public Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
        Const GENERIC_WRITE As Integer = &H40000000
        Dim chemin = CheminReel(lpFileName)
        Try
            File.Open(chemin, CType(dwCreationDisposition, FileMode), If((dwDesiredAccess And GENERIC_WRITE) <> 0, FileAccess.ReadWrite, FileAccess.Read), FileShare.ReadWrite).Close()
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
            Return -1
        End Try
        SyncLock Ouverts
            DernierHandle += 4
            Ouverts(DernierHandle) = chemin
            Return DernierHandle
        End SyncLock
    End Function

    Public Function CloseHandle(ByVal hObject As Integer) As Integer
        SyncLock Ouverts
            Return If(Ouverts.Remove(hObject), 1, 0)
        End SyncLock
    End Function

    Private Function VersDate(ByVal ft As Object) As Date
        Return Date.FromFileTimeUtc((CLng(ft.dwHighDate) << 32) Or (CLng(ft.dwLowDate) And &HFFFFFFFFL))
    End Function

    Private Sub VersFileTime(ByVal valeur As Long, ByRef ft As Object)
        ft.dwLowDate = CInt((valeur << 32) >> 32)
        ft.dwHighDate = CInt(valeur >> 32)
    End Sub

    Public Function SetFileTime(ByVal hFile As Integer, ByRef lpcreation As Object, ByRef lpLecture As Object, ByRef lpLastWriteTime As Object) As Integer
        Dim chemin As String = Nothing
        SyncLock Ouverts
            If Not Ouverts.TryGetValue(hFile, chemin) Then Return 0
        End SyncLock
        Try
            File.SetCreationTimeUtc(chemin, VersDate(lpcreation))
            File.SetLastAccessTimeUtc(chemin, VersDate(lpLecture))
            File.SetLastWriteTimeUtc(chemin, VersDate(lpLastWriteTime))
            Return 1
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The time is taken as it stands, with no time-zone change; 0 for a date that doesn't exist.
    ''' </summary>
    Public Function SystemTimeToFileTime(ByRef lpSystemTime As Object, ByRef lpFileTime As Object) As Integer
        Dim st = lpSystemTime
        Try
            Dim d As New Date(st.wYear, st.wMonth, st.wDay, st.wHour, st.wMinute, st.wSecond, st.wMillisecs, DateTimeKind.Utc)
            VersFileTime(d.ToFileTimeUtc(), lpFileTime)
            Return 1
        Catch ex As ArgumentOutOfRangeException
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Local time to UTC with the time zone's present offset, as Windows does.
    ''' </summary>
    Public Function LocalFileTimeToFileTime(ByRef lpLocalFileTime As Object, ByRef lpFileTime As Object) As Integer
        Dim local = VersDate(lpLocalFileTime)
        VersFileTime(local.ToFileTimeUtc() - TimeZoneInfo.Local.GetUtcOffset(Date.Now).Ticks, lpFileTime)
        Return 1
    End Function

End Module
