' Stand-in for dllapi.dll, the decryption library of the secure-mail product, which can't be had.
' It holds no cipher: APICdecrypter2 takes the received message as plain text and passes it through to
' the file the caller reads next, FileName & ".txt", with the library's own return codes.
Public Module Decryptage

    Private Const kNoErr As Integer = 0
    Private Const kFNFErr As Integer = -43
    Private Const KeyNotFoundErr As Integer = -5
    Private Const kErrFileCantBeCreated As Integer = -13

    ''' <summary>
    ''' The name as the caller wrote it when it exists so, else with "\" read as the folder separator.
    ''' </summary>
    Private Function Reel(ByVal nom As String) As String
        If File.Exists(nom) OrElse Directory.Exists(nom) Then Return nom
        Return nom.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' 0 when FileName.txt has been written; kFNFErr when FileName is missing, KeyNotFoundErr when the key
    ''' folder is, kErrFileCantBeCreated when the output can't be written.
    ''' </summary>
    Public Function APICdecrypter2(ByVal FileName As String, ByVal KeyFolderPath As String, ByVal verbose As Integer) As Integer
        Dim entree = Reel(FileName)
        If Not File.Exists(entree) Then Return kFNFErr
        If Not Directory.Exists(Reel(KeyFolderPath)) Then Return KeyNotFoundErr
        Try
            File.Copy(entree, entree & ".txt", True)
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return kErrFileCantBeCreated
        End Try
        Return kNoErr
    End Function

End Module
