' Handles the buttons and lists of an HPRIM results form: locating a selected result's message
' group, sorting the result list by column, deleting results, importing rows from hprim_data into
' the HPRIM table, filling the lab-variable correspondence lists, laying out the result list view,
' and matching a prescriber to a doctor record. The methods share form-level state rather than
' return values: resulSelect picks the result, compteurGlobal and leNbMessDansEnvoi pass from
' initMessagesEnvoi to rechercheDebutCodage, and liste_num_bio filled by affiche_variables is read
' by rechercheAssoc. Option Compare Text makes every plain string comparison here
' case-insensitive.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmHPRIM2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds three parallel status strings with one "O" per message of the selected result, then
	''' leaves compteurGlobal on the first finResult entry equal to the message's ligneFichier.
	''' </summary>
	Private Sub initMessagesEnvoi()

		leNbMessDansEnvoi = liste_nb_mess(resulSelect)
		tousMessTraites = ""
		tousMessProp = ""
		tousMessConsult = ""
		' For a result holding 3 messages, each string becomes "OOO"; with 0 messages they stay
		' empty.
		For leMess = 1 To leNbMessDansEnvoi
			tousMessTraites = tousMessTraites & "O"
			tousMessProp = tousMessProp & "O"
			tousMessConsult = tousMessConsult & "O"
		Next leMess
		' The scan covers twice the message count, so 3 messages check indices 1 to 6; with no
		' match the loop ends with compteurGlobal one past the range (7).
		For compteurGlobal = 1 To leNbMessDansEnvoi * 2
			If liste_str_mess(res_donnees(resulSelect).noFichier).finResult(compteurGlobal) = listeMess(resulSelect).ligneFichier Then Exit For
		Next compteurGlobal

	End Sub

	Private Sub rechercheDebutCodage()

		' Uses compteurGlobal and leNbMessDansEnvoi set by initMessagesEnvoi, which must run first.
		For compteurDC = 1 To leNbMessDansEnvoi * 2
			' Leaves compteurDC on the first debutCodage entry equal to the finResult value found
			' earlier; with no match it ends one past the range.
			If liste_str_mess(res_donnees(resulSelect).noFichier).debutCodage(compteurDC) = liste_str_mess(res_donnees(resulSelect).noFichier).finResult(compteurGlobal) Then Exit For
		Next compteurDC

	End Sub

    ''' <summary>
    ''' Zero-based index of the column sorted last; -1 means no column yet, so the first click on
    ''' any column always sorts ascending.
    ''' </summary>
    Private colonneTriee As Integer = -1

    ''' <summary>
    ''' Sorting holds a SortOrder value (None 0, Ascending 1, Descending 2). A second click on the
    ''' column sorted last reverses the order.
    ''' </summary>
    Public Sub ListViewColumnClick(ByRef lswListView As ListView, ByRef ColHeadIndex As Integer)
        'Met les résultats de la liste dans l'ordre sans créer de recordset

        If ColHeadIndex - 1 = colonneTriee Then
            ' ColHeadIndex is one-based while colonneTriee is zero-based. Clicking header 3 twice
            ' gives colonneTriee 2 and Ascending, then Descending.
            If lswListView.Sorting = System.Windows.Forms.SortOrder.Ascending Then
                lswListView.Sorting = System.Windows.Forms.SortOrder.Descending
            Else
                lswListView.Sorting = System.Windows.Forms.SortOrder.Ascending
            End If
        Else
            lswListView.Sorting = System.Windows.Forms.SortOrder.Ascending
        End If
        colonneTriee = ColHeadIndex - 1
        ' A new comparer is built on each click from the column and a flag that is True only for
        ' Ascending; Sort then applies it.
        lswListView.ListViewItemSorter = New ListViewItemComparer(colonneTriee, lswListView.Sorting = System.Windows.Forms.SortOrder.Ascending, False)
        lswListView.Sort()
    End Sub

    Private Sub annule_med_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_med.Click
        ' Cancelling only disables the doctor list and its save button; no data is written.
        ListMed.Enabled = False
        enr_med.Enabled = False
    End Sub

    Private Sub boutonAjouter_Click()
        ' ajoutLabo tells frmLabo an add is wanted, unlike boutonModifier_Click which sets it
        ' False; the reference is cleared once the modal dialog closes.
        ajoutLabo = True
        frmLabo.ShowDialog()
        frmLabo = Nothing
    End Sub

    Private Sub annule_pat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_pat.Click
        ListPatTeltarex.Enabled = False
        enr_pat.Enabled = False
    End Sub

    Private Sub annule_var_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_var.Click
        ListVarTeltarex.Enabled = False
        enr_var.Enabled = False
    End Sub

    Private Sub boutonConsult_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonConsult.Click

        Dim plusDeLectureMedPatVar, consultImpossible As Boolean

        ' Both flags start False and are only read after this call; each one decides one of the
        ' follow-up actions below.
        visualiserFichierActuel(plusDeLectureMedPatVar, consultImpossible)

        If consultImpossible Then
            ' When the file cannot be consulted, consulting and deleting are both disabled for it.
            boutonConsult.Enabled = False
            boutonEffacer.Enabled = False
        End If

        If plusDeLectureMedPatVar Then
            ' Runs the info menu handler directly, as if the menu item had been clicked.
            menuInfos_Click(menuInfos, New System.EventArgs())
        End If

    End Sub

	Private Sub boutonEffacer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEffacer.Click

		Try
            If ListViewResult.SelectedItems.Count > 0 Then
                If MsgBox("Confirmez-vous la suppression ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    For Each item As ListViewItem In ListViewResult.SelectedItems
                        ' The result index is read from the item name starting at its fifth
                        ' character, so a name like "xxxx12" gives 12; a non-numeric remainder
                        ' throws and is reported by the outer Catch.
                        resulSelect = CInt(Mid(item.Name, 5))
                        If resulSelect > 0 Then
                            ' A positive numMess means the result is stored in the HPRIM table;
                            ' otherwise it exists only as a folder or file on disk.
                            If listeMess(resulSelect).numMess > 0 Then
                                If liste_nb_mess(resulSelect) > 1 Then
                                    ' Answering No leaves the whole handler: items already
                                    ' processed stay deleted, later ones are skipped and the list
                                    ' is not refreshed.
                                    If MsgBox("Attention, le résultat sélectionné est lié à d'autres résultats. La suppression de celui-ci entrainera la suppression de tous les autres." & vbCrLf & vbCrLf & " Confirmez-vous la suppression ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
                                End If
                                ' Deleting by numMess removes every row of the message group,
                                ' which is why a group of several results needs the extra warning.
                                RequeteSQL = "DELETE FROM " & nomTableHPRIM & " WHERE numMess = " & listeMess(resulSelect).numMess & ";"
                                baseHPRIM.Execute(RequeteSQL)
                            Else
                                ' A folder is removed with everything in it, while a single file
                                ' is first renamed with a ".old" suffix.
                                If System.IO.Directory.Exists(res_donnees(resulSelect).nomFichier) Then
                                    System.IO.Directory.Delete(res_donnees(resulSelect).nomFichier, True)
                                Else
                                    If System.IO.File.Exists(res_donnees(resulSelect).nomFichier) Then
                                        Try
                                            System.IO.File.Move(res_donnees(resulSelect).nomFichier, res_donnees(resulSelect).nomFichier + ".old")
                                        Catch ex As Exception
                                            ' If the rename fails, for example because the ".old"
                                            ' name is taken, the file is deleted outright.
                                            System.IO.File.Delete(res_donnees(resulSelect).nomFichier)
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    Next item
                    ' Refreshes the list through one of two click handlers, chosen by SSP2.Tag;
                    ' the chosen control gets Tag 2 before its handler runs.
                    If SSP2.Tag = 2 Then
                        SSP.Tag = 2
                        SSP_Click(SSP, New System.EventArgs())
                    Else
                        SSP2.Tag = 2
                        SSP2_Click(SSP2, New System.EventArgs())
                    End If
                End If
            Else
                MsgBox("Veuillez sélectionner le résultat à effacer !", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "boutonEffacer_Click")
        End Try
    End Sub

	Private Sub boutonModifDirBioServ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonModifDirBioServ.Click
		frmDirBioServ.ShowDialog()
		frmDirBioServ = Nothing
	End Sub

	Private Sub boutonModifDirHPRIM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonModifDirHPRIM.Click
		frmDirHPRIM.ShowDialog()
		frmDirHPRIM = Nothing
	End Sub

	Private Sub boutonModifier_Click()
		ajoutLabo = False
		' Nothing happens when no lab exists; a message appears only when labs exist but none is
		' selected.
		If nbTotalLabo > 0 Then
			If laboSelect <> 0 Then
				frmLabo.ShowDialog()
				frmLabo = Nothing
			Else
				MsgBox("Choisissez auparavant un laboratoire.", MsgBoxStyle.Exclamation)
			End If
		End If
	End Sub

	Private Sub fichiers_dans_base()

		' The wait cursor is set here, and the current directory changes to the HPRIM folder
		' before the search.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		'Rajouter tous les fichiers dans la base directement (passer par RemplirTab pour lire entièrement)
		ChDir(cheminDirHPRIM)
		' Only names starting with RESUTEXT are searched, passed with an empty folder name and no
		' immediate search.
		Dim monChemin As String = cheminDirHPRIM & "\RESUTEXT*.*"
		Dim nomDuDossier As String = ""
        Dim recherche_immediate As Boolean = False
        recherche_fichiers(monChemin, nomDuDossier, recherche_immediate)
	End Sub

	Private Sub mise_a_jour_teltarex_vers_talmera()

		' Runs only in Teltarex mode; otherwise nothing is imported.
		If mode_teltarex Then
			Dim table_com As DAO.Recordset
			Dim str, nomFichierK As String
			' The "der" key of kerfo.ini holds the last hprim_data num already imported, so each
			' run picks up only newer rows.
			dern_no_alt = GetIni("HPRIM", "der", cheminHPRIM & "\kerfo.ini")
			RequeteSQL = "SELECT * FROM hprim_data WHERE num > " & dern_no_alt & " ORDER BY num ASC;"

			table_com = base_pat.OpenRecordset(RequeteSQL)
			If table_com.RecordCount > 0 Then
				table_com.MoveFirst()
				Do While Not table_com.EOF
					nomFichierK = CStr(table_com.Fields("fichier").Value)
					' A file whose last 30 characters contain the end marker, in any case, is
					' stored with extension "hpm", any other with "hpb".
					If InStr(Microsoft.VisualBasic.Right(nomFichierK, 30), "****FINFICHIER****", CompareMethod.Text) > 0 Then
						str = "hpm"
					Else
						str = "hpb"
					End If
					' Each imported row gets content '***' plus the source date, num and
					' extension; the file text itself is not copied.
					RequeteSQL = "INSERT INTO [" & nomTableHPRIM & "] " & "([" & nomContenu & "], [" & nomDate & "], " & "[" & nom_num_teltarex & "], [" & nomExtension & "]) " & "VALUES ('***', """ & table_com.Fields("date_emis").Value & """, """ & table_com.Fields("num").Value & """, """ & str & """);"
                    baseHPRIM.Execute(RequeteSQL)
					table_com.MoveNext()
				Loop 

				'###Rangement du num de Hprim_data
				table_com.MoveLast(0)
				' Rows come in ascending num order, so the last row holds the highest num. With
				' der 40 and rows 41 to 43, der becomes 43; with no new rows the key is left
				' unchanged.
				AddToINI("HPRIM", "der", CStr(table_com.Fields("num").Value), cheminHPRIM & "\kerfo.ini")
			End If
			table_com.Close()
		End If

	End Sub

	Private Sub affiche_variables()

		'###On alimente la liste des variables de laboratoire
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' liste_num_bio is reset to one unused slot 0, so entry k+1 later holds the NumBioBase of
		' list item k.
		ListVarLabo.Items.Clear()
		ReDim liste_num_bio(0)
		num_var_liees = 0
		RequeteSQL = "SELECT * FROM " & nomTableHPRIMCORRESP & " ORDER BY nom;"
        If Not table_CorrespHPRIM Is Nothing Then
            ' Any recordset left open by an earlier call or by rechercheAssoc is closed before
            ' being replaced.
            table_CorrespHPRIM.Close()
            table_CorrespHPRIM = Nothing
        End If

        table_CorrespHPRIM = baseHPRIM.OpenRecordset(RequeteSQL)

        If table_CorrespHPRIM.RecordCount > 0 Then
            table_CorrespHPRIM.MoveFirst()
            Do While Not table_CorrespHPRIM.EOF
                ListVarLabo.Items.Add(New Compatibility.VB6.ListBoxItem(CStr(table_CorrespHPRIM.Fields("nom").Value), CInt(table_CorrespHPRIM.Fields("num").Value)))
                num_var_liees = num_var_liees + 1
                ' Grows the array by one per row, keeping it aligned with ListVarLabo as
                ' rechercheAssoc expects.
                ReDim Preserve liste_num_bio(num_var_liees)
                liste_num_bio(num_var_liees) = CInt(table_CorrespHPRIM.Fields("NumBioBase").Value)
                table_CorrespHPRIM.MoveNext()
            Loop
        End If

        If Not table_com Is Nothing Then
            table_com.Close()
            table_com = Nothing
        End If
        ListVarTeltarex.Items.Clear()
        ' Only non-cancelled bio_base entries with a non-empty name are offered, sorted by name.
        table_com = base_com.OpenRecordset("SELECT num, nom, libelle_ordo, unite FROM bio_base WHERE nom <> '' and annule = false ORDER BY nom;")
        If table_com.RecordCount > 0 Then
            table_com.MoveFirst()
            Do While Not table_com.EOF
                ListVarTeltarex.Items.Add(table_com.Fields("nom").Value)
                table_com.MoveNext()
            Loop
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	Private Sub rechercheAssoc()

		If Not table_CorrespHPRIM Is Nothing Then
            table_CorrespHPRIM.Close()
            table_CorrespHPRIM = Nothing
        End If
        ' Finds the correspondence row for the selected lab variable by its name and the
        ' NumBioBase stored at SelectedIndex + 1.
        table_CorrespHPRIM = baseHPRIM.OpenRecordset("SELECT * FROM " & nomTableHPRIMCORRESP & " WHERE nom = '" & sql_str(Compatibility.VB6.GetItemString(ListVarLabo, ListVarLabo.SelectedIndex)) & "' AND NumBioBase = " & liste_num_bio(ListVarLabo.SelectedIndex + 1) & ";")
        If table_CorrespHPRIM.RecordCount > 0 Then
            RequeteSQL = "SELECT nom,unite FROM bio_base WHERE num = " & table_CorrespHPRIM.Fields("numBioBase").Value & " and annule = false ;"
            Dim table_bio_base As DAO.Recordset
            table_bio_base = base_com.OpenRecordset(RequeteSQL)
            If table_bio_base.RecordCount > 0 Then
                ' Selects the first Teltarex variable whose name equals the bio_base name; the
                ' comparison ignores case under Option Compare Text.
                For i = 0 To ListVarTeltarex.Items.Count - 1
                    If Compatibility.VB6.GetItemString(ListVarTeltarex, i) = table_bio_base.Fields("nom").Value Then
                        ListVarTeltarex.SelectedIndex = i
                        Exit For
                    End If
                Next i
            Else
                ' The warning is skipped while lmessage is visible; if no correspondence row
                ' exists at all, nothing is shown.
                If Not lmessage.Visible Then MsgBox("Attention : cette variable ne se réfère à aucune variable d'Teltarex.", MsgBoxStyle.Critical)
            End If

            table_bio_base.Close()
            table_bio_base = Nothing
        End If
    End Sub

	Public Sub RemplitListeDetails()

        ImageSortList.Images.Add(_PictureSort_0.Image)
        ImageSortList.Images.Add(_PictureSort_1.Image)

        '###Création de la liste des icones et des photos
        ImListeSmIcons.Images.Add(_Picture1_0.Image) 'Mess non consulté
        ' Each state image goes into both lists in the same order, so a given image index shows
        ' the same state in small and large icon views.
        ImListeIcons.Images.Add(_Picture1_0.Image)

        ImListeSmIcons.Images.Add(_Picture1_1.Image) 'Mess pas totalement consulté
        ImListeIcons.Images.Add(_Picture1_1.Image)

        ImListeSmIcons.Images.Add(_Picture1_2.Image) 'Mess non proposé
        ImListeIcons.Images.Add(_Picture1_2.Image)

        ImListeSmIcons.Images.Add(_Picture1_3.Image) 'Mess pas totalement proposé
        ImListeIcons.Images.Add(_Picture1_3.Image)

        ImListeSmIcons.Images.Add(_Picture1_4.Image) 'Mess non traité
        ImListeIcons.Images.Add(_Picture1_4.Image)

        ImListeSmIcons.Images.Add(_Picture1_5.Image) 'Mess pas totalement traité
        ImListeIcons.Images.Add(_Picture1_5.Image)

        ImListeSmIcons.Images.Add(_Picture1_6.Image) 'Mess à visualiser
        ImListeIcons.Images.Add(_Picture1_6.Image)

        ImListeSmIcons.Images.Add(_Picture1_7.Image) 'Mess traités
        ImListeIcons.Images.Add(_Picture1_7.Image)

        ListViewResult.SmallImageList = ImListeSmIcons
        ListViewResult.LargeImageList = ImListeIcons

        ListViewResult.View = System.Windows.Forms.View.Details
        ListViewResult.Columns.Clear()
        ' The first four columns take 1/6 of the width each and the last three 1/9 each, so 4/6 +
        ' 3/9 fills the full list width.
        ListViewResult.Columns.Add("etat_mess", "Etat du résultat", CInt(_TwipsToPixelsX(_PixelsToTwipsX(ListViewResult.Width) / 6)))
        ListViewResult.Columns.Add("nom_labo", "Envoyé par", CInt(_TwipsToPixelsX(_PixelsToTwipsX(ListViewResult.Width) / 6)))
        ListViewResult.Columns.Add("nom_prescripteur", "Prescription faite par", CInt(_TwipsToPixelsX(_PixelsToTwipsX(ListViewResult.Width) / 6)))
        ListViewResult.Columns.Add("nom_patient", "Pour le patient", CInt(_TwipsToPixelsX(_PixelsToTwipsX(ListViewResult.Width) / 6)))
        ListViewResult.Columns.Add("date_naiss_patient", "Né(é) le", CInt(_TwipsToPixelsX(_PixelsToTwipsX(ListViewResult.Width) / 9)))
        ListViewResult.Columns.Add("date_prescription", "Prescription faite le", CInt(_TwipsToPixelsX(_PixelsToTwipsX(ListViewResult.Width) / 9)))
        ListViewResult.Columns.Add("type_document", "Type de Document", CInt(_TwipsToPixelsX(_PixelsToTwipsX(ListViewResult.Width) / 9)))

    End Sub

    Public Shared Sub getNumMedecin(ByVal nomPrescripteur As String, ByVal prenomPrescripteur As String)
        Dim table_med As DAO.Recordset

        RequeteSQL = "SELECT num, nom, prenom FROM medecin_base where annule = false;"
        ' The prescriber is compared as "name firstname" against three forms of each doctor row:
        ' name alone, "name firstname" and "firstname name".
        medecinHPRIM = nomPrescripteur & " " & prenomPrescripteur
        table_med = base_com.OpenRecordset(RequeteSQL)
        Dim existeDeja As Boolean = False
        If table_med.RecordCount > 0 Then
            table_med.MoveFirst()
            While Not table_med.EOF And Not existeDeja
                ' UCase makes the match case-insensitive; with name X and first name Y, a row with
                ' name Y and first name X also matches through its "firstname name" form.
                If UCase(medecinHPRIM) = UCase(table_med.Fields("nom").Value) Or UCase(medecinHPRIM) = UCase(table_med.Fields("nom").Value & " " & table_med.Fields("prenom").Value) Or UCase(medecinHPRIM) = UCase(table_med.Fields("prenom").Value & " " & table_med.Fields("nom").Value) Then
                    existeDeja = True
                Else
                    ' The cursor advances only on a miss, so after a match the recordset still
                    ' sits on the matched row read below.
                    table_med.MoveNext()
                End If
            End While
        End If

        ' num_medecin is only assigned when a row matched. Otherwise the lookup goes to
        ' getNomMedecinHPRIM_Teltarex with the two parts joined by a dot.
        If existeDeja = False Then
            getNomMedecinHPRIM_Teltarex((nomPrescripteur & "." & prenomPrescripteur))
        Else
            num_medecin = CInt(table_med.Fields("num").Value)
        End If

        ' The doctor recordset is closed on both paths once num_medecin or the fallback lookup is
        ' done.
        If Not table_med Is Nothing Then
            table_med.Close()
            table_med = Nothing
        End If
    End Sub
End Class
