' Stand-in for the teleservice servers (see TeleservicesServer.vbproj): SOAP 1.1 or 1.2 over plain HTTP on
' 127.0.0.1. Each request is dispatched on its action; the practitioner is the subject of the signed SAML
' assertion that the card stand-in puts in the wsse:Security header, and a request without one is refused.
Imports System.Net
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization

Public Class ServeurTeleservices
    Public Shared ReadOnly SOAP11 As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Public Shared ReadOnly SOAP12 As XNamespace = "http://www.w3.org/2003/05/soap-envelope"
    Private Shared ReadOnly WSSE As XNamespace = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd"
    Private Shared ReadOnly SAML As XNamespace = "urn:oasis:names:tc:SAML:2.0:assertion"

    Public ReadOnly Port As Integer
    Public ReadOnly Donnees As Magasin
    Private ecouteur As HttpListener

    Public Sub New(port As Integer, fichierDonnees As String)
        Me.Port = port
        Donnees = New Magasin(fichierDonnees)
    End Sub

    ''' <summary>The address that the library's setting (ini key general/urlTeleservices) names.</summary>
    Public ReadOnly Property Adresse As String
        Get
            Return "http://127.0.0.1:" & Port & "/lps"
        End Get
    End Property

    Public Sub Demarrer()
        ecouteur = New HttpListener
        ecouteur.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        ecouteur.Start()
        Dim fil As New Thread(AddressOf boucle) With {.IsBackground = True}
        fil.Start()
    End Sub

    Public Sub Arreter()
        ecouteur.Close()
    End Sub

    Private Sub boucle()
        While ecouteur.IsListening
            Dim contexte As HttpListenerContext
            Try
                contexte = ecouteur.GetContext()
            Catch ex As Exception
                Return
            End Try
            Try
                traiter(contexte)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
                contexte.Response.StatusCode = 400
                contexte.Response.Close()
            End Try
        End While
    End Sub

    Private Sub traiter(contexte As HttpListenerContext)
        Dim enveloppe As XDocument
        Using lecteur As New StreamReader(contexte.Request.InputStream, Text.Encoding.UTF8)
            enveloppe = XDocument.Parse(lecteur.ReadToEnd())
        End Using
        Dim soap As XNamespace = enveloppe.Root.Name.Namespace
        Dim requete As New RequeteSoap With {
            .Action = actionDe(contexte.Request),
            .Entetes = enveloppe.Root.Element(soap + "Header"),
            .Corps = enveloppe.Root.Element(soap + "Body").Elements().FirstOrDefault()}
        Dim reponse As XElement, statut As Integer = 200
        Try
            Dim assertion As XElement = If(requete.Entetes Is Nothing, Nothing, requete.Entetes.Elements(WSSE + "Security").Elements(SAML + "Assertion").FirstOrDefault())
            If assertion Is Nothing Then Throw New FauteSoap("InvalidSecurity", "Assertion SAML du professionnel de santé absente")
            requete.Ps = CStr(assertion.Element(SAML + "Subject").Element(SAML + "NameID"))
            Console.WriteLine(Now.ToString("HH:mm:ss") & " " & requete.Action & " (" & requete.Ps & ")")
            SyncLock Donnees
                reponse = repondre(requete)
            End SyncLock
        Catch ex As FauteSoap
            reponse = faute(soap, ex)
            statut = 500
        End Try
        Dim texte As String = New XElement(soap + "Envelope", New XAttribute(XNamespace.Xmlns + "s", soap.NamespaceName),
                                           New XElement(soap + "Body", reponse)).ToString(SaveOptions.DisableFormatting)
        Dim octets As Byte() = Text.Encoding.UTF8.GetBytes(texte)
        contexte.Response.StatusCode = statut
        contexte.Response.KeepAlive = False
        contexte.Response.ContentType = If(soap = SOAP12, "application/soap+xml; charset=utf-8", "text/xml; charset=utf-8")
        contexte.Response.ContentLength64 = octets.Length
        contexte.Response.OutputStream.Write(octets, 0, octets.Length)
        contexte.Response.Close()
    End Sub

    ''' <summary>SOAP 1.1 carries the action in the SOAPAction header, SOAP 1.2 in the content type.</summary>
    Private Shared Function actionDe(requete As HttpListenerRequest) As String
        Dim action As String = requete.Headers("SOAPAction")
        If String.IsNullOrEmpty(action) Then
            For Each partie As String In If(requete.ContentType, "").Split(";"c)
                If partie.Trim().StartsWith("action=") Then action = partie.Trim().Substring(7)
            Next
        End If
        Return If(action, "").Trim(""""c)
    End Function

    Private Function repondre(requete As RequeteSoap) As XElement
        Select Case requete.Action.Substring(requete.Action.LastIndexOf(":"c) + 1)
            Case "creerEPrescription" : Return ServiceEPrescription.creer(Donnees, requete)
            Case "rechercherEPrescription" : Return ServiceEPrescription.rechercher(Donnees, requete)
            Case "consulterEPrescription" : Return ServiceEPrescription.consulter(Donnees, requete)
            Case "executerEPrescription" : Return ServiceEPrescription.executer(Donnees, requete)
            Case "rechercherInsAvecTraitsIdentite" : Return ServiceINSi.rechercherParTraits(Donnees, requete)
            Case "rechercherInsAvecCarteVitale" : Return ServiceINSi.rechercherParCarteVitale(Donnees, requete)
            Case "LireMT" : Return ServiceMedecinTraitant.lire(Donnees, requete)
            Case "TeledeclarerMT" : Return ServiceMedecinTraitant.declarer(Donnees, requete)
            Case "acquerirLesDroits" : Return ServiceDroits.acquerir(Donnees, requete)
            Case Else : Throw New FauteSoap("ActionNotSupported", "Action inconnue : " & requete.Action)
        End Select
    End Function

    Private Shared Function faute(soap As XNamespace, ex As FauteSoap) As XElement
        Dim siram As XNamespace = "urn:siram"
        If soap = SOAP12 Then
            Return New XElement(soap + "Fault", New XAttribute(XNamespace.Xmlns + "siram", siram.NamespaceName),
                New XElement(soap + "Code", New XElement(soap + "Value", "s:Sender"),
                    New XElement(soap + "Subcode", New XElement(soap + "Value", "siram:" & ex.Code))),
                New XElement(soap + "Reason", New XElement(soap + "Text", New XAttribute(XNamespace.Xml + "lang", "fr"), ex.Message)))
        End If
        Return New XElement(soap + "Fault", New XAttribute(XNamespace.Xmlns + "siram", siram.NamespaceName),
            New XElement("faultcode", "siram:" & ex.Code), New XElement("faultstring", ex.Message))
    End Function

    Private Shared ReadOnly serialiseurs As New Dictionary(Of String, XmlSerializer)

    Private Shared Function serialiseur(type As Type, nom As XName) As XmlSerializer
        Dim cle As String = type.FullName & nom.ToString()
        SyncLock serialiseurs
            If Not serialiseurs.ContainsKey(cle) Then
                serialiseurs(cle) = New XmlSerializer(type, New XmlRootAttribute(nom.LocalName) With {.Namespace = nom.NamespaceName})
            End If
            Return serialiseurs(cle)
        End SyncLock
    End Function

    ''' <summary>Reads a message part into the library's message type.</summary>
    Public Shared Function lire(Of T)(element As XElement) As T
        Using lecteur As XmlReader = element.CreateReader()
            Return CType(serialiseur(GetType(T), element.Name).Deserialize(lecteur), T)
        End Using
    End Function

    ''' <summary>Writes a message part from the library's message type.</summary>
    Public Shared Function ecrire(objet As Object, nom As XName) As XElement
        Dim doc As New XDocument
        Using redacteur As XmlWriter = doc.CreateWriter()
            serialiseur(objet.GetType(), nom).Serialize(redacteur, objet)
        End Using
        Return doc.Root
    End Function

    ''' <summary>The same element with itself and all that it holds put in another namespace.</summary>
    Public Shared Function traduire(element As XElement, ns As XNamespace) As XElement
        Return New XElement(ns + element.Name.LocalName,
                            element.Attributes().Where(Function(a) Not a.IsNamespaceDeclaration),
                            element.Nodes().Select(Function(n) If(TypeOf n Is XElement, traduire(DirectCast(n, XElement), ns), n)))
    End Function

    ''' <summary>The patient's NIR from the ContexteBAM header (beneficiary, else insured), or "".</summary>
    Public Shared Function nirDuContexte(requete As RequeteSoap) As String
        If requete.Entetes Is Nothing Then Return ""
        Dim bam As XNamespace = "urn:siram:bam:ctxbam"
        Dim couverture As XElement = requete.Entetes.Elements(bam + "ContexteBAM").Elements(bam + "COUVERTURE").FirstOrDefault()
        If couverture Is Nothing Then Return ""
        Dim nir As String = CStr(couverture.Elements(bam + "BENEFICIAIRE").Elements(bam + "Nir").Elements(bam + "Num").FirstOrDefault())
        If String.IsNullOrEmpty(nir) Then nir = CStr(couverture.Elements(bam + "ASSURE").Elements(bam + "Id").Elements(bam + "Num").FirstOrDefault())
        Return If(nir, "")
    End Function
End Class

Public Class RequeteSoap
    Public Action As String
    Public Entetes As XElement
    Public Corps As XElement
    ''' <summary>The practitioner: subject of the SAML assertion (type and number of the national id).</summary>
    Public Ps As String
End Class

Public Class FauteSoap
    Inherits Exception
    Public ReadOnly Code As String

    Public Sub New(code As String, message As String)
        MyBase.New(message)
        Me.Code = code
    End Sub
End Class
