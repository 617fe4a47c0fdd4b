' Prepares and reports prescription data: it refreshes an ordonnance's dates, totals, display name
' and allergy label, and builds a plain-text summary of the patient's treatment. It also loads a
' stored posology, creates blank prescription records, and handles keyboard and mouse input in
' posology text boxes. The code reads shared module state, chiefly patient, sDateJour, bpref,
' num_consult and FlgDev, and writes results back through ByRef arguments or return values. The
' unit-count helpers all parse text through AnalyseUnitePoso. Option Compare Text makes every
' plain string comparison in these methods case-insensitive, including the Select Case on the
' quarter suffix.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Windows.Forms

Partial Module BBasFrmOrdonnance


    '--------------------------------------------------------------------------
    ' Permet de Totaliser les prix, le nom de l'ordonnance ....
    ' a appeler avant l'impression et la validation de l'ordonnance
    ' initialise l'allergie de controle
    '--------------------------------------------------------------------------
    Public Sub MajOrdonnance(ByRef Ordonnance As TypeOrdonnance)
        Dim i As Short
        Dim DateCour As Integer
        Dim DeltaDate As Integer
        Dim k As Short
        Dim Medicament As TypeMedicament
        Medicament.Initialize()
        Ordonnance.prix = 0
        Ordonnance.PrixRmbt = 0
        Ordonnance.NomOrdo = ""
        Ordonnance.FlgUneSpecialiteDci = False
        ' Every medicament is marked valid and takes the ordonnance's substitution and chronic
        ' settings, so those per-line values are overwritten on each refresh.
        For i = 0 To Ordonnance.NbMedicament - 1
            With Ordonnance.Medicament(i)
                .FlgValide = True
                .IdSubstitution = Ordonnance.IdSubstitution
                .FlgOrdoChronique = Ordonnance.FlgChronique
                With .Posologie
                    .NumPosologie = 0
                    ' The posology starts on the prescription date and has an open end, marked by
                    ' the far 2099 date. The loop below moves the end to the last poso's end.
                    .DateDebut = Ordonnance.DatePrescription
                    .DateFin = CDate("31/12/2099")
                    ' Attribue une Date de debut et de fin pour chaque poso, le prix etc...

                    DateCour = Ordonnance.DatePrescription.ToOADate
                    For k = 0 To .NbPoso - 1
                        With .poso(k)
                            .DateDebut = DateTime.FromOADate(DateCour)
                            DeltaDate = .Duree.DureePosoEnJours
                            ' A duration of zero or less leaves the poso open-ended. With zero,
                            ' DateCour does not advance, so the next poso starts on the same day.
                            If DeltaDate > 0 Then
                                If DeltaDate < 1 Then DeltaDate = 1
                                .DateFin = DateTime.FromOADate(DateCour + DeltaDate - 1)
                            Else
                                .DateFin = CDate("31/12/2099")
                            End If
                            ' Dates entered by hand override the computed ones. DateCour still
                            ' advances by the computed duration, so a hand-edited date does not
                            ' shift the following posos.
                            If .DateDebutModifie <> "" Then .DateDebut = CDate(.DateDebutModifie)
                            If .DateFinModifie <> "" Then .DateFin = CDate(.DateFinModifie)
                            DateCour = DateCour + DeltaDate
                        End With
                        ' Overwritten on each pass, so the posology ends when its last poso ends.
                        ' With no poso it keeps the 2099 end.
                        .DateFin = .poso(k).DateFin
                    Next k
                End With
                Ordonnance.prix = Ordonnance.prix + Ordonnance.Medicament(i).PrixPosologie
                ' The first NbAld medicaments count at full price in the reimbursed total when
                ' they have any reimbursed price. Example: price 10 and reimbursed 6.5 adds 10 to
                ' PrixRmbt for an ALD line, and 6.5 for any other line.
                If i < Ordonnance.NbAld And Ordonnance.Medicament(i).PrixRmbtPosologie > 0 Then
                    Ordonnance.PrixRmbt = Ordonnance.PrixRmbt + Ordonnance.Medicament(i).PrixPosologie
                Else
                    Ordonnance.PrixRmbt = Ordonnance.PrixRmbt + Ordonnance.Medicament(i).PrixRmbtPosologie
                End If
                ' Names are joined with "  -  ", giving for example "A (poso A)  -  B (poso B)".
                If Ordonnance.NomOrdo <> "" Then Ordonnance.NomOrdo = Ordonnance.NomOrdo & "  -  "

                ' With IdSubstitution equal to 2 the DCI label is shown; any other value shows the
                ' public name.
                If Ordonnance.IdSubstitution = 2 Then
                    Ordonnance.NomOrdo = Ordonnance.NomOrdo & Ordonnance.Medicament(i).LibelleDci
                Else
                    Ordonnance.NomOrdo = Ordonnance.NomOrdo & Ordonnance.Medicament(i).LibellePublicMed
                End If
                ' A negative box count marks the line as not to be dispensed inside the name.
                If Ordonnance.Medicament(i).Posologie.NbBoite < 0 Then _
                        Ordonnance.NomOrdo = Ordonnance.NomOrdo & " ** A NE PAS DELIVRER ** "

                Ordonnance.NomOrdo = Ordonnance.NomOrdo & " (" & Ordonnance.Medicament(i).Posologie.LibellePosologie & ")"
                Ordonnance.FlgUneSpecialiteDci = Ordonnance.FlgUneSpecialiteDci Or Ordonnance.Medicament(i).FlgSpecialiteDCI
            End With
        Next i
        ' An ordonnance without medicaments is named after its prescription date.
        If Ordonnance.NomOrdo = "" Then Ordonnance.NomOrdo = "Ordo du " & CStr(Ordonnance.DatePrescription)

        ' The chronic prefix takes precedence over the other-doctor prefix. Standard ordonnances
        ' get neither.
        If Ordonnance.FlgStandard Then
            ' cas des ordonnances standard : le libellé '(Standard)' n'est plus ajouté
        Else
            If Ordonnance.FlgChronique Then
                Ordonnance.NomOrdo = "Chronique : " & Ordonnance.NomOrdo
            ElseIf Ordonnance.FlgAutreMedecin Then
                Ordonnance.NomOrdo = "( Autre Medecin ) " & Ordonnance.NomOrdo
            End If
        End If
        ' An ordonnance is old only when it is neither chronic, standard nor from another doctor,
        ' and its prescription date differs from today's date in sDateJour.
        Ordonnance.FlgAncien = Not Ordonnance.FlgChronique And Not Ordonnance.FlgStandard And
                                  Not Ordonnance.FlgAutreMedecin And Ordonnance.DatePrescription <> CDate(sDateJour)
        ' The clamp runs after the totals, so PrixRmbt was already computed with the out-of-range
        ' NbAld.
        If Ordonnance.NbAld > Ordonnance.NbMedicament Then
            Ordonnance.NbAld = 0
            StopDev(".NbAld>.NbMedicament")
        End If
        '   initialisation de l'allergie de controle
        Ordonnance.LibelleAllergieControle = ""
        ' The four allergy lists are joined in a fixed order (UV, medicaments, substances,
        ' classes) with " , " between entries, each contributing its LibelleClasse.
        For i = 0 To patient.NbUvAllergieEcran - 1
            If Ordonnance.LibelleAllergieControle <> "" Then Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & " , "
            Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & patient.UvAllergieEcran(i).LibelleClasse
        Next i
        For i = 0 To patient.NbMedicamentAllergieEcran - 1
            If Ordonnance.LibelleAllergieControle <> "" Then Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & " , "
            Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & patient.MedicamentAllergieEcran(i).LibelleClasse
        Next i
        For i = 0 To patient.NbSubstanceAllergieEcran - 1
            If Ordonnance.LibelleAllergieControle <> "" Then Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & " , "
            Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & patient.SubstanceAllergieEcran(i).LibelleClasse
        Next i
        For i = 0 To patient.NbClasseAllergieEcran - 1
            If Ordonnance.LibelleAllergieControle <> "" Then Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & " , "
            Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & patient.ClasseAllergieEcran(i).LibelleClasse
        Next i
    End Sub


    ''' <summary>
    ''' Returns the treatment report as text: a header, then the valid lines of OrdonnanceTraitement
    ''' grouped in three sections. It then appends inactive earlier prescriptions that share the
    ''' first five ATC characters with today's ordonnance, and separately with Medicament.
    ''' </summary>
    Public Function LibelleTraitement(ByRef OrdonnanceTraitement As TypeOrdonnance, ByRef OrdonnanceEnCours As TypeOrdonnance,
                                      ByRef Medicament As TypeMedicament) As String
        Dim LibelleTemp, LigneTemp As String
        Dim LibelleChronique As String
        Dim LibelleEnCours As String
        Dim LibelleSansRisque As String
        Dim i, j, k As Short

        LibelleChronique = ""
        LibelleEnCours = ""
        LibelleSansRisque = ""
        ' Header with patient identity, birth date and today's date, followed by an extra blank
        ' line.
        LibelleTemp = vbCrLf & "TRAITEMENT de " & patient.nom & " " & patient.prenom & " ( Date de naissance: " & VB6.Format(patient.DateNaissance, "dd/mm/yyyy") & " ) à la date du " & VB6.Format(sDateJour, "dd/mm/yyyy") & vbCrLf & vbCrLf
        LibelleTemp = LibelleTemp & vbCrLf ' blanc pour separer de la requete precedente venant d'herbergement 
        ' éléments communs a tous les med 
        If OrdonnanceTraitement.NbMedicament > 0 Then
            ' Only lines whose posology is valid are listed here. The inactive ones are used only
            ' by the ATC sections below.
            For j = 0 To OrdonnanceTraitement.NbMedicament - 1
                With OrdonnanceTraitement.Medicament(j)
                    If .Posologie.FlgValide Then
                        LigneTemp = ""
                        LigneTemp = LigneTemp & "   " & .LibelleTraitement
                        ' In FlgDev mode the posology's full date range is shown on the medicament
                        ' line.
                        If FlgDev Then LigneTemp = LigneTemp & "  (  " & VB6.Format(.Posologie.DateDebut, "dd/mm/yyyy") & " => " & VB6.Format(.Posologie.DateFin, "dd/mm/yyyy") & " )"
                        LigneTemp = LigneTemp & vbCrLf
                        ' A label that begins with "(NC)", compared case-insensitively, is listed
                        ' without its poso detail lines.
                        If InStr(.LibelleTraitement, "(NC)", CompareMethod.Text) <> 1 Then
                            For k = 0 To .Posologie.NbPoso - 1
                                With .Posologie.poso(k)
                                    If .FlgValide Then
                                        LigneTemp = LigneTemp & "         " & .LibellePoso
                                        ' The range is printed only for posos that end before the
                                        ' open-ended 2099 marker.
                                        If .DateFin < CDate("31/12/2099") Then LigneTemp = LigneTemp & "  ( du " & .DateDebut & " au  " & .DateFin & " )"
                                        LigneTemp = LigneTemp & vbCrLf
                                    End If
                                End With
                            Next k
                        End If
                        If LigneTemp <> "" Then
                            ' Each line goes to exactly one bucket. The current-ordonnance flag
                            ' wins over the chronic flag, and everything else falls into the plain
                            ' in-progress bucket.
                            If .FlgordoEnCours Then
                                LibelleEnCours = LibelleEnCours & LigneTemp & vbCrLf
                            ElseIf .FlgOrdoChronique Then
                                LibelleChronique = LibelleChronique & LigneTemp & vbCrLf
                            Else
                                LibelleSansRisque = LibelleSansRisque & LigneTemp & vbCrLf
                            End If
                        End If
                    End If
                End With
            Next j
        End If
        ' Sections appear in the order chronic, in progress, current ordonnance. Each is flagged
        ' as not used for alerts unless its bpref entry (71, 72, 70) or FlgToutesLesAlertes is
        ' set.
        If LibelleChronique <> "" Then
            LibelleTemp = LibelleTemp & "TRAITEMENT CHRONIQUE"
            If Not (bpref(71) Or OrdonnanceTraitement.FlgToutesLesAlertes) Then LibelleTemp = LibelleTemp & " ***   NON UTILISE DANS LE CALCUL DES ALERTES   ***"
            LibelleTemp = LibelleTemp & vbCrLf & LibelleChronique & vbCrLf
        End If
        If LibelleSansRisque <> "" Then
            LibelleTemp = LibelleTemp & "TRAITEMENT EN COURS"
            If Not (bpref(72) Or OrdonnanceTraitement.FlgToutesLesAlertes) Then LibelleTemp = LibelleTemp & " ***   NON UTILISE DANS LE CALCUL DES ALERTES   ***"
            LibelleTemp = LibelleTemp & vbCrLf & LibelleSansRisque & vbCrLf
        End If
        If LibelleEnCours <> "" Then
            LibelleTemp = LibelleTemp & "ORDONNANCE EN COURS"
            If Not (bpref(70) Or OrdonnanceTraitement.FlgToutesLesAlertes) Then LibelleTemp = LibelleTemp & " ***   NON UTILISE DANS LE CALCUL DES ALERTES   ***"
            LibelleTemp = LibelleTemp & vbCrLf & LibelleEnCours & vbCrLf
        End If
        ' This section applies only when today's ordonnance has medicaments and is dated today
        ' (sDateJour).
        If OrdonnanceEnCours.NbMedicament > 0 And OrdonnanceEnCours.DatePrescription = CDate(sDateJour) Then
            ' calcul des meds precedement prescrits apartenant a la classe ATC identique a ceux de l ordo en cours
            LibelleChronique = ""
            For j = 0 To OrdonnanceEnCours.NbMedicament - 1
                For i = 0 To OrdonnanceTraitement.NbMedicament - 1
                    With OrdonnanceTraitement.Medicament(i)
                        ' Matching uses the first five characters of the ATC code, so "C09AA02"
                        ' and "C09AA05" match through "C09AA". A treatment line matching several
                        ' current medicaments is listed once per match.
                        If Left(.CodeClasseATC, 5) = Left(OrdonnanceEnCours.Medicament(j).CodeClasseATC, 5) _
                                And (Not .Posologie.FlgValide) And (Not .FlgordoEnCours) _
                                And .CodeClasseATC <> "" Then
                            LigneTemp = ""
                            LigneTemp = LigneTemp & "      " & .LibelleTraitement
                            LigneTemp = LigneTemp & "   ( Classe ATC: " & .CodeClasseATC & ")"
                            LigneTemp = LigneTemp & vbCrLf
                            For k = 0 To .Posologie.NbPoso - 1
                                With .Posologie.poso(k)
                                    LigneTemp = LigneTemp & "         " & .LibellePoso
                                    If .DateFin < CDate("31/12/2099") Then LigneTemp = LigneTemp & "  ( du " & .DateDebut & " au  " & .DateFin & " )"
                                    ' In FlgDev mode each poso also shows its dates in dd/mm/yyyy
                                    ' form, after the plain range.
                                    If FlgDev Then LigneTemp = LigneTemp & "  (  " & VB6.Format(.DateDebut, "dd/mm/yyyy") & " => " & VB6.Format(.DateFin, "dd/mm/yyyy") & " )"
                                    LigneTemp = LigneTemp & vbCrLf
                                End With
                            Next k
                            If LigneTemp <> "" Then
                                LibelleChronique = LibelleChronique & LigneTemp & vbCrLf
                            End If
                        End If
                    End With
                Next i
            Next j
            If LibelleChronique <> "" Then LibelleTemp = LibelleTemp & vbCrLf & "MEDICAMENTS PRECEDEMMENT PRESCRITS ( depuis moins d'un an) , APPARTENANT A LA CLASSE ATC DES MEDICAMENTS DE l'ORDONNANCE EN COURS" & vbCrLf & LibelleChronique
        End If
        ' This section runs only when a valid medicament is passed, for example one being created.
        If Medicament.FlgValide Then
            ' calcul des meds precedement prescrits apartenant a la classe ATC du mede crée
            LibelleChronique = ""
            For j = 0 To OrdonnanceTraitement.NbMedicament - 1
                With OrdonnanceTraitement.Medicament(j)
                    ' Unlike the section above, there is no test for an empty code or for the
                    ' current-ordonnance flag. Two empty codes compare equal on their first five
                    ' characters.
                    If Left(.CodeClasseATC, 5) = Left(Medicament.CodeClasseATC, 5) And (Not .Posologie.FlgValide) Then
                        LigneTemp = ""
                        LigneTemp = LigneTemp & "      " & .LibelleTraitement
                        If .Posologie.DateFin < CDate("31/12/2099") Then LigneTemp = LigneTemp & "  ( du " & .Posologie.DateDebut & " au " & .Posologie.DateFin & " )"
                        LigneTemp = LigneTemp & "   ( " & .CodeClasseATC & " : " & .LibelleClasseATC & " )"
                        LigneTemp = LigneTemp & vbCrLf
                        For k = 0 To .Posologie.NbPoso - 1
                            With .Posologie.poso(k)

                                LigneTemp = LigneTemp & "         " & .LibellePoso
                                If .DateFin < CDate("31/12/2099") Then LigneTemp = LigneTemp & "  ( du " & .DateDebut & " au  " & .DateFin & " )"
                                LigneTemp = LigneTemp & vbCrLf
                            End With
                        Next k
                        If LigneTemp <> "" Then LibelleChronique = LibelleChronique & LigneTemp & vbCrLf
                    End If
                End With
            Next j
            If LibelleChronique <> "" Then LibelleTemp = LibelleTemp & vbCrLf & "MEDICAMENTS PRECEDEMMENT PRESCRITS, APPARTENANT A LA CLASSE ATC DE " & Medicament.LibellePublicMed & "   ( " & Medicament.CodeClasseATC & " : " & Medicament.LibelleClasseATC & " )" & vbCrLf & LibelleChronique
        End If
        Return LibelleTemp
    End Function


    ''' <summary>
    ''' Looks up a med_posologie record by number in db_loc. If one is found, its Posologie field is
    ''' decoded into a new TypePosologie through DecompPosologie and its number and name are copied.
    ''' Otherwise the fresh, empty posology is returned.
    ''' </summary>
    Function TransfertPosologieBaseMemoire(ByRef NumPosologie As Integer) As TypePosologie
        Dim rs_poso As DAO.Recordset
        Dim Poso As TypePosologie
        Poso = New TypePosologie
        rs_poso = SelEnrNum(db_loc, "med_posologie", NumPosologie)
        If rs_poso.RecordCount > 0 Then
            Call DecompPosologie(rs_poso.Fields("Posologie").Value, Poso)
            Poso.NumPosologie = rs_poso.Fields("num").Value
            Poso.LibelleNumPosologie = rs_poso.Fields("nom").Value
        End If
        ' The recordset is closed on both paths, found or not.
        rs_poso.Close()
        rs_poso = Nothing
        Return Poso
    End Function


    '-----------------------------------------------------------------------------------
    ' Nom : maj_med_chronique
    '------------------------------------------------------------------------------------
    Public Sub maj_med_chronique()
        Dim rs_docu As DAO.Recordset = Nothing

        ' The method does nothing unless preference 8 is set.
        If Not bpref(8) Then Exit Sub


        ' ouverture de la base docu
        Call basbase.OuvertureTableClone(rs_docu, docu)
        Teleservices.BaseUtil.IndexEnr(rs_docu, "classe-num_patient")
        ' Seeks the first docu record indexed on class 12 and the current patient. The loop then
        ' steps forward until it reaches the end, a failed seek, or a record of another patient or
        ' class.
        Call basbase.SeekEnr(rs_docu, "=", 12S, patient.NumPatient)
        Do While Not (rs_docu.EOF Or rs_docu.NoMatch)
            If rs_docu.Fields("num_patient").Value <> patient.NumPatient Or rs_docu.Fields("classe").Value <> 12S Then Exit Do
            rs_docu.MoveNext()
        Loop
        rs_docu.Close()
        rs_docu = Nothing

    End Sub



    ''' <summary>
    ''' A blank ordonnance bound to the current consultation and patient, dated today from
    ''' sDateJour, and flagged to be validated on exit.
    ''' </summary>
    Public Function RazOrdonnance() As TypeOrdonnance
        Dim newOrdo As New TypeOrdonnance
        With newOrdo
            .Numconsult = num_consult
            .NumPatient = patient.NumPatient
            .DatePrescription = CDate(BasSysteme.sDateJour)
            .FlgOrdoAValiderALaSortie = True
        End With
        Return newOrdo
    End Function
    ''' <summary>
    ''' Same as RazOrdonnance, with FlgEnCours also set.
    ''' </summary>
    Public Function RazOrdonnanceEnCours() As TypeOrdonnance
        Dim newOrdo As TypeOrdonnance
        newOrdo = RazOrdonnance()
        newOrdo.FlgEnCours = True
        Return newOrdo
    End Function
    ''' <summary>
    ''' A blank poso always holds exactly one blank prise, and NbPrise is set to match the array
    ''' length.
    ''' </summary>
    Public Function RazPoso() As TypePoso
        Dim newPoso As New TypePoso

        ReDim newPoso.Prise(0)
        newPoso.NbPrise = 1

        newPoso.Prise(0) = RazPrise()
        Return newPoso
    End Function
    Public Function RazPrise() As TypePrise
        Dim newPrise As New TypePrise
        Return newPrise
    End Function
    Public Function RazVoie() As TypeVoie
        Dim newVoie As New TypeVoie
        Return newVoie
    End Function
    Public Function RazEpp() As TypeEpp
        Dim newEpp As New TypeEpp
        Return newEpp
    End Function
    Public Function RazPosoSemp() As TypePosoSemp
        Dim newPosoSemp As New TypePosoSemp
        Return newPosoSemp
    End Function
    Public Function RazPosologieSemp() As TypePosologieSemp
        Dim newPosoSemp As New TypePosologieSemp
        With newPosoSemp
            ' Gives twelve entries, indices 0 to 11.
            ReDim .PosoSemp(11)
        End With
        Return newPosoSemp
    End Function
    Public Function RazClasse() As TypeClasse
        Dim newClasse As New TypeClasse
        Return newClasse
    End Function
    Public Function razUnite() As TypeUnite
        Dim newUnite As New TypeUnite
        Return newUnite
    End Function

    Public Function RazSubstance() As TypeSubstance
        Dim newSubstance As New TypeSubstance
        Return newSubstance
    End Function
    Public Function RazProduit() As TypeProduit
        Dim newProduit As New TypeProduit
        Return newProduit
    End Function
    ''' <summary>
    ''' A blank posology holds one blank poso, keeping NbPoso equal to the array length.
    ''' </summary>
    Public Function RazPosologie() As TypePosologie
        Dim newPosologie As New TypePosologie
        With newPosologie
            .NbPoso = 1
            ReDim .poso(0)
            .poso(0) = RazPoso()
        End With
        Return newPosologie
    End Function
    ''' <summary>
    ''' Normalises the box to a whole count: "12x" becomes "12", while "0", a negative value or
    ''' "abc" empties the box and returns 0.
    ''' </summary>
    Public Function PosoChange(ByRef c As System.Windows.Forms.TextBox) As Short
        If Val(c.Text) < 1 Then
            c.Text = ""
        Else
            c.Text = Val(c.Text)
        End If
        Return Val(c.Text)
    End Function
    Public Sub PosoKeyPress(ByRef c As System.Windows.Forms.TextBox, ByRef KeyAscii As Short)
        ' Character codes 43 and 45 are '+' and '-'. They step the value up or down and set
        ' KeyAscii to 0, so the sign is not typed into the box. No lower bound is applied here.
        If KeyAscii = 43 Then
            c.Text = Val(c.Text) + 1
            KeyAscii = 0
        ElseIf KeyAscii = 45 Then
            c.Text = Val(c.Text) - 1
            KeyAscii = 0
        End If
    End Sub
    Public Sub PosoMouseDown(ByRef c As System.Windows.Forms.TextBox, ByRef Button As Short)
        ' Button vaut 0,2 ou 4 
        Select Case Button
            ' A Button value of 2 adds one and 4 subtracts one. Any other value, including 0,
            ' leaves the box unchanged.
            Case 2
                c.Text = Val(c.Text) + 1
            Case 4
                c.Text = Val(c.Text) - 1
        End Select
    End Sub

    ' permet de saisr une nbre d'unite de prise avec ou sans 1/4 de cp  ou 1/4 de sachet
    '  et retourne le nombre qtsabts ecrit en un reel 
    Public Function NbUnitePosoChange(ByRef c As System.Windows.Forms.TextBox, Optional ByRef FlgAUtoriseVirgule As Object = Nothing) As Single
        Dim sUnite, sQuart As String
        Dim temp As String = c.Text
        Dim Valeur As Single

        ' The decimal separator is always allowed here, whatever FlgAUtoriseVirgule holds. The box
        ' is then rewritten with the cleaned whole part and quarter suffix.
        AnalyseUnitePoso(temp, sUnite, sQuart, Valeur, True)
        c.Text = sUnite & sQuart
        ' A position beyond the text length puts the caret at the end of the text.
        c.SelectionStart = 9999
        Return Valeur

    End Function
    Public Sub AnalyseUnitePoso(ByRef s As String, ByRef sUnite As String, ByRef sQuart As String, Optional ByRef Valeur As Single = 0.0, Optional ByVal FlgAUtoriseVirgule As Boolean = False)
        Dim ccc As Short
        Dim d, q As String
        Dim i As Integer

        ' Finds the first space. With no space, ccc ends at Len(s)+1, so q becomes "" and d keeps
        ' the whole text.
        For ccc = 1 To Len(s)
            If Mid(s, ccc, 1) = " " Then
                Exit For
            End If
        Next ccc

        ' The quarter part keeps its leading space; for example "2 1/2" gives d "2" and q " 1/2".
        q = Mid(s, ccc)
        d = Mid(s, 1, ccc - 1)

        ' reformatage de la partie num

        For ccc = Len(d) To 1 Step -1
            'UPGRADE_WARNING: Select Case ont une nouvelle sémantique de vérification de type. Cliquez pour plus d'informations :'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="CA052C9F-99C4-47C4-A843-BE2E8D107D05"'
            i = Asc(Mid(d, ccc, 1))
            ' Scanning right to left means removing a character never shifts the positions still
            ' to be checked. Digits are kept, the decimal separator is kept only when allowed, and
            ' every other character is removed, so "1a2" becomes "12".
            Select Case i
                Case 48 To 57
                Case Asc(SepDeci)
                    If Not FlgAUtoriseVirgule Then
                        d = Mid(d, 1, ccc - 1) & Mid(d, ccc + 1)
                    End If


                Case Else
                    d = Mid(d, 1, ccc - 1) & Mid(d, ccc + 1)

            End Select

        Next ccc

        ' reformatage de la partie 1/4 ou 1/2 ou 3/4

        'UPGRADE_WARNING: Select Case ont une nouvelle sémantique de vérification de type. Cliquez pour plus d'informations :'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="CA052C9F-99C4-47C4-A843-BE2E8D107D05"'
        Select Case q
            ' Incomplete forms such as " 1" or " 3/" are kept so a fraction can be typed one
            ' character at a time. Anything else, such as " 3/8", is dropped.
            Case "", " ", " 1", " 3", " 1/", " 3/", " 1/4", " 1/2", " 3/4"
            Case Else
                q = ""
        End Select

        sUnite = d
        sQuart = q
        ' calcul de la valeur unite
        'UPGRADE_WARNING: Le paramètre facultatif Valeur peut ne pas avoir été envoyé sans que ce soit expressément voulu. Cliquez pour plus d'informations :'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="AC29AE83-3DE1-42B6-89CF-8C3BF7231D1C"'

        On Error Resume Next
        ' If CSng fails, for example on a lone separator, the error is skipped and Valeur keeps
        ' its value on entry, so callers pass 0. The quarter value from ValeurQuart is then added.
        If d = "" Then
            Valeur = 0
        Else
            Valeur = CSng(d)
        End If
        'UPGRADE_WARNING: Le paramètre facultatif Valeur peut ne pas avoir été envoyé sans que ce soit expressément voulu. Cliquez pour plus d'informations :'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="AC29AE83-3DE1-42B6-89CF-8C3BF7231D1C"'
        Valeur = Valeur + bascommun.ValeurQuart(q)
    End Sub

    ''' <summary>
    ''' Turns a list pointer into an insertion index. The codes -2, -3, -4 and -5 map to the scroll
    ''' position, NbAld, NbAld again and NbMedicament; any other value passes through.
    ''' </summary>
    Function ModifPt(ByRef pt As Short, ByRef Ordonnance As TypeOrdonnance) As Short
        If pt = -2 Then
            ' cas du up , on decremente xd ele ascenseur geré par la fct positionAscenceur
            ModifPt = Ordonnance.ascenseur
        ElseIf pt = -3 Then
            ModifPt = Ordonnance.NbAld
        ElseIf pt = -4 Then
            ModifPt = Ordonnance.NbAld
        ElseIf pt = -5 Then
            ModifPt = Ordonnance.NbMedicament
        Else
            ModifPt = pt
        End If
        ' The clamp allows NbMedicament itself, one past the last line. Example with 5
        ' medicaments: -1 gives 0 and 9 gives 5.
        If ModifPt < 0 Then ModifPt = 0
        If ModifPt > Ordonnance.NbMedicament Then ModifPt = Ordonnance.NbMedicament
    End Function


    ''' <summary>
    ''' Steps the whole-unit part while keeping the quarter suffix. An empty box becomes "1" on an
    ''' increment.
    ''' </summary>
    Public Sub NbUnitePosoMouseDown(ByRef c As System.Windows.Forms.TextBox, ByRef Button As Short)
        ' Button vaut 0,2 ou 4 
        Dim sUnite, sQuart, temp As String
        Dim Valeur As Single
        temp = c.Text
        AnalyseUnitePoso(temp, sUnite, sQuart, Valeur, True)
        Select Case Button
            Case 2
                c.Text = Val(sUnite) + 1 & sQuart
            Case 4
                c.Text = Val(sUnite) - 1 & sQuart
        End Select
        ' The second parse removes every character that is not a digit or separator, including a
        ' minus sign produced by stepping below zero. For example, "0 1/2" stepped down gives "-1
        ' 1/2", which is then rewritten as "1 1/2".
        temp = c.Text
        Valeur = 0
        AnalyseUnitePoso(temp, sUnite, sQuart, Valeur, True)
        c.Text = sUnite & sQuart
        c.SelectionStart = 9999
    End Sub

End Module
