' Stand-in for TLSi_AssertionLibrary2.cps.CpsUtil (certificate helpers of the card library).
Imports System.Security.Cryptography.X509Certificates

Namespace TLSi_AssertionLibrary2.cps
    Public Class CpsUtil
        ''' <summary>The certificate's extension with this OID, or Nothing.</summary>
        Public Shared Function GetExtensionByOidValue(cert As X509Certificate2, oid As String) As X509Extension
            For Each extension As X509Extension In cert.Extensions
                If extension.Oid.Value = oid Then Return extension
            Next
            Return Nothing
        End Function
    End Class
End Namespace
