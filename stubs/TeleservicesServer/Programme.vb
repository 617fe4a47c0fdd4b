' Stand-in for the teleservice and SMTP servers: starts both on 127.0.0.1 and runs until stdin closes or
' Ctrl+C. Arguments: data file (seeded by the run), HTTP port, SMTP port, folder of the received mails.
Public Module Programme
    Public Sub Main(args As String())
        Dim fichier As String = If(args.Length > 0, args(0), "teleservices.xml")
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 8095)
        Dim portSmtp As Integer = If(args.Length > 2, CInt(args(2)), 2525)
        Dim dossierMails As String = If(args.Length > 3, args(3), "mails")
        Dim serveur As New ServeurTeleservices(port, fichier)
        Dim smtp As New ServeurSmtp(portSmtp, dossierMails)
        serveur.Demarrer()
        smtp.Demarrer()
        Console.WriteLine("Téléservices sur " & serveur.Adresse & ", SMTP sur 127.0.0.1:" & portSmtp)
        While Console.In.ReadLine() IsNot Nothing
        End While
        serveur.Arreter()
        smtp.Arreter()
    End Sub
End Module
