' Lists medicines in list boxes and builds the DAO queries behind those searches. The public
' searches go by therapeutic class, by class number or by therapeutic intention. Each query
' builder assembles a join, a where, an order and a field list, passes them to SqlSelect, and
' returns the open recordset. Callers walk the rows by RecordCount and MoveNext, then close the
' recordset. Option Compare Text makes every string comparison in this file case-insensitive.
Option Compare Text
Imports System.Runtime.InteropServices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Class VidalOrdonnanceIntegre
	Implements Vidal_interface

#Region "Classe Vidal"

	''' <summary>
	''' Returns the record count, not the number of items listed. With triParPrixUCD, rows with
	''' fprixucd of 0 are listed after the priced ones. An idTypeMedLoc other than 1 to 4 leaves
	''' the list cleared and returns 0.
	''' </summary>
	Public Function RechercheMedicamentParClasse(ByRef classe As String, ByRef liste As ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer Implements Vidal_interface.RechercheMedicamentParClasse

		' rec stays Nothing when idTypeMedLoc matches no branch, so the close block at the end is
		' skipped.
		Dim rec As DAO.Recordset
		Dim iCpt As Integer
		Dim szInfo As String
		Dim H As Integer

		liste.Items.Clear()
		iCpt = 0

		If idTypeMedLoc = IdTypeMedDci Then
			rec = rRechercheMedicamentParClasse(classe, 1)
			iCpt = iCpt + rec.RecordCount
			For H = 0 To rec.RecordCount - 1
				' The text is f2 followed by fa in parentheses and a DCI tag, so f2 "X" and fa "Y"
				' give "X ( Y )   ( DCI )". The item data is num, which callers read back as the
				' selected medicine.
				liste.Items.Add(New VB6.ListBoxItem(rec.Fields("f2").Value + " ( " + rec.Fields("fa").Value + " )   ( DCI )", CInt(rec.Fields("num").Value)))
				rec.MoveNext()
			Next H
		ElseIf idTypeMedLoc = IdTypeMedSpecialite Then
			rec = rRechercheMedicamentParClasse(classe, 0)
			iCpt = iCpt + rec.RecordCount
			For H = 0 To rec.RecordCount - 1
				szInfo = rec.Fields("f2").Value
				' The NC marker is prepended first and HOS second, so a row that is both withdrawn
				' and hospital-only reads "   *** HOS ***   *** NC *** name".
				If rec.Fields("fRetire").Value Then
					szInfo = "   *** NC *** " & szInfo
				End If
				If rec.Fields("fHopital").Value Then
					szInfo = "   *** HOS ***" & szInfo
				End If
				liste.Items.Add(New VB6.ListBoxItem(szInfo & (" ( " + rec.Fields("fa").Value + " )"), CInt(rec.Fields("num").Value)))
				rec.MoveNext()
			Next H
		ElseIf idTypeMedLoc = IdTypeMedUv Or idTypeMedLoc = IdTypeMedLPP Then
			' UV and LPP share one query, and triParPrixUCD becomes its FlgTriPrix, which orders
			' the rows by fPrixUcd and then fg.
			rec = rRechercheUVParClasse(classe, triParPrixUCD)
			iCpt = iCpt + rec.RecordCount
			For H = 0 To rec.RecordCount - 1
				' Under price sort, rows are ordered by fPrixUcd, so the ones at 0 come first;
				' this test leaves them to the second pass below.
				If Not triParPrixUCD Or rec.Fields("fprixucd").Value > 0 Then
					szInfo = rec.Fields("fg").Value
					If rec.Fields("fRetire").Value Then
						szInfo = "   *** NC *** " & szInfo
					End If
					If rec.Fields("fHopital").Value Then
						szInfo = "   *** HOS ***" & szInfo
					End If
					If triParPrixUCD Then
						' With price sort, the unit price is appended with four decimals: a price
						' of 1.5 shows as "1.5000 €", using the current culture's decimal
						' separator.
						szInfo = szInfo & " ( " & VB6.Format(rec.Fields("fprixucd").Value, "0.0000") & " € )"
					End If
					' In developer mode, num is appended to the text so the row can be identified.
					If FlgDev Then
						szInfo = szInfo & "   (" & rec.Fields("num").Value & ")"
					End If
					liste.Items.Add(New VB6.ListBoxItem(szInfo, CInt(rec.Fields("num").Value)))
				End If
				rec.MoveNext()
			Next H
			' The second pass rewinds and adds only the rows priced at exactly 0, without a price
			' suffix. MoveFirst is guarded because DAO raises an error on an empty recordset.
			If triParPrixUCD Then
				If rec.RecordCount > 0 Then
					rec.MoveFirst()
				End If
				For H = 0 To rec.RecordCount - 1
					If rec.Fields("fprixucd").Value = 0 Then
						szInfo = rec.Fields("fg").Value
						If rec.Fields("fRetire").Value Then
							szInfo = "   *** NC *** " & szInfo
						End If
						If rec.Fields("fHopital").Value Then
							szInfo = "   *** HOS ***" & szInfo
						End If
						If FlgDev Then
							szInfo = szInfo & "   (" & rec.Fields("num").Value & ")"
						End If
						liste.Items.Add(New VB6.ListBoxItem(szInfo, CInt(rec.Fields("num").Value)))
					End If
					rec.MoveNext()
				Next H
			End If
		End If

		' Only a branch that ran opened rec, so it is closed only then.
		If Not rec Is Nothing Then
			rec.Close()
			rec = Nothing
		End If

		RechercheMedicamentParClasse = iCpt

	End Function


	Public Function RechercheMedicamentParClasseId(ByRef classeId As Integer, ByRef liste As ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer Implements Vidal_interface.RechercheMedicamentParClasseId

		Dim rec As DAO.Recordset
		Dim iCpt As Integer
		Dim szCodeClasse As String

		iCpt = 0

		' The t42 row whose num equals classeId supplies its f0 as the class code. classeId is an
		' integer, so it is concatenated without quotes.
		rec = SqlSelect(db_med, "t42", "Where num = " & classeId, "", "f0", "", "", 0, False)
		' The class search runs only when exactly one row matches. Otherwise 0 is returned and the
		' list is not cleared, because the clearing happens inside RechercheMedicamentParClasse.
		If rec.RecordCount = 1 Then
			szCodeClasse = rec.Fields(0).Value
			iCpt = RechercheMedicamentParClasse(szCodeClasse, liste, idTypeMedLoc, triParPrixUCD)
		End If
		rec.Close()
		rec = Nothing

		RechercheMedicamentParClasseId = iCpt

	End Function


	''' <summary>
	''' Fills a late-bound list. Each intention found for sRecherche adds its f1 with f0 as item
	''' data, followed at once by its evocations, and the returned count covers both kinds of
	''' entries. FlgNewRecherche is reset at the start and ends both loops when it becomes True.
	''' </summary>
	Public Function RechercheIntentionTherapeutique(ByVal sRecherche As String, ByRef liste As Object) As Integer Implements Vidal_interface.RechercheIntentionTherapeutique

		Dim rec1, rec2 As DAO.Recordset
		Dim iKey As Integer
		' H1 and H2 are Short, so a recordset of more than 32767 rows overflows the loop counters.
		Dim H1, H2 As Short
		Dim iCpt As Integer

51:     FlgNewRecherche = False
53:     liste.items.Clear()
55:     iCpt = 0
57:     If sRecherche = "" Then
59:         RechercheIntentionTherapeutique = 0
            ' An empty search returns 0 by jumping to the final label, which still restores the
            ' default cursor. After the loops, DoEvents runs; if FlgNewRecherche is then set,
            ' control returns to label 51 and the whole search restarts with the same sRecherche.
            GoTo 115
65:     End If
67:     rec1 = rRechercheIntentionTherapeutique(sRecherche)
69:     For H1 = 0 To rec1.RecordCount - 1
71:         If FlgNewRecherche Then Exit For
73:         iKey = liste.items.Add(rec1.Fields("f1").Value)
75:         VB6.SetItemData(liste, iKey, rec1.Fields("f0").Value)
77:         iCpt = iCpt + 1
79:         rec2 = rRechercheEvocationIntentionTherapeutique(rec1.Fields("f0").Value)
81:         For H2 = 0 To rec2.RecordCount - 1
83:             If FlgNewRecherche Then Exit For
85:             iKey = liste.items.Add(rec2.Fields("f1").Value)
87:             VB6.SetItemData(liste, iKey, rec2.Fields("f0").Value)
89:             rec2.MoveNext()
91:             iCpt = iCpt + 1
93:         Next H2
95:         rec2.Close()
97:         rec2 = Nothing
99:         rec1.MoveNext()
101:     Next H1
103:     rec1.Close()
105:     rec1 = Nothing
107:     System.Windows.Forms.Application.DoEvents()
109:     System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
111: If FlgNewRecherche Then GoTo 51
113: RechercheIntentionTherapeutique = iCpt
115: System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Function

	'RNI 2.1
	Private Sub ModifieHomeophatie(ByRef db As DAO.Database)

		' Works on the database passed in, not on db_med. The deletions of codes beginning with 3
		' must run before the 1X routes are recoded to 3. In the reverse order, the recoded rows
		' would match '3*' and be deleted.
		Dim rec As DAO.Recordset
		Dim h As Short

		'Suppression des Voies Homéopathie (t00)
		rec = SqlSelect(db, "t00", "fk like '3*'", "", "f1", "", "", 0, False)
		For h = 0 To rec.RecordCount - 1
			' The like patterns use the Jet * wildcard, so '3*' matches every code starting with
			' 3, including "3" itself.
			SqlDelete(db, "t00", "f1 = '" + rec.Fields("f1").Value + "'", 0)
			rec.MoveNext()
		Next h
		rec.Close()

		'Suppression des Voies Homéopathie (t4b)
		rec = SqlSelect(db, "t4b", "f7 like '3*'", "", "f0", "", "", 0, False)
		For h = 0 To rec.RecordCount - 1
			SqlDelete(db, "t4b", "f0 = '" + rec.Fields("f0").Value + "'", 0)
			rec.MoveNext()
		Next h
		rec.Close()

		'Supression de l'UV HOMEOPATHIE (t14)
		rec = SqlSelect(db, "t14", "f0 like '3*'", "", "f0", "", "", 0, False)
		For h = 0 To rec.RecordCount - 1
			' In t14, the row coded exactly "3" is kept and renamed HOMEOPATHIE, while every
			' longer code starting with 3 is deleted.
			If rec.Fields("f0").Value = "3" Then
				SqlInit()
				SqlAjout("f1", "HOMEOPATHIE", False)
				SqlUpdate(db, "t14", "f0 = '3'", 0, False)
			Else
				SqlDelete(db, "t14", "f0 = '" + rec.Fields("f0").Value + "'", 0)
			End If
			rec.MoveNext()
		Next h
		rec.Close()

		'Modification des voies 1X en Voies 3X (t00)
		rec = SqlSelect(db, "t00", "fk = '1X'", "", "f1", "", "", 0, False)
		' Only codes exactly equal to 1X are recoded; other codes starting with 1 are left as they
		' are.
		For h = 0 To rec.RecordCount - 1
			SqlInit()
			SqlAjout("fk", "3", False)
			SqlUpdate(db, "t00", "f1 = '" + rec.Fields("f1").Value + "'", 0, False)
			rec.MoveNext()
		Next h
		rec.Close()

		'Modification des Voies 1X en Voies 3X (t4b)
		rec = SqlSelect(db, "t4b", "f7 = '1X'", "", "f0", "", "", 0, False)
		For h = 0 To rec.RecordCount - 1
			SqlInit()
			SqlAjout("f7", "3", False)
			SqlUpdate(db, "t4b", "f0 = '" + rec.Fields("f0").Value + "'", 0, False)
			rec.MoveNext()
		Next h
		rec.Close()

		'Creation de l'UV des MEDICAMENTS AJOUTES (t14)
		SqlInit()
		' The UV coded 7 is inserted on every call, with no check for an existing row.
		SqlAjout("f1", "MEDICAMENT AJOUTE", False)
		SqlAjout("f0", "7", False)
		SqlInsert(db, "t14", 0)

	End Sub

#End Region

#Region "Classe DCI Substance Composant Molecule Active"

	''' <summary>
	''' Selects the t00 rows joined to t4b whose t4b.fa starts with the class code. Quotes are
	''' doubled, so "A'B" becomes "LIKE 'A''B*'". The AjouteTablesw filter on swChoix is appended
	''' after that condition. With FlgTriPrix, rows sort by price and then by fg, which places the
	''' zero-priced rows first.
	''' </summary>
	Private Function rRechercheUVParClasse(ByRef classe As String, Optional ByRef FlgTriPrix As Boolean = False) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Wr As String
		Dim Ord As String

204: Chmp = " t00.num,t00.fg,t00.fPrixUcd,t00.fRetire,t00.fhopital,t00." & f_cache
206: Jnt = " t4b inner join t00 on t00.f0 = t4b.f0 "
208: Wr = "t4b.fa LIKE '" & Replace(classe, "'", "''") & "*' "
210: Wr = Wr & AjouteTablesw(swChoix, "t00")
212: If FlgTriPrix Then
214:     Ord = "t00.fPrixUcd,t00.fg"
216: Else
218:     Ord = "t00.fg"
220: End If
222: rRechercheUVParClasse = SqlSelect(db_med, Jnt, Wr, Ord, Chmp, "", "", 0, False)

	End Function

#End Region

#Region "Classe DCI Substance Composant Molecule Active"

	Private Function rRechercheMedicamentParSubstance(ByRef CodeSubstance As String, ByRef idproduit As Short) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Ord As String
		Dim Wr As String

		'Recherche de tous les produit
		Wr = rRechercheTousLesCodeSubstance(CodeSubstance)
		' The f_cache column is selected by name from t4b, so callers can read it alongside the
		' product fields.
		Chmp = "t4b.num , t4b.f1 , t4b.f2 ,  t4b.fRetire , t4b.fHopital , t27.f0 , t27.f2 , t4b." & f_cache
		' Because of the right joins, t07 rows survive without a t08 or t27 match. The later
		' t08.fB=0 condition still drops rows with no t08 match, since a Null fB never equals 0.
		Jnt = "t27 RIGHT JOIN ( ( t08 RIGHT JOIN t07 ON ( t08.f1 = t07.f1 ) AND ( t08.f0 = t07.f0 ) ) INNER JOIN t4B ON t07.f0 = t4B.f0 ) ON t27.f0 = t07.f2"
		' The text returned by rRechercheTousLesCodeSubstance is inserted unquoted into the IN
		' list, so it must already be a valid SQL value list.
		Wr = "( t07.f2 IN ( " & Wr & " ) ) AND ( t08.fB=0 )"
		Wr = Wr & CalculswProduit(idproduit)
		Ord = "t4b.f2"

		rRechercheMedicamentParSubstance = SqlSelect(db_med, Jnt, Wr, Ord, Chmp, "", "", 0, False)

	End Function

	''' <summary>
	''' Sends one IN condition that joins with commas the code lists rRechercheTousLesCodeSubstance
	''' returns for every element from 0 to UBound. It adds t08.fB=0 and the CalculswProduit filter,
	''' and orders by t4b.f0. Here all the joins are inner, so t08 and t4b matches are required.
	''' </summary>
	Private Function rRechercheMedicamentParTableauSubstance(ByRef CodeSubstance() As TypeClasse, ByRef idproduit As Short) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Ord As String
		Dim Wr As String
		Dim H1 As Short

34:     Chmp = "t4b.f0,t4b.f1,t4b.f2,t4b.num"
42:		Jnt = "( ( t07 "
44:     Jnt = Jnt & " inner JOIN  t08 ON ( t08.f1 = t07.f1 ) AND ( t08.f0 = t07.f0 ) )"
46:     Jnt = Jnt & " INNER JOIN t4B ON t07.f0 = t4B.f0 ) "
48:     Wr = ""
50:     For H1 = 0 To UBound(CodeSubstance)

52:         If H1 > 0 Then
54:             Wr = Wr & " or "
56:         End If
58:         Wr = Wr & "( t07.f2 IN ( " & rRechercheTousLesCodeSubstance(CodeSubstance(H1).CodeClasse) & " ) )"
60:     Next H1
62:     'Ajout
64:     Wr = "t07.f2 IN ( "
66:     For H1 = 0 To UBound(CodeSubstance)
68:         If H1 > 0 Then
70:             Wr = Wr & " , "
72:         End If
74:         Wr = Wr & rRechercheTousLesCodeSubstance(CodeSubstance(H1).CodeClasse)
76:     Next H1
78:     Wr = Wr & " )"
80:     'end Ajout 


82:     Wr = Wr & " AND ( t08.fB=0 )"
84:     Wr = Wr & CalculswProduit(idproduit)
86:     Ord = "t4b.f0"

88:     rRechercheMedicamentParTableauSubstance = SqlSelect(db_med, Jnt, Wr, Ord, Chmp, "", "", 0, False)
	End Function


	Private Function rRechercheMedicamentParSubstanceDirect(ByRef CodeSubstance As String, ByRef idproduit As Short) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Ord As String
		Dim Wr As String

		'Recherche de tous les produit
		Chmp = "t4b.f0 , t4b.f8 , t27_1.f2 , t4b.num"
		' t27 is joined to itself through t28: the substance code in t27.f0 leads, via t28.f1 to
		' t28.f0, to related t27 rows (alias t27_1). Those rows reach products through t07.f2, and
		' t27_1.f2 is returned with each product.
		Jnt = "(((t27 inner JOIN t28 ON  t27.f0 = t28.f1 )  INNER JOIN t27 as t27_1 ON t28.f0 = t27_1.f0 ) INNER JOIN t07 ON t27_1.f0 = t07.f2) INNER JOIN t4B ON t07.f0 = t4B.f0"
		Wr = "( t27.f0 = '" & Replace(CodeSubstance, "'", "''") & "' )"
		Wr = Wr & CalculswProduit(idproduit)
		Ord = "t4b.f8"

		rRechercheMedicamentParSubstanceDirect = SqlSelect(db_med, Jnt, Wr, Ord, Chmp, "", "", 0, False)

	End Function

	Private Function rRechercheMedicamentParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, ByRef idproduit As Short) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Ord As String
		Dim Wr As String

		Chmp = "t4B.f0, t4B.f2, t50.f1 , t4b.fRetire , t4b.fHopital,t4b.num,t4b." & f_cache
		Jnt = "( t50 INNER JOIN ( t4B INNER JOIN t52 ON t4B.f0 = t52.f1 ) ON t50.f0 = t52.f0 ) INNER JOIN t51 ON t50.f0 = t51.f0"
		' NumIntentionTherapeutique is a number, so it is concatenated unquoted; fixed values on
		' t52.f2 and t51.f2 further restrict the join.
		Wr = "( t51.f1 = " & NumIntentionTherapeutique & " ) AND ( t52.f2 = 2994 ) And ( t51.f2 = 2993 )"
		Wr = Wr & CalculswProduit(idproduit)
		Ord = "t4B.f2"

		rRechercheMedicamentParIntentionTherapeutique = SqlSelect(db_med, Jnt, Wr, Ord, Chmp, "", "", 0, False)

	End Function

	Private Function rRechercheUVParSubstance(ByRef CodeSubstance As String, _
	Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Ord As String
		Dim Wr As String

		'Recherche de tous les produit
		Wr = rRechercheTousLesCodeSubstance(CodeSubstance)
		Chmp = "t00.num , t00.f2 , t00.f3 , t27.f2 , t00.fRetire , t00.fHopital , t00.fprixucd , t00." & f_cache
		' Takes the same substance join as rRechercheMedicamentParSubstance and extends it to t00
		' on t4b.f0. It filters with AjouteTablesw on swChoix instead of CalculswProduit.
		Jnt = " ( t27 RIGHT JOIN ( ( t08 RIGHT JOIN t07 ON ( t08.f1 = t07.f1 ) AND ( t08.f0 = t07.f0 ) ) INNER JOIN t4B ON t07.f0 = t4B.f0 ) ON t27.f0 = t07.f2)" & _
		" INNER JOIN t00 ON t4B.f0 = t00.f0"
		Wr = "( t07.f2 IN ( " & Wr & " ) )"
		Wr = Wr & " AND ( t08.fB=0 )"

		Wr = Wr & AjouteTablesw(swChoix, "t00")
		If FlgTriPrix Then
			Ord = "t00.fprixucd"
		Else
			Ord = "t00.f3"
		End If

		' Only this builder forwards a timing argument to SqlSelect; the others pass 0.
		rRechercheUVParSubstance = SqlSelect(db_med, Jnt, Wr, Ord, Chmp, "", "", TempsExecuteSql, False)

	End Function

	Private Function rRechercheUVParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, Optional ByRef FlgTriPrix As Boolean = False) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Ord As String
		Dim Wr As String

		Chmp = "t00.num, t00.f3, t50.f1 , t00.fRetire , t00.fHopital, t00.fprixucd , t00." & f_cache
		' Takes the intention join of rRechercheMedicamentParIntentionTherapeutique and extends it
		' to t00; it orders by price or by t00.f3.
		Jnt = " ( ( t50  INNER JOIN ( t4B INNER JOIN t52 ON  t4B.f0 = t52.f1 ) ON  t50.f0 = t52.f0)" & _
		" INNER JOIN t51 ON  t50.f0 = t51.f0)  INNER JOIN t00 ON t4B.f0 = t00.f0"
		Wr = "( ( t51.f1 = " & NumIntentionTherapeutique & " ) AND ( t52.f2 = 2994 ) And ( t51.f2 = 2993 ) )"
		Wr = Wr & AjouteTablesw(swChoix, "t00")
		If FlgTriPrix Then
			Ord = "t00.fprixucd"
		Else
			Ord = "t00.f3"
		End If

		rRechercheUVParIntentionTherapeutique = SqlSelect(db_med, Jnt, Wr, Ord, Chmp, "", "", 0, False)

	End Function
	Private Function rRechercheProduitParDci(ByRef CodeDci As String) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Ord As String
		Dim Grp As String
		Dim Wr As String

		Jnt = ""
		' First picks a single t1C.f1 per group, because the left join can give a t4D row several
		' t1C matches or none (then Null).
		Chmp = "t4D.f2 ,t4B.f0 ,t4B.f2 ,First(t1C.f1),t4b.num"

		Jnt = "( ( t4D INNER JOIN t00 ON t4D.f0 = t00.f1 ) INNER JOIN t4B ON t00.f0 = t4B.f0 ) LEFT JOIN t1C ON t4D.f3 = t1C.f0"
		Grp = "t4D.f1, t4D.f2, t4B.f0, t4B.f2, t4b.f7, t4b.fp, t4b.num"
		Wr = "( t4D.f1 = '" & Replace(CodeDci, "'", "''") & "' )"
		Wr = Wr & swChoix
		Ord = "t4d.f2,t4B.f2"

		' The DCI condition plus swChoix is passed in the argument after the grouping list, while
		' the third, where argument is left empty.
		rRechercheProduitParDci = SqlSelect(db_med, Jnt, "", Ord, Chmp, Grp, Wr, 0, False)

	End Function

	Private Function rRechercheMedicamentParIntention(ByRef CodeGI As Integer, ByRef idproduit As Short) As DAO.Recordset

		Dim Chmp As String
		Dim Jnt As String
		Dim Wr As String

		Chmp = "t4B.f0, t4B.f2, t50.f1"
		Jnt = " (t50 INNER JOIN (t4B INNER JOIN t52 ON t4B.f0 = t52.f1) ON t50.f0 = t52.f0) INNER JOIN t51 ON t50.f0 = t51.f0"
		Wr = " ((t52.f2 = 2994) And (t51.f2 = 2993) And (t51.f1 = " & CodeGI & "))"
		Wr = Wr & CalculswProduit(idproduit)

		' No order is passed, so the row order is whatever the query returns.
		rRechercheMedicamentParIntention = SqlSelect(db_med, Jnt, Wr, "", Chmp, "", "", 0, False)

	End Function

	Private Function rRechercheMedicamentParComposantSubstance(ByRef NumSubstance As Integer, ByRef idproduit As Short) As DAO.Recordset

		Dim SubstanceLibelle As String
		Dim Jnt As String
		Dim Ord As String
		Dim Grp As String
		Dim Wr As String
		Dim Chmp As String

		' The value SelChampAvecNum returns for t54, f0 and NumSubstance is quoted and matched
		' against t27.f0. It then follows the same t28 self-join as
		' rRechercheMedicamentParSubstanceDirect.
		SubstanceLibelle = SelChampAvecNum(db_med, "t54", "f0", NumSubstance, False, False)
		Chmp = "t4B.f0 ,t4B.f2 , t4B.f8 , t27.f2"
		Grp = ""
		Jnt = " (((t27 INNER JOIN t28 ON t27.f0 = t28.f1)"
		Jnt = Jnt & " INNER JOIN t27 AS t27_1 ON t28.f0 = t27_1.f0)"
		Jnt = Jnt & " INNER JOIN t07 ON t27_1.f0 = t07.f2)"
		Jnt = Jnt & " INNER JOIN t4B ON t07.f0 = t4B.f0"
		Wr = " (t27.f0='" & Replace(SubstanceLibelle, "'", "''") & "') "
		Wr = Wr & CalculswProduit(idproduit)
		Ord = "t4b.f2"

		rRechercheMedicamentParComposantSubstance = SqlSelect(db_med, Jnt, Wr, Ord, Chmp, "", "", 0, False)

	End Function

	Private Function rRechercheSubstanceParLibelle(ByRef SRecherche As String) As DAO.Recordset

		Dim Jnt As String
		Dim Ord As String
		Dim Wr As String

		' CalculWhereLibelle builds the whole condition on t54.f2. The field list is empty, and
		' the rows are ordered by that label.
		Wr = CalculWhereLibelle(SRecherche, "t54.f2", False)
		Jnt = "t54"
		Ord = "t54.f2"

		rRechercheSubstanceParLibelle = SqlSelect(db_med, Jnt, Wr, Ord, "", "", "", 0, False)

	End Function

#End Region

End Class
