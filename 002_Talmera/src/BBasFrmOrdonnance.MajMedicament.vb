' Turns a prescription line's medication data into computed posology checks, box counts, prices,
' warning texts and display colours, all written back into the TypeMedicament, TypePrise and
' TypePosologieSemp records passed by reference. MajMedicament drives the main path: it rates each
' base posology through CalculPosologieSemp, loads dose units through
' getInformationsMedicamentDeForme, derives boxes and price, then hands off to MajPosologie.
' CalculInteractionsMedicament fills the per-category interaction slots, and the two colour
' functions read those slots back. Option Compare Text makes the plain "=" and InStr string
' comparisons here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Teleservices.BaseUtil
Partial Module BBasFrmOrdonnance


	Public Sub DeCompTableauProduit(ByRef sProduit As String, ByRef NbProduit As Object, ByRef produit() As TypeProduit)

		' Outside development mode, errors jump to the handler at the end; in development mode
		' they are left to surface directly.
		If Not FlgDev Then
			On Error GoTo DeCompTableauProduit_Error
		End If

		NbProduit = 0
		' The array is cleared first, so when the count is zero the caller gets an array that is
		' Nothing, not an empty one.
		Erase produit

		Dim iProduit, iChampProduit, iPeriode As Short
		Dim sMedicament, sExtr As String

		' The first field of the encoded text selects the format, and only format 1 is decoded;
		' anything else only triggers StopDev and leaves zero products.
		Select Case extrnum(sProduit, 0)
			Case 1
				NbProduit = extr(sProduit, 0)
				If NbProduit > 0 Then
					ReDim produit(NbProduit - 1)
				End If

				For iProduit = 0 To NbProduit - 1

					' Each product's encoded text comes from its own extr call and is decoded into
					' its slot by DeCompProduit.
					sExtr = extr(sProduit, 0)
					DeCompProduit(sExtr, produit(iProduit))
				Next iProduit

			Case Else
				StopDev("Erreur Case dans DeCompTableauProduit: " & extrnum(sProduit, 0))
		End Select


		' Round-trip check: the decoded products are re-encoded with CompTableauProduit, using the
		' first character of the input, and compared against the original text.
		If FlgControleDecomp Then
			stopdevDifferenceString(sProduit, CompTableauProduit(NbProduit, produit, Left(sProduit, 1)))
		End If


		Exit Sub

DeCompTableauProduit_Error: 

		ErreurDev("DeCompTableauProduit", Err.Description)


	End Sub

	Public Sub CalculPosologieSemp(ByRef PosologieSemp As TypePosologieSemp, ByRef Medicament As TypeMedicament, ByRef patient As TypePatient)

		Dim iEppSemp, iVoie, iPoso As Short

		Dim flg As Boolean

		' Starts from "not valid, controllable, criteria met"; the loops below can only lower the
		' criteria and controllability flags and raise the valid flag.
		PosologieSemp.FlgValide = False
		PosologieSemp.FlgControlable = True
		PosologieSemp.FlgValideCritere = True
		PosologieSemp.LibellePosologieSemp = ""

		For iEppSemp = 0 To PosologieSemp.NbEpp - 1

			CalculEppSemp(PosologieSemp.Epp(iEppSemp), patient)

			' Patient criteria are combined with And, so one failing Epp entry rejects the whole
			' posology.
			PosologieSemp.FlgValideCritere = PosologieSemp.FlgValideCritere And PosologieSemp.Epp(iEppSemp).FlgValideCritere

			If PosologieSemp.LibellePosologieSemp <> "" Then PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & " - "
			PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & PosologieSemp.Epp(iEppSemp).LibelleEppSemp

		Next iEppSemp

		If PosologieSemp.NbVoieSEmp > 0 Then PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & "Voie : "

		flg = False
		For iVoie = 0 To PosologieSemp.NbVoieSEmp - 1

			CalculVoieSemp(PosologieSemp.VoieSemp(iVoie), Medicament)

			flg = flg Or PosologieSemp.VoieSemp(iVoie).FlgValideCritere


			If PosologieSemp.LibellePosologieSemp <> "" Then PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & " - "
			PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & PosologieSemp.VoieSemp(iVoie).LibelleVoie & "   "

		Next iVoie

		PosologieSemp.FlgValideCritere = PosologieSemp.FlgValideCritere And flg



		' The criteria text is wrapped in parentheses on its own line, before the route warnings
		' and dose lines are appended.
		If PosologieSemp.LibellePosologieSemp <> "" Then PosologieSemp.LibellePosologieSemp = "( " & PosologieSemp.LibellePosologieSemp & " )" & vbNewLine

		' A route number of zero means no route chosen, which takes priority over the mismatch
		' message.
		If Medicament.Posologie.NuumVoie = 0 Then
			PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & "   La VOIE D'ADMINISTRATION n'est pas sélectionnée" & vbNewLine
		ElseIf Not flg And PosologieSemp.NbVoieSEmp > 0 Then 
			PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & "   La VOIE D'ADMINISTRATION ne correspond pas à la voie de la pososlogie" & vbNewLine
		End If


		If Not PosologieSemp.PosoSemp Is Nothing Then

			For iPoso = 0 To UBound(PosologieSemp.PosoSemp)

				CalculPosoSemp(PosologieSemp.PosoSemp(iPoso), Medicament, patient)

				' Only dose entries that came out valid affect the result: any one of them makes
				' the posology valid, and controllability is the And over just those entries.
				If PosologieSemp.PosoSemp(iPoso).FlgValide Then
					PosologieSemp.FlgValide = True
					PosologieSemp.FlgControlable = PosologieSemp.FlgControlable And PosologieSemp.PosoSemp(iPoso).FlgControlable

					PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & "   " & LibellePosoSemp(iPoso) & ": " & PosologieSemp.PosoSemp(iPoso).LibellePosoSemp & vbNewLine

				End If

			Next iPoso

		End If

	End Sub


	Public Sub getInformationsMedicamentDeForme(ByRef Medicament As TypeMedicament)

		Dim i, j As Short
		Dim NumUnite As Integer
		Dim PosoUnite As String
		Dim unite As New TypeUnite

    ' The medication database is opened lazily on first use.
    If IsNothing_Renamed(db_med) Then OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")

    ' Units are loaded from the form when a form is known, unless preference 75 is set and the
    ' medicament already has units.
    If Medicament.NumForme > 0 And (Not bpref(75) Or Medicament.NbUniteQuantite = 0) Then

      PosoUnite = SelChampAvecNum(db_med, "forme", "unite_poso", Medicament.NumForme, True, False)

      ' unite_poso is read as consecutive 3-character numbers offset by 30000; for example
      ' "005012" gives units 30005 and 30012.
      For i = 1 To Len(PosoUnite) Step 3
        NumUnite = Val(Mid(PosoUnite, i, 3)) + 30000
        With SelEnrNum(db_med, "posounite", NumUnite)

          ' Anything other than exactly one record flags StopDev; with several records the first
          ' one is still used.
          If .RecordCount <> 1 Then StopDev("")
          If .RecordCount > 0 Then

            '****************************
            ' RECHERCHE
            '****************************
            For j = 0 To Medicament.NbUniteQuantite - 1
              ' Units are matched by name (case-insensitive), so a unit already present is not
              ' added twice.
              If Medicament.UniteQuantite(j).libelle = .Fields("nom").Value Then Exit For
            Next j

            ' Reaching past the last index means no match was found.
            If j >= Medicament.NbUniteQuantite Then

              unite = razUnite()

              unite.FlgValide = True
              unite.NumUnite = NumUnite
              unite.libelle = .Fields("nom").Value
              unite.libellePluriel = .Fields("nompluriel").Value
              ' A unit added from the form is its own reference unit, with a magnitude of 1.
              unite.NumUniteReference = unite.NumUnite
              unite.libelleReference = unite.libelle
              unite.LibelleReferencePluriel = unite.libellePluriel
              unite.OrdreGrandeur = 1

              AjouteUniteQuantiteParUnite(unite, Medicament, False)

            End If

          End If

          ' The recordset is closed on every pass, including when no record was found.
          .Close()

        End With

      Next i
    End If

  End Sub


	Public Sub MajMedicament(ByRef Medicament As TypeMedicament, ByRef patient As TypePatient)

		Dim FlgPosologieValide, FlgPosologieControlable As Boolean

		Dim i, j, k As Short
		Dim iPoso As Short
		Dim flg As Boolean

		Medicament.forceNbBoite = False

		' Normalising Nothing to "" lets the comparison below and later uses treat the code as a
		' plain string.
		If Medicament.CodeSpecialiteGlobal Is Nothing Then Medicament.CodeSpecialiteGlobal = ""

		' Having a specialty code or a NumUv sets FlgMedEnVersion8, which also gates
		' CalculInteractionsMedicament.
		If Not Medicament.FlgMedEnVersion8 And (Medicament.CodeSpecialiteGlobal <> "" Or Medicament.NumUv <> 0) Then
			Medicament.FlgMedEnVersion8 = True
			StopDev("")
		End If

    ' Controle des posolgogie SEMP
    flg = True
    Dim sLibelle As String
    sLibelle = ""
		Medicament.FlgPosologieSempControlable = True
		Medicament.FlgPosologieSempValidePatient = True
		Medicament.LibellePosologieSemp = ""

    ' The prescription unit must appear in column 0 of k, rows 0 to Nbk inclusive; otherwise the
    ' dose cannot be checked, and a message naming the unit is added.
    If Medicament.Posologie.UniteQuantitePrescription.NumUnite > 0 And Not Medicament.k Is Nothing Then

      For j = 0 To Medicament.Nbk
        If Medicament.Posologie.UniteQuantitePrescription.NumUnite = Medicament.k(j, 0) Then Exit For
      Next j

      If j > Medicament.Nbk Then
        Medicament.FlgPosologieSempControlable = False
        Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & "Unité de prescription NON CONTROLABLE: '" & Medicament.Posologie.UniteQuantitePrescription.libelle & "'" & vbNewLine
      End If

    End If

    ' With base posologies present, patient validity becomes the Or over their criteria; with none
    ' it stays True.
    If Medicament.NbPosologieSemp > 0 And Not Medicament.PosologieSemp Is Nothing Then

      Medicament.FlgPosologieSempValidePatient = False
      For i = 0 To Medicament.NbPosologieSemp - 1

        CalculPosologieSemp(Medicament.PosologieSemp(i), Medicament, patient)

        Medicament.FlgPosologieSempValidePatient = Medicament.FlgPosologieSempValidePatient Or Medicament.PosologieSemp(i).FlgValideCritere

        ' Only posologies whose criteria match count toward controllability and the shown text,
        ' while sLibelle collects all of them for the failure message below.
        If Medicament.PosologieSemp(i).FlgValideCritere Then
          Medicament.FlgPosologieSempControlable = Medicament.FlgPosologieSempControlable And Medicament.PosologieSemp(i).FlgControlable

          Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & "Posologie Base SEMP N° " & (i + 1) & ": " & Medicament.PosologieSemp(i).LibellePosologieSemp & vbNewLine
        End If

        sLibelle = sLibelle & "Posologie Base SEMP N° " & (i + 1) & ": " & Medicament.PosologieSemp(i).LibellePosologieSemp & vbNewLine
      Next i
    End If


    ' When no posology fits the patient, the whole text is replaced, so the unit message from
    ' above is dropped; the wording depends on the number of posologies and on whether several
    ' routes exist.
    If Not Medicament.FlgPosologieSempValidePatient Then
      Medicament.FlgPosologieSempControlable = False

      If Medicament.NbPosologieSemp = 1 Then

        Medicament.LibellePosologieSemp = "POSOLOGIE NON CONTROLABLE:" & vbNewLine & _
        "   " & Medicament.NbPosologieSemp & " Posologie définie dans la base pour ce médicament. "

        If Medicament.NbVoie > 1 Then
          Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & vbNewLine & _
            "   Mais le Patient ou la Voie d'administration ne rentre pas dans ces critères" & vbNewLine
        Else
          Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & vbNewLine & _
            "   Mais le Patient ne rentre pas dans ces critères" & vbNewLine
        End If
      Else
        Medicament.LibellePosologieSemp = "POSOLOGIE NON CONTROLABLE:" & vbNewLine & _
        "   " & Medicament.NbPosologieSemp & " Posologies définies dans la base pour ce médicament. " & _
          "   Mais le Patient ne rentre pas dans ces critères" & vbNewLine
      End If
      Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & vbNewLine & MiseEnFormeChaine(sLibelle, 3)
    ElseIf Not Medicament.FlgPosologieSempControlable Then
      ' Otherwise, if some check failed, the text gathered so far gets a header and is reformatted
      ' by MiseEnFormeChaine with 3 as argument.
      Medicament.LibellePosologieSemp = "POSOLOGIE NON CONTROLABLE:" & vbNewLine & MiseEnFormeChaine(Medicament.LibellePosologieSemp, 3)
    End If


    '***************************************************************************
    ' Medicament dans Med_bis_base
    '***************************************************************************
    If Medicament.NumMed > 1000000 And Medicament.NumMed < 2000000 And Medicament.TypeBase = 0 Then

      If IsNothing_Renamed(db_com) Then OuvertureBase(db_com, NomCompletBaseCom, False, False, False, "")

      Medicament.NumForme = SelChampAvecNum(db_com, "med_bis_base", "num_forme", Medicament.NumMed \ 10, True, False)

    End If

    ' Must follow the form lookup above, because it reads NumForme.
    getInformationsMedicamentDeForme(Medicament)

    ' Guarantees at least one unit slot for the code that reads UniteQuantite.
    If Medicament.NbUniteQuantite = 0 Then
      Medicament.NbUniteQuantite = 1
      ReDim Medicament.UniteQuantite(0)
    End If

    ' poso en base
    If Medicament.Posologie.FlgValide And Medicament.Posologie.QuantiteTotalPosologie = 0 Then
      Medicament.Posologie.QuantiteTotalPosologie = Medicament.NbUnitePrise
    End If

    ' Calcul des Quantité
    If Medicament.TypeBase = 4 Then

      vidal.interface_vidal.CalculPrixProduit(Medicament.CodeSpecialiteGlobal, Medicament.Posologie.QuantiteTotalPosologie,
                                              Medicament.PrixPosologie, Medicament.PrixRmbtPosologie, Medicament.NbBoiteCalcule)
      Medicament.NbBoiteCalcule = Medicament.Posologie.NbBoite

    Else

      Medicament.NbBoiteCalcule = 0
      'Si la posologie est compatible alors on calcule le nombre de boite
      If Medicament.Posologie.NbBoite > 0 Then   ' Renseigner dans la posologie
        Medicament.NbBoiteCalcule = Medicament.Posologie.NbBoite
      ElseIf Medicament.NbUnitePrise = 0 Then
        Medicament.NbBoiteCalcule = 0
      ElseIf Medicament.UnitePrise.NumUnite = Medicament.Posologie.UniteQuantitePrescription.NumUnite Then
        ' Int(x + 0.99999) rounds up; for example 30 / 14 = 2.14 gives 3 boxes, while 28 / 14 = 2
        ' stays 2.
        Medicament.NbBoiteCalcule = Int(Medicament.Posologie.QuantiteTotalPosologie / Medicament.NbUnitePrise + 0.99999)
      ElseIf InStr(Medicament.UnitePrise.libelle, Medicament.Posologie.UniteQuantitePrescription.libelle, CompareMethod.Text) > 0 Then
        Medicament.NbBoiteCalcule = Int(Medicament.Posologie.QuantiteTotalPosologie / Medicament.NbUnitePrise + 0.99999)
      Else
        ' Calcul a partir du Nerg
        i = 0
        j = 0
        ' Otherwise the conversion factor is taken from k at the rows whose column-0 entry matches
        ' each unit; if either unit is missing the count stays 0.
        For k = 1 To Medicament.Nbk
          If Medicament.k(0, k) = Medicament.UnitePrise.NumUnite Then i = k
          If Medicament.k(0, k) = Medicament.Posologie.UniteQuantitePrescription.NumUnite Then j = k
        Next k
        If i > 0 And j > 0 Then
          ' For example a total of 60 with factor 0.5 and 20 per box gives 1.5, rounded up to 2;
          ' an infinite factor falls back to the unconverted division.
          If Not Double.IsInfinity(Medicament.k(j, i)) Then Medicament.NbBoiteCalcule = Int(Medicament.Posologie.QuantiteTotalPosologie * Medicament.k(j, i) / Medicament.NbUnitePrise + 0.99999) Else Medicament.NbBoiteCalcule = Int(Medicament.Posologie.QuantiteTotalPosologie / Medicament.NbUnitePrise + 0.99999)
        End If
      End If
      ' At least one box is always billed, so prices below are never zero unless the unit price
      ' is.
      If Medicament.NbBoiteCalcule = 0 Then Medicament.NbBoiteCalcule = 1
      Medicament.PrixPosologie = Medicament.NbBoiteCalcule * Medicament.prix
      Medicament.PrixRmbtPosologie = Medicament.NbBoiteCalcule * Medicament.PrixRmbt

    End If

    Medicament.FlgValide = True

    ' With no routes available, any selected route is cleared.
    If Medicament.NbVoie = 0 Then Medicament.Posologie.NuumVoie = 0
    ' The drug flags are copied into the posology so that MajPosologie sees the current values.
    Medicament.Posologie.FlgsStupefiant = Medicament.FlgStupefiant
    Medicament.Posologie.FlgTSO = Medicament.FlgTSO
    MajPosologie(Medicament.Posologie)


  End Sub

  Public Sub MajPrise(ByRef Prise As TypePrise)

    ' Quantity and frequency must be refreshed first, because the label and totals below read
    ' their results.
    MajQuantiteDansPrise(Prise)
    MajFrequenceDansPrise(Prise)

    ' Calcul du libelle de la prise
    Prise.LibellePrise = ""
    If Prise.LibelleQuantite <> "" Or Prise.LibelleFrequence <> "" Then
      Prise.LibellePrise = Prise.LibellePrise & Prise.LibelleQuantite
      If Prise.LibelleFrequence <> "" Then
        Prise.LibellePrise = Prise.LibellePrise & " , " & Prise.LibelleFrequence
      End If
    End If

    ' Total is quantity times frequency per day; for example 2 units at 3 per day gives 6.
    Prise.QuantiteTotalePrise = Prise.QuantitePrise * Prise.FrequencePriseEnJours

    If Prise.FrequencePriseEnJours > 0 And Prise.FrequencePriseEnJours < 1 Then
      Prise.QuantiteTotalePriseParHeure = Prise.QuantitePrise * Prise.FrequencePriseEnJours
    Else
      Prise.QuantiteTotalePriseParHeure = Prise.QuantiteTotalePrise
    End If

    ' Compatibility needs positive quantity and frequency and a unit number below 30000, which
    ' excludes units added from the form at 30000 and above.
    Prise.FlgPriseCompatibleHas = Prise.NumUniteQuantite > 0 And Prise.NumUniteQuantite < 30000 And
                                  Prise.QuantitePrise > 0 And Prise.FrequencePriseEnJours > 0

  End Sub

  Public Sub InitPosologieSemp(ByRef PosologieSemp As TypePosologieSemp, ByRef Medicament As TypeMedicament)


    Dim iPoso, iEppSemp, iVoie As Short

    ' Each dose entry gets its array index as IdPosoSemp before InitPosoSemp runs on it.
    If PosologieSemp.PosoSemp IsNot Nothing Then
      For iPoso = 0 To UBound(PosologieSemp.PosoSemp)
        PosologieSemp.PosoSemp(iPoso).IdPosoSemp = iPoso
        InitPosoSemp(PosologieSemp.PosoSemp(iPoso), Medicament)
      Next iPoso
    End If

    For iEppSemp = 0 To PosologieSemp.NbEpp - 1

      InitEppSemp(PosologieSemp.Epp(iEppSemp))

    Next iEppSemp

    For iVoie = 0 To PosologieSemp.NbVoieSEmp - 1
      InitVoieSemp(PosologieSemp.VoieSemp(iVoie))
    Next iVoie

  End Sub
  ''' <summary>
  ''' A link that starts with the old document prefix (case-insensitive) gets the new host, and the
  ''' rest of its path is kept; any other link comes back unchanged.
  ''' </summary>
  Public Function ModifHttpVidal(ByRef sHttp As String) As String

    Dim sVieilleURL As String

    sVieilleURL = "http://document.vidal.fr/RCP_VIDAL"
    ModifHttpVidal = sHttp

    If InStr(sHttp, sVieilleURL, CompareMethod.Text) = 1 Then

      ModifHttpVidal = "http://document-rcp.vidal.fr" & Mid(sHttp, Len(sVieilleURL) + 1)

    End If

  End Function

  ''' <summary>
  ''' Sets nummedv8 to 0 in every row of table cor, editing and updating one record at a time.
  ''' </summary>
  Public Sub RazNumMedDanCor(ByRef db As DAO.Database)

    Dim rs As DAO.Recordset

    rs = Nothing
    OuvertureTable(db, rs, "cor", 0, False, "")

    Do Until rs.EOF
      EditEnr(rs, Nothing)
      rs.Fields("nummedv8").Value = 0
      UpdateEnr(rs, False)
      rs.MoveNext()
    Loop
    rs.Close()

  End Sub
  ''' <summary>
  ''' Each of up to six drug characteristics adds a block of text and raises the count; for example
  ''' a drug that is both doping and narcotic returns 2.
  ''' </summary>
  Public Function CalculParticulariteMedicament(ByRef Medicament As TypeMedicament, ByRef patient As TypePatient, Optional ByRef libelle As String = "") As Short

    Dim nbVigilance As Short

    nbVigilance = 0
    ' The optional output text is reset, so it holds only this call's blocks.
    libelle = ""

    If Medicament.FlgDopant Then
      libelle = libelle & Medicament.LibelleTraitement & " : Medicament DOPANT   ( Date de Maj: " & Medicament.DateMaj & " )" & vbNewLine & vbNewLine
      nbVigilance = nbVigilance + 1
    End If

    If Medicament.FlgStupefiant Then
      libelle = libelle & Medicament.LibelleTraitement & " : Medicament STUPEFIANT   ( Date de Maj: " & Medicament.DateMaj & " )" & vbNewLine & vbNewLine
      nbVigilance = nbVigilance + 1
    End If

    If Medicament.FlgPsychotrope Then
      libelle = libelle & Medicament.LibelleTraitement & " : Medicament PSYCHOTROPE   ( Date de Maj: " & Medicament.DateMaj & " )" & vbNewLine & vbNewLine
      nbVigilance = nbVigilance + 1
    End If

    If Medicament.NumVigilance > 0 Then
      libelle = libelle & Medicament.LibelleTraitement & " : VIGILANCE Niveau " & Medicament.NiveauVigilance & ": " & Medicament.LibelleVigilance & "    ( Date de Maj: " & Medicament.DateMaj & " )" & vbNewLine & _
      "   " & MiseEnFormeChaine(Medicament.CommentaireVigilance, 3) & vbNewLine & vbNewLine
      nbVigilance = nbVigilance + 1
    End If

    If Medicament.FlgPrescriptionRestreinte Then
      libelle = libelle & Medicament.LibelleTraitement & " : Medicament à PRESCRIPTION RESTREINTE" & "    ( Date de Maj: " & Medicament.DateMaj & " )" & vbNewLine & _
      "   " & MiseEnFormeChaine(Medicament.LibellePrescriptionRestreinte, 0) & vbNewLine & vbNewLine
      nbVigilance = nbVigilance + 1
    End If

    If Medicament.FlgSurveillanceRenforcee Then
      libelle = libelle & Medicament.LibelleTraitement & " : Medicament à SURVEILLANCE RENFORCEE" & "    ( Date de Maj: " & Medicament.DateMaj & " )" & vbNewLine & vbNewLine
      nbVigilance = nbVigilance + 1
    End If

    ' The count and text are stored under IdParticulariteMedicament, which is how callers that
    ' ignore the return value, such as CalculInteractionsMedicament, get the result.
    Medicament.Interaction_Renamed(IdParticulariteMedicament) = nbVigilance
    Medicament.LibelleInteraction(IdParticulariteMedicament) = libelle

    Return nbVigilance

  End Function


  ''' <summary>
  ''' Writes each medicament's drug-to-drug interaction count and text to the console.
  ''' </summary>
  Sub afficheMedicaments(ByRef Ordonnance As TypeOrdonnance)
    For i As Short = 0 To Ordonnance.NbMedicament - 1
      Console.WriteLine(Ordonnance.Medicament(i).Interaction_Renamed(IdInteractionEntreMedicament))
      Console.WriteLine(Ordonnance.Medicament(i).LibelleInteraction(IdInteractionEntreMedicament))
    Next


  End Sub

  ''' <summary>
  ''' Checks run only for FlgMedEnVersion8 medicaments whose alert flag is set or when the
  ''' prescription asks for all alerts; each call fills its own slot in the medicament.
  ''' </summary>
  Public Sub CalculInteractionsMedicament(ByRef Ordonnance As TypeOrdonnance, ByRef iMedicament As Short, ByRef patient As TypePatient)

    If Ordonnance.Medicament(iMedicament).FlgMedEnVersion8 And
       (Ordonnance.Medicament(iMedicament).FlgAlerte Or Ordonnance.FlgToutesLesAlertes) Then

      vidal.interface_vidal.CalculInteractionPosologie(Ordonnance.Medicament(iMedicament), patient, "")
      ' Unlike the other checks, the substance check takes the whole prescription and the index,
      ' since it compares this drug with the others.
      vidal.interface_vidal.CalculInteractionSubstances(Ordonnance, iMedicament, True)
      CalculInteractionInterdit(Ordonnance.Medicament(iMedicament), patient, "")
      vidal.interface_vidal.CalculInteractionPatho(Ordonnance.Medicament(iMedicament), patient, "")
      vidal.interface_vidal.CalculInteractionPhysio(Ordonnance.Medicament(iMedicament), patient, "")
      CalculInteractionAllergie(Ordonnance.Medicament(iMedicament), patient, "")
      CalculParticulariteMedicament(Ordonnance.Medicament(iMedicament), patient, "")
      vidal.interface_vidal.CalculInteractionPhysicoChimique(Ordonnance.Medicament(iMedicament), "")
      vidal.interface_vidal.CalculInteractionAlimentaire(Ordonnance.Medicament(iMedicament), "")

    End If

  End Sub

  ''' <summary>
  ''' The first test wins: any posology compatibility or base-posology failure returns 33023 before
  ''' the posology interaction slot is looked at.
  ''' </summary>
  Public Function CalculCouleurIntercationMedicament2Ligne(ByRef Medicament As TypeMedicament) As Integer

    If Not Medicament.Posologie.FlgPosologieCompatibleHas Or Not Medicament.FlgPosologieSempValidePatient Or Not Medicament.FlgPosologieSempControlable Then

      Return 33023

    ElseIf Medicament.Interaction_Renamed(IdInteractionPosologie) Then
      Return 255

    Else
      Return 0 ' Pas de CouleurIntercation (Noir)
    End If

  End Function

  ''' <summary>
  ''' Any nonzero slot among the eight listed categories returns 255; the posology slot alone
  ''' returns 33023, the reverse order of the function above.
  ''' </summary>
  Public Function CalculCouleurIntercationMedicament1Ligne(ByRef Medicament As TypeMedicament) As Integer

    Dim alerte As Boolean

    alerte = False
    alerte = alerte Or Medicament.Interaction_Renamed(IdInteractionEntreMedicament)
    alerte = alerte Or Medicament.Interaction_Renamed(IdInteractionInterdit)
    alerte = alerte Or Medicament.Interaction_Renamed(IdInteractionPatho)
    alerte = alerte Or Medicament.Interaction_Renamed(IdInteractionPhysio)
    alerte = alerte Or Medicament.Interaction_Renamed(IdInteractionTerrain)
    alerte = alerte Or Medicament.Interaction_Renamed(IdRedondanceSubstance)
    alerte = alerte Or Medicament.Interaction_Renamed(IdInteractionPhysicoChimique)
    alerte = alerte Or Medicament.Interaction_Renamed(IdParticulariteAllergie)

    If alerte Then
      Return 255

    ElseIf Medicament.Interaction_Renamed(IdInteractionPosologie) Then
      Return 33023

    Else
      Return 0 ' Pas de CouleurIntercation

    End If

  End Function

End Module
