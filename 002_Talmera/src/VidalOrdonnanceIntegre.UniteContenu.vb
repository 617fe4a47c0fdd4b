' Reads medication reference data from the BasCommun.db_med database and turns it into
' prescription values: dose unit links on a TypeMedicament, a filled TypeUcd record with prices,
' and readable label text. Each routine builds a query through SQL.SqlSelect, walks the recordset
' with MoveNext up to RecordCount, then closes it. zzzCalculUniteContenu changes the medication
' passed ByRef, while the Lecture and Calcul functions return values. ModifTablet24 rewrites
' labels in table t24 of the database it is given. Option Compare Text makes every string
' comparison here case-insensitive, including the Select Case label matches.
Option Compare Text

Imports DAO
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface

	''' <summary>
	''' Calcul unite de contenu du médicament. Le libelle n'est pas calculé ici ( Par VidalBaseIntergre )
	''' </summary>
	Public Sub zzzCalculUniteContenu(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament) Implements Vidal_interface.zzzCalculUniteContenu
		Dim MonrsVidal As DAO.Recordset
		MonrsVidal = Nothing

		' When the grouping code is empty, no query runs and Medicament is left unchanged.
		If Medicament.CodeRegroupement <> "" Then
			Dim SQL_Select As String
			' Columns are later read by qualified names such as t39.f2 and t5b.f2, so the select
			' list and the joins must keep those table names.
			SQL_Select = "t00.f7 , t00.f8 , t39.* , t5b.f2 , " & "t3b.* "
			Dim SQL_From As String
			SQL_From = "( ( ( t39"
			SQL_From = SQL_From & " inner JOIN t5B ON ( t39.f3 = t5B.f0 ) ) " ' unité de contenu
			SQL_From = SQL_From & " inner JOIN t3b ON ( t39.f1 = t3b.f0 ) ) " ' unité de prise
			SQL_From = SQL_From & " inner JOIN t00 ON ( t39.f0 = t00.f1 ) ) " '  Code ucd
			Dim SQL_Where As String
			' Single quotes are doubled so the code value cannot end the SQL string literal early.
			SQL_Where = "t39.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'"
			Dim SQL_Group As String
			SQL_Group = "t39.f1"
			MonrsVidal = SQL.SqlSelect(BasCommun.db_med, SQL_From, SQL_Where, SQL_Group, SQL_Select)
			Dim Qte1 As Double
			Dim NumUniteQte1 As String
			Dim Qte2 As Double
			Dim UniteQte1 As BBasFrmOrdonnance.TypeUnite
			Dim UniteQte2 As BBasFrmOrdonnance.TypeUnite
			' Only the first returned row is used, even when the join yields several.
			If MonrsVidal.RecordCount > 0 Then		   'code ok

				' The content quantity has no null fallback, unlike Qte2 below, so the row is
				' expected to carry it.
				Qte1 = CDbl(CStr(MonrsVidal.Fields("t39.f2").Value))
				NumUniteQte1 = CStr(MonrsVidal.Fields("t5b.f2").Value)
				UniteQte1 = BBasFrmOrdonnance.AjouteUniteQuantiteParLibelle(NumUniteQte1, Medicament, True)
				Qte2 = CDbl(BasSysteme.RemplaceNull(MonrsVidal.Fields("t3b.f2").Value, "0"))
				' The content unit is looked up by label with True, and the take unit by number
				' with False.
				UniteQte2 = BBasFrmOrdonnance.AjouteUniteQuantiteParNum(MonrsVidal.Fields("t3b.f3").Value, Medicament, False)

				' A conversion factor is recorded only when the take quantity is positive and its
				' unit is valid. For example, t3b.f2 = 5 with a valid unit calls
				' AjouteK(UniteQte1, 5, that unit, Medicament).
				If Qte2 > 0 And UniteQte2.FlgValide = True Then
					BBasFrmOrdonnance.AjouteK(UniteQte1, Qte2, UniteQte2, Medicament)
				End If

				' A second factor links the content unit to the medication's own dose unit. It is
				' skipped when both units share a number, which would only relate a unit to
				' itself, or when NbUnitePrise is zero.
				If Medicament.UnitePrise.FlgValide And Medicament.UnitePrise.NumUnite <> UniteQte1.NumUnite And Medicament.NbUnitePrise > 0 Then
					BBasFrmOrdonnance.AjouteK(UniteQte1, Medicament.NbUnitePrise, Medicament.UnitePrise, Medicament)
				End If
			End If
			' The recordset is closed only here, because it is opened only inside this If.
			MonrsVidal.Close()
			MonrsVidal = Nothing
		End If

	End Sub

	'' Lecture Vidal Produit Ucd
	''' <summary>
	''' Lecture de données dans VIDAL
	''' </summary>
	Private Function LectureUcd(ByVal CodeUcd As String) As BBasFrmOrdonnance.TypeUcd

		Dim ResultFonction As BBasFrmOrdonnance.TypeUcd
		' With an empty code or no matching row, the record comes back exactly as RazUcd built it.
		ResultFonction = BBasFrmOrdonnance.RazUcd()

		If CodeUcd <> "" Then

			Dim Monrs As Recordset
			Dim Monrs2 As Recordset

			Dim NumProduitDci As Short
			Dim SQL_From As String
			Dim SQL_Where As String

			' The left join keeps a UCD that has no t0l row, and its t0l price and label fields
			' then read as 0 or "" through RemplaceNull.
			SQL_From = "( t0j left join t0l on t0j.f0 = t0l.f0 )"
			SQL_Where = "t0j.f0 = '" & Replace(CodeUcd, "'", "''") & "'"

			Monrs = SQL.SqlSelect(BasCommun.db_med, SQL_From, SQL_Where)

			' Any count other than one is flagged through StopDev, but execution continues and the
			' first row is used.
			If Monrs.RecordCount <> 1 Then
				StopDev("")
			End If

			If Monrs.RecordCount > 0 Then
				'Vidal SQL 102
				ResultFonction.FlgValide = True
				ResultFonction.CodeUcd = CStr(Monrs.Fields("t0j.f0").Value)
				ResultFonction.LibelleUcd = CStr(RemplaceNull(Monrs.Fields("fs").Value, "")) '**cf récupérer des spec labo d'autres produits
				ResultFonction.Ucd7 = CStr(RemplaceNull(Monrs.Fields("t0j.f2").Value, "")) '**
				ResultFonction.Ucd13 = CStr(RemplaceNull(Monrs.Fields("t0j.f3").Value, "")) '** récup / médicos/Biblioloid
				Dim VidType As String
				VidType = CStr(RemplaceNull(Monrs.Fields("t0j.f4").Value, ""))
				ResultFonction.LibelleTypeUcd = CalculLibelleTypeUcd(VidType)
				' Null unit codes become 0 before LectureUniteParNum resolves them.
				ResultFonction.UniteDispensation = LectureUniteParNum(RemplaceNull(Monrs.Fields("t0j.f6").Value, 0)) 'code unite de dispensation   ex : boite ,caille 
				ResultFonction.QuantiteDispensation = CInt(RemplaceNull(Monrs.Fields("t0j.f7").Value, 0)) ' quantité dispensée
				ResultFonction.UnitequantiteDispensation = LectureUniteParNum(RemplaceNull(Monrs.Fields("t0j.f8").Value, 0)) 'code unite de quantite dispensation   ex : boite ,caille 
				ResultFonction.PrixT2A = CSng(RemplaceNull(Monrs.Fields("t0l.f1").Value, 0))
				ResultFonction.PrixRetrocession = CSng(RemplaceNull(Monrs.Fields("t0l.f2").Value, 0))
				ResultFonction.TauxPriseEnCharge = CSng(RemplaceNull(Monrs.Fields("t0l.f3").Value, 0))

				ResultFonction.CodeNatureT2A = CStr(RemplaceNull(Monrs.Fields("t0l.f4").Value, "")) 'code nature t2A    1 = conso 2 = indéterminé
				ResultFonction.CodeNatureRetrocession = CStr(RemplaceNull(Monrs.Fields("f5").Value, "")) 'code nature rétrocession 1 = conso 2 = Indéterminé
				' Price labels are read from t1c column f1, keyed by the codes held in t0l.f6 and
				' t0l.f7.
				ResultFonction.LibellePrixT2A = CStr(SQL.SelChampAvecF0(BasCommun.db_med, "t1c", "f1", RemplaceNull(Monrs.Fields("t0l.f6").Value, 0), True))
				ResultFonction.LibellePrixRetrocession = CStr(SQL.SelChampAvecF0(BasCommun.db_med, "t1c", "f1", RemplaceNull(Monrs.Fields("t0l.f7").Value, 0), True))

				ResultFonction.commentaire = CStr(RemplaceNull(Monrs.Fields("t0l.f8").Value, ""))
				ResultFonction.PrixMin = CSng(RemplaceNull(Monrs.Fields("f9").Value, 0))
				ResultFonction.PrixMax = CSng(RemplaceNull(Monrs.Fields("fA").Value, 0))

				SQL_From = "t0o"
				SQL_Where = " t0o.f0 ='" & Replace(CodeUcd, "'", "''") & "'"

				Monrs2 = SQL.SqlSelect(BasCommun.db_med, SQL_From, SQL_Where)

				If Monrs2.RecordCount > 0 Then
					' Both arrays get one slot per t0o row, so Indicateur and TypeIndicateur stay
					' index-aligned.
					ReDim ResultFonction.Indicateur(Monrs2.RecordCount - 1)
					ReDim ResultFonction.TypeIndicateur(Monrs2.RecordCount - 1)
					'----------------------------------------------------------------
					For NumProduitDci = 0 To Monrs2.RecordCount - 1
						' Each indicator and its type is fetched from t1c by key, then passed
						' through DeCompresseChaine.
						ResultFonction.Indicateur(NumProduitDci) = DeCompresseChaine(SQL.SelChampAvecF0(BasCommun.db_med, "t1c", "f1", RemplaceNull(Monrs2.Fields("f1").Value, 0), True))
						ResultFonction.TypeIndicateur(NumProduitDci) = DeCompresseChaine(SQL.SelChampAvecF0(BasCommun.db_med, "t1c", "f1", RemplaceNull(Monrs2.Fields("f2").Value, 0), True))

						Monrs2.MoveNext()
					Next NumProduitDci
				End If
				Monrs2.Close()
				Monrs2 = Nothing

				'**********************************************************************************************
				Select Case RemplaceNull(Monrs.Fields("t0j.f4").Value, "")
					Case ""
						'Rien
					Case "1", "3", "5", "7"
						ResultFonction.PrixUcd = ResultFonction.PrixT2A
					Case "2", "6"
						ResultFonction.PrixUcd = ResultFonction.PrixRetrocession
				End Select

				' A price still at zero, for example type "4" or a null T2A price read as 0, falls
				' back to PrixMin.
				If ResultFonction.PrixUcd = 0 Then
					ResultFonction.PrixUcd = ResultFonction.PrixMin
				End If
			End If
			Monrs.Close()
			Monrs = Nothing

		End If
		Return ResultFonction
	End Function

	Private Function CalculLibelleContenu(ByRef CodeRegroupement As String) As String

		Dim Monrs As DAO.Recordset
		Dim NumDispo As Short
		Dim MonrsPresentation As DAO.Recordset

		Dim NumQte As Short

		' The rows returned must expose t39.f2, t5b.f2 and f1, which the loop below reads.
		Monrs = rRechercheProduitsDansUv(CodeRegroupement)

		CalculLibelleContenu = ""

		Dim SQL_Select As String
		Dim SQL_From As String
		Dim SQL_Where As String
		Dim SQL_Order As String

		For NumDispo = 0 To Monrs.RecordCount - 1
			' A newline goes before every entry except the first, so the text has no leading blank
			' line.
			If CalculLibelleContenu <> "" Then CalculLibelleContenu = CalculLibelleContenu & vbNewLine

			CalculLibelleContenu = CalculLibelleContenu & CStr(Monrs.Fields("t39.f2").Value)

			' The unit label is made plural from the integer quantity, so a quantity of 2 gives "2
			' " followed by GestionPluriel(unit, 2).
			CalculLibelleContenu = CalculLibelleContenu & " " & GestionPluriel(CStr(Monrs.Fields("t5b.f2").Value), CInt(Monrs.Fields("t39.f2").Value))

			SQL_Select = "t3b.*,t24.f5,t24.f1,t4b.f2,t4b.f0"

			SQL_From = " ( ( t3B"
			SQL_From = SQL_From & " left JOIN t24 ON ( t3B.f3 = t24.f0 ) )"
			SQL_From = SQL_From & " left JOIN t4b ON ( t3b.f1 = t4b.f0 ) )"

			' The value of f1 is put in without quotes, so t3b.f0 is matched as a numeric key.
			SQL_Where = "t3b.f0 = " & CStr(Monrs.Fields("f1").Value)
			SQL_Order = "t3b.f2"

			MonrsPresentation = SQL.SqlSelect(BasCommun.db_med, SQL_From, SQL_Where, SQL_Order, SQL_Select)
			For NumQte = 0 To MonrsPresentation.RecordCount - 1
				' When a presentation has several take rows, each one starts its own indented line
				' with "   - ".
				If MonrsPresentation.RecordCount > 1 Then  ' présentation avec plusieurs types de prise
					CalculLibelleContenu = CalculLibelleContenu & vbNewLine & "   - "
				End If

				' The quantity text appears only when t3b.f2 is not null, right-aligned to width
				' 3. A quantity above 1 uses the f5 label, and otherwise the t24.f1 label is used.
				If Not IsDBNull(MonrsPresentation.Fields("t3b.f2").Value) Then  ' quantité ?
					CalculLibelleContenu = CalculLibelleContenu & " de " & ChaineCadreDroite(MonrsPresentation.Fields("t3b.f2"), 3, " ")
					If MonrsPresentation.Fields("t3b.f2").Value > 1 Then
						CalculLibelleContenu = CalculLibelleContenu & " " + RemplaceNull(MonrsPresentation.Fields("f5").Value, "")
					Else
						CalculLibelleContenu = CalculLibelleContenu & " " + MonrsPresentation.Fields("t24.f1").Value
					End If
				End If

				CalculLibelleContenu = CalculLibelleContenu & " de " + MonrsPresentation.Fields("t4b.f2").Value

				' In development mode the t4b.f0 code is appended in parentheses after each take
				' label.
				If FlgDev Then
					CalculLibelleContenu = CalculLibelleContenu & "  ( " + MonrsPresentation.Fields("t4b.f0").Value + " )"
				End If
				MonrsPresentation.MoveNext()
			Next NumQte

			MonrsPresentation.Close()
			MonrsPresentation = Nothing
			Monrs.MoveNext()
		Next NumDispo
		Monrs.Close()
		Monrs = Nothing

	End Function

	''''''''''''''''
	' Interprétations
	''''''''''''''''

	Private Function CalculLibelleTypeUcd(ByRef TypeUcd As String) As String
		'SQLTYPE 101
		'0 = Pour le moment non renseigné
		'1 = Conso hospitaliére
		'2 = Rétrocession
		'3 = Conso Hosto + Rétro
		'4 = SSR
		'5 = Conso Hosto + SSR
		'6 = Rétrocession + SSR
		'7 = Conso Host + Rétro + SSR
		Dim SqlTypeUcd = TypeUcd
		' The labels follow the code list above: "" and "0" give an empty label.
		Select Case SqlTypeUcd
			Case "0", ""
				CalculLibelleTypeUcd = ""
			Case "1"
				CalculLibelleTypeUcd = "T2A"
			Case "2"
				CalculLibelleTypeUcd = "Rétrocession"
			Case "3"
				CalculLibelleTypeUcd = "T2A Rétrocession"
			Case "4"
				CalculLibelleTypeUcd = "SSR"
			Case "5"
				CalculLibelleTypeUcd = "T2A + SSR"
			Case "6"
				CalculLibelleTypeUcd = "Rétrocession + SSR"
			Case "7"
				CalculLibelleTypeUcd = "T2A Rétrocession + SSR"
			' An unlisted code returns "??????" and is reported through StopDev.
			Case Else
				CalculLibelleTypeUcd = "??????"
				StopDev("CalculLibelleTypeUcd - TypeUcd = " & TypeUcd)
		End Select
	End Function

	Private Function CalculCodeProduitGlobalSiDci(ByRef CodeProduitGlobal As String, ByRef CodeProduitGlobalSiDci() As String) As Boolean
		Dim Monrs As Recordset

		CalculCodeProduitGlobalSiDci = False
		' Slot 0 always starts with the input code, so the array is never empty.
		ReDim CodeProduitGlobalSiDci(0)
		CodeProduitGlobalSiDci(0) = CodeProduitGlobal

		Monrs = SQL.SqlSelect(BasCommun.db_med, "t3f ", "t3f.f1 = '" & Replace(CodeProduitGlobal, "'", "''") & "'")

		Dim NumSuite As Short
		If Monrs.RecordCount > 0 Then
			For NumSuite = 0 To Monrs.RecordCount - 1
				' Only rows whose f2 equals 8 add a code.
				If Monrs.Fields("f2").Value = 8 Then ' Produit global de type SI dci
					' The array grows only when its last slot is filled. With an empty input code,
					' the first match overwrites slot 0 instead of being appended.
					If CodeProduitGlobalSiDci(UBound(CodeProduitGlobalSiDci)) <> "" Then
						ReDim Preserve CodeProduitGlobalSiDci(UBound(CodeProduitGlobalSiDci) + 1)
					End If
					CodeProduitGlobalSiDci(UBound(CodeProduitGlobalSiDci)) = Monrs.Fields("f0").Value
				End If
				Monrs.MoveNext()
			Next NumSuite
		End If

		Monrs.Close()


		' The result is True only when at least one code follows slot 0. Input "A" with two
		' matches gives {A, x, y} and True, while input "" with one match gives {x} and False.
		CalculCodeProduitGlobalSiDci = (UBound(CodeProduitGlobalSiDci) > 0)


	End Function

	'''''''''''''''''''''ATTENTIOn TYPE DE TABLE VIDALBASE
	Private Sub test(ByRef s As String)

		Dim monrs As Recordset

		' The text is used as a LIKE pattern on t54.f2, and the rows are stepped through and then
		' closed.
		monrs = SQL.SqlSelect(BasCommun.db_med, "t54", "f2 LIKE '" & Replace(s, "'", "''") & "'", "f2")

		Dim i As Short
		For i = 0 To monrs.RecordCount - 1
			monrs.MoveNext()
		Next i
		monrs.Close()
	End Sub


	'*******************************************************************************
	' Modif Base VIDAL juillet 2004
	'*******************************************************************************
	Private Sub ModifTablet24(ByRef db As DAO.Database)

		Dim i As Short

		Dim j As Short

		Dim monrs As Recordset

		Dim Libelleold As String
		Dim Libellenew As String

		Dim ChampLib As String


		'***  Modif de f1 et f5 '
		Libelleold = SQL.SqlCtrlLike("cuillerée")
		Libellenew = SQL.SqlCtrlLike("cuillère")

		Libelleold = "cuillerée"
		Libellenew = "cuillère"

		' The * wildcards select every t24 row whose f1 or f5 contains the old label anywhere.
		monrs = SQL.SqlSelect(db, "t24", "f1 LIKE '*" & Libelleold & "*' or f5 LIKE '*" & Libelleold & "*'")

		For i = 0 To monrs.RecordCount - 1

			' SqlInit is called for each row before its SqlAjout calls, and SqlUpdate then targets
			' that row by its f0.
			SQL.SqlInit()

			ChampLib = CStr(monrs.Fields("f1").Value)
			' Only the first occurrence is replaced, and matching ignores case. For "1 cuillerée à
			' café", j = 3, so "1 " + "cuillère" + " à café" is written.
			j = InStr(ChampLib, Libelleold, CompareMethod.Text)
			If j > 0 Then
				ChampLib = Mid(ChampLib, 1, j - 1) & Libellenew & Mid(ChampLib, j + Len(Libelleold))
			End If
			SQL.SqlAjout("f1", ChampLib)

			' A null f5 is read as "" and written back as an empty string.
			ChampLib = CStr(RemplaceNull(monrs.Fields("f5").Value, ""))
			j = InStr(ChampLib, Libelleold, CompareMethod.Text)
			If j > 0 Then
				ChampLib = Mid(ChampLib, 1, j - 1) & Libellenew & Mid(ChampLib, j + Len(Libelleold))
			End If
			SQL.SqlAjout("f5", ChampLib)

			SQL.SqlUpdate(db, "t24", "f0 = " & CStr(monrs.Fields("f0").Value))


			monrs.MoveNext()

		Next i

		Libelleold = "millilitres"
		Libellenew = "ml"

		monrs.Close()

		' The same rewrite runs a second time for "millilitres", turning "5 millilitres" into "5
		' ml".
		monrs = SQL.SqlSelect(db, "t24", "f1 LIKE '*" & Libelleold & "*' or f5 LIKE '*" & Libelleold & "*'")

		For i = 0 To monrs.RecordCount - 1

			SQL.SqlInit()

			ChampLib = CStr(monrs.Fields("f1").Value)
			j = InStr(ChampLib, Libelleold, CompareMethod.Text)
			If j > 0 Then
				ChampLib = Mid(ChampLib, 1, j - 1) & Libellenew & Mid(ChampLib, j + Len(Libelleold))
			End If
			SQL.SqlAjout("f1", ChampLib)

			ChampLib = CStr(RemplaceNull(monrs.Fields("f5").Value, ""))
			j = InStr(ChampLib, Libelleold, CompareMethod.Text)
			If j > 0 Then
				ChampLib = Mid(ChampLib, 1, j - 1) & Libellenew & Mid(ChampLib, j + Len(Libelleold))
			End If
			SQL.SqlAjout("f5", ChampLib)


			SQL.SqlUpdate(db, "t24", "f0 = " & CStr(monrs.Fields("f0").Value))
			monrs.MoveNext()

		Next i
		monrs.Close()

	End Sub


End Class
