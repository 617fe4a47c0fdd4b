' Fills a list with label-search results for the Substance, ClasseAtc, Motif and Homeopatie
' searches, using DAO queries. Each filling method gets a recordset from a query helper and walks
' it row by row. For each row it adds a display string and, for list controls, stores a numeric
' key with VB6.SetItemData. Every loop yields to the UI, shows the wait cursor, and stops early on
' BBasFrmOrdonnance.FlgNewRecherche or when listCountMax is reached. Option Compare Text makes
' this file's string comparisons case-insensitive.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface
	''' <summary>
	''' Adds one item per row: the text is f2, with "   D.C." appended when f3 is true, and the key
	''' is num. A listCountMax of 0 means no cap.
	''' </summary>
	Sub RechercheSubstanceParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheSubstanceParLibelle
		Dim i As Integer
		Dim k As Integer
		Dim rs As DAO.Recordset
		Dim s As String
		rs = rRechercheSubstanceParLibelle(SRecherche)
		' nbRecord is added to, never reset, so a caller running several searches gets a running
		' total.
		nbRecord = nbRecord + rs.RecordCount
		k = 0
		For i = 0 To rs.RecordCount - 1
			' DoEvents lets pending UI events run between rows. The shared flag is checked right
			' after, so a change made during those events ends the fill at the next row.
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			If BBasFrmOrdonnance.FlgNewRecherche Then
				Exit For
			End If
			s = rs.Fields("f2").Value
			If rs.Fields("f3").Value Then
				s = s & "   D.C."
			End If
			' In development mode the f0 and f1 values are shown in parentheses after the label.
			If BasSysteme.FlgDev Then
				s = s & "   ( " + rs.Fields("f0").Value + " " + rs.Fields("f1").Value + " )"
			End If
			VB6.SetItemData(liste, liste.items.add(s), rs.Fields("num").Value) 'numSubstance
			' The cap counts every item in the list, including those present before the call. With
			' listCountMax 50 and 48 items already listed, only 2 are added.
			If listCountMax > 0 And liste.items.Count >= listCountMax Then
				Exit For
			End If
			rs.MoveNext()
		Next 
		rs.Close()
		'UPGRADE_NOTE: L'objet rs ne se libèrera que lorsque la récupération de l'espace mémoire disponible l'aura rendu inaccessible. Cliquez ici pour en savoir davantage : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		rs = Nothing
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	Sub RechercheClasseAtcParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheClasseAtcParLibelle
		Dim i As Integer
		Dim k As Integer
		Dim rs As DAO.Recordset
		Dim rec As Integer
		Dim s As String
		rs = rRechercheClasseAtc(SRecherche)
		nbRecord = nbRecord + rs.RecordCount
		k = 0
		For i = 0 To rs.RecordCount - 1
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			If BBasFrmOrdonnance.FlgNewRecherche Then
				Exit For
			End If
			' Only the first of consecutive rows sharing a num adds an item, so rows num 5, 5, 7
			' give two entries. Because k starts at 0, a leading row with num 0 adds nothing.
			If k <> rs.Fields("num").Value Then
				s = rs.Fields("f0").Value
				rec = liste.items.add(s)
				VB6.SetItemData(liste, rec, rs.Fields("num").Value)
				k = rs.Fields("num").Value
			End If
			If listCountMax > 0 And liste.items.Count >= listCountMax Then
				Exit For
			End If
			rs.MoveNext()
		Next 
		rs.Close()
		'UPGRADE_NOTE: L'objet rs ne se libèrera que lorsque la récupération de l'espace mémoire disponible l'aura rendu inaccessible. Cliquez ici pour en savoir davantage : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		rs = Nothing
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	'pour les motifs
	Sub RechercheMotifParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheMotifParLibelle
		Dim i As Integer
		Dim k As Integer
		Dim rs As DAO.Recordset
		Dim rec As Integer
		Dim s As String
		rs = rRechercheMotif(SRecherche)
		nbRecord = nbRecord + rs.RecordCount
		k = 0
		For i = 0 To rs.RecordCount - 1
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			If BBasFrmOrdonnance.FlgNewRecherche Then
				Exit For
			End If
			' Same consecutive grouping, keyed on the "gé" field with f1 as the text.
			If k <> rs.Fields("gé").Value Then
				s = rs.Fields("f1").Value
				rec = liste.items.add(s)
				VB6.SetItemData(liste, rec, rs.Fields("gé").Value)
				k = rs.Fields("gé").Value
			End If
			If listCountMax > 0 And liste.items.Count >= listCountMax Then
				Exit For
			End If
			rs.MoveNext()
		Next 
		rs.Close()
		'UPGRADE_NOTE: L'objet rs ne se libèrera que lorsque la récupération de l'espace mémoire disponible l'aura rendu inaccessible. Cliquez ici pour en savoir davantage : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		rs = Nothing
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	Private Function rRechercheMedicamentParClasse(ByRef classe As String, ByRef idproduit As Short) As DAO.Recordset
		Dim sSql As String
		' Matches the label against fA and adds the product condition from CalculswProduit.
		' Results are sorted by f2.
		sSql = BBasFrmOrdonnance.CalculWhereLibelle(classe, "fA")
		sSql = sSql & CalculswProduit(idproduit)
		rRechercheMedicamentParClasse = SQL.SqlSelect(db_med, "t4b", "WHERE " & sSql, "f2", "num,f2,fA,fRetire,fhopital")
	End Function
	Private Function rRechercheHomeopatieParLibelle(ByRef libelle As String, ByRef NomTable As String, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef TempsExecuteSql As Integer = Nothing) As DAO.Recordset
		Dim SqlJoinTable As String
		Dim sSql As String
		Dim f_listeChamp As String
		Dim sChampOrderBy As String
		Dim FNumerique As Boolean
		' Price sort left-joins t0K and then t0L, so rows without a match are kept. Results are
		' ordered by t0L.f1, then by the label field f3.
		If FlgTriPrix Then
			f_listeChamp = NomTable & ".num," & NomTable & ".f0," & NomTable & ".f1," & NomTable & ".f3,t0K.f1,t0L.f1," & f_cache
			SqlJoinTable = "( ( " & NomTable
			SqlJoinTable = SqlJoinTable & " left JOIN t0K ON " & NomTable & ".f1 = t0K.f0 )"
			SqlJoinTable = SqlJoinTable & " left JOIN t0L ON t0K.f1 = t0L.f0 )"
			sSql = BBasFrmOrdonnance.CalculWhereLibelle(libelle, NomTable & ".f3")
			sChampOrderBy = "t0L.f1," & NomTable & ".f3"
			rRechercheHomeopatieParLibelle = SQL.SqlSelect(db_med, SqlJoinTable, sSql, sChampOrderBy, f_listeChamp)
		Else
			SqlJoinTable = NomTable
			' Prefix match on f3: the label goes through trtaccentforlike, then single quotes are
			' doubled so "l'eau" becomes 'l''eau*' and stays one literal.
			sSql = "f3 LIKE '" & Replace(trtaccentforlike(libelle), "'", "''") & "*'"
			rRechercheHomeopatieParLibelle = SQL.SqlSelect(db_med, SqlJoinTable, sSql, "f3", "num,f3," & f_cache, "", "", TempsExecuteSql)
		End If
	End Function
	Private Sub RechercheHomeopatieParLibelle(ByRef SRecherche As String, ByRef NomTable As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0)
		Dim rs As DAO.Recordset
		Dim s As String
		Dim listyPos As Integer
		If BBasFrmOrdonnance.FlgNewRecherche Then GoTo Fin
		' TempsExecuteSql is not passed here, so the helper runs with its default.
		rs = rRechercheHomeopatieParLibelle(SRecherche, NomTable, FlgTriPrix)
		Do While Not rs.EOF
			If BBasFrmOrdonnance.FlgNewRecherche Then GoTo Fin
			s = rs.Fields("f3").Value
			' Rows whose f_cache field is true are indented by five spaces.
			If rs.Fields(f_cache).Value Then
				s = "     " & s
			End If
			' A generic List receives only the text. Any other object is used through Items and
			' gets Val(num) as item data.
			If liste.GetType.Name = "List`1" Then
				listyPos = liste.Add(s)
				If listCountMax > 0 And liste.Count >= listCountMax Then
					Exit Do
				End If
			Else
				listyPos = liste.items.Add(s)
				VB6.SetItemData(liste, listyPos, Val(rs.Fields("num").Value))
				If listCountMax > 0 And liste.items.Count >= listCountMax Then
					Exit Do
				End If
			End If
			rs.MoveNext()
		Loop 
		rs.Close()
		'UPGRADE_NOTE: L'objet rs ne se libèrera que lorsque la récupération de l'espace mémoire disponible l'aura rendu inaccessible. Cliquez ici pour en savoir davantage : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		rs = Nothing
		' nbRecord grows by the list's total count after filling, not by rows read, so items
		' already in the list before the call are counted too.
		If liste.GetType.Name = "List`1" Then
			nbRecord = nbRecord + liste.Count
		Else
			nbRecord = nbRecord + liste.items.Count
		End If
' Early exits jump here, so the cursor is reset to default on those paths as well.
Fin:
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
End Class
