' Sends a file as an optionally compressed and encrypted mail attachment over SMTP, and finds and
' checks the certificates used for that encryption. The SMTP client and sender address are kept in
' module fields set by initialiserClientSMTP, usually through initialiserClientSMTPDeFISISV32_Ini,
' which reads them from the INI section chosen by retrieveConnectionIniInfos; envoyerSMTP reads
' both fields, so initialisation must come first. envoyerSMTP reads the payload stream and
' compresses it when the file type asks for it. It then encrypts it with a certificate from
' getCertificate or a local PEM, after checking that certificate against the revocation list from
' IsCertificateInCrl, and sends it. ValidateServerCertificate judges TLS server certificates when
' SSL is on, and Base64Decode turns stored SMTP credentials back into text.
Imports System.Linq
Imports System.Net.Mail
Imports System.Net
Imports System.IO
Imports System.IO.Compression
Imports System.Net.Security
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Net.Mime.MediaTypeNames




Module SMTPUtil

    ''' <summary>
    ''' Fixed character counts for the two string fields of WSADATA, applied through VBFixedString.
    ''' </summary>
    Private Const WSA_DescriptionSize As Integer = 256
    Private Const WSA_SysStatusSize As Integer = 256

    ''' <summary>
    ''' Not read or written by any code in this module.
    ''' </summary>
    Dim adresseOrigine As String
    ''' <summary>
    ''' Sender address set by initialiserClientSMTP; envoyerSMTP refuses to send when it is empty.
    ''' </summary>
    Dim adresseExpediteur As String

    ''' <summary>
    ''' Sequential layout matching the Winsock WSADATA record filled by WSAStartup, with the
    ''' description and status fields held as fixed-length strings.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Structure WSADATA
        Public wVersion As Integer
        Public wHighVersion As Integer
        <VBFixedString(WSA_DescriptionSize)> _
        Public szDescription As String
        <VBFixedString(WSA_SysStatusSize)> _
        Public szSystemStatus As String
        Public iMaxSockets As Integer
        Public iMaxUdpDg As Integer
        Public lpVendorInfo As Long
    End Structure

    ' VB6 style
    <DllImport("Ws2_32.dll", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, EntryPoint:="WSAStartup")> _
    Public Function WSAStartup(ByVal wVersionRequested As Long, ByRef data As WSADATA) As Long

    End Function

    ' VB6 style
    <DllImport("Ws2_32.dll", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, EntryPoint:="WSACleanup")> _
    Public Function WSACleanup() As Long

    End Function


    ''' <summary>
    ''' Set to True by SendCompletedCallback after an asynchronous send finishes, whether it
    ''' succeeded, failed or was cancelled.
    ''' </summary>
    Private mailSent As Boolean = False
    ' The client used to send the message.
    Private client As SmtpClient = Nothing

    ' The callback method invoked when
    ' a send operation completes.
    Private Sub SendCompletedCallback(sender As Object, e As  _
     System.ComponentModel.AsyncCompletedEventArgs)
        ' Get the unique identifier for this asynchronous operation.
        Dim token As String = CType(e.UserState, String)


        ' A cancelled send is reported here, and the branch below still prints either the error or
        ' "Message sent.", so cancellation alone produces two lines.
        If e.Cancelled Then
            Console.WriteLine("[{0}] Send canceled.", token)
        End If
        If e.Error IsNot Nothing Then
            Console.WriteLine("[{0}] {1}", token, e.Error.ToString())
        Else
            Console.WriteLine("Message sent.")
        End If
        ' Raised in every outcome, so it means the operation has finished, not that it succeeded.
        mailSent = True
    End Sub

    ''' <summary>
    ''' Round-trips through files in the current directory: the input goes to fichier.tmp, is
    ''' compressed into fichierF32Fic.zip, and that file is read back. Both names are fixed, so each
    ''' call overwrites the previous files, and concurrent calls would collide.
    ''' </summary>
    Public Function CompressZLIB_FisiSV32_fichier(ByVal data() As Byte) As Byte()
        StreamUtil.exporterDataDansFichier(data, "fichier.tmp")
        FISISV_ZLIB_Compresser_GZIP("fichier.tmp", "fichierF32Fic.zip")
        ' The stream is closed explicitly after reading. If getBytesFromStream throws, the handle
        ' stays open and can block the next call from writing the same file.
        Dim f As New FileStream("fichierF32Fic.zip", FileMode.Open)
        Dim res() As Byte = StreamUtil.getBytesFromStream(f)
        f.Close()
        Return res
    End Function

    ''' <summary>
    ''' Same compression as CompressZLIB_FisiSV32_data_nom, with an empty embedded name.
    ''' </summary>
    Public Function CompressZLIB_FisiSV32_data(ByVal data() As Byte) As Byte()
        Return CompressZLIB_FisiSV32_data_nom(data, "")
    End Function

    Public Function DecompressZLIB_FisiSV32_data(ByVal data() As Byte) As Byte()

        Dim retour As Integer
        ' The extra byte added to the reported decompressed size, together with VB's inclusive
        ' upper bound, gives b taille+1 elements. For example, a reported size of 99 gives taille
        ' = 100 and a 101-byte array.
        Dim taille As Integer = FISISV_ZLIB_Get_Taille_Decompressee_buffer_GZIP(data, data.Length) + 1
        Dim b(taille) As Byte
        retour = FISISV_ZLIB_Decompresser_buffer_GZIP(b, taille, data, data.Length)
        ' Any nonzero return from the decompressor is treated as failure, and the caller receives
        ' Nothing rather than a partial buffer.
        If retour <> 0 Then Return Nothing
        ' Shrinks the array to exactly taille elements, indexes 0 to taille-1, keeping the data at
        ' its start.
        ReDim Preserve b(0 To taille - 1)
        Return b

    End Function

    ''' <summary>
    ''' Compresses in memory into a buffer sized from the input length. The array is then cut to
    ''' taille elements, so the returned length is whatever taille holds after the compressor call.
    ''' </summary>
    Public Function CompressZLIB_FisiSV32_data_nom(ByVal data() As Byte, ByVal nom As String) As Byte()
        ' The Double result is converted to Integer. For a 1000-byte input, 1000 * 1.1 + 50 =
        ' 1150, and b below holds 1151 bytes because VB array bounds are inclusive.
        Dim taille As Integer = data.Length * 1.1 + 50
        Dim b(taille) As Byte
        FISISV_ZLIB_Compresser_buffer_GZIP_Name(b, taille, data, data.Length, nom)
        ReDim Preserve b(0 To taille - 1)
        Return b
    End Function

    ''' <summary>
    ''' Plain GZip compression with the framework's GZipStream, independent of the other compression
    ''' routines. Any exception is swallowed, and the function then returns Nothing.
    ''' </summary>
    Public Function Compress(ByVal data() As Byte) As Byte()
        Dim result() As Byte = Nothing
        Try

            ' flux non compresse 
            Using ms As New MemoryStream()
                ' flux de compression 
                Using fluxCompression As GZipStream = New GZipStream(ms, CompressionMode.Compress)
                    ' Writes the whole input; an empty array still yields a valid GZip header and
                    ' trailer.
                    fluxCompression.Write(data, 0, data.Length)
                    ' on ferme le flux de compression pour eviter le garbage collector
                    ' (sur le stream de compression) tardif qui modifie les données du fichier zip compressé 
                End Using

                ' Must come after the inner Using block: GZipStream writes its final block and
                ' trailer only when disposed, so reading the MemoryStream earlier would give a
                ' truncated archive.
                result = ms.ToArray()
            End Using

        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Compression is requested by the file type's suffix. For example, a type ending in "/Z" or
    ''' "/ZK" returns True, while one ending in "/ZX" returns False.
    ''' </summary>
    Private Function leFichierEstIlCompresse(ByVal typeFichier As String) As Boolean
        If Right(typeFichier, 2) = "/Z" Or Right(typeFichier, 3) = "/ZK" Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Chooses the INI file and section that hold the mail settings. iniFile is changed only for
    ''' iprotocole 1, 2 or 3; for any other value it keeps the caller's value. The section is prefix
    ''' + "0" + codeps + cleps. For example, with protocol 3, codeps "12" and cleps "3", it is
    ''' "WS_0123".
    ''' </summary>
    Public Sub retrieveConnectionIniInfos(ByRef pcode As String, ByRef iniFile As String, ByVal codeps As String, ByVal cleps As String)
        Dim prefixe As String = ""
        Dim lu As Integer
        Dim scp, adr_exp As String
        'si iprotocole = 0 il s'agit d'un protocole libre 
        If iprotocole = 1 Then iniFile = "rss.ini"
        If iprotocole = 2 Then iniFile = fisisv32ini
        If iprotocole = 3 Then
            'preparer les information de connexion depuis le ws_0xxx.ini
            prefixe = "WS_"
            iniFile = fisisv32ini
        End If

        pcode = prefixe + "0" + codeps + cleps

        scp = Space(255)
        ' GetPrivateProfileString returns the number of characters copied, so Left(scp, lu)
        ' removes the padding spaces from the 255-character buffer.
        lu = GetPrivateProfileString(pcode, "mailAddr", "", scp, 255, iniFile)
        adr_exp = Left(scp, lu)

        ' When the practitioner-specific section has no mailAddr, the shared section
        ' "ToutPraticien" is tried. pcode switches to it only if that section has an address;
        ' otherwise pcode keeps the specific name, even though it has no address.
        If adr_exp.Length = 0 Then
            lu = GetPrivateProfileString("ToutPraticien", "mailAddr", "", scp, 255, iniFile)
            adr_exp = Left(scp, lu)

            If adr_exp.Length > 0 Then
                pcode = "ToutPraticien"
            End If
        End If

    End Sub


    ''' <summary>
    ''' Reads the SMTP settings from the section chosen by retrieveConnectionIniInfos and passes
    ''' them to initialiserClientSMTP. Fields 8 and 9 of the current situcps entry supply the two
    ''' code parts of the section name.
    ''' </summary>
    Public Sub initialiserClientSMTPDeFISISV32_Ini()
        Dim lu As Integer
        Dim scp As String = Space(256)
        Dim pcode As String = ""
        Dim iniFile As String = ""

        ' pcode and iniFile are passed ByRef and filled here; every read below depends on them.
        retrieveConnectionIniInfos(pcode, iniFile, situcps(situec).Fields(8), situcps(situec).Fields(9))

        Dim SmtpServer As String
        ' The same scp buffer is reused for every string read. Taking Left$ with the returned
        ' length keeps leftover characters from an earlier, longer value out of each result.
        lu = GetPrivateProfileString(pcode, "SmtpServer", "", scp, 255, iniFile)
        SmtpServer = Left$(scp, lu)
        Dim Smtpport As Integer
        ' If the key is absent, the port defaults to 25.
        Smtpport = GetPrivateProfileint(pcode, "Smtpport", 25, iniFile)

        Dim authentificationSMTP As System.Net.NetworkCredential = Nothing
        Dim Smtplogin As Integer
        Dim login, password As String
        Smtplogin = GetPrivateProfileint(pcode, "Smtplogin", 0, iniFile)
        ' Credentials are used only when Smtplogin is exactly 1; otherwise no credential is set
        ' and the client keeps its default credential behaviour.
        If Smtplogin = 1 Then
            lu = GetPrivateProfileString(pcode, "Smtpuser", "", scp, 255, iniFile)
            login = Left$(scp, lu)
            lu = GetPrivateProfileString(pcode, "Smtppassword", "", scp, 255, iniFile)
            password = Left$(scp, lu)
            ' User name and password are stored Base64-encoded in the INI file. A value whose
            ' length is not a multiple of 4 decodes to an empty string after an error box.
            login = Base64Decode(login)
            password = Base64Decode(password)
            authentificationSMTP = New System.Net.NetworkCredential(login, password)
        End If

        lu = GetPrivateProfileString(pcode, "MailAddr", "", scp, 255, iniFile)
        Dim adr_exp As String = Left$(scp, lu)

        Dim enableSMTPSSL As Integer
        enableSMTPSSL = GetPrivateProfileint(pcode, "enableSMTPSSL", 0, iniFile)
        ' The INI integer is turned into a Boolean through truesiun before it controls SSL.
        Dim smptSSLEnabled As Boolean = truesiun(enableSMTPSSL)

        initialiserClientSMTP(SmtpServer, Smtpport, adr_exp, authentificationSMTP, smptSSLEnabled)
    End Sub

    ''' <summary>
    ''' Builds the module-wide SmtpClient and records the sender address; envoyerSMTP reads both.
    ''' Each call replaces the previous client.
    ''' </summary>
    Public Sub initialiserClientSMTP(ByVal smtpServeur As String, ByVal smtpPort As Integer, ByVal adrExpediteur As String, ByVal identificationSMTP As System.Net.NetworkCredential, ByVal enableSSL As Boolean)
        'Force l'envoi SMTPSSL
        If enableSSL Then
            ' ServicePointManager's callback is process-wide. Once set, it also judges later TLS
            ' connections made through ServicePointManager, and this routine never removes it,
            ' even when a later call has SSL off.
            ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
        End If

        client = New SmtpClient(smtpServeur, smtpPort)
        adresseExpediteur = adrExpediteur

        ' When no credential is passed, UseDefaultCredentials is left as the SmtpClient
        ' constructor set it.
        If Not (identificationSMTP Is Nothing) Then
            client.UseDefaultCredentials = False
            client.Credentials = identificationSMTP
        End If
        client.EnableSsl = enableSSL
    End Sub

    ''' <summary>
    ''' The revocation list is cached as crl_facturation.crl in the application folder. Once that
    ''' file exists it is used as is; otherwise the list is fetched by LDAP, from the test or the
    ''' production authority depending on encoursagrement and carte_de_test, and written to the
    ''' cache.
    ''' </summary>
    Public Function IsCertificateInCrl(ByVal cert As X509Certificate2) As Boolean
        Dim data() As Byte
        Dim fluxCrl As FileStream = Nothing
        If File.Exists(My.Application.Info.DirectoryPath + "\crl_facturation.crl") Then
            fluxCrl = File.Open(My.Application.Info.DirectoryPath + "\crl_facturation.crl", FileMode.Open)
            Try
                data = StreamUtil.getBytesFromStream(fluxCrl)
            Finally
                ' Closed in Finally so that the cache file is not left locked if reading it fails.
                fluxCrl.Close()
            End Try
        Else
            If encoursagrement = 1 Or carte_de_test Then
                data = CertificateUtil.getDataLDAP("cn=AC-FACTURATION-TEST,ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr", "certificateRevocationList", "annuaire.sesam-vitale.fr")
            Else
                data = CertificateUtil.getDataLDAP("cn=AC-FACTURATION,ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr", "certificateRevocationList", "annuaire.sesam-vitale.fr")
            End If
            ' Only a non-empty download is cached, so a failed fetch is retried on the next call.
            If Not (data Is Nothing) Then StreamUtil.exporterDataDansFichier(data, My.Application.Info.DirectoryPath + "\crl_facturation.crl")
        End If

        Dim result As Boolean = False

        ' When neither the file nor the download supplied a list, data is Nothing here, and the
        ' result depends on how CertificateUtil.IsCertificateInCrl treats a missing list.
        result = CertificateUtil.IsCertificateInCrl(cert, data)

        If Not fluxCrl Is Nothing Then fluxCrl.Close()
        Return result
    End Function

    ''' <summary>
    ''' Looks for the certificate in the current user's personal store first. It reloads the
    ''' certificate when it is missing or when a reload is forced through the tcecini flags.
    ''' Directory certificates are fetched by LDAP, with a .cer file in the application folder as
    ''' fallback, and are then installed in a store.
    ''' </summary>
    Public Function getCertificate(ByVal nomCertificat As String, ByVal certificatSesamVitale As Boolean) As X509Certificate2

        ' An empty name returns Nothing at once, before any store or INI access.
        If nomCertificat = "" Then
            Return Nothing
        End If
        Dim cert As X509Certificate2 = CertificateUtil.GetCertificateFromStore(StoreName.My, nomCertificat)
        Dim forceCertificat As Integer = GetPrivateProfileint("general", "forceRechargeCertificat", 0, tcecini)
        Dim forceProchainCertificat As Integer = GetPrivateProfileint("general", "forceRechargeProchainCertificat", 0, tcecini)

        ' forceRechargeProchainCertificat acts once: it forces this reload and is reset to 0, so
        ' the next call uses the store again unless forceRechargeCertificat is also set.
        If forceProchainCertificat = 1 Then
            forceCertificat = 1
            WritePrivateProfileString("general", "forceRechargeProchainCertificat", "0", tcecini)
        End If

        ' Or evaluates both sides. A store hit is still replaced when a reload is forced.
        If cert Is Nothing Or forceCertificat = 1 Then
            If certificatSesamVitale Then
                Dim certificatStr As String = ""
                ' Test mode, set by encoursagrement = 1 or a test card, looks the name up under
                ' the test authority's OU instead of the production one.
                If encoursagrement = 1 Or carte_de_test Then
                    certificatStr = "cn=" + nomCertificat + ",ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr"
                Else
                    certificatStr = "cn=" + nomCertificat + ",ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr"
                End If

                cert = getCertificateLDAP(certificatStr)
                If cert Is Nothing Then
                    Log("Certificat '" + "CN=" + nomCertificat + "' non trouvé, tentative de chargement sur le poste")
                    Console.WriteLine("Certificat '" + "CN=" + nomCertificat + "' non trouvé, tentative de chargement sur le poste")
                    ' The fallback file is named after the text before the first "@". For example,
                    ' a name "abc@x" loads abc.cer from the application folder.
                    Dim tmp As String() = nomCertificat.Split("@")
                    Dim ficPort As String = tmp(0)
                    cert = CertificateUtil.ImportFromPEM(My.Application.Info.DirectoryPath + "\" + ficPort + ".cer")
                End If
                If Not cert Is Nothing Then
                    Dim ok As Boolean = False
                    Try
                        ' The current-user store is tried first, and the machine store only if
                        ' that throws.
                        CertificateUtil.PutCertificateToStore(cert, StoreLocation.CurrentUser)
                        ok = True
                    Catch ex As Exception

                    End Try
                    If ok = False Then
                        'Bonnet d'ane ...
                        Try
                            CertificateUtil.PutCertificateToStore(cert, StoreLocation.LocalMachine)
                        Catch ex As Exception
                            ' If both stores fail, the certificate is saved as a PEM file in the
                            ' application folder before the exception propagates, so it is at
                            ' least kept on disk.
                            CertificateUtil.ExportToPEM(cert, My.Application.Info.DirectoryPath + "\" + nomCertificat + ".pem")
                            Throw ex
                        End Try

                    End If

                    ' A forced reload also refreshes the PEM copy named after the full certificate
                    ' name.
                    If forceCertificat = 1 Then
                        CertificateUtil.ExportToPEM(cert, My.Application.Info.DirectoryPath + "\" + nomCertificat + ".pem")
                    End If
                End If
            Else

                ' Non-directory certificates are never fetched. When a reload was forced but the
                ' store did have the certificate, this message is logged and the store certificate
                ' is still returned.
                Log("Certificat Inconnu : " + nomCertificat + "" + vbNewLine + _
                    "Si vous Travaillez avec un OCT, veuillez voir avec cet OCT pour récupérer et installer le Certificat nécessaire")
                Console.WriteLine("Certificat Inconnu : " + nomCertificat + "" + vbNewLine + _
                   "Si vous Travaillez avec un OCT, veuillez voir avec cet OCT pour récupérer et installer le Certificat nécessaire")
            End If

        End If

        Return cert
    End Function

    ''' <summary>
    ''' Returns Nothing when the lookup yields no data. Data that is not a valid certificate makes
    ''' the X509Certificate2 constructor throw to the caller.
    ''' </summary>
    Public Function getCertificateLDAP(ByVal chaineDeRechercheCertificat As String) As X509Certificate2
        Dim cert As X509Certificate2 = Nothing
        Dim data As Byte() = CertificateUtil.getDataLDAP(chaineDeRechercheCertificat, "userCertificate;binary", "annuaire.sesam-vitale.fr")
        If Not data Is Nothing Then
            cert = New X509Certificate2(data)
        End If

        Return cert
    End Function

    ''' <summary>
    ''' TLS server certificate check installed by initialiserClientSMTP. sslPolicyErrors is a flag
    ''' set compared for equality, so a combination such as a name mismatch plus chain errors
    ''' matches none of the branches and is rejected by the final Else.
    ''' </summary>
    Public Function ValidateServerCertificate(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean

        ' If there are no errors, then no problems were encountered
        If sslPolicyErrors = SslPolicyErrors.None Then
            Return True
        End If

        ' A host name that differs from the certificate name is always refused, whatever the chain
        ' status.
        If sslPolicyErrors = SslPolicyErrors.RemoteCertificateNameMismatch Then
            ' incorrect server name -> certificate issued to a different machine
            ' Perform server name validation with server certificate name specifically
            ' certificate name restriction added to ldap certificate the server certificate name restriction could be with a specific common name for example
            ' but it would be very hssard to maintain with new authorities for each DPS !!! so the mismatch is rejected
            Log("RemoteCertificateNameMismatch " + certificate.GetName())
            Return False

        End If

        ' the certificate needs to be verified cause the issuer root certificate need to add in the store Microsoft replaces all chain certificates installed in the store by its own root 
        If sslPolicyErrors = SslPolicyErrors.RemoteCertificateChainErrors Then
            ' For chain errors, every status element is inspected. A status other than NoError
            ' rejects the certificate. That includes an untrusted root on a certificate that is
            ' not self-signed, which the self-signed branch does not handle but the inner test
            ' rejects anyway.
            If Not IsNothing(chain) And Not IsNothing(chain.ChainStatus) Then
                For Each status As X509ChainStatus In chain.ChainStatus
                    ' this is not an error
                    ' Microsoft replaces all chain certificates installed in the store by its own root 
                    ' the default WCF validation code will build a certificate chain and use the RemoteCertificateChainErrors in the 
                    ' ServiceAuthenticationManager class.
                    ' Because WCF doesn't trust remote certificates with a root issuer it will always cause an validation build error
                    ' when using selfsigned certificates -> Selfsigned certificates with an untrusted root are rejected.

                    If (certificate.Subject = certificate.Issuer) And status.Status = System.Security.Cryptography.X509Certificates.X509ChainStatusFlags.UntrustedRoot Then

                        ' self-signed certificates with an untrusted root are not trusted.
                        Log("Self-signed certificates with an untrusted root are not trusted. ")
                        Return False
                    Else
                        If status.Status <> X509ChainStatusFlags.NoError Then

                            Log("status.Status : " + CStr(status.Status))

                            ' If there are any other errors in the certificate chain, the certificate is invalid,
                            ' so the method returns false.
                            Return False
                        End If
                    End If
                Next
            End If

            ' When processing reaches this line, no status in the certificate chain
            ' reports an error, so return True.
            Log("ok untrusted root errors")
            ' Reached only when the chain or its status array is Nothing, or every entry reports
            ' NoError.
            Return True
        Else

            Log("Certificat forcé")
            Log("cas non accepté")
            Log(" sslPolicyErrors : " + CStr(sslPolicyErrors))
            ' Any error value not handled above, such as RemoteCertificateNotAvailable or a
            ' combination of flags, is refused.
            Return False
        End If
    End Function

    ''' <summary>
    ''' Parameters for envoyerSMTP. typeFichier decides compression and becomes the
    ''' Content-Description header. nomDuFichierCompresse is the name passed to the compressor.
    ''' nomFichierJoint goes into the content type's name parameter. nomCertificat is a PEM file
    ''' path when certificatPEM_local is True, and otherwise a name resolved by getCertificate.
    ''' </summary>
    Public Class appelSmtpStructure
        Public adresseDestinataire As String = ""
        Public sujetMessage As String = ""
        Public typeFichier As String = ""
        Public fluxATransmettre As Stream = Nothing
        Public nomFichierJoint As String = ""
        Public nomCertificat As String = ""
        Public certificatPEM_local As Boolean = False
        Public certificatSesamVitale As Boolean = False
        Public nomDuFichierCompresse As String = ""

    End Class

    ''' <summary>
    ''' Sends one payload. It reads the stream, compresses it when the type requires, encrypts it
    ''' when a certificate is named, and sends it synchronously through the module client. It
    ''' returns False after a message box or log entry for every refusal, and any exception inside
    ''' the Try is reported the same way.
    ''' </summary>
    Public Function envoyerSMTP(ByVal parametresSmtp As appelSmtpStructure) As Boolean

        If parametresSmtp.adresseDestinataire.Length() = 0 Then
            MessageBox.Show("adresse destinataire vide")
            Return False
        End If
        ' The sender address comes from initialiserClientSMTP; without that call this field has
        ' not been set.
        If adresseExpediteur.Length() = 0 Then
            Log("adresse expediteur vide" + vbNewLine + "veuillez configurer la télétransmission pour pouvoir envoyer les traces")
            Return False
        End If

        Try
            Dim fichierIlCompresse As Boolean = leFichierEstIlCompresse(parametresSmtp.typeFichier)
            Dim from As MailAddress = New MailAddress(adresseExpediteur)
            Dim destin As MailAddress = New MailAddress(parametresSmtp.adresseDestinataire)
            Dim message As MailMessage = New MailMessage(from, destin)
            ' Rewinds so that the whole stream is sent even if the caller has already written or
            ' read it; the stream must support seeking.
            parametresSmtp.fluxATransmettre.Position = 0
            Dim data() As Byte = StreamUtil.getBytesFromStream(parametresSmtp.fluxATransmettre)

            ' cas ou il ne faut pas compresser : la charge depasse les 8 Mo
            ' il faut indiquer un nom de fichier convention bizarre 
            ' il existe un concept de MTU dans la conception de FISIV32 qui n'est pas compatible avec 
            ' une conception simple de json ou https pour des charges de plus de 8 mo
            Dim dataCompresse() As Byte = data
            If fichierIlCompresse Then

                ' The compressed bytes are also written to fichierF32_data.zip in the current
                ' directory, overwriting the previous copy.
                dataCompresse = CompressZLIB_FisiSV32_data_nom(dataCompresse, parametresSmtp.nomDuFichierCompresse)
                StreamUtil.exporterDataDansFichier(dataCompresse, "fichierF32_data.zip")

            End If
            Dim cert As X509Certificate2 = Nothing

            ' With an empty certificate name, the payload is only logged as having no certificate
            ' and is sent unencrypted.
            If parametresSmtp.nomCertificat <> "" Then


                If parametresSmtp.certificatPEM_local Then
                    cert = CertificateUtil.ImportFromPEM(parametresSmtp.nomCertificat)

                Else
                    cert = getCertificate(parametresSmtp.nomCertificat, parametresSmtp.certificatSesamVitale)

                End If

                If cert Is Nothing Then
                    MessageBox.Show("Certificat de Cryptage des Fichiers à Envoyer Introuvable")
                    Return False
                End If
                ' Checked in this order: revoked first, then expired. Either one stops the send
                ' before any encryption.
                If IsCertificateInCrl(cert) Then
                    MessageBox.Show("Le Certificat de Cryptage des Fichiers a été révoqué")
                    Return False
                End If
                ' A certificate whose NotAfter date is already past gives a negative day count and
                ' is refused. One expiring later today gives 0 and is accepted.
                Dim nbJoursJusquauProchainCertificat As Integer = DateDiff(DateInterval.Day, Date.Now, cert.NotAfter)
                If nbJoursJusquauProchainCertificat < 0 Then
                    MessageBox.Show("Les certificats de chiffrement utilisés sont périmés et doivent être mis à jour (date limite : " + cert.NotAfter.ToString("dd/MM/yyyy") + ")" + vbNewLine + _
                               "Veuillez contacter votre éditeur ou votre distributeur")
                    Return False
                End If
                Dim workingDir As String = My.Application.Info.DirectoryPath
                ' The encryptor takes a file path, so the certificate is written to Certificat.pem
                ' in the application folder on every encrypted send.
                CertificateUtil.ExportToPEM(cert, workingDir + "\" + "Certificat.pem")
                dataCompresse = CryptoUtil.encryptDataOpenSSL(dataCompresse, workingDir + "\" + "Certificat.pem")
            Else
                Log("Nom certificat Vide !!")
            End If

            ' Catches an encryptor that returned Nothing. Compression and the unencrypted path
            ' pass the array through without such a check.
            If dataCompresse Is Nothing Then
                message.Dispose()
                MessageBox.Show("message vide")
                Return False
            End If

            Dim ms As New MemoryStream(dataCompresse)
            ' The payload is sent as an alternate view rather than an attachment, with its MIME
            ' type set to Application/EDI-consent and the file name given in the name parameter.
            Dim av As System.Net.Mail.AlternateView = New System.Net.Mail.AlternateView(ms, New System.Net.Mime.ContentType("Application/EDI-consent; name=" + parametresSmtp.nomFichierJoint))

            message.AlternateViews.Add(av)

            message.Subject = parametresSmtp.sujetMessage
            message.Headers.Add("Mime-Version", "1.0")
            message.Headers.Add("Content-Description", parametresSmtp.typeFichier)

            ' Send is synchronous, so SendCompletedCallback and mailSent take no part here. An
            ' exception leaves message and ms undisposed and goes to the Catch below.
            client.Send(message)
            message.Dispose()
            ms.Close()
            Return True
        Catch ex As Exception

            Dim str As String
            ' The inner exception's message is added when there is one, since SmtpClient failures
            ' often carry the network cause there.
            If ex.InnerException Is Nothing Then
                str = "exception dans la transmission vers " + parametresSmtp.adresseDestinataire + " : " + ex.Message + _
                "" + vbNewLine + ex.StackTrace
            Else
                str = "exception dans la transmission vers " + parametresSmtp.adresseDestinataire + " : " + ex.Message + " " + ex.InnerException.Message + _
                "" + vbNewLine + ex.StackTrace
            End If
            Log(str)
            MessageBox.Show(str)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the encryption certificate name for the invoice type: an empty type or "1" selects
    ''' AMO, and any other value selects AMC. Test mode reads overrides from the FORCAGE_DEBUG
    ''' section, production from FORCAGE_CERT, both in tcecini. A non-empty override sets
    ''' forcageCertificat True. Otherwise a fixed default name for the mode is returned and
    ''' forcageCertificat is left as the caller passed it.
    ''' </summary>
    Public Function getCertificate_1_40_11(ByVal env_type_facture As String, ByRef forcageCertificat As Boolean) As String
        Dim lu As Integer
        If encoursagrement = 1 Or carte_de_test Then
            Dim amo_cert, amc_cert As String
            amo_cert = Space(255)
            ' When the key is missing or empty, lu is 0 and the value is cleared to "", so only a
            ' non-blank override counts.
            lu = GetPrivateProfileString("FORCAGE_DEBUG", "certificatAMO", "", amo_cert, 255, tcecini)
            If lu > 0 Then
                amo_cert = Left(amo_cert, lu)
                amo_cert = Trim(amo_cert)
            Else
                amo_cert = ""
            End If
            amc_cert = Space(255)
            lu = GetPrivateProfileString("FORCAGE_DEBUG", "certificatAMC", "", amc_cert, 255, tcecini)
            If lu > 0 Then
                amc_cert = Left(amc_cert, lu)
                amc_cert = Trim(amc_cert)
            Else
                amc_cert = ""
            End If


            If env_type_facture.Length = 0 Then
                If amo_cert.Length > 0 Then
                    forcageCertificat = True
                    Return (amo_cert)
                Else
                    Return ("amo_pj.vn@debug.rss.fr")
                End If
            Else
                ' Any value other than "1", for example "2", selects the AMC certificate.
                If env_type_facture = "1" Then
                    If amo_cert.Length > 0 Then
                        forcageCertificat = True
                        Return (amo_cert)
                    Else
                        Return ("amo_pj.vn@debug.rss.fr")
                    End If
                Else
                    If amc_cert.Length > 0 Then
                        forcageCertificat = True
                        Return (amc_cert)
                    Else
                        Return ("amc_pj.vn@debug.rss.fr")
                    End If
                End If
            End If
        Else
            Dim amo_cert, amc_cert As String

            amo_cert = Space(255)
            lu = GetPrivateProfileString("FORCAGE_CERT", "certificatAMO", "", amo_cert, 255, tcecini)
            If lu > 0 Then
                amo_cert = Left(amo_cert, lu)
                amo_cert = Trim(amo_cert)
            Else
                amo_cert = ""
            End If
            amc_cert = Space(255)
            lu = GetPrivateProfileString("FORCAGE_CERT", "certificatAMC", "", amc_cert, 255, tcecini)
            If lu > 0 Then
                amc_cert = Left(amc_cert, lu)
                amc_cert = Trim(amc_cert)
            Else
                amc_cert = ""
            End If
            If env_type_facture.Length = 0 Then
                If amo_cert.Length > 0 Then
                    forcageCertificat = True
                    Return (amo_cert)
                Else
                    Return ("amo_pj.reel@reel.rss.fr")
                End If
            Else
                If env_type_facture = "1" Then
                    If amo_cert.Length > 0 Then
                        forcageCertificat = True
                        Return (amo_cert)
                    Else
                        Return ("amo_pj.reel@reel.rss.fr")
                    End If
                Else
                    If amc_cert.Length > 0 Then
                        forcageCertificat = True

                        Return (amc_cert)
                    Else
                        Return ("amc_pj.reel@reel.rss.fr")
                    End If
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Decodes standard Base64 into a String built one character per decoded byte with Chr. The
    ''' argument is untyped and used as text. A length that is not a multiple of 4, after whitespace
    ''' is removed, shows an error box and returns "".
    ''' </summary>
    Public Function Base64Decode(ByVal base64String)
        ' Declare vars
        Dim s As Object
        Base64Decode = ""
        ' Line breaks, tabs and spaces are removed first, so wrapped or indented values decode the
        ' same way.
        base64String = Replace(base64String, vbCrLf, "")
        base64String = Replace(base64String, vbTab, "")
        base64String = Replace(base64String, " ", "")

        ' Check for valid
        ' base64 string
        If Len((base64String)) Mod 4 <> 0 Then
            MsgBox("Erreur 1, Base64Decode")
            Base64Decode = ""
            Exit Function
        End If
        ' Each pass consumes one 4-character group and produces up to 3 characters.
        For s = 1 To Len(base64String) Step 4
            Dim i As Object
            Dim lAcc As Object
            Dim byt As Object
            Dim sHex As Object

            Dim n As Object

            Dim r As Object


            ' r counts the bytes this group really carries: 3, minus one for each "=" padding
            ' character.
            r = 3
            lAcc = 0
            For i = 0 To 3
                Dim Code As Object
                Dim sChar As Object


                sChar = Mid(base64String, s + i, 1)
                ' Padding counts as value 0, so the arithmetic stays 24-bit and only the output
                ' length shrinks.
                If sChar = "=" Then
                    r = r - 1
                    Code = 0
                Else
                    ' InStr returns 0 when the character is not in the alphabet, which gives -1
                    ' and raises an error for that character.
                    Code = InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", sChar) - 1
                End If

                If Code = -1 Then
                    Err.Raise(2, "Base64Decode", "Bad character In Base64 string.")
                    Exit Function
                End If
                ' Shifts six bits per character. For indexes 19, 22, 5 and 46 the total is
                ' 5071214, which is hex 4D616E.
                lAcc = (64 * lAcc) + Code
            Next
            lAcc = Hex(lAcc)
            ' Left-pads the hex text to 6 digits so that each byte is at a fixed position. For
            ' example, hex "40" becomes "000040".
            lAcc = (New String("0", 6 - Len(lAcc))) & lAcc

            sHex = Chr(CByte("&H" & Mid(lAcc, 1, 2))) & Chr(CByte("&H" & Mid(lAcc, 3, 2))) & Chr(CByte("&H" & Mid(lAcc, 5, 2)))

            ' Only the first r characters are kept. A group ending in "==" contributes 1
            ' character, and one ending in "=" contributes 2.
            Base64Decode = Base64Decode & Left(sHex, r)

        Next
    End Function

End Module
