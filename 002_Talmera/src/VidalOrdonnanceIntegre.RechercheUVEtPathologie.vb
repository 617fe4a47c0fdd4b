' Searches the medication database for products and pathologies by label text and loads the
' matches into lists or tree views. For products, a label query on t00 yields a recordset that
' RechercheUVLPPParLibelle walks, filters by the Flg settings, sorts through four parallel arrays
' and copies into the target list, optionally followed by homeopathy searches; the same walker can
' first resolve LPP rows through t4k. Pathology lookups read t4n, link child entries through t4s,
' and use tree node keys made of "r" plus the row id. Long loops check FlgNewRecherche or a
' changed search text so a newer search can stop an older one, and Option Compare Text makes
' string comparisons here ignore case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface
	
	''' <summary>
	''' Returns t00 rows whose fg or f3 starts with the given text, the trailing * being the Access
	''' LIKE wildcard. The caller owns the returned recordset and must close it.
	''' </summary>
	Private Function rRechercheUVParLibelle(ByRef libelle As String, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset
		Dim strWhere As String
		Dim Orderby As String = ""
		Dim from As String
		Dim select_Renamed As String
		from = "t00"
		' fd is selected only in dev mode, where the walker appends it to each label as the CIP.
		If FlgDev Then
			select_Renamed = "num , f3,fd,fg,fs , fprixucd , fRetire ,fClasseSemp,fHopital," & f_cache
		Else
			select_Renamed = "num , f3,fg,fs , fprixucd , fRetire ,fClasseSemp,fHopital," & f_cache
		End If
		' Each single quote is doubled so the text stays inside the SQL literal, e.g. d'acide
		' becomes 'd''acide*'.
		Dim motif As String = Replace(trtaccentforlike(libelle), "'", "''")
		strWhere = "t00.fg LIKE '" & motif & "*'"
		strWhere = strWhere & " or t00.f3 LIKE '" & motif & "*'"
		rRechercheUVParLibelle = SqlSelect(db_med, from, strWhere, Orderby, select_Renamed, "", "", TempsExecuteSql, False)
		
	End Function
	
	
	''''FUNCTION RECHERCHE LPP
	Private Sub RechercheUVLPPParLibelle(ByVal lpp As Boolean, ByRef liste As Object, ByRef FlgTriPrix As Boolean, ByRef nbRecord As Integer, ByRef FlgRechercheSpecialiteHumaineSeulement As Object, ByRef FlgAvecHomeo As Boolean, ByRef rI As DAO.Recordset, ByRef SRecherche As String, ByRef listCountMax As Integer)
		' Walks rI once, keeping each accepted row in four arrays that share an index: Lib is the
		' sort key, Cle the item data, Alpha the displayed text and PrixUcd the price. When lpp is
		' True, each rI row is resolved through t4k to a t00 product; rows with no t4k link, or
		' whose link finds no t00 row, are shown from rI's own f0, f1, f5 and f6 instead. When lpp
		' is False, rs is rI itself, so rI must carry the t00 columns.
		Dim [Lib]() As String
		Dim Cle() As Integer
		Dim Alpha() As String
		Dim PrixUcd() As Single
		Dim where As String
		Dim Orderby As String = ""
		Dim from As String
		Dim i, e As Integer
		Dim select_Renamed As String
		Dim rs As DAO.Recordset
		Dim fdType As System.Type
		Dim n As Integer
		Dim A As String
		Dim B As Long
		Dim PrixTemp As Single
		Dim Libelle As String
		Dim FlgLibelleCurseur As Boolean
		Dim TempsExecuteSql As Integer
		' Each array starts with one empty slot; if nothing is kept, Cle(0) stays 0 and the copy
		' into liste is skipped.
		ReDim [Lib](0)
		ReDim Cle(0)
		ReDim Alpha(0)
		ReDim PrixUcd(0)
		i = 0
		Do While Not rI.EOF
			' i counts kept entries, so the collection and finalizer pass runs when that count
			' reaches 1000, 2000 and so on.
			If i > 0 And i Mod 1000 = 0 Then
				GC.Collect()
				GC.WaitForPendingFinalizers()
			End If
			FlgLibelleCurseur = False
			If lpp Then
				' Only the first t4k row matching rI's f0 is used; its f0 becomes the t00.f1 key,
				' compared as quoted text.
				where = "t4k.f1 = " & rI.Fields("f0").Value
				B = rI.Fields("f0").Value
				rs = SqlSelect(db_med, "t4k", where, "", "f0", "", "", TempsExecuteSql, True)
				If rs.EOF Then
					rs.Close()
					rs = Nothing
					FlgLibelleCurseur = True
				Else
					from = "t00"
					If FlgDev Then
						select_Renamed = "num , f3, fd, fg, fs, fprixucd, fRetire, fClasseSemp, fHopital, " & f_cache
					Else
						select_Renamed = "num , f3, fg, fs, fprixucd, fRetire, fClasseSemp, fHopital, " & f_cache
					End If
					where = "t00.f1 = '" & rs.Fields("f0").Value & "'"
					rs.Close()
					rs = Nothing
					rs = SqlSelect(db_med, from, where, Orderby, select_Renamed, "", "", TempsExecuteSql, True)
					If rs.EOF Then
						rs.Close()
						rs = Nothing
						FlgLibelleCurseur = True
					End If
				End If
			Else
				rs = rI
			End If
			' A newer search sets FlgNewRecherche; jumping to End_Renamed abandons this one after
			' restoring the cursor.
			If FlgNewRecherche Then
				GoTo End_Renamed
			End If
			If FlgLibelleCurseur Then
				' Formation du libelle + tri
				ReDim Preserve [Lib](i)
				ReDim Preserve Cle(i)
				ReDim Preserve Alpha(i)
				ReDim Preserve PrixUcd(i)
				' Fallback entry built from rI alone. Appending 5 to f0 before the conversion
				' gives the item data, e.g. f0 = 12 gives 125.
				[Lib](i) = videsinull(rI.Fields("f6"))
				Cle(i) = CInt(rI.Fields("f0").Value & "5")
				PrixUcd(i) = zerorsinull(rI.Fields("f5"))
				Alpha(i) = rI.Fields("f1").Value
				If FlgTriPrix And zerorsinull(rI.Fields("f5")) > 0 Then
					Alpha(i) = Alpha(i) & " ( " & VB6.Format(rI.Fields("f5").Value, "0.0000") & " € )"
				End If
				If FlgDev Then
					Alpha(i) = Alpha(i) & " ( " & rI.Fields("f0").Value & " )"
				End If
				i = i + 1
				If listCountMax > 0 And i >= listCountMax Then
					GoTo FinRecherche
				End If
				rI.MoveNext()
			Else
				' A row is skipped, by jumping past the append to LibLpp, when it is foreign, or
				' when it is withdrawn, hospital-only, outside an enabled Semp class, or marked by
				' f_cache and the matching Flg setting does not let that kind through.
				If MedicamentEtranger(rs.Fields("f3").Value) Then
					GoTo LibLpp
				End If
				If Not FlgRetire And rs.Fields("fretire").Value Then
					GoTo LibLpp
				End If
				If Not FlgHopital And rs.Fields("fhopital").Value Then
					GoTo LibLpp
				End If
				' The first character of fClasseSemp minus one indexes FlgClasseSemp, so class "1"
				' checks slot 0.
				If Not FlgClasseSemp(CInt(Mid(rs.Fields("fClasseSemp").Value, 1, 1) - 1)) Then
					GoTo LibLpp
				End If
				If Not FlgListeComplete And rs.Fields(f_cache).Value Then
					GoTo LibLpp
				End If
				ReDim Preserve [Lib](i)
				ReDim Preserve Cle(i)
				ReDim Preserve Alpha(i)
				ReDim Preserve PrixUcd(i)
				[Lib](i) = rs.Fields("fg").Value
				Cle(i) = rs.Fields("num").Value
				PrixUcd(i) = rs.Fields("fprixucd").Value
				' In LPP mode the displayed text comes from the LPP row's f1, while Lib, the sort
				' key, keeps the product's fg.
				If lpp Then
					Libelle = rI.Fields("f1").Value
				Else
					Libelle = rs.Fields("fg").Value
				End If
				' Markers stack as prefixes: a row both withdrawn and hospital-only reads "   ***
				' HOS ***   *** NC *** " followed by its label.
				If rs.Fields("fRetire").Value Then
					Libelle = "   *** NC *** " & Libelle
				End If
				If rs.Fields("fHopital").Value Then
					Libelle = "   *** HOS ***" & Libelle
				End If
				If FlgTriPrix And rs.Fields("fprixucd").Value > 0 Then
					Libelle = Libelle & " ( " & VB6.Format(rs.Fields("fprixucd").Value, "0.0000") & " € )"
				End If
				If FlgDev Then
					Libelle = Libelle & " ( " & rs.Fields("num").Value & " )" & " (CIP=" & rs.Fields("fD").Value & ")"
				End If
				' Rows marked by f_cache, present only when FlgListeComplete lets them through,
				' are indented by five spaces.
				If rs.Fields(f_cache).Value Then
					Libelle = "     " & Libelle
				End If
				Alpha(i) = Libelle
				i = i + 1
' Only the per-row rs opened in LPP mode is closed here; otherwise rs is rI, which the caller
' closes.
LibLpp: 
				If lpp Then
					rs.Close()
					rs = Nothing
				End If
				' A listCountMax of 0 means no limit; otherwise collection stops once that many
				' entries are kept, before sorting.
				If listCountMax > 0 And i >= listCountMax Then
					GoTo FinRecherche
				End If
				rI.MoveNext()
			End If
		Loop 
		
' Both sorts are gnome sorts: i moves forward while adjacent pairs are in order and steps back one
' after each swap, and all four arrays swap together so each entry stays intact. Starting at 1 and
' stopping once i passes UBound means a single entry needs no pass.
FinRecherche: 
		' Tri Alpha
		i = 1
		' Priced entries move ahead of unpriced ones in ascending price, and a 0 price never moves
		' forward. For prices 0, 3.5, 2.0 the swaps give 3.5, 0, 2.0, then 3.5, 2.0, 0, then 2.0,
		' 3.5, 0.
		If FlgTriPrix Then
			GoTo TestVIdePrix
TriPrix: 
			If FlgNewRecherche Then
				GoTo End_Renamed
			End If
			If PrixUcd(i) > 0 Then
				If PrixUcd(i) < PrixUcd(i - 1) Or PrixUcd(i - 1) = 0 Then
					A = [Lib](i)
					[Lib](i) = [Lib](i - 1)
					[Lib](i - 1) = A
					n = Cle(i)
					Cle(i) = Cle(i - 1)
					Cle(i - 1) = n
					A = Alpha(i)
					Alpha(i) = Alpha(i - 1)
					Alpha(i - 1) = A
					PrixTemp = PrixUcd(i)
					PrixUcd(i) = PrixUcd(i - 1)
					PrixUcd(i - 1) = PrixTemp
					If i > 1 Then
						i = i - 1
					End If
				Else
					i = i + 1
				End If
			Else
				i = i + 1
			End If
TestVIdePrix: 
			If i <= UBound([Lib]) Then
				GoTo TriPrix
			End If
		Else
			GoTo TestVideAlpha
TriAlpha: 
			If FlgNewRecherche Then
				GoTo End_Renamed
			End If
			' Alphabetical order compares Lib, not the displayed Alpha text, and ignores case
			' under Option Compare Text.
			If [Lib](i) < [Lib](i - 1) Then
				A = [Lib](i)
				[Lib](i) = [Lib](i - 1)
				[Lib](i - 1) = A
				n = Cle(i)
				Cle(i) = Cle(i - 1)
				Cle(i - 1) = n
				A = Alpha(i)
				Alpha(i) = Alpha(i - 1)
				Alpha(i - 1) = A
				PrixTemp = PrixUcd(i)
				PrixUcd(i) = PrixUcd(i - 1)
				PrixUcd(i - 1) = PrixTemp
				If i > 1 Then
					i = i - 1
				End If
			Else
				i = i + 1
			End If
TestVideAlpha: 
			If i <= UBound([Lib]) Then
				GoTo TriAlpha
			End If
		End If
		
		' A generic List receives only the text; any other target is handled as a list control
		' whose items carry Cle as item data.
		fdType = liste.GetType()
		If Cle(0) > 0 Then
			For i = 0 To UBound([Lib])
				If fdType.Name = "List`1" Then
					liste.add(Alpha(i))
				Else
					e = liste.Items.Add(Alpha(i))
					VB6.SetItemData(liste, e, Cle(i))
				End If
				
				If FlgNewRecherche Then
					GoTo End_Renamed
				End If
			Next 
		End If
		' nb counts everything now in liste, including items present before this call, and is
		' added to nbRecord.
		Dim nb As Integer = 0
		If fdType.Name = "List`1" Then
			nb = liste.count
		Else
			nb = liste.items.count
		End If
		nbRecord = nbRecord + nb
		' Homeopathy results from t0G, t0H and t0I are appended after the sorted products unless
		' the list already holds listCountMax items.
		If FlgAvecHomeo And Not SRecherche Is Nothing Then
			If listCountMax > 0 And nb >= listCountMax Then
				GoTo End_Renamed
			End If
			RechercheHomeopatieParLibelle(SRecherche, "t0G", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And nb >= listCountMax Then
				GoTo End_Renamed
			End If
			RechercheHomeopatieParLibelle(SRecherche, "t0H", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And nb >= listCountMax Then
				GoTo End_Renamed
			End If
			RechercheHomeopatieParLibelle(SRecherche, "t0I", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
		End If
' Every exit path, aborts included, passes here to restore the default cursor.
End_Renamed: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	
    ''' <summary>
    ''' Runs the label query and hands the recordset to the walker in non-LPP mode; the walker
    ''' leaves rI open, so it is closed here.
    ''' </summary>
    Public Sub RechercheUVParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Int32 = Nothing, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = Nothing, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheUVParLibelle
        Dim rI As DAO.Recordset

        rI = rRechercheUVParLibelle(SRecherche, FlgTriPrix)

        RechercheUVLPPParLibelle(False, liste, FlgTriPrix, nbRecord, FlgRechercheSpecialiteHumaineSeulement, FlgAvecHomeo, rI, SRecherche, listCountMax)
        rI.Close()
        rI = Nothing
    End Sub

    ''' <summary>
    ''' Builds the t4n label query on f2 through CalculWhereLibelle and returns only the id f0 and
    ''' the label f2.
    ''' </summary>
    Private Function rRecherchePathologieParLibelle(ByRef libelle As String) As DAO.Recordset
        Dim strWhere As String
        Dim Orderby As String = ""
        Dim from As String
        Dim select_Renamed As String
        ''' Où de la recherche
        'UPGRADE_ISSUE: Constante table n'a pas pu être résolue. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        from = "t4n"

        select_Renamed = "f0 , f2 "


        strWhere = CalculWhereLibelle(libelle, "f2", False)

        rRecherchePathologieParLibelle = SqlSelect(db_med, from, strWhere, Orderby, select_Renamed, "", "", 0, False)

    End Function

    ''' <summary>
    ''' Adds one child per t4N row whose f3 contains a hyphen ('*-*' with Access wildcards), ordered
    ''' by f0 then f2. Child keys are "r" followed by f0, the form OpenNodePathologie expects.
    ''' </summary>
    Public Sub addNodesPathologie(ByRef no As TreeNode)

        Dim rs As DAO.Recordset
        Dim i As Short

        'UPGRADE_ISSUE: Constante table n'a pas pu être résolue. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        rs = SqlSelect(db_med, "t4N", "f3 LIKE '*-*' ", "f0,f2", "", "", "", 0, False)
        For i = 0 To CShort(rs.RecordCount - 1)
            'UPGRADE_WARNING: Add has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DDEF2E34924"'
            no.Nodes.Add("r" & rs.Fields("f0").Value, rs.Fields("f2").Value)
            rs.MoveNext()
        Next
        rs.Close()
        rs = Nothing

    End Sub

    ''' <summary>
    ''' key must be an existing node key such as r42; Mid(key, 2) drops the r to give 42, the t4s.f0
    ''' parent id. Each t4s row adds a child keyed r plus its f1 and labelled with the joined
    ''' t4n.f2. Find(key, True)(0) searches the whole tree and takes the first match, so a key
    ''' absent from the tree raises an error.
    ''' </summary>
    Public Sub OpenNodePathologie(ByVal key As String, ByRef patho As TreeView)

        Dim rs As DAO.Recordset
        Dim i As Short

        'UPGRADE_ISSUE: Constante table n'a pas pu être résolue. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        rs = SqlSelect(db_med, "t4s inner join t4n on t4s.f1 = t4n.f0", "t4s.f0 = " & Mid(key, 2), "t4s.f1,t4n.f2,t4n.f3", "", "", "", 0, False)
        For i = 0 To CShort(rs.RecordCount - 1)
            'UPGRADE_WARNING: Add has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DDEF2E34924"'
            patho.Nodes.Find(key, True)(0).Nodes.Add("r" & rs.Fields("f1").Value, rs.Fields("t4n.f2").Value)
            rs.MoveNext()
        Next
        rs.Close()
        rs = Nothing

    End Sub


    ''' <summary>
    ''' mems is shared with the caller by reference: it is set to this search's text before
    ''' querying, and the DoEvents calls let a newer call overwrite it. Once mems no longer equals
    ''' SRecherche this call adds nothing more. Texts shorter than three characters add no node,
    ''' though the query still runs.
    ''' </summary>
    Public Sub RechercheNodesPathologie(ByRef SRecherche As String, ByRef mems As String, ByRef no As TreeNode, ByRef patho As TreeView)

        Dim j As Short
        Dim rs As DAO.Recordset
        mems = SRecherche
        'UPGRADE_ISSUE: Constante table n'a pas pu être résolue. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        rs = Nothing
        rs = SqlSelect(db_med, "t4n", CalculWhereLibelle(SRecherche, "f2", False), "f2", "f0,f2,f3", "", "", 0, False)
        Application.DoEvents()
        If mems = SRecherche And Microsoft.VisualBasic.Len(SRecherche) >= 3 Then
            ' A root node keyed s is added at the top level, and each match becomes its child, the
            ' root being looked up by name for every row.
            no = patho.Nodes.Add("s", "Recherche de la Pathologie avec ' " & SRecherche & " '")
            For j = 0 To rs.RecordCount - 1
                Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If mems <> SRecherche Then
                    Exit For
                End If
                'UPGRADE_WARNING: Add has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DDEF2E34924"'
                patho.Nodes.Find(no.Name, True)(0).Nodes.Add("r" & rs.Fields("f0").Value, rs.Fields("f2").Value)
                rs.MoveNext()
            Next
        End If
        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Returns the f3 code of the t4n row whose f0 matches id, or an empty string when none does.
    ''' </summary>
    Public Function getCim10ParId(ByVal id As Integer) As String Implements Vidal_interface.getCim10ParId

        Dim where As String
        Dim Orderby As String = ""
        Dim from As String
        Dim select_Renamed As String
        Dim rs As DAO.Recordset

        'UPGRADE_ISSUE: Constante table n'a pas pu être résolue. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        from = "t4n"

        select_Renamed = "f0 , f2, f3 "

        where = CalculWhereLibelle(id, "f0", False)

        rs = SqlSelect(db_med, from, where, Orderby, select_Renamed, "", "", 0, False)
        If rs.EOF Then
            getCim10ParId = ""
            rs.Close()
        Else
            getCim10ParId = rs.Fields("f3").Value
            rs.Close()
        End If
    End Function

    ''' <summary>
    ''' Reverse lookup: returns f0 of the t4n row matching the given f3 code, or 0 when none does,
    ''' the "0" string converting to Integer under Option Strict Off.
    ''' </summary>
    Public Function getIdParCim10(ByVal cim10 As String) As Integer Implements Vidal_interface.getIdParCim10

        Dim where As String
        Dim Orderby As String = ""
        Dim from As String
        Dim select_Renamed As String
        Dim rs As DAO.Recordset

        'UPGRADE_ISSUE: Constante table n'a pas pu être résolue. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        from = "t4n"

        select_Renamed = "f0 , f2, f3 "

        where = CalculWhereLibelle(cim10, "f3", False)

        rs = SqlSelect(db_med, from, where, Orderby, select_Renamed, "", "", 0, False)
        If rs.EOF Then
            getIdParCim10 = "0"
            rs.Close()
        Else
            getIdParCim10 = rs.Fields("f0").Value
            rs.Close()
        End If
    End Function


    ''' <summary>
    ''' Adds matching pathologies to a list control, with f2 as text (plus f0 in dev mode) and f0 as
    ''' item data. nbRecord grows by the full query count before any row is added, so it can exceed
    ''' what the list shows when the loop stops early. The limit counts every item in the list, not
    ''' only those added here.
    ''' </summary>
    Public Sub RecherchePathologieParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Int32 = Nothing, Optional ByRef listCountMax As Integer = Nothing) Implements Vidal_interface.RecherchePathologieParLibelle

        Dim i As Integer
        Dim libelle As String
        Dim rI As DAO.Recordset
        rI = rRecherchePathologieParLibelle(SRecherche)
        nbRecord += rI.RecordCount
        Dim key As Integer

        For i = 0 To rI.RecordCount - 1
            ' DoEvents lets the interface set FlgNewRecherche, which ends the loop at the next
            ' row.
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If FlgNewRecherche Then
                Exit For
            End If
            libelle = rI.Fields("f2").Value
            If FlgDev Then
                libelle = libelle & " ( " & rI.Fields("f0").Value & " )"
            End If
            key = liste.items.add(libelle)
            VB6.SetItemData(liste, key, rI.Fields("f0").Value)
            If listCountMax > 0 And liste.items.Count >= listCountMax Then
                Exit For
            End If
            rI.MoveNext()
        Next
        rI.Close()
        rI = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
