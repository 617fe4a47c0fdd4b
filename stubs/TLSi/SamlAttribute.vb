' Stand-in for TLSi_AssertionLibrary: the SAML attributes added to the practitioner's assertion.
Namespace TLSi_AssertionLibrary
    Public Class SamlAttribute
        Friend ReadOnly Nom As String
        Friend ReadOnly Valeur As String

        Public Sub New(nom As String, valeur As String)
            Me.Nom = nom
            Me.Valeur = valeur
        End Sub
    End Class

    Public Class SamlAttributeStatement
        Friend ReadOnly Attributs As New List(Of SamlAttribute)

        Public Sub addAttribute(attribut As SamlAttribute)
            Attributs.Add(attribut)
        End Sub
    End Class

    ''' <summary>A card or assertion failure; ToString gives the message alone, which callers compare with known texts.</summary>
    Public Class AssertionException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Overrides Function ToString() As String
            Return Message
        End Function
    End Class
End Namespace
