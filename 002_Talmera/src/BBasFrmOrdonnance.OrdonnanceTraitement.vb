' Builds the in-memory treatment prescription for a patient, either on a background thread that
' reports back to the form through callbacks, or synchronously from stored prescriptions newer
' than a configured number of months. It also holds helpers that edit a medicament's unit list,
' compare a prescription's medicaments with its stored copy, cut the line or word under a caret
' position out of a text, and remove duplicate or flagged entries from arrays in place. The module
' ends by decoding a patient's stored allergy field into four screen lists and removing entries
' the drug library no longer knows.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports Teleservices.Structures_publiques_services

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Resets OrdonnanceTraitement and fills it again, either through a thread that keeps the save
    ''' and print buttons disabled while it works, or inline with progress text on the form. The
    ''' wait cursor is restored at the end of this call even when the thread is still loading.
    ''' </summary>
    Sub InitOrdonnanceTraitement(ByRef f As Object, ByRef OrdonnanceTraitement As TypeOrdonnance, ByRef patient As TypePatient, ByRef FlgToutesLesAlertes As Boolean)
        Dim CursorTmp As System.Windows.Forms.Cursor
        Dim rdordo As DAO.Recordset
        Dim OrdoTmp As TypeOrdonnance
        Dim i As Short

        CursorTmp = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' A load still running from an earlier call is aborted before the treatment is reset; a
        ' blocked or sleeping load counts as running.
        If thrChargeOrdo IsNot Nothing Then
            If thrChargeOrdo.IsAlive Then
                thrChargeOrdo.Abort()
                ' The 200 ms pause gives the aborted thread time to unwind before the shared
                ' treatment is reset below.
                Threading.Thread.Sleep(200)
            End If
        End If

        OrdonnanceTraitement = RazOrdonnance()
        OrdonnanceTraitement.FlgToutesLesAlertes = FlgToutesLesAlertes

        If vidal.VidalLibrary Then
            ' Saving and printing stay disabled here because the treatment is still incomplete
            ' while the thread runs; the form's callbacks are what re-enable them.
            f.BEnregistrer.Enabled = False
            f.BImprimer.Enabled = False
            f.BImprimerSansConsentement.Enabled = False
            thrChargeOrdo = New Threading.Thread(AddressOf chargeAnciennesOrdonnancesTraitement)
            mOrdoTraitment_callback = New ChargeOrdoCallbackMethode(AddressOf f.chargeAnciennesOrdonnancesTraitement_callback)
            mOrdoTraitment_Retour_callback = New BasicCallbackMethode(AddressOf f.chargeAnciennesOrdonnancesTraitement_Retour_callback)
            f.ProgressMaj.visible = True
            ' The thread reaches the form only through ChargeOrdoSync and the two callback fields,
            ' so all three are set before Start.
            ChargeOrdoSync = f
            thrChargeOrdo.Start()
        Else
            Dim DateAvantDeChargerOrdo As Date
            Dim sNonChargerTrop As String
            ' The window is read from the ini file in months, 24 by default; for example "24" puts
            ' the cutoff 24 months before now.
            sNonChargerTrop = LectureFichierIni("Ordonnance", "traitementchargerseulementenmois", "24", Nothing)
            DateAvantDeChargerOrdo = DateAdd("m", -1 * Val(sNonChargerTrop), Now)

            ' Selects every document of class 12 for the patient; only rows whose date is after
            ' the cutoff are converted and merged.
            rdordo = SqlSelect(db_docu, "docu_data", "Classe = " & 12 & " AND num_patient = " & patient.NumPatient, "", "", "", "", 0, False)
            f.TOrdoEnV8.text = "Recherche Traitement du Patient ( " & rdordo.RecordCount & " Ordonnances ) . . . ."
            f.TOrdoEnV8.Visible = True
            f.Refresh()
            ' Any exception ends the loop silently, and the rows loaded up to that point are kept
            ' in the treatment.
            Try
                For i = 0 To rdordo.RecordCount - 1
                    f.TMessage.text = "Teltarex analyse les ordonnances du patient . . . ." & i + 1 & " / " & rdordo.RecordCount
                    If rdordo.Fields("date").Value > DateAvantDeChargerOrdo Then
                        Dim AncienneOrdo As Boolean
                        ' True when fewer than 365 days separate the record's date from sDateJour,
                        ' e.g. 100 days gives True and 400 days gives False; a record with
                        ' num_consult 0 is also flagged.
                        AncienneOrdo = Date.FromOADate(CDate(sDateJour).ToOADate() - CDate(rdordo.Fields("date").Value).ToOADate()) < Date.FromOADate(365)
                        AncienneOrdo = AncienneOrdo Or rdordo.Fields("num_consult").Value = 0
                        ' A decompressed result starting with "¤" makes the form show the version
                        ' 8 conversion message before MajOrdoVersion8 runs.
                        If Left(DeCompresseChaine(rdordo.Fields("resultat").Value), 1) = "¤" Then
                            f.TOrdoEnV8.text = "Passage des Ordonnances en Version 8 . . . ."
                            f.TOrdoEnV8.Visible = True
                            f.Refresh()
                        End If
                        MajOrdoVersion8(rdordo, AncienneOrdo)
                        ' Each qualifying prescription is read back from the database and folded
                        ' into the shared treatment through CompacteAvecOrdonnanceTraitement.
                        OrdoTmp = TransfertOrdonnanceBaseMemoire(rdordo.Fields("num").Value, patient)
                        CompacteAvecOrdonnanceTraitement(OrdoTmp)
                    End If
                    rdordo.MoveNext()
                Next
            Catch ex As Exception
            End Try
            rdordo.Close()
        End If
        f.TOrdoEnV8.Visible = False
        f.Refresh()

        System.Windows.Forms.Cursor.Current = CursorTmp
    End Sub

    ''' <summary>
    ''' Looks the unit up by number in the drug library and adds it to the medicament. The unit is
    ''' returned whether or not it was valid, and an invalid unit changes nothing.
    ''' </summary>
    Function AjouteUniteQuantiteParNum(ByVal NumUnite As Object, ByRef Medicament As TypeMedicament, Optional ByVal FlgEnTete As Boolean = False) As TypeUnite
        Dim UniteTmp As TypeUnite

        UniteTmp = vidal.interface_vidal.LectureUniteParNum(NumUnite)

        AjouteUniteQuantiteParUnite(UniteTmp, Medicament, FlgEnTete)

        AjouteUniteQuantiteParNum = UniteTmp
    End Function


    ''' <summary>
    ''' Same as AjouteUniteQuantiteParNum, but the unit is looked up by its label.
    ''' </summary>
    Function AjouteUniteQuantiteParLibelle(ByVal LibelleUnite As String, ByRef Medicament As TypeMedicament, Optional ByVal FlgEnTete As Boolean = False) As TypeUnite
        Dim UniteTmp As TypeUnite

        UniteTmp = vidal.interface_vidal.LectureUniteParLibelle(LibelleUnite)

        AjouteUniteQuantiteParUnite(UniteTmp, Medicament, FlgEnTete)

        AjouteUniteQuantiteParLibelle = UniteTmp
    End Function

    ''' <summary>
    ''' Returns True only when the stored copy of the prescription has the same medicament numbers
    ''' in the same order. Example: memory [5,7] against stored [5,7] gives True, and against [7,5]
    ''' it stops at index 0 and gives False. Both lists empty also gives True. A number of 1 or less
    ''' gives False, and on an error a message is shown and the function returns False.
    ''' </summary>
    Function ControleMedicamentsOrdo(ByRef Ordonnance As TypeOrdonnance) As Boolean
        ' d'apres le num ordo, controle si la liste des médicaments a changé
        On Error GoTo DiagErr1
        Dim flg As Boolean
        Dim CodeRetour As Boolean
        Dim OrdoMed As TypeOrdonnance
        Dim i As Short

        CodeRetour = False

        If Ordonnance.NumOrdo > 1 Then
            OrdoMed = TransfertOrdonnanceBaseMemoire(Ordonnance.NumOrdo, bascommun.patient)
            If Ordonnance.NbMedicament = OrdoMed.NbMedicament Then
                flg = True
                For i = 0 To Ordonnance.NbMedicament - 1
                    flg = flg And Ordonnance.Medicament(i).NumMed = OrdoMed.Medicament(i).NumMed
                    If Not flg Then Exit For
                Next

                ' i reaches NbMedicament only when no mismatch triggered Exit For.
                If i >= Ordonnance.NbMedicament Then CodeRetour = True
            End If
        End If

        ControleMedicamentsOrdo = CodeRetour
        Exit Function
        '-----------------------------------------------------------------------
DiagErr1:
        MsgBox(Err().Number & " : " & Err().Description, MsgBoxStyle.Exclamation, "ControleMedicamentsOrdo")
    End Function

    ''' <summary>
    ''' Invalid units are ignored. A unit number not yet in the list is appended, or inserted at
    ''' index 0 when FlgEnTete is set, e.g. [A,B] plus C at the head gives [C,A,B] with a count of
    ''' 3.
    ''' </summary>
    Sub AjouteUniteQuantiteParUnite(ByVal UniteAjoute As TypeUnite, ByRef Medicament As TypeMedicament, Optional ByVal FlgEnTete As Boolean = False)
        Dim i As Short

        If UniteAjoute.FlgValide Then
            For i = 0 To Medicament.NbUniteQuantite - 1
                If Medicament.UniteQuantite(i).NumUnite = UniteAjoute.NumUnite Then Exit For
            Next
            If i >= Medicament.NbUniteQuantite Then
                ' Grows the array by one slot, because the upper bound equals the old count.
                ReDim Preserve Medicament.UniteQuantite(Medicament.NbUniteQuantite)
                If FlgEnTete Then
                    ' Shifts from the end downward so that no entry is overwritten before it has
                    ' been copied.
                    For i = Medicament.NbUniteQuantite - 1 To 0 Step -1
                        Medicament.UniteQuantite(i + 1) = Medicament.UniteQuantite(i)
                    Next
                    Medicament.UniteQuantite(0) = UniteAjoute
                Else
                    Medicament.UniteQuantite(Medicament.NbUniteQuantite) = UniteAjoute
                End If
                Medicament.NbUniteQuantite = Medicament.NbUniteQuantite + 1
            End If
            ' est ce renseigné par le librairie vidal
            If UniteAjoute.NumUnite < 30000 Then
                ' This step runs even when the unit was already in the list.
                AjouteK(UniteAjoute, 0, razUnite(), Medicament)
            End If
        End If
    End Sub

    ''' <summary>
    ''' SelStartTexte is a zero-based caret offset, and the return value is the line holding it,
    ''' without its line break. Example: for "ab", CrLf, "cd" with offset 5, the function returns
    ''' "cd" and sets selStartLigne to 1. When the result is empty, the caller's SelStartTexte is
    ''' set to 0. Positions are Short, so the text must stay under 32768 characters.
    ''' </summary>
    Function ExtraitLigne(ByVal Texte As String, ByRef SelStartTexte As Integer, Optional ByRef selStartLigne As Integer = 0) As String
        ' Extrait une ligne du texte a partir de la position demandé
        Dim ValRetour As String
        Dim i, j, k As Short
        Dim TexteTmp As String

        ValRetour = ""

        ' The added CrLf gives the last line an end marker, so k is never 0.
        TexteTmp = Texte & vbCrLf
        j = 1
        ' At each pass, i holds the 1-based start of a line; the loop stops at the first line
        ' break beyond the offset.
        Do
            i = j
            j = InStr(i, TexteTmp, vbCrLf, CompareMethod.Text)
            If j = 0 Then Exit Do
            If j > SelStartTexte Then Exit Do
            j = j + 2
        Loop
        k = InStr(i, TexteTmp, vbCrLf, CompareMethod.Text)
        ' verifie si la position du selStart est compris entre le début et la fin de la ligne trouvé
        If i - 1 <= SelStartTexte And k + 1 > SelStartTexte Then
            ValRetour = Mid(TexteTmp, i, k - i)
        End If
        If ValRetour <> "" Then
            ' Converts the offset to one relative to the line; it is 0 at the line's first
            ' character.
            selStartLigne = SelStartTexte - i + 1
        Else
            SelStartTexte = 0
        End If
        ExtraitLigne = ValRetour
    End Function

    ''' <summary>
    ''' Finds the line holding SelStartTexte through ExtraitLigne, then applies the same scan inside
    ''' that line with single spaces as separators. Example: for the line "ab cd" with a line offset
    ''' of 4, it returns "cd" with selStartMot 1. An empty line or a caret on a separator returns
    ''' "".
    ''' </summary>
    Function ExtraitMot(ByRef Texte As String, ByRef SelStartTexte As Integer, Optional ByRef selStartMot As Integer = 0) As String
        ' Extrait un mot du texte a partir de la position demandé
        Dim ValRetour As String
        Dim i, j, k As Short
        Dim selStartLigne As Integer
        Dim TexteTmp As String

        ValRetour = ""

        TexteTmp = ExtraitLigne(Texte, SelStartTexte, selStartLigne) & " "
        j = 1
        Do
            i = j
            j = InStr(i, TexteTmp, " ", CompareMethod.Text)
            If j = 0 Then Exit Do
            If j > selStartLigne Then Exit Do
            j = j + 1
        Loop
        k = InStr(i, TexteTmp, " ", CompareMethod.Text)
        ' verifie si la position du selStart est compris entre le début et la fin de la ligne trouvé
        If i - 1 <= selStartLigne And k + 1 > selStartLigne Then
            ValRetour = Mid(TexteTmp, i, k - i)
        End If
        If ValRetour <> "" Then
            selStartMot = selStartLigne - i + 1
        Else
            selStartLigne = 0
        End If
        ExtraitMot = ValRetour
    End Function

    ''' <summary>
    ''' Removes in place each entry whose NumClasse and CodeClasse match an earlier entry, keeping
    ''' the first occurrence, then trims the array to the new count. Example: [A,B,A] becomes [A,B].
    ''' Because i runs downward, the shift only moves entries that have already been checked.
    ''' </summary>
    Sub SupprimeClasseIdentique(ByRef NbClasse As Integer, ByRef classe() As TypeClasse)
        Dim i, j As Short

        If NbClasse > 1 Then
            For i = NbClasse - 1 To 1 Step -1
                For j = i - 1 To 0 Step -1
                    If (classe(i).NumClasse = classe(j).NumClasse And classe(i).CodeClasse = classe(j).CodeClasse) Then Exit For
                Next
                ' j ends at -1 when the inner loop finds no earlier match.
                If j >= 0 Then
                    For j = i To NbClasse - 2
                        classe(j) = classe(j + 1)
                    Next
                    NbClasse = NbClasse - 1
                End If
            Next
            ' Only a count above 1 reaches this point, so the new bound is never below 0.
            ReDim Preserve classe(NbClasse - 1)
        End If
    End Sub

    ''' <summary>
    ''' Compacts the medicament array in order, dropping entries whose NumOrdoTraitement equals
    ''' NumOrdo. J is the write index, and the loop bound is fixed at entry, so decrementing
    ''' NbMedicament does not shorten the scan. Slots past the new count keep their old contents,
    ''' because the array is not resized.
    ''' </summary>
    Sub SupprimeMedicaments(ByRef NumOrdo As Integer, ByRef Ordonnances As TypeOrdonnance)
        Dim i, J As Short

        J = 0
        For i = 0 To Ordonnances.NbMedicament - 1
            If Ordonnances.Medicament(i).NumOrdoTraitement = NumOrdo Then
                Ordonnances.NbMedicament = Ordonnances.NbMedicament - 1
            Else
                If i <> J Then Ordonnances.Medicament(J) = Ordonnances.Medicament(i)
                J = J + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses the same in-place compaction as SupprimeMedicaments, but drops the entries whose
    ''' FlgordoEnCours is set.
    ''' </summary>
    Sub SupprimeMedicamentsEnCours(ByRef Ordonnances As TypeOrdonnance)
        ' Supprime les identique a l'ordo courante
        ' basé sur la liste des médicaments ( num med )
        Dim i, J As Short

        J = 0
        For i = 0 To Ordonnances.NbMedicament - 1
            If Ordonnances.Medicament(i).FlgordoEnCours Then
                Ordonnances.NbMedicament = Ordonnances.NbMedicament - 1
            Else
                If i <> J Then Ordonnances.Medicament(J) = Ordonnances.Medicament(i)
                J = J + 1
            End If
        Next
        ' In development builds, execution stops if the write index and the decremented count
        ' disagree.
        If FlgDev And J <> Ordonnances.NbMedicament Then Stop
    End Sub


    ''' <summary>
    ''' Cuts the text at the first "/", then at the first " par ", ignoring case. Example: "2 cp par
    ''' jour/sem" becomes "2 cp par jour" and then "2 cp". The argument itself is left unchanged.
    ''' </summary>
    Function SupprimeSlashUnitePoso(ByRef s As String) As String
        Dim retour As String
        Dim i As Short

        retour = s
        Do
            i = InStr(retour, "/", CompareMethod.Text)
            If i = 0 Then Exit Do
            retour = Mid(retour, 1, i - 1)
        Loop
        Do
            i = InStr(retour, " par ", CompareMethod.Text)
            If i = 0 Then Exit Do
            retour = Mid(retour, 1, i - 1)
        Loop

        SupprimeSlashUnitePoso = retour

    End Function


    ''' <summary>
    ''' Reads the patient's allergy field and, for format 1, fills the UV, medicament, substance and
    ''' class lists in that fixed order, each stored as a count followed by numbers. Unknown entries
    ''' are dropped with a message, and the patient's allergy classes are then recalculated. When
    ''' FlgControleDecomp is set, the field is re-encoded and compared with the original.
    ''' </summary>
    Sub TransfertAllergieBaseMemoire(ByRef patient As TypePatient)
        Dim Allergie, temp, tempD As String
        Dim ValRetour As Short
        Dim i As Short
        Dim j As Integer
        Dim k As Integer

        Allergie = SelChampAvecNum(db_pat, "patient_data", "Allergie", patient.NumPatient, False, False)

        ' In development builds no handler is set, so errors propagate to the caller.
        If Not FlgDev Then On Error GoTo DiagErr1
        patient.NbUvAllergieEcran = 0
        patient.NbMedicamentAllergieEcran = 0
        patient.NbSubstanceAllergieEcran = 0
        patient.NbClasseAllergieEcran = 0

        tempD = Allergie
        ' An empty field is replaced by a default, so it is parsed as format 1.
        If tempD = "" Then tempD = "¤1¤"
        ValRetour = ExtrNum(tempD, 0)
        Select Case ValRetour
            Case 1
                temp = Extr(tempD, 0)
                patient.NbUvAllergieEcran = ExtrNum(temp, 0)
                If patient.NbUvAllergieEcran > 0 Then ReDim patient.UvAllergieEcran(patient.NbUvAllergieEcran - 1)
                For i = 0 To patient.NbUvAllergieEcran - 1
                    ' Writing to slot i-k makes the next valid entry fill the slot freed by a
                    ' dropped one. Every number is still read from temp, so the sections stay
                    ' aligned. Example: [10,99,20] with 99 unknown gives [10,20] and a count of 2.
                    With patient.UvAllergieEcran(i - k)
                        .NumClasse = ExtrNum(temp, 0)
                        .CodeClasse = vidal.interface_vidal.getCodeClasseUVAllergie(.NumClasse, True)
                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à une UV non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                            For j = i + 1 To patient.NbUvAllergieEcran - 1
                                patient.UvAllergieEcran(j - 1) = patient.UvAllergieEcran(j)
                            Next
                            patient.NbUvAllergieEcran -= 1
                            k += 1
                        Else
                            .LibelleClasse = vidal.interface_vidal.getLibelleClasseUVAllergie(.NumClasse)
                            If FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .NumClasse & " )"
                        End If
                    End With
                Next

                temp = Extr(tempD, 0)
                patient.NbMedicamentAllergieEcran = ExtrNum(temp, 0)
                If patient.NbMedicamentAllergieEcran > 0 Then ReDim patient.MedicamentAllergieEcran(patient.NbMedicamentAllergieEcran - 1)
                k = 0
                For i = 0 To patient.NbMedicamentAllergieEcran - 1
                    With patient.MedicamentAllergieEcran(i - k)
                        .NumClasse = ExtrNum(temp, 0)
                        .CodeClasse = vidal.interface_vidal.getCodeClasseMedicament(.NumClasse, True)
                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à un médicament non existant a été détectée, cette allergie va être supprimée : " & .NumClasse)
                            For j = i + 1 To patient.NbMedicamentAllergieEcran - 1
                                patient.MedicamentAllergieEcran(j - 1) = patient.MedicamentAllergieEcran(j)
                            Next
                            patient.NbMedicamentAllergieEcran -= 1
                            k += 1
                        Else
                            .LibelleClasse = vidal.interface_vidal.getLibelleClasseMedicament(.CodeClasse)
                            If FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .NumClasse & " )"
                        End If
                    End With
                Next

                temp = Extr(tempD, 0)
                patient.NbSubstanceAllergieEcran = ExtrNum(temp, 0)
                If patient.NbSubstanceAllergieEcran > 0 Then ReDim patient.SubstanceAllergieEcran(patient.NbSubstanceAllergieEcran - 1)
                k = 0
                For i = 0 To patient.NbSubstanceAllergieEcran - 1
                    With patient.SubstanceAllergieEcran(i - k)
                        .NumClasse = ExtrNum(temp, 0)
                        .CodeClasse = vidal.interface_vidal.getCodeClasseSubstance(.NumClasse, True)
                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à une substance non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                            For j = i + 1 To patient.NbSubstanceAllergieEcran - 1
                                patient.SubstanceAllergieEcran(j - 1) = patient.SubstanceAllergieEcran(j)
                            Next
                            patient.NbSubstanceAllergieEcran -= 1
                            k += 1
                        Else
                            .LibelleClasse = vidal.interface_vidal.getLibelleAllergieSubstance(.NumClasse)
                            ' In development builds, the code rather than the number is appended
                            ' for substances.
                            If FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .CodeClasse & " )"
                        End If
                    End With
                Next

                temp = Extr(tempD, 0)
                patient.NbClasseAllergieEcran = ExtrNum(temp, 0)
                If patient.NbClasseAllergieEcran > 0 Then ReDim patient.ClasseAllergieEcran(patient.NbClasseAllergieEcran - 1)
                k = 0
                For i = 0 To patient.NbClasseAllergieEcran - 1
                    With patient.ClasseAllergieEcran(i - k)
                        .NumClasse = ExtrNum(temp, 0)
                        .LibelleClasse = vidal.interface_vidal.getLibelleClasse(.NumClasse, True)
                        ' Classes are checked through their label, because no code is looked up
                        ' for them.
                        If .LibelleClasse = "" Then
                            MessageBox.Show("Une allergie à une classe non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                            For j = i + 1 To patient.NbClasseAllergieEcran - 1
                                patient.ClasseAllergieEcran(j - 1) = patient.ClasseAllergieEcran(j)
                            Next
                            patient.NbClasseAllergieEcran -= 1
                            k += 1
                        End If
                    End With
                Next
            Case Else
                temp = "Erreur Case dans DeCompAllergiePatient: " & ValRetour
                StopDev(temp)
        End Select

        ' This step is skipped when an error jumps straight to DiagErr1.
        vidal.interface_vidal.CalculClasseAllergiePatient(patient)
' Normal flow also falls through to this label, so the message below shows only when an error
' number is set.
DiagErr1:
        If Not FlgDev AndAlso Err().Number <> 0 Then MsgBox(Err().Number & " : " & Err().Description, MsgBoxStyle.Exclamation, "TransfertAllergieBaseMemoire")
        ' Re-encodes the lists using the field's first character and reports any difference from
        ' the stored text.
        If FlgControleDecomp And Allergie <> "" Then
            temp = CompAllergiePatient(patient, Left(Allergie, 1))
            StopDevDifferenceString(Allergie, temp)
        End If
    End Sub

End Module
