Imports AxMSCommLib

''' <summary>
''' Les règles Kermit du récepteur (modules kermit et kermit_R), sur des paquets relevés tels que C-Kermit
''' les envoie : contrôle des paquets, caractères de contrôle cités, numéros de séquence, NAK. Les réponses
''' passent par le contrôle MSComm sur une pty de socat dont le test lit l'autre bout.
''' </summary>
Public Class KermitTests

    <Fact>
    Public Sub LeControleDUnPaquetSurUnOuDeuxCaracteres()
        Assert.Equal("H", calculCheckSum(1, "9 S~/ @-#Y3~^>J)0___N""U1A"))
        Assert.Equal("S", calculCheckSum(1, "U%D#JGlycémie à jeun normale.#M#J****LAB****#M#JRES|G"))
        ' Deux caractères : bits 6 à 11 puis 0 à 5 de la somme (790 pour ce paquet).
        Assert.Equal(",6", calculCheckSum(2, "+!FRESUTEXT"))
    End Sub

    ' Le Send-Init de C-Kermit (séquence 0), contrôle compris.
    Private Const SendInit As String = "9 S~/ @-#Y3~^>J)0___N""U1AH"

    <Fact>
    Public Sub UnPaquetAbimeEstRedemandePuisAccepteEtUnPaquetRepeteNEstPrisQuUneFois()
        SurLaLigne(Sub(ligne, labo, dossier)
            ' La réponse au Send-Init (Y, séquence 0) fixe le contrôle sur un caractère et refuse les
            ' répétitions. Le paquet S lui-même passe par l'écran de réception (de bout en bout : ModemTests).
            init_variables_R()
            envoi_ack(ligne)
            Dim r As String = Lire(labo)
            Assert.Equal("Y", Mid(r, 4, 1))
            Assert.Equal(" ", Mid(r, 3, 1))
            Assert.Equal("1", Mid(r, 12, 1))
            Assert.Equal(" ", Mid(r, 13, 1))
            csCalc = True
            paquet_init_R = False

            ' Le paquet F au contrôle faux est refusé (N), puis le même, renvoyé, est accepté.
            Assert.Equal("N", Mid(Recevoir(ligne, labo, "+!FRESUTEXT7"), 4, 1))
            Dim essais As Integer = 0
            Do
                r = Recevoir(ligne, labo, "+!FRESUTEXT6")
                essais += 1
            Loop Until Mid(r, 4, 1) = "Y" Or essais = 3
            Assert.Equal("Y!", Mid(r, 4, 1) & Mid(r, 3, 1))
            Assert.Matches("^RESUTEXT\d{12}$", nom_fichier_R)

            ' Les données D, caractères de contrôle cités (#M#J) et caractères 8 bits, sont rendues.
            Const d As String = "U""DPAT002#M#JDURAND#M#JMarie#M#J3 place du Marché#M#J9"
            Const attendu As String = "PAT002" & vbCrLf & "DURAND" & vbCrLf & "Marie" & vbCrLf & "3 place du Marché" & vbCrLf
            r = Recevoir(ligne, labo, d)
            Assert.Equal("Y""", Mid(r, 4, 1) & Mid(r, 3, 1))
            Assert.Equal(attendu, chaine_recue_R)
            ' Le même paquet répété (l'accord s'est perdu) est accordé de nouveau, sans être ajouté deux fois.
            r = Recevoir(ligne, labo, d)
            Assert.Equal("Y""", Mid(r, 4, 1) & Mid(r, 3, 1))
            Assert.Equal(attendu, chaine_recue_R)
            ' Un paquet qui saute un numéro (5 après 2) est refusé.
            Assert.Equal("N", Mid(Recevoir(ligne, labo, "U%D#JGlycémie à jeun normale.#M#J****LAB****#M#JRES|GS"), 4, 1))
            Assert.Equal(attendu, chaine_recue_R)
        End Sub)
    End Sub

    <Fact>
    Public Sub UnAppelCoupeAuMilieuDUnFichierNeLaisseRienDansLeFichierDeLAppelSuivant()
        SurLaLigne(Sub(ligne, labo, dossier)
            nom_rep_R = dossier
            insert_base_hprim = False
            ' Le premier appel est coupé après un paquet de données.
            init_variables_R()
            Recevoir(ligne, labo, SendInit)
            Recevoir(ligne, labo, "+!FRESUTEXT6")
            Assert.Equal("Y", Mid(Recevoir(ligne, labo, Paquet(2, "D", "PAT001#M#JDUP")), 4, 1))
            ' L'appel suivant repart de l'ouverture de la connexion et envoie son fichier en entier.
            init_variables_R()
            Assert.Equal("Y", Mid(Recevoir(ligne, labo, SendInit), 4, 1))
            Recevoir(ligne, labo, "+!FRESUTEXT6")
            Recevoir(ligne, labo, Paquet(2, "D", "PAT002#M#JDURAND#M#J"))
            Assert.Equal("Y", Mid(Recevoir(ligne, labo, Paquet(3, "Z", "")), 4, 1))
            Assert.Equal("PAT002" & vbCrLf & "DURAND" & vbCrLf, File.ReadAllText(Path.Combine(dossier, nom_fichier_R)))
        End Sub)
    End Sub

    <Fact>
    Public Sub UnEnvoiDeDeuxMessagesEntreDansLaTableAvecUnEtatNonTraiteParMessage()
        Using p As New Programme()
            init_work(p.Dossier)
            baseHPRIM = Teleservices.BaseUtil.zzzWork.OpenDatabase(Path.Combine(p.Dossier, "hprim.mdb"))
            ' Les noms de la table que le choix du médecin pose (frmNomMed).
            nomTableHPRIM = "hprim" : nomContenu = "contenu" : nomDate = "dateEnvoi" : nomExtension = "extension"
            nomChampMessTraites = "messTraites2" : nomChampProp = "prop2" : nomChampConsulte = "consulte2" : nomChampPatConnu = "pat_connu2"
            insert_base_hprim = True
            SurLaLigne(Sub(ligne, labo, dossier)
                nom_rep_R = dossier
                init_variables_R()
                Recevoir(ligne, labo, SendInit)
                Recevoir(ligne, labo, "+!FRESUTEXT6")
                Recevoir(ligne, labo, Paquet(2, "D", "PAT001#M#J****FIN****#M#JPAT002#M#J****FIN****#M#J****FINFICHIER****#M#J"))
                Recevoir(ligne, labo, Paquet(3, "Z", ""))
                ' Listé de la table seule : le fichier reçu est gardé en .old.
                Assert.Equal({nom_fichier_R & ".old"}, Directory.GetFiles(dossier, "RESUTEXT*").Select(Function(f) Path.GetFileName(f)).ToArray())
            End Sub)
            insert_base_hprim = False
            baseHPRIM.Close()
            Assert.Equal({"NN|hpm"}, p.Lire("hprim", "SELECT messTraites2, extension FROM hprim").ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' L'écran des options de la réception (frmOptions) montre le choix d'insertion dans la table sans le changer,
    ''' à chaque activation : c'est ce choix que son bouton Enregistrer écrit dans Talmera.ini.
    ''' </summary>
    <Fact>
    Public Sub LEcranDesOptionsGardeLeChoixDInsertionDansLaTable()
        Dim mdi As MDIPrincipal = Talmera.My.MyProject.Forms.MDIPrincipal
        RemoveHandler mdi.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), mdi, "MDIPrincipal_Load"), EventHandler)
        insert_base_hprim = False
        Using options As New frmOptions
            options.nom_chemin_base.Text = "hprim.mdb"
            Dim activer As EventHandler = DirectCast([Delegate].CreateDelegate(GetType(EventHandler), options, "frmOptions_Activated"), EventHandler)
            For i As Integer = 1 To 2
                activer(options, EventArgs.Empty)
                Assert.False(insert_base_hprim)
                Assert.False(options.checkHPRIM.Checked)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' L'écran de réception, réactivé (retour d'une autre fenêtre) pendant l'attente d'un appel, garde son bouton
    ''' Connexion éteint : la ligne est déjà ouverte.
    ''' </summary>
    <Fact>
    Public Sub LEcranReactivePendantLAttenteDUnAppelGardeSonBoutonConnexionEteint()
        SurLaLigne(Sub(ligne, labo, dossier)
            ' L'écran ouvre lui-même la ligne (port 8). Le modem du laboratoire, sur son propre fil comme un vrai
            ' modem, lit la ligne et répond OK à ce qu'il en reçoit, jusqu'à ce qu'elle se ferme.
            ligne.PortOpen = False
            labo.PortOpen = False
            Dim modem As New Threading.Thread(Sub()
                                                  Try
                                                      Using flux As New FileStream(dossier & "/labo", FileMode.Open, FileAccess.ReadWrite)
                                                          Dim octets(4095) As Byte
                                                          Do While flux.Read(octets, 0, octets.Length) > 0
                                                              flux.Write(Text.Encoding.ASCII.GetBytes("OK" & vbCr), 0, 3)
                                                              flux.Flush()
                                                          Loop
                                                      End Using
                                                  Catch ex As IOException
                                                  End Try
                                              End Sub) With {.IsBackground = True}
            modem.Start()
            numero_port = 8
            Dim dossierProgramme As String = chemin
            chemin = dossier
            Using ecran As New frmKermit_R2
                ecran.nomRep.Text = dossier
                ecran.boutonOpenCon_Click(ecran.boutonOpenCon, EventArgs.Empty)
                DirectCast([Delegate].CreateDelegate(GetType(EventHandler), ecran, "frmKermit_R2_Activated"), EventHandler)(ecran, EventArgs.Empty)
                Assert.False(ecran.boutonOpenCon.Enabled)
                ecran.com_R.PortOpen = False
            End Using
            chemin = dossierProgramme
        End Sub)
    End Sub

    <Fact>
    Public Sub LeDossierChoisiDevientLaDestinationSaufAbandon()
        Dim dossier As String = Path.Combine(Path.GetTempPath(), "kermit-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        Dim dossierProgramme As String = chemin
        chemin = dossier
        File.WriteAllText(dossier & "/Talmera.ini", "[Options]" & vbCrLf & "chemin_dest_HPRIM=" & dossier & vbCrLf)
        ' L'écran s'ouvre dans la fenêtre principale, ici sans son démarrage.
        Dim mdi As MDIPrincipal = Talmera.My.MyProject.Forms.MDIPrincipal
        RemoveHandler mdi.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), mdi, "MDIPrincipal_Load"), EventHandler)
        Try
            Using ecran As New frmKermit_R2
                ecran.Show()
                ecran.nomRep.Text = dossier
                ' Annuler la boîte laisse la destination ; OK prend le dossier choisi, et l'écran reste là.
                For Each bouton As String In {"Cancel", "OK"}
                    Using minuterie As New System.Windows.Forms.Timer With {.Interval = 300}
                        AddHandler minuterie.Tick, Sub()
                                                       For Each boite As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                                           For Each b As System.Windows.Forms.Button In boite.Controls.OfType(Of System.Windows.Forms.Button)()
                                                               If boite IsNot ecran And b.Text = bouton Then minuterie.Stop() : b.PerformClick() : Exit Sub
                                                           Next
                                                       Next
                                                   End Sub
                        minuterie.Start()
                        ecran.boutonRecherche.PerformClick()
                    End Using
                    Dim destination As String = GetIni("Options", "chemin_dest_HPRIM", dossier & "/Talmera.ini")
                    If bouton = "Cancel" Then Assert.Equal(dossier, destination) Else Assert.NotEqual(dossier, destination)
                    Assert.Equal(destination, ecran.nomRep.Text)
                    Assert.True(ecran.Visible)
                Next
                ecran.Hide()
            End Using
        Finally
            chemin = dossierProgramme
            Directory.Delete(dossier, True)
        End Try
    End Sub

    ''' <summary>
    ''' Une ligne de pty (port 8) reliée au laboratoire (port 9), ouvertes pour l'essai puis fermées, dans le
    ''' dossier de l'essai.
    ''' </summary>
    Private Shared Sub SurLaLigne(ByVal essai As Action(Of AxMSComm, AxMSComm, String))
        Dim dossier As String = Path.Combine(Path.GetTempPath(), "kermit-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        Dim socat As Process = Process.Start(New ProcessStartInfo("socat", "pty,link=" & dossier & "/ligne,rawer pty,link=" & dossier & "/labo,rawer") With {.UseShellExecute = False})
        Dim ligne As New AxMSComm With {.CommPort = 8}
        Dim labo As New AxMSComm With {.CommPort = 9}
        ' L'écran de réception, que le récepteur tient à jour, s'ouvre dans la fenêtre principale : elle est
        ' ici sans son démarrage (le choix du médecin).
        Dim mdi As MDIPrincipal = Talmera.My.MyProject.Forms.MDIPrincipal
        RemoveHandler mdi.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), mdi, "MDIPrincipal_Load"), EventHandler)
        Try
            Environment.SetEnvironmentVariable("MSCOMM_PORT_8", dossier & "/ligne")
            Environment.SetEnvironmentVariable("MSCOMM_PORT_9", dossier & "/labo")
            Dim fin As Date = Now.AddSeconds(10)
            Do Until File.Exists(dossier & "/labo") Or Now > fin
                Threading.Thread.Sleep(100)
            Loop
            ligne.PortOpen = True
            labo.PortOpen = True
            essai(ligne, labo, dossier)
        Finally
            Environment.SetEnvironmentVariable("MSCOMM_PORT_8", Nothing)
            Environment.SetEnvironmentVariable("MSCOMM_PORT_9", Nothing)
            ligne.Dispose()
            labo.Dispose()
            socat.Kill()
            Directory.Delete(dossier, True)
        End Try
    End Sub

    ''' <summary>Un paquet (de LEN au contrôle sur un caractère), ses données déjà citées.</summary>
    Private Shared Function Paquet(ByVal sequence As Integer, ByVal type As String, ByVal donnees As String) As String
        Dim p As String = Chr(32 + 3 + donnees.Length) & Chr(32 + sequence) & type & donnees
        Return p & calculCheckSum(1, p)
    End Function

    ''' <summary>
    ''' Le paquet (de LEN au contrôle) arrive au récepteur comme frmKermit_R2 le découpe ; rend la réponse
    ''' du récepteur.
    ''' </summary>
    Private Shared Function Recevoir(ByVal ligne As AxMSComm, ByVal labo As AxMSComm, ByVal paquet As String) As String
        paquet_recu_R = Chr(1) & paquet
        decomposition_paquet_recu_R(ligne)
        Return Lire(labo)
    End Function

    ''' <summary>La réponse suivante sur la ligne (marque, LEN, SEQ, TYPE… CR).</summary>
    Private Shared Function Lire(ByVal labo As AxMSComm) As String
        Dim r As String = ""
        Dim fin As Date = Now.AddSeconds(5)
        Do Until r.Contains(vbCr) Or Now > fin
            Threading.Thread.Sleep(20)
            r &= CStr(labo.Input)
        Loop
        Return r
    End Function

End Class
