' Rebuilds prescription structures from their delimited string form and recalculates a dosage's
' totals and label. Each Decomp routine reads a version field and then its fields in a fixed order
' from a string whose first character is the separator. The table routines read a count and pass
' each element's substring to the single-element decoder. When FlgControleDecomp is set, every
' decoder re-encodes its result and compares it with the input. PassageNouvellePosologie maps
' intake units and the route onto a medicine, then MajPosologie sums the dosages and joins their
' labels.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports vidal

Partial Module BBasFrmOrdonnance


    ''' <summary>
    ''' Recomputes the aggregate fields of a dosage from its NbPoso sub-dosages: validity,
    ''' compatibility flag, total quantity, total duration in days, joined label, patient comment
    ''' and prescription unit.
    ''' </summary>
    Public Sub MajPosologie(ByRef Posologie As BBasFrmOrdonnance.TypePosologie)
        Dim iPoso As Short

        ' An NbPoso outside 1..3 is reported through StopDev and replaced by one blank sub-dosage,
        ' so the loop and the poso(0) reads below always have an element.
        If (Posologie.NbPoso <= 0 Or Posologie.NbPoso > 3) Then
            StopDev("")
            Posologie.NbPoso = 1
            ReDim Posologie.poso(0)
            Posologie.poso(0) = RazPoso()
        End If

        Posologie.LibellePosologie = ""
        Posologie.QuantiteTotalPosologie = 0
        Posologie.DureeEnJours = 0
        ' Both flags start from whether a route is set, and the loop ANDs in each sub-dosage's own
        ' flag. With no route, or with one invalid sub-dosage, the whole dosage is invalid.
        Posologie.FlgPosologieCompatibleHas = (Posologie.NuumVoie <> 0)
        Posologie.FlgValide = (Posologie.NbPoso > 0 And Posologie.NuumVoie <> 0)

        ' Resizes the array to exactly NbPoso elements while keeping existing ones, so the loop
        ' bounds match the array.
        ReDim Preserve Posologie.poso(0 To Posologie.NbPoso - 1)

        For iPoso = 0 To Posologie.NbPoso - 1
            MajPoso(Posologie.poso(iPoso))
            ' When FlgsStupefiant is set, digits are spelled out. The gender used is that of
            ' UniteQuantitePrescription as it stood before this call, because that unit is only
            ' refreshed from the first intake at the end.
            If (Posologie.FlgsStupefiant) Then Posologie.poso(iPoso).LibellePoso = ModificationLibelle(Posologie.poso(iPoso).LibellePoso, Posologie.UniteQuantitePrescription.feminin)
            Posologie.FlgValide = Posologie.FlgValide And Posologie.poso(iPoso).FlgValide
            Posologie.QuantiteTotalPosologie = Posologie.QuantiteTotalPosologie + Posologie.poso(iPoso).QuantiteTotalPoso
            Posologie.DureeEnJours = Posologie.DureeEnJours + Posologie.poso(iPoso).Duree.DureePosoEnJours
            ' Labels are joined with " , ". For example, "1 cp" and "2 cp" give "1 cp , 2 cp".
            If (Posologie.LibellePosologie <> "") Then Posologie.LibellePosologie = Posologie.LibellePosologie & " , "
            Posologie.LibellePosologie = Posologie.LibellePosologie & Posologie.poso(iPoso).LibellePoso
            Posologie.FlgPosologieCompatibleHas = Posologie.FlgPosologieCompatibleHas And Posologie.poso(iPoso).FlgPosoCompatibleHas
        Next iPoso
        Posologie.ComPatient = Posologie.poso(0).ComPatient

        Posologie.UniteQuantitePrescription = Posologie.poso(0).Prise(0).UniteQuantite

    End Sub
    ''' <summary>
    ''' Replaces each run of digits in a label with uppercase French words, using "une" instead of
    ''' "un" when feminin is set. Fractions are rewritten first so their digits are not read as
    ''' numbers. Tens and hundreds are combined by joining words rather than by grammar rules, apart
    ''' from the few rewrites below.
    ''' </summary>
    Public Function ModificationLibelle(ByRef libelle As String, ByVal feminin As Boolean) As String

        Dim dix As String = ""
        Dim unit As String = ""
        Dim ch As String
        Dim chk As String
        ' A trailing space ensures a digit run at the end is followed by a non-digit and so gets
        ' an end position. It is removed again on the last line.
        ch = libelle & " "
        Dim i As Integer
        Dim j As Short
        Dim k As Short
        Dim d As Short
        Dim f As Short

        ch = RemplaceChaine(ch, "1/4", "UN QUART")
        ch = RemplaceChaine(ch, "1/2", "UN DEMI")
        ch = RemplaceChaine(ch, "3/4", "TROIS QUART")

        ' k scans character by character. d holds the first digit position of the current run and
        ' f its last; a run is converted once a non-digit closes it.
        k = 1
        d = 0
        f = 0
        Do While k <= Len(ch)
            i = Asc(Mid(ch, k, 1))
            If (i >= 48 And i <= 57) Then
                If (d = 0) Then d = k
            Else
                If (d > 0) Then f = k - 1
            End If
            If (d > 0 And f > 0) Then
                chk = Mid(ch, d, (f - d) + 1)
                ' Walks the digits right to left. The position from the right is Len(chk)-j+1: 1
                ' is units, 2 is tens, 3 adds " cent" and 4 adds " mille". Digits beyond the
                ' fourth get no suffix.
                For j = Len(chk) To 1 Step -1
                    ' The second digit from the right takes the tens word; every other position
                    ' takes the units word.
                    If (Len(chk) - j = 1) Then
                        Select Case Mid(chk, j, 1)
                            Case "0"
                                unit = ""
                            Case "1"
                                unit = "dix"
                            Case "2"
                                unit = "vingt"
                            Case "3"
                                unit = "trente"
                            Case "4"
                                unit = "quarante"
                            Case "5"
                                unit = "cinquante"
                            Case "6"
                                unit = "soixante"
                            Case "7"
                                unit = "soixante dix"
                            Case "8"
                                unit = "quatre vingt"
                            Case "9"
                                unit = "quatre vingt dix"
                        End Select
                    Else
                        Select Case Mid(chk, j, 1)
                            Case "0"
                                unit = ""
                            Case "1"
                                unit = CStr(IIf(feminin, "une", "un"))
                            Case "2"
                                unit = "deux"
                            Case "3"
                                unit = "trois"
                            Case "4"
                                unit = "quatre"
                            Case "5"
                                unit = "cinq"
                            Case "6"
                                unit = "six"
                            Case "7"
                                unit = "sept"
                            Case "8"
                                unit = "huit"
                            Case "9"
                                unit = "neuf"
                        End Select
                        Select Case Len(chk) - j + 1
                            Case 1
                            Case 2
                            Case 3
                                unit = unit & " cent"
                            Case 4
                                unit = unit & " mille"
                        End Select
                    End If
                    If (dix <> "" And unit <> "") Then dix = " " & dix
                    dix = unit & dix
                Next j


                ' Turns tens-plus-unit pairs for 11 to 16 into single words. For example, "12"
                ' builds "dix deux", which becomes "douze".
                dix = RemplaceChaine(dix, "dix " & IIf(feminin, "une", "un"), "onze")
                dix = RemplaceChaine(dix, "dix une", "onze")
                dix = RemplaceChaine(dix, "dix deux", "douze")
                dix = RemplaceChaine(dix, "dix trois", "treize")
                dix = RemplaceChaine(dix, "dix quatre", "quatorze")
                dix = RemplaceChaine(dix, "dix cinq", "quinze")
                dix = RemplaceChaine(dix, "dix six", "seize")
                dix = RemplaceChaine(dix, "un cent", "cent")
                dix = RemplaceChaine(dix, "un mille", "mille")
                ' Splices the uppercase words in place of the digits. Resetting k to d resumes
                ' scanning just after the start of the inserted words, which contain no digits.
                ch = Mid(ch, 1, d - 1) & UCase(dix) & Mid(ch, f + 1)
                k = d
                d = 0
                f = 0
                dix = ""
            End If
            k = k + 1

        Loop
        ModificationLibelle = VB.Left(ch, Len(ch) - 1)

    End Function
    ''' <summary>
    ''' Works on a copy of Medicament and writes it back only if every intake unit found a match, or
    ''' if no unit mapping was needed. The separate Posologie argument is recomputed by MajPosologie
    ''' on every path, including the early jump to L.
    ''' </summary>
    Public Sub PassageNouvellePosologie(ByRef Posologie As BBasFrmOrdonnance.TypePosologie, ByRef Medicament As BBasFrmOrdonnance.TypeMedicament)
        Dim med_s As New BBasFrmOrdonnance.TypeMedicament ' Copie locale du médicament
        med_s.Initialize()

        ' Copier le médicament d'origine vers la copie locale
        med_s = Medicament

        ' Vérification de la posologie semp dans la copie de sécurité pour convertir l'unite de mesure sans produire de ref
        ' L'objectif : autant appliquer à la copie qu'au médicament d'origine certaines transformations en cas de réintroduction de la posologie semp dans la recherche.
        If med_s.NbPosologieSemp > 0 Then

            Dim i As Short
            Dim j As Short

            ' Boucle sur les posologies du médicament
            With med_s.Posologie

                For j = 0 To .NbPoso - 1

                    With .poso(j)

                        For i = 0 To .NbPrise - 1
                            With .Prise(i)

                                Dim libUnite As String
                                ' Looks up the label of the intake's current unit number through
                                ' the vidal interface, so it can be matched by label against the
                                ' medicine's own unit list.
                                libUnite = vidal.interface_vidal.getLibelleUnite(CInt(.NumUniteQuantite))

                                ' Boucle qui cherche l'unite de quantité qui correspond au libelle 'map'

                                Dim n As Short
                                ' With an empty unit list the loop never runs and n stays 0. The
                                ' check below then sends control to L.
                                For n = 0 To CShort(Medicament.NbUniteQuantite - 1)

                                    If (CompareUniteQuantite(libUnite, Medicament.UniteQuantite(n).libelle, Medicament)) Then Exit For

                                Next

                                ' When no label matched, the loop ran to completion and n equals
                                ' the unit count. Leaving through L then skips writing the copy
                                ' back to Medicament.
                                If n >= Medicament.NbUniteQuantite Then GoTo L

                                ' The intake now carries the number of the matching unit from the
                                ' medicine's own list.
                                .NumUniteQuantite = Medicament.UniteQuantite(n).NumUnite ' Récupérer le bon numéro d'unite de quantité
                            End With
                        Next

                        ' A dosage with no intake cuts the count on the copy, written back to
                        ' Medicament below, to the dosages before it and stops the loop.
                        If .NbPrise = 0 Then
                            med_s.Posologie.NbPoso = j
                            Exit For
                        End If

                    End With
                Next

            End With

        End If

        ' Vérification de la posologie dans la copie de secours pour trouver la bonne voie d'administration

        If med_s.Posologie.NuumVoie = 0 Then
            ' Fills a missing route. A single route is taken as is. With two routes, one is chosen
            ' only when they are "orale" and "buccale" in either order, and the oral one wins.
            ' Under Option Compare Text these comparisons ignore case. Any other case leaves
            ' NuumVoie at 0, and MajPosologie then marks the dosage invalid.
            If med_s.NbVoie = 1 Then
                med_s.Posologie.NuumVoie = med_s.Voie(0).NumVoie
            ElseIf med_s.NbVoie = 2 Then
                If med_s.Voie(0).LibelleVoie = "orale" And med_s.Voie(1).LibelleVoie = "buccale" Then
                    med_s.Posologie.NuumVoie = med_s.Voie(0).NumVoie
                ElseIf med_s.Voie(1).LibelleVoie = "orale" And med_s.Voie(0).LibelleVoie = "buccale" Then
                    med_s.Posologie.NuumVoie = med_s.Voie(1).NumVoie
                End If
            End If
        End If

        ' Reached only when no intake unit failed to match.
        Medicament = med_s

L:

        ' Appel de MajPosologie
        MajPosologie(Posologie)

    End Sub
    ''' <summary>
    ''' Encodes a route as sep, version 1, then number, code and label, each followed by sep. For
    ''' example, with sep "|" and route 5, "X", "orale" the result is "|1|5|X|orale|".
    ''' </summary>
    Public Function CompVoie(ByRef Voie As BBasFrmOrdonnance.TypeVoie, ByRef sep As String) As String
        Const cVersion As Short = 1
        CompVoie = sep & CStr(cVersion) & sep

        CompVoie = CompVoie & CStr(Voie.NumVoie) & sep & Voie.CodeVoie & sep & Voie.LibelleVoie & sep
    End Function
    ''' <summary>
    ''' Encodes an Epp in the same layout: sep, version 1, then eight fields, each followed by sep.
    ''' </summary>
    Public Function CompEpp(ByRef Epp As BBasFrmOrdonnance.TypeEpp, ByRef sep As String) As String
        Const cVersion As Short = 1
        CompEpp = sep & CStr(cVersion) & sep

        CompEpp = CompEpp & CStr(Epp.Type) & sep & Epp.LibelleType & sep & CStr(Epp.BorneInf) & sep _
               & CStr(Epp.BorneSup) & sep & CStr(Epp.CodeUniteBorne) & sep & Epp.LibelleUniteBorne & sep _
               & Epp.TypeDescripteur & sep & Epp.LibelleTypeDescripteur & sep
    End Function
    ''' <summary>
    ''' Outside development mode (FlgDev false) any error jumps to Erreur, keeping the fields read
    ''' so far and razUnite defaults for the rest. In development mode errors propagate to the
    ''' caller.
    ''' </summary>
    Public Sub DecompUnite(ByRef sUnite As String, ByRef unite As BBasFrmOrdonnance.TypeUnite)
        If Not (FlgDev) Then On Error GoTo Erreur
        unite = razUnite()
        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        sDecomp = sUnite

        i = 0
        ' Only version 1 is accepted. Other versions are reported through StopDev, but decoding
        ' continues with the same layout.
        cVersion = baschaine.ExtrNum(sDecomp, i)

        Select Case cVersion
            Case 1 To 1
            Case Else
                StopDev("Erreur Case dans DecompUnite: " & cVersion)
        End Select
        With unite
            ' The same string is passed with the cursor reset to 0 each time, and fields come out
            ' in the order they appear. This read order must match the order the encoder writes
            ' them.
            i = 0
            .NumUniteReference = CInt(baschaine.Extr(sDecomp, i))
            i = 0
            .FlgValide = baschaine.ExtrBool(sDecomp, i)
            i = 0
            .libelle = baschaine.Extr(sDecomp, i)
            i = 0
            .libellePluriel = baschaine.Extr(sDecomp, i)
            i = 0
            .NumUnite = CInt(baschaine.ExtrNum(sDecomp, i))
            i = 0
            .OrdreGrandeur = CSng(baschaine.Extr(sDecomp, i))
            i = 0
            .Symbole = baschaine.Extr(sDecomp, i)
        End With

' Reached on success too. When FlgControleDecomp is set, the unit is re-encoded with the input's
' first character as separator and compared with the input, which exposes any field lost in the
' round trip.
Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sUnite, CompUnite(unite, VB.Left(sUnite, 1)))

    End Sub
    ''' <summary>
    ''' Decodes a sub-dosage: intake count, one encoded intake per count, duration, patient comment
    ''' and modified start and end dates. It then derives the computed fields through MajPoso.
    ''' </summary>
    Public Sub DecompPoso(ByRef sPoso As String, ByRef poso As BBasFrmOrdonnance.TypePoso)
        Dim cVersion As Short
        Dim i As Short
        If Not (FlgDev) Then On Error GoTo Erreur
        poso = RazPoso()
        Dim sDecomp As String
        sDecomp = sPoso

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)
        Select Case cVersion
            Case 1 To 1
            Case Else
                StopDev("")
        End Select

        With poso
            i = 0
            ' The count arrives as a string and is converted implicitly, which Option Strict Off
            ' allows. A count of 0 leaves Prise as RazPoso set it.
            .NbPrise = baschaine.Extr(sDecomp, i)
            If .NbPrise > 0 Then ReDim .Prise(0 To .NbPrise - 1)
            For i = 0 To .NbPrise - 1
                ' The cursor is passed as a literal 0 because i is the loop counter here, and
                ' resetting it would restart the loop.
                DecompPrise(baschaine.Extr(sDecomp, 0), .Prise(i))
            Next i
            i = 0
            .Duree.NbDuree = CShort(baschaine.ExtrNum(sDecomp, i))
            i = 0
            .Duree.NumUniteDuree = CInt(baschaine.ExtrNum(sDecomp, i))

            i = 0
            .ComPatient = baschaine.Extr(sDecomp, i)

            i = 0
            .DateDebutModifie = baschaine.Extr(sDecomp, i)
            i = 0
            .DateFinModifie = baschaine.Extr(sDecomp, i)
        End With
        ' MajPoso derives the label, totals and validity flags that MajPosologie later aggregates,
        ' so it must run after all raw fields are set.
        MajPoso(poso)

Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sPoso, CompPoso(poso, VB.Left(sPoso, 1)))

    End Sub
    ''' <summary>
    ''' Decodes one intake: quantity, entered quantity label, unit number, frequency and frequency
    ''' unit.
    ''' </summary>
    Public Sub DecompPrise(ByRef sPrise As String, ByRef Prise As BBasFrmOrdonnance.TypePrise)
        If Not (FlgDev) Then On Error GoTo Erreur
        Prise = RazPrise()
        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        sDecomp = sPrise

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)
        Select Case cVersion
            Case 1 To 1
            Case Else
                StopDev("")
        End Select

        With Prise
            i = 0
            .QuantitePrise = CSng(baschaine.ExtrNum(sDecomp, i))
            i = 0
            .LibelleQuantitePriseSaisie = baschaine.Extr(sDecomp, i)
            i = 0
            .NumUniteQuantite = CInt(baschaine.ExtrNum(sDecomp, i))
            i = 0
            .FrequencePrise = CShort(baschaine.ExtrNum(sDecomp, i))
            i = 0
            .NumUniteFrequence = CInt(baschaine.ExtrNum(sDecomp, i))
        End With
Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sPrise, CompPrise(Prise, VB.Left(sPrise, 1)))

    End Sub
    ''' <summary>
    ''' Unlike the other decoders, this one traps errors in development mode too.
    ''' </summary>
    Public Sub DecompClasse(ByRef sClasse As String, ByRef classe As bascommun.TypeClasse)
        On Error GoTo Erreur
        classe = RazClasse()
        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        sDecomp = sClasse

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)

        Select Case cVersion
            Case 1 To 1
            Case Else
                StopDev("")
        End Select

        With classe
            i = 0
            .NumClasse = CInt(baschaine.ExtrNum(sDecomp, i))
            i = 0
            .LibelleClasse = baschaine.Extr(sDecomp, i)
            i = 0
            .NiveauClasse = CInt(baschaine.ExtrNum(sDecomp, i))
            i = 0
            .DefinitionClasse = baschaine.Extr(sDecomp, i)
            i = 0
            .CodeClasse = baschaine.Extr(sDecomp, i)
            ' A class code is kept only when it is exactly five characters long; any other length
            ' is stored as empty.
            If (VB.Len(.CodeClasse) <> 5) Then .CodeClasse = ""
            i = 0
            .QuantiteClasse = CSng(baschaine.ExtrNum(sDecomp, i))
            i = 0
            .LibelleUnite = baschaine.Extr(sDecomp, i)
        End With
Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sClasse, CompClasse(classe, VB.Left(sClasse, 1)))

    End Sub

    ''' <summary>
    ''' Reads the version, which is not checked here, then the element count, then one substring per
    ''' element for DecompClasse. A count of 0 leaves the array erased.
    ''' </summary>
    Public Sub DeCompTableauClasse(ByRef sClasse As String, ByRef NbClasse As Integer, ByRef classe() As bascommun.TypeClasse)
        If Not (FlgDev) Then On Error GoTo Erreur
        NbClasse = 0
        Erase classe

        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        Dim j As Short

        sDecomp = sClasse

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)

        i = 0
        NbClasse = baschaine.Extr(sDecomp, i)


        If (NbClasse > 0) Then ReDim classe(0 To NbClasse - 1)
        For j = 0 To NbClasse - 1
            i = 0
            DecompClasse(baschaine.Extr(sDecomp, i), classe(j))
        Next j

Erreur:
        ' After an error, NbClasse can already be set while elements not yet reached keep default
        ' values.
        If FlgControleDecomp Then stopdevDifferenceString(sClasse, CompTableauClasse(NbClasse, classe, VB.Left(sClasse, 1)))

    End Sub
    ''' <summary>
    ''' Same table layout as the class table, with each element decoded by DecompEpp.
    ''' </summary>
    Public Sub DeCompTableauEpp(ByRef Sepp As String, ByRef NbEpp As Integer, ByRef Epp() As BBasFrmOrdonnance.TypeEpp)
        If Not (FlgDev) Then On Error GoTo Erreur
        NbEpp = 0
        Erase Epp

        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        Dim j As Short

        sDecomp = Sepp

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)

        i = 0
        NbEpp = baschaine.Extr(sDecomp, i)


        If (NbEpp > 0) Then ReDim Epp(0 To NbEpp - 1)
        For j = 0 To NbEpp - 1
            i = 0
            DecompEpp(baschaine.Extr(sDecomp, i), Epp(j))
        Next j

Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(Sepp, CompTableauEpp(NbEpp, Epp, VB.Left(Sepp, 1)))

    End Sub
    ''' <summary>
    ''' Same table layout, with each element decoded by DeCompPosologieSemp.
    ''' </summary>
    Public Sub DeCompTableauPosologieSemp(ByRef sPosologieSemp As String, ByRef NbPosologieSemp As Integer, ByRef PosologieSemp() As BBasFrmOrdonnance.TypePosologieSemp)
        ' La procédure qui décompose et dimensionne les éléments types tableau PosologieSemp
        If Not (FlgDev) Then On Error GoTo Erreur
        NbPosologieSemp = 0
        Erase PosologieSemp


        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        Dim j As Short

        sDecomp = sPosologieSemp

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)

        i = 0
        NbPosologieSemp = baschaine.Extr(sDecomp, i)


        If (NbPosologieSemp > 0) Then ReDim PosologieSemp(0 To NbPosologieSemp - 1)
        For j = 0 To NbPosologieSemp - 1
            i = 0
            DeCompPosologieSemp(baschaine.Extr(sDecomp, i), PosologieSemp(j))
        Next j

Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sPosologieSemp, CompTableauPosologieSemp(NbPosologieSemp, PosologieSemp, VB.Left(sPosologieSemp, 1)))

    End Sub
    ''' <summary>
    ''' Same table layout, with each element decoded by DecompVoie. PassageNouvellePosologie relies
    ''' on NbVoie and the labels set here.
    ''' </summary>
    Public Sub DeCompTableauVoie(ByRef sVoie As String, ByRef NbVoie As Integer, ByRef Voie() As BBasFrmOrdonnance.TypeVoie)
        If Not (FlgDev) Then On Error GoTo Erreur
        NbVoie = 0
        Erase Voie

        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        Dim j As Short

        sDecomp = sVoie

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)

        i = 0
        NbVoie = baschaine.Extr(sDecomp, i)


        If (NbVoie > 0) Then ReDim Voie(0 To NbVoie - 1)
        For j = 0 To NbVoie - 1
            i = 0
            DecompVoie(baschaine.Extr(sDecomp, i), Voie(j))
        Next j

Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sVoie, CompTableauVoie(NbVoie, Voie, VB.Left(sVoie, 1)))

    End Sub
    ''' <summary>
    ''' Always allocates twelve slots whatever the encoded count, and no count is returned to the
    ''' caller. Slots past the count keep default values.
    ''' </summary>
    Public Sub DeCompTableauPosoSemp(ByRef sPosoSemp As String, ByRef PosoSemp() As BBasFrmOrdonnance.TypePosoSemp)
        If Not (FlgDev) Then On Error GoTo Erreur
        Erase PosoSemp
        ReDim PosoSemp(0 To 11)

        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        Dim j As Short
        Dim NbPosoSemp As Integer

        sDecomp = sPosoSemp

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)

        i = 0
        ' A count above 12 overruns the fixed array and raises an index error. Outside development
        ' mode that error leads to Erreur.
        NbPosoSemp = baschaine.ExtrNum(sDecomp, i)

        For j = 0 To NbPosoSemp - 1
            i = 0
            DeCompPosoSemp(baschaine.Extr(sDecomp, i), PosoSemp(j))
        Next j

Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sPosoSemp, CompTableauPosoSemp(PosoSemp, VB.Left(sPosoSemp, 1)))

    End Sub

    ''' <summary>
    ''' Same table layout, with each element decoded by DecompUnite. Its labels are what
    ''' CompareUniteQuantite matches against in PassageNouvellePosologie.
    ''' </summary>
    Public Sub DeCompTableauUnite(ByRef sUnite As String, ByRef NbUnite As Integer, ByRef unite() As BBasFrmOrdonnance.TypeUnite)

        If Not (FlgDev) Then On Error GoTo Erreur
        NbUnite = 0
        Erase unite

        Dim sDecomp As String
        Dim cVersion As Short
        Dim i As Short
        Dim j As Short

        sDecomp = sUnite

        i = 0
        cVersion = baschaine.ExtrNum(sDecomp, i)

        i = 0
        NbUnite = baschaine.Extr(sDecomp, i)


        If (NbUnite > 0) Then ReDim unite(0 To NbUnite - 1)
        For j = 0 To NbUnite - 1
            i = 0
            DecompUnite(baschaine.Extr(sDecomp, i), unite(j))
        Next j

Erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sUnite, CompTableauUnite(NbUnite, unite, VB.Left(sUnite, 1)))

    End Sub

End Module
