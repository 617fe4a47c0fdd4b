' Lets the user settle which patient an incoming record belongs to, either by creating a new
' patient or by choosing an existing one found by typing a surname. Each keystroke in the name box
' restarts a 500 ms timer, and the timer's tick runs the database search and fills the list,
' storing each patient's number as item data. Continue reads the chosen list line back into name,
' first name, birth date and address on the shared hprim module, can record a name-to-number
' correspondence, and hides the form. The two cancel buttons instead set hprim flags and hide.
' Load rescales the layout to the screen and then runs the activation setup that resets the choice
' and the timer.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Friend Class frm_pb_patient
	
	Private Sub bouton_annul_glob_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_annul_glob.Click
		' Global cancel sets all three flags, so both the current procedure and the whole global
		' processing are marked as cancelled; Hide keeps the form instance alive for reuse.
		hprim.continue_Renamed = True
		hprim.annulProcedure = True
		hprim.annuleTraitementGlobal = True
		Me.Hide()
	End Sub
	
    Private Sub bouton_continuer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_continuer.Click
        MajDateEtHeureJour()
        ' Option 1 is the search-existing choice, so pasDansBase is True only when the create
        ' option is selected.
        hprim.pasDansBase = Not _SSChoix_1.Checked

        If hprim.pasDansBase = True Then
            bascommun.num_patient = hprim.creerNouveauPatient(bascommun.num_medecin)
            ' Only a positive patient number clears pasDansBase; a zero or negative result leaves
            ' it True while the form still goes on to hide.
            If bascommun.num_patient > 0 Then
                hprim.pasDansBase = False
            End If
        ElseIf list_patients.SelectedIndex > -1 Then
            ' The item data is the "num" field stored by Rempli_List_Patients.
            bascommun.num_patient = Compatibility.VB6.GetItemData(list_patients, list_patients.SelectedIndex)
            'NOMS ET PRENOM PATIENT A LA CREATION AVEC "né(e) le" dans la ligne
            hprim.nomPatient = Mid(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), 1, InStr(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), ", ") - 1)
            ' The first name starts two characters after the first ", " and stops before ", né(e)
            ' le ". In the same example "né(e) le " is at 15, giving length 15 - 1 - 7 - 3 = 4
            ' from position 9, which is "Jean".
            hprim.prenomPatient = Mid(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), InStr(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), ", ") + 2, InStr(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), "né(e) le ") - 1 - InStr(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), ", ") - 3)
            ' Exactly ten characters are taken after the nine-character "né(e) le ", so a longer
            ' date text is cut off.
            hprim.dateNaissPatient = Mid(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), InStr(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), "né(e) le ") + 9, 10)
            ' InStr returns 0 when "habitant " is absent, which makes the value exactly 9. The
            ' test against 9 therefore detects lines built without a street address.
            Dim num_debut_adresse As Short = InStr(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), "habitant ") + 9
            If num_debut_adresse > 9 Then
                hprim.adrPatient = hprim.enleve_10_et_13(Mid(Compatibility.VB6.GetItemString(list_patients, list_patients.SelectedIndex), num_debut_adresse))
            Else
                hprim.adrPatient = ""
            End If
        Else
            MsgBox("Veuillez sélectionner un patient !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        '*** On met ou met à jour la table de correspondance
        If Cmemo.CheckState = CheckState.Checked Then
            ' Adds a row that maps the key "nom prenom date" to num_patient, with any double quote
            ' doubled so it stays inside the quoted literal. This runs on both the create path and
            ' the select path.
            hprim.baseHPRIM.Execute("INSERT INTO " & hprim.NomTablePatCorresp & " (nom_pat_labo, num_pat_teltarex) VALUES (" & Chr(34) & Replace(hprim.nomPatient & " " & hprim.prenomPatient & " " & hprim.dateNaissPatient, Chr(34), Chr(34) & Chr(34)) & Chr(34) & ", " & CStr(bascommun.num_patient) & ")")
        End If
        hprim.CPPatient = ""
        hprim.VillePatient = ""
        ' Clearing annulProcedure is what tells the caller to go on with this patient.
        hprim.annulProcedure = False
        Me.Hide()
    End Sub
	
    Private Sub bouton_retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_retour.Click
        ' Back cancels only the current procedure; annuleTraitementGlobal is left unchanged.
        hprim.continue_Renamed = True
        hprim.annulProcedure = True
        Me.Hide()
    End Sub
	
	Private Sub frm_pb_patient_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		System.Windows.Forms.Application.DoEvents()
		' The global-cancel button is offered only during global processing, and each activation
		' resets the choice to searching an existing patient.
		bouton_annul_glob.Visible = hprim.traitementGlobal
		_SSChoix_0.Checked = False
		_SSChoix_1.Checked = True
        ' The 500 ms interval delays the search until typing pauses, because KeyUp restarts the
        ' timer on every non-arrow key.
        time = New Timer
        time.Interval = 500
        time.Stop()
        Me.Refresh()

        If tnom.Visible Then tnom.Focus()

        ' The metadata button appears only while a CDA message is being processed.
        If CommunicationLibrary.traiterMessage.CDAEnCours Is Nothing Then
            btMetadata.Visible = False
        Else
            btMetadata.Visible = True
        End If
	End Sub
	
    Private Sub frm_pb_patient_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo Gestion_Erreurs

        Dim aCtl As System.Windows.Forms.Control
        ' Sizes are scaled against a 12000 x 9000 twip reference screen. On a screen 24000 twips
        ' wide, a 6000-twip width becomes 12000, while a 12000-twip screen leaves sizes unchanged.
        Me.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
        Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))

        ' Each control's size and position get the same ratios, so the layout keeps its
        ' proportions.
        For Each aCtl In Me.Controls
            aCtl.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(aCtl.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
            aCtl.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(aCtl.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
            aCtl.Left = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(aCtl.Left) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
            aCtl.Top = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(aCtl.Top) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
        Next aCtl

        ' The form then fills the main window's width and its height minus Picture1, replacing the
        ' scaled form size.
        Me.Width = MDIPrincipal.Width
        Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height))

        ' Because the form now matches that area, the centring offsets both come out as 0.
        ' SSPanel1 is centred in the same area.
        Me.SetBounds(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2), bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
        SSPanel1.SetBounds(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(SSPanel1.Width)) / 2), bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(SSPanel1.Height)) / 2), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)

        ' The activation setup is called explicitly at the end of loading.
        frm_pb_patient_Activate(Me, New System.EventArgs())
        Exit Sub
Gestion_Erreurs:
        ' Only these four error numbers resume at the next statement; any other error ends Load at
        ' this point without a message.
        If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
            Resume Next
        End If
    End Sub
	
	Private Sub SSChoix_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub
	
    Private Sub tnom_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tnom.KeyPress
        'Transformation des characteres en lettre Majuscule
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Character codes from 97 upward go through UCase, so a–z become capitals and lower codes
        ' pass unchanged.
        If KeyAscii >= 97 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A zero character is swallowed rather than inserted.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	
    '***************************************************************************
    '*************************** Select CASE ***********************************
    '***************************************************************************
    ' Cette recherde est effectuée dans la table patient_data
    ' en partant du principe qu'un patient saisit en majuscule losrque
    ' l'on recherche un patient
    ' à une chance de trouver un résultat en se limitant à une recherche
    ' sur des patients ayant un nom saisit en majuscule
    '***************************************************************************
    Private Sub tnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' The arrow keys move the list selection without leaving the text box, and any other key
        ' restarts the search delay.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Down 'flèche vers bas
                ' The bounds checks stop at the list ends. From no selection (-1), Down selects
                ' the first entry.
                If list_patients.SelectedIndex < list_patients.Items.Count - 1 Then
                    list_patients.SelectedIndex = list_patients.SelectedIndex + 1
                End If
            Case System.Windows.Forms.Keys.Up 'Flèche vers Haut
                If list_patients.SelectedIndex > 0 Then
                    list_patients.SelectedIndex = list_patients.SelectedIndex - 1
                End If
            Case Else
                time.Stop()
                time.Start()
        End Select
        ' Focus returns to the name box with the caret at the end, so further typing appends to
        ' the search text.
        If tnom.Visible Then
            tnom.Focus()
            tnom.SelectionStart = Len(tnom.Text)
        End If
    End Sub
	
    Private Sub Rempli_List_Patients(ByRef TextBox1 As System.Windows.Forms.TextBox, ByRef ListBox1 As System.Windows.Forms.ListBox, Optional ByRef LabelNbResult As System.Windows.Forms.Label = Nothing)
        On Error GoTo gestion_erreur
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The label shows "..." while the search runs, and is reset to "0" once the list is
        ' cleared, so an empty search text ends with an empty list and a count of 0.
        If Not IsNothing(LabelNbResult.Text) Then
            LabelNbResult.Text = "..."
            LabelNbResult.Refresh()
        End If
        ListBox1.Items.Clear()
        LabelNbResult.Text = "0"
        If TextBox1.Text <> "" Then
            Dim RechNom As String
            Dim rsPatients As DAO.Recordset
            Dim i As Integer
            '********************************************************
            '***   Boucle sur les rubriques de la table patient   ***
            '********************************************************
            RechNom = Transform_SQL("patient_data", TextBox1.Text, "nom, prenom", "nom")
            rsPatients = base_pat.OpenRecordset(RechNom)
            If rsPatients.RecordCount > 0 Then
                While Not rsPatients.EOF
                    ' The ", habitant" part is appended only for a non-empty street, and Continue
                    ' relies on that part to decide whether an address exists.
                    If rsPatients.Fields.Item("adr_rue").Value <> "" Then
                        i = ListBox1.Items.Add(UCase(rsPatients.Fields.Item("nom").Value) & ", " & rsPatients.Fields.Item("prenom").Value & ", né(e) le " & rsPatients.Fields.Item("date_nais").Value & ", habitant " & enleve_10_et_13(CStr(rsPatients.Fields.Item("adr_rue").Value)))
                    Else
                        i = ListBox1.Items.Add(UCase(rsPatients.Fields.Item("nom").Value) & ", " & rsPatients.Fields.Item("prenom").Value & ", né(e) le " & rsPatients.Fields.Item("date_nais").Value)
                    End If
                    ' The patient number travels as item data, and Continue reads it back for the
                    ' selected line.
                    Compatibility.VB6.SetItemData(ListBox1, i, rsPatients.Fields.Item("num").Value)
                    rsPatients.MoveNext()
                End While
            End If
            If Not IsNothing(LabelNbResult.Text) Then
                ' RecordCount is read after the loop has reached EOF, so it covers every record
                ' visited.
                LabelNbResult.Text = rsPatients.RecordCount
                LabelNbResult.Refresh()
            End If
            rsPatients.Close()
        End If
        ListBox1.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        Exit Sub
gestion_erreur:
        ' Any error is passed to Traite_Erreur with this routine's name.
        Traite_Erreur("Rempli_List_Patients")
    End Sub
	
	
	Private Sub _SSChoix_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSChoix_0.Click
		' The create choice hides the search panel and relabels Continue as "Créer".
		_SSChoix_0.Checked = True
		SSPat.Visible = False
		bouton_continuer.Text = "Créer"
	End Sub
	
	Private Sub _SSChoix_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSChoix_1.Click
		SSPat.Visible = True
		bouton_continuer.Text = "Continuer"
		tnom.Focus()
	End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Call hprim.visualiserFichierActuel()
	End Sub
	
	Private Sub time_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles time.Tick
        ' The timer is stopped first so each typing pause triggers one search. The first result is
        ' then preselected so Continue has a selection.
        time.Stop()
        Rempli_List_Patients(tnom, list_patients, LNbPat)
        If list_patients.Items.Count > 0 Then list_patients.SelectedIndex = 0
	End Sub
	
    Private Sub btMetadata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMetadata.Click
        Dim CDA, str As String
        ' The details of the CDA in progress are shown only when non-empty, prefixed with the
        ' birth name, first name and birth date held in hprim.
        CDA = accesMSSante.creerContenuDeCDA(CommunicationLibrary.traiterMessage.CDAEnCours)
        str = accesMSSante.getgetStrDetailsMessageDeContenu(CDA)
        If str.Length > 0 Then
            str = "Nom de Naissance Patient : " & hprim.nomNaissancePatient & vbCrLf & "1er Prenom Patient : " & hprim.prenomPatient & vbCrLf & "Date de Naissance Patient : " & hprim.dateNaissPatient & vbCrLf & vbCrLf & str
            MsgBox(str)
        End If
    End Sub


End Class
