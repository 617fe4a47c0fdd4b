' Gives the results window its behaviour: loading it, purging stored results and their files, and
' linking laboratory variables, doctors and patients to the application's own entries. chargerForm
' sizes and lays out the window, reads options from Talmera.ini, opens the databases and fills the
' result list. It has an error path that asks for the results folder and re-runs the whole load.
' The purge handler works on the folder of received files and on the results table in baseHPRIM.
' The correspondence handlers write chosen item data into correspondence tables and then lock the
' controls they used.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Partial Friend Class frmHPRIM2
	Inherits System.Windows.Forms.Form
	
	
	'------------------------------------------------------------------------------------------------------------
	' Procédure appelée au clic sur le bouton supprimer de cette même fenêtre.
	' Supprime tous les résultats ou seulement ceux antérieurs à la date donnée
	' et traités par le logiciel.
	'------------------------------------------------------------------------------------------------------------

	Private Sub boutonSuppRes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonSuppRes.Click
		
		Dim rs As DAO.Recordset
		Dim f As String
        Try

            ' When the box is ticked, the date picker is ignored for both the files and the table.
            If Ch_SupprAllResults.CheckState = System.Windows.Forms.CheckState.Checked Then
                MsgBox("ATTENTION, vous êtes sur le point de supprimer tous les résultats, traités ou non et quelle que soit leur date !", MsgBoxStyle.Exclamation)
                RequeteSQL = "SELECT * FROM [" & nomTableHPRIM & "] ;"

            Else
                ' Jet date literals between # signs are read month first, so the date is built as
                ' MM/dd/yyyy whatever the regional settings are.
                RequeteSQL = "SELECT * FROM [" & nomTableHPRIM & "] WHERE [" & nomChampTraite & "] = TRUE AND [" & nomDate & "] <= #" & Format(dateMax.Value, "MM") & "/" & Format(dateMax.Value, "dd") & "/" & Format(dateMax.Value, "yyyy") & "#;"

            End If
            rs = baseHPRIM.OpenRecordset(RequeteSQL)
            If MsgBox("Voulez-vous réellement supprimer ces résultats?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Confirmation") = MsgBoxResult.Yes Then

                If Ch_SupprAllResults.CheckState = System.Windows.Forms.CheckState.Checked Then ' on les supprime tous de la BD ; les fichiers sont renommés en .old
                    ' Files already ending in .old are skipped, so a purge never renames the same
                    ' file twice.
                    For Each f In Directory.EnumerateFiles(cheminDirHPRIM).Where(Function(fn As String)
                                                                                     Return Not fn.EndsWith(".old")
                                                                                 End Function)
                        Try
                            ' File.Move throws when the target already exists. In that case the
                            ' file is deleted instead, so it still leaves the active set.
                            File.Move(f, f & ".old")
                        Catch ex As Exception
                            File.Delete(f)
                        End Try
                    Next

                    RequeteSQL = "DELETE * FROM [" & nomTableHPRIM & "] ;"
                Else ' on ne supprime que jusqu'à la date donnée
                    For Each f In Directory.EnumerateFiles(cheminDirHPRIM).Where(Function(fn As String)
                                                                                     Return Not fn.EndsWith(".old")
                                                                                 End Function)
                        ' A file's date is the earlier of its creation and last-write times,
                        ' compared by calendar day. Example: created on day 10 and written on day
                        ' 8 gives DateDiff = 2 > 0, so day 8 is used. With dateMax on day 8 the
                        ' difference is 0 and the file is kept; with dateMax on day 9 it is 1 and
                        ' the file is renamed.
                        Dim tmpDateCreation, tmpDateLastWrite, tmpDate As Date
                        tmpDateCreation = File.GetCreationTime(f)
                        tmpDateLastWrite = File.GetLastWriteTime(f)
                        tmpDate = tmpDateCreation
                        If DateDiff(DateInterval.Day, tmpDateLastWrite, tmpDateCreation) > 0 Then
                            tmpDate = tmpDateLastWrite
                        End If
                        If DateDiff(DateInterval.Day, tmpDate, dateMax.Value) > 0 Then
                            Try
                                File.Move(f, f & ".old")
                            Catch ex As Exception
                                File.Delete(f)
                            End Try
                        End If

                    Next

                    ' Only rows flagged as processed and dated on or before dateMax are deleted,
                    ' matching the earlier SELECT.
                    RequeteSQL = "DELETE FROM [" & nomTableHPRIM & "] WHERE [" & nomChampTraite & "] = TRUE AND [" & nomDate & "] <= #" & Format(dateMax.Value, "MM") & "/" & Format(dateMax.Value, "dd") & "/" & Format(dateMax.Value, "yyyy") & "#;"
                End If
                baseHPRIM.Execute(RequeteSQL)
                ' The tag value 2 is set before the click handler is invoked directly, so it is
                ' already in place when that handler runs.
                SSP.Tag = 2
                SSP_Click(SSP, New System.EventArgs()) ' réaffichage de la liste des résultats stockés
                MsgBox("Suppression effectuée avec succès", MsgBoxStyle.Information)
            End If
            rs.Close()
        Catch

            MsgBox(Err.Number & " " & Err.Description)
        End Try

	End Sub
	
	
	''' <summary>
	''' Links the selected laboratory variable to the selected application variable. It checks that
	''' both have the same num_forme and a unit, asks for confirmation when the units differ, then
	''' writes the link and caches it in liste_num_bio.
	''' </summary>
	Private Sub enr_var_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enr_var.Click
		
		Dim rs_c, rs As DAO.Recordset
		Dim num_bio As Short
		
		On Error GoTo lblerr

        'recup du num_forme du codage labo
        rs = baseHPRIM.OpenRecordset("SELECT * FROM " & nomTableHPRIMCORRESP & " WHERE nom = '" & sql_str(VB6.GetItemString(ListVarLabo, ListVarLabo.SelectedIndex)) & "';")

        ' If the laboratory name has no correspondence row, num_bio stays 0. Only an application
        ' variable whose num_forme is 0 can then pass the type check.
        If rs.RecordCount > 0 Then

            RequeteSQL = "SELECT num_forme FROM bio_base WHERE num = " & rs.Fields("numBioBase").Value & " and annule = false ;"

            rs_c = base_com.OpenRecordset(RequeteSQL)
            num_bio = rs_c.Fields("num_forme").Value
            rs_c.Close()

        End If

        rs.Close()
        
        'recup du num_forme du codage teltarex
        RequeteSQL = "SELECT num, unite, num_forme FROM bio_base WHERE nom = '" & sql_str(VB6.GetItemString(ListVarTeltarex, ListVarTeltarex.SelectedIndex)) & "' and annule = false ;"

        rs_c = base_com.OpenRecordset(RequeteSQL)

        ' An empty unit on the chosen variable is rejected only when the correspondence record has
        ' a unit.
        If (rs_c.Fields("unite").Value = "") And (table_CorrespHPRIM.Fields("unite").Value <> "") Then

            MsgBox("Cette variable n'a pas d'unité ; vous devez en choisir une autre.", MsgBoxStyle.Exclamation)
            rs_c.Close()
            Exit Sub

        ElseIf rs_c.Fields("num_forme").Value <> num_bio Then
            MsgBox("Les types des variables que vous voulez mettre en correspondance ne sont pas les mêmes.", MsgBoxStyle.Exclamation)
            rs_c.Close()
            Exit Sub

        Else

            ' Units are compared without regard to case, so a mismatch only in letter case needs
            ' no confirmation.
            If rs_c.Fields("unite").Value.toUpper <> table_CorrespHPRIM.Fields("unite").Value.toUpper Then

                If MsgBox("Les unités des variables que vous voulez mettre en correspondance ne sont pas les mêmes." & vbCrLf & " Confirmez-vous votre choix?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Attention") = MsgBoxResult.No Then

                    rs_c.Close()
                    Exit Sub

                End If

            End If

        End If


        ' The row is found by the item data of the laboratory list entry, not by its name.
        RequeteSQL = "UPDATE " & nomTableHPRIMCORRESP & " SET numBioBase = " & rs_c.Fields("num").Value & " WHERE num = " & VB6.GetItemData(ListVarLabo, ListVarLabo.SelectedIndex)

        baseHPRIM.Execute(RequeteSQL)


        ' liste_num_bio is indexed from 1, hence SelectedIndex + 1.
        liste_num_bio(ListVarLabo.SelectedIndex + 1) = CInt(rs_c.Fields("num").Value)

        ' Locking the list and the button stops the same pair from being saved twice.
        ListVarTeltarex.Enabled = False
        enr_var.Enabled = False

        rs_c.Close()

        Exit Sub
lblerr:

        MsgBox(Err.Number & " : " & Err.Description)

    End Sub
	
	
	Private Sub Ch_SupprAllResults_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ch_SupprAllResults.CheckStateChanged
		'----- Désactive la date maximale de conservation

		If Ch_SupprAllResults.CheckState = System.Windows.Forms.CheckState.Checked Then ' on grise l'option
			Label8.Enabled = False
			dateMax.Enabled = False
		Else
			Label8.Enabled = True
			dateMax.Enabled = True
		End If

	End Sub
	
	
	Private Sub checkHPRIM_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles checkHPRIM.CheckStateChanged
		insert_base_hprim = Not insert_base_hprim
		If insert_base_hprim Then
			If cheminHPRIM = "" Then
				MsgBox("Vous devez d'abord donner le chemin de la base sur votre disque.", MsgBoxStyle.Exclamation)
				checkHPRIM.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
		End If

	End Sub
	

    Private Sub enr_med_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enr_med.Click
        ' Both lists need a selection; their item data hold the record numbers written to the
        ' table.
        If ListMedLabo.SelectedIndex > -1 And ListMed.SelectedIndex > -1 Then
            baseHPRIM.Execute("update " & NomTableMedCorresp & " set num_med_teltarex = " & VB6.GetItemData(ListMed, ListMed.SelectedIndex) & " where num = " & VB6.GetItemData(ListMedLabo, ListMedLabo.SelectedIndex))
            enr_med.Enabled = False
            ListMed.Enabled = False
        Else
            MsgBox("Veuillez sélectionner un médecin de chaque liste !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub enr_pat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enr_pat.Click
        ' The laboratory patient's item data selects the row; the chosen patient's item data
        ' becomes num_pat_teltarex.
        If ListPatLabo.SelectedIndex > -1 And ListPatTeltarex.SelectedIndex > -1 Then
            baseHPRIM.Execute("update " & NomTablePatCorresp & " set num_pat_teltarex = " & VB6.GetItemData(ListPatTeltarex, ListPatTeltarex.SelectedIndex) & " where num = " & VB6.GetItemData(ListPatLabo, ListPatLabo.SelectedIndex))
            enr_pat.Enabled = False
            ListPatTeltarex.Enabled = False
        Else
            MsgBox("Veuillez sélectionner un patient de chaque liste !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Public Sub chargerForm()

        ' Errors while sizing against the MDI parent are ignored so layout problems cannot stop
        ' the load.
        On Error Resume Next

        ' redimensionnement de la fenêtre
        Me.Width = MDIPrincipal.Width
        SSPanel1.SetBounds((MDIPrincipal.Width - SSPanel1.Width) / 2, (MDIPrincipal.Height - MDIPrincipal.Picture1.Height - SSPanel1.Height) / 2, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)

        On Error GoTo Err_Form_Load_handler
        mode_param = False

        _SSResulSelect_0.Left = _SSResulSelect_0.Left
        ' Each selector k is placed at the adjusted top of selector 0, plus ListViewResult.Top and
        ' Height, minus that top times 2k/15. Selector 0 is moved first and the later ones use its
        ' new top. Example: top 300, list top 100, height 500 gives 900 for selector 0. Selector 1
        ' then gets 900 + 600 - 120 = 1380.
        _SSResulSelect_0.Top = _SSResulSelect_0.Top + ListViewResult.Top + ListViewResult.Height - (_SSResulSelect_0.Top * 2 * 0 / 15)

        _SSResulSelect_1.Left = _SSResulSelect_0.Left
        _SSResulSelect_1.Top = _SSResulSelect_0.Top + ListViewResult.Top + ListViewResult.Height - (_SSResulSelect_0.Top * 2 * 1 / 15)
        _SSResulSelect_2.Left = _SSResulSelect_0.Left
        _SSResulSelect_2.Top = _SSResulSelect_0.Top + ListViewResult.Top + ListViewResult.Height - (_SSResulSelect_0.Top * 2 * 2 / 15)
        _SSResulSelect_3.Left = _SSResulSelect_0.Left
        _SSResulSelect_3.Top = _SSResulSelect_0.Top + ListViewResult.Top + ListViewResult.Height - (_SSResulSelect_0.Top * 2 * 3 / 15)
        _SSResulSelect_4.Left = _SSResulSelect_0.Left
        _SSResulSelect_4.Top = _SSResulSelect_0.Top + ListViewResult.Top + ListViewResult.Height - (_SSResulSelect_0.Top * 2 * 4 / 15)
        _SSResulSelect_5.Left = _SSResulSelect_0.Left
        _SSResulSelect_5.Top = _SSResulSelect_0.Top + ListViewResult.Top + ListViewResult.Height - (_SSResulSelect_0.Top * 2 * 5 / 15)
        _SSResulSelect_6.Left = _SSResulSelect_0.Left
        _SSResulSelect_6.Top = _SSResulSelect_0.Top + ListViewResult.Top + ListViewResult.Height - (_SSResulSelect_0.Top * 2 * 6 / 15)

        ' couleur de la fenêtre
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(jaune_fond)

        ' replacement du label message
        SSPb.Left = lmessage.Left
        SSPb.Top = lmessage.Top + lmessage.Height
        ' affichage de la fenêtre
        System.Windows.Forms.Application.DoEvents()
        ' The window is shown and events pumped before the slow steps, so the progress message is
        ' visible during them.
        Me.Show()
        ' affichage du message
        t_message.Text = "Vérification du format des résultats..."
        lmessage.Visible = True
        System.Windows.Forms.Application.DoEvents()

        ' si le format des résultats n'est pas supporté
        If Verif_File_Format = False Then
            MsgBox("Problème de format : Veuillez transmettre la documentation " & Chr(34) & "hprim30.pdf" & Chr(34) & " se trouvant dans le répertoire " & Talmera.bascommun.chemin & "\Talmera\Documentations à votre laboratoire afin qu'ils intègrent la norme HPRIM", MsgBoxStyle.Exclamation)
        End If

        ' chargement des options
        cbNonStructure.Checked = GetPrivateProfileInt("Options", "insert_non_structure", 0, chemin & "\Talmera.ini")
        ' A missing key reads as 0, so both options default to unchecked.
        cbNomParDefaut.Checked = GetPrivateProfileInt("Options", "insert_nom_par_defaut", 0, chemin & "\Talmera.ini")

        stockageNonStructure = cbNonStructure.Checked
        stockageNomParDefaut = cbNomParDefaut.Checked

        ' recherche des résultats non traités
        ' -----------------------------------
        System.Windows.Forms.Application.DoEvents()
        t_message.Text = "Recherche des résultats non traités..."
        t_message.Refresh()
        debut = True

        flg_HPRIM = True

        SSFrameListResult.Visible = False

        RemplitListeDetails()

        ' Databases are opened before fichiers_dans_base and the update step, which follow it.
        ouverture_bases()

        ' recherche des fichiers présents dans la base alors qu'ils ne sont plus dans le répertoire
        ' et les marquer comme "traité"
        System.Windows.Forms.Application.DoEvents()
        fichiers_dans_base()

        ' mise à jour d'Teltarex vers Talmera
        mise_a_jour_teltarex_vers_talmera()


' Error 3078 resumes here, skipping the remaining setup and going straight to loading and
' displaying results.
Err_Form_Load:

        afficheResultHPRIM_teltarex() ' récupération des résultats dans les fichiers HPRIM

        ' affichage des résultats
        SSTabHPRIM.Visible = False
        SSPanel1.Font = VB6.FontChangeName(SSPanel1.Font, "Arial")
        SSPanel1.Text = CStr(nbTotalMess) & " résultat(s) non traité(s)."

        ' affichage du nom du médecin en cours dans le titre de la fenêtre
        Me.Text = "Gestion HPRIM"
        Me.Text = Me.Text & " - " & medecin_courant

        ' affichage des boutons
        SSTabHPRIM.Visible = True
        SSFrameListResult.Visible = True

        ' With no pending results, the buttons that act on a selected result are disabled.
        If nbTotalMess = 0 Then
            boutonConsult.Enabled = False
            traiteResult.Enabled = False
            traiteResultGlob.Enabled = False
            boutonEffacer.Enabled = False
        Else
            boutonConsult.Enabled = True
            traiteResult.Enabled = True
            traiteResultGlob.Enabled = True
            boutonEffacer.Enabled = True
        End If

        ' selection du premier résultat
        If nbTotalMess > 0 Then
            resulSelect = 1
            ' resulSelect counts from 1 while Items counts from 0.
            ListViewResult_ItemClick(ListViewResult.Items(CInt(resulSelect) - 1))
        End If

        TimerHPRIM.Enabled = False

        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Application.DoEvents()
        debut = False
        ' la date par defaut est 3 mois avant aujourd'hui
        dateMax.Value = VB6.Format(VB.Now, "dd/mm/yyyy")
        dateMax.Value = DateAdd(DateInterval.Day, -92, dateMax.Value)

        ' liberation de l'écran
        System.Windows.Forms.Application.DoEvents()
        lmessage.Visible = False
        System.Windows.Forms.Application.DoEvents()
        SSPanel1.Visible = True

        SSPanel1.BackColor = System.Drawing.SystemColors.Control

        ' mise est focus sur la liste des résultats
        ListViewResult.Focus()

        Exit Sub

        ' --------------------
        ' traitement d'erreurs
        ' --------------------

Err_Form_Load_handler:
        ' The folder is asked for, saved to Talmera.ini and the whole load is run again. If the
        ' folder is still missing, the user is asked once more.
        If Err.Number = 76 Then
            ' répertoire fichier HPRIM non trouvé
            frmChoixRep.Fichier.Pattern = "*.*"
            ' The loop below pumps events until the folder chooser hides itself, which makes the
            ' call wait like a modal dialog.
            frmChoixRep.Show()
            frmChoixRep.Text = "Choix du dossier de récupération"
            frmChoixRep.label_info.Text = frmChoixRep.Text
            Do While frmChoixRep.Visible = True
                System.Windows.Forms.Application.DoEvents()
            Loop
            cheminHPRIM = frmChoixRep.LabelChemin.Text
            AddToINI("HPRIM", "chemin", cheminHPRIM, chemin & "\Talmera.ini")
            ' pour permettre de sortir de la fonction
            Call frmHPRIM2_Load(Me, New System.EventArgs())
        Else
            ' Any other error number not listed below shows a message and ends the load part-way,
            ' leaving later controls as they were.
            If Err.Number = 3078 Then
                Resume Err_Form_Load
            End If
            If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
                ' propriété non supportée ou non accessible en changement ou en lecture
                Resume Next
            Else
                MsgBox("Erreur " & Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "Form_Load")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the full load, then records the patient list font in ftLoc. The retry path for a
    ''' missing folder calls this handler, so both steps repeat there.
    ''' </summary>
    Private Sub frmHPRIM2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        chargerForm()

        ftLoc = ListPatTeltarex.Font

    End Sub

    Private Sub frmHPRIM2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Closing by the user is cancelled, so only other close reasons, such as closing from
        ' code, can close the window.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Resets the doctor pairing through annule_med_Click, then selects the stored counterpart in
    ''' ListMed. Each entry whose item data equals the stored number is selected. An item data of
    ''' zero or less skips the lookup and leaves the list reset.
    ''' </summary>
    Private Sub ListMedLabo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListMedLabo.SelectedIndexChanged
        Dim rs As DAO.Recordset
        Dim fin As Short
        Dim i As Short

        If ListMedLabo.SelectedIndex > -1 Then
            annule_med_Click(annule_med, New System.EventArgs())
            If Val(CStr(VB6.GetItemData(ListMedLabo, ListMedLabo.SelectedIndex))) > 0 Then
                rs = baseHPRIM.OpenRecordset("select num_med_teltarex from " & NomTableMedCorresp & " where num = " & Val(CStr(VB6.GetItemData(ListMedLabo, ListMedLabo.SelectedIndex))))
                If rs.RecordCount > 0 Then
                    fin = ListMed.Items.Count - 1
                    i = 0
                    Do While i <= fin
                        If rs.Fields("num_med_teltarex").Value = Val(CStr(VB6.GetItemData(ListMed, i))) Then ListMed.SetSelected(i, True)
                        i = i + 1
                    Loop
                End If
                rs.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Does the same for patients: it resets through annule_pat_Click and selects each
    ''' ListPatTeltarex entry matching the stored num_pat_teltarex. An item data of zero or less
    ''' leaves the list reset.
    ''' </summary>
    Private Sub ListPatLabo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListPatLabo.SelectedIndexChanged
        Dim rs As DAO.Recordset
        Dim fin As Short

        If ListPatLabo.SelectedIndex > -1 Then
            annule_pat_Click(annule_pat, New System.EventArgs())
            If Val(CStr(VB6.GetItemData(ListPatLabo, ListPatLabo.SelectedIndex))) > 0 Then
                rs = baseHPRIM.OpenRecordset("select num_pat_teltarex from " & NomTablePatCorresp & " where num = " & Val(CStr(VB6.GetItemData(ListPatLabo, ListPatLabo.SelectedIndex))))
                If rs.RecordCount > 0 Then
                    fin = ListPatTeltarex.Items.Count - 1
                    i = 0
                    Do While i <= fin
                        If rs.Fields("num_pat_teltarex").Value = Val(CStr(VB6.GetItemData(ListPatTeltarex, i))) Then ListPatTeltarex.SetSelected(i, True)
                        i = i + 1
                    Loop
                End If
                rs.Close()
            End If
        End If

    End Sub

End Class
