' Stand-in for FISISV32.DLL, the functions a job reaches: its zlib (gzip) calls hand on to
' System.IO.Compression; the CPS read answers from the run's card file (the cards are devices),
' named like the TLSi stand-in's by the environment variable TLSI_CARTES (default TLSI\cartes.xml in
' the program folder). Codes: 0 done, else the FISISV / SESAM-Vitale error that TrapSSVError reads.
Imports System.IO.Compression
Imports System.Text

Public Module Fisisv32Fonctions
    Private Const CPS_ABSENTE As Integer = &HF001
    Private Const CODE_PORTEUR_FAUX As Integer = &HF003

    Friend Function carte(nom As String) As XElement
        Dim chemin As String = Environment.GetEnvironmentVariable("TLSI_CARTES")
        If String.IsNullOrEmpty(chemin) Then chemin = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TLSI", "cartes.xml")
        If Not File.Exists(chemin) Then Return Nothing
        Return XDocument.Load(chemin).Root.Element(nom)
    End Function

    ''' <summary>Presents the PIN to the CPS in the reader.</summary>
    Public Function FISISV_LireCartePS(ByVal pLecteurCPS As String, ByVal pLecteurVIT As String, ByVal pCodePorteur As String) As Integer
        Dim cps As XElement = carte("cps")
        If cps Is Nothing Then Return CPS_ABSENTE
        If CStr(cps.Attribute("codePorteur")) <> pCodePorteur Then Return CODE_PORTEUR_FAUX
        Return 0
    End Function

    ''' <summary>Gzips source(0 .. sourceLen-1) into dest, naming the content pName in the gzip header when given; destLen gets the size.</summary>
    Public Function FISISV_ZLIB_Compresser_buffer_GZIP_Name(ByVal dest() As Byte, ByRef destLen As Integer, ByVal source() As Byte, ByVal sourceLen As Integer, ByVal pName As String) As Integer
        Dim resultat() As Byte
        Try
            resultat = gzip(source, sourceLen, pName)
        Catch ex As Exception
            Return FISISV_BAD_COMPRESS_LIB
        End Try
        If resultat.Length > destLen OrElse resultat.Length > dest.Length Then Return CPA_BUF_TOO_SMALL
        Array.Copy(resultat, dest, resultat.Length)
        destLen = resultat.Length
        Return 0
    End Function

    Public Function FISISV_ZLIB_Compresser_buffer_GZIP(ByVal dest() As Byte, ByRef destLen As Integer, ByVal source() As Byte, ByVal sourceLen As Integer) As Integer
        Return FISISV_ZLIB_Compresser_buffer_GZIP_Name(dest, destLen, source, sourceLen, "")
    End Function

    ''' <summary>The uncompressed size a gzip buffer announces in its last four bytes.</summary>
    Public Function FISISV_ZLIB_Get_Taille_Decompressee_buffer_GZIP(ByVal source() As Byte, ByVal sourceLen As Integer) As Integer
        If sourceLen < 18 Then Return 0
        Return BitConverter.ToInt32(source, sourceLen - 4)
    End Function

    Public Function FISISV_ZLIB_Decompresser_buffer_GZIP(ByVal dest() As Byte, ByRef destLen As Integer, ByVal source() As Byte, ByVal sourceLen As Integer) As Integer
        Try
            Using entree As New GZipStream(New MemoryStream(source, 0, sourceLen), CompressionMode.Decompress), sortie As New MemoryStream()
                entree.CopyTo(sortie)
                If sortie.Length > destLen OrElse sortie.Length > dest.Length Then Return CPA_BUF_TOO_SMALL
                sortie.Position = 0
                destLen = sortie.Read(dest, 0, CInt(sortie.Length))
            End Using
        Catch ex As InvalidDataException
            Return FISISV_BAD_UNCOMPRESS_LIB
        End Try
        Return 0
    End Function

    ''' <summary>Gzips the file pFile into outFile.</summary>
    Public Sub FISISV_ZLIB_Compresser_GZIP(ByVal pFile As String, ByVal outFile As String)
        Dim donnees() As Byte = File.ReadAllBytes(pFile)
        File.WriteAllBytes(outFile, gzip(donnees, donnees.Length, Path.GetFileName(pFile)))
    End Sub

    ''' <summary>GZipStream writes a bare 10-byte header: the name field (FNAME, flag 8) is put in after it.</summary>
    Private Function gzip(source() As Byte, longueur As Integer, nom As String) As Byte()
        Dim flux As New MemoryStream()
        Using z As New GZipStream(flux, CompressionMode.Compress, True)
            z.Write(source, 0, longueur)
        End Using
        Dim octets() As Byte = flux.ToArray()
        If String.IsNullOrEmpty(nom) Then Return octets
        Dim resultat As New MemoryStream()
        octets(3) = octets(3) Or CByte(8)
        resultat.Write(octets, 0, 10)
        Dim nomOctets() As Byte = Encoding.GetEncoding("ISO-8859-1").GetBytes(nom)
        resultat.Write(nomOctets, 0, nomOctets.Length)
        resultat.WriteByte(0)
        resultat.Write(octets, 10, octets.Length - 10)
        Return resultat.ToArray()
    End Function
End Module

''' <summary>Stand-in for lcc.DLL: the Vitale card's counter, presence (1 = inserted) and power state, from the run's card file.</summary>
Public Module Lcc
    Public Function LireCompteurCarte(ByRef NomRessourceLecteur As String, ByVal NumCoupleur As Short, ByRef pValueCompteur As Integer, ByRef pEtatPresence As Integer, ByRef pEtatTension As Integer) As Integer
        Dim vitale As XElement = carte("vitale")
        pEtatPresence = If(vitale Is Nothing, 0, 1)
        pEtatTension = pEtatPresence
        pValueCompteur = If(vitale Is Nothing, 0, CInt(vitale.Attribute("compteur")))
        Return 0
    End Function
End Module
