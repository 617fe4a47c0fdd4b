' Settings window shown as an MDI child. It displays and edits the practice name, the HPRIM phone
' number and the unlock flags kept in row num = 1 of the code table, the partner laboratories
' table, the doctors list and other options read from the .ini file, plus APICrypt and MSSante
' mail settings. Load calls Activated, which reloads every panel. Each editable field follows a
' Modif/Enr/Annul pattern, where the cancel handler is reused after saving to relock the field and
' reread the stored value. Laboratories are mirrored in the 1-based array listeLabo, and doctors
' in medecins, whose pos keeps the ini slot number. MSSante addresses live in one comma-separated
' ini value, parsed by chargerMailsMedecins and rebuilt by enregistreMSSante.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Teleservices
Imports DMPLibrary

Friend Class frmParametres
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Number of laboratories loaded by afficheLaboHPRIM; it stays 0 when the table is empty, since
    ''' the placeholder row is not counted, and Modifier and Supprimer test it before acting.
    ''' </summary>
    Public nbTotalLabo As Integer
    ''' <summary>
    ''' 1-based position in listeLabo of the selected laboratory (ListView row index + 1), or 0 when
    ''' nothing is selected; it is reset by each reload and by any deselection.
    ''' </summary>
    Public laboSelect As Double

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Attaches the form to the main MDI window and makes sure that window is visible before
        ' this child appears.
        Me.MdiParent = MDIPrincipal
        MDIPrincipal.Show
    End Sub

    Public Sub afficheCabinet()
        Dim valeur_nomCab As String

        valeur_nomCab = Recup_Cabinet() ' lecture du fichier Talmera.ini
        ' Leaves the current text in place rather than blanking it when nothing is stored.
        If valeur_nomCab = "//" Or valeur_nomCab = "" Then Exit Sub ' le fichier n'existe pas ou il a été créé vierge
        nom_cab.Text = valeur_nomCab ' extrait du fichier Talmera.ini : ligne 'cabinet', la valeur suivant le char "="
    End Sub

    Public Sub afficheDossierBioServ()
        ' Reads the destination folder from the Options section each time the form is activated,
        ' so a change made through frmDirBioServ shows on the next activation.
        cheminDossierBioServ.Text = GetIni("Options", "chemin_dest_BioServ", chemin & "\Talmera.ini")
    End Sub

    Public Sub afficheDossierHPRIM()
        On Error GoTo bug
            cheminDossierHPRIM.Text = GetIni("Options", "chemin_dest_HPRIM", chemin & "\Talmera.ini")
            ' With Option Strict Off the stored string is converted to Boolean; Check_test_Click
            ' writes True/False, so that round trip works, while any other text raises and goes to
            ' Traite_Erreur.
            Check_test.Checked = GetIni("Options", "mode_test", chemin & "\Talmera.ini")
        Exit Sub
bug:
        Traite_Erreur("afficheDossierHPRIM")
    End Sub

    Public Sub afficheLaboHPRIM()

        Dim tableHPRIM As DAO.Recordset = Nothing
        Try
            ' Resets the mirror array to a single unused slot 0, so that laboratory k is stored at
            ' listeLabo(k) and row r of the ListView maps to listeLabo(r + 1).
            ReDim listeLabo(0)
            nbTotalLabo = 0
            laboSelect = 0

            Cursor.Current = Cursors.WaitCursor

            ' Columns are cleared and rebuilt on every call, because the method is re-run after
            ' each deletion and each activation.
            ListViewLabo.Columns.Clear()
            ListViewLabo.Items.Clear()

            RemplitListeLaboDetails()

            RequeteSQL = "SELECT * FROM [" & nomTableLaboHPRIM & "] ORDER BY nomLabo ASC;"
            tableHPRIM = baseHPRIM.OpenRecordset(RequeteSQL)
            ' With no laboratory, a single informational row is shown while nbTotalLabo stays 0,
            ' so that row is never treated as a real laboratory.
            If (tableHPRIM.RecordCount = 0) Then
                ListViewLabo.Items.Add("labo" & nbTotalLabo, "", "")
                ' A freshly added item holds only one subitem (its own text at index 0), so for
                ' nom_labo at index 1 Count is 1 and the Insert branch runs; the other branch only
                ' matters if that column sits at index 0.
                If ListViewLabo.Items.Item(0).SubItems.Count > ListViewLabo.Columns.Item("nom_labo").Index Then
                    ' la colonne existe déjà
                    ListViewLabo.Items.Item(0).SubItems.Item(ListViewLabo.Columns.Item("nom_labo").Index).Text = "Aucun laboratoire partenaire."
                Else
                    ' création de nouveaux sous-items
                    ListViewLabo.Items.Item(0).SubItems.Insert(ListViewLabo.Columns.Item("nom_labo").Index, New ListViewItem.ListViewSubItem(Nothing, "Aucun laboratoire partenaire."))
                End If
            Else
                tableHPRIM.MoveFirst()
                Do While Not (tableHPRIM.EOF)
                    ' on remplit le tableau avec les labos
                    nbTotalLabo = nbTotalLabo + 1
                    ' Grows the array one slot per record and keeps earlier entries; after three
                    ' records the array has indices 0 to 3, with 1 to 3 filled.
                    ReDim Preserve listeLabo(nbTotalLabo)
                    ' Only the table key is kept; Supprimer uses it to build its DELETE statement.
                    listeLabo(nbTotalLabo).numLabo = tableHPRIM.Fields("num").Value
                    ' on ajoute le laboratoire dans le listView
                    ListViewLabo.Items.Add("labo" & nbTotalLabo, CStr(nbTotalLabo), "")
                    If ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Count > ListViewLabo.Columns.Item("nom_labo").Index Then
                        ' la colonne existe déjà
                        ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Item(ListViewLabo.Columns.Item("nom_labo").Index).Text = tableHPRIM.Fields("nomLabo").Value
                    Else
                        ' création de nouveaux sous-items
                        ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Insert(ListViewLabo.Columns.Item("nom_labo").Index, New ListViewItem.ListViewSubItem(Nothing, tableHPRIM.Fields("nomLabo").Value))
                    End If
                    ' Both a Null password and an empty one end up as an empty mot_de_passe cell;
                    ' only a non-empty value is displayed.
                    If tableHPRIM.Fields("mDP").Value Is System.DBNull.Value = False Then
                        If tableHPRIM.Fields("mDP").Value <> "" Then
                            If ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Count > ListViewLabo.Columns.Item("mot_de_passe").Index Then
                                ' la colonne existe déjà
                                ' NOTE PERSO : on perd ici le champ mots_de_passe
                                ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Item(ListViewLabo.Columns.Item("mot_de_passe").Index).Text = tableHPRIM.Fields("mDP").Value
                            Else
                                ' création de nouveaux sous-items
                                ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Insert(ListViewLabo.Columns.Item("mot_de_passe").Index, New ListViewItem.ListViewSubItem(Nothing, tableHPRIM.Fields("mDP").Value))
                            End If
                        Else
                            If ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Count > ListViewLabo.Columns.Item("mot_de_passe").Index Then
                                ' la colonne existe déjà
                                ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Item(ListViewLabo.Columns.Item("mot_de_passe").Index).Text = ""
                            Else
                                ' création de nouveaux sous-items
                                ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Insert(ListViewLabo.Columns.Item("mot_de_passe").Index, New ListViewItem.ListViewSubItem(Nothing, ""))
                            End If
                        End If
                    Else
                        If ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Count > ListViewLabo.Columns.Item("mot_de_passe").Index Then
                            ' la colonne existe déjà
                            ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Item(ListViewLabo.Columns.Item("mot_de_passe").Index).Text = ""
                        Else
                            ' création de nouveaux sous-items
                            ListViewLabo.Items.Item(nbTotalLabo - 1).SubItems.Insert(ListViewLabo.Columns.Item("mot_de_passe").Index, New ListViewItem.ListViewSubItem(Nothing, ""))
                        End If
                    End If
                    tableHPRIM.MoveNext()
                Loop
                ' Closing and clearing here means the Finally block below only closes the
                ' recordset when an exception left it open.
                tableHPRIM.Close()
                tableHPRIM = Nothing
            End If
            SSPanelInfoLabo.Text = nbTotalLabo & " laboratoire(s)."

            Cursor.Current = Cursors.Default

            Exit Sub
        Catch ex As Exception
            ' Errors are reported to the user and the method returns; the Finally block still
            ' runs, as it does on the Exit Sub above.
            MsgBox("Erreur " & ex.Message & " : " & ex.StackTrace)
        Finally
            If tableHPRIM IsNot Nothing Then
                tableHPRIM.Close()
                tableHPRIM = Nothing
            End If
        End Try
    End Sub

    Private Sub afficheMedecins()

        Dim x As Short

        ListMed.Items.Clear()
        ReDim medecins(0)
        nb_medecins = 0

        ' Doctors occupy fixed keys medecin1 to medecin16 in the Cabinet section, and gaps are
        ' allowed: a deleted doctor leaves an empty value that is skipped.
        For x = 1 To 16

            Dim valeur_med As String

            valeur_med = GetIni("Cabinet", "medecin" & x, chemin & "\Talmera.ini") ' lecture du fichier Talmera.ini
            If valeur_med = "//" Or valeur_med = "" Then GoTo suivant ' la structure du fichier n'existe pas pour cette ligne ou ce médecin n'est pas dans la liste

            ' remplissage du tableau médecin
            nb_medecins = nb_medecins + 1

            ReDim Preserve medecins(nb_medecins)
            ' Each value is expected as NOM,PRENOM: for "NOM,PRENOM" InStr gives 4, so Left takes
            ' "NOM" and Mid from 5 gives "PRENOM". Without a comma, Left receives length -1 and
            ' raises.
            medecins(nb_medecins).nom_med = VB.Left(valeur_med, InStr(valeur_med, ",") - 1)
            medecins(nb_medecins).prenom_med = Mid(valeur_med, InStr(valeur_med, ",") + 1)
            ' Keeps the ini slot number, so with slots 1, 2 and 5 filled, list index 2 maps to
            ' medecins(3) and its pos of 5 targets key medecin5.
            medecins(nb_medecins).pos = x
            ListMed.Items.Add(medecins(nb_medecins).nom_med & " " & medecins(nb_medecins).prenom_med)
suivant:
        Next
    End Sub
    Private Sub RemplitListeLaboDetails()
        ' Column creation errors are ignored, so afficheLaboHPRIM goes on filling rows.
        On Error Resume Next

        ListViewLabo.View = System.Windows.Forms.View.Details
        ' Widths split the list into 1/15, 7/15 and 7/15 using integer division; with a 300-pixel
        ' list that gives 20, 140 and 140.
        ListViewLabo.Columns.Add("no", "N°", ListViewLabo.Width \ 15)
        ListViewLabo.Columns.Add("nom_labo", "Nom du laboratoire", 7 * ListViewLabo.Width \ 15)
        ListViewLabo.Columns.Add("mot_de_passe", "Mot de passe associé", 7 * ListViewLabo.Width \ 15)
    End Sub

    Private Sub boutonAjouter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonAjouter.Click
        ajoutLabo = True
        ' ajoutLabo tells frmLabo to add a laboratory instead of editing one. Clearing the default
        ' instance afterwards makes the next opening build a fresh form.
        frmLabo.ShowDialog()
        frmLabo = Nothing
    End Sub

    Private Sub boutonAjoutListeMed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonAjoutListeMed.Click
        ' In Teltarex mode the list is read-only here, and only the message is shown.
        If mode_teltarex Then MsgBox("Utilisez Teltarex pour modifier la liste.", MsgBoxStyle.Exclamation)
        If mode_teltarex <> True Then
            ' The frame caption doubles as the mode flag: boutonEnrNouvNom checks for "Ajout" to
            ' decide between adding and modifying.
            FrameAjoutModif.Visible = True
            FrameAjoutModif.Text = "Ajout"
        End If
    End Sub

    Private Sub boutonAnnulNomCab_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonAnnulNomCab.Click
        boutonEnrNomCab.Enabled = False
        boutonAnnulNomCab.Enabled = False
        boutonModifNomCab.Enabled = True
        nom_cab.Enabled = False

        ' Reloads the stored name, which discards any unsaved typing; boutonEnrNomCab also calls
        ' this handler after saving, to relock the field.
        afficheCabinet()
    End Sub

    Private Sub boutonAnnulNouvNom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonAnnulNouvNom.Click
        FrameAjoutModif.Visible = False
    End Sub

    Private Sub boutonAnnulNumTel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonAnnulNumTel.Click
        Dim table As DAO.Recordset

        boutonEnrNumTel.Enabled = False
        boutonAnnulNumTel.Enabled = False
        boutonModifNumTel.Enabled = True
        num_tel_HPRIM.Enabled = False

        ' Settings are held in the single row num = 1 of the code table.
        RequeteSQL = "SELECT noTel FROM [" & nomTableCode & "] WHERE num = 1;"
        table = baseHPRIM.OpenRecordset(RequeteSQL)
        ' "" is passed as the replacement for a Null phone number.
        num_tel_HPRIM.Text = RemplaceNull(table.Fields("noTel").Value, "")
        table.Close()
        table = Nothing
    End Sub

    Private Sub boutonEnrNomCab_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEnrNomCab.Click
        On Error GoTo bug

        If nom_cab.Text = "" Then
            MsgBox("Veuillez entrer le nom de votre cabinet.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim qdCabinet As DAO.QueryDef
        ' The name is passed as a query parameter rather than concatenated into the SQL, so quotes
        ' in it need no escaping.
        qdCabinet = baseHPRIM.CreateQueryDef("", "PARAMETERS pCabinet Text ( 255 ); UPDATE [" & nomTableCode & "] SET cabinet = pCabinet WHERE num = 1;")
        qdCabinet.Parameters("pCabinet").Value = nom_cab.Text
        qdCabinet.Execute()
        ' Updates the global copy so that other forms see the new name without rereading the
        ' table.
        nom_cabinet = nom_cab.Text
        ' Reuses the cancel handler to relock the field and redisplay the name.
        boutonAnnulNomCab_Click(boutonAnnulNomCab, New System.EventArgs())

        Exit Sub
bug:
        Traite_Erreur("boutonEnrNomCab_Click")
    End Sub

    Private Sub boutonEnrNouvNom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEnrNouvNom.Click
        If nouv_nom_med.Text = "" Or nouv_prenom_med.Text = "" Then
            MsgBox("Veuillez entrer votre nom complet.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim SectionINI As String
        Dim CléINI As String
        Dim ValeurINI As String
        Dim fichierINI As String

        If FrameAjoutModif.Text = "Ajout" Then
            SectionINI = "Cabinet"
            ' Appends in the slot after the highest-numbered filled one: with slots 1, 2 and 5
            ' filled, the key is medecin6. With an empty list, medecins(0).pos is still 0, giving
            ' medecin1.
            CléINI = "medecin" & (medecins(nb_medecins).pos + 1)
            ValeurINI = nouv_nom_med.Text & "," & nouv_prenom_med.Text
            fichierINI = chemin & "\Talmera.ini"
            AddToINI(SectionINI, CléINI, ValeurINI, fichierINI)
        Else
            If ListMed.SelectedIndex = -1 Then
                MsgBox("Sélectionnez un médecin.")
                Exit Sub
            End If
            ' The variables are assigned crosswise, but by position the call receives section
            ' Cabinet, key medecinN for the selected doctor's slot, value NOM,PRENOM and the ini
            ' path, just as in the add branch.
            fichierINI = "Cabinet"
            ValeurINI = "medecin" & medecins(ListMed.SelectedIndex + 1).pos
            CléINI = nouv_nom_med.Text & "," & nouv_prenom_med.Text
            SectionINI = chemin & "\Talmera.ini"
            AddToINI(fichierINI, ValeurINI, CléINI, SectionINI)
        End If
        boutonAnnulNouvNom_Click(boutonAnnulNouvNom, New System.EventArgs())
        ' Rereads all slots, so the list and medecins reflect the ini file again.
        afficheMedecins()
    End Sub

    Private Sub boutonEnrNumTel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEnrNumTel.Click
        If num_tel_HPRIM.Text = "" Then
            MsgBox("Veuillez entrer le numéro de téléphone.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        RequeteSQL = "PARAMETERS pNoTel Text ( 255 ); UPDATE [" & nomTableCode & "] SET NoTel = pNoTel WHERE num = 1;"
        Dim qdNoTel As DAO.QueryDef
        qdNoTel = baseHPRIM.CreateQueryDef("", RequeteSQL)
        qdNoTel.Parameters("pNoTel").Value = num_tel_HPRIM.Text
        qdNoTel.Execute()

        ' Relocks the field and rereads noTel from the table, so the box shows what was actually
        ' stored.
        boutonAnnulNumTel_Click(boutonAnnulNumTel, New System.EventArgs())
    End Sub

    Private Sub boutonModifDirBioServ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonModifDirBioServ.Click
        frmDirBioServ.ShowDialog()
        frmDirBioServ = Nothing
    End Sub

    Private Sub boutonModifDirHPRIM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonModifDirHPRIM.Click
        frmDirHPRIM.ShowDialog()
        frmDirHPRIM = Nothing
    End Sub

    Private Sub boutonModifier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonModifier.Click
        ajoutLabo = False
        ' With no laboratory loaded the button does nothing, including when only the placeholder
        ' row is shown.
        If nbTotalLabo > 0 Then
            If ListViewLabo.SelectedItems.Count = 0 Then
                MsgBox("Choisissez auparavant un laboratoire.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' Converts the row index into the 1-based listeLabo position; the second row (index 1)
            ' gives 2.
            laboSelect = ListViewLabo.SelectedItems.Item(0).Index + 1
            frmLabo.ShowDialog()
            frmLabo = Nothing
        End If
    End Sub

    Private Sub boutonModifListMed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonModifListMed.Click
        If mode_teltarex Then MsgBox("Utilisez Teltarex pour modifier la liste.", MsgBoxStyle.Exclamation)
        If mode_teltarex <> True Then
            If ListMed.SelectedIndex = -1 Then
                MsgBox("Sélectionnez un médecin.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            FrameAjoutModif.Visible = True
            FrameAjoutModif.Text = "Modification"
        End If
    End Sub

    Private Sub boutonModifNomCab_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonModifNomCab.Click
        boutonEnrNomCab.Enabled = True
        boutonAnnulNomCab.Enabled = True
        boutonModifNomCab.Enabled = False
        nom_cab.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        nom_cab.Enabled = True
    End Sub

    Private Sub boutonModifNumTel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonModifNumTel.Click
        boutonEnrNumTel.Enabled = True
        boutonAnnulNumTel.Enabled = True
        boutonModifNumTel.Enabled = False
        num_tel_HPRIM.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        num_tel_HPRIM.Enabled = True
    End Sub

    Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
        ' Leaving from tab 4 first saves the APICrypt fields, and leaving from tab 5 saves the
        ' MSSante list, so edits on those tabs are kept without their own save buttons being
        ' pressed.
        If SSTab1.SelectedIndex = 4 Then
            btn_enr_api_Click(btn_enr_api, New System.EventArgs())
        End If
        If SSTab1.SelectedIndex = 5 Then
            Button1_Click(Button1, New System.EventArgs())
        End If
        ' The "without prescription" preference is saved on every exit, whatever tab is shown.
        ObjOptions.SetSansPrescription((pref_prescription.Checked))
        ObjOptions.Sauvegarde()

        frmChoixUtil.Show()
        Me.Hide()
    End Sub

    Private Sub boutonSuppListeMed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonSuppListeMed.Click
        If mode_teltarex Then MsgBox("Utilisez Teltarex pour modifier la liste.", MsgBoxStyle.Exclamation)
        If mode_teltarex <> True Then
            If ListMed.SelectedIndex = -1 Then
                MsgBox("Sélectionnez un médecin.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If MsgBox("Voulez-vous vraiment que ce médecin ne soit plus concerné par le transfert?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            ' Writing an empty value frees the slot; afficheMedecins then skips it, and the other
            ' doctors keep their slot numbers.
            AddToINI("Cabinet", "medecin" & medecins(ListMed.SelectedIndex + 1).pos, "", chemin & "\Talmera.ini")
            afficheMedecins()
        End If
    End Sub

    Private Sub boutonSupprimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonSupprimer.Click
        If nbTotalLabo = 0 Then
            MsgBox("Aucun élément à supprimer.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' laboSelect is kept up to date by ListViewLabo_ItemSelectionChanged and indexes listeLabo
        ' directly.
        If laboSelect <> 0 Then
            If MsgBox("Cette action va définitivement supprimer ce laboratoire de la liste ; voulez-vous continuer?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            RequeteSQL = "DELETE FROM [" & nomTableLaboHPRIM & "] WHERE num = " & listeLabo(laboSelect).numLabo & ";"
            baseHPRIM.Execute(RequeteSQL)
            nbTotalLabo = nbTotalLabo - 1
            ' Reloading rebuilds listeLabo and recounts nbTotalLabo from the table, and it also
            ' resets laboSelect to 0, so a deletion needs a new selection before the next one.
            afficheLaboHPRIM()
        Else
            MsgBox("Choisissez auparavant un laboratoire.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub boutonValiderBioServ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonValiderBioServ.Click
        Dim table As DAO.Recordset

        If code_saisi_bioserv.Text = "" Then
            MsgBox("Veuillez saisir le code.", MsgBoxStyle.Exclamation)
            code_saisi_bioserv.Focus()
            Exit Sub
        End If
        ' Unlock codes are exactly 5 characters long, and the KeyPress filters restrict them to
        ' digits.
        If Len(code_saisi_bioserv.Text) <> 5 Then
            MsgBox("Le code doit contenir 5 caractères.", MsgBoxStyle.Exclamation)
            code_saisi_bioserv.Focus()
            Exit Sub
        End If

        RequeteSQL = "SELECT noTel FROM [" & nomTableCode & "] WHERE num = 1;"
        table = baseHPRIM.OpenRecordset(RequeteSQL)
        If table.Fields("noTel").Value Is System.DBNull.Value = False Then no_tel_table = table.Fields("noTel").Value
        ' codage_no_tel_BioServ is given the stored phone number, and the comparison below reads
        ' no_tel_code_BioServ; if noTel is Null, whatever no_tel_table already held is used.
        codage_no_tel_BioServ(no_tel_table)

        If no_tel_code_BioServ <> code_saisi_bioserv.Text Then
            MsgBox("Code erronné.", MsgBoxStyle.Exclamation)
        Else
            ' Clearing verrouBioServ in row 1 unlocks the option; per the message, the change
            ' takes effect only after a restart.
            RequeteSQL = "UPDATE [" & nomTableCode & "] SET verrouBioServ = FALSE WHERE num = 1;"
            baseHPRIM.Execute(RequeteSQL)
            MsgBox("L'option BIOSERVEUR est dévérouillée. Vous devez redémarrer le logiciel pour prendre en compte le changement.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub boutonValiderHPRIM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonValiderHPRIM.Click
        Dim table As DAO.Recordset

        If code_saisi_hprim.Text = "" Then
            MsgBox("Veuillez saisir le code.", MsgBoxStyle.Exclamation)
            code_saisi_hprim.Focus()
            Exit Sub
        End If
        If Len(code_saisi_hprim.Text) <> 5 Then
            MsgBox("Le code doit contenir 5 caractères.", MsgBoxStyle.Exclamation)
            code_saisi_hprim.Focus()
            Exit Sub
        End If

        RequeteSQL = "SELECT * FROM [" & nomTableCode & "] WHERE num = 1;"
        table = baseHPRIM.OpenRecordset(RequeteSQL)

        If table.Fields("noTel").Value Is System.DBNull.Value Or table.Fields("noTel").Value <> "" Then
            no_tel_table = table.Fields("noTel").Value
        End If
        table.Close()
        table = Nothing
        ' codage_no_tel_HPRIM derives the expected code from the phone number, and the next line
        ' compares no_tel_code_HPRIM with the code typed in.
        codage_no_tel_HPRIM(no_tel_table)

        If no_tel_code_HPRIM <> code_saisi_hprim.Text Then
            MsgBox("Code erronné.", MsgBoxStyle.Exclamation)
        Else
            ' Clears verrouHPRIM in the settings row. The form still shows the code frame until
            ' verrouille_HPRIM changes, since Activated reads that flag.
            RequeteSQL = "UPDATE [" & nomTableCode & "] SET verrouHPRIM = FALSE WHERE num = 1;"
            baseHPRIM.Execute(RequeteSQL)
            MsgBox("L'option HPRIM est dévérouillée.", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub btn_enr_api_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_enr_api.Click
        enregistreAPICrypt()
    End Sub

    Private Sub Check_test_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check_test.Click
    On Error GoTo bug

        Cursor = Cursors.WaitCursor
        ' eventSender is late-bound (Option Strict Off), so checked resolves at run time on the
        ' checkbox.
        If eventSender.checked = True Then
            b_mode_test = True
        Else
            b_mode_test = False
        End If
        ' Ajout dans fichier .ini
        AddToINI("Options", "mode_test", eventSender.checked, chemin & "\Talmera.ini")
        Cursor = Cursors.Arrow
        Exit Sub
bug:
        Traite_Erreur("Check_test_Click")
    End Sub

    Private Sub code_saisi_bioserv_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Only backspace (8) and the ASCII digits 48 to 57 pass. Any other key is turned into
        ' Chr(0) and marked handled, so nothing is inserted.
        If KeyAscii <> 8 And (KeyAscii < 48 Or KeyAscii > 57) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub code_saisi_hprim_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii <> 8 And (KeyAscii < 48 Or KeyAscii > 57) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmParametres_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Raises the global mode_param flag, which stays set for the rest of the session as far as
        ' this form goes.
        mode_param = True

        nom_cab.Enabled = False
        boutonEnrNomCab.Enabled = False
        boutonAnnulNomCab.Enabled = False

        afficheCabinet()
        afficheLaboHPRIM()
        afficheMedecins()
        afficheDossierHPRIM()
        afficheDossierBioServ()
        afficheAPICrypt()
        afficheMSSante()

        ' Reuses the cancel handler to lock the phone field and load the stored number.
        boutonAnnulNumTel_Click(boutonAnnulNumTel, New System.EventArgs())

        ' Code-entry frames are shown only while their option is still locked.
        SSFrameCodeHPRIM.Visible = verrouille_HPRIM
        SSFrameCodeBioServ.Visible = verrouille_BioServ

        ' The phone number can be changed only while HPRIM is locked.
        boutonModifNumTel.Enabled = verrouille_HPRIM
    End Sub

    Private Sub frmParametres_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' centrer
        SSPanel1.SetBounds((Me.Parent.Width / 2) - (SSPanel1.Width / 2), (Me.Parent.Height / 2) - MDIPrincipal.Picture1.Height - (SSPanel1.Height / 2), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)

        pref_prescription.Checked = ObjOptions.GetSansPrescription()

        ' Activated is not bound to the Activated event, so it runs once from here to fill every
        ' panel.
        frmParametres_Activated(Me, New System.EventArgs())
    End Sub

    Private Sub ListViewLabo_BeforeLabelEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.LabelEditEventArgs) Handles ListViewLabo.BeforeLabelEdit
        Dim Cancel As Boolean = eventArgs.CancelEdit
        Cancel = True
    End Sub

    Private Sub num_tel_HPRIM_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles num_tel_HPRIM.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii <> 8 And (KeyAscii < 48 Or KeyAscii > 57) Then
            KeyAscii = 0

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub afficheAPICrypt()
        Dim api_crypt As New CommunicationLibrary.ApiCrypt()
        ' lecture_param_ini loads the saved settings into the object, and its properties are then
        ' copied into the text boxes.
        With api_crypt
            .lecture_param_ini()
            t_email.Text = .EMail
            t_user_name.Text = .User_name
            t_mot_de_passe.Text = .Mot_de_passe
            t_serveur_pop.Text = .Serveur_pop
            t_serveur_smtp.Text = .Serveur_smtp
            t_chemin_apicrypt.Text = .Chemin_apicrypt
        End With
    End Sub

    Private Sub enregistreAPICrypt()
        Dim api_crypt As New CommunicationLibrary.ApiCrypt()
        With api_crypt
            ' The arguments follow the same order as the boxes filled by afficheAPICrypt;
            ' enregistre_param_ini then writes them out.
            .maj_attributs(t_email.Text, t_user_name.Text, t_mot_de_passe.Text, t_serveur_pop.Text, t_serveur_smtp.Text, t_chemin_apicrypt.Text)
            .enregistre_param_ini()
        End With
        api_crypt = Nothing
    End Sub

    Public Sub chargerMailsMedecins(ByVal exclureMedecin As Integer)
        Dim longueur As Integer
        Dim mailsMedecin As String
        Dim tabMedecins() As String
        Dim tabMedecin() As String

        ' A 5000-character buffer receives the value; the returned length is used to cut off the
        ' unused padding.
        mailsMedecin = Space(5000)
        longueur = GetPrivateProfileString("MsSante", "emails", "", mailsMedecin, Len(mailsMedecin), chemin & "\Talmera.ini")
        mailsMedecin = Microsoft.VisualBasic.Left(mailsMedecin, longueur)
        ' Entries are comma-separated, each as email:flag:doctor. For "a@x:1:3,b@y:0", the first
        ' row is checked and tagged 3 (unless exclureMedecin is 3) and the second is unchecked,
        ' with no doctor column.
        tabMedecins = mailsMedecin.Split(",")
        For i = 0 To tabMedecins.Length - 1
            tabMedecins(i) = Trim(tabMedecins(i))
            If tabMedecins(i).Length > 0 Then
                tabMedecin = tabMedecins(i).Split(":")
                If tabMedecin(0).Length > 0 Then
                    Dim itemz As New ListViewItem
                    ' A new ListViewItem already has one subitem for its own text, so the email
                    ' lands at index 1 in the Email column and the doctor at index 2.
                    itemz.SubItems.Add(tabMedecin(0))
                    If tabMedecin.Length > 1 Then
                        If tabMedecin(1) = "1" Then
                            itemz.Checked = True
                        Else
                            itemz.Checked = False
                        End If
                        If tabMedecin.Length > 2 Then
                            ' With Option Strict Off the text is compared numerically to the
                            ' doctor number. A matching entry is skipped, so btRecupMails can
                            ' replace that doctor's addresses; afficheMSSante passes -1 to keep
                            ' everything.
                            If tabMedecin(2) = exclureMedecin Then
                                Continue For
                            End If
                            itemz.SubItems.Add(tabMedecin(2))
                        End If
                    Else
                        ' An entry with only an address counts as enabled.
                        itemz.Checked = True
                    End If
                    Me.ListView1.Items.Add(itemz)
                End If
            End If
        Next
    End Sub

    Public Sub afficheMSSante()
        Dim active As Integer

        ' Clear removes the columns as well as the items, so the columns are rebuilt below on each
        ' call.
        ListView1.Clear()

        ListView1.Font = New Font("Arial", 12, FontStyle.Regular)
        ListView1.Columns.Add("Activé", 15, HorizontalAlignment.Center)
        ListView1.Columns.Add("Email", 70, HorizontalAlignment.Left)
        ListView1.Columns.Add("Praticien", 25, HorizontalAlignment.Left)
        ListView1.View = View.Details

        active = GetPrivateProfileInt("MsSante", "active", 0, chemin & "\Talmera.ini")
        ' The active key holds 1 when enabled; any other number, or a missing key (default 0),
        ' leaves the box unchecked.
        cbMSSanté.Checked = IIf(active = 1, True, False)
        chargerMailsMedecins(-1)

        ' Final widths are percentages of the list width, applied after loading; a 400-pixel list
        ' gives 60, 280 and 100.
        ListView1.Columns(0).Width = (ListView1.Width * 15) / 100
        ListView1.Columns(1).Width = (ListView1.Width * 70) / 100
        ListView1.Columns(2).Width = (ListView1.Width * 25) / 100
    End Sub
    Public Sub enregistreMSSante()
        Dim chaine As String
        ' Writes 1 or 0, which afficheMSSante reads back with GetPrivateProfileInt.
        WritePrivateProfileString("MsSante", "active", IIf(cbMSSanté.Checked, 1, 0), chemin & "\Talmera.ini")
        chaine = ""
        For i = 0 To ListView1.Items.Count - 1
            If i > 0 Then
                chaine = chaine + ","
            End If
            Dim itemz As ListViewItem = ListView1.Items(i)
            If itemz.Checked Then
                ' Rebuilds the format parsed by chargerMailsMedecins: a checked row with doctor 3
                ' becomes "email:1:3", and an unchecked row without a doctor becomes "email:0".
                chaine = chaine + itemz.SubItems(1).Text + ":1"
            Else
                chaine = chaine + itemz.SubItems(1).Text + ":0"
            End If
            If itemz.SubItems.Count > 2 Then
                chaine = chaine + ":" + itemz.SubItems(2).Text
            End If
        Next
        WritePrivateProfileString("MsSante", "emails", chaine, chemin & "\Talmera.ini")

    End Sub

    Private Sub ListViewLabo_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListViewLabo.ItemSelectionChanged
        If nbTotalLabo > 0 AndAlso e.IsSelected Then
            laboSelect = e.ItemIndex + 1
        Else
            laboSelect = 0
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        enregistreMSSante()

    End Sub


    Private Sub btRecupMails_Click(sender As Object, e As EventArgs) Handles btRecupMails.Click
        Dim mailsMedecins As String
        Dim cert As accesMSSante.infosMedecin
        Dim longueur As Integer

        ' The service must be initialised with the ini path before the certificate and directory
        ' calls below.
        accesMSSante.initialiserService(chemin & "\Talmera.ini", Nothing, Nothing, Nothing, Nothing)

        mailsMedecins = Space(5000)
        ' The buffer is not trimmed; it is only searched with Contains below, so the padding makes
        ' no difference.
        longueur = GetPrivateProfileString("MsSante", "emails", "", mailsMedecins, Len(mailsMedecins), chemin & "\Talmera.ini")

        ListView1.Clear()
        ListView1.Font = New Font("Arial", 12, FontStyle.Regular)
        ListView1.Columns.Add("Activé", 15, HorizontalAlignment.Center)
        ListView1.Columns.Add("Email", 70, HorizontalAlignment.Left)
        ListView1.Columns.Add("Praticien", 25, HorizontalAlignment.Left)
        ListView1.View = View.Details

        cert = accesMSSante.chargerInformationsMedecinDeCertificat(Teleservices.accesMSSante.authCertificate)
        ' The certificate holder's name is passed to frmHPRIM2.getNumMedecin, and num_medecin is
        ' used just after as the number of that doctor.
        Talmera.frmHPRIM2.getNumMedecin(cert.nom, cert.prenom)
        ' Reloads stored entries except those tagged with this doctor, whose addresses are
        ' re-added below from the directory search.
        Me.chargerMailsMedecins(num_medecin)

        For Each document As DMPLibrary.Tools.CDAReader.annuaireSante In accesMSSante.rechercherMailsMedecin()

            Dim itemz As New ListViewItem()
            itemz.SubItems.Add(document.mailMsSante)
            ' An address is checked when it appears anywhere in the stored ini string; this is a
            ' substring test, not a match on whole entries.
            If mailsMedecins.Contains(document.mailMsSante) Then
                itemz.Checked = True
            End If
            ' Each found address is tagged with the current doctor's number, so enregistreMSSante
            ' stores it as email:flag:number.
            itemz.SubItems.Add(num_medecin)
            Me.ListView1.Items.Add(itemz)
        Next

        ListView1.Columns(0).Width = (ListView1.Width * 15) / 100
        ListView1.Columns(1).Width = (ListView1.Width * 70) / 100
        ListView1.Columns(2).Width = (ListView1.Width * 25) / 100

    End Sub

    Private Sub cbMSSanté_MouseHover(sender As Object, e As EventArgs) Handles cbMSSanté.MouseHover
        ' Highlights the checkbox while the pointer is over it; MouseLeave restores a transparent
        ' background.
        cbMSSanté.BackColor = Color.LightBlue
    End Sub

    Private Sub cbMSSanté_MouseLeave(sender As Object, e As EventArgs) Handles cbMSSanté.MouseLeave
        cbMSSanté.BackColor = Color.Transparent
    End Sub
End Class
