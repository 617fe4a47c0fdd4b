' Computes patient-specific dosing values and merges prescriptions into a running treatment list.
' CalculPosoSemp turns a posology into an absolute quantity, using body weight or body surface
' (which CalculSurfaceCorporelle computes) and the medicament's unit conversion matrix, then
' builds display labels. MajPoso and MajFrequenceDansPrise recompute the derived totals, validity
' flags and labels of a posology and its intakes. CompacteAvecOrdonnanceTraitement copies a
' prescription into the shared OrdonnanceTraitement, expanding renewals into dated posology
' entries and re-sorting the list, while CompacteOrdonnances merges two prescriptions with ALD
' entries kept first. Two routines rebuild an indexed numeric Num column in the DAO tables t27 and
' t4b from their f0 text.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.BaseUtil
Imports vb = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Talmera.BasEnum

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Fills the computed fields of PosoSemp in place, reading only the patient's weight or body
    ''' surface and the medicament's prescription unit and conversion matrix k; the function result
    ''' itself is not assigned here.
    ''' </summary>
    Function CalculPosoSemp(ByRef PosoSemp As TypePosoSemp, ByRef Medicament As TypeMedicament, ByRef patient As TypePatient) As Boolean

        '   CALCUL DE LA POSOLOGIE EN MG OU ML POUR 1 PATIENT
        PosoSemp.FlgControlable = True
        PosoSemp.LibelleNonControlable = ""
        ' Every output is cleared before any test, so a posology that fails the checks below keeps
        ' no quantity from a previous call.
        PosoSemp.QuantitePatient = 0
        PosoSemp.QuantitePatientAbsolu = 0
        PosoSemp.QuantitePatientEnJours = 0
        PosoSemp.QuantitePatientParHeure = 0
        PosoSemp.LibelleQuantitePatient = ""
        PosoSemp.LibelleQuantitePatientPluriel = ""

        PosoSemp.LibellePosoSemp = ""
        PosoSemp.LibellePosoSempPourMed = ""

        ' Quantities are computed only when both the posology and its quantity unit are flagged
        ' valid; otherwise only the labels at the end are rebuilt.
        If PosoSemp.FlgValide Then
            If PosoSemp.UniteQuantite.FlgValide Then
                PosoSemp.FlgControlable = True
                Dim j As Short
                Dim k As Short
                Dim d As Short
                Dim unitequant As TypeUnite
                Dim UniteCalcul As TypeUnite
                '       CONVERT POSO IE mg/kg ou mg/m2 en mg
                UniteCalcul = PosoSemp.UniteQuantitePatient
                ' The text after the unit decides how the prescribed amount scales to this
                ' patient: unchanged, per kilogram of weight or per square metre of body surface;
                ' any other suffix makes the posology not controllable.
                Select Case PosoSemp.FinLibelleUniteQuantite
                    Case ""
                        PosoSemp.QuantitePatient = PosoSemp.QuantitePosoSemp
                    Case "kg", "kilogramme"
                        ' Example: 10 per kg for a 20 kg patient gives 200; a zero weight gives 0
                        ' and marks the posology not controllable with a message.
                        PosoSemp.QuantitePatient = PosoSemp.QuantitePosoSemp * patient.Poids
                        PosoSemp.FlgControlable = patient.Poids > 0
                        If patient.Poids = 0 Then
                            PosoSemp.LibelleNonControlable = "Poids NON SAISI"
                        End If
                    Case "m2", "mètre-carré"
                        ' The product is truncated, not rounded, to two decimals: 1.5 per m2 at
                        ' 0.83 m2 gives 1.245, times 100 is 124.5, Int gives 124, so 1.24.
                        PosoSemp.QuantitePatient = vb.Int(PosoSemp.QuantitePosoSemp * patient.SurfaceCorporelle * 100) / 100
                        PosoSemp.FlgControlable = patient.SurfaceCorporelle > 0
                        If patient.SurfaceCorporelle <= 0 Then
                            PosoSemp.LibelleNonControlable = "Poids ou Taille NON SAISI"
                        End If
                    Case Else
                        PosoSemp.FlgControlable = False
                        PosoSemp.LibelleNonControlable = "Unite Inconnue"
                        StopDev("")
                End Select

                unitequant = PosoSemp.UniteQuantitePatient
                ' The target unit is the patient unit unless the medicament defines its own
                ' prescription unit (NumUnite above zero).
                If Medicament.Posologie.UniteQuantitePrescription.NumUnite > 0 Then unitequant = Medicament.Posologie.UniteQuantitePrescription

                k = 0
                d = 0
                '       WARNING: PB SI 2  UNITES IDENTIQUES AVEC 2 NUM DIFFERENTS
                For j = 1 To Medicament.Nbk
                    ' Row 0 of k holds unit numbers in columns 1 to Nbk; k becomes the column of
                    ' the target unit and d the column of the source unit, the last match winning
                    ' when a number repeats.
                    If Medicament.k(0, j) = unitequant.NumUnite Then k = j
                    If Medicament.k(0, j) = UniteCalcul.NumUnite Then d = j
                Next

                If k > 0 And d > 0 Then
                    ' The factor sits at row d, column k: if the source unit is in column 2 and
                    ' the target in column 1, the quantity is multiplied by k(2, 1) and is then
                    ' expressed in the target unit.
                    PosoSemp.QuantitePatient = PosoSemp.QuantitePatient * Medicament.k(d, k)
                    UniteCalcul = unitequant
                Else
                    ' Without both columns the quantity stays in the source unit and is flagged
                    ' not controllable; the message is only set when the source unit is the one
                    ' missing.
                    PosoSemp.FlgControlable = False
                    If d = 0 Then PosoSemp.LibelleNonControlable = "'" & UniteCalcul.libelle & "' Unite non compatible HAS"
                End If
                ' UniteCalcul is the target unit only after a successful conversion, so the labels
                ' always name the unit the quantity is actually in.
                PosoSemp.LibelleQuantitePatient = UniteCalcul.libelle
                PosoSemp.LibelleQuantitePatientPluriel = UniteCalcul.libellePluriel

                If unitequant.Symbole <> "" Then
                    PosoSemp.LibelleQuantitePatient = PosoSemp.LibelleQuantitePatient & " (" & UniteCalcul.Symbole & ")"
                    PosoSemp.LibelleQuantitePatientPluriel = PosoSemp.LibelleQuantitePatientPluriel & " (" & UniteCalcul.Symbole & ")"
                End If

                ' A frequency of one day or more spreads the quantity per day, e.g. 700 every 7
                ' days gives 100; a fraction of a day also fills the per-hour field; zero means a
                ' single dose, kept only as an absolute quantity.
                If PosoSemp.FrequenceSempEnJours >= 1 Then
                    '               CONVERSION EN FREQUENCE EN JOURS
                    PosoSemp.QuantitePatientEnJours = PosoSemp.QuantitePatient / PosoSemp.FrequenceSempEnJours
                Else
                    '               CONVERSION EN FREQUENCE EN HEURES
                    If PosoSemp.FrequenceSempEnJours <> 0 Then
                        PosoSemp.QuantitePatientParHeure = PosoSemp.QuantitePatient * PosoSemp.FrequenceSempEnJours
                        PosoSemp.QuantitePatientEnJours = PosoSemp.QuantitePatient / PosoSemp.FrequenceSempEnJours
                    Else
                        'POSO SEMP UNIQUE : ON AFFICHE LA QUANTITE UNIQUE PRESCRITE
                        PosoSemp.QuantitePatientAbsolu = PosoSemp.QuantitePatient
                    End If
                End If
            Else
                '           PAS DE POSO EN QUANTITe
            End If
        Else
            PosoSemp.FlgControlable = False
            '       POSO SEMP NON CONTROLABLE : PAS UN CHIFFRE OU CODAGE INCOMPLET (TRAITEMENT)
        End If

        '   CONSTRUCTION DU LIBELLE POSOLOGIE/SEMAINE POUR AFFICHAGE
        PosoSemp.LibellePosoSemp = LibellePosoSempPatient(PosoSemp)
        ' Both display labels are rebuilt on every call, including the invalid and non-quantified
        ' cases, from whatever fields were set above.
        PosoSemp.LibellePosoSempPourMed = LibellePosoSempMed(PosoSemp)
    End Function

    ''' <summary>
    ''' Returns a body surface from weight in kg and height in cm; a zero weight or height gives 0,
    ''' which CalculPosoSemp treats as not controllable.
    ''' </summary>
    Function CalculSurfaceCorporelle(ByRef PoidsEnKg, ByRef TailleEnCm) As Double
        Dim poids As Double
        Dim taille As Double
        If PoidsEnKg = 0 Or TailleEnCm = 0 Then
            CalculSurfaceCorporelle = 0
        Else
            If PoidsEnKg < 15 Then
                '           <15Kg
                poids = PoidsEnKg
                ' Under 15 kg only the weight is used: 10 kg gives (40 + 7) / (10 + 90) = 0.47.
                CalculSurfaceCorporelle = (4 * poids + 7) / (poids + 90)
            Else
                '           >=15kG
                poids = CDbl(PoidsEnKg) * 1000
                ' From 15 kg the weight is converted to grams and the height stays in centimetres,
                ' as the constants below expect.
                taille = CDbl(TailleEnCm)
                ' Example: 70 kg (70000 g) and 170 cm give an exponent of about 0.637, a weight
                ' term near 1226 and a height term near 4.67, so about 1.83.
                CalculSurfaceCorporelle = 0.0003207 * (Math.Pow(poids, 0.7285 - (0.0188 * Log10(poids)))) * (Math.Pow(taille, 0.3))
            End If
        End If
    End Function


    ''' <summary>
    ''' Appends every medicament of OrdonnanceOrigine to the module-level OrdonnanceTraitement,
    ''' after removing earlier copies of the same prescription, then marks overlapping chronic
    ''' entries and re-sorts the whole list.
    ''' </summary>
    Sub CompacteAvecOrdonnanceTraitement(ByRef OrdonnanceOrigine As TypeOrdonnance)
        Dim i As Short
        Dim d As Short
        Dim j As Short, NbjTotal As Integer
        Dim trans As Boolean
        Dim transfert As TypeMedicament
        Dim nb As Short
        transfert.Initialize()
        '   SI NUM ORDO > 1
        If OrdonnanceOrigine.NumOrdo > 1 Then
            ' Removing the prescription's earlier entries first keeps a second call for the same
            ' NumOrdo from duplicating its medicaments.
            SupprimeMedicaments(OrdonnanceOrigine.NumOrdo, OrdonnanceTraitement)
        End If

        If OrdonnanceOrigine.FlgEnCours Then
            SupprimeMedicamentsEnCours(OrdonnanceTraitement)
        End If

        With OrdonnanceTraitement
            For i = 0 To OrdonnanceOrigine.NbMedicament - 1
                ' The array grows one slot per medicament so that index NbMedicament is always the
                ' next free entry.
                ReDim Preserve .Medicament(.NbMedicament)
                .Medicament(.NbMedicament) = OrdonnanceOrigine.Medicament(i)
                With .Medicament(.NbMedicament)
                    .FlgValide = True
                    .FlgordoEnCours = OrdonnanceOrigine.FlgEnCours
                    .FlgOrdoChronique = OrdonnanceOrigine.FlgChronique
                    .FlgOrdoAutreMedecin = OrdonnanceOrigine.FlgAutreMedecin
                    .NumOrdoTraitement = OrdonnanceOrigine.NumOrdo
                    .NumMedicamentTraitement = i
                    ' A substitution code of 2 shows the DCI name, any other value the public
                    ' name.
                    If .IdSubstitution = 2 Then
                        .LibelleTraitement = .LibelleDci
                    Else
                        .LibelleTraitement = .LibellePublicMed
                    End If

                    ' A medicament with TypeBase 0 whose CIPACL13 is not exactly 13 characters
                    ' gets the "(NC) " prefix.
                    If .TypeBase = 0 And Len(.CIPACL13) <> 13 Then
                        .LibelleTraitement = "(NC) " & .LibelleTraitement
                    End If

                    ' The label suffix and the preference index used for the alert flag depend on
                    ' the first matching case, in order: current prescription, chronic, another
                    ' doctor, then a plain prescription.
                    If .FlgordoEnCours Then
                        .LibelleTraitement = .LibelleTraitement & " ( Ordo. En Cours )"
                        .FlgAlerte = bpref(70)
                    Else
                        If .FlgOrdoChronique Then
                            .LibelleTraitement = .LibelleTraitement & " ( Ordo. Chronique )"
                            .FlgAlerte = bpref(71)
                        Else
                            If .FlgOrdoAutreMedecin = True Then
                                .LibelleTraitement = .LibelleTraitement & " ( Ordo. Autre Médecin: " & OrdonnanceOrigine.DatePrescription & " )"
                                .FlgAlerte = bpref(72)
                            Else
                                .LibelleTraitement = .LibelleTraitement & " ( Ordo.: " & OrdonnanceOrigine.DatePrescription & " )"
                                .FlgAlerte = bpref(72)
                            End If
                        End If
                    End If


                    ' A medicament flagged chronic on a prescription that is not chronic is
                    ' labelled as a chronic renewal.
                    If .FlgcChronique And Not .FlgOrdoChronique Then
                        .LibelleTraitement = .LibelleTraitement & " ( Renouvellement Chronique )"
                    End If
                    With .Posologie
                        .DateDebut = OrdonnanceOrigine.DatePrescription
                        ' The end date is set to the open-ended value and is then replaced by the
                        ' end of the last posology entry built below.
                        .DateFin = CDate("31/12/2099")
                        Dim PosoInitiale As Integer

                        PosoInitiale = 0
                        .FlgValide = False
                        .NbPoso = 0
                        ' Each posology is copied once per combination of prescription renewal and
                        ' medicament renewal: 2 prescription renewals and none for the medicament
                        ' give 3 copies of each posology.
                        For j = 0 To OrdonnanceOrigine.NbRenouvellement
                            For d = 0 To OrdonnanceOrigine.Medicament(i).Posologie.NbRenouvellement
                                NbjTotal = 0

                                For nb = 0 To OrdonnanceOrigine.Medicament(i).Posologie.NbPoso - 1
                                    '                            'CREATION POSO MEDICAMENT TRAITEMENT
                                    ReDim Preserve .poso(.NbPoso)
                                    ' The copy keeps the original fields, so modified date strings
                                    ' are re-read for every renewal before the offset is applied.
                                    .poso(.NbPoso) = OrdonnanceOrigine.Medicament(i).Posologie.poso(nb)
                                    With .poso(.NbPoso)
                                        ' A chronic prescription gets a fixed wide date range and
                                        ' is always valid, with no renewal offset.
                                        If OrdonnanceOrigine.FlgChronique Then
                                            .DateDebut = CDate("1/1/2000")
                                            .DateFin = CDate("31/12/2099")
                                            .FlgValide = True
                                        Else
                                            If .DateDebutModifie <> "" Then
                                                .DateDebut = CDate(.DateDebutModifie)
                                            End If

                                            If .DateFinModifie <> "" Then
                                                .DateFin = CDate(.DateFinModifie)
                                            End If
                                            ' An open-ended end date is replaced by an estimate of
                                            ' how long the boxes last, counted from the start
                                            ' date.
                                            If .DateFin = CDate("31/12/2099") Then
                                                '                                           CALCUL POUR CHRONIQUE
                                                Dim NbBoite As Integer
                                                NbBoite = OrdonnanceOrigine.Medicament(i).NbBoiteCalcule
                                                If NbBoite < 1 Then NbBoite = 1
                                                If .QuantiteTotalePrises > 0 Then
                                                    ' Example: 2 boxes of 30 units at 2 units per day
                                                    ' give Int(2 * 30 / 2) = 30 days after the start;
                                                    ' with no daily quantity, 30 days is used.
                                                    .DateFin = Date.FromOADate(.DateDebut.ToOADate() + vb.Int(NbBoite * OrdonnanceOrigine.Medicament(i).NbUnitePrise / .QuantiteTotalePrises))
                                                Else
                                                    .DateFin = Date.FromOADate(.DateDebut.ToOADate() + 30)
                                                End If
                                            End If

                                            ' PosoInitiale shifts each renewal after the previous
                                            ' ones: with one 30-day posology the copies start at
                                            ' offsets 0, 30 and 60 days.
                                            .DateDebut = Date.FromOADate(.DateDebut.ToOADate() + PosoInitiale)
                                            .DateFin = Date.FromOADate(.DateFin.ToOADate() + PosoInitiale)
                                            ' An entry is valid only when today's date falls
                                            ' within its shifted range.
                                            .FlgValide = (.DateDebut <= CDate(sDateJour) And .DateFin >= CDate(sDateJour))
                                        End If
                                    End With
                                    .DateFin = .poso(.NbPoso).DateFin
                                    ' The medicament's posology ends where its latest entry ends
                                    ' and is valid as soon as any entry is.
                                    .FlgValide = .FlgValide Or .poso(.NbPoso).FlgValide
                                    .NbPoso = .NbPoso + 1
                                    NbjTotal = NbjTotal + OrdonnanceOrigine.Medicament(i).Posologie.poso(nb).Duree.DureePosoEnJours
                                Next nb
                                ' The offset grows by the summed durations of one full set of
                                ' posologies, so the next renewal starts right after it.
                                PosoInitiale = PosoInitiale + NbjTotal
                            Next d
                        Next j
                    End With
                End With
                OrdonnanceTraitement.NbMedicament = OrdonnanceTraitement.NbMedicament + 1
            Next i

            '   CORRECTION COMPACTE POUR MEDICAMENT CHRONIQUE QUI CHEVAUCHE AUTRE MEDECIN
            For i = 0 To OrdonnanceTraitement.NbMedicament - 1
                ' A chronic medicament is invalidated when the same NumMed also appears in an
                ' entry that is neither chronic nor from another doctor, so that other
                ' prescription takes precedence.
                If .Medicament(i).FlgOrdoChronique Then
                    '               MEDICAMENT CHRONOQUE : ON PREND SEULEMENT LE RENEWELLEMENT LE PLUS RECENT
                    .Medicament(i).FlgValide = True
                    For j = 0 To .NbMedicament - 1
                        If .Medicament(i).NumMed = .Medicament(j).NumMed And Not .Medicament(j).FlgOrdoAutreMedecin And Not .Medicament(j).FlgOrdoChronique And i <> j Then
                            .Medicament(i).FlgValide = False
                        End If
                    Next j
                End If
            Next i

            ' COMPACTE LE TABLEAU MEDICAMENT
            If .NbMedicament > 0 Then
                ' Trims the array to exactly NbMedicament entries; an empty list is left as it is.
                ReDim Preserve .Medicament(.NbMedicament - 1)
            End If
            '   TRI PAR ORDRE DECROISSANT
            i = 1
            ' Adjacent-swap sort: an in-order pair moves i forward, a swapped pair moves i back
            ' one step, so an entry travels back until it meets an entry that may precede it.
            Do While i < .NbMedicament
                trans = False
                ' Entries of a current prescription must come first; between two of them the one
                ' with the smaller NumMedicamentTraitement stays in front.
                If .Medicament(i).FlgordoEnCours Then
                    trans = (.Medicament(i - 1).FlgordoEnCours And .Medicament(i - 1).NumMedicamentTraitement < .Medicament(i).NumMedicamentTraitement)
                Else
                    If .Medicament(i).FlgOrdoChronique Then
                        trans = False
                        If .Medicament(i - 1).FlgordoEnCours Then
                            trans = True
                        Else
                            If .Medicament(i - 1).FlgOrdoChronique Then
                                '                               TEST DES DATES
                                If .Medicament(i - 1).Posologie.DateDebut < .Medicament(i).Posologie.DateDebut Then
                                    trans = True
                                Else
                                    If .Medicament(i - 1).Posologie.DateDebut = .Medicament(i).Posologie.DateDebut Then
                                        '                                       ON TEST NUM ORDO
                                        If .Medicament(i - 1).NumOrdoTraitement < .Medicament(i).NumOrdoTraitement Then
                                            trans = True
                                        Else
                                            If .Medicament(i - 1).NumOrdoTraitement = .Medicament(i).NumOrdoTraitement Then
                                                '                                           ON TEST NUM MEDICAL
                                                If FlgDev And .Medicament(i - 1).NumMedicamentTraitement = .Medicament(i).NumMedicamentTraitement Then System.Diagnostics.Debugger.Break()
                                                trans = .Medicament(i - 1).NumMedicamentTraitement < .Medicament(i).NumMedicamentTraitement
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' An ordinary entry stays behind any current or chronic one; between
                        ' ordinary or between chronic entries, the earlier start date, then the
                        ' smaller NumOrdoTraitement, then the smaller NumMedicamentTraitement
                        ' stays in front.
                        If .Medicament(i - 1).FlgordoEnCours Or .Medicament(i - 1).FlgOrdoChronique Then
                            trans = True
                        Else
                            '                       TEST DES DATES
                            If .Medicament(i - 1).Posologie.DateDebut < .Medicament(i).Posologie.DateDebut Then
                                trans = True
                            Else
                                If .Medicament(i - 1).Posologie.DateDebut = .Medicament(i).Posologie.DateDebut Then
                                    '                               ON TEST NUM ORDO
                                    If .Medicament(i - 1).NumOrdoTraitement < .Medicament(i).NumOrdoTraitement Then
                                        trans = True
                                    Else
                                        If .Medicament(i - 1).NumOrdoTraitement = .Medicament(i).NumOrdoTraitement Then
                                            '                                   ON TEST NUM MEDICAL
                                            trans = (.Medicament(i - 1).NumMedicamentTraitement <= .Medicament(i).NumMedicamentTraitement)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                If trans Then
                    i = i + 1
                Else
                    transfert = .Medicament(i - 1)
                    .Medicament(i - 1) = .Medicament(i)
                    .Medicament(i) = transfert
                    i = i - 1
                End If
                ' After a swap at position 1, i would reach 0, which has no previous entry to
                ' compare, so it restarts at 1.
                If i = 0 Then i = 1
                If i >= .NbMedicament Then
                    Exit Do
                End If
                ' The loop lets the interface process pending events and keeps the wait cursor,
                ' which is reset to default only after the sort.
                Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Loop

        End With
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Merges OrdonnanceOrigine into OrdonnanceDestination: ALD entries of both come first,
    ''' followed by the other entries of the destination and then of the origin; prices are summed.
    ''' </summary>
    Sub CompacteOrdonnances(ByRef OrdonnanceOrigine As TypeOrdonnance, ByRef OrdonnanceDestination As TypeOrdonnance)

        Dim i As Short
        Dim OrdonnanceResultat As TypeOrdonnance
        ' The merge is built in a working copy and written back to OrdonnanceDestination only at
        ' the end.
        OrdonnanceResultat = OrdonnanceDestination
        With OrdonnanceResultat
            If .AncienNumOrdoChronique = 0 Then
                .AncienNumOrdoChronique = OrdonnanceOrigine.AncienNumOrdoChronique
            End If
            If .NbRenouvellement = 0 Then
                .NbRenouvellement = OrdonnanceOrigine.NbRenouvellement
            End If
            ' Resetting the count to NbAld keeps the destination's ALD entries at the front and
            ' lets the following appends overwrite the rest.
            .NbMedicament = .NbAld

            ' The origin's ALD entries are added only when its ALD count lies between 1 and its
            ' medicament count, and each one also raises the result's NbAld.
            If OrdonnanceOrigine.NbAld > 0 And OrdonnanceOrigine.NbAld <= OrdonnanceOrigine.NbMedicament Then
                For i = 0 To OrdonnanceOrigine.NbAld - 1
                    ReDim Preserve .Medicament(.NbMedicament)
                    .Medicament(.NbMedicament) = OrdonnanceOrigine.Medicament(i)
                    .NbMedicament = .NbMedicament + 1
                    .NbAld = .NbAld + 1
                Next i
            End If

            ' Bounds come from OrdonnanceDestination, not the working copy, so the destination's
            ' own ALD count and total decide which non-ALD entries are copied.
            For i = OrdonnanceDestination.NbAld To OrdonnanceDestination.NbMedicament - 1
                ReDim Preserve .Medicament(.NbMedicament)
                .Medicament(.NbMedicament) = OrdonnanceDestination.Medicament(i)
                .NbMedicament = .NbMedicament + 1
            Next i

            For i = OrdonnanceOrigine.NbAld To OrdonnanceOrigine.NbMedicament - 1
                ReDim Preserve .Medicament(.NbMedicament)
                .Medicament(.NbMedicament) = OrdonnanceOrigine.Medicament(i)
                .NbMedicament = .NbMedicament + 1
            Next i
            ' Both the total price and the reimbursed price are summed.
            .prix = .prix + OrdonnanceOrigine.prix
            .PrixRmbt = .PrixRmbt + OrdonnanceOrigine.PrixRmbt


            ' Only now is the merged result copied back into the caller's prescription.
            OrdonnanceDestination = OrdonnanceResultat
        End With
    End Sub

    ''' <summary>
    ''' Reads a count from the start of s, calls Extr seven times per counted item, then reads the
    ''' renewal count; values outside 0 to 6 give 0.
    ''' </summary>
    Function RenouvAncOrdo(ByRef s As String) As Short
        Dim i As Short
        Dim SChamp As String
        Dim Ns As String
        Dim nb As Short
        Dim k As Short
        ' Working on the copy Ns leaves the caller's s untouched, whatever the extraction helpers
        ' do to the string they receive.
        Ns = s
        i = 0
        nb = ExtrNum(Ns, i)
        ' Each extraction restarts at position 0 of Ns, so skipping past fields depends on what
        ' Extr does to Ns.
        For k = 1 To nb * 7
            i = 0
            SChamp = Extr(Ns, i)
        Next k
        i = 0
        RenouvAncOrdo = ExtrNum(Ns, i)
        If RenouvAncOrdo > 6 Or RenouvAncOrdo < 0 Then
            RenouvAncOrdo = 0
        End If

    End Function

    ''' <summary>
    ''' Builds a one-line summary of the patient's age, sex, weight and height, separated by three
    ''' spaces.
    ''' </summary>
    Function LibelleCriterePatient(ByRef patient As TypePatient) As String
        Dim s As String
        s = ""
        s = s & "Age = " & LibelleAge(patient.age) & "   "
        ' Several sex codes map to one label each; any other code adds no sex text.
        If patient.sexe = sexe_Feminin Or patient.sexe = SexeAvecGrossesse Or patient.sexe = SexeAvecGrossesseOuAllaitement Then
            s = s & "Sexe Feminin" & "   "
        ElseIf patient.sexe = sexe_Masculin Or patient.sexe = SexeMasculin_Avec_Enfant Then
            s = s & "Sexe Masculin" & "   "
        End If

        ' A weight or height of zero or less is shown as not entered instead of a number.
        If patient.Poids > 0 Then
            s = s & "Poids = " & patient.SPoids & "Kg ( " & patient.DatePoids & " )   "
        Else
            s = s & "Poids = NON SAISI   "
        End If

        If patient.taille > 0 Then
            s = s & "Taille = " & CStr(patient.taille) & "cm ( " & patient.DateTaille & " )"
        Else
            s = s & "Taille = NON SAISI"
        End If

        LibelleCriterePatient = s
    End Function
    ''' <summary>
    ''' Rebuilds the Num column of table t27 from f0: drops its index and the field, adds it back as
    ''' a Long, fills each row, then indexes it again.
    ''' </summary>
    Sub CreationNumTablet27(ByRef db As DAO.Database)
        ' SUPPRESEUR DU CHAMP NUM
        Dim Rs As DAO.Recordset = Nothing
        ' The index on num is removed before the field, as DAO will not delete a field still used
        ' by an index.
        SupprimeIndex(db, "t27", "num")
        SupprimeChamp(db, "t27", "Num")
        AjouteChamp(db, "t27", "Num", dao.DataTypeEnum.dbLong, Nothing, 0)

        If OuvertureTable(db, Rs, "t27", 0, False, "") = False Then
            Stop
        End If

        While Rs.EOF() = False
            EditEnr(Rs, Nothing)
            ' Num is the first 4 characters of f0 followed by the two-digit character code of its
            ' fifth character: f0 "1234A" gives "1234" and "65", so 123465.
            Rs.Fields("num").Value = Val(Left(Rs.Fields("f0").Value, 4) & VB6.Format(Asc(Mid(Rs.Fields("f0").Value, 5)), "00"))
            UpdateEnr(Rs, False)
            Rs.MoveNext()
        End While
        Rs.Close()
        Rs = Nothing

        ' The index is recreated only after every row has its value.
        AjouteIndex(db, "t27", "num", False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Same rebuild as for t27, applied to table t4b with a different value formula.
    ''' </summary>
    Sub CreationNumTablet4b(ByRef db As DAO.Database)
        ' SUPPRESEUR DU CHAMP NUM
        Dim Rs As DAO.Recordset = Nothing
        SupprimeIndex(db, "t4b", "num")
        SupprimeChamp(db, "t4b", "Num")
        AjouteChamp(db, "t4b", "Num", dao.DataTypeEnum.dbLong, Nothing, 0)

        OuvertureTable(db, Rs, "t4b", 0, False, "")
        While Rs.EOF = False
            EditEnr(Rs, Nothing)
            ' Num is ten times the numeric value of f0 plus 4: f0 "37" gives 374.
            Rs.Fields("num").Value = 10 * Val(Rs.Fields("f0").Value) + 4
            UpdateEnr(Rs, False)
            Rs.MoveNext()
        End While
        Rs.Close()
        Rs = Nothing

        AjouteIndex(db, "t4b", "num", False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Recomputes a posology's totals, label and validity from its intakes and its duration, after
    ''' refreshing each intake with MajPrise.
    ''' </summary>
    Sub MajPoso(ByRef poso As TypePoso)
        Dim i As Short
        poso.LibellePoso = ""
        poso.QuantiteTotalPoso = 0
        poso.QuantiteTotalePrises = 0
        poso.QuantiteTotalePrisesParHeure = 0
        poso.QuantiteTotaleAbsolu = 0
        poso.FlgValide = False
        poso.FlgPosoCompatibleHas = True
        For i = 0 To poso.NbPrise - 1
            MajPrise(poso.Prise(i))
            ' The first empty intake after the first one ends the list: NbPrise is cut to that
            ' index and it is not counted in the totals.
            If poso.Prise(i).LibellePrise = "" And i > 0 Then
                poso.NbPrise = i
                Exit For
            End If

            If poso.Prise(i).LibellePrise <> "" Then
                If poso.LibellePoso <> "" Then
                    poso.LibellePoso = poso.LibellePoso & " , "
                End If
                poso.LibellePoso = poso.LibellePoso & poso.Prise(i).LibellePrise
            End If

            ' The posology is compatible only if every kept intake is.
            poso.FlgPosoCompatibleHas = poso.FlgPosoCompatibleHas And poso.Prise(i).FlgPriseCompatibleHas
            poso.QuantiteTotalePrises = poso.QuantiteTotalePrises + poso.Prise(i).QuantiteTotalePrise
            poso.QuantiteTotalePrisesParHeure = poso.QuantiteTotalePrisesParHeure + poso.Prise(i).QuantiteTotalePriseParHeure
            poso.QuantiteTotaleAbsolu = poso.QuantiteTotaleAbsolu + poso.Prise(i).QuantitePrise
        Next i
        If poso.NbPrise > 0 Then
            ' Trims the intake array to the possibly reduced count.
            ReDim Preserve poso.Prise(poso.NbPrise - 1)
        End If

        MajDureeDansPoso(poso)
        If poso.Duree.LibelleDuree <> "" Then
            If poso.LibellePoso <> "" Then
                poso.LibellePoso = poso.LibellePoso & " , "
            End If
            poso.LibellePoso = poso.LibellePoso & poso.Duree.LibelleDuree
        End If

        ' The total is the per-day intake quantity times the duration in days: 3 per day for 7
        ' days gives 21.
        poso.QuantiteTotalPoso = poso.QuantiteTotalePrises * poso.Duree.DureePosoEnJours

        ' When no intake array exists, one empty slot is created so that Prise(0) can be read
        ' below.
        If poso.Prise Is Nothing Then ReDim poso.Prise(0)
        ' Valid only when the intake total and the first intake's frequency in days are both
        ' nonzero and their product is positive.
        poso.FlgValide = poso.QuantiteTotalePrises * poso.Prise(0).FrequencePriseEnJours > 0

    End Sub

    ''' <summary>
    ''' Recomputes an intake's frequency label and its frequency in days from its unit number and
    ''' value.
    ''' </summary>
    Sub MajFrequenceDansPrise(ByRef Prise As TypePrise)
        Prise.LibelleFrequence = ""
        Prise.FrequencePriseEnJours = 0

        ' A unit number of 0 means no frequency: the unit is cleared and the label and days stay
        ' empty.
        If Prise.NumUniteFrequence = 0 Then
            Prise.UniteFrequence = razUnite()
        Else
            ' Unit details are looked up again only when the unit number differs from the one
            ' already loaded.
            If Prise.NumUniteFrequence <> Prise.UniteFrequence.NumUnite Then
                Prise.UniteFrequence = razUnite()
                getInfosUnitePosoFrequence(Prise.UniteFrequence, Prise.NumUniteFrequence)
            End If

            ' The label and days are filled when a value is given or the unit takes no value; a
            ' unit without value uses its OrdreGrandeur alone.
            If Prise.FrequencePrise > 0 Or Prise.UniteFrequence.FlgAvecUnite = False Then
                Prise.LibelleFrequence = Transformer(Prise.FrequencePrise, Prise.UniteFrequence.libelle)
                Prise.FrequencePriseEnJours = Prise.UniteFrequence.OrdreGrandeur
                If Prise.FrequencePrise > 0 Then
                    ' With a value, days are the value times OrdreGrandeur: 2 with an
                    ' OrdreGrandeur of 7 gives 14.
                    Prise.FrequencePriseEnJours = Prise.FrequencePrise * Prise.UniteFrequence.OrdreGrandeur
                End If
            End If
        End If
    End Sub

End Module
