' Searches the medicine database for products, DCI labels and LPP entries, and maps CIP and LPP
' codes to product numbers. Each query builds a table, a field list and a WHERE clause and passes
' them to SQL.SqlSelect on db_med. The public routines filter the DAO recordsets using shared
' flags such as FlgRetire, FlgHopital, FlgClasseSemp and FlgDev. They add labels to a list control
' and store record numbers as item data. They then extend the search to the t0G, t0H and t0I
' tables through RechercheHomeopatieParLibelle. initialiserVidal must run first, and Option
' Compare Text makes every string comparison here case-insensitive, including the label sort.
Option Compare Text
Imports DAO
Imports Teleservices.SQL
Imports CommunicationLibrary
Imports Microsoft.VisualBasic.Compatibility
Partial Class VidalOrdonnanceIntegre
	Implements Vidal_interface
	
	Private Abstract As DAO.Recordset
	
	''' <summary>
	''' Opens the medicine base and its abstract base, then writes each opened database's Name back
	''' into its path variable, so later code uses the name as the database reports it.
	''' </summary>
	Public Sub initialiserVidal() Implements Vidal_interface.initialiserVidal
		Teleservices.BaseUtil.OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
		NomCompletBaseMed = db_med.Name
		Teleservices.BaseUtil.OuvertureBase(db_med_abs, NomCompletBaseMedAbstract, False, False, False, "")
		NomCompletBaseMedAbstract = db_med_abs.Name
	End Sub
	
	Private Function rRechercheProduitParLibelle(ByRef libelle As String, ByRef idproduit As Short, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Boolean = False) As DAO.Recordset
		Dim fields, table, where, order As String
		order = ""
		table = "t4b"
		fields = "num,f2,f8,fp,fRetire,fClasseSemp,fHopital," & f_cache
		' CalculWhereLibelle gets True for any idproduit other than 1 and False for 1; fp,
		' fRetire, fHopital, fClasseSemp and f_cache are fetched because the caller filters and
		' labels rows with them.
		where = BBasFrmOrdonnance.CalculWhereLibelle(libelle, "f2", idproduit <> 1)
		rRechercheProduitParLibelle = SQL.SqlSelect(db_med, table, where, order, fields, "", "", 0, False)
	End Function
	
	Private Function rRechercheDcParLibelle(ByRef libelle As String, ByRef idproduit As Short, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Boolean = False) As DAO.Recordset
		Dim fields, table, where, order As String
		order = ""
		fields = "t4b.fLibelleDci , t4b.num"
		table = " t4b"
		where = BBasFrmOrdonnance.CalculWhereLibelle(libelle, "t4b.fLibelleDci", False)
		' fFlgDci is appended as a bare boolean condition, so only rows with that flag set match,
		' and they come back sorted by label.
		where = where & " and t4b.fFlgDci "
		order = "t4b.fLibelleDci"
		rRechercheDcParLibelle = SQL.SqlSelect(db_med, table, where, order, fields, "", "", 0, False)
	End Function
	
	Public Sub RechercheProduitParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheProduitParLibelle
		
		Dim pcod As Integer
		Dim i, j As Integer
		Dim result_fp As DAO.Recordset
		Dim strLabel, strtemp As String
		Dim tri_lib() As String
		Dim tri_num() As Integer
		Dim tri_lab() As String
		Dim InsertCode As Integer
		
		result_fp = rRechercheProduitParLibelle(SRecherche, idproduit)
		' Each array starts with a single empty slot at index 0 (0 for tri_num) until a row is
		' kept; the guard before filling the list relies on that.
		ReDim tri_lib(0)
		ReDim tri_num(0)
		ReDim tri_lab(0)
		j = 0
		Do While Not result_fp.EOF
			' remplire une liste pour trier les libelle avant de les afficher
			If FlgNewRecherche Then GoTo FinRecherche
			' Rows rejected here, or by MedicamentEtranger below, leave their branch empty and
			' fall through to Suivant, so j does not count them.
			If FlgRechercheSpecialiteHumaineSeulement And Left(result_fp.Fields("fClasseSemp").Value, 1) <> "1" Then
			Else
				If MedicamentEtranger(result_fp.Fields("f2").Value) Then
				Else
					pcod = result_fp.Fields("fp").Value
					
					If idproduit = 0 Then
						
						' For product searches only fp codes 0, 1, 2 and 4 are kept; retired and
						' hospital-only rows are dropped unless FlgRetire or FlgHopital is set.
						If pcod <> 0 And pcod <> 4 And pcod <> 2 And pcod <> 1 Then GoTo Suivant
						If Not FlgRetire And result_fp.Fields("fretire").Value Then GoTo Suivant
						If Not FlgHopital And result_fp.Fields("fhopital").Value Then GoTo Suivant
						If result_fp.Fields("fClasseSemp").Value.length > 0 Then
							' The first character of fClasseSemp indexes FlgClasseSemp after
							' subtracting 49, the code of '1': class '1' reads slot 0, class '3'
							' reads slot 2. An empty class skips this test.
							If Not FlgClasseSemp(Asc(result_fp.Fields("fClasseSemp").Value) - 49) Then GoTo Suivant
						End If
						
					ElseIf idproduit = 1 Then
						' DCI searches keep only fp code 8.
						If pcod <> 8 Then GoTo Suivant
						
					Else
						Call StopDev("")
					End If
					
					' The three arrays grow together, so index j holds the sort key (raw f2), the
					' record number and the display label of the same row.
					ReDim Preserve tri_lib(j)
					ReDim Preserve tri_num(j)
					ReDim Preserve tri_lab(j)
					tri_lib(j) = result_fp.Fields("f2").Value
					tri_num(j) = result_fp.Fields("num").Value
					If idproduit = 1 Then
						strtemp = ModifLibelleDci(result_fp.Fields("f2").Value)
						tri_lab(j) = strtemp & "   ( DCI ) "
					Else
						strLabel = result_fp.Fields("f2").Value
						' Prefixes stack: a row that is both retired and hospital-only shows the
						' HOS marker in front of the NC marker. Prefixes change only the label,
						' never the sort key.
						If result_fp.Fields("fRetire").Value Then strLabel = "   *** NC *** " & strLabel
						If result_fp.Fields("fHopital").Value Then strLabel = "   *** HOS ***" & strLabel
						tri_lab(j) = strLabel
					End If
					If FlgDev Then tri_lab(j) = tri_lab(j) & " ( " & result_fp.Fields("num").Value & " )"
					' Rows flagged by f_cache are indented by five spaces, after any dev suffix
					' has been added.
					If result_fp.Fields(f_cache).Value Then tri_lab(j) = "     " & tri_lab(j)
					
					j = j + 1
				End If
			End If
Suivant:
			' The cap is checked after every row, kept or skipped, against the count of kept rows;
			' a listCountMax of 0 or less means no cap.
			If listCountMax > 0 And j >= listCountMax Then Exit Do
			result_fp.MoveNext()
		Loop 
		'tri avant de rentrer les données
		i = 1
		' Gnome sort on tri_lib that swaps all three arrays in step, then steps back to recheck
		' the moved entry but never below 1, so i - 1 stays valid. For B, C, A: i=1 is fine; at
		' i=2 A<C, giving B, A, C and i=1; A<B gives A, B, C; i then climbs to 3 and the loop
		' ends.
		Do While i <= UBound(tri_lib)
			If tri_lib(i) < tri_lib(i - 1) Then
				strLabel = tri_lib(i)
				tri_lib(i) = tri_lib(i - 1)
				tri_lib(i - 1) = strLabel
				
				InsertCode = tri_num(i)
				tri_num(i) = tri_num(i - 1)
				tri_num(i - 1) = InsertCode
				
				strLabel = tri_lab(i)
				tri_lab(i) = tri_lab(i - 1)
				tri_lab(i - 1) = strLabel
				
				If i > 1 Then i = i - 1
			Else
				i = i + 1
			End If
		Loop 
		' With no kept row, tri_num(0) is still 0 from ReDim, and the list is left untouched.
		If tri_num(0) > 0 Then
			For i = 0 To UBound(tri_lib)
				j = liste.items.add(tri_lab(i))
				' Each item carries the row's num as item data.
				VB6.SetItemData(liste, j, tri_num(i))
			Next 
		End If
		' nbRecord grows by the list's full count, including items that were already in it before
		' this call.
		nbRecord = nbRecord + liste.items.Count
		
		' Unless this is a DCI search, t0G, t0H and t0I are searched in that order, each one only
		' while the list is still below listCountMax.
		If FlgAvecHomeo And idproduit <> 1 Then
			If listCountMax > 0 And liste.items.Count >= listCountMax Then GoTo FinRecherche
			RechercheHomeopatieParLibelle(SRecherche, "t0G", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And liste.items.Count >= listCountMax Then GoTo FinRecherche
			RechercheHomeopatieParLibelle(SRecherche, "t0H", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And liste.items.Count >= listCountMax Then GoTo FinRecherche
			RechercheHomeopatieParLibelle(SRecherche, "t0I", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
		End If
		
FinRecherche:
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	Public Sub RechercheDcParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheDcParLibelle
		Dim i As Integer
		Dim result_dc As DAO.Recordset
		Dim Id As Integer
		
		result_dc = rRechercheDcParLibelle(SRecherche, idproduit)
		' Rows are added in the query's label order with no filtering and no listCountMax cap; the
		' cap applies only before each table search below.
		For i = 0 To result_dc.RecordCount - 1
			Id = liste.items.add(result_dc.Fields("fLibelleDci").Value)
			VB6.SetItemData(liste, Id, result_dc.Fields("num").Value)
			result_dc.MoveNext()
		Next 
		nbRecord = nbRecord + liste.items.Count
		
		If FlgAvecHomeo And idproduit <> 1 Then
			If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit Sub
			RechercheHomeopatieParLibelle(SRecherche, "t0G", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit Sub
			RechercheHomeopatieParLibelle(SRecherche, "t0H", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit Sub
			RechercheHomeopatieParLibelle(SRecherche, "t0I", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
		End If
		
	End Sub
	
	Private Function rRechercheLPPParLibelle(ByRef libelle As String, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset
		Dim fields, table, where, order As String
		order = ""
		table = "t4E"
		fields = "f0,f1,f3,f5,f6"
		' Prefix match using the DAO '*' wildcard on the accent-treated text, with single quotes
		' doubled: for input abc the clause is t4E.f1 LIKE 'abc*', if trtaccentforlike leaves it
		' unchanged.
		where = "t4E.f1 LIKE '" & Replace(trtaccentforlike(libelle), "'", "''") & "*" & "'"
		rRechercheLPPParLibelle = SQL.SqlSelect(db_med, table, where, order, fields, "", "", TempsExecuteSql, False)
	End Function
	
	Public Sub RechercheLPPParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheLPPParLibelle
		Dim result_t4E As DAO.Recordset
		result_t4E = rRechercheLPPParLibelle(SRecherche, FlgTriPrix)
		' The recordset is passed with True as the first argument and is closed here once
		' RechercheUVLPPParLibelle returns.
		RechercheUVLPPParLibelle(True, liste, FlgTriPrix, nbRecord, FlgRechercheSpecialiteHumaineSeulement, FlgAvecHomeo, result_t4E, SRecherche, listCountMax)
		result_t4E.Close()
		result_t4E = Nothing
	End Sub
	
	Public Function getNumProduitParLPP(ByVal lpp As Integer) As Integer
		Dim i As Integer
		Dim fields As String
		Dim table As String
		Dim where As String
		Dim result_t4E As DAO.Recordset
		Dim code_produit As Long
		Dim result_t4k As DAO.Recordset
		Dim num_produit As Integer
		
		
		table = "t4E"
		fields = "f0,f1,f3,f5"
		' The LPP code is compared as quoted text, and only the current (first) t4E row is used.
		where = "t4E.f4 = '" & lpp & "'"
		result_t4E = SQL.SqlSelect(db_med, table, where, "", fields, "", "", 0, False)
		
		table = "t4k"
		fields = "f0"
		where = "t4k.f1 = " & result_t4E.Fields("f0").Value
		code_produit = result_t4E.Fields("f0").Value
		' t4k is matched on its f1 column against the t4E f0 value; the t4k f0 found is then
		' matched against t00.f1.
		result_t4k = SQL.SqlSelect(db_med, table, where, "", fields, "", "", i, True)
		
		' With no link row, or no product row below, the result stays 0.
		If result_t4k.EOF Then
			result_t4E.MoveNext()
			GoTo Fin
		End If
		
		table = "t00"
		If FlgDev Then
			fields = "num , f3, fd, fg, fs, fprixucd, fRetire, fClasseSemp, fHopital, " & f_cache
		Else
			fields = "num , f3, fg, fs, fprixucd, fRetire, fClasseSemp, fHopital, " & f_cache
		End If
		where = "t00.f1 = '" & result_t4k.Fields("f0").Value & "'"
		result_t4k.Close()
		result_t4k = Nothing
		result_t4k = SQL.SqlSelect(db_med, table, where, "", fields, "", "", i, True)
		If result_t4k.EOF Then result_t4E.MoveNext() : GoTo Fin
		' CShort(4) & num concatenates text, and the result is converted back to Integer: a num of
		' 123 gives 4123.
		num_produit = CShort(4) & result_t4k.Fields("num").Value
		
Fin: 
		result_t4E.Close()
		result_t4E = Nothing
		result_t4k.Close()
		result_t4k = Nothing
		getNumProduitParLPP = num_produit
	End Function
	
	Public Function getNumProduitParCIP(ByVal cip As String) As Integer Implements Vidal_interface.getNumProduitParCIP
		Dim fields As String
		Dim table As String
		Dim where As String
		Dim order As String
		Dim TempsExecuteSQL As Integer
		Dim result_t4b As DAO.Recordset
		Dim num_produit As Integer
		
		order = ""
		table = "t4b"
		fields = "num , f0,f2,fs,fg,fLibelleDci," & f_cache
		where = "t4b.f3 = '" & Replace(cip, "'", "''") & "'"
		result_t4b = SQL.SqlSelect(db_med, table, where, order, fields, "", "", TempsExecuteSQL, False)
		
		If Not result_t4b Is Nothing Then
			' An empty result is closed and set to Nothing, so the next test treats it the same as
			' no result.
			If result_t4b.EOF Then
				
				result_t4b.Close()
				result_t4b = Nothing
				
			End If
		End If
		' -1 is returned when SqlSelect gave Nothing or no row; otherwise "1" is concatenated
		' before num, so a num of 57 gives 157.
		num_produit = -1
		If Not (result_t4b Is Nothing) Then
			num_produit = CShort(1) & result_t4b.Fields("num").Value
			result_t4b.Close()
			result_t4b = Nothing
		End If
		getNumProduitParCIP = num_produit
		
	End Function
	
	Private Function rRechercheUVParCIP(ByRef cip As String, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset
		Dim fields, table, where, order As String
		order = ""
		table = "t00"
		If FlgDev Then
			fields = "num , f3,fd,fg,fs , fprixucd , fRetire ,fClasseSemp,fHopital," & f_cache
		Else
			fields = "num , f3,fg,fs , fprixucd , fRetire ,fClasseSemp,fHopital," & f_cache
		End If
		' A code matches either the fd or the f2 column of t00; fd is fetched only in dev mode.
		where = "t00.fd = '" & Replace(cip, "'", "''") & "' or t00.f2 = '" & Replace(cip, "'", "''") & "'"
		rRechercheUVParCIP = SQL.SqlSelect(db_med, table, where, order, fields, "", "", TempsExecuteSql, False)
	End Function
	
	Private Function rRechercheT0GHIParCIP(ByRef cip As String, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset
		Dim fields, table, where, order As String
		order = ""
		table = "t0G"
		If FlgDev Then
			fields = "num , f3,fd,fg," & f_cache
		Else
			fields = "num , f3,fg," & f_cache
		End If
		where = "t0G.fd = '" & Replace(cip, "'", "''") & "'"
		rRechercheT0GHIParCIP = SQL.SqlSelect(db_med, table, where, order, fields, "", "", TempsExecuteSql, False)
		' Falls back to t0H, then to t0I, only when SqlSelect returned Nothing; a recordset with
		' no rows is returned as is, without trying the next table.
		If rRechercheT0GHIParCIP Is Nothing Then
			table = "t0H"
			where = "t0H.fd = '" & Replace(cip, "'", "''") & "'"
			rRechercheT0GHIParCIP = SQL.SqlSelect(db_med, table, where, order, fields, "", "", TempsExecuteSql, False)
			If rRechercheT0GHIParCIP Is Nothing Then
				table = "t0I"
				where = "t0I.fd = '" & Replace(cip, "'", "''") & "'"
				rRechercheT0GHIParCIP = SQL.SqlSelect(db_med, table, where, order, fields, "", "", TempsExecuteSql, False)
			End If
		End If
	End Function
	
	Private Function rRechercheT4bParCodeSpecialite(ByRef codeSpecialite As String, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset
		Dim fields, table, where, order As String
		order = ""
		table = "t4b"
		fields = "num , f2,fs,fg,fLibelleDci," & f_cache
		' Matches t4b rows whose f0 equals the specialty code, with single quotes doubled.
		where = "t4b.f0 = '" & Replace(codeSpecialite, "'", "''") & "'"
		rRechercheT4bParCodeSpecialite = SQL.SqlSelect(db_med, table, where, order, fields, "", "", TempsExecuteSql, False)
	End Function
End Class
