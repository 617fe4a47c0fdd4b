Imports System.Drawing
Imports System.Windows.Forms
Imports DMPLibrary.Tools.CDAReader

''' <summary>
''' La biologie d'un patient telle que le traitement des résultats la mène : un compte rendu CDA
''' classé par saveVariablesBio (bio_data, lignes BioLigneExamen, valeurs suivies), relu par
''' l'écran de saisie frmbio (que le programme tient caché) avec ses couleurs par rapport aux
''' normes ; la saisie et ses contrôles ; une variable définie par frmdefvar1.
''' </summary>
Public Class BiologieTests
    Implements IDisposable

    Private ReadOnly installation As New Programme

    Private Shared ReadOnly Property frmbio As frmbio
        Get
            Return Talmera.My.MyProject.Forms.frmbio
        End Get
    End Property

    Private ReadOnly culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New()
        ' Le programme tourne en français : dates jj/mm/aaaa, virgule décimale.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        ' Séparateurs décimaux que le module globals tire de la culture au premier usage (peut-être
        ' déjà fait par un autre test, dans une autre culture).
        sep_deci = ","
        autre_sep_deci = "."
        ' Variables de la copie : normes basses en bleu (4), hautes en rouge (1).
        installation.Executer("basecom", "INSERT INTO bio_base (num, nom, libelle_ordo, unite, num_forme, code, suivie, ""unique"", annule, param1) VALUES " &
            "(2, 'Glycémie', '0Glycémie', 'g/l', 2, '2345-7', -1, 0, 0, '¤40.70¤11.10¤'), (3, 'Potassium', '0Potassium', 'mmol/l', 2, '2823-3', -1, 0, 0, '¤43.5¤15¤'), " &
            "(4, 'Sodium', '0Sodium', 'mmol/l', 2, '2951-2', -1, 0, 0, '¤4135¤1145¤')")
        installation.Executer("basepat", "INSERT INTO patient_data (num, nom, prenom, date_nais, annule) VALUES (2, 'MARTIN', 'Marie', '1976-04-14 00:00:00', 0)")
        ' Le programme hôte : la fenêtre principale sans son démarrage (choix du médecin), que le test remplace.
        Dim mdi As MDIPrincipal = Talmera.My.MyProject.Forms.MDIPrincipal
        RemoveHandler mdi.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), mdi, "MDIPrincipal_Load"), EventHandler)
        chemin = installation.Dossier
        cheminHPRIM = installation.Dossier
        nomBaseHPRIM = "hprim.mdb"
        nomTableHPRIM = "hprim"
        Demarrage()
        init_work(cheminHPRIM)
        ouverture_bases()
        num_medecin = 100
        selenr(num_medecin, medecin)
        num_patient = 2
        table_pat = base_pat.OpenRecordset("patient_data", DAO.RecordsetTypeEnum.dbOpenTable)
        selenr(num_patient, table_pat)
        clear_tampon()
        frmbio.frmbio_Load(Nothing, New EventArgs())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frmbio.Hide()
        installation.Dispose()
        Threading.Thread.CurrentThread.CurrentCulture = culture
    End Sub

    Private Shared Function Variable(ByVal code As String, ByVal libelle As String, ByVal valeur As String, ByVal unite As String) As uneVariable
        Dim v As New uneVariable With {.codeVariable = code, .libelleVariable = libelle}
        v.uniteVariable.Add(New uneUniteVariable With {.valeurVariable = valeur, .uniteVariable = unite, .lowRef = "", .highRef = ""})
        Return v
    End Function

    Private Function Lire(ByVal base As DAO.Database, ByVal sql As String) As DAO.Recordset
        Return base.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot)
    End Function

    ''' <summary>Montre l'examen num sur frmbio, comme le fait l'abandon de frmVarInconnue.</summary>
    Private Sub Montrer(ByVal num As Integer)
        frmbio.n_data = num
        frmbio.annule_Click(Nothing, New EventArgs())
    End Sub

    Private Shared Function Couleur(ByVal code As Integer) As Color
        Return ColorTranslator.FromOle(Teleservices.CommunBiologie.color8(code))
    End Function

    ''' <summary>Une minuterie, déjà partie, qui ferme les messages que montrent les écrans.</summary>
    Private Shared Function FermerLesMessages() As Timer
        Dim minuterie As New Timer With {.Interval = 200}
        AddHandler minuterie.Tick, Sub()
                                       For Each boite As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                           boite.Close()
                                       Next
                                   End Sub
        minuterie.Start()
        Return minuterie
    End Function

    <Fact>
    Public Sub UnCompteRenduClasseSeRelitAvecSesCouleurs()
        Dim cda As New CDAFile With {.idCDARoot = "1.2.250.1", .idCDAExtension = "CR-1", .datePrelevement = "20240315"}
        cda.variables.Add(Variable("2345-7", "Glycémie", "1.32", "g/l"))
        cda.variables.Add(Variable("2823-3", "Potassium", "4.1", "mmol/l"))
        cda.variables.Add(Variable("2951-2", "Sodium", "128", "mmol/l"))
        cda.variables.Add(Variable("630-4", "Germes", "absence", ""))
        cda.variables.Add(Variable("2276-4", "Ferritine", "", "µg/l"))

        Dim id As String = saveVariablesBio(cda, "LABO CENTRAL")
        Assert.Equal("40.2", id)

        Dim examen As DAO.Recordset = Lire(base_pat, "SELECT * FROM bio_data WHERE num = 2")
        Assert.Equal(2, CInt(examen.Fields("num_patient").Value))
        Assert.Equal("15/03/2024", examen.Fields("date_preleve").Value)
        Assert.Equal("Glycémie : 1.32  -  Potassium : 4.1  -  Sodium : 128  -  Germes : absence", examen.Fields("nom").Value)
        Assert.Equal("", examen.Fields("composition").Value)
        Dim lignes As DAO.Recordset = Lire(base_pat, "SELECT num_var, valeur FROM BioLigneExamen WHERE id_exam = 2 ORDER BY num")
        Dim lues As New List(Of String)
        Do Until lignes.EOF
            lues.Add(lignes.Fields("num_var").Value & "=" & lignes.Fields("valeur").Value)
            lignes.MoveNext()
        Loop
        Assert.Equal({"2=1.32", "3=4.1", "4=128", "5=absence", "6="}, lues)
        ' La valeur non numérique et le champ vide font leurs propres variables, de forme texte (5).
        Assert.Equal(5, CInt(Lire(base_com, "SELECT num_forme FROM bio_base WHERE num = 5").Fields(0).Value))
        Assert.Equal(5, CInt(Lire(db_var, "SELECT count(*) FROM var_data WHERE num_patient = 2").Fields(0).Value))

        Montrer(2)
        ' Sans la table LOINC (livrée vide), une variable créée porte son code pour nom.
        Assert.Equal({"Glycémie", "Potassium", "Sodium", "630-4", "2276-4", ""}, Enumerable.Range(0, 6).Select(Function(i) frmbio.libelle(i).Text))
        Assert.Equal({"1,32", "4,1", "128", "absence", "", ""}, Enumerable.Range(0, 6).Select(Function(i) frmbio.saisie(i).Text))
        Assert.Equal({Couleur(1), Couleur(0), Couleur(4), Couleur(0), Couleur(0)}, Enumerable.Range(0, 5).Select(Function(i) frmbio.saisie(i).ForeColor))
    End Sub

    ''' <summary>Choisit la variable nom dans la liste de l'écran et la pose dans le champ i.</summary>
    Private Sub Poser(ByVal nom As String, ByVal i As Integer)
        frmbio.cvariable.Text = nom
        frmbio.cvariable.SelectionStart = nom.Length
        frmbio.cvariable_KeyUp(frmbio.cvariable, New KeyEventArgs(Keys.End))
        frmbio.libelle_Click(frmbio.libelle(i), New EventArgs())
    End Sub

    ''' <summary>Vrai quand le champ i refuse la touche c.</summary>
    Private Function Refuse(ByVal i As Integer, ByVal c As Char) As Boolean
        Dim touche As New KeyPressEventArgs(c)
        frmbio.saisie_KeyPress(frmbio.saisie(i), touche)
        Return touche.Handled
    End Function

    <Fact>
    Public Sub UnExamenSaisiEstEnregistreEtRelu()
        Montrer(1)
        ' Sans date de prélèvement, rien ne s'enregistre ni ne se tape.
        Assert.False(frmbio.enregistre.Enabled)
        frmbio.date_preleve.Text = "15/03/2024"
        frmbio.maj_bouton()
        Assert.True(frmbio.enregistre.Enabled)
        Poser("GLY", 0)
        Poser("POT", 1)
        Poser("SOD", 2)
        Assert.Equal({"Glycémie", "Potassium", "Sodium"}, Enumerable.Range(0, 3).Select(Function(i) frmbio.libelle(i).Text))
        Assert.Equal("g/l", frmbio.unite(0).Text)

        ' Le masque numérique : chiffres et séparateur, pas de lettre.
        Assert.True(Refuse(0, "a"c))
        Assert.False(Refuse(0, "7"c))
        Assert.False(Refuse(0, ","c))
        ' Les normes : au-dessus en rouge, entre les deux en noir, au-dessous en bleu.
        frmbio.saisie(0).Text = "1,5"
        Assert.Equal(Couleur(1), frmbio.saisie(0).ForeColor)
        frmbio.saisie(0).Text = "0,9"
        Assert.Equal(Couleur(0), frmbio.saisie(0).ForeColor)
        frmbio.saisie(2).Text = "130"
        Assert.Equal(Couleur(4), frmbio.saisie(2).ForeColor)
        ' ".5" se lit "0,5".
        frmbio.saisie(1).Text = ",5"
        Assert.Equal("0,5", frmbio.saisie(1).Text)
        frmbio.saisie(1).Text = ""

        frmbio.enregistre_Click(Nothing, New EventArgs())
        Dim examen As DAO.Recordset = Lire(base_pat, "SELECT * FROM bio_data WHERE num_patient = 2")
        Assert.Equal("15/03/2024", examen.Fields("date_preleve").Value)
        Assert.Equal("Glycémie : 0,9 g/l  -  Sodium : 130 mmol/l", examen.Fields("nom").Value)
        Assert.NotEqual("", examen.Fields("composition").Value)

        Montrer(1)
        Assert.Equal("", frmbio.saisie(0).Text)
        Montrer(CInt(examen.Fields("num").Value))
        Assert.Equal({"0,9", "", "130"}, Enumerable.Range(0, 3).Select(Function(i) frmbio.saisie(i).Text))
        Assert.Equal({"Glycémie", "Potassium", "Sodium"}, Enumerable.Range(0, 3).Select(Function(i) frmbio.libelle(i).Text))
        Assert.Equal({Couleur(0), Couleur(4)}, {frmbio.saisie(0).ForeColor, frmbio.saisie(2).ForeColor})

        ' Un second examen, corrigé après son enregistrement : la liste garde une ligne par examen.
        Montrer(1)
        frmbio.date_preleve.Text = "16/03/2024"
        frmbio.maj_bouton()
        Poser("GLY", 0)
        frmbio.saisie(0).Text = "1,1"
        frmbio.enregistre_Click(Nothing, New EventArgs())
        Montrer(CInt(Lire(base_pat, "SELECT max(num) FROM bio_data").Fields(0).Value))
        frmbio.saisie(0).Text = "1,2"
        frmbio.maj_bouton()
        frmbio.enregistre_Click(Nothing, New EventArgs())
        Assert.Equal(2, frmbio.cnom.Items.Count)
        Assert.Equal("16/03/24  Glycémie : 1,2 g/l", frmbio.cnom.Items(1).ToString())
    End Sub

    <Fact>
    Public Sub UneVariableDefinieSertALaSaisie()
        ' Comme Alt+Inser sur la liste des variables de l'écran de saisie : la classe biologie, une nouvelle.
        tampon(0) = "bio"
        tampon(1) = CStr(calcul_num_var_ext(4, 1))
        Using f As New frmdefvar1
            f.Show()
            f.nom.Text = "Hémoglobine"
            f._stype_2.Checked = True
            f.stype_Click(f._stype_2, New EventArgs())
            f.libelle.Text = "Hémoglobine"
            f.unite.Text = "g/dl"
            f.min.Text = "12"
            f.max.Text = "16"
            ' F5 sur la norme basse (bleu), F2 sur la haute (rouge).
            f.min.Tag = "4"
            f.max.Tag = "1"
            Assert.True(f.enregistre.Enabled)
            f.enregistre_Click(Nothing, New EventArgs())
        End Using
        Dim v As DAO.Recordset = Lire(base_com, "SELECT * FROM bio_base WHERE nom = 'Hémoglobine'")
        Assert.Equal({"0Hémoglobine", "g/dl", "2", "¤412¤116¤"}, {v.Fields("libelle_ordo").Value, v.Fields("unite").Value, CStr(v.Fields("num_forme").Value), v.Fields("param1").Value})

        Montrer(1)
        frmbio.date_preleve.Text = "16/03/2024"
        frmbio.maj_bouton()
        Poser("HEM", 0)
        Assert.Equal("g/dl", frmbio.unite(0).Text)
        frmbio.saisie(0).Text = "10,5"
        Assert.Equal(Couleur(4), frmbio.saisie(0).ForeColor)
        frmbio.saisie(0).Text = "17"
        Assert.Equal(Couleur(1), frmbio.saisie(0).ForeColor)
    End Sub

    <Fact>
    Public Sub UneValeurUniqueRemplaceCelleDuMemeJour()
        ' Une valeur suivie à valeur unique (drapeau unique de bio_base, -1), enregistrée puis corrigée le même jour.
        enr_variable(402, 1302, -1, CDate("16/03/2024"), "1,1")
        enr_variable(402, 1302, -1, CDate("16/03/2024"), "1,2")
        Assert.Equal("1|1,2", String.Join(";", installation.Lire("basevar", "SELECT count(*), valeur FROM var_data WHERE num_var = 402")))
    End Sub

    <Fact>
    Public Sub UneVariableCalculeeMontreLeNomDeSaVariable()
        ' Clairance = [Glycémie, variable 402] * 2, faite du modèle (ligne 1) ; sa définition s'ouvre comme Alt+Inser sur elle.
        base_com.Execute("INSERT INTO bio_base SELECT 5, 'Clairance', '0Clairance', 'ml/min', 2, 'CLA', couleur, clasthe00, clasthe01, saisie, True, True, False, " &
            "non_prescriptible, liste_detaillee, titre_cache, rmo, False, coeff, '¤40¤1200¤', '¤3¤[402¤*¤2¤', descriptif, lettre_clef, base_remboursement, prix, date_emis, fichier FROM bio_base WHERE num = 1")
        tampon(0) = "bio"
        tampon(1) = CStr(calcul_num_var_ext(4, 5))
        ' Le message d'arrêt que l'écran montre avant une telle référence se ferme.
        Using minuterie As Timer = FermerLesMessages(), f As New frmdefvar1
            f.Show()
            Assert.Equal({"[Glycémie]", "*", "2"}, {f._choix_0.Text, f._choix_1.Text, f._choix_2.Text})
        End Using
    End Sub

    <Fact>
    Public Sub UnGroupePoseEnFinDeDernierePageGardeSesPremiersMembres()
        ' Ionogramme, un groupe (forme 1) de trois variables, posé à l'avant-dernier champ de la dernière page.
        base_com.Execute("INSERT INTO bio_base (num, nom, libelle_ordo, unite, num_forme, code, suivie, [unique], annule, param1) VALUES (7, 'Ionogramme', '0Ionogramme', '', 1, 'ION', 0, 0, 0, '¤3¤3¤4¤2¤')")
        Montrer(1)
        frmbio.date_preleve.Text = "15/03/2024"
        frmbio.maj_bouton()
        frmbio.bouton_page_suivante_Click(Nothing, New EventArgs())
        frmbio.bouton_page_suivante_Click(Nothing, New EventArgs())
        Poser("ION", 31)
        ' Le premier membre prend le dernier champ ; les autres, au-delà, sont laissés.
        Assert.Equal({"Ionogramme", "Potassium"}, {frmbio.libelle(31).Text, frmbio.libelle(32).Text})
    End Sub

    <Fact>
    Public Sub UnCompteRenduSansTableDeLignesGardeLeDrapeauDeSaHuitiemeVariable()
        ' Une base d'avant la table des lignes : la composition garde un drapeau par variable, mis pour
        ' celle qui a plusieurs unités, ici la huitième (bit 8, le bit 0 n'étant jamais mis).
        db_pat.Execute("DROP TABLE BioLigneExamen")
        Dim cda As New CDAFile With {.idCDARoot = "1.2.250.1", .idCDAExtension = "CR-8", .datePrelevement = "20240315"}
        For k As Integer = 1 To 8
            cda.variables.Add(Variable(1000 + k & "-" & k, "Analyse " & k, CStr(k), "g/l"))
        Next
        cda.variables(7).uniteVariable.Add(New uneUniteVariable With {.valeurVariable = "8000", .uniteVariable = "mg/l", .lowRef = "", .highRef = ""})
        saveVariablesBio(cda, "LABO CENTRAL")
        Dim composition As String = Lire(base_pat, "SELECT composition FROM bio_data WHERE num = 2").Fields(0).Value
        Assert.Equal({0, 1}, Convert.FromBase64String(composition.Substring(composition.LastIndexOf("¤") + 1)).Select(Function(b) CInt(b)))
    End Sub

    <Fact>
    Public Sub UnExamenAuxTroisPagesPleinesSEnregistre()
        Montrer(1)
        frmbio.date_preleve.Text = "15/03/2024"
        frmbio.maj_bouton()
        For page As Integer = 0 To 2
            For i As Integer = 0 To 32
                Poser("GLY", i)
            Next
            frmbio.bouton_page_suivante_Click(Nothing, New EventArgs())
        Next
        ' Le message d'erreur qu'un échec de l'enregistrement montrerait se ferme.
        Using minuterie As Timer = FermerLesMessages()
            frmbio.enregistre_Click(Nothing, New EventArgs())
        End Using
        Assert.StartsWith("¤99¤00", CStr(Lire(base_pat, "SELECT composition FROM bio_data WHERE num_patient = 2").Fields(0).Value))
    End Sub

    <Fact>
    Public Sub UneListeQuiTientToutesSesVariablesLesGardeToutes()
        ' Bilan, variable liste (forme 1) qui a retenu toutes les variables de sa liste, elle comprise.
        base_com.Execute("INSERT INTO bio_base SELECT 5, 'Bilan', '0Bilan', '', 1, 'BIL', couleur, clasthe00, clasthe01, saisie, suivie, ""unique"", calcul, " &
            "non_prescriptible, liste_detaillee, titre_cache, rmo, False, coeff, '¤4¤2¤3¤4¤5¤', param2, descriptif, lettre_clef, base_remboursement, prix, date_emis, fichier FROM bio_base WHERE num = 1")
        tampon(0) = "bio"
        tampon(1) = CStr(calcul_num_var_ext(4, 1))
        Using f As New frmdefvar1
            f.Show()
            ' Le type liste d'une nouvelle variable remplit la liste, puis Bilan est choisi.
            f._stype_1.Checked = True
            f.stype_Click(f._stype_1, New EventArgs())
            f.cnom.SelectedIndex = f.cnom.FindString("Bilan")
            Assert.Equal({"2 Glycémie", "3 Potassium", "4 Sodium", "5 Bilan"}, Enumerable.Range(0, f.liste.Items.Count).Select(Function(i) Microsoft.VisualBasic.Compatibility.VB6.GetItemData(f.liste, i) & " " & f.liste.Items(i).ToString()))
            Assert.Equal(4, f.liste.SelectedIndices.Count)
        End Using
    End Sub

    <Fact>
    Public Sub UneVariableMasqueeNePrendPasLeNomDUneAutreEnSeDemasquant()
        ' Une seconde Glycémie, masquée : la démasquer est refusé, la première portant ce nom.
        base_com.Execute("INSERT INTO bio_base SELECT 6, 'Glycémie', '0Glycémie', 'g/l', 2, 'GLY2', couleur, clasthe00, clasthe01, saisie, suivie, ""unique"", calcul, " &
            "non_prescriptible, liste_detaillee, titre_cache, rmo, True, coeff, '¤40.70¤11.10¤', param2, descriptif, lettre_clef, base_remboursement, prix, date_emis, fichier FROM bio_base WHERE num = 1")
        tampon(0) = "bio"
        tampon(1) = CStr(calcul_num_var_ext(4, 1))
        Using f As New frmdefvar1, minuterie As Timer = FermerLesMessages()
            f.Show()
            f.b_masque.PerformClick()
            f.cnom.SelectedIndex = f.cnom.FindString(" == masque ==> Glycémie")
            f.masque.PerformClick()
        End Using
        Assert.True(CBool(Lire(base_com, "SELECT annule FROM bio_base WHERE num = 6").Fields(0).Value))
    End Sub

End Class
