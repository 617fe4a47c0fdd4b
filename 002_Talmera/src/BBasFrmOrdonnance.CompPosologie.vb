' Converts prescription dosages (posologie, then poso, then prise) to and from delimited strings,
' saves them to the med_posologie table and steps a quantity text box by quarter units.
' CompPosologie, CompPoso and CompPrise nest: each level starts with its separator and a format
' number, then passes SepSuivant(sep) to the level below so inner fields use a different separator
' from outer ones. DecompPosologie reads the same layout back, branching on the leading format
' number, and can re-encode its result to check the round trip. TransfertPosologieMemoireBase
' encodes with "¤" before inserting or updating. Option Compare Text makes the module's string
' comparisons, such as the Select Case on fractions, case-insensitive.
Option Compare Text

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Steps the box's quantity by a quarter on '+' or '-', using the whole part (NbU) and fraction
    ''' (Unite) that AnalyseUnitePoso splits out. For example, whole part 2 with fraction 3/4 plus
    ''' '+' gives 3 with no fraction, and whole part 2 with no fraction plus '-' gives 1 and 3/4.
    ''' Other keys leave both parts unchanged, but the text is still rewritten after the second
    ''' analysis.
    ''' </summary>
    Public Sub NbUnitePosoKeyPress(ByRef c As System.Windows.Forms.TextBox, ByRef KeyAscii As Short)
        Dim NbU As String = ""
        Dim Unite As String = ""
        Dim s1 As String = c.Text
        Dim NbV As Single = 0
        Call AnalyseUnitePoso(s1, NbU, Unite, NbV, True)

        If KeyAscii = 43 Then '+
            Select Case Trim(Unite)
                Case ""
                    Unite = " 1/4"
                Case "1/4"
                    Unite = " 1/2"
                Case "1/2"
                    Unite = " 3/4"
                Case "3/4"
                    Unite = " "
                    NbU = Val(NbU) + 1
            End Select
            ' Setting KeyAscii to 0 through ByRef keeps the caller's key event from also typing
            ' the '+' or '-'.
            KeyAscii = 0
        ElseIf KeyAscii = 45 Then '-
            Select Case Trim(Unite)
                Case ""
                    ' With no fraction and a whole part below one, '-' changes nothing, so the
                    ' quantity cannot go below zero.
                    If Val(NbU) >= 1 Then
                        Unite = " 3/4"
                        NbU = Val(NbU) - 1
                    End If
                Case "1/4"
                    Unite = " "
                Case "1/2"
                    Unite = " 1/4"
                Case "3/4"
                    Unite = " 1/2"
            End Select
            KeyAscii = 0
        End If

        s1 = NbU & Unite
        NbV = 0
        ' Analysing the rebuilt text again normalises NbU and Unite before they are written back
        ' to the box.
        Call AnalyseUnitePoso(s1, NbU, Unite, NbV, True)
        c.Text = NbU & Unite
    End Sub

    Function CompPosologie(ByRef Posologie As TypePosologie, ByRef sep As String) As String
        Dim s, s1 As String
        Dim i As Short
        ' The string opens with the separator itself, which DecompPosologie recovers with
        ' Left(..., 1) for its check. Format number 1 selects the Case 1 branch when decoding.
        s = sep & CShort(1) & sep
        s = s & Posologie.NbPoso & sep
        For i = 0 To Posologie.NbPoso - 1
            ' Each poso is encoded at the next separator level, so its inner fields do not split
            ' this outer list.
            s = s & CompPoso(Posologie.poso(i), SepSuivant(sep)) & sep
        Next
        s = s & Posologie.NumPosologie & sep & Posologie.LibelleNumPosologie & sep & Posologie.NbBoite & sep & Posologie.ComMed & sep
        ' The doubled separator leaves an empty field in the slot that DecompPosologie reads as
        ' ComPatient, keeping the later fields aligned.
        s = s & sep & Posologie.ComContexte & sep
        s = s & Posologie.Dosage & sep & Posologie.FlgNr & sep & Posologie.FlgNs & sep & Posologie.NbRenouvellement & sep
        s = s & Posologie.NuumVoie & sep & Posologie.LibelleVoie & sep
        s = s & Posologie.typeNS & sep
        CompPosologie = s
    End Function

    Function CompPoso(ByRef poso As TypePoso, ByRef sep As String) As String
        Dim s As String
        Dim i As Short
        ' A poso also carries format number 1, followed by its prise count and that many nested
        ' prises.
        s = sep & CShort(1) & sep
        s = s & poso.NbPrise & sep
        For i = 0 To poso.NbPrise - 1
            s = s & CompPrise(poso.Prise(i), SepSuivant(sep)) & sep
        Next
        s = s & poso.Duree.NbDuree & sep & poso.Duree.NumUniteDuree
        s = s & sep & poso.ComPatient & sep & poso.DateDebutModifie & sep & poso.DateFinModifie & sep
        CompPoso = s
    End Function

    Function CompPrise(ByRef Prise As TypePrise, ByRef sep As String) As String
        Dim s As String
        ' A prise has no nested list: its format number is followed by quantity, typed label,
        ' quantity unit, frequency and frequency unit.
        s = sep & 1 & sep
        s = s & Prise.QuantitePrise & sep & Prise.LibelleQuantitePriseSaisie & sep & Prise.NumUniteQuantite & sep
        s = s & Prise.FrequencePrise & sep & Prise.NumUniteFrequence & sep
        CompPrise = s
    End Function

    Sub DecompPosologie(ByVal sPosologie As String, ByRef Posologie As TypePosologie)
        Dim s As String
        Dim i As Short, j As Short, Cpt As Short
        Dim VersionPoso As String

        ' Any exception while decoding is swallowed and leaves Posologie partly filled. The
        ' comparison check below still runs.
        Try
            Posologie = RazPosologie
            s = sPosologie
            j = 0
            ' The leading number picks the layout. Case 0 marks the record invalid and has no
            ' NumPosologie field; it also reads LibellePosologie and takes NuumVoie before
            ' NbRenouvellement. Case 1 mirrors the write order of CompPosologie, so any change to
            ' one must be matched in the other.
            Select Case CShort(ExtrNum(s, j))
                Case 0 'voir plus bas poso fixe réponse positive à médicament
                    Posologie.FlgValide = False
                    j = 0 : Posologie.NbPoso = ExtrNum(s, j)
                    If Posologie.NbPoso > 0 Then ReDim Posologie.poso(Posologie.NbPoso - 1)
                    For i = 0 To Posologie.NbPoso - 1
                        j = 0 : VersionPoso = Extr(s, j)
                        Call DecompPoso(VersionPoso, Posologie.poso(i))
                    Next
                    j = 0 : Posologie.LibelleNumPosologie = Extr(s, j)
                    j = 0 : Posologie.NbBoite = ExtrNum(s, j)
                    j = 0 : Posologie.ComMed = Extr(s, j)
                    j = 0 : Posologie.ComPatient = Extr(s, j)
                    j = 0 : Posologie.ComContexte = Extr(s, j)
                    j = 0 : Posologie.Dosage = Extr(s, j)
                    j = 0 : Posologie.FlgNr = ExtrBool(s, j)
                    j = 0 : Posologie.FlgNs = ExtrBool(s, j)
                    j = 0 : Posologie.NuumVoie = ExtrNum(s, j)
                    j = 0 : Posologie.LibellePosologie = Extr(s, j)
                    j = 0 : Posologie.NbRenouvellement = ExtrNum(s, j)
                    ' typeNS is the last field; if it cannot be read, the error is ignored and the
                    ' value stays as RazPosologie reset it.
                    Try
                        j = 0 : Posologie.typeNS = ExtrNum(s, j)
                    Catch ex As Exception
                    End Try
                Case 1 'poso libre
                    j = 0 : Posologie.NbPoso = ExtrNum(s, j)
                    If Posologie.NbPoso > 0 Then ReDim Posologie.poso(Posologie.NbPoso - 1)
                    For i = 0 To Posologie.NbPoso - 1
                        j = 0 : VersionPoso = Extr(s, j)
                        Call DecompPoso(VersionPoso, Posologie.poso(i))
                    Next
                    j = 0 : Posologie.NumPosologie = ExtrNum(s, j)
                    j = 0 : Posologie.LibelleNumPosologie = Extr(s, j)
                    j = 0 : Posologie.NbBoite = ExtrNum(s, j)
                    j = 0 : Posologie.ComMed = Extr(s, j)
                    j = 0 : Posologie.ComPatient = Extr(s, j)
                    j = 0 : Posologie.ComContexte = Extr(s, j)
                    j = 0 : Posologie.Dosage = Extr(s, j)
                    j = 0 : Posologie.FlgNr = ExtrBool(s, j)
                    j = 0 : Posologie.FlgNs = ExtrBool(s, j)
                    j = 0 : Posologie.NbRenouvellement = ExtrNum(s, j)
                    j = 0 : Posologie.NuumVoie = ExtrNum(s, j)
                    j = 0 : Posologie.LibelleVoie = Extr(s, j)
                    Try
                        j = 0 : Posologie.typeNS = ExtrNum(s, j)
                    Catch ex As Exception
                    End Try

                Case Else
                    ' An unknown format number goes to StopDev, and Posologie keeps its reset
                    ' values.
                    VersionPoso = "" : Call StopDev(VersionPoso)
            End Select
            ' The record always reports at least one poso when it reaches MajPosologie.
            If Posologie.NbPoso = 0 Then Posologie.NbPoso = 1
            Call MajPosologie(Posologie)
        Catch ex As Exception
        End Try
        ' With FlgControleDecomp set, the result is re-encoded with the input's first character as
        ' separator, and both strings go to stopdevDifferenceString, so a field lost or reordered
        ' while decoding shows up as a difference.
        If FlgControleDecomp Then
            VersionPoso = CompPosologie(Posologie, Left(sPosologie, 1))
            Call stopdevDifferenceString(sPosologie, VersionPoso)
        End If
    End Sub

    ''' <summary>
    ''' Stores one posologie against NumMed, encoding it with "¤" as the top-level separator.
    ''' </summary>
    Sub TransfertPosologieMemoireBase(ByRef Posologie As TypePosologie, ByRef NumMed As Integer)
        Call SqlInit()
        Call SqlAjout("NumMed", NumMed, False)
        Call SqlAjout("Nom", Posologie.LibelleNumPosologie, False)
        Call SqlAjout("Posologie", CompPosologie(Posologie, "¤"), False)
        ' A number of zero or less means the record has no row yet. The insert's return value
        ' becomes NumPosologie, so a later call with the same record updates that row instead of
        ' inserting again.
        If Posologie.NumPosologie <= 0 Then
            Posologie.NumPosologie = SqlInsert(db_loc, "med_posologie", 0)
        Else
            Call SqlUpdate(db_loc, "med_posologie", "where num = " & Posologie.NumPosologie, 0, False)
        End If
    End Sub

    ''' <summary>
    ''' Removes, case-insensitively, each span that runs from "ID=" up to the next "TITRE", keeping
    ''' "TITRE" itself. For example, "xID=7;TITRE=a" becomes "xTITRE=a". It stops at the first "ID="
    ''' with no "TITRE" after it, and returns an empty input unchanged.
    ''' </summary>
    Public Function conv_newfiche(ByRef s1 As String) As String
        Dim i As Integer
        Dim dp As Integer
        Dim s As String
        s = s1
        Select Case s

            Case ""
            Case Else
                i = 1
                i = InStr(i, s, "ID=", CompareMethod.Text)
                While i > 0
                    dp = InStr(i, s, "TITRE", CompareMethod.Text)
                    If dp = 0 Then
                        Exit While
                    Else
                        s = Left(s, i - 1) & Mid(s, dp)
                        dp = 0
                        ' After the cut, i sits where "TITRE" now begins; moving it forward makes
                        ' the next search start past that position.
                        i = i + Len("ID=")
                        i = InStr(i, s, "ID=", CompareMethod.Text)
                    End If
                End While
        End Select
        conv_newfiche = s
    End Function

    ''' <summary>
    ''' Encodes a prescription with format number 2, nesting each medicament through CompMedicament
    ''' at the next separator level. DatePrescription is written twice, so a reader must account for
    ''' both positions.
    ''' </summary>
    Function CompOrdo(ByRef Ordonnance As TypeOrdonnance, ByRef sep As String) As String
        Dim Sep1 As String
        Dim s As String
        Dim i As Short
        Sep1 = sep
        s = sep & CShort(2) & sep
        s = s & Ordonnance.NbMedicament & sep
        For i = 0 To Ordonnance.NbMedicament - 1
            s = s & CompMedicament(Ordonnance.Medicament(i), SepSuivant(sep)) & sep
        Next
        s = s & Ordonnance.NumMedecin & sep & Ordonnance.NumPatient & sep & Ordonnance.Numconsult & sep
        s = s & Ordonnance.NomOrdo & sep & Ordonnance.DatePrescription & sep
        s = s & Ordonnance.FlgStandard & sep & Ordonnance.FlgChronique & sep & Ordonnance.FlgAutreMedecin & sep & Ordonnance.DatePrescription & sep
        s = s & Ordonnance.NbAld & sep & Ordonnance.NbRenouvellement & sep
        s = s & Ordonnance.prix & sep & Ordonnance.PrixRmbt & sep
        s = s & Ordonnance.IdSubstitution & sep

        s = s & Ordonnance.LibelleAllergieControle & sep
        CompOrdo = s
    End Function

    ''' <summary>
    ''' Maps the reason code to its short text; any other value gives an empty string.
    ''' </summary>
    Public Function getTexteMotifNS(typeNS As eTypeNS) As String
        Select Case typeNS
            Case eTypeNS.MTE : Return "MTE"
            Case eTypeNS.EFG : Return "EFG"
            Case eTypeNS.CIF : Return "CIF"
            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' Maps the special prescription type to its display label; any other value gives an empty
    ''' string.
    ''' </summary>
    Public Function getTexteTypeMedicamentSpecial(typeMed As eTypeMedicamentSpecial) As String
        Select Case typeMed
            Case eTypeMedicamentSpecial.horsAMM : Return "Prescription hors AMM"
            Case eTypeMedicamentSpecial.RTU : Return "Prescription sous Recommandation Temporaire d'Utilisation"
            Case eTypeMedicamentSpecial.ANTIBIO : Return "Traitement Antibiotique Soumis à Protocole"
            Case Else : Return ""
        End Select
    End Function

End Module
