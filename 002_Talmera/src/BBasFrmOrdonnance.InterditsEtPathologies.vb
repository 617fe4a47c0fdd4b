' Converts a patient's forbidden medication classes, substances and routes, pathologies, dosage,
' route, Epp and K-table records between in-memory structures and the delimited strings stored in
' patient_data. Each Decomp routine reads a version number first, then pulls successive fields
' with Extr/ExtrNum, relying on each call consuming the next field of its working string. When
' FlgControleDecomp is set, the decoded structure is re-encoded by the matching Comp routine,
' using the input's first character as separator, and compared with the input, so each Comp/Decomp
' pair must stay field-for-field symmetrical. The Transfert routines connect these codecs to the
' database, and CalculPt and CalculWhereLibelle serve the prescription screen and label searches.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.compatibility
Imports Microsoft.VisualBasic.PowerPacks

Partial Module BBasFrmOrdonnance



    ''' <summary>
    ''' Decodes the version-1 Interdit string into three lists held in fixed order: medication
    ''' classes, substances, routes. Each list sits between outer separators as one inner group
    ''' (count then numbers) and gets display labels from vidal.interface_vidal.
    ''' </summary>
    Private Sub DecompInterditPatient(ByRef sInterdit As String, ByRef patient As TypePatient)

        Dim OldInterdit As String
        Dim sInterditTrav As String
        Dim nr1 As String
        Dim i As Short
        Dim j As Short

        ' Outside dev mode a parse error jumps straight to the control check, so the patient may
        ' keep lists that were only partly filled.
        If Not FlgDev Then On Error GoTo L1

        ' Counts are reset first so that a missing group or an early error never leaves counts
        ' from a previous patient.
        patient.NbMedicamentInterdit = 0
        patient.NbVoieInterdit = 0
        patient.NbSubstanceInterdit = 0

        sInterditTrav = sInterdit
        ' An empty stored value is handled as a version-1 string with no group data.
        If sInterditTrav = "" Then sInterditTrav = "¤1¤"

        j = CShort(ExtrNum(sInterditTrav))
        Select Case j
            Case 1
                ' Extr pulls one whole inner group, which is then consumed number by number
                ' through nr1 and leaves sInterditTrav positioned on the next group.
                nr1 = Extr(sInterditTrav)
                patient.NbMedicamentInterdit = CInt(ExtrNum(nr1))
                If patient.NbMedicamentInterdit > 0 Then
                    ReDim patient.MedicamentInterdit(patient.NbMedicamentInterdit - 1)
                    For i = 0 To patient.NbMedicamentInterdit - 1
                        With patient.MedicamentInterdit(i)
                            .NumClasse = CInt(ExtrNum(nr1))
                            OldInterdit = vidal.interface_vidal.getLibelleClasseMedicamentDeNum(.NumClasse)
                            If FlgDev Then OldInterdit = OldInterdit & " ( " & .NumClasse & " )"
                            .LibelleClasse = OldInterdit
                        End With
                    Next i
                End If
                nr1 = Extr(sInterditTrav)
                patient.NbSubstanceInterdit = CInt(ExtrNum(nr1))
                If patient.NbSubstanceInterdit > 0 Then
                    ReDim patient.SubstanceInterdit(patient.NbSubstanceInterdit - 1)
                    For i = 0 To patient.NbSubstanceInterdit - 1
                        With patient.SubstanceInterdit(i)
                            .NumClasse = CInt(ExtrNum(nr1))
                            ' The substance label is the allergy label; when the substance label
                            ' for CodeClasse differs, it is appended in parentheses.
                            .CodeClasse = vidal.interface_vidal.getCodeClasseSubstance(.NumClasse, True)
                            OldInterdit = vidal.interface_vidal.getLibelleAllergieSubstance(.NumClasse)
                            Dim libSusbstance As String = vidal.interface_vidal.getLibelleSubstance(.CodeClasse, True)
                            If OldInterdit <> libSusbstance Then OldInterdit &= " ( " & libSusbstance & " )"
                            If FlgDev Then OldInterdit &= " ( " & .NumClasse & "  " & .CodeClasse & " )"
                            .LibelleClasse = OldInterdit
                        End With
                    Next i
                End If
                nr1 = Extr(sInterditTrav)
                patient.NbVoieInterdit = CInt(ExtrNum(nr1))
                If patient.NbVoieInterdit > 0 Then
                    ReDim patient.VoieInterdit(patient.NbVoieInterdit - 1)
                    For i = 0 To patient.NbVoieInterdit - 1
                        With patient.VoieInterdit(i)
                            .NumClasse = CInt(ExtrNum(nr1))
                            OldInterdit = vidal.interface_vidal.getLibelleVoie(.NumClasse)
                            If FlgDev Then OldInterdit = OldInterdit & " ( " & .NumClasse & " )"
                            .LibelleClasse = OldInterdit
                        End With
                    Next i
                End If

            Case Else
                Dim m As String
                m = "Erreur Case dans DecompInterditPatient: " & j
                StopDev(m)
        End Select

L1:
        ' Skipped for empty input, since the substitute "¤1¤" would never re-encode to an empty
        ' string.
        If FlgControleDecomp And sInterdit <> "" Then
            stopdevDifferenceString(sInterdit, CompInterditPatient(patient, Left(sInterdit, 1)))
        End If

    End Sub

    ''' <summary>
    ''' Loads the Interdit field for the patient and passes it through MajInterditVersion8 before
    ''' decoding. Because sInterdit is ByRef, decoding sees whatever that call leaves in it.
    ''' </summary>
    Public Sub TransfertInterditBaseMemoire(ByRef patient As TypePatient)

        Dim sInterdit As String

        sInterdit = SelChampAvecNum(db_pat, "patient_data", "Interdit", patient.NumPatient, False, False)

        MajInterditVersion8(sInterdit, patient)
        DecompInterditPatient(sInterdit, patient)

    End Sub

    '----------------------------------------------------------------------
    ' Transfert du champ Pathologie de la Base en Memoire et vice versa
    '----------------------------------------------------------------------
    Public Sub TransfertPathoBaseMemoire(ByRef patient As BasCommun.TypePatient)
        ' Transfert du champ Pathologie de la Base en Memoire
        ' et vice versa

        Dim rs As DAO.Recordset
        Dim i As Short
        Dim j As Short

        ' When no row matches, ClassePatho is left as it was and only the duplicate pass below
        ' runs on it.
        rs = SelEnrNum(db_pat, "patient_data", patient.NumPatient)
        If rs.RecordCount > 0 Then
            DecompPathoPatient(rs.Fields("Pathologie").Value, patient)
        End If
        rs.Close()
        rs = Nothing

        'supprimer les doublons éventuels
        i = 1
        ' Removes later entries whose NumClasse already occurs earlier, keeping the first. Example
        ' [5,8,5,9]: i=1 keeps 8; i=2 matches index 0, so 9 shifts down and the count becomes 3;
        ' i=2 keeps 9, giving [5,8,9]. The array is not shrunk, so slots past NbClassePatho still
        ' hold stale entries.
        Do While (i < patient.NbClassePatho)

            For j = 0 To i - 1
                If patient.ClassePatho(i).NumClasse = patient.ClassePatho(j).NumClasse Then Exit For
            Next
            ' The For loop ends with j = i when nothing matched, so j < i means a duplicate was
            ' found at j.
            If j < i Then
                For j = i + 1 To patient.NbClassePatho - 1
                    patient.ClassePatho(j - 1) = patient.ClassePatho(j)
                Next
                patient.NbClassePatho = patient.NbClassePatho - 1
            Else
                i = i + 1
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Writes the encoded pathologies to the patient's row and always returns an empty string.
    ''' </summary>
    Public Function TransfertPathoMemoireBase(ByRef patient As TypePatient) As String

        ' SqlInit, SqlAjout and SqlUpdate are called in this order in every Memoire-to-Base
        ' routine here: start a statement, add the column value, then run the update on the row
        ' whose num is the patient number.
        Call SqlInit()
        SqlAjout("Pathologie", CompPathoPatient(patient, "¤"), False)
        SqlUpdate(db_pat, "patient_data", "WHERE num = " & patient.NumPatient, 0, False)
        TransfertPathoMemoireBase = ""

    End Function

    Public Sub TransfertInterditMemoireBase(ByRef patient As TypePatient)

        Call SqlInit()
        SqlAjout("interdit", CompInterditPatient(patient, "¤"), False)
        SqlUpdate(db_pat, "patient_data", "WHERE num = " & patient.NumPatient, 0, False)

    End Sub

    Public Sub TransfertAllergieMemoireBase(ByRef patient As TypePatient)

        Call SqlInit()
        SqlAjout("Allergie", CompAllergiePatient(patient, "¤"), False)
        SqlUpdate(db_pat, "patient_data", "WHERE num = " & patient.NumPatient, 0, False)

    End Sub

    ''' <summary>
    ''' Reads the older Interdit layout, which has no version prefix: obsolete class count and
    ''' numbers, medication count and numbers, substance count and numbers, then a trailing
    ''' SClasseObselete field. No labels are looked up.
    ''' </summary>
    Private Sub DecompAncInterdit(ByRef sInterdit As String, ByRef patient As TypePatient)

        Dim nr1 As String
        Dim i As Short

        nr1 = sInterdit
        patient.NbClasseObselete = CInt(ExtrNum(nr1))
        ' A negative obsolete count is clamped to 0, and no array is allocated.
        If patient.NbClasseObselete < 0 Then patient.NbClasseObselete = 0
        If patient.NbClasseObselete > 0 Then
            ReDim patient.ClasseObselete(patient.NbClasseObselete - 1)
            For i = 0 To patient.NbClasseObselete - 1
                With patient.ClasseObselete(i)
                    .NumClasse = CInt(ExtrNum(nr1))
                End With
            Next i
        End If
        patient.NbMedicamentInterdit = CInt(ExtrNum(nr1))
        If patient.NbMedicamentInterdit > 0 Then
            ReDim patient.MedicamentInterdit(patient.NbMedicamentInterdit - 1)
            For i = 0 To patient.NbMedicamentInterdit - 1
                With patient.MedicamentInterdit(i)
                    .NumClasse = CInt(ExtrNum(nr1))
                End With
            Next i
        End If
        patient.NbSubstanceInterdit = CInt(ExtrNum(nr1))
        If patient.NbSubstanceInterdit > 0 Then
            ReDim patient.SubstanceInterdit(patient.NbSubstanceInterdit - 1)
            For i = 0 To patient.NbSubstanceInterdit - 1
                With patient.SubstanceInterdit(i)
                    .NumClasse = CInt(ExtrNum(nr1))
                End With
            Next i
        End If
        patient.SClasseObselete = Extr(nr1)

    End Sub

    ''' <summary>
    ''' Emits a version-1 header followed by one sep2-delimited group holding the obsolete,
    ''' medication and substance lists in that order, then a closing sep. SClasseObselete is not
    ''' written.
    ''' </summary>
    Public Function CompAncInterdit(ByRef patient As TypePatient, ByRef sep As String) As String

        Dim i As Short
        Dim sep2 As String
        Dim nr1 As String

        sep2 = SepSuivant(sep)
        CompAncInterdit = sep & CStr(1) & sep
        nr1 = sep2
        nr1 = nr1 & patient.NbClasseObselete & sep2
        For i = 0 To patient.NbClasseObselete - 1
            nr1 = nr1 & patient.ClasseObselete(i).NumClasse & sep2
        Next i
        nr1 = nr1 & patient.NbMedicamentInterdit & sep2
        For i = 0 To patient.NbMedicamentInterdit - 1
            nr1 = nr1 & patient.MedicamentInterdit(i).NumClasse & sep2
        Next i
        nr1 = nr1 & patient.NbSubstanceInterdit & sep2
        For i = 0 To patient.NbSubstanceInterdit - 1
            nr1 = nr1 & patient.SubstanceInterdit(i).NumClasse & sep2
        Next i
        CompAncInterdit = CompAncInterdit & nr1 & sep

    End Function


    ''' <summary>
    ''' Example with sep "¤" and inner separator s: medication classes 12 and 40, no substances and
    ''' route 7 give "¤1¤" &amp; s2s12s40s &amp; "¤" &amp; s0s &amp; "¤" &amp; s1s7s &amp; "¤". Each
    ''' group is closed by the outer separator, which DecompInterditPatient's Extr calls split on.
    ''' </summary>
    Public Function CompInterditPatient(ByRef patient As TypePatient, ByRef sep As String) As String
        Dim i As Short
        Dim sep2 As String
        Dim nr1 As String

        '!!! Attention cela doit rester compatible avec: DecompInterditPatient
        sep2 = SepSuivant(sep)
        CompInterditPatient = sep & CStr(1) & sep

        nr1 = sep2
        nr1 = nr1 & patient.NbMedicamentInterdit & sep2
        For i = 0 To patient.NbMedicamentInterdit - 1
            nr1 = nr1 & patient.MedicamentInterdit(i).NumClasse & sep2
        Next i
        CompInterditPatient = CompInterditPatient & nr1 & sep

        nr1 = sep2
        nr1 = nr1 & patient.NbSubstanceInterdit & sep2
        For i = 0 To patient.NbSubstanceInterdit - 1
            nr1 = nr1 & patient.SubstanceInterdit(i).NumClasse & sep2
        Next i
        CompInterditPatient = CompInterditPatient & nr1 & sep

        nr1 = sep2
        nr1 = nr1 & patient.NbVoieInterdit & sep2
        For i = 0 To patient.NbVoieInterdit - 1
            nr1 = nr1 & patient.VoieInterdit(i).NumClasse & sep2
        Next i
        CompInterditPatient = CompInterditPatient & nr1 & sep

    End Function

    ''' <summary>
    ''' Uses a single separator throughout: version 1, the count, then four fields per entry
    ''' (number, label, definition, level). For example, one entry (12, "Asthme", "", 2) gives
    ''' "¤1¤1¤12¤Asthme¤¤2¤".
    ''' </summary>
    Public Function CompPathoPatient(ByVal patient As TypePatient, ByVal sep As String) As String

        Dim i As Short
        Dim nr1 As String

        ' fonction modifiée pour ajouter la définition et le niveau
        nr1 = sep & CStr(1) & sep & patient.NbClassePatho & sep
        For i = 0 To patient.NbClassePatho - 1
            With patient.ClassePatho(i)
                nr1 = nr1 & .NumClasse & sep & .LibelleClasse & sep & .DefinitionClasse & sep & .NiveauClasse & sep
            End With
        Next

        Return nr1

    End Function

    ''' <summary>
    ''' SPatho is ByVal, so only the local copy is consumed by the Extr calls. sPathoSav keeps the
    ''' original for the control comparison.
    ''' </summary>
    Public Sub DecompPathoPatient(ByVal SPatho As String, ByRef patient As TypePatient)

        Dim sPathoSav As String
        Dim j As Short

        ' Unlike the interdit and dosage decoders, errors jump to L0 even in dev mode.
        On Error GoTo L0

        sPathoSav = SPatho
        Select Case CShort(ExtrNum(SPatho))

            ' Version 0 leaves the patient's pathology list untouched.
            Case 0
            Case 1
                patient.NbClassePatho = CInt(ExtrNum(SPatho))
                ' With a zero count no array is allocated, and the loop below runs zero times.
                If patient.NbClassePatho > 0 Then ReDim patient.ClassePatho(patient.NbClassePatho - 1)
                For j = 0 To patient.NbClassePatho - 1
                    With patient.ClassePatho(j)
                        .NumClasse = CInt(ExtrNum(SPatho))
                        .LibelleClasse = Extr(SPatho)
                        .DefinitionClasse = Extr(SPatho)
                        .NiveauClasse = CInt(ExtrNum(SPatho))
                    End With
                Next j

            Case Else
                Dim m As String
                m = ""
                StopDev(m)
        End Select

L0:
        If FlgControleDecomp Then
            stopdevDifferenceString(sPathoSav, CompPathoPatient(patient, Left(sPathoSav, 1)))
        End If

    End Sub

    ''' <summary>
    ''' Builds a Jet/DAO WHERE fragment that requires every space-separated word. The first word
    ''' must start the field; later words may appear anywhere. Example: "acide acetyl" on field lib,
    ''' with both words passed through unchanged, gives "( lib LIKE 'acide*' ) AND ( lib LIKE
    ''' '*acetyl*' )".
    ''' </summary>
    Public Function CalculWhereLibelle(ByRef libelle As String, ByRef NomChamp As String, Optional ByRef FlgSansGestionAccent As Boolean = False) As String

        Dim libelleTrav As String
        Dim i, j As Short

        libelleTrav = LTrim(libelle)
        CalculWhereLibelle = ""
        i = 0
        Do While (i < Len(libelleTrav))
            j = InStr(i + 1, libelleTrav, " ", VB.CompareMethod.Text)
            ' The last word has no trailing space, so the end is taken as one past the string's
            ' length.
            If j = 0 Then j = Len(libelleTrav) + 1
            If CalculWhereLibelle <> "" Then
                CalculWhereLibelle = CalculWhereLibelle & " AND ( " & NomChamp & " LIKE '*"
            Else
                CalculWhereLibelle = CalculWhereLibelle & "( " & NomChamp & " LIKE '"
            End If
            If FlgSansGestionAccent Then
                ' In this path the only SQL escaping is doubling single quotes, after accents are
                ' removed.
                CalculWhereLibelle = CalculWhereLibelle & Replace(EffaceAccent(Mid(libelleTrav, i + 1, j - i - 1)), "'", "''")
            Else
                CalculWhereLibelle = CalculWhereLibelle & SqlCtrlLike(Mid(libelleTrav, i + 1, j - i - 1), False)
            End If

            ' A word already ending in "*" gets no second wildcard. An empty word, produced by two
            ' consecutive spaces, yields LIKE '*', which matches any value.
            If Right(CalculWhereLibelle, 1) <> "*" Then
                CalculWhereLibelle = CalculWhereLibelle & "*"
            End If
            CalculWhereLibelle = CalculWhereLibelle & "' )"
            i = j
        Loop
        ' A blank label becomes an exact match on an empty field rather than an empty clause.
        If CalculWhereLibelle = "" Then
            CalculWhereLibelle = CalculWhereLibelle & "( " & NomChamp & " = '' )"
        End If

    End Function

    ''' <summary>
    ''' Maps a vertical position on the prescription to a zone code: -2 title or above the list, -3
    ''' upper half of the ALD separator, -4 lower half of it, -5 below everything, otherwise a
    ''' medication index. Tests run in order, so the title band wins over every other range.
    ''' </summary>
    Public Function CalculPt(ByRef YPt As Single, ByRef Ordonnance As TypeOrdonnance) As Short

        Dim i As Short

        If YPt >= Ordonnance.TopTitre And YPt <= Ordonnance.TopTitre + Ordonnance.HauteurTitre Then
            CalculPt = -2

        ElseIf YPt >= (Ordonnance.TopAld + Ordonnance.HauteurAld) And YPt <= Ordonnance.TopNonAld Then
            ' The separator band runs from the bottom of the ALD block to TopNonAld and is split
            ' at half of hauteurSeparateurAld.
            If YPt >= Ordonnance.TopAld + Ordonnance.HauteurAld + Ordonnance.hauteurSeparateurAld / 2 Then
                CalculPt = -4   ' Non ALD
            Else
                CalculPt = -3   ' Fin ALD
            End If

        ElseIf Ordonnance.NbMedicament = 0 Then
            If YPt <= Ordonnance.TopNonAld Then
                CalculPt = -2
            Else
                CalculPt = -5
            End If
        ElseIf YPt < Ordonnance.Medicament(0).Top Then
            CalculPt = -2
        Else
            ' Scans from the scroll position PtAscenseur for the first medication whose bottom
            ' reaches YPt. Example: tops 100 and 130, heights 30, YPt 145: index 0 ends at 130,
            ' too high, and index 1 ends at 160, so the result is 1.
            For i = Ordonnance.PtAscenseur To Ordonnance.NbMedicament - 1
                If YPt <= Ordonnance.Medicament(i).Top + Ordonnance.Medicament(i).hauteur Then Exit For
            Next
            ' If nothing matched, or PtAscenseur is already at or past NbMedicament, i is at least
            ' NbMedicament and the result is -5.
            If i < Ordonnance.NbMedicament Then
                CalculPt = i
            Else
                CalculPt = -5
            End If
        End If


    End Function

    ''' <summary>
    ''' Decodes a simplified dosage after resetting it with RazPosoSemp. Version 1 stores full unit
    ''' records. Version 2 stores only unit numbers and no validity flag.
    ''' </summary>
    Public Sub DeCompPosoSemp(ByRef sPosoSemp As String, ByRef PosoSemp As TypePosoSemp)

        Dim OldPosoSemp As String
        Dim nr1 As String
        Dim i As Short

        If Not FlgDev Then On Error GoTo L0
        PosoSemp = RazPosoSemp()
        OldPosoSemp = sPosoSemp
        i = CShort(ExtrNum(OldPosoSemp))
        Select Case i
            Case 1
                ' Each unit is a nested sub-string handed to DecompUniteSemp. The unit numbers are
                ' then copied into the flat NumUnite fields so both versions fill them.
                PosoSemp.FlgValide = ExtrBool(OldPosoSemp)
                PosoSemp.QuantitePosoSemp = ExtrNum(OldPosoSemp)
                nr1 = Extr(OldPosoSemp)
                DecompUniteSemp(nr1, PosoSemp.UniteQuantite)
                PosoSemp.LibelleFrequenceSemp = Extr(OldPosoSemp)
                PosoSemp.FrequencePosoSemp = CSng(Extr(OldPosoSemp))
                nr1 = Extr(OldPosoSemp)
                DecompUniteSemp(nr1, PosoSemp.UniteFrequence)
                PosoSemp.DureePosoSemp = CSng(Extr(OldPosoSemp))
                nr1 = Extr(OldPosoSemp)
                DecompUniteSemp(nr1, PosoSemp.UniteDuree)

                PosoSemp.NumUniteQuantite = PosoSemp.UniteQuantite.NumUnite
                PosoSemp.NumUniteFrequence = PosoSemp.UniteFrequence.NumUnite
                PosoSemp.NumUniteDuree = PosoSemp.UniteDuree.NumUnite

            Case 2
                ' Version 2 never sets FlgValide or the UniteQuantite/UniteFrequence/UniteDuree
                ' records, which keep their RazPosoSemp values.
                PosoSemp.QuantitePosoSemp = CSng(ExtrNum(OldPosoSemp))
                PosoSemp.NumUniteQuantite = CInt(ExtrNum(OldPosoSemp))
                PosoSemp.LibelleFrequenceSemp = Extr(OldPosoSemp)
                PosoSemp.FrequencePosoSemp = CSng(Extr(OldPosoSemp))
                PosoSemp.NumUniteFrequence = CInt(ExtrNum(OldPosoSemp))
                PosoSemp.DureePosoSemp = CSng(Extr(OldPosoSemp))
                PosoSemp.NumUniteDuree = CInt(ExtrNum(OldPosoSemp))
            Case Else
                Dim sErr As String
                sErr = "Erreur Case dans DeCompPosoSemp: " & CStr(i)
                StopDev(sErr)
        End Select

L0:
        If FlgControleDecomp Then
            stopdevDifferenceString(sPosoSemp, CompPosoSemp(PosoSemp, Left(sPosoSemp, 1)))
        End If

    End Sub

    ''' <summary>
    ''' Decodes a route as its number, code and label after resetting it with RazVoie.
    ''' </summary>
    Public Sub DecompVoie(ByRef sVoie As String, ByRef Voie As TypeVoie)

        Dim nr1 As String
        Dim i As Short

        If Not FlgDev Then On Error GoTo L1
        Voie = RazVoie()
        nr1 = sVoie
        i = CShort(ExtrNum(nr1))
        Select Case i
            Case 1
                Voie.NumVoie = CInt(ExtrNum(nr1))
                Voie.CodeVoie = Extr(nr1)
                Voie.LibelleVoie = Extr(nr1)
            Case Else
                Dim sErr As String
                sErr = "Erreur Case dans DecompVoie: " & CStr(i)
                StopDev(sErr)
        End Select

L1:
        If FlgControleDecomp Then
            stopdevDifferenceString(sVoie, CompVoie(Voie, Left(sVoie, 1)))
        End If

    End Sub
    Public Sub DecompEpp(ByRef Sepp As String, ByRef Epp As TypeEpp)

        Dim nr1 As String
        Dim i As Short

        ' Errors always jump to L1, even in dev mode, leaving any fields not yet read at their
        ' RazEpp values.
        On Error GoTo L1
        Epp = RazEpp()
        nr1 = Sepp
        i = CShort(ExtrNum(nr1))
        Select Case i
            Case 1
                Epp.Type = CInt(ExtrNum(nr1))
                Epp.LibelleType = Extr(nr1)
                Epp.BorneInf = CInt(ExtrNum(nr1))
                Epp.BorneSup = CInt(ExtrNum(nr1))
                ' The unit code is read as text and converted with CInt, so a non-numeric field
                ' raises an error here.
                Epp.CodeUniteBorne = CInt(Extr(nr1))
                Epp.LibelleUniteBorne = Extr(nr1)
                Epp.TypeDescripteur = Extr(nr1)
                Epp.LibelleTypeDescripteur = Extr(nr1)

            Case Else
                Dim sErr As String
                sErr = ""
                StopDev(sErr)
        End Select

L1:
        If FlgControleDecomp Then
            stopdevDifferenceString(Sepp, CompEpp(Epp, Left(Sepp, 1)))
        End If

    End Sub


    ''' <summary>
    ''' Writes only what DeCompTableauK cannot rebuild: column 0 for rows 0..Nbk, then the lower
    ''' triangle below the diagonal for rows 2..Nbk. Example Nbk=3: k(0,0), k(1,0), k(2,0), k(3,0),
    ''' k(2,1), k(3,1), k(3,2), which is seven values.
    ''' </summary>
    Public Function CompTableauK(ByRef Nbk As Integer, ByRef k(,) As Double, ByRef sep As String) As String

        Dim i, j As Short

        CompTableauK = sep & CStr(1) & sep & CStr(Nbk) & sep
        For i = 0 To Nbk
            CompTableauK = CompTableauK & k(i, 0) & sep
        Next
        For i = 2 To Nbk
            For j = 1 To i - 1
                CompTableauK = CompTableauK & k(i, j) & sep
            Next
        Next

    End Function

    ''' <summary>
    ''' Returns False if any error occurs, because True is only set after parsing. With
    ''' FlgControleDecomp set, it instead returns the result of the re-encoding comparison.
    ''' </summary>
    Public Function DeCompTableauK(ByRef sTableauK As String, ByRef Nbk As Integer, ByRef k(,) As Double) As Boolean

        Dim i, j, l As Short
        Dim nr1 As String

        On Error GoTo L1
        DeCompTableauK = False

        Nbk = 0
        k = Nothing
        ' The matrix is always 21 by 21. An Nbk above 20 raises an index error, which exits with
        ' False.
        ReDim k(20, 20)

        nr1 = sTableauK
        l = CShort(ExtrNum(nr1))
        Select Case l

            Case 1
                Nbk = CInt(ExtrNum(nr1))
                For i = 0 To Nbk
                    ' The diagonal is set to 1 before column 0 is read, so k(0,0) ends up holding
                    ' the stored value, and row 0 mirrors column 0.
                    k(i, i) = 1
                    k(i, 0) = CDbl(ExtrNum(nr1))
                    k(0, i) = k(i, 0)
                Next
                For i = 2 To Nbk
                    For j = 1 To i - 1
                        k(i, j) = CDbl(ExtrNum(nr1))
                        ' The upper triangle is rebuilt as reciprocals: k(3,1)=4 gives
                        ' k(1,3)=0.25. A stored zero gives 1 instead of a division error.
                        If k(i, j) = 0 Then
                            k(j, i) = 1
                        Else
                            k(j, i) = 1 / k(i, j)
                        End If
                    Next
                Next

            Case Else
                Dim sErr As String
                sErr = ""
                StopDev(sErr)
        End Select

        DeCompTableauK = True

        If FlgControleDecomp Then
            DeCompTableauK = stopdevDifferenceString(sTableauK, CompTableauK(Nbk, k, Left(sTableauK, 1)))
        End If

L1:
    End Function



End Module
