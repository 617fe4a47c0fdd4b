' Stand-in for OpenPop.NET's MIME model (OpenPop.Mime): the members the program calls, read from MimeKit's
' parsed message and headers.
Imports MimeKit

Namespace Global.OpenPop.Mime

    Public Class Message

        Public ReadOnly Property MessagePart As MessagePart

        Friend Sub New(ByVal message As MimeMessage)
            MessagePart = New MessagePart(message.Body)
        End Sub

    End Class

    Public Class MessagePart

        Private ReadOnly Entite As MimeEntity

        Friend Sub New(ByVal entite As MimeEntity)
            Me.Entite = entite
        End Sub

        ''' <summary>
        ''' The content, decoded from its transfer encoding; Nothing for a multipart part.
        ''' </summary>
        Public ReadOnly Property Body As Byte()
            Get
                Dim partie = TryCast(Entite, MimePart)
                If partie Is Nothing OrElse partie.Content Is Nothing Then Return Nothing
                Using contenu As New MemoryStream()
                    partie.Content.DecodeTo(contenu)
                    Return contenu.ToArray()
                End Using
            End Get
        End Property

    End Class

End Namespace

Namespace Global.OpenPop.Mime.Header

    Public Class RfcMailAddress

        Public ReadOnly Property Address As String

        Friend Sub New(ByVal address As String)
            Me.Address = address
        End Sub

    End Class

    Public Class MessageHeader

        Public ReadOnly Property Subject As String
        ''' <summary>
        ''' Nothing when the message has no sender.
        ''' </summary>
        Public ReadOnly Property From As RfcMailAddress
        Public ReadOnly Property [To] As List(Of RfcMailAddress)
        Public ReadOnly Property Cc As List(Of RfcMailAddress)
        ''' <summary>
        ''' The Date header as written.
        ''' </summary>
        Public ReadOnly Property [Date] As String
        ''' <summary>
        ''' The message ids, without their angle brackets.
        ''' </summary>
        Public ReadOnly Property InReplyTo As List(Of String)
        ''' <summary>
        ''' text/plain; charset=us-ascii when the header is missing (RFC 2045).
        ''' </summary>
        Public ReadOnly Property ContentType As Net.Mime.ContentType
        Public ReadOnly Property ContentDescription As String

        Friend Sub New(ByVal entetes As HeaderList)
            Subject = entetes("Subject")
            From = Adresses(entetes("From")).FirstOrDefault()
            [To] = Adresses(entetes("To"))
            Cc = Adresses(entetes("Cc"))
            [Date] = entetes("Date")
            InReplyTo = If(entetes("In-Reply-To") Is Nothing, New List(Of String), Utils.MimeUtils.EnumerateReferences(entetes("In-Reply-To")).ToList())
            ContentType = New Net.Mime.ContentType(If(entetes("Content-Type"), "text/plain; charset=us-ascii").Trim())
            ContentDescription = entetes("Content-Description")
        End Sub

        Private Shared Function Adresses(ByVal valeur As String) As List(Of RfcMailAddress)
            Dim liste As InternetAddressList = Nothing
            If valeur Is Nothing OrElse Not InternetAddressList.TryParse(valeur, liste) Then Return New List(Of RfcMailAddress)
            Return liste.Mailboxes.Select(Function(b) New RfcMailAddress(b.Address)).ToList()
        End Function

    End Class

End Namespace
