' Event handlers for a form that lists received result messages and maps laboratory variables,
' patients and physicians onto local records. Selecting a row in ListViewResult loads that
' message's per-message flag strings from the database and computes compteurGlobal and compteurDC,
' which later steer the context menu, consultation and processing. The two toggle panels SSP and
' SSP2 switch the list between pending and already-processed results, and the tab handler reloads
' whichever mapping lists the chosen tab shows. Delete handlers re-run the tab handler to refresh
' the lists. Leaving the form removes the temporary result files and clears the form's open flags.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class frmHPRIM2
	Inherits System.Windows.Forms.Form
	
	
	Private Sub ListVarTeltarex_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListVarTeltarex.SelectedIndexChanged
		
		''Recherches l'unité liée à la variable biologique
		If ListVarTeltarex.SelectedIndex > -1 Then
			' Looks up the unit of the selected local variable, ignoring cancelled rows, and shows
			' it next to the list.
			RequeteSQL = "SELECT unite FROM bio_base WHERE nom = '" & sql_str(Microsoft.VisualBasic.Compatibility.VB6.GetItemString(ListVarTeltarex, ListVarTeltarex.SelectedIndex)) & "' and annule = false;"
			table_com = base_com.OpenRecordset(RequeteSQL)
			' Reads the first returned row directly, with no RecordCount check.
			SSPanelUniteVarTeltarex.Text = table_com.Fields("unite").Value
			table_com.Close()
		End If
		
		eventSender.Invalidate()
	End Sub
	
	
	Private Sub ListVarHPRIM_Click()
		
	End Sub
	
	
	
	Private Sub ListViewLabo_BeforeLabelEdit(ByRef Cancel As Short)
		' -1 is the VB6 value of True, so every label edit on this list is cancelled.
		Cancel = - 1
	End Sub
	
	
	''' <summary>
	''' Stores the clicked row index as the current laboratory, or 0 when no laboratory is loaded.
	''' </summary>
	Private Sub ListViewLabo_ItemClick(ByVal Item As System.Windows.Forms.ListViewItem)
		If nbTotalLabo > 0 Then
			laboSelect = Item.Index
		Else
			laboSelect = 0
		End If
	End Sub
	
	Private Sub ListVarLabo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListVarLabo.SelectedIndexChanged
		
		''Recherche de la correspondance de la variable biologique cliquée dans ListVarLabo
		If ListVarLabo.SelectedIndex > -1 Then
			
			''Annule les correspondance temporaires créée
			annule_var_Click(annule_var, New System.EventArgs())
			
			' The row's ItemData holds the record number used as the key in the correspondence
			' table.
			RequeteSQL = "SELECT unite FROM " & nomTableHPRIMCORRESP & " WHERE num  = " & Microsoft.VisualBasic.Compatibility.VB6.GetItemData(ListVarLabo, ListVarLabo.SelectedIndex)
			' table_CorrespHPRIM is a form-level recordset that stays open after this handler, so
			' any previous one is closed before it is replaced.
			If Not table_CorrespHPRIM Is Nothing Then
				table_CorrespHPRIM.Close()
				table_CorrespHPRIM = Nothing
			End If
			table_CorrespHPRIM = baseHPRIM.OpenRecordset(RequeteSQL)
			' The unit panel is cleared first, so it stays blank when no row matches or the stored
			' unit is empty.
			SSPanelUniteVarHPRIM.Text = ""
			If table_CorrespHPRIM.RecordCount > 0 Then
				If table_CorrespHPRIM.Fields("unite").Value <> "" Then SSPanelUniteVarHPRIM.Text = table_CorrespHPRIM.Fields("unite").Value
			End If
			
			' Runs only after the unit has been shown and the recordset reopened for the new
			' selection.
			rechercheAssoc()
		End If
	End Sub
	
	Private Sub ListViewResult_BeforeLabelEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.LabelEditEventArgs) Handles ListViewResult.BeforeLabelEdit
		' Label editing is always refused, whatever the incoming CancelEdit value.
		Dim Cancel As Boolean = eventArgs.CancelEdit
		Cancel = True
		eventArgs.CancelEdit = Cancel
	End Sub
	
	Private Sub ListViewResult_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewResult.ColumnClick
		
		Dim iLlvColumnHeader As System.Windows.Forms.ColumnHeader = ListViewResult.Columns.Item(eventArgs.Column)
		On Error GoTo Erreur_init
		
		' m_blnDirection keeps one sort direction per column index and flips it on each click, so
		' a second click on the same header reverses the order.
		m_blnDirection(iLlvColumnHeader.Index) = Not m_blnDirection(iLlvColumnHeader.Index)
		' The sort type is chosen from the header caption; a column whose caption is not listed
		' still has its direction flipped but is not sorted.
		Select Case iLlvColumnHeader.Text
			Case "Etat du résultat", "Envoyé par", "Prescription faite par"
				SortListView(ListViewResult, iLlvColumnHeader.Index, ListDataType.ldtString, m_blnDirection(iLlvColumnHeader.Index))
			Case "Né(é) le", "Prescription faite le"
				SortListView(ListViewResult, iLlvColumnHeader.Index, ListDataType.ldtDateTime, m_blnDirection(iLlvColumnHeader.Index))
			Case "Pour le patient"
				SortListView(ListViewResult, iLlvColumnHeader.Index, ListDataType.ldtString, m_blnDirection(iLlvColumnHeader.Index))
		End Select
		Exit Sub
Erreur_init: 
		Traite_Erreur("ListViewResult_ColumnClick")
	End Sub
	
	Private Sub ListViewResult_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListViewResult.DoubleClick
		' Double-clicking a row does the same as pressing the Consult button.
		boutonConsult_Click(boutonConsult, New System.EventArgs())
	End Sub
	
	Private Sub ListViewResult_ItemClick(ByVal Item As System.Windows.Forms.ListViewItem)
		Dim i As Double
		
		On Error GoTo err_result
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' The message index comes from the item's Name starting at its fifth character; for
		' example, a name made of four prefix characters followed by 12 selects entry 12.
		resulSelect = CInt(Mid(Item.Name, 5))
		' Per-message status flags are reset before each selection so values from the previous row
		' cannot leak through.
		pasDansBase = False
		hprim1 = False
		pasStruct = False
		impossDecrypt = False
		
		' With no messages loaded, both action buttons are disabled and nothing else is computed.
		If nbTotalMess = 0 Then
			boutonConsult.Enabled = False
			boutonEffacer.Enabled = False
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		
		''message déjà dans la base ?
		If listeMess(resulSelect).numMess >= 0 Then
			If Not tableHPRIM Is Nothing Then
				tableHPRIM.Close()
				tableHPRIM = Nothing
			End If
			RequeteSQL = "SELECT * FROM " & nomTableHPRIM & " WHERE numMess = " & listeMess(resulSelect).numMess & ";"
			tableHPRIM = baseHPRIM.OpenRecordset(RequeteSQL)
			' Each of these strings holds one character per message in the transmission, read
			' later with Mid at position compteurGlobal.
			lesMessTraites = tableHPRIM.Fields(nomChampMessTraites).Value
			lesMessProp = tableHPRIM.Fields(nomChampProp).Value
			lesMessConsult = tableHPRIM.Fields(nomChampConsulte).Value
			lesMessPatConnu = tableHPRIM.Fields(nomChampPatConnu).Value
		End If
		
		' A message that could not be decoded gets the fixed counters 1 and 2 and leaves both
		' action buttons disabled.
		If res_donnees(resulSelect).impossDecrypt Then
			compteurGlobal = 1
			compteurDC = 2
			boutonConsult.Enabled = False
			boutonEffacer.Enabled = False
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		
		''result décrypté ?
		If Trim(contenuFichierTemporaire).Length > 0 Then
			
			''recherche si HPRIM1 dans le fichier temporaire
			hprim1 = isHPRIM1(contenuFichierTemporaire)
			
			' An HPRIM1 file gets the fixed counters 1 and 2 and is flagged as unstructured.
			If hprim1 Then
				'HPRIM1
				leNbMessDansEnvoi = liste_nb_mess(resulSelect)
				
				''res modèle teltarex, une seule boucle doit suffir d'où *2
				compteurGlobal = 1
				compteurDC = 2
				pasStruct = True
			Else
				'HPRIM2 ou 2.1
				leNbMessDansEnvoi = liste_nb_mess(resulSelect)
				
				''res modèle teltarex, une seule boucle doit suffir d'où *2
				i = 1
				' Finds the position i in finResult that equals this message's line in the file,
				' scanning at most twice the number of messages in the transmission; for example,
				' with 3 messages and a match at position 2, compteurGlobal becomes 2.
				Do While i <= leNbMessDansEnvoi * 2
					' A length of 1 means finResult holds only element 0, so the scan stops at
					' position 1.
					If liste_str_mess(res_donnees(resulSelect).noFichier).finResult.Length = 1 Then Exit Do
					If liste_str_mess(res_donnees(resulSelect).noFichier).finResult(i) = listeMess(resulSelect).ligneFichier Then Exit Do
					i = i + 1
				Loop 
				' If nothing matches, i ends one past the bound, e.g. 7 for 3 messages.
				compteurGlobal = i
				
				''test pour redéfinir le tableau des début de codage
				
				''res modèle teltarex, une seule boucle doit suffir d'où *2
				i = 1
				Do While i <= leNbMessDansEnvoi * 2
					' debutCodage is grown with its contents preserved so that index i exists
					' before it is read.
					If liste_str_mess(res_donnees(resulSelect).noFichier).debutCodage.Length < i + 1 Then
						ReDim Preserve liste_str_mess(res_donnees(resulSelect).noFichier).debutCodage(i)
					End If
					If liste_str_mess(res_donnees(resulSelect).noFichier).finResult.Length = 1 Then Exit Do
					' Stops at the first coding start that equals the end position found for this
					' message; that index becomes compteurDC.
					If liste_str_mess(res_donnees(resulSelect).noFichier).debutCodage(i) = liste_str_mess(res_donnees(resulSelect).noFichier).finResult(compteurGlobal) Then Exit Do
					i = i + 1
				Loop 
				compteurDC = i
			End If
		End If
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		' Both buttons are enabled only after the counters have been computed successfully.
		boutonConsult.Enabled = True
		boutonEffacer.Enabled = True
		Exit Sub
		
err_result: 
		Traite_Erreur("ListViewResult_ItemClick")
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub ListViewResult_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListViewResult.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' F5 in the result list refreshes the results view, as it does on the other F5 handlers.
		If KeyCode = System.Windows.Forms.Keys.F5 Then
			recepHPRIM_Click(recepHPRIM, New System.EventArgs())
		End If
	End Sub
	
	Private Sub ListViewResult_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ListViewResult.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = bascommun_frm._PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = bascommun_frm._PixelsToTwipsY(eventArgs.Y)
	End Sub
	
	Private Sub ListViewResult_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ListViewResult.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = bascommun_frm._PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = bascommun_frm._PixelsToTwipsY(eventArgs.Y)
		
		' Button holds 2 for a right click after the MouseButtons value is scaled down.
		If Button = 2 Then
			' The menu appears only when the flag at the current message's position marks it as
			' processed ("O") but not yet consulted ("N").
			If Mid(lesMessTraites, compteurGlobal, 1) = "O" And Mid(lesMessConsult, compteurGlobal, 1) = "N" Then
				If ListViewResult.Items.Count > 0 Then
					Dim oCM As New System.Windows.Forms.ContextMenuStrip()
					oCM.Items.Add("Effacer")
					AddHandler oCM.Items.Item(0).Click, AddressOf boutonEffacer_Click
					oCM.Items.Add("Consulter")
					AddHandler oCM.Items.Item(1).Click, AddressOf boutonConsult_Click
					' Traiter and Tout Traiter are added only while traiteResult is enabled, which
					' the pending-results view turns on and the processed-results view turns off.
					If traiteResult.Enabled = True Then
						oCM.Items.Add("Traiter")
						AddHandler oCM.Items.Item(2).Click, AddressOf traiteResult_Click
						oCM.Items.Add("Tout Traiter")
						AddHandler oCM.Items.Item(3).Click, AddressOf traiteResultGlob_Click
					End If
					' Opens the menu at the pointer position, relative to the list control, rather
					' than at the list's own origin.
					oCM.Show(ListViewResult, eventArgs.Location)
				End If
			End If
		End If
	End Sub
	
	
	Public Sub menuInfos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuInfos.Click
		If nbTotalMess > 0 Then
			fConsult = True
			' Plain consultation applies unless the message is processed but not yet consulted,
			' and never while mode_traitement is set.
			simple_consultation = Not (Not res_donnees(resulSelect).messConsult And res_donnees(resulSelect).messTraites) And Not mode_traitement
			coche_consult_visible = Not res_donnees(resulSelect).messConsult And res_donnees(resulSelect).messTraites
			' A message counts as half-processed when its flag is "O" in the processed string and
			' "N" in the proposed string at the same position.
			demi_traite = Mid(lesMessTraites, compteurGlobal, 1) = "O" And Mid(lesMessProp, compteurGlobal, 1) = "N"
			' The consultation form is shown before this form is hidden.
			frmTConsult.Show()
			Me.Hide()
		End If
	End Sub
	
	Private Sub modif_pat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modif_pat.Click
		' Mapping edits are allowed only after a received patient is selected; the local list and
		' save button stay disabled until then.
		If ListPatLabo.SelectedIndex > -1 Then
			ListPatTeltarex.Enabled = True
			enr_pat.Enabled = True
		Else
			MsgBox("Veuillez sélectionner un patient reçu par le laboratoire !", MsgBoxStyle.Exclamation)
		End If
	End Sub
	
	Private Sub supprime_pat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles supprime_pat.Click
		If ListPatLabo.SelectedIndex > -1 Then
			If MsgBox("Confirmez-vous la suppression du patient " & Microsoft.VisualBasic.Compatibility.VB6.GetItemString(ListPatLabo, ListPatLabo.SelectedIndex) & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
				' The mapping row is deleted by the record number stored in the selected item's
				' ItemData.
				baseHPRIM.Execute("delete from " & NomTablePatCorresp & " where num = " & Microsoft.VisualBasic.Compatibility.VB6.GetItemData(ListPatLabo, ListPatLabo.SelectedIndex))
				' Calling the tab handler directly reloads the lists of the current tab, so the
				' deleted mapping disappears.
				SSTabHPRIM_SelectedIndexChanged(SSTabHPRIM, New System.EventArgs())
			End If
		Else
			MsgBox("Veuillez sélectionner un patient reçu par le laboratoire !", MsgBoxStyle.Exclamation)
		End If
	End Sub
	
	Private Sub modif_var_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modif_var.Click
		If ListVarLabo.SelectedIndex > -1 Then
			ListVarTeltarex.Enabled = True
			enr_var.Enabled = True
		Else
			MsgBox("Veuillez sélectionner une variable reçu par le laboratoire !", MsgBoxStyle.Exclamation)
		End If
	End Sub
	
	Private Sub supprime_var_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles supprime_var.Click
		If ListVarLabo.SelectedIndex > -1 Then
			If MsgBox("Confirmez-vous la suppression de la variable " & Microsoft.VisualBasic.Compatibility.VB6.GetItemString(ListVarLabo, ListVarLabo.SelectedIndex) & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
				baseHPRIM.Execute("delete from " & nomTableHPRIMCORRESP & " where num = " & Microsoft.VisualBasic.Compatibility.VB6.GetItemData(ListVarLabo, ListVarLabo.SelectedIndex))
				SSTabHPRIM_SelectedIndexChanged(SSTabHPRIM, New System.EventArgs())
			End If
		Else
			MsgBox("Veuillez sélectionner une variable reçue par le laboratoire !", MsgBoxStyle.Exclamation)
		End If
	End Sub
	
	Private Sub modifHPRIM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifHPRIM.Click
		' Changing the tab raises SelectedIndexChanged, which already shows the variables; the
		' explicit call also covers the case where tab 1 was already selected and no event fires.
		SSTabHPRIM.SelectedIndex = 1
		System.Windows.Forms.Application.DoEvents()
		affiche_variables()
	End Sub
	
	Private Sub modif_med_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modif_med.Click
		If ListMedLabo.SelectedIndex > -1 Then
			ListMed.Enabled = True
			enr_med.Enabled = True
		Else
			MsgBox("Veuillez sélectionner un médecin reçu par le laboratoire !", MsgBoxStyle.Exclamation)
		End If
	End Sub
	
	Private Sub supprime_med_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles supprime_med.Click
		If ListMedLabo.SelectedIndex > -1 Then
			If MsgBox("Confirmez-vous la suppression du médecin " & Microsoft.VisualBasic.Compatibility.VB6.GetItemString(ListMedLabo, ListMedLabo.SelectedIndex) & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
				baseHPRIM.Execute("delete from " & NomTableMedCorresp & " where num = " & Microsoft.VisualBasic.Compatibility.VB6.GetItemData(ListMedLabo, ListMedLabo.SelectedIndex))
				SSTabHPRIM_SelectedIndexChanged(SSTabHPRIM, New System.EventArgs())
			End If
		Else
			MsgBox("Veuillez sélectionner un médecin reçu par le laboratoire !", MsgBoxStyle.Exclamation)
		End If
	End Sub
	
	Private Sub recepHPRIM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles recepHPRIM.Click
		''donne le focus au menu Recep HPRIM
		
		''Reactualisation de la fenêtre
		ListViewResult.Visible = False
		System.Windows.Forms.Application.DoEvents()
		
		SSTabHPRIM.SelectedIndex = 0
		ListViewResult.Visible = True
		
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub recepHPRIM_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles recepHPRIM.KeyDown
		If eventArgs.KeyCode = Keys.F5 Then
			recepHPRIM_Click(recepHPRIM, New System.EventArgs())
		End If
	End Sub
	
	Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
		Dim nb As Integer
		
		''Effacement des fichiers Résultats
		For nb = 1 To CInt(nbTotFich)
			DeleteFile(chemin & "\Result" & nb)
		Next 
		
		' Both form flags are cleared around the close, and the choice form is shown before this
		' one closes.
		flg_HPRIM = False
		frmChoixUtil.Show()
		Me.Close()
		flg_frmHPRIM = False
		
	End Sub
	
	Private Sub SSP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSP.Click
		''gestion des résultats de hprim non traités uniquement
		
		If SSP.Tag = 2 Then
			Cursor = System.Windows.Forms.Cursors.WaitCursor
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			Me.Refresh()
			SSP.Tag = 1
			SSP2.Tag = 2
			SSPanel1.Visible = False
			lmessage.Visible = True
			t_message.Text = "Recherche des résultats non traités..."
			
			System.Windows.Forms.Application.DoEvents()
			
			' The pending list is reloaded only in mode_teltarex; otherwise the list keeps its
			' previous content.
			If mode_teltarex Then
				afficheResultHPRIM_teltarex()
			End If
			
			System.Windows.Forms.Application.DoEvents()
			
			SSPanel1.Visible = True
			lmessage.Visible = False
			
			traiteResult.Enabled = True
			traiteResultGlob.Enabled = True
			resultats_traites = False
			ListViewResult.Focus()
			' Recomputes the selection state for the first row so the buttons and counters match
			' the reloaded list.
			ListViewResult_ItemClick(ListViewResult.Items(0))
			Cursor = System.Windows.Forms.Cursors.Default
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End If
	End Sub
	
	Private Sub SSP2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSP2.Click
		''gestion des résultats de hprim déjà traités uniquement
		If SSP2.Tag = 2 Then
			SSP2.Tag = 1
			SSP.Tag = 2
			SSPanel1.Visible = False
			lmessage.Visible = True
			t_message.Text = "recherche des résultats déjà traités..."
			
			System.Windows.Forms.Application.DoEvents()
			
			afficheResultTraitesHPRIM()
			
			System.Windows.Forms.Application.DoEvents()
			SSPanel1.Visible = True
			lmessage.Visible = False
			
			traiteResult.Enabled = False
			traiteResultGlob.Enabled = False
			resultats_traites = True
			ListViewResult.Focus()
			ListViewResult_ItemClick(ListViewResult.Items(0))
		End If
	End Sub
	
	Private Sub SSPanelLegende_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
	End Sub
	
	Private Sub SSTabHPRIM_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTabHPRIM.SelectedIndexChanged
		' Tab indexes: 0 results, 1 variables, 2 patients, 3 physicians, 4 folders.
		Static z As Short = SSTabHPRIM.SelectedIndex
		
		On Error GoTo err_SSTabHPRIM
		
		Me.Refresh()
		
		If SSTabHPRIM.SelectedIndex = 0 Then 'Onglet Résultats
			' Hiding and reshowing the results frame around DoEvents forces it to repaint.
			SSFrameListResult.Visible = False
			System.Windows.Forms.Application.DoEvents()
			SSFrameListResult.Visible = True
			SSP.Visible = True
			SSP2.Visible = True
			ListViewResult.Focus()
		End If
		If SSTabHPRIM.SelectedIndex = 1 Then 'Onglet Variables
			affiche_variables()
		End If
		If SSTabHPRIM.SelectedIndex = 2 Then 'Onglet Patients
			affiche_patient_labo()
			affiche_patient_teltarex()
		End If
		If SSTabHPRIM.SelectedIndex = 3 Then 'onglet Médecin
			' The pending and processed toggles are hidden on the physician and folder tabs; only
			' the results tab shows them again.
			SSP.Visible = False
			SSP2.Visible = False
			
			affiche_medecin_labo()
			affiche_medecin_teltarex()
		End If
		If SSTabHPRIM.SelectedIndex = 4 Then 'Onglet Dossiers
			''Suppression de la case à cocher "Effacer tout"
			SSP.Visible = False
			SSP2.Visible = False
			
			' Opening the folder tab always clears the "delete all" box so a previous choice
			' cannot be reused by mistake.
			Ch_SupprAllResults.CheckState = System.Windows.Forms.CheckState.Unchecked
			afficheDossierHPRIM()
			afficheDossierBioServ()
			
			''Affichage de la date actuelle
			dateMax.Value = Today
			
		End If
		
		Exit Sub
		
err_SSTabHPRIM: 
		' Any error is shown as its number and description instead of being raised.
		MsgBox(Err.Number & " : " & Err.Description)
		z = SSTabHPRIM.SelectedIndex
	End Sub
	
	Private Sub timer_attente_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles timer_attente.Tick
		' Each tick alternates between two images, giving the waiting indicator its blinking
		' effect.
		light_on = Not light_on
		If light_on Then
			im_attente.Image = _pict_timer_0.Image
		Else
			im_attente.Image = _pict_timer_1.Image
		End If
	End Sub
	
	Private Sub TimerHPRIM_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerHPRIM.Tick
		''Changement d'état de 'bloque'
		bloque = Not bloque
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub traiteResult_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles traiteResult.Click
		''Traite le message HPRIM sélectionné dans le tableau des résultats
		
		If resulSelect = 0 Then
			MsgBox("Sélectionnez auparavant un résultat à traiter.", MsgBoxStyle.Critical)
		Else
			If nbTotalMess = 0 Then
				MsgBox("Aucun résultat à traiter.", MsgBoxStyle.Information)
				ListViewResult.Focus()
			Else
				' Any open result form is closed before a message is processed.
				frmResult.Close()
				If res_donnees(resulSelect).messTraites Then
					' During global processing, already-processed messages are skipped silently
					' instead of showing a message for each one.
					If Not traitementGlobal Then
						MsgBox("Résultat déjà traité.", MsgBoxStyle.Information)
						ListViewResult.Focus()
					End If
				Else
					' MAJ_Variables_Talmera is called first, then the message is processed by its
					' numMess.
					MAJ_Variables_Talmera()
					''Traitement du message
					traiteMess_teltarex(listeMess(resulSelect).numMess)
					
				End If
			End If
		End If
	End Sub
	
	Private Sub traiteResult_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles traiteResult.KeyDown
		' F5 also refreshes the results view when the Traiter button has the focus.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
			recepHPRIM_Click(recepHPRIM, New System.EventArgs())
		End If
	End Sub
	
End Class
