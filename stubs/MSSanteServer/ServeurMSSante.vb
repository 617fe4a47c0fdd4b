' Stand-in for the MSSanté secure-mail web services (ItemService, AttachmentService, AnnuaireService), which can't
' be had: SOAP 1.1 over plain HTTP on 127.0.0.1, as the proxies' BasicHttpBinding sends it. Every operation has an
' empty action, so the request's body element names it; the answers are read from the folder of Boites.
Imports System.Net
Imports System.Threading

Public Class ServeurMSSante

    Private Const SOAP As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private ReadOnly ecoute As New HttpListener
    Private ReadOnly boites As Boites
    Public ReadOnly Adresse As String

    Public Sub New(ByVal dossier As String, ByVal port As Integer)
        boites = New Boites(dossier)
        Adresse = "http://127.0.0.1:" & port & "/"
        ecoute.Prefixes.Add(Adresse)
    End Sub

    Public Sub Demarrer()
        ecoute.Start()
        Dim t As New Thread(AddressOf boucle)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub Arreter()
        ecoute.Close()
    End Sub

    ''' <summary>One request at a time, until the listener is closed.</summary>
    Private Sub boucle()
        While ecoute.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = ecoute.GetContext()
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                Exit While
            End Try
            repondre(ctx)
        End While
    End Sub

    Private Sub repondre(ByVal ctx As HttpListenerContext)
        Dim statut As Integer = 200
        Dim reponse() As Byte
        Try
            Dim demande As New XmlDocument
            demande.Load(ctx.Request.InputStream)
            Dim espaces As New XmlNamespaceManager(demande.NameTable)
            espaces.AddNamespace("s", SOAP)
            Dim operation = TryCast(demande.SelectSingleNode("/s:Envelope/s:Body/*", espaces), XmlElement)
            reponse = enveloppe(Sub(w) traiter(operation, w))
        Catch ex As Exception
            Dim erreur = TryCast(ex, ErreurMSSante)
            If erreur Is Nothing Then erreur = New ErreurMSSante(False, ex.Message)
            statut = 500
            reponse = enveloppe(Sub(w) faute(w, erreur))
        End Try
        ctx.Response.StatusCode = statut
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = reponse.Length
        ctx.Response.OutputStream.Write(reponse, 0, reponse.Length)
        ctx.Response.Close()
    End Sub

    Private Function enveloppe(ByVal corps As Action(Of XmlWriter)) As Byte()
        Using flux As New MemoryStream
            Using w = XmlWriter.Create(flux, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
                w.WriteStartElement("s", "Envelope", SOAP)
                w.WriteStartElement("s", "Body", SOAP)
                corps(w)
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
            Return flux.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' A SOAP 1.1 fault, Client for the caller's error, Server for the service's. No detail element: Mono's WCF
    ''' client reads a detail only as a data contract, and then throws a SerializationException for the fault.
    ''' </summary>
    Private Sub faute(ByVal w As XmlWriter, ByVal erreur As ErreurMSSante)
        w.WriteStartElement("s", "Fault", SOAP)
        w.WriteElementString("faultcode", If(erreur.DuClient, "s:Client", "s:Server"))
        w.WriteElementString("faultstring", erreur.Message)
        w.WriteEndElement()
    End Sub

    Private Shared Function valeur(ByVal e As XmlElement, ByVal nom As String) As String
        If e Is Nothing OrElse e.Item(nom, "") Is Nothing Then Return ""
        Return e.Item(nom, "").InnerText
    End Function

    Private Sub traiter(ByVal op As XmlElement, ByVal w As XmlWriter)
        Dim nom As String = If(op Is Nothing, "", op.LocalName)
        Dim email As String = valeur(op, "email")
        Select Case nom
            Case "searchMessages"
                Dim requete = op.Item("searchCriteria", "")
                Dim lus As String = valeur(If(requete Is Nothing, Nothing, requete.Item("query", "")), "seen")
                reponse(w, op, "searchMessagesResponse")
                For Each m As MessageStocke In boites.Messages(email)
                    If lus = "" OrElse XmlConvert.ToBoolean(lus) = m.Lu Then ecrireMessage(w, m)
                Next
                w.WriteEndElement()
            Case "updateMessages"
                Dim action As String = valeur(op, "operation")
                If action <> "read" Then Throw New ErreurMSSante(True, "Opération inconnue : " & action)
                For Each id As XmlElement In op.SelectNodes("messageIds")
                    boites.Message(email, XmlConvert.ToInt32(id.InnerText)).Lu = True
                Next
                reponse(w, op, "updateMessagesResponse")
                w.WriteEndElement()
            Case "downloadAttachment"
                Dim contenu() As Byte = boites.Message(email, XmlConvert.ToInt32(valeur(op, "messageId"))).Contenu(XmlConvert.ToInt32(valeur(op, "part")))
                reponse(w, op, "downloadAttachmentResponse")
                w.WriteStartElement("file")
                w.WriteBase64(contenu, 0, contenu.Length)
                w.WriteEndElement()
                w.WriteEndElement()
            Case "searchRecipient"
                reponse(w, op, "searchRecipientResponse")
                For Each p As XmlElement In boites.Annuaire(valeur(op, "searchString"))
                    p.WriteTo(w)
                Next
                w.WriteEndElement()
            Case Else
                Throw New ErreurMSSante(True, "Opération non servie : " & If(op Is Nothing, "", op.Name))
        End Select
    End Sub

    ''' <summary>
    ''' The answer's element, in the namespace the request's element came in: the service's own, or none, as Mono's
    ''' WCF client sends it (and then reads the answer).
    ''' </summary>
    Private Sub reponse(ByVal w As XmlWriter, ByVal op As XmlElement, ByVal nom As String)
        w.WriteStartElement(If(op.NamespaceURI = "", "", "m"), nom, op.NamespaceURI)
    End Sub

    ''' <summary>A message in the elements' order of the service's schema; attachments without their content.</summary>
    Private Sub ecrireMessage(ByVal w As XmlWriter, ByVal m As MessageStocke)
        w.WriteStartElement("message")
        For Each a In m.Adresses()
            w.WriteStartElement("addresses")
            w.WriteElementString("email", a.Item1)
            w.WriteElementString("name", a.Item2)
            w.WriteElementString("type", a.Item3)
            w.WriteEndElement()
        Next
        Dim pjs = m.PiecesJointes()
        For i As Integer = 0 To pjs.Count - 1
            w.WriteStartElement("attachments")
            w.WriteElementString("contentType", pjs(i).ContentType.MimeType)
            w.WriteElementString("fileName", If(pjs(i).FileName, ""))
            w.WriteElementString("messageId", XmlConvert.ToString(m.Id))
            w.WriteElementString("part", XmlConvert.ToString(i + 1))
            w.WriteElementString("size", XmlConvert.ToString(m.Contenu(i + 1).LongLength))
            w.WriteEndElement()
        Next
        w.WriteElementString("body", m.Corps())
        w.WriteElementString("date", m.Mime.Date.ToString("yyyy-MM-ddTHH:mm:ss"))
        If pjs.Count > 0 Then w.WriteElementString("flags", "ATTACHMENT")
        If Not m.Lu Then w.WriteElementString("flags", "UNREAD")
        w.WriteElementString("messageId", XmlConvert.ToString(m.Id))
        w.WriteElementString("size", XmlConvert.ToString(New FileInfo(m.Fichier).Length))
        w.WriteElementString("subject", If(m.Mime.Subject, ""))
        w.WriteEndElement()
    End Sub

End Class

''' <summary>An error the service answers with a fault: the caller's (DuClient) or the service's own.</summary>
Public Class ErreurMSSante
    Inherits Exception

    Public ReadOnly DuClient As Boolean

    Public Sub New(ByVal duClient As Boolean, ByVal message As String)
        MyBase.New(message)
        Me.DuClient = duClient
    End Sub

End Class
