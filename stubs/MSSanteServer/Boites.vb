' The store of the MSSanté stand-in, all on disk under one folder:
'   <folder>/<mail address>/*.eml   the messages of that mailbox (MIME), read in the order of their names;
'                                   a message marked read gets an empty <name>.eml.lu beside it;
'   <folder>/annuaire.xml           the directory: <annuaire> holding <professionnel> elements as the
'                                   service sends them (adressesMail, nom, prenom, profession, situationsExercice…).
' A message's id is given the first time the server sees its file and stays while the server runs.
Imports MimeKit

Public Class Boites

    Private ReadOnly dossier As String
    Private ReadOnly ids As New Dictionary(Of String, Integer)

    Public Sub New(ByVal dossier As String)
        Me.dossier = Path.GetFullPath(dossier)
    End Sub

    Public Function Messages(ByVal email As String) As List(Of MessageStocke)
        Dim boite As String = Path.Combine(dossier, email)
        If email = "" OrElse Not Directory.Exists(boite) Then Throw New ErreurMSSante(True, "Boîte aux lettres inconnue : " & email)
        Dim res As New List(Of MessageStocke)
        For Each f As String In Directory.GetFiles(boite, "*.eml").OrderBy(Function(x) x, StringComparer.Ordinal)
            If Not ids.ContainsKey(f) Then ids(f) = ids.Count + 1
            res.Add(New MessageStocke(ids(f), f))
        Next
        Return res
    End Function

    Public Function Message(ByVal email As String, ByVal id As Integer) As MessageStocke
        Dim m = Messages(email).FirstOrDefault(Function(x) x.Id = id)
        If m Is Nothing Then Throw New ErreurMSSante(True, "Message inconnu : " & id)
        Return m
    End Function

    ''' <summary>The professionals whose surname, given name or one of whose addresses holds texte (any case).</summary>
    Public Function Annuaire(ByVal texte As String) As List(Of XmlElement)
        Dim res As New List(Of XmlElement)
        Dim fichier As String = Path.Combine(dossier, "annuaire.xml")
        If Not File.Exists(fichier) Then Return res
        Dim doc As New XmlDocument
        doc.Load(fichier)
        For Each p As XmlElement In doc.DocumentElement.SelectNodes("professionnel")
            For Each champ As XmlNode In p.SelectNodes("nom|prenom|adressesMail")
                If champ.InnerText.IndexOf(texte, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    res.Add(p)
                    Exit For
                End If
            Next
        Next
        Return res
    End Function

End Class

Public Class MessageStocke

    Public ReadOnly Id As Integer
    Public ReadOnly Fichier As String
    Public ReadOnly Mime As MimeMessage

    Public Sub New(ByVal id As Integer, ByVal fichier As String)
        Me.Id = id
        Me.Fichier = fichier
        Mime = MimeMessage.Load(fichier)
    End Sub

    Public Property Lu As Boolean
        Get
            Return File.Exists(Fichier & ".lu")
        End Get
        Set(ByVal value As Boolean)
            If value Then File.WriteAllText(Fichier & ".lu", "") Else File.Delete(Fichier & ".lu")
        End Set
    End Property

    ''' <summary>(address, name, FROM/TO/CC) of the sender and the recipients.</summary>
    Public Function Adresses() As List(Of Tuple(Of String, String, String))
        Dim res As New List(Of Tuple(Of String, String, String))
        For Each liste In {Tuple.Create(Mime.From, "FROM"), Tuple.Create(Mime.To, "TO"), Tuple.Create(Mime.Cc, "CC")}
            For Each a As MailboxAddress In liste.Item1.Mailboxes
                res.Add(Tuple.Create(a.Address, If(a.Name, ""), liste.Item2))
            Next
        Next
        Return res
    End Function

    Public Function Corps() As String
        Return If(Mime.TextBody, If(Mime.HtmlBody, ""))
    End Function

    Public Function PiecesJointes() As List(Of MimePart)
        Return Mime.Attachments.OfType(Of MimePart)().ToList()
    End Function

    ''' <summary>The decoded content of attachment part (from 1).</summary>
    Public Function Contenu(ByVal part As Integer) As Byte()
        Dim pjs = PiecesJointes()
        If part < 1 OrElse part > pjs.Count Then Throw New ErreurMSSante(True, "Pièce jointe inconnue : " & part)
        Using flux As New MemoryStream
            pjs(part - 1).Content.DecodeTo(flux)
            Return flux.ToArray()
        End Using
    End Function

End Class
