Imports System.IO
Imports System.ServiceModel
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports System.Xml
Imports DMPLibrary.Tools.CDAReader

''' <summary>
''' The secure health mail (MSSanté) client: receives the unread messages of a mailbox, writes
''' their attachments to a folder and hands each one to the host; reads the doctor's identity from
''' the authentication certificate and looks up his addresses in the directory; describes a CDA
''' document for a message. The services' address and the certificate come from the [MsSante]
''' section of the host's ini (url, certificat, motDePasseCertificat).
''' </summary>
Public Module accesMSSante

    ''' <summary>A received message.</summary>
    Public Class messageMsSante
        Public email As String
        Public idPraticien As String
        Public id As Integer
        Public expediteur As String
        Public sujet As String
        Public dateMessage As String
        Public corps As String
    End Class

    ''' <summary>An attachment of a received message, and the file it was written to.</summary>
    Public Class pieceJointe
        Public nomFichier As String
        Public typeContenu As String
        Public part As Integer
        Public chemin As String
    End Class

    ''' <summary>The doctor named by a certificate.</summary>
    Public Class infosMedecin
        Public nom As String = ""
        Public prenom As String = ""
        Public identifiant As String = ""
    End Class

    Public Delegate Sub ajoutMessageMethodeType(ByRef mess As messageMsSante, ByRef pj As pieceJointe, ByRef contenu() As Byte)
    Public Delegate Sub IntCallbackMethode(ByVal n As Integer)
    Public Delegate Sub StringCallbackMethode(ByVal s As String)

    ''' <summary>Certificate the services are called with (from the ini), Nothing if none.</summary>
    Public authCertificate As X509Certificate2
    ''' <summary>Thread of a reception in progress, which the host waits on.</summary>
    Public transfertsThread As Thread

    Private urlService As String = ""
    Private initProgressMethode As IntCallbackMethode
    Private incrementeMethode As BasicCallbackMethode
    Private ajoutMessageMethode As ajoutMessageMethodeType
    Private erreurMethode As StringCallbackMethode

    ''' <summary>
    ''' Reads the [MsSante] settings of cheminIni and keeps the host's callbacks (each may be
    ''' Nothing): number of messages to come, one message done, one attachment received, error.
    ''' </summary>
    Public Sub initialiserService(ByVal cheminIni As String, ByVal initProgress As IntCallbackMethode, ByVal incremente As BasicCallbackMethode, ByVal ajoutMessage As ajoutMessageMethodeType, ByVal erreur As StringCallbackMethode)
        initProgressMethode = initProgress
        incrementeMethode = incremente
        ajoutMessageMethode = ajoutMessage
        erreurMethode = erreur
        urlService = lireIni("url", cheminIni).TrimEnd("/"c)
        Dim cheminCertificat As String = lireIni("certificat", cheminIni)
        authCertificate = Nothing
        If cheminCertificat <> "" AndAlso File.Exists(cheminCertificat) Then
            authCertificate = New X509Certificate2(cheminCertificat, lireIni("motDePasseCertificat", cheminIni))
        End If
    End Sub

    Private Function lireIni(ByVal cle As String, ByVal cheminIni As String) As String
        Dim s As String = Space(1000)
        Dim n As Integer = GetPrivateProfileString("MsSante", cle, "", s, 1000, cheminIni)
        Return Left(s, n)
    End Function

    Private Function creerBinding() As BasicHttpBinding
        Dim binding As New BasicHttpBinding
        binding.MaxReceivedMessageSize = Integer.MaxValue
        binding.ReaderQuotas.MaxArrayLength = Integer.MaxValue
        If urlService.StartsWith("https", StringComparison.OrdinalIgnoreCase) Then
            binding.Security.Mode = BasicHttpSecurityMode.Transport
            binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.Certificate
        End If
        Return binding
    End Function

    Private Function adresse(ByVal service As String) As EndpointAddress
        Return New EndpointAddress(urlService & "/" & service)
    End Function

    ''' <summary>
    ''' Receives the unread messages of the mailbox email: each attachment is written to
    ''' cheminDir and handed to the host, then the message is marked read. Returns the number of
    ''' messages received; an error is reported to the host's error callback and raised.
    ''' </summary>
    Public Function recevoirMessagesMSSante(ByVal email As String, ByVal cheminDir As String, ByVal idPraticien As String) As Integer
        Dim client As New ServiceItem.ItemServiceClient(creerBinding(), adresse("ItemService"))
        Dim clientPJ As New ServiceAttachment.AttachmentServiceClient(creerBinding(), adresse("AttachmentService"))
        client.ClientCredentials.ClientCertificate.Certificate = authCertificate
        clientPJ.ClientCredentials.ClientCertificate.Certificate = authCertificate
        ' Under Mono, the WCF client finishes its HTTP requests through the caller's synchronization context: called
        ' from a screen, whose thread waits here, a request now and then never ended (timed out after a minute).
        Dim contexte As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            Dim criteres As New ServiceItem.searchMessagesInput
            criteres.email = email
            criteres.searchCriteria = New ServiceItem.searchCriteria
            criteres.searchCriteria.query = New ServiceItem.query
            criteres.searchCriteria.query.seen = False
            criteres.searchCriteria.query.seenSpecified = True
            Dim messages() As ServiceItem.message = client.searchMessages(criteres)
            If messages Is Nothing Then messages = New ServiceItem.message() {}
            If initProgressMethode IsNot Nothing Then initProgressMethode(messages.Length)

            For Each m As ServiceItem.message In messages
                Dim mess As New messageMsSante
                mess.email = email
                mess.idPraticien = idPraticien
                mess.id = m.messageId
                mess.sujet = m.subject
                mess.dateMessage = m.date
                mess.corps = m.body
                If m.addresses IsNot Nothing Then
                    For Each a As ServiceItem.address In m.addresses
                        If a.type = ServiceItem.type.FROM Then mess.expediteur = a.email
                    Next
                End If
                If m.attachments IsNot Nothing Then
                    For Each a As ServiceItem.attachment In m.attachments
                        Dim contenu() As Byte = a.file
                        If contenu Is Nothing Then
                            Dim demande As New ServiceAttachment.downloadAttachmentInput
                            demande.email = email
                            demande.messageId = m.messageId
                            demande.part = a.part
                            contenu = clientPJ.downloadAttachment(demande).file
                        End If
                        Dim pj As New pieceJointe
                        pj.nomFichier = If(String.IsNullOrEmpty(a.fileName), "pj_" & m.messageId & "_" & a.part, Path.GetFileName(a.fileName))
                        pj.typeContenu = a.contentType
                        pj.part = a.part
                        pj.chemin = ecrireFichier(cheminDir, pj.nomFichier, contenu)
                        If ajoutMessageMethode IsNot Nothing Then ajoutMessageMethode(mess, pj, contenu)
                    Next
                End If

                Dim lu As New ServiceItem.updateMessagesInput
                lu.email = email
                lu.messageIds = New Integer?() {m.messageId}
                lu.operation = "read"
                client.updateMessages(lu)
                If incrementeMethode IsNot Nothing Then incrementeMethode()
            Next
            client.Close()
            clientPJ.Close()
            Return messages.Length
        Catch ex As Exception
            client.Abort()
            clientPJ.Abort()
            Log("Réception MSSanté " & email & " : " & ex.Message)
            If erreurMethode IsNot Nothing Then erreurMethode(ex.Message)
            Throw
        Finally
            Threading.SynchronizationContext.SetSynchronizationContext(contexte)
        End Try
    End Function

    ''' <summary>
    ''' Writes contenu to cheminDir under nom, or under nom_1, nom_2… when that file exists.
    ''' </summary>
    Private Function ecrireFichier(ByVal cheminDir As String, ByVal nom As String, ByVal contenu() As Byte) As String
        Dim chemin As String = Path.Combine(cheminDir, nom)
        Dim i As Integer = 0
        While File.Exists(chemin)
            i += 1
            chemin = Path.Combine(cheminDir, Path.GetFileNameWithoutExtension(nom) & "_" & i & Path.GetExtension(nom))
        End While
        File.WriteAllBytes(chemin, contenu)
        Return chemin
    End Function

    ''' <summary>
    ''' The doctor named by cert's subject: surname (SN), given name (G or GN) and identifier
    ''' (the CN, less any "/…" suffix). Empty fields when cert is Nothing.
    ''' </summary>
    Public Function chargerInformationsMedecinDeCertificat(ByVal cert As X509Certificate2) As infosMedecin
        Dim infos As New infosMedecin
        If cert Is Nothing Then Return infos
        For Each ligne As String In cert.SubjectName.Decode(X500DistinguishedNameFlags.UseNewLines).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim pos As Integer = ligne.IndexOf("="c)
            If pos > 0 Then
                Dim valeur As String = ligne.Substring(pos + 1).Trim()
                Select Case ligne.Substring(0, pos).Trim().ToUpper()
                    Case "SN", "OID.2.5.4.4" : infos.nom = valeur
                    Case "G", "GN", "OID.2.5.4.42" : infos.prenom = valeur
                    Case "CN" : infos.identifiant = valeur.Split("/"c)(0)
                End Select
            End If
        Next
        Return infos
    End Function

    ''' <summary>
    ''' The directory entries of the certificate's doctor: one per secure mail address of each
    ''' professional of the same surname and given name.
    ''' </summary>
    Public Function rechercherMailsMedecin() As IEnumerable(Of annuaireSante)
        Dim res As New List(Of annuaireSante)
        Dim medecin As infosMedecin = chargerInformationsMedecinDeCertificat(authCertificate)
        Dim fabrique As New ChannelFactory(Of ServiceAnnuaire.AnnuaireService)(creerBinding(), adresse("AnnuaireService"))
        fabrique.Credentials.ClientCertificate.Certificate = authCertificate
        Dim service As ServiceAnnuaire.AnnuaireService = fabrique.CreateChannel()
        Try
            Dim criteres As New ServiceAnnuaire.searchRecipientInput
            criteres.searchString = medecin.nom
            Dim demande As New ServiceAnnuaire.searchRecipient
            demande.searchRecipient1 = criteres
            Dim trouves() As ServiceAnnuaire.professionnel = service.searchRecipient(demande).searchRecipientResponse1
            If trouves IsNot Nothing Then
                For Each p As ServiceAnnuaire.professionnel In trouves
                    If String.Compare(p.nom, medecin.nom, True) = 0 And String.Compare(p.prenom, medecin.prenom, True) = 0 And p.adressesMail IsNot Nothing Then
                        For Each mail As String In p.adressesMail
                            Dim entree As New annuaireSante
                            entree.nom = p.nom
                            entree.prenom = p.prenom
                            entree.mailMsSante = mail
                            entree.IdentificationNationalePP = medecin.identifiant
                            If p.situationsExercice IsNot Nothing AndAlso p.situationsExercice.Length > 0 Then
                                entree.raisonSociale = p.situationsExercice(0).nomStructure
                                entree.adresse = p.situationsExercice(0).adresse & " " & p.situationsExercice(0).codePostal & " " & p.situationsExercice(0).commune
                            End If
                            res.Add(entree)
                        Next
                    End If
                Next
            End If
            fabrique.Close()
        Catch ex As Exception
            fabrique.Abort()
            Log("Annuaire MSSanté : " & ex.Message)
            Throw
        End Try
        Return res
    End Function

    ''' <summary>
    ''' The description of a CDA document that goes with it in a message: its id, patient,
    ''' prescriber, specimen collector, collection date and results, as XML.
    ''' </summary>
    Public Function creerContenuDeCDA(ByVal cda As CDAFile) As String
        Dim doc As New XmlDocument
        Dim racine As XmlElement = doc.AppendChild(doc.CreateElement("contenuCDA"))
        racine.SetAttribute("root", videsinothing(cda.idCDARoot))
        racine.SetAttribute("extension", videsinothing(cda.idCDAExtension))
        ajouterPersonne(racine, "patient", cda.patient)
        If cda.patient IsNot Nothing Then racine("patient").SetAttribute("dateNaissance", videsinothing(cda.dateNaissancePatient))
        ajouterPersonne(racine, "prescripteur", cda.prescripteur)
        ajouterPersonne(racine, "preleveur", cda.personnePrelevement)
        racine.AppendChild(doc.CreateElement("datePrelevement")).InnerText = videsinothing(cda.datePrelevement)
        For Each v As uneVariable In cda.variables
            For Each u As uneUniteVariable In v.uniteVariable
                Dim resultat As XmlElement = racine.AppendChild(doc.CreateElement("resultat"))
                resultat.SetAttribute("code", videsinothing(v.codeVariable))
                resultat.SetAttribute("libelle", videsinothing(v.libelleVariable))
                resultat.SetAttribute("valeur", videsinothing(u.valeurVariable))
                resultat.SetAttribute("unite", videsinothing(u.uniteVariable))
            Next
        Next
        Return doc.OuterXml
    End Function

    Private Sub ajouterPersonne(ByVal racine As XmlElement, ByVal role As String, ByVal p As unePersonne)
        If p Is Nothing Then Exit Sub
        Dim e As XmlElement = racine.AppendChild(racine.OwnerDocument.CreateElement(role))
        e.SetAttribute("nom", videsinothing(p.nom))
        e.SetAttribute("prenom", videsinothing(p.prenom))
        e.SetAttribute("id", videsinothing(p.id))
    End Sub

    ''' <summary>
    ''' The details of a description made by creerContenuDeCDA, one per line, for a person to
    ''' read; "" when contenu is empty or not such a description.
    ''' </summary>
    Public Function getgetStrDetailsMessageDeContenu(ByVal contenu As String) As String
        If String.IsNullOrEmpty(contenu) Then Return ""
        Dim doc As New XmlDocument
        Try
            doc.LoadXml(contenu)
        Catch ex As XmlException
            Return ""
        End Try
        Dim racine As XmlElement = doc.DocumentElement
        If racine.Name <> "contenuCDA" Then Return ""
        Dim res As String = "Document : " & racine.GetAttribute("root") & "." & racine.GetAttribute("extension") & vbCrLf
        For Each role As String In New String() {"prescripteur", "preleveur"}
            Dim p As XmlElement = racine(role)
            If p IsNot Nothing Then res &= If(role = "prescripteur", "Prescripteur : ", "Préleveur : ") & p.GetAttribute("nom").ToUpper() & " " & p.GetAttribute("prenom") & If(p.GetAttribute("id") <> "", " (" & p.GetAttribute("id") & ")", "") & vbCrLf
        Next
        Dim datePrelevement As String = racine("datePrelevement").InnerText
        If datePrelevement <> "" Then res &= "Date de prélèvement : " & convertDateCDAToDateStr(datePrelevement) & vbCrLf
        For Each r As XmlElement In racine.GetElementsByTagName("resultat")
            res &= r.GetAttribute("libelle") & " : " & r.GetAttribute("valeur") & " " & r.GetAttribute("unite") & vbCrLf
        Next
        Return res
    End Function

End Module
