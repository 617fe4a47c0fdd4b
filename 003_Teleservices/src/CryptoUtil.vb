' Encrypts and decrypts byte arrays in several ways: by running the openssl command-line tool on
' temporary files, by building a CMS EnvelopedCms message with AES-128-CBC for a certificate
' holder, by AES-CBC under a key and IV derived from a passphrase and random salt, and by AES with
' key material from an RSA public key. In the openssl path, encryptDataOpenSSL writes the input to
' tmpFact.txt and encryptFileOpenSSL writes tmpFact.pkcs7, both in the application directory, so
' each call overwrites the previous call's files. The passphrase path emits "Salted__", 8 salt
' bytes and the ciphertext, and DecryptDataFromPassword_Aes reads that layout back using the same
' MD5-based derivation. Several failures are reported through Log or MessageBox and returned as an
' empty string or Nothing instead of being thrown.
Imports System.IO
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Net.Mime.MediaTypeNames

Module CryptoUtil

    ''' <summary>
    ''' OID strings given to the Oid and AlgorithmIdentifier constructors. id-data marks the CMS
    ''' content as raw data, and the NIST OID selects AES-128 in CBC mode for the envelope.
    ''' </summary>
    Public szOID_DATA As String = "1.2.840.113549.1.7.1"
    Public szOID_PKCS_7 As String = "1.2.840.113549.1.7"
    Public szOID_RSA_RSA As String = "1.2.840.113549.1.1.1"
    Public szOID_RSAES_OAEP As String = "1.2.840.113549.1.1.7"
    Public szOID_NIST_AES128_CBC As String = "2.16.840.1.101.3.4.1.2"

    ''' <summary>
    ''' Runs openssl cms to encrypt the file for the recipient certificate at pathCertificat,
    ''' writing DER output to tmpFact.pkcs7 in the application directory. Returns that path, or ""
    ''' when openssl exits non-zero or anything throws.
    ''' </summary>
    Public Function encryptFileOpenSSL(ByVal fileName As String, ByVal pathCertificat As String) As String
        Dim dir As String = My.Application.Info.DirectoryPath
        Dim fileNameExe As String = "openssl"
        Dim outPutFile As String = dir + "\tmpFact.pkcs7"

        Try
            ' Removes the previous call's output before openssl writes a new one.
            If File.Exists(outPutFile) Then
                File.Delete(outPutFile)
            End If

            ' UseShellExecute must be False for output and error to be redirected. CreateNoWindow
            ' keeps a console window from appearing.
            Using p As New Process()
            p.StartInfo.RedirectStandardOutput = True
            p.StartInfo.RedirectStandardError = True
            p.StartInfo.UseShellExecute = False
            p.StartInfo.CreateNoWindow = True
            p.EnableRaisingEvents = False
            p.StartInfo.WorkingDirectory = dir
            p.StartInfo.FileName = fileNameExe
            ' Every path is wrapped in double quotes so spaces survive. The Replace turns each
            ' backslash in the whole line into the platform separator, which leaves the line
            ' unchanged on Windows.
            p.StartInfo.Arguments = ("cms -encrypt -aes128 -binary -in """ + fileName + """ -outform der -out """ + outPutFile + """ """ + pathCertificat + """").Replace("\"c, Path.DirectorySeparatorChar)
            Dim sOP As String = ""
            Dim sErr As String = ""
            If p.Start Then
                ' The exit code is only available after WaitForExit. Both streams are then read so
                ' stderr can be logged on failure.
                p.WaitForExit()

                sOP = p.StandardOutput.ReadToEnd()
                sErr = p.StandardError.ReadToEnd()
                If p.ExitCode <> 0 Then
                    Log("erreur OpenSSL (smtpUtil.encryptFileOpenSSL): " + sErr)
                    Return ""
                End If
            End If
            End Using

            Return outPutFile
        Catch ex As Exception
            ' Rebuilds the command line, without the separator replacement, so the log records
            ' what was run.
            Dim sTexte As String = fileNameExe + " cms -encrypt -aes128 -binary -in """ + fileName + """ -outform der -out """ + outPutFile + """ """ + pathCertificat + """"
            If ex.InnerException Is Nothing Then
                Log("exception l'encryptage OpenSSL (smtpUtil.encryptFileOpenSSL): " + ex.Message + vbCrLf + "Commande = " & sTexte)
            Else
                Log("exception l'encryptage OpenSSL (smtpUtil.encryptFileOpenSSL): " + ex.Message + " " + ex.InnerException.Message + vbCrLf + "Commande = " & sTexte)
            End If
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Round-trips data through files: writes it to tmpFact.txt, has encryptFileOpenSSL produce the
    ''' CMS file, and returns that file's bytes. Returns Nothing after a message box when encryption
    ''' fails. data is passed ByRef but isn't modified.
    ''' </summary>
    Public Function encryptDataOpenSSL(ByRef data As Byte(), ByVal pathCertificat As String) As Byte()
        Dim dir As String = My.Application.Info.DirectoryPath

        Dim fileInName As String = dir + "\tmpFact.txt"
        ' FileMode.Create truncates any earlier tmpFact.txt, so no trailing bytes from a longer
        ' previous input remain.
        Dim fileIn As New IO.FileStream(fileInName, IO.FileMode.Create)
        fileIn.Write(data, 0, data.Length)
        fileIn.Close()

        'Crypter le Fichier enregistré
        Dim outPutFile As String = encryptFileOpenSSL(fileInName, pathCertificat)
        ' An empty path is encryptFileOpenSSL's failure signal. The openssl error text itself
        ' appears only in the log.
        If outPutFile = "" Then
            Dim fileNameExe As String = "openssl"
            MessageBox.Show("Impossible de Crypter les Fichiers à Envoyer avec le Certificat! OpenSSL est-il Correctement Installé?" + vbCrLf + "Chemin = " + fileNameExe)
            Return Nothing
        Else
            Dim fileOut As New IO.FileStream(outPutFile, IO.FileMode.Open)
            Dim DataCrypte As Byte() = StreamUtil.getBytesFromStream(fileOut)
            fileOut.Close()
            Return DataCrypte
        End If

    End Function


    ''' <summary>
    '''Data is encrypted in this case using a Password.  Since a password is used to generate 
    '''passphrase-based encryption (PBE) keys, random salt bytes are pre-pended to the encrypted data.
    ''' </summary>
    ''' <returns>Salted__ + SaltBytes + Cryptedbytes</returns>
    Public Function EncryptDataFromPassword_Aes(ByRef data() As Byte, ByVal passphrase As String) As Byte()

        ' Fills 8 random bytes with GetNonZeroBytes, so no salt byte is 0.
        Dim salt As Byte()
        Dim saltBytesLength As Int32 = 8
        salt = New Byte(saltBytesLength - 1) {}
        Dim rng As RNGCryptoServiceProvider = New RNGCryptoServiceProvider()
        rng.GetNonZeroBytes(salt)

        Dim key As Byte()
        Dim iv As Byte()
        ' Produces a 32-byte key and a 16-byte IV. EncryptBytesAes hands this key to
        ' CreateEncryptor, which uses the key it is given rather than the 128-bit KeySize set on
        ' the algorithm.
        DeriveKeyAndIV_MD5(passphrase, salt, key, iv)
        Dim encryptedBytes As Byte() = EncryptBytesAes(data, key, iv)

        'Append the salt bytes to the encrypted bytes.
        Dim encryptedBytesWithSalt(salt.Length + encryptedBytes.Length + 8 - 1) As Byte
        ' Output layout: bytes 0–7 hold the ASCII header, bytes 8–15 the salt, and byte 16 onward
        ' the ciphertext. For example, 20 bytes of data pad to 32 bytes of ciphertext, giving a
        ' 48-byte result.
        System.Buffer.BlockCopy(System.Text.ASCIIEncoding.ASCII.GetBytes("Salted__"), 0, encryptedBytesWithSalt, 0, 8)
        System.Buffer.BlockCopy(salt, 0, encryptedBytesWithSalt, 8, salt.Length)
        System.Buffer.BlockCopy(encryptedBytes, 0, encryptedBytesWithSalt, salt.Length + 8, encryptedBytes.Length)

        Return encryptedBytesWithSalt

    End Function

    ''' <summary>
    '''an AesManaged provider is used to encrypt given data.  Data is 
    '''encrypted in this case using a randomly generated Key and Initialization Vector.
    '''The IV is pre-pended to the encrypted data.
    ''' </summary>
    Public Function EncryptDataFromPublicKey_Aes(ByRef data() As Byte, ByVal publicKey As AsymmetricAlgorithm) As Byte()
        ' AesManaged generates its key and IV randomly when they are first read. publicKey must be
        ' an RSACryptoServiceProvider, or the cast inside CreateKeyAndIV_From_PublicKey throws.
        Dim aes As AesManaged = createAlgorithmAES_2()
        Dim key As Byte()
        Dim iv As Byte()

        ' Because aes is declared AesManaged, this call binds to the AesManaged overload. key
        ' comes back as the RSA PKCS#1 key-exchange output for aes.Key, and iv as aes.IV.
        CreateKeyAndIV_From_PublicKey(aes, publicKey, key, iv)

        Dim encryptor As ICryptoTransform = aes.CreateEncryptor(key, iv)
        Dim encryptedBytes As Byte() = EncryptBytes(data, encryptor)

        ' Output is the 16-byte IV followed by the ciphertext, so a reader takes the first 16
        ' bytes as the IV.
        Dim encryptedBytesWithIv(iv.Length + encryptedBytes.Length - 1) As Byte
        System.Buffer.BlockCopy(iv, 0, encryptedBytesWithIv, 0, iv.Length)
        System.Buffer.BlockCopy(encryptedBytes, 0, encryptedBytesWithIv, iv.Length, encryptedBytes.Length)

        Return encryptedBytesWithIv
    End Function

    ''' <summary>
    ''' Wraps data as id-data content and encrypts it for one certificate holder, identified by
    ''' issuer and serial number, using AES-128-CBC content encryption. Returns the DER-encoded
    ''' EnvelopedCms. Only the certificate's public key is needed here.
    ''' </summary>
    Public Function EncryptDataFromCertificate_PKCS7(ByRef data() As Byte, ByVal cert As Cryptography.X509Certificates.X509Certificate2) As Byte()
        Dim contentInfo As System.Security.Cryptography.Pkcs.ContentInfo
        contentInfo = New Cryptography.Pkcs.ContentInfo(New Cryptography.Oid(szOID_DATA), data)
        Dim objOIDAES As Cryptography.Oid = New Cryptography.Oid(szOID_NIST_AES128_CBC)
        Dim AlgoEnveloper As System.Security.Cryptography.Pkcs.AlgorithmIdentifier = New Cryptography.Pkcs.AlgorithmIdentifier(objOIDAES)
        Dim envelopedCms As Cryptography.Pkcs.EnvelopedCms = New Cryptography.Pkcs.EnvelopedCms(contentInfo, AlgoEnveloper)
        Dim recipient As Cryptography.Pkcs.CmsRecipient = New Cryptography.Pkcs.CmsRecipient(Cryptography.Pkcs.SubjectIdentifierType.IssuerAndSerialNumber, cert)
        envelopedCms.UnprotectedAttributes.Add(New Cryptography.Pkcs.Pkcs9DocumentName("a"))  'pour on ne sait quelle raison sinon exception!
        envelopedCms.Encrypt(recipient)
        Return envelopedCms.Encode()
    End Function

    ''' <summary>
    ''' Decrypts a DER EnvelopedCms produced for cert. The certificate's private key must be
    ''' reachable; otherwise Decrypt throws, and the exception propagates to the caller.
    ''' </summary>
    Public Function DecryptDataFromCertificate_PKCS7(ByRef data() As Byte, ByVal cert As Cryptography.X509Certificates.X509Certificate2) As Byte()
        Dim DecryptDataCollection As New Cryptography.X509Certificates.X509Certificate2Collection
        DecryptDataCollection.Add(cert)

        Dim contentInfo As Cryptography.Pkcs.ContentInfo
        contentInfo = New Cryptography.Pkcs.ContentInfo(New System.Security.Cryptography.Oid(szOID_DATA), data)
        Dim objOIDAES As Cryptography.Oid = New Cryptography.Oid(szOID_NIST_AES128_CBC)
        Dim AlgoEnveloper As System.Security.Cryptography.Pkcs.AlgorithmIdentifier = New Cryptography.Pkcs.AlgorithmIdentifier(objOIDAES)
        Dim envelopedCms As Cryptography.Pkcs.EnvelopedCms = New Cryptography.Pkcs.EnvelopedCms(contentInfo, AlgoEnveloper)
        Dim recipient As Cryptography.Pkcs.CmsRecipient = New Cryptography.Pkcs.CmsRecipient(Cryptography.Pkcs.SubjectIdentifierType.IssuerAndSerialNumber, cert)
        ' Decode replaces the state given to the constructor with the parsed message, so the
        ' content and algorithm passed to the constructor don't shape the result.
        envelopedCms.Decode(data)
        ' Decrypt looks in the given collection for a certificate matching a recipient of the
        ' message. Afterwards, ContentInfo.Content holds the plaintext.
        envelopedCms.Decrypt(DecryptDataCollection)
        Return envelopedCms.ContentInfo.Content
    End Function

    ''' <summary>
    '''data encrypted with a password is decrypted with a password and a given PRNG generated
    '''salt.  Data is encrypted in this case with the EncryptDataFromPassword_Aes method.
    '''Takes salt bytes from the given encryptedBytesWithSalt byte array and create the 
    '''encryptedBytes byte array using the length of the ecryptedBytesWithSalt array 
    '''and the salt length minus the salt bytes that were pre-pended to the given
    '''encrypted byte array. 
    ''' </summary>
    Public Function DecryptDataFromPassword_Aes(ByRef encryptedBytesWithSalt() As Byte, ByVal passphrase As String) As Byte()

        ' Reverses EncryptDataFromPassword_Aes's layout: bytes 0–7 are skipped without checking
        ' the header, bytes 8–15 are the salt, and the rest is ciphertext. A 48-byte input yields
        ' 32 ciphertext bytes. A 16-byte input yields none, which DecryptBytesFromBytesAes rejects
        ' with ArgumentNullException.
        Dim salt(7) As Byte
        Dim encryptedBytes((encryptedBytesWithSalt.Length - salt.Length - 8 - 1)) As Byte

        System.Buffer.BlockCopy(encryptedBytesWithSalt, 8, salt, 0, salt.Length)
        System.Buffer.BlockCopy(encryptedBytesWithSalt, salt.Length + 8, encryptedBytes, 0, encryptedBytes.Length)

        Dim key As Byte()
        Dim iv As Byte()
        ' Uses the same derivation as encryption, so the same passphrase and salt reproduce the
        ' 32-byte key and 16-byte IV.
        DeriveKeyAndIV_MD5(passphrase, salt, key, iv)
        Dim algorithm As SymmetricAlgorithm = createAlgorithmAES()
        Dim decryptor As ICryptoTransform = algorithm.CreateDecryptor(key, iv)
        ' Errors during decryption, such as invalid padding from a wrong passphrase, are shown in
        ' a message box and Nothing is returned.
        Return DecryptBytesFromBytesAes(encryptedBytes, decryptor, algorithm.BlockSize)

    End Function

    ''' <summary>
    ''' Wraps the algorithm's current key with the RSA public key using PKCS#1 v1.5 key exchange.
    ''' Reading algorithm.Key and IV generates them if they aren't set yet, and CType throws
    ''' InvalidCastException for any other AsymmetricAlgorithm.
    ''' </summary>
    Private Sub CreateKeyAndIV_From_PublicKey(ByVal algorithm As AesManaged, ByVal publicKey As AsymmetricAlgorithm, ByRef key() As Byte, ByRef iv() As Byte)
        Dim keyProvider As RSACryptoServiceProvider = CType(publicKey, RSACryptoServiceProvider)
        Dim keyFormatter As RSAPKCS1KeyExchangeFormatter = New RSAPKCS1KeyExchangeFormatter(keyProvider)
        key = keyFormatter.CreateKeyExchange(algorithm.Key, algorithm.[GetType])
        iv = algorithm.IV
    End Sub

    Private Sub CreateKeyAndIV_From_PublicKey(ByVal algorithm As SymmetricAlgorithm, ByVal publicKey As AsymmetricAlgorithm, _
                                 ByRef key() As Byte, ByRef iv() As Byte)

        ' Same as the AesManaged overload, but for any SymmetricAlgorithm. DirectCast requires
        ' publicKey to be an RSACryptoServiceProvider instance.
        Dim keyProvider As RSACryptoServiceProvider = DirectCast(publicKey, RSACryptoServiceProvider)
        Dim keyFormatter As New RSAPKCS1KeyExchangeFormatter(keyProvider)
        key = keyFormatter.CreateKeyExchange(algorithm.Key, algorithm.[GetType]())
        iv = algorithm.IV
    End Sub

    ''' <param name="key"> byte() -> variables output.
    ''' Derives a key from the given passphrase and salt using an implementation 
    ''' of the Rfc2898DeriveBytes(from rfc2898 password-based key derivation standard) algorithm.</param>
    ''' <param name="iv">byte() -> variables output.
    ''' Derives an IV from the given passphrase and salt using an implementation 
    ''' of the Rfc2898DeriveBytes(see rfc2898 password-based key derivation standard)  algorithm.  
    ''' The IV can also be returned using the iv byte array member of the 
    ''' SymmetricAlgorithm class. The Key and IV byte arrays will be used for 
    ''' encrypting and decrypting the data to be protected.</param>
    Private Sub DeriveKeyAndIV_For_Symmetric_Alg(ByVal algorithm As SymmetricAlgorithm, ByVal passphrase As String, _
                                  ByVal salt As Byte(), ByRef key() As Byte, ByRef iv() As Byte)

        ' Key and IV are consecutive outputs of one derivator, and >> 3 converts bits to bytes, so
        ' a 128-bit key and block give 16 bytes each. The constructor uses its default iteration
        ' count with SHA-1.
        Dim derivator As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(passphrase, salt)
        key = derivator.GetBytes(algorithm.KeySize >> 3)
        iv = derivator.GetBytes(algorithm.BlockSize >> 3)
    End Sub

    ''' <summary>
    ''' Iterated MD5 derivation: each round hashes the previous digest, the UTF-8 passphrase and the
    ''' salt, and appends the 16-byte digest until at least 48 bytes exist. With a 5-byte passphrase
    ''' and an 8-byte salt, round 1 hashes 13 bytes and rounds 2 and 3 hash 29 bytes each, giving
    ''' exactly 48. The first 32 bytes become the key and the next 16 the IV.
    ''' </summary>
    Private Sub DeriveKeyAndIV_MD5(ByVal passphrase As String, ByVal salt As Byte(), ByRef key() As Byte, ByRef iv() As Byte)
        Dim keyAndIVBytes As New List(Of Byte)(48)
        Dim passphraseBytes As Byte() = Encoding.UTF8.GetBytes(passphrase)
        ' Starting with an empty digest makes the first round hash only the passphrase and salt.
        Dim loopHash() As Byte = New Byte() {}
        Dim md5 As MD5 = MD5.Create()
        Dim stopLoop As Boolean = False

        While (Not (stopLoop))
            Dim hashableBytesLength As Int32 = ((loopHash.Length + passphraseBytes.Length) + salt.Length)
            Dim hashableBytes(hashableBytesLength - 1) As Byte
            System.Buffer.BlockCopy(loopHash, 0, hashableBytes, 0, loopHash.Length)
            System.Buffer.BlockCopy(passphraseBytes, 0, hashableBytes, loopHash.Length, passphraseBytes.Length)
            System.Buffer.BlockCopy(salt, 0, hashableBytes, (loopHash.Length + passphraseBytes.Length), salt.Length)

            loopHash = md5.ComputeHash(hashableBytes)
            keyAndIVBytes.AddRange(loopHash)

            ' Three 16-byte rounds reach exactly 48, so both CopyTo calls always find enough
            ' bytes.
            If (keyAndIVBytes.Count >= 48) Then
                stopLoop = True
            End If
        End While

        key = New Byte(31) {}
        iv = New Byte(15) {}
        keyAndIVBytes.CopyTo(0, key, 0, 32)
        keyAndIVBytes.CopyTo(32, iv, 0, 16)

        md5.Clear()

    End Sub

    ''' <summary>
    '''an AES algorithm provider initialized with a given key and initialization
    '''vector (IV) is used to encrypt data using a MemoryStream as output stream.
    ''' </summary>
    Private Function EncryptBytesAes(ByVal data() As Byte, ByVal key() As Byte, ByVal iv() As Byte) As Byte()
        ' The key and IV passed in replace the ones the new RijndaelManaged instance would
        ' generate.
        Dim algorithm As SymmetricAlgorithm = createAlgorithmAES()
        Dim encryptor As ICryptoTransform = algorithm.CreateEncryptor(key, iv)
        Return EncryptBytes(data, encryptor)

    End Function

    Private Function EncryptBytes(ByVal data() As Byte, ByVal encryptor As ICryptoTransform) As Byte()
        ' Empty data is rejected with ArgumentNullException instead of producing a single
        ' padding-only block.
        If (data Is Nothing) Or (data.Length <= 0) Then Throw New ArgumentNullException("data")
        If encryptor Is Nothing Then Throw New ArgumentNullException("encryptor")

        Dim msEncrypt As MemoryStream = Nothing
        msEncrypt = New MemoryStream
        ' Disposing the CryptoStream at End Using writes the final padded block and closes
        ' msEncrypt. ToArray still returns a closed MemoryStream's contents, so it has to come
        ' after this block.
        Using csEncrypt As CryptoStream = New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
            csEncrypt.Write(data, 0, data.Length)
        End Using

        Return msEncrypt.ToArray
    End Function

    Private Function DecryptBytesFromBytesAes(ByVal data As Byte(), ByVal decryptor As ICryptoTransform, ByVal blockSize As Integer) As Byte()

        If ((data Is Nothing) Or (data.Length <= 0)) Then Throw New ArgumentNullException("data")
        If (decryptor Is Nothing) Then Throw New ArgumentNullException("decryptor")
        Dim DecryptBytes As Byte() = Nothing
        Dim Decryptstring As String = ""
        Try
            Using msDecrypt As MemoryStream = New MemoryStream
                Using csDecrypt As CryptoStream = New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Write)
                    ' Counts the zero bytes needed to round data up to whole blocks. With a
                    ' 16-byte block, a 30-byte input gets (16 - 14) Mod 16 = 2, and a 32-byte
                    ' input gets (16 - 0) Mod 16 = 0.
                    Dim decal As Integer = ((blockSize \ 8) - (data.Length Mod (blockSize \ 8))) Mod (blockSize \ 8)

                    ' The extra bytes stay zero, and the copy keeps the original data at the
                    ' front.
                    Dim paddedData(data.Length + decal - 1) As Byte

                    data.CopyTo(paddedData, 0)
                    csDecrypt.Write(paddedData, 0, paddedData.Length)
                End Using
                ' ToArray runs after the inner Using, so the final block and its padding check
                ' have already been processed.
                DecryptBytes = msDecrypt.ToArray
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Returns Nothing when decryption threw, after the message box has been shown.
        Return DecryptBytes
    End Function

    ''' <summary>
    ''' CBC mode and PKCS7 padding are fixed here so encryption and decryption agree. KeySize only
    ''' sizes a generated key, since the callers here pass their own key to CreateEncryptor.
    ''' </summary>
    Private Function createAlgorithmAES() As SymmetricAlgorithm
        Dim algorithm As RijndaelManaged = New System.Security.Cryptography.RijndaelManaged()
        algorithm.Mode = CipherMode.CBC
        algorithm.KeySize = 128
        algorithm.BlockSize = 128
        algorithm.Padding = PaddingMode.PKCS7
        Return algorithm
    End Function

    ''' <summary>
    ''' Padding is left at AesManaged's default, PKCS7. The key and IV are generated randomly when
    ''' first read.
    ''' </summary>
    Private Function createAlgorithmAES_2() As SymmetricAlgorithm
        Dim algorithm As AesManaged = New System.Security.Cryptography.AesManaged()

        algorithm.Mode = CipherMode.CBC
        algorithm.KeySize = 128
        algorithm.BlockSize = 128

        Return algorithm
    End Function


End Module
