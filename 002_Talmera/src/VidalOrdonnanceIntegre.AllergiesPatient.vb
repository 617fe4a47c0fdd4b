Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports VidalApi

Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface

	''' <summary>
	''' Both patient counts are reset, so the lists are rebuilt from the screen entries on every
	''' call. UV classes, medicine allergies and entered substances are expanded first, and plain
	''' classes are added last.
	''' </summary>
	Public Sub CalculClasseAllergiePatient(ByRef patient As bascommun.TypePatient) Implements Vidal_interface.CalculClasseAllergiePatient
		'Rapatrie les allergies indiquée par Vidal
		Dim i As Short
		Dim j As Short
		Dim k As Short
		Dim tbsubstances As DAO.Recordset
		Dim tblclassedesubstances As DAO.Recordset
		Dim tblclasseallergie As DAO.Recordset
		'prepare
		patient.NbClasseAllergiePatient = 0
		patient.NbSubstanceAllergiePatient = 0
		'recherche des allergies, classe par classe
		For i = 0 To CShort(patient.NbUvAllergieEcran - 1)
			' Quotes are doubled so the code stays one SQL literal: O'x becomes O''x.
			tblclasseallergie = SQL.SqlSelect(bascommun.db_med, "t00", "t00.f1 ='" & Replace(patient.UvAllergieEcran(i).CodeClasse, "'", "''") & "'", "", "t00.f0", "", "", 0, False)
			If tblclasseallergie.RecordCount > 0 Then
				'une classe de substance contient des éléments
				tbsubstances = Me.rRechercheSubstancesDansProduit(CStr(tblclasseallergie.Fields("f0").Value))
				For j = 0 To CShort(tbsubstances.RecordCount - 1)
					'initialise les variables du formulaire d'allergie classique
					If Not AjouteClasseAllergieDeSubstance(CStr(tbsubstances.Fields("t27.f0").Value), "U.V.: " & patient.UvAllergieEcran(i).LibelleClasse, 0, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
						'on force l'integration de la (des) classe(s) de substance si aucune de ses substances appartenant
						'à cette classe de substance ne se retrouve dans le corpus de medicament et que la substance ne figure pas deja (via la classe) dans la liste
						tblclassedesubstances = SQL.SqlSelect(bascommun.db_med, "t5i", "f1 = '" & Replace(patient.UvAllergieEcran(i).CodeClasse, "'", "''") & "'", "", "", "", "", 0, False)
						For k = 0 To CShort(tblclassedesubstances.RecordCount - 1)
							If Not AjouteClasseAllergieDeSubstance(CStr(tblclassedesubstances.Fields("f0").Value), "Substance: " & patient.UvAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
								'on force l'integration de la (des) classe(s) de substance si aucune de ses substances deja sauvegardée n'appartient
								'à cette classe de substance et que la substance ne figure pas deja (via la classe) dans la liste
								BBasFrmOrdonnance.AjouteSubstanceAllergie(CStr(tblclassedesubstances.Fields("f0").Value), "Substance: " & patient.UvAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
							End If
							tblclassedesubstances.MoveNext()
						Next 
						tblclassedesubstances.Close()
					End If
					tbsubstances.MoveNext()
				Next 
				tbsubstances.Close()
			End If
			tblclasseallergie.Close()
		Next 
		For i = 0 To CShort(patient.NbMedicamentAllergieEcran - 1)
			tbsubstances = Me.rRechercheSubstancesDansProduit(patient.MedicamentAllergieEcran(i).CodeClasse)
			For j = 0 To CShort(tbsubstances.RecordCount - 1)
				'initialise les variables du formulaire d'allergie classique
				If Not AjouteClasseAllergieDeSubstance(CStr(tbsubstances.Fields("t27.f0").Value), "U.V.: " & patient.MedicamentAllergieEcran(i).LibelleClasse, 0, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
					'on force l'integration de la (des) classe(s) de substance si aucune de ses substances appartenant
					'à cette classe de substance ne se retrouve dans le corpus de medicament et que la substance ne figure pas deja (via la classe) dans la liste
					tblclassedesubstances = SQL.SqlSelect(bascommun.db_med, "t5i", "f1 = '" & Replace(patient.MedicamentAllergieEcran(i).CodeClasse, "'", "''") & "'", "", "", "", "", 0, False)
					For k = 0 To CShort(tblclassedesubstances.RecordCount - 1)
						If Not AjouteClasseAllergieDeSubstance(CStr(tblclassedesubstances.Fields("f0").Value), "Substance: " & patient.MedicamentAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
							'on force l'integration de la (des) classe(s) de substance si aucune de ses substances deja sauvegardée n'appartient
							'à cette classe de substance et que la substance ne figure pas deja (via la classe) dans la liste
							BBasFrmOrdonnance.AjouteSubstanceAllergie(CStr(tblclassedesubstances.Fields("f0").Value), "Substance: " & patient.MedicamentAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
						End If
						tblclassedesubstances.MoveNext()
					Next 
					tblclassedesubstances.Close()
				End If
				tbsubstances.MoveNext()
			Next 
			tbsubstances.Close()
		Next 
		For i = 0 To CShort(patient.NbSubstanceAllergieEcran - 1)
			' An entered substance is always kept as a substance when no class is derived from it.
			' Its t5i reference substances are then tried too.
			If Not AjouteClasseAllergieDeSubstance(patient.SubstanceAllergieEcran(i).CodeClasse, "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 1, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
				BBasFrmOrdonnance.AjouteSubstanceAllergie(patient.SubstanceAllergieEcran(i).CodeClasse, "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 1, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
				tblclassedesubstances = SQL.SqlSelect(bascommun.db_med, "t5i", "f1 = '" & Replace(patient.SubstanceAllergieEcran(i).CodeClasse, "'", "''") & "'", "", "", "", "", 0, False)
				For j = 0 To CShort(tblclassedesubstances.RecordCount - 1)
					If Not AjouteClasseAllergieDeSubstance(CStr(tblclassedesubstances.Fields("f0").Value), "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) Then
						BBasFrmOrdonnance.AjouteSubstanceAllergie(CStr(tblclassedesubstances.Fields("f0").Value), "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
					End If
					tblclassedesubstances.MoveNext()
				Next 
				tblclassedesubstances.Close()
			End If
		Next 
		'Ajoute les classes d'allergie du patient dans Talmera
		For i = 0 To CShort(patient.NbClasseAllergieEcran - 1)
			BBasFrmOrdonnance.AjouteClasseAllergie(patient.ClasseAllergieEcran(i).NumClasse, "Classe: " & patient.ClasseAllergieEcran(i).LibelleClasse, 0, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient)
		Next 
	End Sub

	Private Function CalculCodeSubstanceReference(ByRef CodeSubstance As String) As String
		'retourne le code de la substance de réference ou la chaine vide si aucune
		Dim CodeSub As String
		Dim tb As DAO.Recordset
		CodeSub = ""
		tb = SQL.SqlSelect(bascommun.db_med, "t5i", "f1 = '" & Replace(CodeSubstance, "'", "''") & "'", "", "", "", "", 0, False)
		' With several t5i rows, only the first row's f0 is returned, and development mode stops.
		' With no row, the result is an empty string.
		If tb.RecordCount > 1 Then
			BasSysteme.StopDev("")
		End If
		'Avec une version MMI, il peut y avoir plusieurs substances de référence
		If tb.RecordCount > 0 Then
			CodeSub = CStr(tb.Fields("f0").Value)
		End If
		tb.Close()
		tb = Nothing
		CalculCodeSubstanceReference = CodeSub
	End Function

	''' <summary>
	''' This builds one line per filled field of the t63 record. Null values count as 0, "" or
	''' False, so they add no line. With no record, the result is an empty string.
	''' </summary>
	Private Function CalculLibellePrescriptionRestreinte(ByRef CodeRegroupement As String) As String
		Dim Libelle As String
		Dim tb As DAO.Recordset
		Libelle = ""
		tb = SQL.SelEnrF0(bascommun.db_med, "t63", CodeRegroupement)
		If tb.RecordCount > 0 Then
			If RemplaceNull(tb.Fields("f1").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Registre", 25, ".", 3, 1) + SQL.SelChampAvecF0(bascommun.db_med, "t60", "f1", tb.Fields("f1").Value, False, False) + vbCrLf
			End If
			If RemplaceNull(tb.Fields("f2").Value, "") <> "" Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Prise en charge", 25, ".", 3, 1) & baschaine.MiseEnFormeChaine(baschaine.DeCompresseChaine(tb.Fields("f2").Value), 25) & vbCrLf
			End If
			' Only the values 1 and 2 give a Liste line. Any other value adds nothing.
			If RemplaceNull(tb.Fields("f3").Value, 0) = 1 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Liste", 25, ".", 3, 1) & " I" & vbCrLf
			End If
			If RemplaceNull(tb.Fields("f3").Value, 0) = 2 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Liste", 25, ".", 3, 1) & " II" & vbCrLf
			End If
			If RemplaceNull(tb.Fields("f4").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Durée maximumu du traitement", 25, ".", 3, 1) & CStr(tb.Fields("f4").Value) & " jours" & vbCrLf
			End If
			If RemplaceNull(tb.Fields("f5").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Durée maximumu de la prescription", 25, ".", 3, 1) & CStr(tb.Fields("f5").Value) & " jours" & vbCrLf
			End If
			If RemplaceNull(tb.Fields("f8").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Site de prescription (initiale)", 25, ".", 3, 1) + SQL.SelChampAvecF0(bascommun.db_med, "t1a", "f1", tb.Fields("f8").Value, False, False) + vbCrLf
			End If
			If RemplaceNull(tb.Fields("f9").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Site de dispensation (initiale)", 25, ".", 3, 1) + SQL.SelChampAvecF0(bascommun.db_med, "t1a", "f1", tb.Fields("f9").Value, False, False) + vbCrLf
			End If
			If RemplaceNull(tb.Fields("fA").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Durée maximumu avant renouvellement:", 60, ".", 3, 1) & CStr(tb.Fields("fA").Value) & " jours" & vbCrLf
			End If
			If RemplaceNull(tb.Fields("f6").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Site de prescription", 25, ".", 3, 1) + SQL.SelChampAvecF0(bascommun.db_med, "t1a", "f1", tb.Fields("f6").Value, False, False) + vbCrLf
			End If
			If RemplaceNull(tb.Fields("f7").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Site de dispensation", 25, ".", 3, 1) + SQL.SelChampAvecF0(bascommun.db_med, "t1a", "f1", tb.Fields("f7").Value, False, False) + vbCrLf
			End If
			If RemplaceNull(tb.Fields("fB").Value, False) Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Produit d'exception", 25, ".", 3, 1) & vbCrLf
			End If
			If RemplaceNull(tb.Fields("fC").Value, False) Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Déconditionnement Autorisé", 25, ".", 3, 1) & vbCrLf
			End If
			If RemplaceNull(tb.Fields("fD").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Gestion de l'ordonnance", 25, ".", 3, 1) & baschaine.DeCompresseChaine(SQL.SelChampAvecF0(bascommun.db_med, "t1c", "f1", tb.Fields("fD").Value, True, False)) & vbCrLf
			End If
			' fD and fe both print under "Gestion de l'ordonnance", so two such lines can appear.
			If RemplaceNull(tb.Fields("fe").Value, 0) > 0 Then
				Libelle = Libelle & baschaine.ChaineCadreGauche("Gestion de l'ordonnance", 25, ".", 3, 1) & baschaine.DeCompresseChaine(SQL.SelChampAvecF0(bascommun.db_med, "t1c", "f1", tb.Fields("fe").Value, True, False)) & vbCrLf
			End If
		End If
		tb.Close()
		tb = Nothing
		CalculLibellePrescriptionRestreinte = Libelle
	End Function

	''' <summary>
	''' The result starts with " AND", so it must follow an existing condition. Values 0 and 1 give
	''' a filter. Any other value returns "" and stops in development mode.
	''' </summary>
	Private Function CalculswProduit(ByRef idproduit As Short) As String
		Select Case idproduit
			Case 0
				CalculswProduit = " AND (( t4b.fP  = 0 ) OR ( t4b.fP = 4 ) OR ( t4b.fP = 2 ) OR ( t4b.fP = 1 ))" & BBasFrmOrdonnance.AjouteTablesw(BBasFrmOrdonnance.swChoix, "t4b")
			Case 1
				CalculswProduit = " AND ( t4b.fP  = 8 ) "
			Case Else
				CalculswProduit = ""
				BasSysteme.StopDev("")
		End Select

	End Function

	''' <summary>
	''' This runs one query per pair of product and patient patho class: 2 products and 3 classes
	''' make 6 queries. Every matching row adds 1 to the count and a block of text.
	''' </summary>
	Public Function CalculInteractionPatho(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPatho
		Dim iresult As Short
		Dim condition As String
		Dim rq_sql As String
		Dim tb As DAO.Recordset
		Dim i, j, k As Short
		iresult = 0
		' Libelle is cleared on entry, so text passed in by the caller is lost.
		libelle = ""
		If BasSysteme.FlgDev And Medicament.CodeSpecialiteGlobal = "" Then
			BasSysteme.StopDev("")
		End If
		'TRAITEMENT DES INTERACTIONS DU PRODUIT
		For i = 0 To CShort(Medicament.NbProduit - 1)
			For j = 0 To CShort(patient.NbClassePatho - 1)
				'detection de l'interaction
				rq_sql = " ( ( ( ( ( t52"
				rq_sql = rq_sql & " INNER JOIN T45 on t52.f6 = t45.f0 )"
				rq_sql = rq_sql & " INNER JOIN T4b on t52.f1 = t4b.f0 )"
				rq_sql = rq_sql & " INNER JOIN t1c on t52.f2 = t1c.f0 )"
				rq_sql = rq_sql & " INNER JOIN t50 on t52.f0 = t50.f0 )"
				rq_sql = rq_sql & " INNER JOIN ( t55 INNER JOIN t4n on t55.f1 = t4n.f0 ) on t55.f0 = t50.f0 )"
				condition = "t4b.f0 = '" & Replace(Medicament.produit(i).CodeProduit, "'", "''") & "'"
				' NumClasse goes into the query unquoted, as a number.
				condition = condition & " AND t4n.f0 = " & patient.ClassePatho(j).NumClasse
				condition = condition & " AND ( t52.f2=2996 or t52.f2=2999 ) "
				tb = SQL.SqlSelect(bascommun.db_med, rq_sql, condition, "", "", "", "", 0, False)
				For k = 0 To CShort(tb.RecordCount - 1)
					'compte les interactions
					iresult = iresult + 1
					'cumule les messages
					libelle = libelle & baschaine.DeCompresseChaine(tb.Fields("t1c.f1").Value)
					libelle = libelle & " : " & Medicament.LibelleTraitement & " <=> " & patient.ClassePatho(j).LibelleClasse & " ( " + tb.Fields("t50.f1").Value + " )" + _
					"   ( Date Maj: " + RemplaceNull(tb.Fields("t45.fc").Value, "") + " )" + vbCrLf
					If RemplaceNull(tb.Fields("t55.f2").Value, "") <> "" Then
						libelle = libelle & baschaine.DeCompresseChaine(tb.Fields("t55.f2").Value) & vbCrLf
					End If
					If RemplaceNull(tb.Fields("t52.f5").Value, "") <> "" Then
						libelle = libelle & baschaine.DeCompresseChaine(tb.Fields("t52.f5").Value) & vbCrLf
					End If
					tb.MoveNext()
				Next 
				tb.Close()
				tb = Nothing
			Next 
		Next 
		' The Abstracts reference is added only when at least one interaction was found.
		If (libelle <> "") Then libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & CStr(IdInteractionPatho) & ")" & vbCrLf & vbCrLf

		' Slot 2 holds the patho result, and the return value is the same count.
		Medicament.Interaction_Renamed(IdInteractionPatho) = iresult
		Medicament.LibelleInteraction(IdInteractionPatho) = libelle
		CalculInteractionPatho = iresult
	End Function

	Public Sub MajV8Physio(ByRef tb As DAO.Recordset)
		Dim TxPhysio As String
		Dim TxPhysio2 As String
		Dim i, j As Short
		Dim PatientCourant As bascommun.TypePatient
		Dim tbclassepatho As DAO.Recordset
		PatientCourant = New bascommun.TypePatient
		' An empty physio field leaves the patient untouched, and nothing is written back.
		If tb.Fields("physio").Value <> "" Then
			'passage au corpus Standard
			'il faudra rajouter une classe de pathologie si necessaire
			PatientCourant.NumPatient = tb.Fields("num").Value
			' The stored patho classes are loaded first so the duplicate check sees them, and the
			' merged list is written back afterwards.
			BBasFrmOrdonnance.TransfertPathoBaseMemoire(PatientCourant)
			'ancienn methode de stockage des allergies
			With PatientCourant
				TxPhysio = tb.Fields("physio").Value
				TxPhysio2 = baschaine.Extr(TxPhysio, 0)
				' Positions are 1-based and go straight to SelChampAvecNum as the ant_variable
				' key. Any character other than "0" marks that position as set.
				For i = 1 To Len(TxPhysio2)
					If Mid(TxPhysio2, i, 1) <> "0" Then
						'recup du type
						Dim lngnumt4n As Integer = SQL.SelChampAvecNum(bascommun.db_com, "ant_variable", "numt4n", i, False, False)
						If lngnumt4n > 0 Then
							'ajouter cette classe de patho au patient
							'verifier si elle figure pas déjà
							For j = 0 To CShort(.NbClassePatho - 1)
								If .ClassePatho(j).NumClasse = lngnumt4n Then Exit For
							Next
							' Exit For leaves j below NbClassePatho, so j reaches NbClassePatho
							' only when no class matched. With no classes at all, j is 0 and the
							' class is added.
							If j >= .NbClassePatho Then
								'cas ou cette classe de patho n'est pas présente dans la mr
								'dans ce cas on la rajoute 
								tbclassepatho = SQL.SelEnrF0(bascommun.db_med, "t4n", lngnumt4n)
								' This grows the upper bound to the current count, so the new slot
								' sits at index NbClassePatho. The count is raised only after the
								' slot is filled.
								ReDim Preserve .ClassePatho(.NbClassePatho)
								With .ClassePatho(.NbClassePatho)
									.LibelleClasse = tbclassepatho.Fields("f2").Value
									.NumClasse = lngnumt4n
								End With
								tbclassepatho.Close()
								.NbClassePatho = .NbClassePatho + 1
							End If
						End If
					End If
				Next 
			End With
			BBasFrmOrdonnance.TransfertPathoMemoireBase(PatientCourant)
		End If
	End Sub

	Private Sub AjoutEnrdansTableT4b(ByRef db As DAO.Database, ByRef libelle As String, ByRef f0 As String)
		Dim ID_max As Integer
		Dim Gen_max As Integer
		Dim i As Short
		Dim tb As DAO.Recordset = Nothing
		Teleservices.BaseUtil.OuvertureTable(db, tb, "t4b", 0, False, "")
		'recuperation de l'Id max
		tb.Index = "num"
		' MoveLast on each index needs the table to hold at least one record. The new num is the
		' last num plus 10 (last 1230 gives 1240), and the new gé is the last gé plus 1.
		tb.MoveLast()
		ID_max = tb.Fields("num").Value + 10
		tb.Index = "gé"
		tb.MoveLast()
		Gen_max = tb.Fields("gé").Value + 1
		'Création du nouvel enr.
		AddNewEnr(tb, 0)
		'init
		On Error Resume Next
		' Every field is first set to numeric 0 and then to the string "0", with errors ignored,
		' so each field keeps whichever of the two its type accepts. Gé is set inside the same
		' block, so a failure there is silently skipped as well.
		For i = 0 To db.TableDefs("t4b").Fields.Count - 1
			tb.Fields(i).Value = 0
			tb.Fields(i).Value = "0"
		Next 
		tb.Fields("gé").Value = Gen_max
		' Errors raise again from here, so num, f2, f8, f0 and fClassesemp must all be writable.
		On Error GoTo 0
		tb.Fields("num").Value = ID_max
		tb.Fields("f2").Value = libelle 'code produit (regroupement de dénnominations
		tb.Fields("f8").Value = libelle 'code produit (libelle intégral du produit
		' This pads the code to 6 characters, so "123" becomes "000123". A longer code keeps only
		' its last 6 characters: "1234567" becomes "234567".
		tb.Fields("f0").Value = Right("000000" & f0, 6) 'code d'identification du produit(cip,deno/pres)
		tb.Fields("fClassesemp").Value = "1"

		Teleservices.BaseUtil.UpdateEnr(tb, False)
		tb.Close()
	End Sub


End Class
