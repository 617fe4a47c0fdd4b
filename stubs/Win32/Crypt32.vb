' Stand-in for the crypt32 functions that the CRL check of the trace mails reaches: CryptQueryObject on a blob
' holding a DER certificate revocation list, and CertFreeCRLContext. The list is read with a small DER reader and
' laid out in unmanaged memory as the CRL_CONTEXT, CRL_INFO and CRL_ENTRY structures that the caller reads
' (serial numbers little-endian, as crypt32 gives them).
Imports System.Runtime.InteropServices

Public Module Crypt32
    Private Structure Blob
        Public cbData As Integer
        Public pbData As IntPtr
    End Structure

    Private Structure AlgorithmIdentifier
        <MarshalAs(UnmanagedType.LPStr)> Public pszObjId As String
        Public Parameters As Blob
    End Structure

    Private Structure CrlContext
        Public dwCertEncodingType As Integer
        Public pbCrlEncoded As IntPtr
        Public cbCrlEncoded As Integer
        Public pCrlInfo As IntPtr
        Public hCertStore As IntPtr
    End Structure

    Private Structure CrlInfo
        Public dwVersion As Integer
        Public SignatureAlgorithm As AlgorithmIdentifier
        Public Issuer As Blob
        Public ThisUpdate As Long
        Public NextUpdate As Long
        Public cCRLEntry As Integer
        Public rgCRLEntry As IntPtr
        Public cExtension As Integer
        Public rgExtension As IntPtr
    End Structure

    Private Structure FileTime
        Public dwLowDateTime As Integer
        Public dwHighDateTime As Integer
    End Structure

    Private Structure CrlEntry
        Public SerialNumber As Blob
        Public RevocationDate As FileTime
        Public cExtension As Integer
        Public rgExtension As IntPtr
    End Structure

    Private Const CERT_QUERY_OBJECT_BLOB As Integer = 2
    Private ReadOnly memoires As New Dictionary(Of IntPtr, List(Of IntPtr))

    ''' <summary>Reads a DER tag and length at pos; pos is left on the content.</summary>
    Private Function entete(der() As Byte, ByRef pos As Integer, ByRef tag As Integer) As Integer
        tag = der(pos)
        Dim longueur As Integer = der(pos + 1)
        pos += 2
        If (longueur And &H80) <> 0 Then
            Dim octets As Integer = longueur And &H7F
            longueur = 0
            For i As Integer = 1 To octets
                longueur = longueur * 256 + der(pos)
                pos += 1
            Next
        End If
        Return longueur
    End Function

    Private Function copier(octets() As Byte, liste As List(Of IntPtr)) As Blob
        Dim p As IntPtr = Marshal.AllocHGlobal(Math.Max(octets.Length, 1))
        Marshal.Copy(octets, 0, p, octets.Length)
        liste.Add(p)
        Return New Blob With {.cbData = octets.Length, .pbData = p}
    End Function

    Private Function ecrire(Of T As Structure)(valeur As T, liste As List(Of IntPtr)) As IntPtr
        Dim p As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(T)))
        Marshal.StructureToPtr(valeur, p, False)
        liste.Add(p)
        Return p
    End Function

    ''' <summary>Only a DER CRL in a blob is understood; anything else gives False, as crypt32 does for content it can't read.</summary>
    Public Function CryptQueryObject(ByVal dwObjectType As Integer, ByVal pvObject As IntPtr, ByVal dwExpectedContentTypeFlags As Integer, ByVal dwExpectedFormatTypeFlags As Integer, ByVal dwFlags As Integer, ByVal pdwMsgAndCertEncodingType As IntPtr, ByVal pdwContentType As IntPtr, ByVal pdwFormatType As IntPtr, ByRef phCertStore As IntPtr, ByVal phMsg As IntPtr, ByRef ppvContext As IntPtr) As Boolean
        ' Only CERT_QUERY_OBJECT_BLOB is read here, and the expected content and format flags are
        ' ignored. pdwMsgAndCertEncodingType, pdwContentType, pdwFormatType and phCertStore are
        ' never written, whereas crypt32 also accepts a file object and fills those outputs when
        ' they are given.
        If dwObjectType <> CERT_QUERY_OBJECT_BLOB Then Return False
        Dim source As Blob = DirectCast(Marshal.PtrToStructure(pvObject, GetType(Blob)), Blob)
        Dim der(source.cbData - 1) As Byte
        Marshal.Copy(source.pbData, der, 0, source.cbData)
        Dim liste As New List(Of IntPtr)
        Try
            Dim pos As Integer = 0, tag As Integer
            entete(der, pos, tag)
            If tag <> &H30 Then Return False
            Dim fin As Integer = entete(der, pos, tag) + pos
            If tag <> &H30 Then Return False
            ' Unlike crypt32, the built CRL_INFO leaves ThisUpdate, NextUpdate, the signature
            ' algorithm and the extensions empty. Each CRL_ENTRY gets a zero revocation date and
            ' no extensions, and the context's hCertStore stays zero. Only the version, the issuer
            ' and the serial numbers are filled.
            Dim info As New CrlInfo, sequences As Integer = 0, dates As Integer = 0
            Dim entrees As New List(Of CrlEntry)
            While pos < fin
                Dim debut As Integer = pos
                Dim longueur As Integer = entete(der, pos, tag)
                Select Case tag
                    Case &H2
                        info.dwVersion = der(pos)
                    Case &H17, &H18
                        dates += 1
                    Case &H30
                        sequences += 1
                        If sequences = 2 Then
                            info.Issuer = copier(der.Skip(debut).Take(pos + longueur - debut).ToArray(), liste)
                        ElseIf sequences = 3 Then
                            Dim p As Integer = pos
                            While p < pos + longueur
                                Dim finEntree As Integer = entete(der, p, tag) + p
                                Dim l As Integer = entete(der, p, tag)
                                Dim serie() As Byte = der.Skip(p).Take(l).Reverse().ToArray()
                                entrees.Add(New CrlEntry With {.SerialNumber = copier(serie, liste)})
                                p = finEntree
                            End While
                        End If
                End Select
                pos += longueur
            End While
            info.cCRLEntry = entrees.Count
            If entrees.Count > 0 Then
                Dim taille As Integer = Marshal.SizeOf(GetType(CrlEntry))
                info.rgCRLEntry = Marshal.AllocHGlobal(taille * entrees.Count)
                liste.Add(info.rgCRLEntry)
                For i As Integer = 0 To entrees.Count - 1
                    Marshal.StructureToPtr(entrees(i), info.rgCRLEntry + i * taille, False)
                Next
            End If
            Dim contexte As New CrlContext With {.dwCertEncodingType = 1, .pbCrlEncoded = copier(der, liste).pbData, .cbCrlEncoded = der.Length,
                                                  .pCrlInfo = ecrire(info, liste)}
            ppvContext = ecrire(contexte, liste)
            SyncLock memoires
                memoires(ppvContext) = liste
            End SyncLock
            Return True
        Catch ex As IndexOutOfRangeException
            For Each p As IntPtr In liste
                Marshal.FreeHGlobal(p)
            Next
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An unknown or already freed pointer gives False here, while crypt32 returns nonzero. There
    ''' is no reference count, so the first call frees every block of the context.
    ''' </summary>
    Public Function CertFreeCRLContext(ByVal pCrlContext As IntPtr) As Boolean
        SyncLock memoires
            If Not memoires.ContainsKey(pCrlContext) Then Return False
            For Each p As IntPtr In memoires(pCrlContext)
                Marshal.FreeHGlobal(p)
            Next
            memoires.Remove(pCrlContext)
        End SyncLock
        Return True
    End Function
End Module
