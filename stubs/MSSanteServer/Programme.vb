' Stand-in for the MSSanté secure-mail web services, which can't be had: start with
'   mono MSSanteServer.exe <folder of the mailboxes> [port]
' and point [MsSante] url of Talmera.ini at http://127.0.0.1:<port>.
Public Module Programme

    Public Sub Main(ByVal args() As String)
        If args.Length < 1 Then
            Console.Error.WriteLine("Usage : MSSanteServer.exe <dossier des boîtes> [port]")
            Environment.Exit(2)
        End If
        Dim serveur As New ServeurMSSante(args(0), If(args.Length > 1, CInt(args(1)), 8089))
        serveur.Demarrer()
        Console.WriteLine("MSSanté : " & serveur.Adresse & " sur " & Path.GetFullPath(args(0)))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
