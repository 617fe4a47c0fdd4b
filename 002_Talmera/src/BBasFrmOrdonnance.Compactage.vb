' Option Compare Text makes every string "=" and InStr below case-insensitive. The module turns
' prescription records into separator-delimited strings and reads the older prescription format
' back into TypeOrdonnance structures, logging unit labels that changed during migration. Each
' Comp function writes sep, a version number, sep, then every field followed by sep. Table
' variants add a count and encode each element with SepSuivant(sep), so nested records do not
' reuse the outer separator. The Decomp routines read fields with ExtrNum/Extr/ExtrBool in the
' exact order they were written; DecompAncOrdo calls DecompAncPoso per medicament, which calls
' DecompAncPrise per poso.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.Collections.Generic
Imports Talmera.DMPLibrary.DMP
Imports Talmera.vidalapi.Compatibilite
Imports Talmera.vidalapi.DCI
Imports Talmera.vidalapi.Medicaments
Imports Talmera.vidalapi.Specialites

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Returns True when the new unit label is accepted as equivalent to the old one: either
    ''' identical, or one of the listed old-to-new pairs. Medicament is only read, to label the log
    ''' entry. Any other pair is appended to PassageVersionV8.log and returns False.
    ''' </summary>
    Public Function CompareUniteQuantite(SUniteOld As String, SUniteNew As String, ByRef Medicament As TypeMedicament) As Boolean
        Dim Cpt As Short
        Dim Flg As Boolean
        Dim sr As String

        'Comparer les unités

        Flg = (SUniteOld = SUniteNew)         'Les unités sont identiques

        ' Each pair is one-directional: ("dose","sachet") matches, but ("sachet","dose") does not
        ' unless listed. Under Option Compare Text, "Dose" vs "SACHET" also matches.
        Flg = Flg Or ((SUniteOld = "dose") And (SUniteNew = "sachet"))
        Flg = Flg Or ((SUniteOld = "inhalation") And (SUniteNew = "bouffée"))
        Flg = Flg Or ((SUniteOld = "inhalation") And (SUniteNew = "dose"))
        Flg = Flg Or ((SUniteOld = "instillation") And (SUniteNew = "pulvérisation"))
        Flg = Flg Or ((SUniteOld = "instillation nasale") And (SUniteNew = "pulvérisation"))
        Flg = Flg Or ((SUniteOld = "pulverisation") And (SUniteNew = "pulvérisation"))
        Flg = Flg Or ((SUniteOld = "patch") And (SUniteNew = "dispositif transdermique"))
        Flg = Flg Or ((SUniteOld = "unité") And (SUniteNew = "unité internationale"))
        Flg = Flg Or ((SUniteOld = "goutte buvable") And (SUniteNew = "goutte"))
        Flg = Flg Or ((SUniteOld = "pulverisation nasale") And (SUniteNew = "pulvérisation"))
        Flg = Flg Or ((SUniteOld = "capsule orale") And (SUniteNew = "capsule"))
        Flg = Flg Or ((SUniteOld = "cp. gynécologique") And (SUniteNew = "gélule"))
        Flg = Flg Or ((SUniteOld = "cp. gynécologique") And (SUniteNew = "comprimé"))
        Flg = Flg Or ((SUniteOld = "pulverisation nasale") And (SUniteNew = "pulvérisation"))
        Flg = Flg Or ((SUniteOld = "cuiller mesure") And (SUniteNew = "mesurette"))
        Flg = Flg Or ((SUniteOld = "gélule gynécologique") And (SUniteNew = "gélule"))
        Flg = Flg Or ((SUniteOld = "cp.sub lingual") And (SUniteNew = "comprimé"))
        Flg = Flg Or ((SUniteOld = "cp. sub lingual") And (SUniteNew = "comprimé"))
        Flg = Flg Or ((SUniteOld = "cuiller à café") And (SUniteNew = "cuillère à café"))
        Flg = Flg Or ((SUniteOld = "cuiller à soupe") And (SUniteNew = "cuillère à soupe"))
        Flg = Flg Or ((SUniteOld = "comprimé") And (SUniteNew = "gélule"))
        Flg = Flg Or ((SUniteOld = "pulveris. buccale") And (SUniteNew = "bouffée"))
        Flg = Flg Or ((SUniteOld = "application nasale") And (SUniteNew = "application"))
        Flg = Flg Or ((SUniteOld = "aspiration buccale") And (SUniteNew = "bouffée"))
        Flg = Flg Or ((SUniteOld = "aspiration buccale") And (SUniteNew = "dose"))
        Flg = Flg Or ((SUniteOld = "aspiration buccale") And (SUniteNew = "inhalation"))
        Flg = Flg Or ((SUniteOld = "cp. sub lingual") And (SUniteNew = "comprimé"))
        Flg = Flg Or ((SUniteOld = "cuiller mesure") And (SUniteNew = "cuillère-mesure"))
        Flg = Flg Or ((SUniteOld = "cuiller mesure") And (SUniteNew = "cuillère-mesure de 2,5 ml"))
        Flg = Flg Or ((SUniteOld = "cuiller mesure") And (SUniteNew = "cuillère-mesure de 5 ml"))
        Flg = Flg Or ((SUniteOld = "dose") And (SUniteNew = "application"))
        Flg = Flg Or ((SUniteOld = "dose à injecter") And (SUniteNew = "dose"))
        Flg = Flg Or ((SUniteOld = "gomme à mâcher") And (SUniteNew = "gomme"))
        Flg = Flg Or ((SUniteOld = "dose") And (SUniteNew = "sachet"))

        If Flg = False Then
            'L'unité quantite a changé
            sr = " "
            ' Builds a fixed-width log line: medicament number right-aligned in 10 characters,
            ' label left-aligned in 25, old unit right-aligned in 50, then " => " and the new unit
            ' left-aligned in 50.
            sr = Talmera.ChaineCadreDroite(Medicament.NumMed, 10, " ", 0, 0, False) & "   " &
                 Talmera.ChaineCadreGauche(Medicament.LibelleMed, 25, " ", 0, 0) &
                 Talmera.ChaineCadreDroite(SUniteOld, 50, " ", 0, 0, False) & " => " &
                 Talmera.ChaineCadreGauche(SUniteNew, 50, " ", 0, 0) & vbCrLf

            Cpt = VB.FreeFile
            ' Any failure opening or writing the log is ignored, so the comparison result is still
            ' returned.
            On Error Resume Next
            FileOpen(Cpt, RepertoireLoocal & "PassageVersionV8.log", OpenMode.Append)
            Print(Cpt, VB6.Format(Now, "dd/mm/yyyy hh:mm:ss") & "   -   " & sr)
            FileClose(Cpt)
        End If

        CompareUniteQuantite = Flg

    End Function

    ''' <summary>
    ''' Posology-semp record uses version marker 2, unlike the version 1 table encoders. Its fields
    ''' are quantity, unit, frequency label, frequency, frequency unit, duration and duration unit,
    ''' each followed by sep.
    ''' </summary>
    Public Function CompPosoSemp(PosoSemp As TypePosoSemp, sep As String) As String
        'Sep suivant 2
        CompPosoSemp = sep & 2 & sep
        CompPosoSemp = CompPosoSemp & PosoSemp.QuantitePosoSemp & sep & PosoSemp.NumUniteQuantite & sep
        CompPosoSemp = CompPosoSemp & PosoSemp.LibelleFrequenceSemp & sep & PosoSemp.FrequencePosoSemp & sep & PosoSemp.NumUniteFrequence & sep
        CompPosoSemp = CompPosoSemp & PosoSemp.DureePosoSemp & sep & PosoSemp.NumUniteDuree & sep
    End Function

    ''' <summary>
    ''' Output is sep 1 sep, then the count and sep, then each class encoded with the next separator
    ''' level. A count of 0 yields only the header and the count, and the array is not touched.
    ''' </summary>
    Public Function CompTableauClasse(NbClasse As Integer, classe() As Talmera.TypeClasse, sep As String) As String
        Dim i As Short

        'Sep suivant 1
        CompTableauClasse = sep & 1 & sep 'Version 
        CompTableauClasse = CompTableauClasse & NbClasse & sep
        For i = 0 To NbClasse - 1
            CompTableauClasse = CompTableauClasse & CompClasse(classe(i), Talmera.SepSuivant(sep)) & sep
        Next i
    End Function

    ''' <summary>
    ''' NbProduit is an Object, so the count and loop bound are resolved late-bound under Option
    ''' Strict Off.
    ''' </summary>
    Public Function CompTableauProduit(NbProduit As Object, produit() As TypeProduit, sep As String) As String
        Dim i As Short

        'Sep suivant 1
        CompTableauProduit = sep & 1 & sep 'Version 
        CompTableauProduit = CompTableauProduit & NbProduit & sep
        For i = 0 To NbProduit - 1
            CompTableauProduit = CompTableauProduit & CompProduit(produit(i), Talmera.SepSuivant(sep)) & sep
        Next i
    End Function

    ''' <summary>
    ''' Strings are written raw. A string element containing sep would split into extra fields when
    ''' read back by DecompTableauString.
    ''' </summary>
    Public Function CompTableauString(NbTableau As Object, tableau() As String, sep As String) As String
        Dim i As Short

        'Sep suivant 1
        CompTableauString = sep & 1 & sep 'Version 
        CompTableauString = CompTableauString & NbTableau & sep
        For i = 0 To NbTableau - 1
            CompTableauString = CompTableauString & tableau(i) & sep
        Next i
    End Function

    ''' <summary>
    ''' Reverses CompTableauString: version, count, then count strings, read in that order from a
    ''' local copy so sTableau itself is kept intact.
    ''' </summary>
    Public Sub DecompTableauString(NbTableau As Object, ByRef tableau() As String, ByRef sTableau As String)
        Dim i As Short, NumVersion As Short
        Dim sr As String

        ' In development mode no handler is installed, so a parse error surfaces immediately
        ' instead of jumping to the control block.
        If FlgDev = False Then 'glop
            On Error GoTo Err_Renamed
        End If

        'Init des valeurs
        NbTableau = 0
        ' Clears the array first, so a count of 0 leaves tableau empty rather than holding stale
        ' data.
        Erase tableau

        'Copie de la chaine à décomposer
        sr = sTableau

        'Décomposition de la chaine

        'Sep suivant 1

        NumVersion = ExtrNum(sr, 0)
        ' The read version number is not used to branch; only version-1 layout is assumed.
        NbTableau = Extr(sr, 0)
        If NbTableau > 0 Then
            ReDim tableau(NbTableau - 1)
        End If
        For i = 0 To NbTableau - 1
            ' The loop relies on each Extr call on sr returning the next field in turn.
            tableau(i) = Extr(sr, 0)
        Next i


' A parse error also lands here, so the control check still runs on whatever was decoded.
Err_Renamed:


        'Controle de la décomposition
        If FlgControleDecomp = True Then
            ' The first character of sTableau is taken as the separator, since CompTableauString
            ' always starts with sep. Re-encoding and comparing flags any loss in the round trip.
            stopdevDifferenceString(sTableau, CompTableauString(NbTableau, tableau, Left(sTableau, 1)))
        End If

    End Sub

    ''' <summary>
    ''' Units, posologies, routes and Epp use the same table layout: version 1, count, then each
    ''' element encoded with SepSuivant(sep).
    ''' </summary>
    Public Function CompTableauUnite(NbUnite As Integer, unite() As TypeUnite, sep As String) As String
        Dim i As Short

        'Sep suivant 1 
        CompTableauUnite = sep & 1 & sep 'Version 
        CompTableauUnite = CompTableauUnite & NbUnite & sep
        For i = 0 To NbUnite - 1
            CompTableauUnite = CompTableauUnite & CompUnite(unite(i), SepSuivant(sep)) & sep
        Next i
    End Function

    Public Function CompTableauPosologieSemp(NbPosologieSemp As Integer, PosologieSemp() As TypePosologieSemp, ByRef sep As String) As String
        Dim i As Short

        'Sep suivant 4
        CompTableauPosologieSemp = sep & 1 & sep 'Version 
        CompTableauPosologieSemp = CompTableauPosologieSemp & NbPosologieSemp & sep

        For i = 0 To NbPosologieSemp - 1
            CompTableauPosologieSemp = CompTableauPosologieSemp & CompPosologieSemp(PosologieSemp(i), SepSuivant(sep)) & sep
        Next i
    End Function

    Public Function CompTableauVoie(NbVoie As Integer, Voie() As TypeVoie, sep As String) As String
        Dim i As Short

        'Sep suivant 1
        CompTableauVoie = sep & 1 & sep 'Version 
        CompTableauVoie = CompTableauVoie & NbVoie & sep
        For i = 0 To NbVoie - 1
            CompTableauVoie = CompTableauVoie & CompVoie(Voie(i), SepSuivant(sep)) & sep
        Next i
    End Function

    Public Function CompTableauEpp(NbEpp As Integer, Epp() As TypeEpp, sep As String) As String
        Dim i As Short

        'Sep suivant 1
        CompTableauEpp = sep & 1 & sep 'Version 
        CompTableauEpp = CompTableauEpp & NbEpp & sep
        For i = 0 To NbEpp - 1
            CompTableauEpp = CompTableauEpp & CompEpp(Epp(i), SepSuivant(sep)) & sep
        Next i
    End Function

    ''' <summary>
    ''' Class record: version 1, then number, label, level, definition, code, quantity and unit
    ''' label, each followed by sep.
    ''' </summary>
    Public Function CompClasse(classe As Talmera.TypeClasse, sep As String) As String
        Dim sr As String

        'Sep suivant 1 

        sr = sep & 1 & sep 'Version
        sr = sr & classe.NumClasse & sep
        sr = sr & classe.LibelleClasse & sep
        sr = sr & classe.NiveauClasse & sep
        sr = sr & classe.DefinitionClasse & sep
        sr = sr & classe.CodeClasse & sep
        sr = sr & classe.QuantiteClasse & sep
        sr = sr & classe.LibelleUnite & sep

        CompClasse = sr

    End Function

    ''' <summary>
    ''' Substance record uses version marker 2: code, label, quantity unit number, then quantity.
    ''' </summary>
    Public Function CompSubstance(substance As TypeSubstance, sep As String) As String
        'Sep suivant 3
        CompSubstance = sep & 2 & sep
        CompSubstance = CompSubstance & substance.CodeSubstance & sep & substance.LibelleSubstance & sep
        CompSubstance = CompSubstance & substance.NumUniteQuantiteSubstance & sep
        CompSubstance = CompSubstance & substance.QuantiteSubstance & sep
    End Function

    ''' <summary>
    ''' Example: sep "#", code 12, label "X" gives "#1#12#X#".
    ''' </summary>
    Public Function CompProduit(produit As TypeProduit, sep As String) As String
        'Sep suivant 1
        CompProduit = sep & 1 & sep
        CompProduit = CompProduit & produit.CodeProduit & sep & produit.LibelleProduit & sep
    End Function

    ''' <summary>
    ''' Loads an old-format prescription from the record's "resultat" field. Ordonnance is reset
    ''' first and only completed if every medicament resolves through getBaseInfosMed.
    ''' </summary>
    Public Sub DecompAncOrdo(ByRef r As DAO.Recordset, ByRef Ordonnance As TypeOrdonnance, ByRef patient As TypePatient,
                             ByRef FlgPassageMedEnVersion8 As Boolean)
        Dim i As Short, j As Short
        Dim sr As String, scpo As String, sPoso As String
        Dim FlgAld As Boolean
        Dim NumMed As Integer

        If FlgDev = False Then 'glop
            On Error GoTo Err_Renamed
        End If

        Ordonnance = RazOrdonnance()

        ' The stored text is decompressed before any field is extracted.
        sr = DeCompresseChaine(r.Fields("resultat").Value)

        'Remplacer les chaines contenant du micro égal L litre 
        Do
            ' Replaces "/m¤ /j" with "/m  /j", which has the same six-character length, so later
            ' positions are not shifted.
            j = InStr(sr, "/m¤ /j")
            If j = 0 Then Exit Do
            sr = Mid(sr, 1, j - 1) & "/m  /j" & Mid(sr, j + 6)
        Loop

        'Remplacer les chaines contenant du micro égal L litre 
        Do
            ' Replaces "¤mol/l" with "mol/l". The six-character match is skipped with Mid(sr, j +
            ' 6), so the text becomes one character shorter.
            j = InStr(sr, "¤mol/l")
            If j = 0 Then Exit Do
            sr = Mid(sr, 1, j - 1) & "mol/l" & Mid(sr, j + 6)
        Loop

        'Nombre de medicament dans l'ordonnance
        Ordonnance.NbMedicament = ExtrNum(sr, 0)
        ' With no medicaments, no array is allocated and the loop below does not run.
        If Ordonnance.NbMedicament > 0 Then
            ReDim Ordonnance.Medicament(Ordonnance.NbMedicament - 1)
        End If

        For i = 0 To Ordonnance.NbMedicament - 1

            With Ordonnance.Medicament(i)

                FlgAld = False

                'Compte medicament
                NumMed = ExtrNum(sr, 0)

                ' If a medicament cannot be resolved, the whole sub exits. The prescription date
                ' and MajOrdonnance are then skipped, and earlier medicaments stay filled.
                If vidal.interface_vidal.getBaseInfosMed(Ordonnance.Medicament(i), NumMed, FlgPassageMedEnVersion8) = False Then
                    Return
                End If

                FlgAld = ExtrNum(sr, 0)

                .NumPoso = ExtrNum(sr, 0)

                'Posologie
                scpo = Extr(sr, 0)

                With .Posologie
                    'Contrat avec la ligne de tampon

                    'recherche si tarif tampon dans chaine poso
                    sPoso = scpo
                    ' An "@" splits the posology field. Text before it is the posology; the part
                    ' from "@" on, with "@" kept as its first character, holds box count, NR flag,
                    ' NS flag and dosage.
                    j = InStr(scpo, "@")
                    If j > 0 Then
                        sPoso = Left(scpo, j - 1)
                        scpo = Mid(scpo, j)
                        .NbBoite = ExtrNum(scpo, 0)
                        .FlgNr = ExtrBool(scpo, 0)
                        .FlgNs = ExtrBool(scpo, 0)
                        .Dosage = Extr(scpo, 0)

                    End If

                    ' Derived from the posology text before DecompAncPoso runs. When DecompAncPoso
                    ' finds at least one poso, it sets NbRenouvellement and Dosage again from the
                    ' same text, and those values take effect.
                    .NbRenouvellement = RenouvAncOrdo(sPoso)

                    .ComPatient = Extr(sr, 0)
                    .ComContexte = Extr(sr, 0)
                    .ComMed = Extr(sr, 0)

                    ' This field is read only to advance past it.
                    Extr(sr, 0)
                End With

                DecompAncPoso(sPoso, .Posologie)
                ' The version-8 flag is set on the medicament by getBaseInfosMed, so conversion
                ' happens only for medicaments it marked.
                If .FlgMedEnVersion8 = True Then
                    PassageNouvellePosologie(.Posologie, Ordonnance.Medicament(i))
                End If

                MajPosologie(.Posologie)

                .FlgValide = True

                ' Counts ALD medicaments across the whole prescription.
                If FlgAld = True Then Ordonnance.NbAld = Ordonnance.NbAld + 1
                MajMedicament(Ordonnance.Medicament(i), patient)

            End With
        Next i

        ' After all medicaments come the prescription renewal count and four text fields; the text
        ' fields are read only to skip them.
        Ordonnance.NbRenouvellement = ExtrNum(sr, 0)

        'conseil pour patient 1
        Extr(sr, 0)

        'Commentaire pour le medecin
        Extr(sr, 0)

        'Commentaire pour pharmacien
        Extr(sr, 0)

        'Line de tampon
        Extr(sr, 0)

        ' The prescription date comes from the record's own "date" field, not from the decoded
        ' text.
        Ordonnance.DatePrescription = r.Fields("date").Value

        MajOrdonnance(Ordonnance)

Err_Renamed:


    End Sub

    ''' <summary>
    ''' Old posology text starts with "|" and holds a poso count, each poso, then renewal count and
    ''' dosage. Text without a leading "|" is passed to StopDev, and only MajPosologie runs.
    ''' </summary>
    Public Sub DecompAncPoso(sAncPoso As String, ByRef Posologie As TypePosologie)
        Dim InbPoso As Short
        Dim sc As String
        Dim sr As String

        If FlgDev = False Then 'glop
            On Error GoTo Err_Renamed
        End If

        sr = sAncPoso

        If Mid(sr, 1, 1) = "|" Then
            'Nliaison
            Posologie.NbPoso = ExtrNum(sr, 0)

            ' A count of 0 or less sets NbPoso to 1 without allocating the poso array.
            If Posologie.NbPoso > 0 Then
                ReDim Posologie.poso(Posologie.NbPoso - 1)

                For InbPoso = 0 To Posologie.NbPoso - 1
                    DecompAncPrise(sr, Posologie.poso(InbPoso))
                Next InbPoso

                Posologie.NbRenouvellement = ExtrNum(sr, 0)
                Posologie.Dosage = Extr(sr, 0)

            Else
                'Modif1
                Posologie.NbPoso = 1
            End If
        Else
            sc = ""
            StopDev(sc)
        End If

        ' A parse error jumps past this refresh, leaving Posologie as partly decoded.
        MajPosologie(Posologie)

Err_Renamed:

    End Sub

    ''' <summary>
    ''' Decodes one old poso into a fresh record with a single prise. The field order is quantity
    ''' label, quantity unit, frequency, frequency unit, duration, duration unit, then patient
    ''' comment.
    ''' </summary>
    Public Sub DecompAncPrise(sextr As String, ByRef poso As TypePoso)
        Dim sc As String = ""
        Dim scumes As String = ""

        If FlgDev = False Then 'glop
            On Error GoTo Err_Renamed
        End If

        poso = RazPoso()

        poso.NbPrise = 1

        With poso.Prise(0)

            .LibelleQuantitePriseSaisie = Extr(sextr, 0)
            ' QuantitePrise is derived from the typed quantity label; the other two outputs are
            ' discarded.
            AnalyseUnitePoso(.LibelleQuantitePriseSaisie, sc, scumes, .QuantitePrise, False)

            .NumUniteQuantite = ExtrNum(sextr, 0)
            ' Old unit codes above 1 are moved into the 30000 range, e.g. 5 becomes 30005. Codes 0
            ' and 1 mean no unit and become 0.
            If .NumUniteQuantite > 1 Then
                .NumUniteQuantite = .NumUniteQuantite + 30000
            Else
                .NumUniteQuantite = 0
            End If
            .FrequencePrise = ExtrNum(sextr, 0)
            .NumUniteFrequence = ExtrNum(sextr, 0)
            ' Frequency and duration unit codes of 1 or less are likewise treated as no unit.
            If .NumUniteFrequence <= 1 Then
                .NumUniteFrequence = 0
            End If

            'Compte durée
            poso.Duree.NbDuree = ExtrNum(sextr, 0)
            poso.Duree.NumUniteDuree = ExtrNum(sextr, 0)
            If poso.Duree.NumUniteDuree <= 1 Then
                poso.Duree.NumUniteDuree = 0
            End If

            poso.ComPatient = Extr(sextr, 0)

        End With

        ' Skipped when an extraction error jumps to the label below.
        MajPoso(poso)

Err_Renamed:


    End Sub

End Module
