' Helpers for X.509 certificates: find a time-valid certificate by subject in a current-user
' store, add one to a store, read a binary attribute from an LDAP entry, write and read
' single-certificate PEM files, and test whether a certificate's serial number appears in a binary
' CRL. The CRL check runs in two steps. The public overload pins the raw CRL bytes and has the
' native CryptoAPI decode them into a CRL context. It then passes the decoded header to the
' private overload, which walks the revoked entries. Stores, streams, the LDAP connection, pinned
' handles and the CRL context are released in Finally blocks, and the module keeps no shared
' state.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.IO
Imports System.IO.Stream
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates


Module CertificateUtil

    ''' <summary>
    ''' Looks only in the current-user location of the given store and returns Nothing when nothing
    ''' matches.
    ''' </summary>
    Public Function GetCertificateFromStore(ByVal storeName As StoreName, ByVal certName As String) As X509Certificate2
        Dim intermediateCaStore As New X509Store(storeName, StoreLocation.CurrentUser)
        Try
            intermediateCaStore.Open(OpenFlags.ReadOnly)
            Dim intermediateCaCerts As X509Certificate2Collection = intermediateCaStore.Certificates
            ' Passing False keeps every certificate whose validity period covers the local current
            ' time, without building a chain.
            Dim tmpCollection As X509Certificate2Collection = intermediateCaCerts.Find(X509FindType.FindByTimeValid, DateTime.Now, False)
            Dim certCollection As X509Certificate2Collection
            For Each tmpCertificat As X509Certificate2 In tmpCollection
                Dim subjectName As String = tmpCertificat.SubjectName.Name

            Next
            ' FindBySubjectName matches certName as a substring of the subject. Passing True first
            ' prefers matches whose chain validates, and the next lines fall back to any
            ' time-valid match.
            certCollection = tmpCollection.Find(X509FindType.FindBySubjectName, certName, True)

            If certCollection.Count = 0 Then
                certCollection = tmpCollection.Find(X509FindType.FindBySubjectName, certName, False)
                If certCollection.Count = 0 Then
                    Return Nothing
                End If
            End If

            ' Several certificates can match, and the first in collection order wins.
            Return certCollection(0)
        Finally
            ' Closing in Finally releases the store on every Return path and on exceptions.
            intermediateCaStore.Close()
        End Try
    End Function


    Public Sub PutCertificateToStore(ByRef certificat As X509Certificate2, Optional ByVal loc As StoreLocation = StoreLocation.CurrentUser)
        ' The constructor that takes only a location opens the personal store of that location,
        ' and ReadWrite is needed for Add.
        Dim x509Store As New X509Store(loc)
        Try
            x509Store.Open(OpenFlags.ReadWrite)
            x509Store.Add(certificat)
        Finally
            x509Store.Close()
        End Try
    End Sub


    Public Function getDataLDAP(ByVal chaineDeRecherche As String, ByVal attribute As String, ByVal annuaire As String) As Byte()
        ' Binds anonymously over LDAP v3 to the server named by annuaire, then reads the single
        ' entry whose DN is chaineDeRecherche.
        Dim con As New System.DirectoryServices.Protocols.LdapConnection(New System.DirectoryServices.Protocols.LdapDirectoryIdentifier(annuaire))
        Try
            con.AuthType = System.DirectoryServices.Protocols.AuthType.Anonymous
            con.SessionOptions.ProtocolVersion = 3
            Dim attributeList(1) As String
            attributeList(0) = attribute
            ' With Base scope and the catch-all ObjectClass filter, the search returns only the
            ' entry named by the DN, whatever its classes.
            Dim rq As New System.DirectoryServices.Protocols.SearchRequest(chaineDeRecherche,
            "(ObjectClass=*)", System.DirectoryServices.Protocols.SearchScope.Base, attributeList)
            Dim rps As System.DirectoryServices.Protocols.SearchResponse = con.SendRequest(rq)
            For Each resultEntry As System.DirectoryServices.Protocols.SearchResultEntry In rps.Entries
                For Each attributeSet As DictionaryEntry In resultEntry.Attributes
                    Dim attributeValues As System.DirectoryServices.Protocols.DirectoryAttribute = attributeSet.Value
                    ' Returns the first value of the first returned attribute of the first entry,
                    ' converted to Byte() on return.
                    Return attributeValues(0)
                Next
            Next
        Catch ex As Exception
        Finally
            con.Dispose()
        End Try
        ' Reached when no entry or attribute came back, or when the search threw, since the Catch
        ' is empty.
        Return Nothing
    End Function


    ''' <summary>
    '''  Exportation du certificat Au format PEM
    ''' </summary>
    ''' <param name="cert">Le certificat a exporté </param>
    ''' <param name="path">Le chemin ou ecrire le certificat </param>
    Public Sub ExportToPEM(ByVal cert As X509Certificates.X509Certificate2, ByVal path As String)
        Dim builder As StringBuilder = New StringBuilder()
        builder.AppendLine("-----BEGIN CERTIFICATE-----")
        ' Exporting as Cert gives the DER certificate without any private key, and
        ' InsertLineBreaks wraps the Base64 every 76 characters, as PEM expects.
        builder.AppendLine(Convert.ToBase64String(cert.Export(X509ContentType.Cert),
        Base64FormattingOptions.InsertLineBreaks))
        builder.AppendLine("-----END CERTIFICATE-----")
        Dim contenu As String = builder.ToString
        ' The file is overwritten if it exists, and since the text is pure ASCII, ImportFromPEM's
        ' ASCII decoding reads it back unchanged.
        Dim monWriter As StreamWriter = New StreamWriter(path)
        monWriter.Write(contenu)
        monWriter.Close()
    End Sub


    ''' <summary>
    ''' Importationd u certificat en PEM
    ''' </summary>
    ''' <param name="path">le chemin du certificat a importer </param>
    ''' <returns>le certificat lu </returns>
    Public Function ImportFromPEM(ByVal path As String) As X509Certificate2


        ' Stays Nothing when the file lacks either marker.
        Dim cert As X509Certificate2 = Nothing
        Dim monStream As FileStream = File.Open(path, System.IO.FileMode.Open)
        Try

        Dim monBytearray As Byte()
        monBytearray = getBytesFromStream(monStream)
        Dim certificat As String

        certificat = Encoding.ASCII.GetString(monBytearray)
        ' Both markers must be present, or the method returns Nothing without parsing.
        If (certificat.Contains("-----BEGIN CERTIFICATE-----") And certificat.Contains("-----END CERTIFICATE-----")) Then
            ' Removes the 27-character BEGIN marker plus one following character, normally the
            ' line break, so 28 characters go.
            certificat = certificat.Remove(certificat.IndexOf("-----BEGIN CERTIFICATE-----"), ("-----BEGIN CERTIFICATE-----").Length + 1)
            Dim finIndex As Integer = certificat.IndexOf("-----END CERTIFICATE-----")
            ' The END marker is 25 characters, and the extra one normally removes its newline.
            ' Math.Min caps the count when the marker ends the file, removing 25 instead of 26,
            ' which would run past the end and throw.
            certificat = certificat.Remove(finIndex, Math.Min(("-----END CERTIFICATE-----").Length + 1, certificat.Length - finIndex))
            ' Trim drops the leftover CR or LF, while the line breaks inside the Base64 body are
            ' skipped by FromBase64String.
            certificat = certificat.Trim()
            Dim rawData As Byte() = Convert.FromBase64String(certificat)
            If rawData IsNot Nothing Then
                cert = New X509Certificate2(rawData)
            End If
        End If
        Finally
            monStream.Close()
        End Try

        Return cert
    End Function

    ''' <summary>
    ''' Vérifie si un certificat se trouve dans une CRL
    ''' </summary>
    ''' <param name="cert">Certificat à vérifier</param>
    ''' <param name="rgRawCrl">CRL sous la forme de tableau de Byte</param>
    Public Function IsCertificateInCrl(ByVal cert As X509Certificate2, ByRef rgRawCrl As Byte()) As Boolean
        Dim pCrlContext As IntPtr = IntPtr.Zero
        Dim pStoreProvHandle As IntPtr = IntPtr.Zero
        Dim stCrlGCH As GCHandle = New GCHandle()
        Dim stBlobGCH As GCHandle = New GCHandle()

        Try
            ' Pinning keeps the array at a fixed address while native code reads it through
            ' pbData.
            stCrlGCH = GCHandle.Alloc(rgRawCrl, GCHandleType.Pinned)
            Dim stBlob As CryptoApi.CRYPTOAPI_BLOB
            stBlob.cbData = rgRawCrl.Length
            stBlob.pbData = stCrlGCH.AddrOfPinnedObject()

            ' The blob structure itself is pinned, because CryptQueryObject receives its address
            ' rather than a copy.
            stBlobGCH = GCHandle.Alloc(stBlob, GCHandleType.Pinned)
            ' On success pCrlContext points to a native CRL context. On failure the Win32 error
            ' code is raised as a Win32Exception.
            If Not CryptQueryObject(2, stBlobGCH.AddrOfPinnedObject(), 8, 2, 0, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, pStoreProvHandle, IntPtr.Zero, pCrlContext) Then
                Throw New ComponentModel.Win32Exception(Marshal.GetLastWin32Error())
            End If
            Dim crlContext As CryptoApi.CRL_CONTEXT = DirectCast(Marshal.PtrToStructure(pCrlContext, GetType(CryptoApi.CRL_CONTEXT)), CryptoApi.CRL_CONTEXT)
            ' crlInfo still points into native memory owned by the context, so the private
            ' overload must run before CertFreeCRLContext in Finally.
            Dim crlInfo As CryptoApi.CRL_INFO = DirectCast(Marshal.PtrToStructure(crlContext.pCrlInfo, GetType(CryptoApi.CRL_INFO)), CryptoApi.CRL_INFO)

            If IsCertificateInCrl(cert, crlInfo) Then
                Return True
            End If

        Finally
            If stCrlGCH.IsAllocated Then stCrlGCH.Free()
            If stBlobGCH.IsAllocated Then stBlobGCH.Free()
            ' The context is freed only when the query produced one.
            If Not pCrlContext.Equals(IntPtr.Zero) Then CertFreeCRLContext(pCrlContext)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Vérifie si un certificat se trouve dans une CRL (Critical
    ''' Loop, every entry in the CRL is checked against the certificate
    ''' serial to be checked. The serial number of every entry is casted
    ''' to hex from its Byte representation and compared to the serial
    ''' number of the certificate in a string comparison.)
    ''' </summary>
    ''' <param name="cert">Certificat à vérifier</param>
    ''' <param name="stCrlInfo">L'entête de la CRL</param>
    Private Function IsCertificateInCrl(ByVal cert As X509Certificate2, ByVal stCrlInfo As CryptoApi.CRL_INFO) As Boolean
        Dim i As Integer
        Dim j As Integer


        ' rgCRLEntry points to cCRLEntry contiguous CRL_ENTRY structures, stepped through by
        ' adding the structure size at the end of each pass.
        Dim ipNext As IntPtr = stCrlInfo.rgCRLEntry
        For i = 0 To stCrlInfo.cCRLEntry - 1
            Dim strSN As String = String.Empty
            Dim stCrlEntry As CryptoApi.CRL_ENTRY = DirectCast(Marshal.PtrToStructure(ipNext, GetType(CryptoApi.CRL_ENTRY)), CryptoApi.CRL_ENTRY)
            Dim ipSN As IntPtr = stCrlEntry.SerialNumber.pbData
            For j = 0 To stCrlEntry.SerialNumber.cbData - 1
                ' CryptoAPI stores serial numbers least significant byte first, so each byte is
                ' prepended. For bytes 0A then 01 this builds "0A", then "010A". PadLeft turns a
                ' single digit such as "A" into "0A", giving the uppercase, most-significant-first
                ' form of X509Certificate2.SerialNumber.
                strSN = Marshal.ReadByte(ipSN).ToString("X").PadLeft(2, "0"c) & strSN
                ipSN += Marshal.SizeOf(GetType(System.Byte))
            Next
            ' Ordinal, case-sensitive comparison, which works because both strings are uppercase
            ' hex.
            If cert.SerialNumber = strSN Then Return True
            ipNext += Marshal.SizeOf(GetType(CryptoApi.CRL_ENTRY))
        Next
        Return False
    End Function


    ''' <param name="controle_signature">la signature du certificat a verifier</param>
    ''' <param name="controle_certificat">le certificat  du certificat a verifier</param>
    Private Function verifier_signature_loi(ByRef controle_signature As Byte(), ByRef controle_certificat As Byte()) As Boolean
        Dim cert_en_cours As X509Certificate2 = New X509Certificate2(controle_certificat)
        Dim Expirationdate As String, effectifDate As String
        Expirationdate = cert_en_cours.GetExpirationDateString
        effectifDate = cert_en_cours.GetEffectiveDateString
        Dim date_expiration, effectif_expiration As DateTime
        ' The date strings are converted to DateTime using the current culture.
        date_expiration = Expirationdate
        effectif_expiration = effectifDate
        Dim Agent As String = ""
        Dim subjectS As String = cert_en_cours.Subject
        Dim subjectSs As String() = subjectS.Split(","c)
        For Each subject As String In subjectSs
            ' A subject part with more than one "=", or a CN containing a comma, does not split
            ' into exactly two pieces and is skipped.
            Dim parts As String() = Trim(subject).Split("="c)
            If parts.Length = 2 Then
                If parts(0) = "CN" Then
                    Agent = parts(1)
                    Exit For
                End If
            End If
        Next subject


        Return True


    End Function

End Module
