' Checks one prescribed medication in two ways and stores each result on the medication. The first
' check compares patient conditions with condition rows read from the medication database. The
' second compares the prescribed intakes, doses and durations with stored dosage limits.
' CalculInteractionPhysio runs one joined query per product and matches each row's range against
' one patient measure. CalculInteractionPosologie runs every valid limit line through
' ControlePrise, ControlePoso and ControlePosologie, which share zzzControleMin and zzzControleMax
' with their 2% tolerance and OR distinct bit values together. Both public methods write their
' count or bit code and their report into the medication's interaction arrays, each in its own
' slot. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports DAO
Imports System.Math
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic

Partial Friend Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    ''' <summary>
    ''' Returns how many condition rows matched across all products of the medication. It also fills
    ''' libelle with one block per match, followed by a single trailer pointing to the abstracts.
    ''' The same values are stored on Medicament, which is passed ByRef.
    ''' </summary>
    Public Function CalculInteractionPhysio(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPhysio
        Dim ProdSuivant, sChamp, sWhere, sOrder As String
        Dim i, j As Short
        Dim FlgEnceinte, FlgAllaitement, Trouve As Boolean
        Dim rs As DAO.Recordset
        sOrder = ""
        CalculInteractionPhysio = 0
        libelle = ""

        ' In development mode, a medication without a global specialty code stops at StopDev
        ' before any query runs.
        If FlgDev And Medicament.CodeSpecialiteGlobal = "" Then
            StopDev("")
        End If


        ' Runs one query per product. FlgEnceinte starts False and is never reset inside the loop,
        ' so a pregnancy or breastfeeding match in any product selects the pregnancy reference id
        ' for the final trailer.
        For i = 0 To Medicament.NbProduit - 1

            ' On cherche toutes les specialites associe ‡ la base
            sChamp = "((((t52"
            ' The nested parentheses chain the inner joins in the form DAO SQL expects for several
            ' joins. Each t52 row of the product is joined to the t2g range bounds (f1 low, f2
            ' high), the t2a criterion kind and the t1c label.
            sChamp = sChamp & " inner join t50 on t52.f0 = t50.f0 )"
            sChamp = sChamp & " inner join t2g on t50.f0 = t2g.f4 )"
            sChamp = sChamp & " inner join t2a on t2g.f0 = t2a.f0 )"
            sChamp = sChamp & " inner join t1c on t52.f2 = t1c.f0 )"

            ' Filters t52.f1 on the product code, written into the SQL as a quoted text literal.
            sWhere = "t52.f1= '" & Medicament.produit(i).CodeProduit & "'"

            rs = SqlSelect(db_med, sChamp, sWhere, sOrder, "", "", "", 0, False)

            ' True only when the age is strictly between 15 and 50 and the sex is F, Ind or
            ' M_EN_COURS_ETUDE. For example, age "32" with F gives True, while age "50" or a
            ' non-numeric age (Val gives 0) gives False. This flag stands in when pregnancy or
            ' breastfeeding data is missing.
            FlgAllaitement = (Val(patient.age) > 15 And Val(patient.age) < 50) And (patient.sexe = enumSexe.F Or patient.sexe = enumSexe.Ind Or patient.sexe = enumSexe.M_EN_COURS_ETUDE)

            ' Pour chaque automate trouve
            For j = 0 To rs.RecordCount - 1

                ' Reset for each row, so one row's match never carries over to the next.
                Trouve = False
                ' t52.f2 decides how the range is read: codes in the first group match when the
                ' patient value is inside the range, codes in the second group match when it is
                ' outside. A null value counts as 0, which means no match.
                Select Case RemplaceNull(rs.Fields("t52.f2").Value, 0)
                    Case 0 ' Pas de condition
                        Trouve = False
                    Case 2990, 2991, 2996, 2999

                        ' t2a.f0 selects the patient measure to compare with the t2g bounds. A
                        ' null value counts as 0, which means no match.
                        Select Case RemplaceNull(rs.Fields("t2a.f0").Value, 0)
                            Case 0 ' pas de condition poids
                                Trouve = False
                            Case 1 ' Age
                                ' Both bounds are inclusive: with a range of 65 to 120, age 65 and
                                ' age 120 both match.
                                If Val(patient.age) >= rs.Fields("t2g.f1").Value And Val(patient.age) <= rs.Fields("t2g.f2").Value Then
                                    Trouve = True
                                    ProdSuivant = "Age du patient = " & Int(Val(patient.age)) & " ans"
                                End If
                            Case 2 ' Poids
                                ' A weight of zero or less is treated as unknown and never
                                ' matches.
                                If patient.Poids > 0 Then
                                    If patient.Poids >= rs.Fields("t2g.f1").Value And patient.Poids <= rs.Fields("t2g.f2").Value Then
                                        Trouve = True
                                    End If
                                End If
                            Case 3 ' (Enceinte)
                                If patient.Amenorrhee > 0 Then
                                    ' An upper bound of 0 means there is no upper limit. For
                                    ' example, amenorrhea 30 with f1 12 and f2 0 matches, because
                                    ' 30 >= 12 and the f2 = 0 test is true.
                                    If (patient.Amenorrhee >= rs.Fields("t2g.f1").Value And (patient.Amenorrhee <= rs.Fields("t2g.f2").Value Or rs.Fields("t2g.f2").Value = 0)) Then
                                        Trouve = True
                                        FlgEnceinte = True
                                    End If
                                Else
                                    ' With no amenorrhea value, any patient of child-bearing age
                                    ' as defined above is counted as a match.
                                    If FlgAllaitement Then ' c'est femme en age de proc‚er mais la donne est manquante : PROBLEMO !
                                        ProdSuivant = "Patiente en Age de procréer"
                                        Trouve = True
                                        FlgEnceinte = True
                                    End If
                                End If
                            Case 4 ' (Allaitant)
                                If patient.Allaitement > 0 Then
                                    ' Uses the same open-ended upper-bound rule as amenorrhea. A
                                    ' breastfeeding match also sets FlgEnceinte, so it too selects
                                    ' the pregnancy reference id in the trailer.
                                    If (patient.Allaitement >= rs.Fields("t2g.f1").Value And (patient.Allaitement <= rs.Fields("t2g.f2").Value Or rs.Fields("t2g.f2").Value = 0)) Then
                                        Trouve = True
                                        FlgEnceinte = True
                                    End If
                                Else
                                    If FlgAllaitement Then ' c'est femme en age de proc‚er mais la donne est manquante : PROBLEMO !
                                        ProdSuivant = "Patiente en Age d'allaiter"
                                        Trouve = True
                                        FlgEnceinte = True
                                    End If
                                End If
                            Case 5 ' Clearance
                                ' A clearance of zero or less is treated as unknown and is
                                ' skipped.
                                If patient.ClairanceCreatinine > 0 Then
                                    If patient.ClairanceCreatinine >= rs.Fields("t2g.f1").Value And patient.ClairanceCreatinine <= rs.Fields("t2g.f2").Value Then
                                        Trouve = True
                                    End If
                                End If
                            Case 6
                                ' The sex enum is compared numerically with the bounds, so a range
                                ' selects enum values by their order.
                                If patient.sexe >= rs.Fields("t2g.f1").Value And patient.sexe <= rs.Fields("t2g.f2").Value Then
                                    Trouve = True
                                End If
                            Case Else
                                ' A criterion kind outside 0 to 6 reaches StopDev.
                                StopDev("")
                        End Select

                    Case 2988, 2994

                        ' Inverted group: here a row matches when the patient value falls outside
                        ' the range. For example, age 10 with bounds 18 to 120 matches.
                        Select Case RemplaceNull(rs.Fields("t2a.f0").Value, 0)
                            Case 0
                                Trouve = False
                            Case 1 ' Age
                                ' No missing-value guard is applied to age here, unlike weight and
                                ' clearance.
                                If Val(patient.age) < rs.Fields("t2g.f1").Value Or Val(patient.age) > rs.Fields("t2g.f2").Value Then
                                    Trouve = True
                                End If
                            Case 2 ' Poids
                                If patient.Poids > 0 Then
                                    If patient.Poids < rs.Fields("t2g.f1").Value Or patient.Poids > rs.Fields("t2g.f2").Value Then
                                        Trouve = True
                                    End If
                                End If
                            Case 3 ' (Enceinte)
                                If patient.Amenorrhee > 0 Then
                                    ' When f2 is 0, only the lower bound can trigger: amenorrhea 8
                                    ' with f1 12 and f2 0 matches, while amenorrhea 40 does not.
                                    If (patient.Amenorrhee < rs.Fields("t2g.f1").Value Or (patient.Amenorrhee > rs.Fields("t2g.f2").Value And rs.Fields("t2g.f2").Value <> 0)) Then
                                        Trouve = True
                                        FlgEnceinte = True
                                    End If
                                Else
                                    If FlgAllaitement Then
                                        ProdSuivant = "Patiente en Age de procréer"
                                        Trouve = True
                                        FlgEnceinte = True
                                    End If
                                End If
                            Case 4 ' (Allaitant)
                                If patient.Allaitement <> 0 Then
                                    If (patient.Allaitement < rs.Fields("t2g.f1").Value Or (patient.Allaitement > rs.Fields("t2g.f2").Value And rs.Fields("t2g.f2").Value <> 0)) Then
                                        Trouve = True
                                        FlgEnceinte = True
                                    End If
                                Else
                                    ' Missing breastfeeding data for a patient of child-bearing
                                    ' age still counts as a match in this group.
                                    If FlgAllaitement Then
                                        ProdSuivant = "Patiente en Age d'allaiter"
                                        Trouve = True
                                        FlgEnceinte = True
                                    End If
                                End If
                            Case 5 ' Clearance
                                If patient.ClairanceCreatinine > 0 Then
                                    If patient.ClairanceCreatinine < rs.Fields("t2g.f1").Value Or patient.ClairanceCreatinine > rs.Fields("t2g.f2").Value Then
                                        Trouve = True
                                    End If
                                End If
                            Case 6
                                ' Numeric enum comparison, inverted: any sex value outside the
                                ' bounds matches.
                                If patient.sexe < rs.Fields("t2g.f1").Value Or patient.sexe > rs.Fields("t2g.f2").Value Then
                                    Trouve = True
                                End If
                            Case Else
                                StopDev("")
                        End Select

                    ' These codes fall through with Trouve still False, so they never add to the
                    ' count.
                    Case 1991, 1992 'TiretJauneOrange et TiretRougeNoir

                    Case Else
                        ' Any other t52.f2 value reaches StopDev, and the row is treated as no
                        ' match.
                        StopDev("")
                End Select

                ' Each match adds 1 and appends a block: the decompressed t1c label, the treatment
                ' name, and the t50 text. Then come the t52.f3 and t52.f5 notes, each only if
                ' non-empty and each indented by MiseEnFormeChaine(…, 3). A blank line closes the
                ' block.
                If Trouve Then
                    CalculInteractionPhysio = CalculInteractionPhysio + 1
                    libelle = libelle & DeCompresseChaine(rs.Fields("t1c.f1").Value) & " : " & Medicament.LibelleTraitement & " <=> " + rs.Fields("t50.f1").Value & vbCrLf
                    If RemplaceNull(rs.Fields("t52.f3").Value, "") <> "" Then
                        libelle = libelle & "   " & MiseEnFormeChaine(DeCompresseChaine(rs.Fields("t52.f3").Value), 3) & vbCrLf
                    End If
                    If RemplaceNull(rs.Fields("t52.f5").Value, "") <> "" Then
                        libelle = libelle & "   " & MiseEnFormeChaine(DeCompresseChaine(rs.Fields("t52.f5").Value), 3) & vbCrLf
                    End If
                    libelle = libelle & vbCrLf
                End If

                ' Advancing is required on every row. Without it, the loop would re-read the same
                ' record RecordCount times.
                rs.MoveNext()
            Next

            ' The recordset is closed before the next product's query replaces it.
            rs.Close()
            rs = Nothing


        Next


        ' The abstracts trailer is added only when at least one row matched, so a result of zero
        ' leaves libelle empty.
        If libelle <> "" Then
            libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - "
            If FlgEnceinte Then
                libelle = libelle & IdInteractionPhysioGrossesse
            Else
                libelle = libelle & IdInteractionPhysio
            End If
            libelle = libelle & ")" & vbCrLf & vbCrLf
        End If
        ' Written into the Physio slot, so callers can read the result from the medication instead
        ' of the return value.
        Medicament.Interaction_Renamed(vidalEnumInteractionSelectionnee.Physio) = CalculInteractionPhysio
        Medicament.LibelleInteraction(vidalEnumInteractionSelectionnee.Physio) = libelle
    End Function


    ''' <summary>
    ''' True when Valeur is more than 2% below the limit. With a limit of 100, a value of 97 gives
    ''' -0.03 and is flagged, while 98.5 gives -0.015 and is not. A limit of zero or less means
    ''' there is no limit, which also avoids dividing by zero.
    ''' </summary>
    Private Function zzzControleMin(ByRef Valeur As Single, ByRef ValeurLimite As Single) As Boolean
        If ValeurLimite > 0 Then
            zzzControleMin = ((Valeur - ValeurLimite) / ValeurLimite) < -0.02
        Else
            zzzControleMin = False
        End If
    End Function

    ''' <summary>
    ''' Mirror of zzzControleMin, flagging values more than 2% above the limit. With a limit of 100,
    ''' a value of 103 is flagged and 101 is not. A limit of zero or less never flags.
    ''' </summary>
    Private Function zzzControleMax(ByRef Valeur As Single, ByRef ValeurLimite As Single) As Boolean
        If ValeurLimite > 0 Then
            zzzControleMax = ((Valeur - ValeurLimite) / ValeurLimite) > 0.02
        Else
            zzzControleMax = False
        End If
    End Function

    ''' <summary>
    ''' Checks one intake quantity against the per-intake minimum (bit 1) and maximum (bit 2) of a
    ''' limit line. libelle is cleared first, so the caller gets only this call's messages.
    ''' </summary>
    Private Function ControlePrise(ByRef Prise As BBasFrmOrdonnance.TypePrise, ByRef PosologieSemp As BBasFrmOrdonnance.TypePosologieSemp, ByRef libelle As String) As Integer
        ControlePrise = 0
        libelle = ""

        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PriseMin).FlgValide Then
            If zzzControleMin(Prise.QuantitePrise, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PriseMin).QuantitePatient) Then
                libelle = libelle & "   La Prise: "" " & Prise.LibellePrise & """ est inférieure à la Prise Minimum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PriseMin).LibellePosoSemp & " """ & vbCrLf
                ControlePrise += 1
            End If
        End If

        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PriseMax).FlgValide Then
            If zzzControleMax(Prise.QuantitePrise, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PriseMax).QuantitePatient) Then
                libelle = libelle & "   La prise: "" " & Prise.LibellePrise & """ est supérieure à la Prise Maximum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PriseMax).LibellePosoSemp & " """ & vbCrLf
                ControlePrise += 2
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks one dosage row against a limit line and returns the sum of bits 4, 8, 32, 64 and 128.
    ''' Each bit is added at most once, so the sum equals an OR of the flags.
    ''' </summary>
    Private Function ControlePoso(ByRef poso As BBasFrmOrdonnance.TypePoso, ByRef PosologieSemp As BBasFrmOrdonnance.TypePosologieSemp, ByRef libelle As String) As Integer
        Dim Retour As Boolean
        ControlePoso = 0
        libelle = ""

        ' For the minimum, only the quantity kinds whose limit is positive (per day, per hour,
        ' absolute) are tested. The results are ANDed, so all tested kinds must be too low to
        ' raise bit 4.
        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMin).FlgValide Then
            Retour = True
            If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMin).QuantitePatientEnJours > 0 Then
                Retour = Retour And zzzControleMin(poso.QuantiteTotalePrises, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMin).QuantitePatientEnJours)
            End If
            If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMin).QuantitePatientParHeure > 0 Then
                Retour = Retour And zzzControleMin(poso.QuantiteTotalePrisesParHeure, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMin).QuantitePatientParHeure)
            End If
            If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMin).QuantitePatientAbsolu > 0 Then
                Retour = Retour And zzzControleMin(poso.QuantiteTotaleAbsolu, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMin).QuantitePatientAbsolu)
            End If
            If Retour Then
                libelle = libelle & "   La Posologie: "" " & poso.LibellePoso & """ est inférieure à la Posologie Minimum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMin).LibellePosoSemp & " """ & vbCrLf
                ControlePoso = ControlePoso + 4
            End If
        End If

        ' Same AND rule for the maximum. With a daily limit exceeded but an hourly limit
        ' respected, bit 8 is not raised.
        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMax).FlgValide Then
            Retour = True
            If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMax).QuantitePatientEnJours > 0 Then
                Retour = Retour And zzzControleMax(poso.QuantiteTotalePrises, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMax).QuantitePatientEnJours)
            End If
            If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMax).QuantitePatientParHeure > 0 Then
                Retour = Retour And zzzControleMax(poso.QuantiteTotalePrisesParHeure, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMax).QuantitePatientParHeure)
            End If
            If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMax).QuantitePatientAbsolu > 0 Then
                Retour = Retour And zzzControleMax(poso.QuantiteTotaleAbsolu, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMax).QuantitePatientAbsolu)
            End If
            If Retour Then
                libelle = libelle & "   La Posologie: "" " & poso.LibellePoso & """ est supérieure à la Posologie Maximum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.PosoMax).LibellePosoSemp & " """ & vbCrLf
                ControlePoso = ControlePoso + 8
            End If
        End If

        ' The maximum dose compares the total quantity with the per-day limit only, using the same
        ' 2% tolerance.
        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DoseMax).FlgValide Then
            If zzzControleMax(poso.QuantiteTotalePrises, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DoseMax).QuantitePatientEnJours) Then
                libelle = libelle & "   La Dose dans la Posologie: "" " & poso.LibellePoso & """ est supérieure à la Dose Maximum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DoseMax).LibellePosoSemp & " """ & vbCrLf
                ControlePoso = ControlePoso + 32
            End If
        End If

        ' Duration limits compare day counts. With a minimum of 10 days, a 9-day dosage row (-10%)
        ' raises bit 64.
        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeMin).FlgValide Then
            If zzzControleMin(poso.Duree.DureePosoEnJours, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeMin).DureeSempEnJours) Then
                libelle = libelle & "   La Durée dans la Posologie: "" " & poso.LibellePoso & """ est inférieure à la Durée Minimum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeMin).LibellePosoSemp & " """ & vbCrLf
                ControlePoso = ControlePoso + 64
            End If
        End If

        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeMax).FlgValide Then
            If zzzControleMax(poso.Duree.DureePosoEnJours, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeMax).DureeSempEnJours) Then
                libelle = libelle & "   La Durée dans la Posologie: "" " & poso.LibellePoso & """ est supérieure à la Durée Maximum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeMax).LibellePosoSemp & " """ & vbCrLf
                ControlePoso = ControlePoso + 128
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks the whole prescription's absolute duration against the limit line: bit 256 when too
    ''' short, bit 512 when too long. These bits do not overlap with those of ControlePrise or
    ''' ControlePoso.
    ''' </summary>
    Private Function ControlePosologie(ByRef Posologie As BBasFrmOrdonnance.TypePosologie, ByRef PosologieSemp As BBasFrmOrdonnance.TypePosologieSemp, ByRef libelle As String) As Integer
        ControlePosologie = 0
        libelle = ""

        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeAbsMin).FlgValide Then
            If zzzControleMin(Posologie.DureeEnJours, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeAbsMin).DureeSempEnJours) Then
                libelle = libelle & "   La Durée Absolue dans la Posologie: "" " & Posologie.LibellePosologie & """ est inférieure à la Durée Absolue Minimum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeAbsMin).LibellePosoSemp & " """ & vbCrLf
                ControlePosologie = ControlePosologie + 256
            End If
        End If

        If PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeAbsMax).FlgValide Then
            If zzzControleMax(Posologie.DureeEnJours, PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeAbsMax).DureeSempEnJours) Then
                libelle = libelle & "   La Durée Absolue dans la Posologie: "" " & Posologie.LibellePosologie & """ est supérieure à la Durée Absolue Maximum: "" " & PosologieSemp.PosoSemp(vidalEnumPosologieSemp.DureeAbsMax).LibellePosoSemp & " """ & vbCrLf
                ControlePosologie = ControlePosologie + 512
            End If
        End If
    End Function


    ''' <summary>
    ''' Returns 1 when the limits cannot be applied or the dosage is flagged incompatible. Otherwise
    ''' it returns the OR of every bit raised by each valid limit line whose criteria apply. Bit 1
    ''' is therefore shared by the early-exit case and the intake-below-minimum case.
    ''' </summary>
    Public Function CalculInteractionPosologie(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As bascommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPosologie
        Dim i, j, ligne As Short
        Dim Chaine_libelle As String = ""
        CalculInteractionPosologie = 0
        libelle = ""

        ' Limits that are not valid for this patient, or not controllable, skip every numeric
        ' check. The reason text comes from LibellePosologieSemp, indented by 6.
        If Not Medicament.FlgPosologieSempValidePatient Or Not Medicament.FlgPosologieSempControlable Then
            CalculInteractionPosologie = CalculInteractionPosologie + 1
            libelle = libelle & "   La Posologie """ & Medicament.Posologie.LibellePosologie & MiseEnFormeChaine(Medicament.LibellePosologieSemp, 6)
        Else
            If Not Medicament.Posologie.FlgPosologieCompatibleHas Then
                CalculInteractionPosologie = CalculInteractionPosologie + 1
                libelle = libelle & "   La Posologie """ & Medicament.Posologie.LibellePosologie & " N'EST PAS COMPATIBLE HAS"
            Else
                ' A limit line is used only when both FlgValide and FlgValideCritere are set.
                ' Every such line is checked against every dosage row and every intake.
                For ligne = 0 To Medicament.NbPosologieSemp - 1
                    If Medicament.PosologieSemp(ligne).FlgValide Then
                        If Medicament.PosologieSemp(ligne).FlgValideCritere Then

                            For i = 0 To Medicament.Posologie.NbPoso - 1
                                For j = 0 To Medicament.Posologie.poso(i).NbPrise - 1
                                    ' Using OR keeps the union of the flags, so the same fault
                                    ' found on several lines or intakes leaves the code unchanged.
                                    ' Each callee clears Chaine_libelle, so only fresh messages
                                    ' are appended.
                                    CalculInteractionPosologie = CalculInteractionPosologie Or ControlePrise(Medicament.Posologie.poso(i).Prise(j), Medicament.PosologieSemp(ligne), Chaine_libelle)
                                    If Chaine_libelle <> "" Then
                                        libelle = libelle & Chaine_libelle
                                    End If
                                Next

                                CalculInteractionPosologie = CalculInteractionPosologie Or ControlePoso(Medicament.Posologie.poso(i), Medicament.PosologieSemp(ligne), Chaine_libelle)
                                If Chaine_libelle <> "" Then
                                    libelle = libelle & Chaine_libelle
                                End If

                            Next

                            ' The absolute-duration check runs once per applicable limit line,
                            ' after all its dosage rows.
                            CalculInteractionPosologie = CalculInteractionPosologie Or ControlePosologie(Medicament.Posologie, Medicament.PosologieSemp(ligne), Chaine_libelle)
                            If Chaine_libelle <> "" Then
                                libelle = libelle & Chaine_libelle
                            End If

                        End If
                    End If
                Next
            End If

        End If

        ' The header and trailer are always added, so libelle is never empty here, even with a
        ' result of 0. This differs from CalculInteractionPhysio.
        libelle = "Médicament: " & Medicament.LibelleTraitement & "   ( Date Maj: " & Medicament.DateMaj & " )" & vbCrLf & MiseEnFormeChaine(libelle, 3) & vbCrLf
        libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & IdInteractionPosologie & ")" & "   ( Date Maj: " & Medicament.DateMaj & " )" & vbCrLf & vbCrLf
        ' Stored in the Posologie_Semp slot alongside the report text.
        Medicament.Interaction_Renamed(vidalEnumInteractionSelectionnee.Posologie_Semp) = CalculInteractionPosologie
        Medicament.LibelleInteraction(vidalEnumInteractionSelectionnee.Posologie_Semp) = libelle

    End Function


    ''' <summary>
    ''' Reads the unit label for row NumUnite of table t24: column f5 when NbUnite is greater than
    ''' 1, otherwise f1. For example, 2 reads f5, while 1 or 0.5 reads f1. NbUnite is an Object, so
    ''' the comparison is late-bound.
    ''' </summary>
    Private Function LibelleUnite(ByRef NbUnite As Object, ByRef NumUnite As Integer) As String
        If NbUnite > 1 Then
            LibelleUnite = SelChampAvecF0(db_med, "t24", "f5", NumUnite, False, False)
        Else
            LibelleUnite = SelChampAvecF0(db_med, "t24", "f1", NumUnite, False, False)
        End If
    End Function


End Class
