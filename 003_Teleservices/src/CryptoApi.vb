' Declares P/Invoke signatures for Crypt32 and Advapi32, with the numeric constants and structure
' layouts they take, and adds two helpers that chain those calls. CertContextFromCertSubject opens
' the current user's personal store, takes the first certificate context whose subject matches a
' string, and closes the store before returning. RSACryptoServiceProviderFromCertContext then
' reads that context's key-provider property and builds an RSACryptoServiceProvider over the key
' container it names. Failures are reported through MessageBox and signalled by returning
' IntPtr.Zero or Nothing, so callers must test the result rather than catch exceptions.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Public Class CryptoApi

    ''' <summary>
    ''' Object kinds plus content and format codes. Each single content or format flag is 1 shifted
    ''' left by its matching code, e.g. CERT_QUERY_FORMAT_FLAG_BASE64_ENCODED = 1 &lt;&lt; 2 = 4 and
    ''' CERT_QUERY_CONTENT_FLAG_CRL = 1 &lt;&lt; 3 = 8.
    ''' </summary>
    Public Const CERT_QUERY_OBJECT_FILE As Integer = 1
    Public Const CERT_QUERY_OBJECT_BLOB As Integer = 2
    Public Const CERT_QUERY_CONTENT_CRL As Integer = 3
    Public Const CERT_QUERY_CONTENT_FLAG_CRL As Integer = 8
    Public Const CERT_QUERY_FORMAT_BINARY As Integer = 1
    Public Const CERT_QUERY_FORMAT_BASE64_ENCODED As Integer = 2
    Public Const CERT_QUERY_FORMAT_ASN_ASCII_HEX_ENCODED As Integer = 3
    Public Const CERT_QUERY_FORMAT_FLAG_BINARY As Integer = 2
    Public Const CERT_QUERY_FORMAT_FLAG_BASE64_ENCODED As Integer = 4
    Public Const CERT_QUERY_FORMAT_FLAG_ASN_ASCII_HEX_ENCODED As Integer = 8
    ''' <summary>
    ''' The OR of the three format flags: 2 | 4 | 8 = 14.
    ''' </summary>
    Public Const CERT_QUERY_FORMAT_FLAG_ALL As Integer = 14
    Public Const X509_ASN_ENCODING As Integer = 1
    Public Const PKCS_7_ASN_ENCODING As Integer = 0
    Public Const X509_NAME As Integer = 7
    Public Const CERT_SIMPLE_NAME_STR As Integer = 1
    Public Const CERT_OID_NAME_STR As Integer = 2
    Public Const CERT_X500_NAME_STR As Integer = 3
    Public Const szOID_CRL_REASON_CODE As String = "2.5.29.21"
    Public Const BUFSIZE As Integer = 1024
    Public Const AT_KEYEXCHANGE As Integer = 1
    Public Const AT_SIGNATURE As Integer = 2
    Public Const CERT_STORE_PROV_SYSTEM_W As Integer = 10
    Public Const CERT_STORE_PROV_SYSTEM As Integer = 10
    Public Const CERT_SYSTEM_STORE_CURRENT_USER_ID As Integer = 1
    Public Const CERT_SYSTEM_STORE_LOCATION_SHIFT As Integer = 16
    ''' <summary>
    ''' CERT_SYSTEM_STORE_CURRENT_USER_ID shifted by CERT_SYSTEM_STORE_LOCATION_SHIFT: 1 &lt;&lt; 16
    ''' = 65536.
    ''' </summary>
    Public Const CERT_SYSTEM_STORE_CURRENT_USER As Integer = 65536
    Public Const CERT_PERSONAL_STORE_NAME As String = "My"
    Public Const MY_TYPE As Integer = 0
    Public Const CERT_COMPARE_ANY As Integer = 0
    Public Const CERT_COMPARE_SHA1_HASH As Integer = 1
    Public Const CERT_COMPARE_SHIFT As Integer = 16
    ''' <summary>
    ''' CERT_COMPARE_SHA1_HASH &lt;&lt; CERT_COMPARE_SHIFT = 1 &lt;&lt; 16 = 65536. CERT_FIND_HASH
    ''' carries the same value.
    ''' </summary>
    Public Const CERT_FIND_SHA1_HASH As Integer = 65536
    Public Const CERT_FIND_HASH As Integer = 65536
    Public Const CERT_FIND_ANY As Integer = 0
    Public Const CERT_COMPARE_NAME As Integer = 2
    Public Const CERT_INFO_SUBJECT_FLAG As Integer = 7
    ''' <summary>
    ''' A find type is the compare code shifted left 16 bits, OR'd with the certificate-info field:
    ''' CERT_COMPARE_NAME (2) &lt;&lt; 16 | CERT_INFO_SUBJECT_FLAG (7) = 131072 + 7 = 131079.
    ''' </summary>
    Public Const CERT_FIND_SUBJECT_NAME As Integer = 131079
    Public Const CERT_COMPARE_NAME_STR_W As Integer = 8
    ''' <summary>
    ''' Same composition with CERT_COMPARE_NAME_STR_W: 8 &lt;&lt; 16 | 7 = 524288 + 7 = 524295.
    ''' CertContextFromCertSubject passes this value so the subject field is compared against the
    ''' string it is given.
    ''' </summary>
    Public Const CERT_FIND_SUBJECT_STR_W As Integer = 524295
    Public Const CERT_FIND_SUBJECT_STR As Integer = 524295
    Public Const CERT_CLOSE_STORE_CHECK_FLAG As Integer = 2
    Public Const ALG_CLASS_HASH As Integer = 32768
    Public Const ALG_TYPE_ANY As Integer = 0
    Public Const ALG_SID_MD5 As Integer = 3
    Public Const ALG_SID_SHA1 As Integer = 4
    ''' <summary>
    ''' Algorithm identifiers are class | type | SID: CALG_MD5 = 32768 | 0 | 3 = 32771 and CALG_SHA1
    ''' = 32768 | 0 | 4 = 32772.
    ''' </summary>
    Public Const CALG_MD5 As Integer = 32771
    Public Const CALG_SHA1 As Integer = 32772
    Public Const PP_KEYEXCHANGE_PIN As Integer = 32
    Public Const PP_SIGNATURE_PIN As Integer = 33
    Public Const PROV_RSA_FULL As Integer = 1
    Public Const CRYPT_VERIFYCONTEXT As Integer = -268435456
    Public Const CERT_KEY_PROV_INFO_PROP_ID As Integer = 2

    ''' <summary>
    ''' These are raw Win32 calls. Failures come back as False or IntPtr.Zero instead of exceptions,
    ''' and SetLastError lets the caller read the cause with Marshal.GetLastWin32Error immediately
    ''' after the call.
    ''' </summary>
    <DllImport("Crypt32.dll", EntryPoint:="CertOpenStore", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function CertOpenStore(ByVal lpszStoreProvider As Integer, ByVal dwMsgAndCertEncodingType As Integer, ByVal hCryptProv As IntPtr, ByVal dwFlags As Integer, ByVal pvPara As String) As IntPtr
    End Function

    ''' <summary>
    ''' Passing IntPtr.Zero as the provider and "My" as the name opens the current user's personal
    ''' system store, as CertContextFromCertSubject does.
    ''' </summary>
    <DllImport("Crypt32.dll", EntryPoint:="CertOpenSystemStore", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function CertOpenSystemStore(ByVal hprov As IntPtr, ByVal szSubsystemProtocol As String) As IntPtr
    End Function

    ''' <summary>
    ''' An IntPtr.Zero pPrevCertContext starts the search at the store's first certificate. Passing
    ''' a previous result continues the search after it.
    ''' </summary>
    <DllImport("Crypt32.dll", EntryPoint:="CertFindCertificateInStore", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function CertFindCertificateInStore(ByVal hCertStore As IntPtr, ByVal dwCertEncodingType As Integer, ByVal dwFindFlags As Integer, ByVal dwFindType As Integer, ByVal pvFindPara As String, ByVal pPrevCertContext As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' The ByRef outputs return the provider handle, the key spec (AT_KEYEXCHANGE or AT_SIGNATURE),
    ''' and whether the caller must release the handle with CryptReleaseContext.
    ''' </summary>
    <DllImport("Crypt32.dll", EntryPoint:="CryptAcquireCertificatePrivateKey", SetLastError:=True)>
    Public Shared Function CryptAcquireCertificatePrivateKey(ByVal pCert As IntPtr, ByVal dwFlags As Integer, ByVal pvReserverd As IntPtr, ByRef phCryptProv As IntPtr, ByRef pdwKeySpec As Integer, ByRef pfCallerFreeProv As Boolean) As Boolean
    End Function

    <DllImport("Crypt32.dll", EntryPoint:="CertCloseStore", SetLastError:=True)>
    Public Shared Function CertCloseStore(ByVal hCertStore As IntPtr, ByVal dwFlags As Integer) As Boolean
    End Function

    <DllImport("Advapi32.dll", EntryPoint:="CryptReleaseContext", SetLastError:=True)>
    Public Shared Function CryptReleaseContext(ByVal hProv As IntPtr, ByVal dwFlags As Integer) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CryptCreateHash", SetLastError:=True)>
    Public Shared Function CryptCreateHash(ByVal hProv As IntPtr, ByVal Algid As Integer, ByVal hKey As IntPtr, ByVal dwFlags As Integer, ByRef phHash As IntPtr) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CryptDestroyHash", SetLastError:=True)>
    Public Shared Function CryptDestroyHash(ByVal hHash As IntPtr) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CryptSetProvParam", SetLastError:=True)>
    Public Shared Function CryptSetProvParam(ByVal hProv As IntPtr, ByVal dwParam As Integer, ByVal pbData As Byte(), ByVal dwFlags As Integer) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CryptHashData", SetLastError:=True)>
    Public Shared Function CryptHashData(ByVal hHash As IntPtr, ByVal pbData As Byte(), ByVal dwDataLen As Integer, ByVal dwFlags As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Call once with pbSignature set to Nothing to receive the needed length in pdwSigLen, then
    ''' again with a buffer of that length.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="CryptSignHash", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function CryptSignHash(ByVal hHash As IntPtr, ByVal dwKeySpec As Integer, ByVal sDescription As String, ByVal dwFlags As Integer, ByVal pbSignature As Byte(), ByRef pdwSigLen As Integer) As Boolean
    End Function

    <DllImport("Crypt32.dll", EntryPoint:="CertFreeCertificateContext", SetLastError:=True)>
    Public Shared Function CertFreeCertificateContext(ByVal pCertContext As IntPtr) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CryptAcquireContext", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function CryptAcquireContext(ByRef hProv As IntPtr, ByVal pszContainer As String, ByVal pszProvider As String, ByVal dwProvType As Integer, ByVal dwFlags As Integer) As Boolean
    End Function

    <DllImport("Crypt32.dll", EntryPoint:="CryptImportPublicKeyInfo", SetLastError:=True)>
    Public Shared Function CryptImportPublicKeyInfo(ByVal hCryptProv As IntPtr, ByVal dwCertEncodingType As Integer, ByVal pInfo As IntPtr, ByRef phKey As IntPtr) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CryptVerifySignature", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function CryptVerifySignature(ByVal hHash As IntPtr, ByVal pbSignature As Byte(), ByVal dwSigLen As Integer, ByVal hPubKey As IntPtr, ByVal sDescription As String, ByVal dwFlags As Integer) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CryptDestroyKey", SetLastError:=True)>
    Public Shared Function CryptDestroyKey(ByVal hKey As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' A zero pvData makes the call write only the required size into pcbData.
    ''' RSACryptoServiceProviderFromCertContext relies on this two-call pattern.
    ''' </summary>
    <DllImport("Crypt32.dll", EntryPoint:="CertGetCertificateContextProperty", SetLastError:=True)>
    Public Shared Function CertGetCertificateContextProperty(ByVal pCertContext As IntPtr, ByVal dwPropId As Integer, ByVal pvData As IntPtr, ByRef pcbData As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Each step frees the context passed as pPrevCertContext, so a context kept beyond the loop
    ''' must be copied with CertDuplicateCertificateContext.
    ''' </summary>
    <DllImport("Crypt32.dll", EntryPoint:="CertEnumCertificatesInStore", SetLastError:=True)>
    Public Shared Function CertEnumCertificatesInStore(ByVal hCertStore As IntPtr, ByVal pPrevCertContext As IntPtr) As IntPtr
    End Function

    <DllImport("Crypt32.dll", EntryPoint:="CertDuplicateCertificateContext", SetLastError:=True)>
    Public Shared Function CertDuplicateCertificateContext(ByVal pCertContext As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Returns the first match in the personal store, or IntPtr.Zero after showing an error
    ''' message. The caller owns a non-zero result and releases it with CertFreeCertificateContext.
    ''' </summary>
    Public Shared Function CertContextFromCertSubject(ByVal subject As String) As IntPtr
        Dim bResult As Boolean = False
        Dim hStore As IntPtr = IntPtr.Zero
        Dim hCertCntxt As IntPtr = IntPtr.Zero
        Try
            hStore = CertOpenSystemStore(CType(0, IntPtr), CERT_PERSONAL_STORE_NAME)
            ' A zero handle means the open failed. The Win32Exception built from the last error
            ' becomes the inner exception, and the Catch block shows its message after the outer
            ' one.
            If hStore.Equals(IntPtr.Zero) Then Throw New Exception("CertOpenStore error", New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error()))

            hCertCntxt = CertFindCertificateInStore(hStore, 0, 0, CERT_FIND_SUBJECT_STR, subject, IntPtr.Zero)
            ' Finding no certificate also yields IntPtr.Zero, so a missing certificate is reported
            ' the same way as an API failure.
            If hCertCntxt.Equals(IntPtr.Zero) Then Throw New Exception("CertFindCertificateInStore error", New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error()))

            ' The Finally block still runs after this Return, so the store is closed before the
            ' caller receives the context.
            Return hCertCntxt
        Catch ex As Exception
            If ex.InnerException Is Nothing Then
                MessageBox.Show(ex.Message)
            Else
                MessageBox.Show(ex.Message + " –> " + ex.InnerException.Message)
            End If
        Finally
            ' Runs on success and failure alike. The handle is tested first because a failed open
            ' leaves it at IntPtr.Zero.
            If Not hStore.Equals(IntPtr.Zero) Then bResult = CertCloseStore(hStore, CERT_CLOSE_STORE_CHECK_FLAG)
        End Try
        ' For a structure return type, Nothing converts to IntPtr.Zero, which is the failure value
        ' callers must test.
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the certificate's CRYPT_KEY_PROV_INFO property and opens the key container it names.
    ''' Returns Nothing, after a message box, when the property can't be read or the provider can't
    ''' be built.
    ''' </summary>
    Public Shared Function RSACryptoServiceProviderFromCertContext(ByVal pCertContext As IntPtr) As RSACryptoServiceProvider
        Dim provInfoSize As Integer = 0
        ' The first call passes a null buffer, so only the required byte count is written to
        ' provInfoSize.
        Dim bResult As Boolean = CertGetCertificateContextProperty(pCertContext, CERT_KEY_PROV_INFO_PROP_ID, CType(0, IntPtr), provInfoSize)
        If Not bResult Then
            MessageBox.Show("CertGetCertificateContextProperty error –> " + Marshal.GetLastWin32Error().ToString())
            ' After a failed size query, the property is read again into a 4-byte buffer and that
            ' error is shown too. The buffer is then freed and Nothing is returned whatever the
            ' second call did.
            provInfoSize = 4
            Dim pProvInfo As IntPtr = Marshal.AllocHGlobal(New IntPtr(provInfoSize))
            bResult = CertGetCertificateContextProperty(pCertContext, CERT_KEY_PROV_INFO_PROP_ID, pProvInfo, provInfoSize)
            If Not bResult Then MessageBox.Show("CertGetCertificateContextProperty error –> " + Marshal.GetLastWin32Error().ToString())
            Marshal.FreeHGlobal(pProvInfo)
            Return Nothing
        Else
            ' A successful query that reports zero bytes falls through to Return Nothing.
            If provInfoSize <> 0 Then
                Dim pKeyProvInfo As IntPtr = Marshal.AllocHGlobal(provInfoSize)
                bResult = CertGetCertificateContextProperty(pCertContext, CERT_KEY_PROV_INFO_PROP_ID, pKeyProvInfo, provInfoSize)
                If Not bResult Then
                    MessageBox.Show("CertGetCertificateContextProperty failed: " + Marshal.GetLastWin32Error().ToString())
                    Marshal.FreeHGlobal(pKeyProvInfo)
                Else
                    ' Field offsets scale with pointer size: the container-name pointer is at 0,
                    ' the provider-name pointer at IntPtr.Size, and the provider type at 2 *
                    ' IntPtr.Size, so a 64-bit process reads the type at offset 16. PtrToStringUni
                    ' copies both names into managed strings before the buffer is freed.
                    Try
                        'CRYPT_KEY_PROV_INFO : pwszContainerName, pwszProvName, dwProvType
                        Dim cspParams As New CspParameters(Marshal.ReadInt32(pKeyProvInfo, 2 * IntPtr.Size), Marshal.PtrToStringUni(Marshal.ReadIntPtr(pKeyProvInfo, IntPtr.Size)), Marshal.PtrToStringUni(Marshal.ReadIntPtr(pKeyProvInfo)))
                        ' The Finally frees the unmanaged buffer after this constructor runs, on
                        ' both the return path and the exception path.
                        Return New RSACryptoServiceProvider(cspParams)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    Finally
                        Marshal.FreeHGlobal(pKeyProvInfo)
                    End Try
                End If
            End If
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Managed mirrors of native CryptoAPI structures. VB structures lay out fields sequentially by
    ''' default, so field order and types must match the native definitions for marshaled data to
    ''' line up.
    ''' </summary>
    Public Structure CERT_CONTEXT
        Public dwCertEncodingType As Integer
        Public pbCertEncoded As Byte()
        Public cbCertEncoded As Integer
        Public pCertInfo As IntPtr
        Public hCertStore As IntPtr
    End Structure

    Public Structure CERT_INFO
        Public dwVersion As Integer
        Public SerialNumber As CRYPTOAPI_BLOB
        Public SignatureAlgorithm As CRYPT_ALGORITHM_IDENTIFIER
        Public Issuer As CRYPTOAPI_BLOB
        Public NotBefore As FILETIME
        Public NotAfter As FILETIME
        Public Subject As CRYPTOAPI_BLOB
        Public SubjectPublicKeyInfo As CERT_PUBLIC_KEY_INFO
        Public IssuerUniqueId As CRYPT_BIT_BLOB
        Public SubjectUniqueId As CRYPT_BIT_BLOB
        Public cExtension As Integer
        Public rgExtension As IntPtr
    End Structure

    Public Structure CERT_PUBLIC_KEY_INFO
        Public Algorithm As CRYPT_ALGORITHM_IDENTIFIER
        Public PublicKey As CRYPT_BIT_BLOB
    End Structure

    Public Structure CRL_CONTEXT
        Public dwCertEncodingType As Integer
        Public pbCrlEncoded As IntPtr
        Public cbCrlEncodede As Integer
        Public pCrlInfo As IntPtr
        Public hCertStore As IntPtr
    End Structure

    Public Structure CRL_ENTRY
        Public SerialNumber As CRYPTOAPI_BLOB
        Public RevocationDate As FILETIME
        Public cExtension As Integer
        Public rgExtension As IntPtr
    End Structure

    Public Structure CRL_INFO
        Public dwVersion As Integer
        Public SignatureAlgorithm As CRYPT_ALGORITHM_IDENTIFIER
        Public Issuer As CRYPTOAPI_BLOB
        ''' <summary>
        ''' ThisUpdate and NextUpdate are declared as 64-bit Long values, not as the FILETIME
        ''' structure that CERT_INFO and CRL_ENTRY use.
        ''' </summary>
        Public ThisUpdate As Long
        Public NextUpdate As Long
        Public cCRLEntry As Integer
        Public rgCRLEntry As IntPtr
        Public cExtension As Integer
        Public rgExtension As IntPtr
    End Structure

    Public Structure CRYPTOAPI_BLOB
        Public cbData As Integer
        Public pbData As IntPtr
    End Structure

    Public Structure CRYPT_ALGORITHM_IDENTIFIER
        ''' <summary>
        ''' Marshaled as a pointer to a null-terminated ANSI string, the form CryptoAPI uses for
        ''' object identifiers.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPStr)>
        Public pszObjId As String
        Public Parameters As CRYPTOAPI_BLOB
    End Structure

    Public Structure CRYPT_BIT_BLOB
        Public cbData As Integer
        Public pbData As Byte()
        Public cUnusedBits As Integer
    End Structure

    ''' <summary>
    ''' A 64-bit time value split into two 32-bit halves. The full value is (dwHighDateTime &lt;&lt;
    ''' 32) + dwLowDateTime, with the low half read as unsigned, which is the form
    ''' DateTime.FromFileTime accepts.
    ''' </summary>
    Public Structure FILETIME
        Public dwLowDateTime As Integer
        Public dwHighDateTime As Integer
    End Structure

End Class
