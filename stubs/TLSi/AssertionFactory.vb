' Stand-in for TLSi_AssertionLibrary.AssertionFactory: reads the CPS from the run's card file
' (Cartes.vb), checks the PIN, and builds the practitioner's SAML 2.0 assertion (and the Vitale one
' when asked), signed with the card's PKCS#12 test certificate through System.Security.Cryptography.Xml.
' The last PS assertion is also written to TLSI\assertionPS.xml in the program folder.
Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports TLSi_AssertionLibrary2

Namespace TLSi_AssertionLibrary
    Public Class AssertionFactory
        Public Enum CPS_Status
            VERIFICATION_CORRECTE
            CARTE_ABSENTE
            CODE_PORTEUR_ERRONE
            CERTIFICAT_INVALIDE
        End Enum

        Public Delegate Sub RelectureCartePs(cpsResource As String, vitaleResource As String, codePin As String)

        Friend Const SAML_NS As String = "urn:oasis:names:tc:SAML:2.0:assertion"
        Private Const VALIDITE_SECONDES As Integer = 3600

        Public Shared tempsGenerationAdr As DateTime = DateTime.Now
        Public Shared tempsGenerationAdrUTC As DateTime = DateTime.UtcNow

        Public relectureCartePsCallbackPtr As RelectureCartePs
        Public avecSignatureVitale As Boolean
        Public AttributeStatementPS As SamlAttributeStatement

        Private statut As CPS_Status = CPS_Status.CARTE_ABSENTE
        Private certificat As X509Certificate2
        Private assertionPS As XmlElement
        Private assertionVitale As XmlElement
        Private sujetPS As String
        Private instantPS As DateTime
        Friend ressourceCps, ressourceVitale, codePorteur As String

        Public Function CpsStatus() As CPS_Status
            Return statut
        End Function

        Public Function getSignatureCertificate() As X509Certificate2
            Return certificat
        End Function

        ''' <summary>Reads the Vitale card's counter; CARTE_VITALE_VIERGE when the card answers.</summary>
        Public Function initialiserCarteVitale(ressource As String, ByRef compteur As Integer) As NFCReader.Statut_Lecteur
            Dim vitale As XElement = Cartes.carteVitale()
            If vitale Is Nothing Then Return NFCReader.Statut_Lecteur.CARTE_ABSENTE
            compteur = CInt(vitale.Attribute("compteur"))
            Return NFCReader.Statut_Lecteur.CARTE_VITALE_VIERGE
        End Function

        ''' <summary>Presents the PIN to the CPS and loads its signing certificate.</summary>
        Public Sub initialize_cps_signature(resCps As String, resVitale As String, canalCps As Integer, canalVitale As Integer, code As String)
            certificat = Nothing
            assertionPS = Nothing
            Dim cps As XElement = Cartes.carteCps()
            If cps Is Nothing Then
                statut = CPS_Status.CARTE_ABSENTE
                Throw New AssertionException("Slot CPS invalide")
            End If
            If CStr(cps.Attribute("codePorteur")) <> code Then
                statut = CPS_Status.CODE_PORTEUR_ERRONE
                Throw New AssertionException("Code porteur erroné")
            End If
            Dim cert As X509Certificate2 = Cartes.certificatCps(cps)
            If Not cert.HasPrivateKey Then
                statut = CPS_Status.CERTIFICAT_INVALIDE
                Throw New AssertionException("Certificat de signature absent de la carte")
            End If
            certificat = cert
            ressourceCps = resCps
            ressourceVitale = resVitale
            codePorteur = code
            statut = CPS_Status.VERIFICATION_CORRECTE
        End Sub

        ''' <summary>
        ''' Builds the signed assertions the next calls carry. A PS assertion for the same card less than
        ''' an hour old is kept unless regenerer is set. False when the card is not in the expected state.
        ''' </summary>
        Public Function initialize_assertions(regenerer As Boolean, cps_id As String, vitale_id As String, compteur As Integer, useVitale As Boolean,
                                              resCps As String, resVitale As String, canalCps As Integer, canalVitale As Integer,
                                              statutAttendu As CPS_Status) As Boolean
            If certificat Is Nothing OrElse statut <> statutAttendu Then Return False
            Dim instant As DateTime = tempsGenerationAdrUTC
            If regenerer OrElse assertionPS Is Nothing OrElse sujetPS <> cps_id OrElse instantPS.AddSeconds(VALIDITE_SECONDES) < DateTime.UtcNow Then
                Dim attributs As New List(Of SamlAttribute)
                If AttributeStatementPS IsNot Nothing Then attributs.AddRange(AttributeStatementPS.Attributs)
                assertionPS = signer(creerAssertion(cps_id, instant, attributs))
                sujetPS = cps_id
                instantPS = instant
                Dim dossier As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TLSI")
                Directory.CreateDirectory(dossier)
                assertionPS.OwnerDocument.Save(Path.Combine(dossier, "assertionPS.xml"))
            End If
            assertionVitale = Nothing
            If useVitale Then
                Dim attributs As New List(Of SamlAttribute) From {New SamlAttribute("compteurVitale", CStr(compteur))}
                Dim assertion As XmlElement = creerAssertion(vitale_id, instant, attributs)
                assertionVitale = If(avecSignatureVitale, signer(assertion), assertion)
            End If
            Return True
        End Function

        Friend Function assertions(avecVitale As Boolean) As List(Of XmlElement)
            Dim liste As New List(Of XmlElement)
            If assertionPS IsNot Nothing Then liste.Add(assertionPS)
            If avecVitale AndAlso assertionVitale IsNot Nothing Then liste.Add(assertionVitale)
            Return liste
        End Function

        Private Function creerAssertion(sujet As String, instant As DateTime, attributs As List(Of SamlAttribute)) As XmlElement
            Dim doc As New XmlDocument With {.PreserveWhitespace = True}
            Dim racine As XmlElement = doc.CreateElement("Assertion", SAML_NS)
            doc.AppendChild(racine)
            racine.SetAttribute("ID", "_" & Guid.NewGuid().ToString())
            racine.SetAttribute("Version", "2.0")
            racine.SetAttribute("IssueInstant", instant.ToString("yyyy-MM-ddTHH:mm:ss.fffZ"))
            ajouter(racine, "Issuer", certificat.Subject)
            Dim subject As XmlElement = ajouter(racine, "Subject", Nothing)
            ajouter(subject, "NameID", sujet)
            Dim conditions As XmlElement = ajouter(racine, "Conditions", Nothing)
            conditions.SetAttribute("NotBefore", instant.ToString("yyyy-MM-ddTHH:mm:ss.fffZ"))
            conditions.SetAttribute("NotOnOrAfter", instant.AddSeconds(VALIDITE_SECONDES).ToString("yyyy-MM-ddTHH:mm:ss.fffZ"))
            Dim statement As XmlElement = ajouter(racine, "AttributeStatement", Nothing)
            For Each attribut As SamlAttribute In attributs
                Dim element As XmlElement = ajouter(statement, "Attribute", Nothing)
                element.SetAttribute("Name", attribut.Nom)
                ajouter(element, "AttributeValue", attribut.Valeur)
            Next
            Return racine
        End Function

        Private Shared Function ajouter(parent As XmlElement, nom As String, texte As String) As XmlElement
            Dim element As XmlElement = parent.OwnerDocument.CreateElement(nom, SAML_NS)
            If texte IsNot Nothing Then element.InnerText = texte
            parent.AppendChild(element)
            Return element
        End Function

        ''' <summary>Enveloped XML signature by the card's certificate, placed after Issuer as SAML wants it.</summary>
        Private Function signer(assertion As XmlElement) As XmlElement
            Dim signedXml As New SignedXml(assertion.OwnerDocument) With {.SigningKey = certificat.PrivateKey}
            signedXml.SignedInfo.CanonicalizationMethod = SignedXml.XmlDsigExcC14NTransformUrl
            Dim reference As New Reference("#" & assertion.GetAttribute("ID"))
            reference.AddTransform(New XmlDsigEnvelopedSignatureTransform())
            reference.AddTransform(New XmlDsigExcC14NTransform())
            signedXml.AddReference(reference)
            Dim keyInfo As New KeyInfo()
            keyInfo.AddClause(New KeyInfoX509Data(certificat))
            signedXml.KeyInfo = keyInfo
            signedXml.ComputeSignature()
            Dim signature As XmlElement = signedXml.GetXml()
            assertion.InsertAfter(assertion.OwnerDocument.ImportNode(signature, True), assertion.FirstChild)
            Return assertion
        End Function
    End Class
End Namespace
