' Loads the program's environment from INI settings into module-wide variables, opens the shared
' DAO recordsets, computes the current date stamps and day flags, and resynchronises the brand
' entries of the glossary. lec_compta_ini and lec_teltarex_ini both read the server path, rebuild
' the database file names from chemin_serveur, clamp out-of-range values and write back date_der
' from date_heure_jour, so maj_jour_heure should run first to give a current stamp.
' init_table_commun needs db_pat, db_var and db_com to be open already. Option Compare Text makes
' the string comparisons here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module bascommun
	
	'variable globale
	
	Public flg_multi_utilisateur As Boolean
	
	'base access
	Public db_loc As DAO.Database
	
	'recordset genre
	Public variable As DAO.Recordset
	Public Dossier As DAO.Recordset
	Public repertoire As DAO.Recordset
	Public aide As DAO.Recordset
	Public prestation As DAO.Recordset
	
	'fichier INI
	Public nom_base_compta As String
	Public date_jour_complet As String
	'UPGRADE_WARNING: Couldn't resolve default property of object date_heure_jour.
	Public date_heure_jour As Object
	'UPGRADE_WARNING: Couldn't resolve default property of object heure_jour.
	Public heure_jour As Object
	Public date_samedi, date_dimanche As Boolean
	'UPGRADE_NOTE: journal was upgraded to flg_journal.
	Public flg_journal As Boolean
	Public mem_min_init, mem_min As Short
	
	Public num_menu_bmp, num_ecran_bmp As Short
	Public glossaire_titre As DAO.Recordset
	Public num_glossaire, num_sous_glossaire As Short
	'preference doit etre mise à jour de fichier ini
	Public bpref(76) As Boolean
	Public vpref() As Short
	
	' initialise les tables communes
	Public Sub init_table_commun()
		
		' Each recordset is kept in a module-level variable for use elsewhere, and its source
		' database must already be open.
		bio = db_pat.OpenRecordset("bio_data", DAO.RecordsetTypeEnum.dbOpenTable)
		dessin = db_pat.OpenRecordset("dessin_data", DAO.RecordsetTypeEnum.dbOpenTable)
		b_image = db_pat.OpenRecordset("image_data", DAO.RecordsetTypeEnum.dbOpenTable)
		impaye = db_pat.OpenRecordset("impaye_data", DAO.RecordsetTypeEnum.dbOpenTable)
		paiement = db_pat.OpenRecordset("paiement_data", DAO.RecordsetTypeEnum.dbOpenTable)
		recette = db_pat.OpenRecordset("rec_data", DAO.RecordsetTypeEnum.dbOpenTable)
		variable = db_var.OpenRecordset("var_data", DAO.RecordsetTypeEnum.dbOpenTable)
		feuillet = db_pat.OpenRecordset("feuillet_data", DAO.RecordsetTypeEnum.dbOpenTable)
		Dossier = db_pat.OpenRecordset("dossier_data", DAO.RecordsetTypeEnum.dbOpenTable)
		glossaire_titre = db_com.OpenRecordset("glossaire_titre", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
		repertoire = db_com.OpenRecordset("repertoire_base", DAO.RecordsetTypeEnum.dbOpenTable)
		' No type argument is given here, so DAO picks its default recordset type for this table.
		aide = db_com.OpenRecordset("aide_base")
		prestation = db_com.OpenRecordset("ssv_prestation_base", DAO.RecordsetTypeEnum.dbOpenTable)
		
	End Sub
	
	'-----remplace ¤ par chemin_slash au debut de S
	Public Function maj_nom_base(ByRef S As String) As String
		
		' Example: S = "¤data\" gives chemin_slash followed by "data\", while a string without the
		' leading ¤ is returned unchanged.
		maj_nom_base = S
		If Len(S) > 0 Then
			If Left(S, 1) = "¤" Then
				
				maj_nom_base = chemin_slash & Mid(S, 2)
				
			End If
		End If
		
	End Function
	
	' initialise les parametres de l'environnement
	'Cette fonction est appellée une fois
	' lorsque lance le programme
	Public Sub lec_compta_ini()
		'UPGRADE_WARNING: Dim res was upgraded to res_int and has a new behavior.
		Dim res_int As Short
		Dim sect, cle As String
		
		' Any error raised while reading is skipped, and the assignment on that line does not
		' happen; normal error handling returns before the range checks.
		On Error Resume Next
		
		sect = "init" : cle = "num_medecin"
		num_medecin = LecIniVal(sect, cle)
		num_medecin_titulaire = calcul_num_medecin_titulaire(num_medecin)
		
		sect = "init" : cle = "num_menu_bmp"
		num_menu_bmp = LecIniVal(sect, cle)
		
		sect = "init" : cle = "num_ecran_bmp"
		num_ecran_bmp = LecIniVal(sect, cle)
		
		sect = "base" : cle = "chemin_serveur"
		chemin_serveur = maj_nom_base(LecIni(sect, cle))
		' File names are built by plain concatenation, so chemin_serveur must end with a path
		' separator.
		nom_base_pat = chemin_serveur & "basepat.mdb"
		nom_base_var = chemin_serveur & "basevar.mdb"
		nom_base_doc = chemin_serveur & "basedoc\"
		nom_base_com = chemin_serveur & "basecom.mdb"
		
		On Error GoTo 0
		
		' Values outside 0..20 fall back to 0, e.g. 25 becomes 0.
		If num_menu_bmp < 0 Or num_menu_bmp > 20 Then
			num_menu_bmp = 0
		End If
		If num_ecran_bmp < 0 Or num_ecran_bmp > 20 Then
			num_ecran_bmp = 0
		End If
		
		' Stores date_heure_jour as the last-run stamp, holding whatever maj_jour_heure last set.
		res_int = EnrIni(CStr(date_heure_jour), "init", "date_der")
		
	End Sub
	
	' initialise les parametres de l'environnement
	' permet de lire ou de modifier le fichier TELTAREX.INI
	' Cette fonction est appellee a chaque changement
	' utilisateur
	Public Sub lec_teltarex_ini()
		
		Dim sect, cle As String
		Dim res As String
		Dim i, s As Short
		Dim res_short As Short
		
		' verification du fichier ini
		maj_teltarex_ini()
		
		' The version is packed as major*1000 + minor, e.g. 3 and 12 give 3012.
		res_short = EnrIni(version_soft * 1000! + sous_version_soft, "options", "version")
		res_short = EnrIni(CStr(date_heure_jour), "init", "date_der")
		' nb_cpt_err is written as 100 here, before it is read back further down.
		res_short = EnrIni(100, "init", "nb_cpt_err")
		
		sect = "reseau" : cle = "multi_utilisateur"
		flg_multi_utilisateur = LecIniBool(sect, cle)
		
		sect = "init" : cle = "f_bouton"
		f_bouton = LecIniVal(sect, cle)
		
		sect = "init" : cle = "num_medecin"
		num_medecin = LecIniVal(sect, cle)
		num_medecin_titulaire = calcul_num_medecin_titulaire(num_medecin)
		
		sect = "init" : cle = "f_consult"
		f_consult = LecIniVal(sect, cle)
		
		sect = "init" : cle = "f_loupe_texte"
		f_loupe_texte = LecIniBool(sect, cle)
		
		sect = "init" : cle = "f_loupe_prescription"
		f_loupe_prescription = LecIniBool(sect, cle)
		
		sect = "init" : cle = "num_menu_bmp"
		num_menu_bmp = LecIniVal(sect, cle)
		
		sect = "init" : cle = "num_ecran_bmp"
		num_ecran_bmp = LecIniVal(sect, cle)
		
		sect = "init" : cle = "mem_min"
		mem_min_init = LecIniVal(sect, cle)
		' Floor of 20, e.g. 5 becomes 20, while larger values are kept.
		If mem_min_init < 20 Then
			mem_min_init = 20
		End If
		
		sect = "init" : cle = "journal"
		flg_journal = LecIniBool(sect, cle)
		
		sect = "init" : cle = "nb_cpt_err"
		max_cpt_err = LecIniVal(sect, cle)
		' Zero falls back to 100.
		If max_cpt_err = 0 Then
			max_cpt_err = 100
		End If
		
		sect = "base" : cle = "chemin_local"
		chemin_local = maj_nom_base(LecIni(sect, cle))
		
		sect = "base" : cle = "chemin_serveur"
		chemin_serveur = maj_nom_base(LecIni(sect, cle))
		nom_base_pat = chemin_serveur & "basepat.mdb"
		nom_base_var = chemin_serveur & "basevar.mdb"
		nom_base_doc = chemin_serveur & "basedoc\"
		nom_base_com = chemin_serveur & "basecom.mdb"
		' Only basesemp is taken from the local path, and nom_base_compta is a prefix with no
		' extension.
		nom_base_med = chemin_local & "basesemp.mdb"
		nom_base_compta = chemin_serveur & "compt"
		
		For i = 0 To 3
			' Str adds a leading space for non-negative numbers, so the keys read are
			' "para_glossaire 0" to "para_glossaire 3".
			sect = "glossaire" : cle = "para_glossaire" & Str(i)
			para_glossaire(i) = LecIniVal(sect, cle)
		Next
		
		For i = 0 To 3
			sect = "pense_bete" : cle = "para_pensebete" & Str(i)
			para_pensebete(i) = LecIniVal(sect, cle)
		Next
		
		' bpref(76) holds 77 flags, read from keys "pref 0" to "pref 76".
		For s = 0 To UBound(bpref)
			sect = "preference" : cle = "pref" & Str(s)
			bpref(s) = LecIniBool(sect, cle)
		Next
		' vpref(s) comes from key pref s+40, e.g. vpref(0) from "pref 40", so keys from 40 on are
		' read both as flags above and as numbers here, and vpref must already be allocated.
		For s = 0 To UBound(vpref)
			sect = "preference" : cle = "pref" & Str(s + 40)
			vpref(s) = LecIniVal(sect, cle)
		Next
		' A zero second value defaults to 200.
		If vpref(1) = 0 Then
			vpref(1) = 200
		End If
		
		If num_menu_bmp < 0 Or num_menu_bmp > 20 Then
			num_menu_bmp = 0
		End If
		If num_ecran_bmp < 0 Or num_ecran_bmp > 20 Then
			num_ecran_bmp = 0
		End If
		
		sect = "ampi" : cle = "DateModifAmpi"
		' When the key is empty, a fixed default date is used and written back so later reads find
		' it.
		res = LecIni(sect, cle, , , False)
		If res = "" Then
			res = "01/01/2001"
			res_short = EnrIni(res, "ampi", "DateModifAmpi")
		End If
		
		beep_attente_reseau = bpref(5)
		
		
		'Si module comptabilr alors forcer le mono utilisateur
		If nom_logiciel = "Comptabilité" Then
			' This overrides the multi_utilisateur setting read above, so the accounting module
			' always runs single-user.
			flg_multi_utilisateur = False
		End If
		
	End Sub
	
	'---mise a jour de la date et de l'heure
	Public Sub maj_jour_heure()
		
		' date_jour is set only when empty, so a date chosen elsewhere is kept while the time is
		' refreshed on every call.
		If date_jour = "" Then
			date_jour = VB6.Format(Now, "dd/mm/yyyy")
		End If
		heure_jour = VB6.Format(Now, "hh:mm:ss")
		date_heure_jour = date_jour & " " + heure_jour
		date_jour_complet = VB6.Format(date_jour, " d mmmm yyyy")
		
		Dim j As String
		' determine les samedi et dimanche
		j = VB6.Format(date_jour, "Dddd dd mmmm yyyy")
		' The long day name follows the current culture, and with French names the first six
		' letters identify Saturday and Sunday.
		If Left(j, 6) = "samedi" Then
			date_samedi = True
		Else
			date_samedi = False
		End If
		If Left(j, 6) = "dimanc" Then
			date_dimanche = True
		Else
			date_dimanche = False
		End If
		' Eight fixed day-month pairs, in any year, also set date_dimanche so those days are
		' handled like Sundays, and date_samedi is left as computed.
		If DateAndTime.Day(CDate(date_jour)) = 1 And Month(CDate(date_jour)) = 1 Then
			date_dimanche = True
		End If
		If DateAndTime.Day(CDate(date_jour)) = 1 And Month(CDate(date_jour)) = 5 Then
			date_dimanche = True
		End If
		If DateAndTime.Day(CDate(date_jour)) = 8 And Month(CDate(date_jour)) = 5 Then
			date_dimanche = True
		End If
		If DateAndTime.Day(CDate(date_jour)) = 14 And Month(CDate(date_jour)) = 7 Then
			date_dimanche = True
		End If
		If DateAndTime.Day(CDate(date_jour)) = 15 And Month(CDate(date_jour)) = 8 Then
			date_dimanche = True
		End If
		If DateAndTime.Day(CDate(date_jour)) = 1 And Month(CDate(date_jour)) = 11 Then
			date_dimanche = True
		End If
		If DateAndTime.Day(CDate(date_jour)) = 11 And Month(CDate(date_jour)) = 11 Then
			date_dimanche = True
		End If
		If DateAndTime.Day(CDate(date_jour)) = 25 And Month(CDate(date_jour)) = 12 Then
			date_dimanche = True
		End If
		
	End Sub
	
	'---preparation de la base glossaire + cour_marque
	Public Sub maj_marque_glossaire()
		
		Dim a As String
		Dim nb_num_glo As Short
		Dim rec As DAO.Recordset
		Dim enr As DAO.Recordset
		Dim nom As DAO.Field
		
		On Error GoTo err_
		' cour_marque comes from db_com and glossaire from db_loc, so both must be open.
		rec = db_com.OpenRecordset("cour_marque", DAO.RecordsetTypeEnum.dbOpenTable)
		enr = db_loc.OpenRecordset("glossaire", DAO.RecordsetTypeEnum.dbOpenTable)
		Call index_enr(rec, "nom")
		Call index_enr(enr, "num_glossaire")
		
		' First pass: walk the group-6 glossary rows in index order, stopping at the first row of
		' another group.
		enr.Seek("=", 6)
		Do While Not (enr.EOF Or enr.NoMatch)
			If enr.Fields("num_glossaire").Value <> 6 Then
				Exit Do
			End If
			a = CStr(enr.Fields("resultat").Value)
			If Len(a) > 4 Then
				' Only values shaped like <<name>> with at least one inner character are
				' processed, e.g. "<<ABC>>" has length 7 and Mid(a, 3, 3) yields ABC, the key
				' looked up in cour_marque.
				If Mid(a, 1, 2) = "<<" And Mid(a, Len(a) - 1, 2) = ">>" Then
					rec.Seek("=", Mid(a, 3, Len(a) - 4))
					' Rows with no matching mark, or with an interne mark, are deleted, and the
					' rest are rewritten with the name as stored in cour_marque and sub-group 1.
					If rec.NoMatch Then
						Call delete_enr(enr)
					Else
						If rec.Fields("interne").Value = True Then
							Call delete_enr(enr)
						Else
							Call edit_enr(enr)
							a = CStr(rec.Fields("nom").Value)
							Call cnt_txt(enr, "nom", "<<" & a & ">>")
							enr.Fields("resultat").Value = "<<" & a & ">>"
							enr.Fields("num_glossaire").Value = 6
							enr.Fields("num_sous_glossaire").Value = 1
							Call update_enr(enr, False)
						End If
					End If
				End If
			End If
			enr.MoveNext()
		Loop 
		
		Call index_enr(enr, "num")
		' The highest num plus one gives the next free number for added rows.
		enr.MoveLast()
		nb_num_glo = enr.Fields("num").Value + 1
		Call index_enr(rec, "num")
		If Not (rec.EOF And rec.BOF) Then
			rec.MoveFirst()
		End If
		Call index_enr(enr, "num_glossaire-nom")
		' Second pass: for each non-internal mark in num order, add a group-6 row when none
		' exists, else delete further rows with the same key.
		Do While Not rec.EOF
			nom = enr.Fields("nom")
			If Not rec.Fields("interne").Value Then
				a = CStr(rec.Fields("nom").Value)
				' The key is cut to the size of the nom field, so long names match the stored,
				' shortened value.
				enr.Seek("=", 6, Left("<<" & a & ">>", nom.Size))
				If enr.NoMatch Then
					Call addnew_enr(enr)
					Call cnt_txt(enr, "nom", "<<" & a & ">>")
					enr.Fields("resultat").Value = "<<" & a & ">>"
					enr.Fields("num").Value = nb_num_glo
					enr.Fields("num_glossaire").Value = 6
					enr.Fields("num_sous_glossaire").Value = 1
					Call update_enr(enr)
					nb_num_glo = nb_num_glo + 1
				Else
					' The matched row is kept, and the following rows with the same group and name
					' are deleted.
					enr.MoveNext()
					Do While Not enr.EOF
						If enr.Fields("num_glossaire").Value <> 6 Or enr.Fields("nom").Value <> Left("<<" & a & ">>", nom.Size) Then
							Exit Do
						End If
						Call delete_enr(enr)
						enr.MoveNext()
					Loop 
				End If
			End If
			rec.MoveNext()
		Loop 
		
		rec.Close()
		enr.Close()
		Exit Sub
err_: 
		' After err_dao runs, Resume executes the failing statement again.
		Call err_dao(Err.Number, Err.Description)
		Resume 
		
	End Sub
End Module
