' Stand-in for zlib.dll's compress2 and uncompress: the zlib format (RFC 1950: a 2-byte header, deflate data,
' the Adler-32 of the data) over System.IO.Compression.DeflateStream. The strings carry bytes as the DLL's
' ANSI strings do, one Windows-1252 character a byte; dest is the caller's buffer, filled from its start.
Imports System.IO.Compression

Public Module Zlib

    Private Const Z_OK As Integer = 0, Z_DATA_ERROR As Integer = -3, Z_BUF_ERROR As Integer = -5
    Private ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)

    Private Function Adler32(ByVal donnees As Byte()) As UInteger
        Dim a As UInteger = 1, b As UInteger = 0
        For Each octet In donnees
            a = (a + octet) Mod 65521UI
            b = (b + a) Mod 65521UI
        Next
        Return (b << 16) Or a
    End Function

    Private Function Remettre(ByRef dest As String, ByVal octets As Byte()) As String
        Return Ansi.GetString(octets) & If(dest Is Nothing OrElse dest.Length <= octets.Length, "", dest.Substring(octets.Length))
    End Function

    Public Function compress2(ByRef dest As String, ByRef destLen As Integer, ByVal src As String, ByVal srcLen As Integer, ByVal Level As Short) As Integer
        Dim donnees = Ansi.GetBytes(Left(src, srcLen))
        Dim sortie As New MemoryStream()
        ' Any Level is accepted here, so a value outside -1 to 9 still gets a header and a
        ' DeflateStream level and is compressed. The zlib library's compress2 instead returns
        ' Z_STREAM_ERROR (-2) for such a level and produces no output.
        Dim niveau = If(Level = -1 OrElse Level = 6, 2, If(Level > 6, 3, If(Level >= 2, 1, 0)))
        Dim drapeau = niveau << 6
        sortie.WriteByte(&H78)
        sortie.WriteByte(CByte(drapeau + (31 - (&H7800 + drapeau) Mod 31) Mod 31))
        Using deflate As New DeflateStream(sortie, If(Level = 0, CompressionLevel.NoCompression, If(Level < 6 AndAlso Level > 0, CompressionLevel.Fastest, CompressionLevel.Optimal)), True)
            deflate.Write(donnees, 0, donnees.Length)
        End Using
        Dim somme = Adler32(donnees)
        For decalage = 24 To 0 Step -8
            sortie.WriteByte(CByte((somme >> decalage) And &HFFUI))
        Next
        Dim resultat = sortie.ToArray()
        If resultat.Length > destLen Then Return Z_BUF_ERROR
        dest = Remettre(dest, resultat)
        destLen = resultat.Length
        Return Z_OK
    End Function

    Public Function uncompress(ByRef dest As String, ByRef destLen As Integer, ByVal src As String, ByVal srcLen As Integer) As Integer
        Dim donnees = Ansi.GetBytes(Left(src, srcLen))
        If donnees.Length < 6 OrElse (donnees(0) And &HF) <> 8 OrElse (CInt(donnees(0)) * 256 + donnees(1)) Mod 31 <> 0 Then Return Z_DATA_ERROR
        Dim resultat As Byte()
        Try
            Using inflate As New DeflateStream(New MemoryStream(donnees, 2, donnees.Length - 2), CompressionMode.Decompress), sortie As New MemoryStream()
                inflate.CopyTo(sortie)
                resultat = sortie.ToArray()
            End Using
        Catch ex As InvalidDataException
            Return Z_DATA_ERROR
        End Try
        Dim n = donnees.Length
        Dim attendu = (CUInt(donnees(n - 4)) << 24) Or (CUInt(donnees(n - 3)) << 16) Or (CUInt(donnees(n - 2)) << 8) Or donnees(n - 1)
        If Adler32(resultat) <> attendu Then Return Z_DATA_ERROR
        If resultat.Length > destLen Then Return Z_BUF_ERROR
        dest = Remettre(dest, resultat)
        destLen = resultat.Length
        Return Z_OK
    End Function

End Module
