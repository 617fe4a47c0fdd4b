' Stand-in for the SMTP server that receives the e-prescription trace mails: a plain SMTP receiver on
' 127.0.0.1 that keeps each mail received as a .eml file in a folder.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class ServeurSmtp
    Public ReadOnly Port As Integer
    Public ReadOnly Dossier As String
    Private ecouteur As TcpListener

    Public Sub New(port As Integer, dossier As String)
        Me.Port = port
        Me.Dossier = dossier
        Directory.CreateDirectory(dossier)
    End Sub

    Public Sub Demarrer()
        ecouteur = New TcpListener(IPAddress.Loopback, Port)
        ecouteur.Start()
        Dim fil As New Thread(AddressOf boucle) With {.IsBackground = True}
        fil.Start()
    End Sub

    Public Sub Arreter()
        ecouteur.Stop()
    End Sub

    Private Sub boucle()
        While True
            Dim client As TcpClient
            Try
                client = ecouteur.AcceptTcpClient()
            Catch ex As Exception
                Return
            End Try
            Try
                dialoguer(client)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            Finally
                client.Close()
            End Try
        End While
    End Sub

    Private Sub dialoguer(client As TcpClient)
        Dim flux As NetworkStream = client.GetStream()
        Dim lecteur As New StreamReader(flux, Text.Encoding.UTF8)
        Dim redacteur As New StreamWriter(flux, New Text.UTF8Encoding(False)) With {.NewLine = vbCrLf, .AutoFlush = True}
        redacteur.WriteLine("220 127.0.0.1 SMTP")
        Dim expediteur As String = "", destinataires As New List(Of String)
        While True
            Dim ligne As String = lecteur.ReadLine()
            If ligne Is Nothing Then Return
            Dim commande As String = ligne.ToUpperInvariant()
            If commande.StartsWith("EHLO") Or commande.StartsWith("HELO") Then
                redacteur.WriteLine("250 127.0.0.1")
            ElseIf commande.StartsWith("MAIL FROM:") Then
                expediteur = ligne.Substring(10).Trim()
                destinataires.Clear()
                redacteur.WriteLine("250 OK")
            ElseIf commande.StartsWith("RCPT TO:") Then
                ' RCPT TO is accepted here even when no MAIL FROM came before it, whereas a
                ' standard SMTP server answers 503 to that order of commands.
                destinataires.Add(ligne.Substring(8).Trim())
                redacteur.WriteLine("250 OK")
            ElseIf commande = "DATA" Then
                If destinataires.Count = 0 Then
                    redacteur.WriteLine("503 RCPT TO manquant")
                    Continue While
                End If
                redacteur.WriteLine("354 Fin par <CRLF>.<CRLF>")
                Dim message As New Text.StringBuilder
                Do
                    ligne = lecteur.ReadLine()
                    If ligne Is Nothing Or ligne = "." Then Exit Do
                    message.Append(If(ligne.StartsWith(".."), ligne.Substring(1), ligne)).Append(vbCrLf)
                Loop
                Dim fichier As String = Path.Combine(Dossier, Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".eml")
                File.WriteAllText(fichier, "X-Envelope-From: " & expediteur & vbCrLf & "X-Envelope-To: " & String.Join(", ", destinataires) & vbCrLf & message.ToString())
                Console.WriteLine(Now.ToString("HH:mm:ss") & " mail reçu de " & expediteur & " : " & fichier)
                redacteur.WriteLine("250 OK")
            ElseIf commande = "QUIT" Then
                redacteur.WriteLine("221 Bye")
                Return
            ElseIf commande = "RSET" Or commande = "NOOP" Then
                redacteur.WriteLine("250 OK")
            Else
                redacteur.WriteLine("502 Commande non reconnue")
            End If
        End While
    End Sub
End Class
