' Decodes stored prescription strings into TypeOrdonnance records, builds a medication summary and
' type labels, checks and deletes stored prescriptions in docu_data, and reads dosage labels into
' unit conversion factors. DecompOrdo chooses among three field layouts by the leading number,
' passes each medication sub-string to DecompMedicament, and can check its own output by
' re-compacting with CompOrdo. EffaceOrdo deletes only after CtrlEffaceOrdo agrees.
' zzzInitUnitePoso scans label text by character position and passes unit pairs and factors to
' AjouteUniteQuantiteParUnite and AjouteK. Option Compare Text makes the string comparisons and
' InStr searches here case-insensitive.
Option Compare Text
Imports Teleservices

Partial Module BBasFrmOrdonnance

    '********************************************************************************************************
    'Routine de decompactage de l'ordonnance
    'Entree : Ordonnance : chaine de caractere
    'Sortie : 
    '   Ordonnance : type Ordonnance decompacte
    '********************************************************************************************************
    Function DecompOrdo(ByRef sOrdonnance As String, ByRef Ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef patient As bascommun.TypePatient) As Boolean
        Dim i As Short
        Dim sMedicament As String
        Dim s As String

        DecompOrdo = False

        ' The record is reset before parsing, so a field that a layout never reads, such as
        ' IdSubstitution in layout 0, keeps its reset value.
        Ordonnance = RazOrdonnance()
        ' A runtime error while reading a field, such as a non-numeric value in a numeric field,
        ' jumps to L1, which returns False with a reset record.
        On Error GoTo L1

        ' Fields are read one after another from the working copy s, so sOrdonnance stays whole
        ' for the re-compaction check at the end.
        s = sOrdonnance
        ' The first field picks the layout: 0, 1 (FMD patient line) or 2 (Vidal patient line). Any
        ' other value goes to Case Else and is rejected.
        Select Case CShort(baschaine.ExtrNum(s, 0))

            Case 0
                With Ordonnance
                    .NbMedicament = baschaine.ExtrNum(s, 0)
                    ' The upper bound is count minus one, so a count of 0 gives an empty array and
                    ' the loop below does not run.
                    ReDim .Medicament(.NbMedicament - 1)
                End With
                For i = 0 To Ordonnance.NbMedicament - 1
                    sMedicament = baschaine.Extr(s, 0)
                    ' One medication that fails to decode abandons the whole prescription through
                    ' L1 rather than keeping a partial list.
                    If Not DecompMedicament(sMedicament, Ordonnance.Medicament(i), patient) Then
                        GoTo L1
                    End If
                Next i
                With Ordonnance
                    .NumMedecin = baschaine.ExtrNum(s, 0)
                    .NumPatient = baschaine.ExtrNum(s, 0)
                    .Numconsult = baschaine.ExtrNum(s, 0)
                    .NomOrdo = baschaine.Extr(s, 0)
                    ' This date is overwritten at the second read below, but both fields must
                    ' still be read so that the later fields stay in position.
                    .DatePrescription = baschaine.Extr(s, 0)
                    .FlgStandard = baschaine.ExtrBool(s, 0)
                    .FlgChronique = baschaine.ExtrBool(s, 0)
                    .FlgAutreMedecin = baschaine.ExtrBool(s, 0)
                    ' An error in this second date read is ignored, and the value read earlier is
                    ' kept.
                    On Error Resume Next
                    .DatePrescription = baschaine.Extr(s, 0)
                    On Error GoTo 0
                    .prix = baschaine.ExtrNum(s, 0)
                    .PrixRmbt = baschaine.ExtrNum(s, 0)
                    ' This field is read and thrown away only to keep the following fields in step
                    ' with the layout.
                    baschaine.Extr(s, 0)
                    .NbAld = baschaine.ExtrNum(s, 0)
                    .NbRenouvellement = baschaine.ExtrNum(s, 0)
                    .TopAld = baschaine.ExtrNum(s, 0)
                    .HauteurAld = baschaine.ExtrNum(s, 0)
                    .hauteurSeparateurAld = baschaine.ExtrNum(s, 0)
                    .TopNonAld = baschaine.ExtrNum(s, 0)
                    .HauteurNonAld = baschaine.ExtrNum(s, 0)
                    .TopTitre = baschaine.ExtrNum(s, 0)
                    .HauteurTitre = baschaine.ExtrNum(s, 0)
                    ' The two last fields of layout 0 are read but not used.
                    baschaine.Extr(s, 0)
                    baschaine.Extr(s, 0)
                    ' FlgValide is set only when the whole layout was read without jumping to L1.
                    .FlgValide = True
                End With

                'Ligne de patient FMD
            Case 1
                ' Layouts 1 and 2 begin like layout 0 (count, medications, doctor, patient,
                ' consultation, name). They differ in the fields that follow.
                With Ordonnance
                    .NbMedicament = baschaine.ExtrNum(s, 0)
                    ReDim .Medicament(.NbMedicament - 1)
                End With
                For i = 0 To Ordonnance.NbMedicament - 1
                    sMedicament = baschaine.Extr(s, 0)
                    If Not DecompMedicament(sMedicament, Ordonnance.Medicament(i), patient) Then
                        GoTo L1
                    End If
                Next i
                With Ordonnance
                    .NumMedecin = baschaine.ExtrNum(s, 0)
                    .NumPatient = baschaine.ExtrNum(s, 0)
                    .Numconsult = baschaine.ExtrNum(s, 0)
                    .NomOrdo = baschaine.Extr(s, 0)
                    'date saisie du rdv
                    On Error Resume Next
                    .DatePrescription = baschaine.Extr(s, 0)
                    On Error GoTo 0

                    .FlgStandard = baschaine.ExtrBool(s, 0)
                    .FlgChronique = baschaine.ExtrBool(s, 0)
                    .FlgAutreMedecin = baschaine.ExtrBool(s, 0)
                    On Error Resume Next
                    .DatePrescription = baschaine.Extr(s, 0)
                    On Error GoTo 0
                    .NbAld = baschaine.ExtrNum(s, 0)
                    .NbRenouvellement = baschaine.ExtrNum(s, 0)
                    ' Layout 1 carries three unused fields between NbRenouvellement and prix.
                    ' Layout 2 has none, which is the only difference between the two readers.
                    baschaine.Extr(s, 0)
                    baschaine.Extr(s, 0)
                    baschaine.Extr(s, 0)
                    .prix = baschaine.ExtrNum(s, 0)
                    .PrixRmbt = baschaine.ExtrNum(s, 0)
                    .IdSubstitution = baschaine.ExtrNum(s, 0)
                    .LibelleAllergieControle = baschaine.Extr(s, 0)
                    .FlgValide = True
                    ' Comparison binds tighter than And, so FlgAncien is True only when none of
                    ' the three flags is set and the date differs from sDateJour. For example, a
                    ' non-chronic, non-standard prescription from another day gives True.
                    .FlgAncien = .FlgChronique = False And .FlgStandard = False And .FlgAutreMedecin = False And .DatePrescription <> sDateJour
                End With

                ' Ligne de patient Vidal
            Case 2
                ' Same reader as layout 1, except that prix follows NbRenouvellement directly,
                ' with no skipped fields.
                With Ordonnance
                    .NbMedicament = baschaine.ExtrNum(s, 0)
                    ReDim .Medicament(.NbMedicament - 1)
                End With
                For i = 0 To Ordonnance.NbMedicament - 1
                    sMedicament = baschaine.Extr(s, 0)
                    If Not DecompMedicament(sMedicament, Ordonnance.Medicament(i), patient) Then
                        GoTo L1
                    End If
                Next i
                With Ordonnance
                    .NumMedecin = baschaine.ExtrNum(s, 0)
                    .NumPatient = baschaine.ExtrNum(s, 0)
                    .Numconsult = baschaine.ExtrNum(s, 0)
                    .NomOrdo = baschaine.Extr(s, 0)
                    'date saisie du rdv
                    On Error Resume Next
                    .DatePrescription = baschaine.Extr(s, 0)
                    On Error GoTo 0

                    .FlgStandard = baschaine.ExtrBool(s, 0)
                    .FlgChronique = baschaine.ExtrBool(s, 0)
                    .FlgAutreMedecin = baschaine.ExtrBool(s, 0)
                    On Error Resume Next
                    .DatePrescription = baschaine.Extr(s, 0)
                    On Error GoTo 0
                    .NbAld = baschaine.ExtrNum(s, 0)
                    .NbRenouvellement = baschaine.ExtrNum(s, 0)
                    .prix = baschaine.ExtrNum(s, 0)
                    .PrixRmbt = baschaine.ExtrNum(s, 0)
                    .IdSubstitution = baschaine.ExtrNum(s, 0)
                    .LibelleAllergieControle = baschaine.Extr(s, 0)
                    .FlgValide = True
                    ' Layout 0 never sets FlgAncien, so it keeps the value from RazOrdonnance.
                    .FlgAncien = .FlgChronique = False And .FlgStandard = False And .FlgAutreMedecin = False And .DatePrescription <> sDateJour
                End With

            Case Else
                ' An unknown layout number is signalled through StopDev and treated as a decode
                ' failure.
                StopDev("")
                GoTo L1
        End Select

        DecompOrdo = True
        ' When FlgControleDecomp is set, the decoded record is re-compacted with the input's first
        ' character as layout, and stopdevDifferenceString's result on the two strings becomes the
        ' return value.
        If FlgControleDecomp Then
            DecompOrdo = stopdevDifferenceString(sOrdonnance, CompOrdo(Ordonnance, Left(sOrdonnance, 1)))
        End If
        Exit Function

' Error and failure exit: the caller never receives a half-filled record.
L1:
        DecompOrdo = False
        Ordonnance = RazOrdonnance()
    End Function

    '***********************************************************************************************
    ' Routine de calcul d'une chaine de caractere reliant un type de medicament et une quantite
    'Entres : IdTypeMed : type de medicament
    '         nb : quantite de medicament
    'Sortie : chaine de caractere
    '***********************************************************************************************
    Function LibelleTypeResultat(ByRef IdTypeMed As Object, Optional ByRef nb As Integer = 0) As String
        ' Example: IdTypeMedSpecialite with nb = 3 gives "Produits", and with nb 0 or 1 gives
        ' "Produit". DCI labels have no plural form.
        Select Case IdTypeMed
            Case IdTypeMedNonDefini
                LibelleTypeResultat = "TypeMed Non Défini"
            Case IdTypeMedDci
                LibelleTypeResultat = "D.C."
            Case IdTypeMedSpecialite
                If nb > 1 Then
                    LibelleTypeResultat = "Produits"
                Else
                    LibelleTypeResultat = "Produit"
                End If
            Case IdTypeMedUv
                If nb > 1 Then
                    LibelleTypeResultat = "Unites de vente"
                Else
                    LibelleTypeResultat = "Unite de vente"
                End If
            ' An unknown type gives an empty label and is reported through StopDev.
            Case Else
                LibelleTypeResultat = ""
                StopDev("")
        End Select
    End Function

    '****************************************************************************************************
    'routine de recuperation de la liste de medicaments à partir d'un tableau d'articles
    'Entree : Ordonnance : type ordonnance a controler 
    'Sortie : chaine de caractere contenant le resultat
    ' 
    '*****************************************************************************************************
    Function RecupereListeMedicament(ByRef Ordonnance As TypeOrdonnance) As String
        ' tbnummed(0) holds the count of distinct medication numbers. Entries 1..count hold those
        ' numbers, and tbnombre holds the matching box totals at the same index, with slot 0
        ' unused.
        Dim j, k, nb As Short
        Dim [lib] As String
        Dim tbnummed(0) As Integer
        Dim tbnombre() As Short


        RecupereListeMedicament = ""
        [lib] = ""
        For j = 0 To Ordonnance.NbMedicament - 1

            With Ordonnance.Medicament(j)
                If .FlgValide Then
                    ' A medication with no positive box count counts as one box.
                    If .Posologie.NbBoite > 0 Then
                        nb = .Posologie.NbBoite
                    Else
                        nb = 1
                    End If
                    ' Linear search. When the number is not found, the For loop ends with k =
                    ' count + 1, which the next test uses to detect a new number.
                    For k = 1 To tbnummed(0)
                        If tbnummed(k) = .NumMed Then
                            Exit For
                        End If
                    Next k
                    If k > tbnummed(0) Then
                        tbnummed(0) = tbnummed(0) + 1
                        ReDim Preserve tbnummed(tbnummed(0))
                        ReDim Preserve tbnombre(tbnummed(0))
                        tbnummed(tbnummed(0)) = .NumMed
                        tbnombre(tbnummed(0)) = nb
                    Else
                        tbnombre(k) = tbnombre(k) + nb
                    End If
                End If
            End With


        Next j

        ' Output is " total number" for each distinct medication, in first-seen order. Example: 12
        ' with 2 boxes, 7 with 0 boxes, then 12 with 1 box gives " 3 12 1 7". With no valid
        ' medication, the result is "".
        For j = 1 To tbnummed(0)
            [lib] = [lib] & " " & tbnombre(j) & " " & tbnummed(j)
        Next j
        RecupereListeMedicament = [lib]
    End Function

    '****************************************************************************
    'Routine de controle d'effacement d'une ordonnance
    'Entree : num ordo : Num de l'ordonnance
    '****************************************************************************
    Function CtrlEffaceOrdo(ByRef NumOrdo As Integer) As Boolean
        Dim RR As DAO.Recordset
        ' The stored prescription is looked up by its number in docu_data.
        RR = SelEnrNum(db_docu, "docu_data", NumOrdo)
        ' Deletion is allowed only if exactly one record matches and ctrl_medecin then accepts it.
        CtrlEffaceOrdo = RR.RecordCount = 1
        If CtrlEffaceOrdo Then
            CtrlEffaceOrdo = ctrl_medecin(RR, NumOrdo, True)
        End If
        ' Numbers up to 1, and the number held in the recordset's sep_demo property, are always
        ' refused, whatever the checks above returned.
        If NumOrdo <= 1 Or NumOrdo = RR.Properties("sep_demo").Value Then
            CtrlEffaceOrdo = False
        End If
        RR.Close()
    End Function

    '***************************************************************************
    ' Routine de d'effacement d'une ordonnance
    ' Entree : num ordo : Numero de l'ordonnance
    ' Sortie : Effacee : True si on a bien efface, False sinon
    '***************************************************************************
    Function EffaceOrdo(ByRef NumOrdo As Integer) As Boolean
        ' The returned value is the control result. The delete runs only when the control passes.
        EffaceOrdo = CtrlEffaceOrdo(NumOrdo)
        If EffaceOrdo Then
            SqlDelete(db_docu, "docu_data", "num =" & NumOrdo, 0)
        End If
    End Function

    '******************************************************************************************
    'Routine de conversion d'une unite de forme en unite de prise d'un medicament
    'Entree : 
    '******************************************************************************************
    Function zzzCalculUniteForme(ByRef LibelleForme As String _
    , ByRef Medicament As TypeMedicament) As Boolean
        Dim sLibelle As String = LibelleForme
        ' Accents are removed and the comparison is case-insensitive, so "COMPRIMÉS" also maps to
        ' the unit "comprimé". Other labels are looked up as written.
        If InStr(interface_generale.SupprimeTousLesAccents(sLibelle), "Comprime") > 0 Then
            Medicament.UniteForme = interface_vidal.LectureUniteParLibelle("comprimé")
            AjouteUniteQuantiteParUnite(Medicament.UniteForme, Medicament, False)
        Else
            Medicament.UniteForme = interface_vidal.LectureUniteParLibelle(sLibelle)
            AjouteUniteQuantiteParUnite(Medicament.UniteForme, Medicament, False)
        End If
    End Function
    '********************************************************************************************************************
    'Routine de controle d'egalite de valeur reelles 
    '********************************************************************************************************************
    Function zzzControleEgal(ByRef Valeur As Object, ByRef ValeurLimite As Object) As Boolean
        zzzControleEgal = False
        ' Relative tolerance of 2% of the limit. Example: 101 against 100 gives 0.01, which is
        ' True, and 103 gives 0.03, which is False. A limit of zero or less always gives False and
        ' avoids dividing by zero.
        If ValeurLimite > 0 Then
            If Math.Abs(Valeur - ValeurLimite) / ValeurLimite < 0.02 Then
                zzzControleEgal = True
            End If
        End If
    End Function
    '*****************************************************************************************************************
    'Routine d'initialisation de la ligne de posologie
    '******************************************************************************************************************
    Function zzzInitUnitePoso(ByRef libelle As String, ByRef Medicament As TypeMedicament) As Boolean
        Dim Pos1, Pos2, Pos3, Ascii As Short
        Dim NombreR As Double
        Dim nombre1 As Double
        Dim carac As String
        Dim num As String
        Dim sNombre As String
        Dim sUnite As String
        Dim UnitePrise As TypeUnite

        zzzInitUnitePoso = False

        With Medicament

            num = libelle
            ' A trailing "/h" (any case) is removed first, so "2 cp/h" is read as "2 cp" through
            ' the branch without a slash.
            If Len(num) > 2 Then
                If Mid(num, Len(num) - 1) = "/h" Then
                    num = Left(num, Len(num) - 2)
                End If
            End If
            '*** cas ou il n'y a pas de "/"
            If InStr(num, "/", CompareMethod.Text) = 0 Then
                ' Scanning backward from the end, the unit is the text after the last digit or
                ' parenthesis. If there is none, Pos1 reaches 0 and the whole label is the unit.
                Pos1 = Len(num)
                Do While Pos1 > 0
                    carac = Mid(num, Pos1, 1)
                    If carac = "(" Or carac = ")" Or Asc(carac) >= 48 And Asc(carac) <= 57 Then
                        Exit Do
                    End If
                    Pos1 = Pos1 - 1
                Loop
                sUnite = Trim(Mid(num, Pos1 + 1))
                UnitePrise = interface_vidal.LectureUniteParSymbole(sUnite)
                If UnitePrise.FlgValide Then
                    NombreR = 0
                    ' The number is the run of digits, spaces and commas just before the unit, so
                    ' a decimal comma stays part of it. If Pos1 is on a parenthesis, the run is
                    ' empty.
                    Pos3 = Pos1
                    Do While Pos3 <> 0
                        Ascii = Asc(Mid(num, Pos3, 1))
                        If Ascii <> 32 And Ascii <> 44 And (Ascii < 48 Or Ascii > 57) Then
                            Exit Do
                        End If
                        Pos3 = Pos3 - 1
                    Loop
                    sNombre = Mid(num, Pos3 + 1, Pos1 - Pos3)
                    If sNombre <> "" Then
                        ' A number string that cannot be converted leaves NombreR at 0, so no
                        ' factor is added.
                        On Error Resume Next
                        NombreR = sNombre
                        On Error GoTo 0
                    End If
                    AjouteUniteQuantiteParUnite(UnitePrise, Medicament, False)
                    ' A factor between the medication's current dose unit and the parsed unit is
                    ' added only when the number is positive, the units differ, and the current
                    ' unit is neither "goutte" nor "cuillère à soupe".
                    If NombreR > 0 And .UnitePrise.libelle <> "goutte" And .UnitePrise.libelle <> "cuillère à soupe" _
                                   And .UnitePrise.NumUnite <> UnitePrise.NumUnite Then
                        AjouteK(.UnitePrise, NombreR, UnitePrise, Medicament)
                    End If
                End If
                '** Cas ou on a au moins un /
            Else
                Pos2 = 0
                Do
                    ' Each "/" is handled in turn. The function ends once no slash remains after
                    ' Pos2.
                    Pos2 = InStr(Pos2 + 1, num, "/", CompareMethod.Text)
                    If Pos2 = 0 Then
                        Exit Function
                    End If
                    ' A slash in the first position has nothing before it and is skipped.
                    If Pos2 > 1 Then
                        ' Pos3 steps back over spaces before the slash, so the unit before the
                        ' slash ends just before Pos3.
                        Pos3 = Pos2
                        Do While Pos3 > 1
                            If Mid(num, Pos3 - 1, 1) <> " " Then
                                Exit Do
                            End If
                            Pos3 = Pos3 - 1
                        Loop
                        Pos1 = Pos3
                        Do While Pos1 > 0
                            carac = Mid(num, Pos1, 1)
                            If carac = "(" Or carac = ")" Or Asc(carac) >= 48 And Asc(carac) <= 57 Then
                                Exit Do
                            End If
                            Pos1 = Pos1 - 1
                        Loop
                        ' Example "500mg/5ml": the slash is at 6, Pos1 stops on "0" at 3, and the
                        ' unit is Mid(num, 4, 2) = "mg". The backward scan then gives NombreR =
                        ' 500.
                        sUnite = Trim(Mid(num, Pos1 + 1, Pos3 - Pos1 - 1))
                        UnitePrise = interface_vidal.LectureUniteParSymbole(sUnite)
                        If UnitePrise.FlgValide Then
                            NombreR = 0
                            Pos3 = Pos1
                            Do While Pos3 <> 0
                                Ascii = Asc(Mid(num, Pos3, 1))
                                If Ascii <> 32 And Ascii <> 44 And (Ascii < 48 Or Ascii > 57) Then
                                    Exit Do
                                End If
                                Pos3 = Pos3 - 1
                            Loop
                            sNombre = Mid(num, Pos3 + 1, Pos1 - Pos3)
                            If sNombre <> "" Then
                                On Error Resume Next
                                NombreR = sNombre
                                On Error GoTo 0
                            End If
                            If NombreR > 0 Then
                                AjouteUniteQuantiteParUnite(UnitePrise, Medicament, False)
                                nombre1 = 0
                                ' The number after the slash is read forward from the character
                                ' after it. In the example it is "5".
                                Pos3 = Pos2 + 1
                                Pos1 = Pos3
                                Do While Pos1 <= Len(num)
                                    Ascii = Asc(Mid(num, Pos1, 1))
                                    If Ascii <> 32 And Ascii <> 44 And (Ascii < 48 Or Ascii > 57) Then
                                        Exit Do
                                    End If
                                    Pos1 = Pos1 + 1
                                Loop
                                sNombre = Mid(num, Pos3, Pos1 - Pos3)
                                ' With no number after the slash, as in "500mg/ml", the divisor
                                ' defaults to 1. A failed conversion also leaves 1.
                                nombre1 = 1
                                If sNombre <> "" Then
                                    On Error Resume Next
                                    nombre1 = sNombre
                                    On Error GoTo 0
                                End If


                                If nombre1 > 0 Then
                                    ' The second unit runs from the end of that number up to a
                                    ' space, parenthesis, digit or the end of the text. In the
                                    ' example it is "ml".
                                    Pos3 = Pos1
                                    Do While Pos1 <= Len(num)
                                        carac = Mid(num, Pos1, 1)
                                        If carac = " " Or carac = "(" Or carac = ")" Or Asc(carac) >= 48 And Asc(carac) <= 57 Then
                                            Exit Do
                                        End If
                                        Pos1 = Pos1 + 1
                                    Loop

                                    sUnite = Trim(Mid(num, Pos3, Pos1 - Pos3))
                                    Dim UnitePriseBis As TypeUnite = interface_vidal.LectureUniteParSymbole(sUnite)
                                    AjouteUniteQuantiteParUnite(UnitePriseBis, Medicament, False)
                                    If UnitePriseBis.FlgValide Then
                                        ' Two different units with different reference units are
                                        ' linked by the ratio after/before. In the example, 5 /
                                        ' 500 = 0.01 ml per mg. Different units that share a
                                        ' reference unit get no factor.
                                        If UnitePrise.NumUnite <> UnitePriseBis.NumUnite And _
                                            UnitePrise.NumUniteReference <> UnitePriseBis.NumUniteReference Then
                                            AjouteK(UnitePrise, nombre1 / NombreR, UnitePriseBis, Medicament)
                                        Else
                                            ' When both sides use the same unit, the larger of the
                                            ' two numbers becomes the factor from the medication's
                                            ' current dose unit, under the same goutte and
                                            ' cuillère exclusions as above.
                                            If UnitePrise.NumUnite = UnitePriseBis.NumUnite Then
                                                If .UnitePrise.libelle <> "goutte" And .UnitePrise.libelle <> "cuillère à soupe" _
                                                    And .UnitePrise.NumUnite <> UnitePrise.NumUnite Then
                                                    If NombreR * UnitePrise.OrdreGrandeur _
                                                          > nombre1 * UnitePriseBis.OrdreGrandeur Then
                                                        AjouteK(.UnitePrise, NombreR, UnitePrise, Medicament)

                                                    Else
                                                        AjouteK(.UnitePrise, nombre1, UnitePrise, Medicament)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Loop
            End If
        End With
    End Function

  End Module
