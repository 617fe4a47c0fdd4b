Imports System.Net.Sockets
Imports System.Windows.Forms

''' <summary>
''' La relève Apicrypt (CommunicationLibrary.ApiCrypt, comme frmChoixUtil.receptionApicrypt la lance) sur le serveur
''' POP3 dovecot de Debian, lancé sur 127.0.0.1 par Data/mail/pop3.sh avec les deux messages de Data/mail/apicrypt.
''' Le serveur ne parle que TLS (995) : son autorité de test est ajoutée, le temps du test, aux racines de l'utilisateur que
''' lit le TLS de Mono (btls), celles de Mono.Security ; X509Store ne les écrit pas.
''' </summary>
Public Class ApicryptTests
    Implements IDisposable

    Private ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), "apicrypt-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly boite As String = Path.Combine(dossier, "pop3", "mail", "medecin", "Maildir")
    Private ReadOnly serveur As Process
    Private ReadOnly autorite As Mono.Security.X509.X509Certificate

    Public Sub New()
        Dim mail As String = Path.Combine(Programme.Donnees(), "mail")
        Dim messages As String = String.Join(" ", Directory.GetFiles(Path.Combine(mail, "apicrypt"), "*.eml").OrderBy(Function(f) f).Select(Function(f) """" & f & """"))
        serveur = Process.Start(New ProcessStartInfo("bash", """" & Path.Combine(mail, "pop3.sh") & """ """ & Path.Combine(dossier, "pop3") & """ medecin secret " & messages) With {.UseShellExecute = False})
        Dim fin As Date = Now.AddSeconds(20)
        Do
            Threading.Thread.Sleep(200)
            Try
                Using c As New TcpClient("127.0.0.1", 995)
                    Exit Do
                End Using
            Catch ex As SocketException
                If Now > fin Or serveur.HasExited Then Throw
            End Try
        Loop
        autorite = New Mono.Security.X509.X509Certificate(File.ReadAllBytes(Path.Combine(dossier, "pop3", "ca.crt")))
        Mono.Security.X509.X509StoreManager.NewCurrentUser.TrustedRoot.Import(autorite)
        Directory.CreateDirectory(Path.Combine(dossier, "hprim"))
        Directory.CreateDirectory(Path.Combine(dossier, "cles"))
        chemin = dossier
        hprim.cheminDirHPRIM = Path.Combine(dossier, "hprim")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Mono.Security.X509.X509StoreManager.NewCurrentUser.TrustedRoot.Remove(autorite)
        Process.Start("kill", serveur.Id.ToString()).WaitForExit()
        serveur.WaitForExit(10000)
        Directory.Delete(dossier, True)
    End Sub

    ''' <summary>Le Talmera.ini du compte, puis la relève ; le texte d'erreur de la fenêtre de progression, "" sans erreur.</summary>
    Private Function Relever(ByVal motDePasse As String) As String
        File.WriteAllText(Path.Combine(dossier, "Talmera.ini"), String.Join(vbCrLf, "[APICRYPT]", "email=medecin@cabinet.test", "user_name=medecin",
                          "mot_de_passe=" & motDePasse, "serveur_pop=127.0.0.1", "serveur_smtp=127.0.0.1", "chemin_apicrypt=" & Path.Combine(dossier, "cles")))
        CommunicationLibrary.ModuleIni.cheminMainIni = Path.Combine(dossier, "Talmera.ini")
        Dim api As New CommunicationLibrary.ApiCrypt
        Assert.True(api.ctrl_parametres())
        ' Après une erreur, la fenêtre attend son bouton OK : on le presse.
        Dim erreur As String = ""
        Using minuterie As New Timer With {.Interval = 100}
            AddHandler minuterie.Tick, Sub()
                                           For Each f As Teleservices.progressionReception In Application.OpenForms.OfType(Of Teleservices.progressionReception)().ToList()
                                               If f.btAnnuler.Visible Then
                                                   erreur = f.LblProgress.Text
                                                   f.btAnnuler.PerformClick()
                                               End If
                                           Next
                                       End Sub
            minuterie.Start()
            api.reception_messages()
        End Using
        Return erreur
    End Function

    <Fact>
    Public Sub LesDeuxMessagesVontDansLeDossierHprimEtQuittentLaBoite()
        Assert.Equal("", Relever("secret"))
        Dim recus() As String = Directory.GetFiles(Path.Combine(dossier, "hprim"), "resutext*.hpr")
        Assert.Equal(2, recus.Length)
        Dim textes = recus.Select(Function(f) File.ReadAllText(f)).ToList()
        Assert.Single(textes, Function(t) t.StartsWith("DUR001" & vbCrLf & "MARTIN" & vbCrLf & "Marie"))
        ' Le message à pièce jointe est en plusieurs parties : apicrypt.vb en prend le message entier.
        Assert.Single(textes, Function(t) t.Contains("filename=""MARTIN_Marie.hpr""") And t.Contains("RES|Glycemie|GLY|N|5.2|mmol/l"))
        Assert.Empty(Directory.GetFiles(Path.Combine(boite, "new")).Concat(Directory.GetFiles(Path.Combine(boite, "cur"))))
        ' Le compte et le mot de passe sont passés sous TLS.
        Assert.Contains(", TLS, ", Assert.Single(File.ReadAllLines(Path.Combine(dossier, "pop3", "dovecot.log")), Function(l) l.Contains("Login: user=<medecin>")))
    End Sub

    <Fact>
    Public Sub UnMauvaisMotDePasseSAfficheEtLaisseLaBoiteEntiere()
        Assert.NotEqual("", Relever("faux"))
        Assert.Empty(Directory.GetFiles(Path.Combine(dossier, "hprim")))
        Assert.Equal(2, Directory.GetFiles(Path.Combine(boite, "new")).Length)
    End Sub

End Class
