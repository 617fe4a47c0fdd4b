' Fills the results list view with already-processed lab result files read from the HPRIM table
' through DAO, one recordset row per file. For each file it either adds one row for a non-HPRIM
' document or an undecryptable result, or, for HPRIM-type extensions, walks the messages the file
' holds and adds a row for each message whose processed and proposed flags are both O. Each added
' row is mirrored at the same index in parallel module arrays (listeMess, res_donnees, messB,
' pasMedDansBase, liste_nb_mess), with index 0 unused and list row k-1 matching array index k.
' Missing per-message flag strings are written back to the table before use. Option Compare Text
' makes the flag and extension comparisons case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmHPRIM2
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Relies on module state set elsewhere: cheminHPRIM, baseHPRIM, the table and field names,
	''' and, after champDansFichierTemp, leNbMessDansEnvoi, finResult, debutCodage and cmptDC. The
	''' totals are published to nbTotMessGlob and nbTotFich at the end.
	''' </summary>
	Sub afficheResultTraitesHPRIM()
		
		' cj and Lk are Doubles used only as loop counters and array indexes.
		Dim cj As Double
		Dim Lk As Double
		On Error GoTo eraseMessTraites
		' pasEnvoi counts recordset rows read so far; it drives the progress bar and becomes
		' noFichier, so file numbers start at 1.
		Dim pasEnvoi As Integer
		Dim verifDebuFic As Boolean

		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
		
		' Needed because the file names below are relative, and File.Exists resolves them against
		' the current directory.
		ChDir(cheminHPRIM)
		ListViewResult.Sorting = System.Windows.Forms.SortOrder.None
		aff_err = False
		ListViewResult.Items.Clear()
		nombre_total_de_messages = 0
		nbTotalMess = 0
		resulSelect = 0
		Dim NunFichForXls As Double
		pasEnvoi = 0
		NunFichForXls = 0
		' Each array restarts with only element 0, which stays unused; ReDim without Preserve
		' drops the rows of the previous pass.
		ReDim liste_nb_mess(0)
		
		ReDim listeMess(0)
		ReDim pasMedDansBase(0)
		ReDim messB(0)
		ReDim res_donnees(0)
		ReDim liste_des_medecins(0)
		ReDim liste_des_patients(0)
		
		ReDim liste_nb_mess(0)
		ReDim liste_str_mess(0)
		
		caraDeConversion = "|"
		' Closes any recordset left open by an earlier pass before the variable is reused.
		If Not tableHPRIM Is Nothing Then
			tableHPRIM.Close()
			tableHPRIM = Nothing
		End If
		' Jet-style LIKE with * wildcards keeps only rows whose processed-flag string contains at
		' least one O. Ordering by numMess makes rows, and so array indexes, follow message number
		' order.
		RequeteSQL = "SELECT * FROM [" & nomTableHPRIM & "] WHERE " & nomChampMessTraites & " LIKE " & Chr(34) & "*" & "O" & "*" & Chr(34) & " ORDER BY numMess ASC;"
		
		tableHPRIM = baseHPRIM.OpenRecordset(RequeteSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
		' Moving to the last record first makes the DAO RecordCount hold the full count, which the
		' progress formulas divide by. An empty result skips the loop and leaves only the
		' placeholder row.
		If Not tableHPRIM.RecordCount = 0 Then
			tableHPRIM.MoveLast()
			tableHPRIM.MoveFirst()
			While Not tableHPRIM.EOF
				
				nombre_total_de_messages = nombre_total_de_messages + 1
				' liste_str_mess grows by one per recordset row, unlike the per-displayed-row
				' arrays, so its index is nombre_total_de_messages rather than nbTotalMess.
				ReDim Preserve liste_str_mess(nombre_total_de_messages)
				System.Windows.Forms.Application.DoEvents()
				' Progress before the row is processed; for example, the third row of 4 gives
				' 100*2/4 = 50.
				SSPb.Value = 100 * pasEnvoi / tableHPRIM.RecordCount
				System.Windows.Forms.Application.DoEvents()
				cheminFichierTemporaire = videsinull(tableHPRIM.Fields("MessageID"))
				contenuFichierTemporaire = videsinull(tableHPRIM.Fields(nomContenu))
				On Error GoTo eraseMessTraites
				' A Null proposal, consulted or known-patient field reads as "" and is filled below,
				' once this record's message count is known. Each field read switches to its own
				' handler.
				lesMessTraites = CStr(tableHPRIM.Fields(nomChampMessTraites).Value)
				' Resume Next in each handler returns to the following statement, so after a
				' handled Null the next field read runs with the value the handler wrote back.
				On Error GoTo eraseMessprop
				lesMessProp = videsinull(tableHPRIM.Fields(nomChampProp))
				On Error GoTo erasemessConsult
				lesMessConsult = videsinull(tableHPRIM.Fields(nomChampConsulte))
				On Error GoTo erasemesspatconnu
				lesMessPatConnu = videsinull(tableHPRIM.Fields(nomChampPatConnu))
				On Error GoTo eraseMessTraites

				' Uppercasing lets the extension tests below match whatever case the table stores.
				' An empty extension gives "." and falls into the single-row branch.
				Dim extensionAfficher As String = "." & videsinull(tableHPRIM.Fields("extension")).ToUpper

				' With no MessageID the file name is built from the message number and extension;
				' for example, 125 and hpr give 125.hpr.
				If cheminFichierTemporaire.Length = 0 Then
					cheminFichierTemporaire = tableHPRIM.Fields("numMess").Value & "." & tableHPRIM.Fields(nomExtension).Value
				End If

				If Path.GetExtension(cheminFichierTemporaire).Length = 0 Then
					If Not Directory.Exists(cheminFichierTemporaire) Then
					End If
				Else
					' A missing file gets .old appended to the stored name only; the new name is
					' not checked again.
					If Not File.Exists(cheminFichierTemporaire) Then
						cheminFichierTemporaire = cheminFichierTemporaire & ".old"
					End If
				End If
				' These four extensions are parsed as multi-message files. The branch further down
				' reads leNbMessDansEnvoi, finResult, debutCodage, cmptDC and impossDecrypt right
				' after this call.
				If extensionAfficher = ".TXT" Or extensionAfficher = ".HPM" Or extensionAfficher = ".HPB" Or extensionAfficher = ".HPR" Then
					champDansFichierTemp(tableHPRIM.Fields("numMess").Value, tableHPRIM.Fields("contenu").Value, tableHPRIM.Fields(nomExtension).Value)
				End If
				' Counted before the branches, so noFichier is 1 for the first row.
				pasEnvoi = pasEnvoi + 1
				' Any other extension becomes a single Fichier row with image 7. place_dans_fich
				' and liste_nb_mess are 1 because the whole file is one entry, and the empty
				' finResult/debutCodage arrays record that it has no message boundaries.
				If extensionAfficher <> ".TXT" And extensionAfficher <> ".HPM" And extensionAfficher <> ".HPB" And extensionAfficher <> ".HPR" Then
					nbTotalMess = nbTotalMess + 1
					resulSelect = resulSelect + 1
					ReDim Preserve liste_nb_mess(nbTotalMess)
					liste_nb_mess(nbTotalMess) = 1
					ReDim Preserve liste_str_mess(nombre_total_de_messages).finResult(0)
					ReDim Preserve liste_str_mess(nombre_total_de_messages).debutCodage(0)
					
					ReDim Preserve messB(nbTotalMess)
					' messB and pasMedDansBase are True for whole-file rows, while the message
					' rows below set pasMedDansBase to False.
					messB(nbTotalMess) = True
					ReDim Preserve pasMedDansBase(nbTotalMess)
					pasMedDansBase(nbTotalMess) = True
					ReDim Preserve listeMess(nbTotalMess)
					
					listeMess(nbTotalMess).numMess = tableHPRIM.Fields("numMess").Value
					ReDim Preserve res_donnees(nbTotalMess)
					res_donnees(nbTotalMess).messConsult = False
					res_donnees(nbTotalMess).messTraites = False
					res_donnees(nbTotalMess).impossDecrypt = impossDecrypt
					res_donnees(nbTotalMess).noFichier = pasEnvoi
					res_donnees(nbTotalMess).place_dans_fich = 1
					res_donnees(nbTotalMess).nomFichier = cheminFichierTemporaire
					res_donnees(nbTotalMess).contenuFichier = contenuFichierTemporaire
					' Rows are added only right after nbTotalMess is incremented, so the new row
					' is always at index nbTotalMess - 1.
					ListViewResult.Items.Add("mess" & nbTotalMess, "Fichier", 7)
					' Padding with one empty subitem per column makes every column index used
					' below valid for this row.
					For colonne As Integer = 1 To ListViewResult.Columns.Count
						ListViewResult.Items(nbTotalMess - 1).SubItems.Add("")
					Next 
					If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns("nom_labo").Index Then
						ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("nom_labo").Index).Text = nomLabo
					Else
						ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns("nom_labo").Index, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, nomLabo))
					End If
					ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("type_document").Index).Text = extensionAfficher
				Else

					' An undecryptable HPRIM file is also listed once, labelled as encrypted,
					' instead of once per message.
					If impossDecrypt = True Then
						nbTotalMess = nbTotalMess + 1
						resulSelect = resulSelect + 1
						ReDim Preserve liste_nb_mess(nbTotalMess)
						liste_nb_mess(nbTotalMess) = 1
						ReDim Preserve liste_str_mess(nombre_total_de_messages).finResult(0)
						ReDim Preserve liste_str_mess(nombre_total_de_messages).debutCodage(0)

						ReDim Preserve messB(nbTotalMess)
						messB(nbTotalMess) = True
						ReDim Preserve pasMedDansBase(nbTotalMess)
						pasMedDansBase(nbTotalMess) = True
						ReDim Preserve listeMess(nbTotalMess)

						listeMess(nbTotalMess).numMess = tableHPRIM.Fields("numMess").Value
						ReDim Preserve res_donnees(nbTotalMess)
						res_donnees(nbTotalMess).messConsult = False
						res_donnees(nbTotalMess).messTraites = False
						res_donnees(nbTotalMess).impossDecrypt = impossDecrypt
						res_donnees(nbTotalMess).noFichier = pasEnvoi
						res_donnees(nbTotalMess).place_dans_fich = 1
						res_donnees(nbTotalMess).nomFichier = cheminFichierTemporaire
						res_donnees(nbTotalMess).contenuFichier = contenuFichierTemporaire
						ListViewResult.Items.Add("mess" & nbTotalMess, "Résultat crypté", 7)
						For colonne As Integer = 1 To ListViewResult.Columns.Count
							ListViewResult.Items(nbTotalMess - 1).SubItems.Add("")
						Next
						If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns("nom_labo").Index Then
							ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("nom_labo").Index).Text = nomLabo
						Else
							ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns("nom_labo").Index, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, nomLabo))
						End If
						ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("type_document").Index).Text = extensionAfficher
					Else
						' Each tous string gets one O per message; for example, 3 messages give
						' OOO. They are not read in this method.
						tousMessTraites = ""
						tousMessProp = ""
						tousMessConsult = ""
						tousMessPatConnu = ""
						For cj = 1 To leNbMessDansEnvoi
							tousMessProp = tousMessProp & "O"
							tousMessTraites = tousMessTraites & "O"
							tousMessConsult = tousMessConsult & "O"
							tousMessPatConnu = tousMessPatConnu & "O"
						Next 
						
						' An empty or Null field is filled here with one flag letter per message
						' in the envoi.
						If lesMessTraites = "" Then
							tableHPRIM.Edit()
							For cj = 1 To leNbMessDansEnvoi
								tableHPRIM.Fields(nomChampMessTraites).Value = tableHPRIM.Fields(nomChampMessTraites).Value & "N"
							Next 
							' Update writes the filled string to the table at once, and re-reading
							' it keeps the local copy equal to the stored value.
							tableHPRIM.Update(1, False)
							lesMessTraites = CStr(tableHPRIM.Fields(nomChampMessTraites).Value)
						End If
						
						If lesMessProp = "" Then
							tableHPRIM.Edit()
							For cj = 1 To leNbMessDansEnvoi
								tableHPRIM.Fields(nomChampProp).Value = tableHPRIM.Fields(nomChampProp).Value & "N"
							Next 
							tableHPRIM.Update(1, False)
							lesMessProp = CStr(tableHPRIM.Fields(nomChampProp).Value)
						End If
						
						If lesMessConsult = "" Then
							tableHPRIM.Edit()
							For cj = 1 To leNbMessDansEnvoi
								tableHPRIM.Fields(nomChampConsulte).Value = tableHPRIM.Fields(nomChampConsulte).Value & "N"
							Next 
							tableHPRIM.Update(1, False)
							lesMessConsult = CStr(tableHPRIM.Fields(nomChampConsulte).Value)
						End If
						
						' Unlike the other three flags, an empty known-patient field defaults to O
						' for every message.
						If lesMessPatConnu = "" Then
							tableHPRIM.Edit()
							For cj = 1 To leNbMessDansEnvoi
								tableHPRIM.Fields(nomChampPatConnu).Value = tableHPRIM.Fields(nomChampPatConnu).Value & "O"
							Next 
							tableHPRIM.Update(1, False)
							lesMessPatConnu = CStr(tableHPRIM.Fields(nomChampPatConnu).Value)
						End If
						
						' Copies this file's message end positions and coding starts into its own
						' entry, because the shared finResult and debutCodage arrays are reused
						' for the next file.
						ReDim Preserve liste_str_mess(nombre_total_de_messages).finResult(leNbMessDansEnvoi)
						ReDim Preserve liste_str_mess(nombre_total_de_messages).debutCodage(cmptDC)
						For Lk = 1 To leNbMessDansEnvoi
							liste_str_mess(nombre_total_de_messages).finResult(Lk) = finResult(Lk)
						Next 
						For Lk = 1 To cmptDC
							liste_str_mess(nombre_total_de_messages).debutCodage(Lk) = debutCodage(Lk)
						Next 
						liste_str_mess(nombre_total_de_messages).nb_fr = leNbMessDansEnvoi
						liste_str_mess(nombre_total_de_messages).nb_dc = cmptDC
						For compteurGlobal = 1 To leNbMessDansEnvoi
							System.Windows.Forms.Application.DoEvents()
							' Progress advances within the file. With 4 rows, pasEnvoi 2, 5
							' messages and message 2, it is 100*1/4 + (100/4*2)/5 = 25 + 10 = 35.
							SSPb.Value = 100 * (pasEnvoi - 1) / tableHPRIM.RecordCount + (100 / tableHPRIM.RecordCount * compteurGlobal) / leNbMessDansEnvoi
							System.Windows.Forms.Application.DoEvents()
							verifDebuFic = False
							' resulSelect counts every message in the file, whether or not it is
							' listed.
							resulSelect = resulSelect + 1
							' The patient, laboratory, doctor and date values shown on the row are
							' read from module variables just after this call.
							infosPatient(contenuFichierTemporaire, compteurGlobal)
							
							' Mid picks the flag for this message. For example, processed ONO and
							' proposed OOO list messages 1 and 3. A position past the end of
							' either string gives "" and hides the message.
							If Mid(lesMessTraites, compteurGlobal, 1) = "O" And Mid(lesMessProp, compteurGlobal, 1) = "O" Then
								nbTotalMess = nbTotalMess + 1
								ReDim Preserve liste_nb_mess(nbTotalMess)
								' Every row from a file stores that file's message count in
								' liste_nb_mess.
								liste_nb_mess(nbTotalMess) = leNbMessDansEnvoi
								ReDim Preserve messB(nbTotalMess)
								' messB is False only for .hpm files; Option Compare Text makes
								' HPM match too.
								messB(nbTotalMess) = Not (tableHPRIM.Fields(nomExtension).Value = "hpm")
								ReDim Preserve pasMedDansBase(nbTotalMess)
								pasMedDansBase(nbTotalMess) = False
								ReDim Preserve listeMess(nbTotalMess)

								listeMess(nbTotalMess).numMess = tableHPRIM.Fields("numMess").Value
								' ligneFichier keeps this message's end position within the file
								' content.
								listeMess(nbTotalMess).ligneFichier = liste_str_mess(nombre_total_de_messages).finResult(compteurGlobal)
								ReDim Preserve res_donnees(nbTotalMess)
								res_donnees(nbTotalMess).messConsult = False
								res_donnees(nbTotalMess).messTraites = True
								res_donnees(nbTotalMess).impossDecrypt = impossDecrypt
								res_donnees(nbTotalMess).noFichier = pasEnvoi
								res_donnees(nbTotalMess).place_dans_fich = compteurGlobal
								res_donnees(nbTotalMess).contenuFichier = contenuFichierTemporaire
								res_donnees(nbTotalMess).nomFichier = cheminFichierTemporaire
								ListViewResult.Items.Add("mess" & nbTotalMess, "Traité", "")
								For colonne As Integer = 1 To ListViewResult.Columns.Count
									ListViewResult.Items(nbTotalMess - 1).SubItems.Add("")
								Next 
								ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("nom_patient").Index).Text = nomPatient & " " & prenomPatient
								ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("nom_labo").Index).Text = laboHPRIM
								' In VB6.Format, dd/mm/yyyy prints day, month and four-digit year.
								' A value that IsDate rejects shows Format non valide instead of
								' raising an error.
								If IsDate(dateNaissPatient) = True Then
									ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("date_naiss_patient").Index).Text = VB6.Format(CDate(dateNaissPatient), "dd/mm/yyyy")
								Else
									ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("date_naiss_patient").Index).Text = "Format non valide"
								End If
								If IsDate(datePreleve) = True Then
									ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("date_prescription").Index).Text = VB6.Format(CDate(datePreleve), "dd/mm/yyyy")
								Else
									ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("date_prescription").Index).Text = "Format non valide"
								End If
								ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("nom_prescripteur").Index).Text = medecinHPRIM
								ListViewResult.Items(nbTotalMess - 1).SubItems(ListViewResult.Columns("type_document").Index).Text = extensionAfficher
							End If
						Next
					End If
				End If
				' Reset for each record so a flag raised for one file is not stored for the next.
				impossDecrypt = False
				tableHPRIM.MoveNext()
				
			End While 
			' aff_err is cleared at the start and end of this method, so the warning covers only
			' this pass.
			If aff_err = True Then MsgBox("ATTENTION : IL SE PEUT QUE CERTAINS RESULTATS NE S'AFFICHENT PAS A CAUSE D'UN FICHIER MANQUANT.", MsgBoxStyle.Exclamation)
		End If
		If nbTotalMess = 0 Then
			' The placeholder row has no matching array entries.
			ListViewResult.Items.Add("mess" & nbTotalMess, "Aucun résultat.", "")
		End If
		SSPanelInfoResul.Text = CStr(nbTotalMess) & " résultat(s) traité(s)."
		
		nbTotMessGlob = nbTotalMess
		nbTotFich = pasEnvoi
		' ReDim without Preserve empties the shared arrays and sizes them for the largest counts.
		ReDim finResult(maxCompteurGlobal + 1)
		ReDim debutCodage(maxCompteurDC + 1)
		System.Windows.Forms.Application.DoEvents()
		
		' When debut is False, the selection goes back to the first result.
		If debut = False Then
			resulSelect = 1
		End If
		aff_err = False
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
		System.Windows.Forms.Application.DoEvents()
		impossDecrypt = False
		Exit Sub
		
		
eraseMessTraites: 
		' Error 94 is Invalid use of Null. The Null processed-flag field is filled with one N for
		' each message in whatever count leNbMessDansEnvoi holds at that moment, and Resume Next
		' continues after the failed read.
		If Err.Number = 94 Then
			tableHPRIM.Edit()
			For cj = 1 To leNbMessDansEnvoi
				tableHPRIM.Fields(nomChampMessTraites).Value = tableHPRIM.Fields(nomChampMessTraites).Value & "N"
			Next 
			tableHPRIM.Update(1, False)
			lesMessTraites = CStr(tableHPRIM.Fields(nomChampMessTraites).Value)
			Resume Next
		End If
		
		
		' Errors 5 and 53 (invalid argument, file not found) are skipped silently. Any other error
		' is shown, and the loop goes on.
		If Err.Number = 5 Or Err.Number = 53 Then
			Resume Next
		End If
		
		MsgBox("Erreur " & Err.Number & " : " & Err.Description)
		Resume Next
		
eraseMessprop: 
		If Err.Number = 94 Then
			tableHPRIM.Edit()
			For cj = 1 To leNbMessDansEnvoi
				tableHPRIM.Fields(nomChampProp).Value = tableHPRIM.Fields(nomChampProp).Value & "N"
			Next 
			tableHPRIM.Update(1, False)
			lesMessProp = CStr(tableHPRIM.Fields(nomChampProp).Value)
			Resume Next
		End If
		
		If Err.Number = 5 Then
			Resume Next
		End If
		
		' Unlike the first handler, any other error here shows its message and leaves the method,
		' skipping the counters, label and cursor reset at the end.
		MsgBox("Erreur " & Err.Number & " : " & Err.Description)
		Exit Sub
		
erasemessConsult: 
		If Err.Number = 94 Then
			tableHPRIM.Edit()
			For cj = 1 To leNbMessDansEnvoi
				tableHPRIM.Fields(nomChampConsulte).Value = tableHPRIM.Fields(nomChampConsulte).Value & "N"
			Next 
			tableHPRIM.Update(1, False)
			lesMessConsult = CStr(tableHPRIM.Fields(nomChampConsulte).Value)
			Resume Next
		End If
		
		If Err.Number = 5 Then
			Resume Next
		End If
		
		MsgBox("Erreur " & Err.Number & " : " & Err.Description)
		Exit Sub
erasemesspatconnu: 
		' Fills with O, matching the default used inside the loop.
		If Err.Number = 94 Then
			tableHPRIM.Edit()
			For cj = 1 To leNbMessDansEnvoi
				tableHPRIM.Fields(nomChampPatConnu).Value = tableHPRIM.Fields(nomChampPatConnu).Value & "O"
			Next 
			tableHPRIM.Update(1, False)
			lesMessPatConnu = CStr(tableHPRIM.Fields(nomChampPatConnu).Value)
			Resume Next
		End If
		
		If Err.Number = 5 Then
			Resume Next
		End If
		
		' After the message, control reaches End Sub and the method ends without the final resets.
		MsgBox("Erreur " & Err.Number & " : " & Err.Description)
	End Sub
End Class
