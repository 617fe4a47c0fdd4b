' Maintains a medication's table of unit conversion coefficients, sets up its posology units,
' registers physiological variables in the var_base table, rounds prices and values, and checks
' and stores allergies. zzzAjouteK records one coefficient between two units and derives others
' from it. TestK then tells InitUnitePoso whether the table is complete enough or whether
' zzzCalculUniteContenu must run. For allergies, AjouteClasseAllergie and AjouteSubstanceAllergie
' build de-duplicated lists. CalculInteractionAllergie matches a patient's lists against a
' medication's and writes the count and text into the medication's interaction slots at
' IdParticulariteAllergie. CompAllergiePatient packs the patient's four on-screen allergy lists
' into one separated string.
Option Compare Text
Option Strict Off
Option Explicit On

Imports vidal.interface_vidal
Imports Teleservices.interface_generale

Partial Module BBasFrmOrdonnance

    '=================================================================================
    '==                       BASIC DE LA FORM FrmOrdonnance
    '=================================================================================

    Public Sub zzzAjouteK(ByRef NumUnite1 As Integer, ByRef k As Double, ByRef NumUnite2 As Integer, ByRef Medicament As TypeMedicament)
        ' *** Contrôle de cohérence ***
        Dim Num1 As Short
        Dim Ind1 As Short
        Dim Ind2 As Short
        Dim IU1 As TypeUnite
        Dim IU2 As TypeUnite
        Dim Temp As Double
        Dim bChangement As Boolean
        Dim i1 As Short
        Dim i2 As Short
        ' Records that one NumUnite1 equals k NumUnite2 in Medicament.k and propagates the
        ' consequences; a non-positive unit number or a zero coefficient is rejected before
        ' anything is touched, since 1 / k is taken below.
        If NumUnite1 <= 0 Or NumUnite2 <= 0 Or k = 0 Then
            StopDev("")
            Exit Sub
        End If
        ' Medicament.k is a square table whose row 0 and column 0 hold unit numbers, indexed 1 to
        ' Nbk; cell (a, b) is the coefficient from unit a to unit b, the diagonal is 1 and 0 means
        ' not yet known. Num1 keeps the unit count at entry so later steps can tell pre-existing
        ' units from ones added by this call.
        Num1 = Medicament.Nbk
        ' *** Rechercher si Nb>=1 le premier tableau de la classe contient NumUnite1 ***
        '     le tableau trouvé sera toujours le plus petit
        For i1 = 1 To Medicament.Nbk
            If Medicament.k(0, i1) = NumUnite1 Then Exit For
        Next
        ' When the search runs past Nbk, i1 equals Nbk + 1, so the new unit lands in the next free
        ' row and column as long as Nbk is below the table's upper bound.
        If i1 > Medicament.Nbk Then
            If Medicament.Nbk = 0 And UBound(Medicament.k) = 0 Then
            ElseIf Medicament.Nbk < UBound(Medicament.k) Then
                Medicament.k(0, i1) = NumUnite1
                Medicament.k(i1, 0) = NumUnite1
                Medicament.Nbk = Medicament.Nbk + 1
            Else
                StopDev("")
            End If
        End If
        For i2 = 1 To Medicament.Nbk
            If Medicament.k(0, i2) = NumUnite2 Then Exit For
        Next
        If i2 > Medicament.Nbk Then
            If Medicament.Nbk = 0 And UBound(Medicament.k) = 0 Then
            ElseIf Medicament.Nbk < UBound(Medicament.k) Then
                Medicament.k(0, i2) = NumUnite2
                Medicament.k(i2, 0) = NumUnite2
                Medicament.Nbk = Medicament.Nbk + 1
            Else
                StopDev("")
            End If
        End If
        ' In development mode, every coefficient already present must agree with the new one
        ' (diagonal 1, k forward, 1 / k backward) before it is overwritten.
        If FlgDev Then
            IU1 = vidal.interface_vidal.LectureUniteParNum(Medicament.k(i1, 0))
            IU2 = vidal.interface_vidal.LectureUniteParNum(Medicament.k(i2, 0))
            If Medicament.k(i1, i1) <> 1 And Medicament.k(i1, i1) <> 0 Then StopDev("Medicament = " & Medicament.LibelleMed & "  Controle K (.k(i1, i1) <> 1)" & " i1=" & i1 & "  i2=" & i2 & "  k=" & k)
            If Medicament.k(i2, i2) <> 1 And Medicament.k(i2, i2) <> 0 Then StopDev("Medicament = " & Medicament.LibelleMed & "  Controle K (.k(i2, i2) <> 1)" & " i1=" & i1 & "  i2=" & i2 & "  k=" & k)
            If Medicament.k(i1, i2) <> 0 And zzzControleEgal(Medicament.k(i1, i2), k) = False Then StopDev("Medicament = " & Medicament.LibelleMed & "  Controle K (.k(i1, i2) <> k)" & " i1=" & i1 & "  i2=" & i2 & "  k=" & k)
            If Medicament.k(i2, i1) <> 0 And zzzControleEgal(Medicament.k(i2, i1), 1 / k) = False Then StopDev("Medicament = " & Medicament.LibelleMed & "  Controle K (.k(i2, i1) <> 1 / k)" & " i1=" & i1 & "  i2=" & i2 & "  k=" & k)
        End If
        ' Writes the pair both ways. For example, k = 1000 stores 1000 at (i1, i2) and 0.001 at
        ' (i2, i1).
        Medicament.k(i1, i1) = 1
        Medicament.k(i2, i2) = 1
        Medicament.k(i1, i2) = k
        Medicament.k(i2, i1) = 1 / k
        ' Propagation only makes sense when at least one of the two units existed before this
        ' call, because only then can other units already be linked to it.
        If i1 <= Num1 Or i2 <= Num1 Then
            ' *** Déduction des coefficients de conversion ***
            For Ind1 = 1 To Medicament.Nbk
                ' Uses transitivity k(x, i2) = k(x, i1) * k(i1, i2). If k(x, i2) = 10 and k =
                ' 1000, the missing k(x, i1) becomes 10 / 1000 = 0.01, and its reciprocal 100 goes
                ' to (i1, x).
                If Medicament.k(Ind1, i1) = 0 And Medicament.k(Ind1, i2) <> 0 Then
                    Temp = Medicament.k(Ind1, i2) / k
                    If Medicament.k(Ind1, i1) <> Temp And Medicament.k(Ind1, i1) <> 0 Then StopDev("")
                    Medicament.k(Ind1, i1) = Temp
                    If Medicament.k(i1, Ind1) <> 1 / Temp And Medicament.k(i1, Ind1) <> 0 Then StopDev("")
                    If Medicament.k(i1, Ind1) = 0 Then bChangement = True
                    Medicament.k(i1, Ind1) = 1 / Medicament.k(Ind1, i1)
                End If
                ' Same rule the other way. If k(x, i1) = 0.01 and k = 1000, then k(x, i2) = 1000 *
                ' 0.01 = 10.
                If Medicament.k(Ind1, i2) = 0 And Medicament.k(Ind1, i1) <> 0 Then
                    Temp = k * Medicament.k(Ind1, i1)
                    If Medicament.k(Ind1, i2) <> Temp And Medicament.k(Ind1, i2) <> 0 Then StopDev("")
                    Medicament.k(Ind1, i2) = k * Medicament.k(Ind1, i1)
                    If Medicament.k(i2, Ind1) <> 1 / Temp And Medicament.k(i2, Ind1) <> 0 Then StopDev("")
                    If Medicament.k(i2, Ind1) = 0 Then bChangement = True
                    Medicament.k(i2, Ind1) = 1 / Medicament.k(Ind1, i2)
                End If
            Next Ind1
            ' *** Déduction des autres coefficients ***
            For Ind1 = 2 To Medicament.Nbk
                For Ind2 = 1 To Ind1 - 1
                    If Medicament.k(Ind1, Ind2) = 0 Then
                        If Ind1 < Medicament.Nbk And Ind2 > 1 Then
                            If Medicament.k(Ind1, Ind2 - 1) <> 0 And Medicament.k(Ind1 + 1, Ind2) <> 0 And Medicament.k(Ind1 + 1, Ind2 - 1) <> 0 Then
                                Medicament.k(Ind1, Ind2) = Medicament.k(Ind1, Ind2 - 1) * Medicament.k(Ind1 + 1, Ind2) / Medicament.k(Ind1 + 1, Ind2 - 1)
                            End If
                        End If
                        If Ind1 > 1 And Ind2 > 1 Then
                            If Medicament.k(Ind1, Ind2 - 1) <> 0 And Medicament.k(Ind1 - 1, Ind2) <> 0 And Medicament.k(Ind1 - 1, Ind2 - 1) <> 0 Then
                                Medicament.k(Ind1, Ind2) = Medicament.k(Ind1, Ind2 - 1) * Medicament.k(Ind1 - 1, Ind2) / Medicament.k(Ind1 - 1, Ind2 - 1)
                            End If
                        End If
                        If Ind1 > 1 And Ind2 < Medicament.Nbk Then
                            If Medicament.k(Ind1, Ind2 + 1) <> 0 And Medicament.k(Ind1 - 1, Ind2) <> 0 And Medicament.k(Ind1 - 1, Ind2 + 1) <> 0 Then
                                Medicament.k(Ind1, Ind2) = Medicament.k(Ind1, Ind2 + 1) * Medicament.k(Ind1 - 1, Ind2) / Medicament.k(Ind1 - 1, Ind2 + 1)
                            End If
                        End If
                        If Ind1 < Medicament.Nbk And Ind2 < Medicament.Nbk Then
                            If Medicament.k(Ind1, Ind2 + 1) <> 0 And Medicament.k(Ind1 + 1, Ind2) <> 0 And Medicament.k(Ind1 + 1, Ind2 + 1) <> 0 Then
                                Medicament.k(Ind1, Ind2) = Medicament.k(Ind1, Ind2 + 1) * Medicament.k(Ind1 + 1, Ind2) / Medicament.k(Ind1 + 1, Ind2 + 1)
                            End If
                        End If
                        ' Keeps the upper triangle as the reciprocal of whatever was found.
                        If Medicament.k(Ind1, Ind2) <> 0 Then Medicament.k(Ind2, Ind1) = 1 / Medicament.k(Ind1, Ind2)
                        bChangement = True
                    End If
                Next Ind2
            Next Ind1
        End If
        If i1 > Num1 Or i2 > Num1 Or bChangement Then Exit Sub
    End Sub

    ''' <summary>
    ''' Starts from the dosage unit, then hands the dosage label, the public label and the drug
    ''' label to zzzInitUnitePoso in that order. If TestK finds the conversion table incomplete, it
    ''' falls back to zzzCalculUniteContenu.
    ''' </summary>
    Public Sub InitUnitePoso(ByRef Medicament As TypeMedicament)
        AjouteUniteQuantiteParUnite(Medicament.UnitePrise, Medicament, False)
        zzzInitUnitePoso(Medicament.LibelleDosage, Medicament)
        zzzInitUnitePoso(Medicament.LibellePublicMed, Medicament)
        zzzInitUnitePoso(Medicament.LibelleMed, Medicament)
        If TestK(Medicament) = False Then vidal.interface_vidal.zzzCalculUniteContenu(Medicament)
    End Sub

    ''' <summary>
    ''' Returns True only if every lower-triangle cell of Medicament.k is non-zero and every unit in
    ''' UniteQuantite appears in column 0 of k. With Nbk = 0 the first check passes, but any
    ''' UniteQuantite entry then makes the result False.
    ''' </summary>
    Public Function TestK(ByRef Medicament As TypeMedicament) As Boolean
        Dim Ind1 As Short
        Dim Ind2 As Short
        TestK = True
        For Ind1 = 2 To Medicament.Nbk
            For Ind2 = 1 To Ind1 - 1
                ' Exit For leaves only the inner loop; the outer loop keeps going, but the result
                ' can no longer return to True.
                If Medicament.k(Ind1, Ind2) = 0 Then
                    TestK = False
                    Exit For
                End If
            Next
        Next
        If TestK Then
            For Ind1 = 0 To Medicament.NbUniteQuantite - 1
                For Ind2 = 1 To Medicament.Nbk
                    If Medicament.UniteQuantite(Ind1).NumUnite = Medicament.k(Ind2, 0) Then Exit For
                Next Ind2
                If Ind2 > Medicament.Nbk Then
                    TestK = False
                    Exit For
                End If
            Next Ind1
        End If
    End Function

    ''' <summary>
    ''' Compares without accents or case: True when the generic label starts the unit label. For
    ''' example, "mg/kg" against "mg" gives InStr = 1 and so True.
    ''' </summary>
    Public Function TestSynonymeUniteParLibelle(ByRef LibelleUnite As String, ByRef LibelleUniteGenerique As String) As Boolean
        Dim Libelle As String
        Dim LibelleRef As String
        TestSynonymeUniteParLibelle = False
        Libelle = SupprimeTousLesAccents(LibelleUnite)
        LibelleRef = SupprimeTousLesAccents(LibelleUniteGenerique)
        TestSynonymeUniteParLibelle = (InStr(Libelle, LibelleRef, vbTextCompare) = 1)
    End Function

    ''' <summary>
    ''' After parsing, a valid unit is replaced by the full record read by its number, so every
    ''' other field comes from the reference table rather than from the parsed text.
    ''' </summary>
    Public Sub DecompUniteSemp(ByRef sUniteSemp As String, ByRef uniteSemp As TypeUnite)
        DecompUnite(sUniteSemp, uniteSemp)
        If uniteSemp.FlgValide Then uniteSemp = vidal.interface_vidal.LectureUniteParNum(uniteSemp.NumUnite)
    End Sub

    ''' <summary>
    ''' Fills NumVarPhysio slots 0 to 6 in a fixed order that callers index by. Age and Sexe are
    ''' only looked up (their numbers may be 0 if absent), while the others are inserted or updated
    ''' with their unit and min/max range.
    ''' </summary>
    Public Sub ModificationBaseVariablesPhysio()
        Dim FlgUnique As Boolean
        NumVarPhysio(0) = AjouteVariablePhysio("Age", "an", -0.25, 120, True, False)
        NumVarPhysio(1) = AjouteVariablePhysio("Poids", "kg", 0, 135, False, False)
        NumVarPhysio(2) = AjouteVariablePhysio("Date Aménorrhée", "sem", 0, 42, False, True)
        NumVarPhysio(3) = AjouteVariablePhysio("Date Allaitement", "sem", 0, 52, False, True)
        NumVarPhysio(4) = AjouteVariablePhysio("Clairance de la Créatinine", "ml/min", 0, 100, False, False)
        NumVarPhysio(5) = AjouteVariablePhysio("Sexe", "", 0, 1, True, False)
        NumVarPhysio(6) = AjouteVariablePhysio("Taille", "cm", 0, 300, False, False)
    End Sub

    ''' <summary>
    ''' Returns the var_base number of the variable. In lookup-only mode it returns 0 when the name
    ''' is not found. Otherwise it updates the existing row, or inserts a new one and returns
    ''' SqlInsert's result.
    ''' </summary>
    Public Function AjouteVariablePhysio(ByRef NomVariable As String, ByRef UniteVariable As String,
                                         ByRef min As [Object], ByRef max As [Object],
                                         ByRef FlgRechercheNumSeulement As Boolean,
                                         Optional ByRef FlgUnique As Boolean = False) As Integer
        Dim NumVariable As Integer
        ' *** Ajout ***
        Dim i As Short
        Dim Rs As DAO.Recordset = Nothing
        NumVariable = 0
        ' The LIKE pattern catches names ending with the given text, so the loop then keeps only
        ' the row whose trimmed name matches exactly.
        Rs = SqlSelect(db_com, "var_base", " nom LIKE '*" & SqlCtrlLike(NomVariable, False) & "'", "", "", "", "", 0, False)
        For i = 0 To Rs.RecordCount - 1
            If Trim(Rs.Fields("nom").Value) = Trim(NomVariable) Then NumVariable = Rs.Fields("num").Value : Exit For
            Rs.MoveNext()
        Next
        Rs.Close()
        If FlgRechercheNumSeulement = False Then
            SqlInit()
            ' The SQL field list is built before the branch, so both the update and the insert
            ' write the same columns; nom is added only for a new row, which leaves an existing
            ' name untouched.
            SqlAjout("num_forme", CShort(2), False)
            If NumVariable = 0 Then
                SqlAjout("nom", NomVariable, False)
            End If
            SqlAjout("couleur", "0", False)
            SqlAjout("unite", UniteVariable, False)
            SqlAjout("saisie", True, False)
            SqlAjout("calcul", False, False)
            SqlAjout("suivie", True, False)
            SqlAjout("non_prescriptible", True, False)
            SqlAjout("clasthe01", 1, False)
            SqlAjout("descriptif", NomVariable, False)
            SqlAjout("param1", "¤0" & CStr(min) & "¤0" & CStr(max) & "¤", False)
            SqlAjout("param2", " ", False)
            If NumVariable = 0 Then
                '   Initialisation du numéro de variable libre :
                Rs = SqlSelect(db_com, "var_base", "", "num", "num", "", "", 0, False)
                Rs.MoveLast()
                Do
                    If Rs.Fields("num").Value < 1000 Then
                        NumVariable = Rs.Fields("num").Value + 1
                        Exit Do
                    End If
                    Rs.MovePrevious()
                Loop
                Rs.Close()
                SqlAjout("num", NumVariable, False)
                NumVariable = SqlInsert(db_com, "var_base", 0)
            Else
                SqlUpdate(db_com, "var_base", "where num = " & NumVariable, 0, False)
            End If
        End If
        Return NumVariable
    End Function

    Public Function ArrondiPrix(ByRef prix As Single) As Single
        ' Adding 0.49 before truncating rounds up only when the fraction of a cent is 0.51 or
        ' more. For example, 12.345 gives Int(1234.99) = 1234, so 12.34, while 12.346 gives
        ' Int(1235.09), so 12.35. Int floors negative values.
        Return Int(prix * 100.0 + 0.49) / 100
    End Function

    Public Function ArrondiSingle(ByRef Valeur As Single) As Single
        ' Same truncation rule at three decimals. For example, 1.2345 gives Int(1234.99) / 1000 =
        ' 1.234.
        Return Int(Valeur * 1000.0 + 0.49) / 1000
    End Function

    ''' <summary>
    ''' Returns the number of allergy matches, hands back the explanatory text through libelle, and
    ''' also stores both in the medication at IdParticulariteAllergie. Class matches and substance
    ''' matches are counted in two independent passes.
    ''' </summary>
    Public Function CalculInteractionAllergie(ByRef Medicament As TypeMedicament, ByRef patient As TypePatient, Optional ByRef libelle As String = "") As Short
        Dim NiveauPat As Short = Nothing
        Dim NiveauMed As Short = Nothing
        Dim i As Short
        Dim k As Short
        Dim FlgTrouve As Boolean
        CalculInteractionAllergie = 0
        libelle = ""
        FlgTrouve = False
        ' Level pairs are tried in order (1,1), (1,2), (2,1), (2,2). The outer value is tested
        ' against the medication entry's NiveauClasse and the inner one against the patient
        ' entry's. Once a pair yields any match, that pair's loops finish and later pairs are
        ' skipped, so a match at (1,2) stops (2,1) and (2,2) from being counted.
        For NiveauPat = 1 To 2
            For NiveauMed = 1 To 2
                For k = 0 To patient.NbClasseAllergiePatient - 1
                    For i = 0 To Medicament.NbClasseAllergieMed - 1
                        If Medicament.ClasseAllergieMed(i).NiveauClasse = NiveauPat And
                           patient.ClasseAllergiePatient(k).NiveauClasse = NiveauMed Then
                            If vidal.interface_vidal.CompareClasseAllergie(patient.ClasseAllergiePatient(k) _
                                            .NumClasse, Medicament.ClasseAllergieMed(i).NumClasse) Then
                                ' Each matching couple adds 1 and a four-line block: treatment
                                ' against patient definition, the two class labels, a
                                ' contraindication sentence and a blank line.
                                CalculInteractionAllergie = CalculInteractionAllergie + 1
                                libelle = libelle & Medicament.LibelleTraitement & "   <=>   " & patient.ClasseAllergiePatient(k) _
                                    .DefinitionClasse & "   ( Date Maj: " & Medicament.DateMaj & " )" & vbCrLf
                                libelle = libelle & "   " & Medicament.ClasseAllergieMed(i).LibelleClasse & "   <=>   " & patient.ClasseAllergiePatient(k) _
                                    .LibelleClasse & vbCrLf
                                libelle = libelle & "Cette allergie contre indique la prescription de ce médicament" & vbCrLf
                                libelle = libelle & vbCrLf
                                FlgTrouve = True
                            End If
                        End If
                    Next i
                Next k
                If FlgTrouve = True Then Exit For
            Next NiveauMed
            If FlgTrouve = True Then Exit For
        Next NiveauPat
        ' Resets the flag so the substance pass searches all level pairs regardless of what the
        ' class pass found.
        FlgTrouve = False
        For NiveauPat = 1 To 2
            For NiveauMed = 1 To 2
                For k = 0 To patient.NbSubstanceAllergiePatient - 1
                    For i = 0 To Medicament.NbSubstanceAllergieMed - 1
                        If Medicament.SubstanceAllergieMed(i).NiveauClasse = NiveauPat And
                           patient.SubstanceAllergiePatient(k).NiveauClasse = NiveauMed Then
                            If vidal.interface_vidal.CompareSubstance(patient.SubstanceAllergiePatient(k) _
                                        .CodeClasse, Medicament.SubstanceAllergieMed(i).CodeClasse) Then
                                CalculInteractionAllergie = CalculInteractionAllergie + 1
                                libelle = libelle & Medicament.LibelleTraitement & "   <=>   " & patient.SubstanceAllergiePatient(k) _
                                    .DefinitionClasse & "   ( Date Maj: " & Medicament.DateMaj & " )" & vbCrLf
                                libelle = libelle & "   " & Medicament.SubstanceAllergieMed(i).LibelleClasse & "   <=>   " & patient.SubstanceAllergiePatient(k) _
                                        .LibelleClasse & vbCrLf
                                libelle = libelle & "Cette allergie contre indique la prescription de ce médicament" & vbCrLf
                                libelle = libelle & vbCrLf
                                FlgTrouve = True
                            End If
                        End If
                    Next i
                Next k
                If FlgTrouve = True Then Exit For
            Next NiveauMed
            If FlgTrouve = True Then Exit For
        Next NiveauPat
        ' The reference footer is appended once, and only when at least one match produced text.
        If libelle <> "" Then libelle = libelle & "      Détails dans les Abstracts (" & Medicament _
        .CodeSpecialiteGlobalPourAbstract & " - 0 - " & IdParticulariteAllergie & ")" & vbCrLf & vbCrLf
        Medicament.Interaction_Renamed(IdParticulariteAllergie) = CalculInteractionAllergie
        Medicament.LibelleInteraction(IdParticulariteAllergie) = libelle
    End Function

    ''' <summary>
    ''' Appends a class unless an entry with the same number and the same definition is already
    ''' there, and returns True only when something was added. The caller's count must match the
    ''' array, because the array is grown with ReDim Preserve to exactly that index.
    ''' </summary>
    Public Function AjouteClasseAllergie(ByVal NumClasse As Integer, ByVal DefinitionClasse As String,
                                     ByVal NiveauClasse As Short, ByRef NbClasseAllergie As Integer,
                                     ByRef ClasseAllergie As TypeClasse()) As Boolean
        Dim i As Short
        AjouteClasseAllergie = False
        For i = 0 To NbClasseAllergie - 1
            If NumClasse = ClasseAllergie(i).NumClasse And DefinitionClasse = ClasseAllergie(i).DefinitionClasse Then Exit For
        Next
        If i >= NbClasseAllergie Then
            ReDim Preserve ClasseAllergie(NbClasseAllergie)
            With ClasseAllergie(NbClasseAllergie)
                .NumClasse = NumClasse
                .LibelleClasse = vidal.interface_vidal.getLibelleClasse(NumClasse, False)
                .DefinitionClasse = DefinitionClasse
                .NiveauClasse = NiveauClasse
            End With
            NbClasseAllergie = NbClasseAllergie + 1
            AjouteClasseAllergie = True
        End If
    End Function

    ''' <summary>
    ''' Same append scheme as for classes, but duplicates are judged on the substance code alone, so
    ''' a second definition for an existing code is not stored.
    ''' </summary>
    Public Function AjouteSubstanceAllergie(ByVal CodeSubstance As String, ByVal DefinitionClasse As String,
                                        ByVal NiveauClasse As Short, ByRef NbSubstanceAllergie As Integer,
                                        ByRef SubstanceAllergie As TypeClasse()) As Boolean
        Dim i As Short
        AjouteSubstanceAllergie = False
        For i = 0 To NbSubstanceAllergie - 1
            If CodeSubstance = SubstanceAllergie(i).CodeClasse Then Exit For
        Next
        If i >= NbSubstanceAllergie Then
            ReDim Preserve SubstanceAllergie(NbSubstanceAllergie)
            With SubstanceAllergie(NbSubstanceAllergie)
                .CodeClasse = CodeSubstance
                .LibelleClasse = vidal.interface_vidal.getLibelleSubstance(CodeSubstance, False)
                .DefinitionClasse = DefinitionClasse
                .NiveauClasse = NiveauClasse
            End With
            NbSubstanceAllergie = NbSubstanceAllergie + 1
            AjouteSubstanceAllergie = True
        End If
    End Function

    ''' <summary>
    ''' Writes a format marker and then four groups in this order: ultraviolet, medication,
    ''' substance and class lists. Each group is sep2, the count, sep2, then each NumClasse followed
    ''' by sep2, and finally sep. With sep shown as S, sep2 as T, one ultraviolet entry of number 7
    ''' and the other lists empty, the output is S1ST1T7TST0TST0TST0TS.
    ''' </summary>
    Public Function CompAllergiePatient(ByRef patient As TypePatient, ByVal sep As String) As String
        Dim stemp As String = Nothing
        Dim sLoc As String
        Dim sep2 As String
        Dim i As Short
        ' The inner separator comes from SepSuivant so that the group contents never clash with
        ' the outer separator.
        sep2 = SepSuivant(sep)
        'indicateur de format
        CompAllergiePatient = sep & 1 & sep
        'Uv d'alllergie :
        stemp = sep2 & patient.NbUvAllergieEcran & sep2
        For i = 0 To patient.NbUvAllergieEcran - 1
            stemp = stemp & patient.UvAllergieEcran(i).NumClasse & sep2
        Next i
        'MedicamentAllergieEcran :
        CompAllergiePatient = CompAllergiePatient & stemp & sep
        stemp = sep2 & patient.NbMedicamentAllergieEcran & sep2
        For i = 0 To patient.NbMedicamentAllergieEcran - 1
            stemp = stemp & patient.MedicamentAllergieEcran(i).NumClasse & sep2
        Next i
        'SubstanceAllergieEcran :
        CompAllergiePatient = CompAllergiePatient & stemp & sep
        stemp = sep2 & patient.NbSubstanceAllergieEcran & sep2
        For i = 0 To patient.NbSubstanceAllergieEcran - 1
            stemp = stemp & patient.SubstanceAllergieEcran(i).NumClasse & sep2
        Next i
        'ClasseAllergieEcran :
        CompAllergiePatient = CompAllergiePatient & stemp & sep
        stemp = sep2 & patient.NbClasseAllergieEcran & sep2
        For i = 0 To patient.NbClasseAllergieEcran - 1
            stemp = stemp & patient.ClasseAllergieEcran(i).NumClasse & sep2
        Next i
        CompAllergiePatient = CompAllergiePatient & stemp & sep
    End Function

End Module
