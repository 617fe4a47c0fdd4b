' Stand-in for OpenPop.NET's POP3 client (OpenPop.Pop3), which no registry serves: the members the program
' calls, handed on to MailKit's Pop3Client. Message numbers start at 1, as in OpenPop.
Imports MailKit.Security

Namespace Global.OpenPop.Pop3

    Public Enum AuthenticationMethod
        ''' <summary>
        ''' APOP when the server offers it, else USER/PASS.
        ''' </summary>
        Auto
    End Enum

    Public Class Pop3Client
        Implements IDisposable

        Private ReadOnly Client As New MailKit.Net.Pop3.Pop3Client()

        ''' <summary>
        ''' Without SSL the connection stays plain, as OpenPop's does.
        ''' </summary>
        Public Sub Connect(ByVal hostname As String, ByVal port As Integer, ByVal useSsl As Boolean)
            Client.Connect(hostname, port, If(useSsl, SecureSocketOptions.SslOnConnect, SecureSocketOptions.None))
        End Sub

        Public Sub Authenticate(ByVal username As String, ByVal password As String, ByVal authenticationMethod As AuthenticationMethod)
            Client.Authenticate(username, password)
        End Sub

        Public Function GetMessageCount() As Integer
            Return Client.GetMessageCount()
        End Function

        ''' <summary>
        ''' The headers alone (POP3 TOP).
        ''' </summary>
        Public Function GetMessageHeaders(ByVal messageNumber As Integer) As Mime.Header.MessageHeader
            Using flux = Client.GetStream(messageNumber - 1, True)
                Return New Mime.Header.MessageHeader(MimeKit.HeaderList.Load(flux))
            End Using
        End Function

        Public Function GetMessage(ByVal messageNumber As Integer) As Mime.Message
            Return New Mime.Message(Client.GetMessage(messageNumber - 1))
        End Function

        ''' <summary>
        ''' The message as the server sent it.
        ''' </summary>
        Public Function GetMessageAsBytes(ByVal messageNumber As Integer) As Byte()
            Using flux = Client.GetStream(messageNumber - 1), copie As New MemoryStream()
                flux.CopyTo(copie)
                Return copie.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Marks the message; the server deletes it when the client disconnects.
        ''' </summary>
        Public Sub DeleteMessage(ByVal messageNumber As Integer)
            Client.DeleteMessage(messageNumber - 1)
        End Sub

        ''' <summary>
        ''' Quits the session (which commits the deletions) and frees the connection.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If Client.IsConnected Then Client.Disconnect(True)
            Client.Dispose()
        End Sub

    End Class

End Namespace
