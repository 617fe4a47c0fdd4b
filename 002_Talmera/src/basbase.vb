' Provides the DAO helpers the program uses to open, repair, compact, compare and clean Jet
' databases and their tables. Opening goes through ouverture_base and ouverture_table, which retry
' through err_dao, count failures in the shared cpt_err, and return 0 on success or a nonzero
' code. The module-level counters and flags here drive those retries. creation_base_xdb builds a
' working database from a reference copy and opens it through ouverture_base. zzzAutoNum and
' OuvertureTableClone work on clones, so the caller's recordset keeps its own current position.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Partial Module basbase

	Private Const id_err_verrouillage_min As Short = 3100
	Private Const id_err_verrouillage_max As Short = 3399

	' Variables de la base xdb
	Private base_xdb As DAO.Database
	Private table_xdb As DAO.Recordset

	' Variables pour faire les requetes recherche
	Dim flg_addnew As Boolean
	Dim requete_find As String

	''' <summary>
	''' Threshold for ouverture_base: after more than this many consecutive 3356 failures the user
	''' gets a message and the count restarts from zero.
	''' </summary>
	Public max_cpt_err As Short
	''' <summary>
	''' Retry counter shared by ouverture_base and ouverture_table, which both reset it to zero on
	''' entry; in ouverture_base a nonzero value also means a repair has already been attempted.
	''' </summary>
	Public cpt_err As Short
	''' <summary>
	''' When True, attente_reseau beeps before each wait.
	''' </summary>
	Public beep_attente_reseau As Boolean
	Public MaxCptErrDao As Short ' Variable  permettant de faire des resume a l'infini jusqu'à ce que le compteur de répétition ait atteind la valeur de l'utilisateur
	Public CptErrDao As Short ' Compteur de répétition lors de la récupération d'une erreur lors d'une manipulation de base de données
	Public FlgBeepAttenteReseau As Boolean
	Public Const IdNbEssaiRecupErreurDoublon As Short = 10
	Public sHostPrecedent As String

	'le code d'erreur des messages SisWelcome ayant des PV et pas d'écrans
	Public Const IdErreurSelEnrTbMessageEtEnr0 As Short = 0

	'le code d'erreur des messages SisWelcome n'ayant pas de PV à afficher
	Public Const IdErreurSelEnrTbMessage As Short = 1

	'le code d'erreur des PV dont la table est vide
	Public Const IdErreurSelEnrTbEnr0 As Short = 2

	'le code d'erreur des messages provenant d'autres sources que SisWelcome
	Public Const IdErreurSelEnrTb As Short = 3

	''' <summary>
	''' Waits by calling Idle with dbRefreshCache 20000 times, so the pause also refreshes the
	''' engine's cached view of the shared database before ouverture_base retries.
	''' </summary>
	Public Sub attente_reseau()
		Dim cpt As Short
		If beep_attente_reseau Then
			sp_beep()
		End If
		For cpt = 1 To 20000
			DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		Next
	End Sub

	''' <summary>
	''' Compacts the database through a temporary file named after it, for example "c:\d\base.mdb"
	''' goes through "c:\d\base.tmp" and "c:\d\base.old"; the name must end in a three-character
	''' extension because the last three characters are replaced.
	''' </summary>
	Public Sub compacte_base(ByRef nom As String)
		'faire la compaction de la base

		On Error Resume Next
		' A leftover .tmp from an earlier run is deleted first, because CompactDatabase cannot
		' write to an existing target file; errors are ignored here.
		If System.IO.File.Exists(Left(nom, Len(nom) - 3) & "tmp") Then Kill(Left(nom, Len(nom) - 3) & "tmp")
		On Error GoTo 0
		DAODBEngine_definst.CompactDatabase(nom, Left(nom, Len(nom) - 3) & "tmp", , DAO.DatabaseTypeEnum.dbDecrypt)
		If Err.Number = 0 Then
			' The original is renamed to .old before the compacted .tmp takes its name, and it is
			' deleted only after the swap, so a copy of the data exists at every step.
			Rename(nom, Left(nom, Len(nom) - 3) & "old")
			Rename(Left(nom, Len(nom) - 3) & "tmp", nom)
			Kill(Left(nom, Len(nom) - 3) & "old")
		End If

	End Sub

	''' <summary>
	''' Returns a text listing structural differences between nom1 (current base) and nom2
	''' (reference base): tables of nom1 missing in nom2, fields missing on either side.
	''' Record-level differences are not returned; they are written to compare.tmp, one line per
	''' table of nom2.
	''' </summary>
	Public Function compare_base(ByRef nom2 As String, ByRef nom1 As String) As String
		'faire la comparaison de 2 bases dont les noms sont en parametres.
		'nom 1 est la base en cours
		'nom 2 est la base etalon
		'on verifie que toutes les tables et champs existe dans les 2 bases
		'on verifie que dans les bases le meme nombre d'enregistrements existent.

		Dim rc1, rc2 As DAO.Recordset
		Dim cpt2, cpt, cpt3, cpt4 As Short
		Dim txt, erreur As String
		Dim db1, db2 As DAO.Database


		'on verifie que toutes les tables et champs contenu dans la base 1 existent dans la base 2.
		compare_base = ""
		db1 = BaseUtil.zzzWork.OpenDatabase(nom1)
		db2 = BaseUtil.zzzWork.OpenDatabase(nom2)

		For cpt = 0 To db1.TableDefs.Count - 1
			If (db1.TableDefs(cpt).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				For cpt2 = 0 To db2.TableDefs.Count - 1
					If db1.TableDefs(cpt).Name = db2.TableDefs(cpt2).Name Then Exit For
				Next cpt2
				' When no Exit For occurs, the For loop leaves cpt2 at Count, so with 5 tables
				' cpt2 ends at 5 > 4 and the table is reported as missing.
				If cpt2 > db2.TableDefs.Count - 1 Then
					compare_base = compare_base & "Table " & db1.TableDefs(cpt).Name & " non trouvée dans base " & nom2 & vbCrLf
				Else
					rc1 = db1.OpenRecordset(db1.TableDefs(cpt).Name, DAO.RecordsetTypeEnum.dbOpenTable)
					rc2 = db2.OpenRecordset(db2.TableDefs(cpt2).Name, DAO.RecordsetTypeEnum.dbOpenTable)
					For cpt2 = 0 To rc1.Fields.Count - 1
						For cpt3 = 0 To rc2.Fields.Count - 1
							If rc1.Fields(cpt2).Name = rc2.Fields(cpt3).Name Then Exit For
						Next cpt3
						If cpt3 > rc2.Fields.Count - 1 Then
							compare_base = compare_base & "Champ " & rc1.Fields(cpt2).Name & " non trouvé dans table " & rc2.Name & " dans base " & nom2 & vbCrLf
						End If
					Next cpt2
				End If

			End If
		Next cpt


		'on verifie que toutes les tables et champs contenus dans la base 2 existent dans la base 1.
		For cpt = 0 To db2.TableDefs.Count - 1
			If (db2.TableDefs(cpt).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				For cpt2 = 0 To db1.TableDefs.Count - 1
					If db2.TableDefs(cpt).Name = db1.TableDefs(cpt2).Name Then Exit For
				Next cpt2
				' Tables present only in nom2 are not reported in this pass; the file pass below
				' writes "n'existe pas" for them instead.
				If cpt2 > db1.TableDefs.Count - 1 Then
				Else
					rc1 = db1.OpenRecordset(db1.TableDefs(cpt2).Name, DAO.RecordsetTypeEnum.dbOpenTable)
					rc2 = db2.OpenRecordset(db2.TableDefs(cpt).Name, DAO.RecordsetTypeEnum.dbOpenTable)
					For cpt2 = 0 To rc2.Fields.Count - 1
						For cpt3 = 0 To rc1.Fields.Count - 1
							If rc2.Fields(cpt2).Name = rc1.Fields(cpt3).Name Then Exit For
						Next cpt3
						If cpt3 > rc1.Fields.Count - 1 Then
							compare_base = compare_base & "Nouveau Champ " & rc2.Fields(cpt2).Name & " trouvé dans table " & rc2.Name & " dans base " & nom2 & vbCrLf
						End If
					Next cpt2
				End If
			End If
		Next cpt

		'on verifie que la meme difference est dans le fichier impression.
		On Error Resume Next
		Kill("compare.tmp")
		On Error GoTo 0
		' File number 1 and the relative name compare.tmp are used, so the file lands in the
		' current directory and number 1 must not already be open elsewhere.
		FileOpen(1, "compare.tmp", OpenMode.Output)
		For cpt = 0 To db2.TableDefs.Count - 1
			txt = ""
			If (db2.TableDefs(cpt).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				For cpt2 = 0 To db1.TableDefs.Count - 1
					If db2.TableDefs(cpt).Name = db1.TableDefs(cpt2).Name Then Exit For
				Next cpt2
				If cpt2 > db1.TableDefs.Count - 1 Then
					txt = "La table " & db2.TableDefs(cpt).Name & " n'existe pas " & vbCrLf
				Else
					rc1 = db1.OpenRecordset(db1.TableDefs(cpt2).Name, DAO.RecordsetTypeEnum.dbOpenTable)
					rc2 = db2.OpenRecordset(db2.TableDefs(cpt).Name, DAO.RecordsetTypeEnum.dbOpenTable)
					' Both tables must have an index named "num"; the record comparison below
					' depends on both sides being read in ascending num order.
					rc1.Index = "num"
					rc2.Index = "num"
					txt = ""
					If rc1.RecordCount <> rc2.RecordCount Then
						txt = "La table " & db2.TableDefs(cpt).Name & " n'a pas le meme nombre d'enregistrements que la table " & db1.TableDefs(cpt2).Name & " - " & rc2.RecordCount & " - " & rc1.RecordCount & vbCrLf
					End If

					On Error Resume Next
					' Merge of two sorted streams. With num 1,2,4 in rc1 and 1,3,4 in rc2: 1
					' matches and fields are compared by name, 2 < 3 reports 2 as extra in db1, 4
					' > 3 reports 3 as extra in db2, then 4 matches.
					Do While Not (rc1.EOF And rc2.EOF)
						If rc1.Fields("num").Value = rc2.Fields("num").Value Then
							erreur = ""
							For cpt3 = 0 To rc2.Fields.Count - 1
								For cpt4 = 0 To rc1.Fields.Count - 1
									If rc2.Fields(cpt3).Name = rc1.Fields(cpt4).Name Then Exit For
								Next cpt4
								If rc1.Fields(cpt4).Value <> rc2.Fields(cpt3).Value Then
									erreur = erreur & " - " & rc1.Fields(cpt4).Value
									erreur = erreur & " <> "
									erreur = erreur & rc2.Fields(cpt3).Value
								End If
							Next cpt3
							If erreur <> "" Then
								txt = txt & "Difference dans table " & db2.TableDefs(cpt).Name & "  ligne:" & rc1.Fields("num").Value & " - " & erreur & vbCrLf
							End If
							rc1.MoveNext()
							rc2.MoveNext()
						Else
							If rc1.Fields("num").Value > rc2.Fields("num").Value Then
								txt = txt & "Un enregistrement en plus dans base " & db2.Name & " table " & db2.TableDefs(cpt).Name & " - " & rc2.Fields("num").Value & vbCrLf
								rc2.MoveNext()
							Else
								txt = txt & "Un enregistrement en plus dans base " & db1.Name & " table " & db1.TableDefs(cpt2).Name & " - " & rc1.Fields("num").Value & vbCrLf
								rc1.MoveNext()
							End If
						End If
					Loop
				End If
			End If
			' Written for every table of nom2, so system tables and tables without differences
			' produce an empty line.
			PrintLine(1, txt)
		Next cpt
		FileClose(1)
		db1.Close()
		db2.Close()

	End Function

	''' <summary>
	''' Replaces Null in text and memo fields with an empty string and in numeric and boolean fields
	''' with 0, record by record in every non-system table of db.
	''' </summary>
	Public Sub controle_null_base(ByRef db As DAO.Database)
		'Cette procedure parcout tous les champs de toute les tables de la base et toutes les fois
		'qu'il trouve un champ ayant la valeur null, il l'initialise.
		'il passe chaque enregistrement un par un et cela peut etre un peu long.

		Dim rc1 As DAO.Recordset
		Dim cpt2, cpt3 As Short
		Dim modif As Boolean


		'parcours de toutes les tables de la base.
		'cela limite la modification quand le champ est nul uniquement aux tables normales

		For cpt2 = 0 To db.TableDefs.Count - 1
			If (db.TableDefs(cpt2).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				'on ouvre la table
				rc1 = db.OpenRecordset(db.TableDefs(cpt2).Name, DAO.RecordsetTypeEnum.dbOpenTable)

				'on controle tout les enregistrements
				Do While Not rc1.EOF
					modif = False

					'on edite la table
					rc1.Edit()
					For cpt3 = 0 To rc1.Fields.Count - 1
						'on test la valeur du champ et on l'initialise si c'est nul.
						'on test tout les types possibles
						Select Case rc1.Fields(cpt3).Type
							Case DAO.DataTypeEnum.dbText, DAO.DataTypeEnum.dbMemo
								If IsDBNull(rc1.Fields(cpt3).Value) Then
									modif = True
									rc1.Fields(cpt3).Value = ""
								End If
							' Date and long binary fields are left Null.
							Case DAO.DataTypeEnum.dbDate, DAO.DataTypeEnum.dbLongBinary
							Case DAO.DataTypeEnum.dbBoolean, DAO.DataTypeEnum.dbByte, DAO.DataTypeEnum.dbInteger, DAO.DataTypeEnum.dbLong, DAO.DataTypeEnum.dbCurrency, DAO.DataTypeEnum.dbSingle, DAO.DataTypeEnum.dbDouble
								If IsDBNull(rc1.Fields(cpt3).Value) Then
									modif = True
									rc1.Fields(cpt3).Value = 0
								End If
							' Any other field type is not touched; in debug mode execution stops
							' through sp_arret so the type can be examined.
							Case Else
								If flg_debug Then
									sp_arret(Nothing, Nothing)
								End If
						End Select

					Next cpt3
					If modif Then
						rc1.Update()
					End If
					rc1.MoveNext()
				Loop
				rc1.Close()
			End If
		Next cpt2

	End Sub


	''' <summary>
	''' Returns through tbClone an independent copy of tb, ordered like tb and positioned on its
	''' first record, leaving tb's own position unchanged.
	''' </summary>
	Public Sub OuvertureTableClone(ByRef tbClone As DAO.Recordset, ByRef tb As DAO.Recordset)

		On Error GoTo GestErreur

		Dim sErreur As String
		sErreur = "OuvertureTableClone: " & vbCrLf & _
			"   - Table: " & tb.Name & vbCrLf & _
			vbCrLf

		tbClone = tb.Clone

		' Table-type recordsets carry their order in Index, other types in Sort, so the matching
		' property is handed to BaseUtil.IndexEnr.
		If tb.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
			BaseUtil.IndexEnr(tbClone, tb.Index)
		Else
			BaseUtil.IndexEnr(tbClone, tb.Sort)
		End If

		' From here errors are ignored, so an empty clone simply stays without a current record.
		On Error Resume Next
		If Not tbClone.BOF Then
			tbClone.MoveFirst()
		End If

		Return
GestErreur:
		sErreur = sErreur & LibelleErr()
		MssgErreur(sErreur, True, True, True)

	End Sub

	''' <summary>
	''' Opens nom_table as a table-type recordset in tb; returns 0 on success or 99 after showing an
	''' error message.
	''' </summary>
	Public Function ouverture_table(ByRef db As DAO.Database, ByRef tb As DAO.Recordset, ByRef nom_table As String, Optional ByRef f_message As Object = Nothing) As Short
		Dim init_erreur, txt_message As String

		init_erreur = "Sp: ouverture_table - table: " & nom_table & vbCrLf
		cpt_err = 0

		On Error GoTo gestion_erreur
		tb = db.OpenRecordset(nom_table, DAO.RecordsetTypeEnum.dbOpenTable)
		On Error GoTo 0
		' LockEdits False gives optimistic locking: the page is locked only during Update, not
		' from Edit onward.
		tb.LockEdits = False

		ouverture_table = 0
		GoTo fin

gestion_erreur:
		' When err_dao returns True the OpenRecordset line is run again; otherwise the message is
		' built and 99 is returned.
		If err_dao(Err.Number, Err.Description, True) Then
			Resume
		End If

		' Gestion des erreurs
		txt_message = init_erreur & vbCrLf

		txt_message = txt_message & "Erreur pendant l'ouverture de la base: " & nom_table & vbCrLf
		txt_message = txt_message & erreur() & vbCrLf

		msg_defaut(txt_message, init_erreur, "Ouverture des bases", f_message)

		ouverture_table = 99
		Resume fin

fin:
		If flg_multi_utilisateur Then
			DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		End If

	End Function

	''' <summary>
	''' Returns the highest num of the table plus one, for example 41 gives 42, read from a clone so
	''' tb's position is untouched. An empty table gives 0 after StopDev.
	''' </summary>
	Private Function zzzAutoNum(ByRef tb As DAO.Recordset) As Integer
		Dim rs As DAO.Recordset
		Dim txt As String
		'-----------------------------------------------------
		' Modifi le 17/02/12

		On Error GoTo GestErreur
		zzzAutoNum = 0

		txt = "Erreur zzzAutoNum: " & vbCrLf & _
			"   - Table = " & tb.Name & vbCrLf
		rs = tb.Clone
		rs.Index = "num"

		On Error GoTo GestErreurGrosseReparation
		' Reset before the section whose errors are routed to ErrDaoNew.
		CptErrDao = 0
recup:

		If Not (rs.BOF And rs.EOF) Then

			If Not rs.BOF Then
				rs.MoveFirst()
			End If
			If Not rs.EOF Then

				rs.MoveLast()
			End If

			' With the clone ordered on the num index, MoveLast lands on the highest num value.
			zzzAutoNum = rs.Fields("num").Value + 1
		Else
			txt = txt & "Impossible de trouver le dernier n° - la table est vide" & vbCrLf
			StopDev(txt)
			zzzAutoNum = 0
		End If

		On Error GoTo GestErreur
		rs.Close()
		rs = Nothing

		Exit Function

' Errors raised between recup and rs.Close restart that section when ErrDaoNew returns True;
' otherwise the message is shown through MssgErreur.
GestErreurGrosseReparation:
		If ErrDaoNew(txt, False) Then
			Resume recup
		End If
		GoTo AffichageErreur

GestErreur:
		txt = txt & LibelleErr()
AffichageErreur:
		MssgErreur(txt, True, True, True)

	End Function

	Public Function AutoNumTb(ByRef tb As DAO.Recordset) As Integer

		Return zzzAutoNum(tb)

	End Function

	''' <summary>
	''' Returns 0 when db is opened, 1 when ctrl_fichier rejects the file, 2 when the base still
	''' fails after one repair attempt, and 99 for any other error. f_exclusif left as Nothing opens
	''' the base in shared mode.
	''' </summary>
	Public Function ouverture_base(ByRef db As DAO.Database, ByRef nom_base As String, Optional ByRef f_message As Object = Nothing, Optional ByRef f_exclusif As Object = Nothing) As Short
		Dim wait_cursor As Windows.Forms.Cursor
		Dim base_openexclusive As Boolean
		Dim init_erreur, txt_message As String
		wait_cursor = Windows.Forms.Cursor.Current

		If IsNothing(f_exclusif) Then
			base_openexclusive = False
		Else
			base_openexclusive = f_exclusif
		End If

		init_erreur = "Sp: ouverture_base - Base: " & nom_base & vbCrLf
		cpt_err = 0

		If flg_multi_utilisateur Then
			DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		End If
		' Jumps past the repair block, which is reached only through Resume bebe from the error
		' handler.
		GoTo controle_base

' Repair path: any open handle is closed, ignoring errors, then RepairDatabase runs and control
' falls through to check the file and open it again.
bebe:
		On Error Resume Next
		db.Close()
		On Error GoTo geste_erreur
		DAODBEngine_definst.RepairDatabase(nom_base)
		DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)

		On Error GoTo 0
controle_base:
		If Not ctrl_fichier(nom_base, False, Nothing) Then
			txt_message = init_erreur & vbCrLf
			txt_message = txt_message & "L'ouverture de la base " & nom_base & " est impossible" & vbCrLf & _
										"Teltarex n'a pas trouvé le fichier " & nom_base

			msg_defaut(txt_message, Nothing, "Ouverture de base", f_message)

			ouverture_base = 1
			GoTo fin
		End If

		On Error GoTo geste_erreur

		db = BaseUtil.zzzWork.OpenDatabase(nom_base, base_openexclusive)

		On Error GoTo 0

		ouverture_base = 0
		GoTo fin

geste_erreur:
		Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		' When err_dao returns True the failing statement is retried before num_err is examined.
		If err_dao(Err.Number, Err.Description, True) Then
			Resume
		End If

		' Errors 3049 and 3343 are handled by the messages as a corrupt base: the first occurrence
		' (cpt_err 0) triggers one repair, and a second occurrence returns 2.
		If num_err = 3049 Then
			If cpt_err = 0 Then
				txt_message = init_erreur & vbCrLf
				txt_message = txt_message & "La base " & nom_base & " est corrompue"
				txt_message = txt_message & vbCrLf & vbCrLf & "Teltarex va essayer de la réparer"
				cpt_err = cpt_err + 1

				msg_defaut(txt_message, Nothing, "Ouverture des bases", f_message)

				Resume bebe
			End If
			txt_message = init_erreur & vbCrLf
			txt_message = txt_message & "La base " & nom_base & " est corrompue"
			txt_message = txt_message & vbCrLf & vbCrLf & "Teltarex ne peut pas la réparer" & vbCrLf

			msg_defaut(txt_message, Nothing, "Ouverture des bases", True)

			ouverture_base = 2
			Resume fin
		End If

		If num_err = 3343 Then
			If cpt_err = 0 Then
				txt_message = init_erreur & vbCrLf
				txt_message = txt_message & "La base " & nom_base & " est corrompue"
				txt_message = txt_message & vbCrLf & vbCrLf & "Teltarex va essayer de la réparer"
				cpt_err = cpt_err + 1

				msg_defaut(txt_message, Nothing, "Ouverture des bases", f_message)

				Resume bebe
			End If
			txt_message = init_erreur & vbCrLf
			txt_message = txt_message & "La base " & nom_base & " est corrompue"
			txt_message = txt_message & vbCrLf & vbCrLf & "Teltarex ne peut pas la réparer" & vbCrLf

			msg_defaut(txt_message, Nothing, "Ouverture des bases", True)

			ouverture_base = 2
			Resume fin
		End If

		' Error 3356 is handled by the message as a base in use and is always retried after
		' attente_reseau. With max_cpt_err 5, the sixth failure shows a message and the count
		' restarts, so the open keeps being retried.
		If num_err = 3356 Then
			cpt_err = cpt_err + 1
			attente_reseau()

			If cpt_err > max_cpt_err Then
				txt_message = init_erreur & vbCrLf
				txt_message = txt_message & "La base est en cours d'utilisation" & vbCrLf & "Voulez vous répéter la demande d'ouverture maintenant ?"

				msg_defaut(txt_message, Nothing, "Ouverture des bases", True)
				cpt_err = 0
			End If
			Resume
		End If
		txt_message = init_erreur & vbCrLf
		txt_message = txt_message & "Erreur pendant l'ouverture de la base: " & nom_base & vbCrLf
		txt_message = txt_message & erreur() & vbCrLf

		msg_defaut(txt_message, Nothing, "Ouverture des bases", True)
		ouverture_base = 99
		Resume fin

fin:
		If flg_multi_utilisateur Then
			DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		End If
		' Restores the cursor saved at entry, undoing the wait cursor set by the error handler.
		Windows.Forms.Cursor.Current = wait_cursor

	End Function

	''' <summary>
	''' Recreates the .xdb file next to nom from the reference base under chemin_slash &amp;
	''' "etalon\" and records in its "tables" table every non-system table that has an index named
	''' "num".
	''' </summary>
	Public Sub creation_base_xdb(ByRef nom As String)
		Dim base_xdb2 As DAO.Database
		Dim xdb, nom2, txt As String
		Dim rc1 As DAO.Recordset
		Dim cpt, cpt2 As Short
		base_xdb2 = Nothing


		' Same extension rule as compacte_base: "c:\d\base.mdb" becomes "c:\d\base.xdb".
		xdb = Left(nom, Len(nom) - 3) & "xdb"
		On Error Resume Next
		Kill(xdb)
		On Error GoTo 0

		txt = "Création de la base " & xdb
		ecr_journal(txt)
		FileCopy(chemin_slash & "etalon\base.mdb", xdb)

		' Opened in exclusive mode; if ouverture_base returns any nonzero code, the program ends.
		If ouverture_base(base_xdb2, xdb, True, True) <> 0 Then
			End
		End If

		rc1 = base_xdb2.OpenRecordset("tables", DAO.RecordsetTypeEnum.dbOpenTable)

		For cpt = 0 To base_xdb2.TableDefs.Count - 1
			If (base_xdb2.TableDefs(cpt).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				For cpt2 = 0 To base_xdb2.TableDefs(cpt).Indexes.Count - 1
					If base_xdb2.TableDefs(cpt).Indexes(cpt2).Name = "num" Then Exit For
				Next cpt2
				' cpt2 is below Count only when the inner loop exited on an index named "num";
				' such tables get a row with dernier_num and nb_num set to -1.
				If cpt2 < base_xdb2.TableDefs(cpt).Indexes.Count Then
					rc1.AddNew()
					rc1.Fields("nom").Value = base_xdb2.TableDefs(cpt).Name
					rc1.Fields("dernier_num").Value = -1
					rc1.Fields("nb_num").Value = -1

					rc1.Update()
				End If
			End If
		Next cpt

		rc1.Close()
		base_xdb2.Close()

	End Sub

	''' <summary>
	''' Sets the active index of a table-type recordset to nom, then moves to the first record when
	''' there is one.
	''' </summary>
	Public Sub index_enr(ByRef tb As DAO.Recordset, ByRef nom As String)
		On Error GoTo ErrorHandler
		Dim init_erreur As String
		Dim wait_cursor As Windows.Forms.Cursor
		wait_cursor = Windows.Forms.Cursor.Current

		'*****************************************************************************
		' maj le 29/10/13

		init_erreur = "Sp: index_enr - Table: " & tb.Name

		On Error GoTo ErrorHandler
		tb.Index = nom

		If Not tb.BOF Then
			tb.MoveFirst()
		End If

		Windows.Forms.Cursor.Current = wait_cursor
		Exit Sub

' Resume runs the failing line again whatever err_dao returns, so the routine only exits once
' setting the index and moving succeed.
ErrorHandler:
		err_dao(Err.Number, Err.Description, Nothing)
		Resume
	End Sub
End Module
