' Computes drug interactions for a prescription and builds a patient's physiological profile from
' the medication database, plus a few lookups by code. CalculInteractionEntreTousMedicaments
' groups the prescription's active medicines by interaction class, queries each class pair once,
' and writes interaction text and counts back into the prescription passed by reference.
' initPatientPhysio reads weight, amenorrhoea, breastfeeding and creatinine clearance from the
' patient's stored variables and, with age and sex, queries matching physiological classes,
' handing each recordset to AjouteClassePhysio. The remaining functions resolve a label, a virtual
' medicine code or a lowest unit price through queries on bascommun.db_med. Option Compare Text
' makes the string comparisons and InStr calls here case-insensitive.
Option Compare Text

Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

Partial Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''                                                                  ''
    ''          Calcul des interactions médicamenteuses                 ''
    ''                                                                  ''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Sub CalculInteractionEntreTousMedicaments(ByRef OrdonnanceTotal As BBasFrmOrdonnance.TypeOrdonnance) Implements Vidal_interface.CalculInteractionEntreTousMedicaments
        ' The first phase builds dictClass, with one entry per interaction class number found on a
        ' qualifying medicine, each listing the indices of the medicines that carry that class. A
        ' medicine qualifies when it is valid, flagged for interaction, alert-enabled (or all
        ' alerts are requested) and its dosage period covers sDateJour. Class numbers of 0 or less
        ' are ignored. A medicine with no qualifying class never appears in the result.
        Dim dictClass As List(Of dictClasses) = New List(Of dictClasses)
        ' dictInter(k) holds, for medicine k, the higher-index medicines it interacts with. Each
        ' pair is stored only under its lower index, so only that medicine receives the text.
        Dim dictInter() As List(Of interactionsMedicament)

        For indexMed As Short = 0 To OrdonnanceTotal.NbMedicament - 1
            If base_med_obselete = False And OrdonnanceTotal.Medicament(indexMed).Posologie.DateDebut <= CDate(sDateJour) _
                    And OrdonnanceTotal.Medicament(indexMed).Posologie.DateFin >= CDate(sDateJour) And OrdonnanceTotal.Medicament(indexMed).FlgValide And _
                    (OrdonnanceTotal.Medicament(indexMed).FlgAlerte Or OrdonnanceTotal.FlgToutesLesAlertes) And OrdonnanceTotal.Medicament(indexMed).FlgInteraction Then
                For numClasse As Short = 0 To OrdonnanceTotal.Medicament(indexMed).NbClasseInteractions - 1
                    If OrdonnanceTotal.Medicament(indexMed).ClasseInteraction(numClasse).NumClasse > 0 Then
                        Dim classeRecherchee As Short = OrdonnanceTotal.Medicament(indexMed).ClasseInteraction(numClasse).NumClasse
                        ' The linear search keeps one entry per class number. The first medicine
                        ' seen with a class creates its entry, together with the class label.
                        Dim indexClasse As Short = dictClass.FindIndex(Function(c) c.classeMedicament = classeRecherchee)
                        If indexClasse < 0 Then
                            Dim nouvelleClasse As dictClasses = New dictClasses
                            nouvelleClasse.classeMedicament = OrdonnanceTotal.Medicament(indexMed).ClasseInteraction(numClasse).NumClasse
                            nouvelleClasse.libelleClasse = OrdonnanceTotal.Medicament(indexMed).ClasseInteraction(numClasse).LibelleClasse
                            nouvelleClasse.indicesMedicaments = New List(Of Short)
                            dictClass.Add(nouvelleClasse)
                            indexClasse = dictClass.Count - 1
                        End If
                        dictClass.Item(indexClasse).indicesMedicaments.Add(indexMed)
                    End If
                Next
            End If
        Next
        ' Sorting by class number before any pair is examined makes i <= j mean num0 <= num1 in
        ' the queries below. The positions i and j recorded in each interaction stay valid for the
        ' label lookups at the end, because dictClass is not reordered afterwards.
        dictClass.Sort(Function(x, y) x.classeMedicament.CompareTo(y.classeMedicament))
        ' ReDim gives an upper bound of NbMedicament, so there are NbMedicament + 1 lists. The
        ' output loop reads only the first NbMedicament.
        ReDim dictInter(OrdonnanceTotal.NbMedicament)
        For indexMed As Short = 0 To dictInter.Length - 1
            dictInter(indexMed) = New List(Of interactionsMedicament)
        Next
        Dim rec_ As DAO.Recordset
        Dim sArgument As String
        Dim sCritere As String
        Dim masque As Long = 0
        Dim sChaine As String
        Dim idxEnteteMasque As Short
        ' Each unordered pair of classes, including a class with itself, is queried once, with the
        ' smaller class number as t10.f0. For example, two medicines sharing class 5 are matched
        ' through the pair (5, 5).
        For i As Short = 0 To dictClass.Count - 1
            For j As Short = i To dictClass.Count - 1
                Dim num0 As Short = dictClass.Item(i).classeMedicament
                Dim num1 As Short = dictClass.Item(j).classeMedicament
                sArgument = "( (  t10"
                sArgument = sArgument & " left join t45 on t10.f6=t45.f0 )"
                sArgument = sArgument & " left join t1g on t10.f2=t1g.f0 )"
                sCritere = "t10.f0 = " & CStr(num0) & _
                   " AND t10.f1 =" & CStr(num1)
                rec_ = SqlSelect(bascommun.db_med, sArgument, sCritere, "", "", "", "", 0, False)
                ' A single matching row is expected; more than one goes to StopDev, and only the
                ' current row's fields are read.
                If rec_.RecordCount > 1 Then
                    StopDev("")
                End If
                If rec_.RecordCount > 0 Then
                    Dim sDateMaj As String = ""
                    Dim sLibelle As String = ""
                    Dim sLibelleEntete As String = ""
                    For indexMed1 As Short = 0 To dictClass.Item(i).indicesMedicaments.Count - 1
                        For indexMed2 As Short = 0 To dictClass.Item(j).indicesMedicaments.Count - 1
                            ' A medicine that belongs to both classes is not paired with itself.
                            If dictClass.Item(i).indicesMedicaments.Item(indexMed1) <> dictClass.Item(j).indicesMedicaments.Item(indexMed2) Then
                                masque = masque + 2 ^ rec_.Fields("t10.f2").Value
                                ' The date, decoded description and header are read once per class
                                ' pair and shared by every medicine pair it matches.
                                If sDateMaj = "" Then
                                    sDateMaj = VB6.Format(rec_.Fields("t10.fc").Value, "dd/mm/yyyy")
                                    sChaine = DeCompresseChaine(rec_.Fields("t10.f5").Value)
                                    sLibelle = MiseEnFormeChaine(ConvSgmlTxt(sChaine, 150, 13), 6)
                                    sLibelleEntete = rec_.Fields("t1g.f1").Value
                                End If

                                Dim idMedCible As Short = 0
                                Dim idMedOrigine As Short = 0
                                ' The origin is the lower medicine index and the target the
                                ' higher, so (2, 0) and (0, 2) land in the same entry. For
                                ' medicines 0 and 2, the entry goes into dictInter(0) with target
                                ' 2.
                                If dictClass.Item(j).indicesMedicaments.Item(indexMed2) < dictClass.Item(i).indicesMedicaments.Item(indexMed1) Then
                                    idMedCible = dictClass.Item(i).indicesMedicaments.Item(indexMed1)
                                    idMedOrigine = dictClass.Item(j).indicesMedicaments.Item(indexMed2)
                                Else
                                    idMedCible = dictClass.Item(j).indicesMedicaments.Item(indexMed2)
                                    idMedOrigine = dictClass.Item(i).indicesMedicaments.Item(indexMed1)
                                End If

                                ' There is one entry per target medicine; its dateMaj comes from
                                ' the first class pair that links the two.
                                Dim idxIteractionMedicament As Short = dictInter(idMedOrigine).FindIndex(Function(im) im.indiceMedicament = idMedCible)
                                If idxIteractionMedicament < 0 Then
                                    Dim newInteractionMedicament As interactionsMedicament = New interactionsMedicament
                                    newInteractionMedicament.indiceMedicament = idMedCible
                                    newInteractionMedicament.dateMaj = sDateMaj
                                    newInteractionMedicament.listeInteractions = New List(Of interactions)
                                    dictInter(idMedOrigine).Add(newInteractionMedicament)
                                    idxIteractionMedicament = dictInter(idMedOrigine).Count - 1
                                End If
                                ' When i = j, both orders of a medicine pair map to the same
                                ' origin, target and (i, j). The same happens when two medicines
                                ' each belong to both classes. This check keeps such an
                                ' interaction from being added twice.
                                Dim nouvelleInteractionTrouvee As Boolean = False
                                For indexIntercation As Short = 0 To dictInter(idMedOrigine).Item(idxIteractionMedicament).listeInteractions.Count - 1
                                    If dictInter(idMedOrigine).Item(idxIteractionMedicament).listeInteractions.Item(indexIntercation).indiceClasse0 = i And _
                                        dictInter(idMedOrigine).Item(idxIteractionMedicament).listeInteractions.Item(indexIntercation).indiceClasse1 = j Then
                                        nouvelleInteractionTrouvee = True
                                    End If
                                Next
                                If Not nouvelleInteractionTrouvee Then
                                    Dim interaction As interactions = New interactions
                                    interaction.chaineLibelle = sLibelle
                                    interaction.enteteLibelle = sLibelleEntete
                                    interaction.indiceClasse0 = i
                                    interaction.indiceClasse1 = j
                                    dictInter(idMedOrigine).Item(idxIteractionMedicament).listeInteractions.Add(interaction)
                                End If
                            End If
                        Next
                    Next
                End If
                rec_.Close()
                rec_ = Nothing
            Next
        Next
        ' Sorting by target index lists each medicine's partners in prescription order.
        For indexMed As Short = 0 To dictInter.Length - 1
            dictInter(indexMed).Sort(Function(x, y) x.indiceMedicament.CompareTo(y.indiceMedicament))
        Next
        ' The last phase turns each origin's entries into text. It writes a header line with both
        ' treatment labels and the update date, then, for each interaction, the header label, the
        ' two class labels joined by +, and the formatted description.
        For iMedSource As Short = 0 To OrdonnanceTotal.NbMedicament - 1
            For iMedDest As Short = 0 To dictInter(iMedSource).Count - 1
                Dim listAllInteraction As String = ""

                listAllInteraction = listAllInteraction & OrdonnanceTotal.Medicament(iMedSource).LibelleTraitement & " <==> " & OrdonnanceTotal.Medicament(dictInter(iMedSource).Item(iMedDest).indiceMedicament).LibelleTraitement & "   ( Date Maj: " & dictInter(iMedSource).Item(iMedDest).dateMaj & " )" & vbNewLine
                For Each itc As interactions In dictInter(iMedSource).Item(iMedDest).listeInteractions
                    listAllInteraction = listAllInteraction & "    - " & itc.enteteLibelle & ": "
                    listAllInteraction = listAllInteraction & dictClass.Item(itc.indiceClasse0).libelleClasse
                    listAllInteraction = listAllInteraction & " + "
                    listAllInteraction = listAllInteraction & dictClass.Item(itc.indiceClasse1).libelleClasse & vbNewLine
                    listAllInteraction = listAllInteraction & "      " & itc.chaineLibelle & vbNewLine
                    listAllInteraction = listAllInteraction & vbNewLine
                Next

                ' Counts and text are added to slot 0 on top of what the medicine already holds
                ' rather than replacing it. The count added is the number of class-pair
                ' interactions with this partner.
                OrdonnanceTotal.Medicament(iMedSource).Interaction_Renamed(0) = OrdonnanceTotal.Medicament(iMedSource).Interaction_Renamed(0) + dictInter(iMedSource).Item(iMedDest).listeInteractions.Count
                OrdonnanceTotal.Medicament(iMedSource).LibelleInteraction(0) = OrdonnanceTotal.Medicament(iMedSource).LibelleInteraction(0) + listAllInteraction
                ' Each partner block ends with a reference line carrying both medicines' abstract
                ' codes.
                OrdonnanceTotal.Medicament(iMedSource).LibelleInteraction(0) = OrdonnanceTotal.Medicament(iMedSource).LibelleInteraction(0) + "      " + "Détails dans les Abstracts" + " (" + OrdonnanceTotal.Medicament(iMedSource).CodeSpecialiteGlobalPourAbstract + " - " + OrdonnanceTotal.Medicament(dictInter(iMedSource).Item(iMedDest).indiceMedicament).CodeSpecialiteGlobalPourAbstract + " - " + CStr(idxEnteteMasque) + ")" + vbNewLine & vbNewLine
            Next
        Next
    End Sub
#Region "Diagnostic Physiologique"
    ''' <summary>
    ''' Builds physiological classes from range rows of t2G joined to t50: criterion 1 is age, 2
    ''' weight, 3 amenorrhoea weeks, 4 breastfeeding weeks and 5 creatinine clearance, each matched
    ''' where f1 &lt;= value &lt;= f2; criterion 6 is sex, matched on f6. Each recordset is handed
    ''' with the patient to AjouteClassePhysio. Measured values come from stored variables and are
    ''' written onto the patient; each later lookup runs only when its value is positive, or when a
    ''' sex letter is derived.
    ''' </summary>
    Sub initPatientPhysio(ByRef patient As TypePatient) Implements Vidal_interface.initPatientPhysio
        Dim sGenre As String = ""
        Dim rec_ As DAO.Recordset
        Dim Criter As String
        Dim Quoi As String
        Dim m_ts As String
        Dim indice As Short
        Dim i As Short
        If db_med Is Nothing Then BaseUtil.OuvertureBase(bascommun.db_med, NomCompletBaseMed)

        Quoi = "t50.f0 , t50.f1"
        m_ts = "t2G inner join t50 on t2g.f4 = t50.f0"


        'Age
        Criter = "( t2g.f0 = 1 ) AND ( ( t2g.f1 <= " & CStr(patient.age) & " ) AND ( t2g.f2 >= " & CStr(patient.age) & " ) )"
        ' This age query always runs first, so rec_ is open before each later Close; making it
        ' conditional would break those Close calls.
        rec_ = SqlSelect(bascommun.db_med, m_ts, Criter, , Quoi, , , , True)
        AjouteClassePhysio(rec_, patient)
        If (db_var Is Nothing) Then BaseUtil.OuvertureBase(bascommun.db_var, NomCompletBaseVar)
        Dim val_var As String
        ' The stored value is read with ExtrNum for the measure and with Extr for its date.
        val_var = RemplaceNull(valeur_variable(calcul_num_var_ext(9, NumVarPhysio(3 - 2))), "")


        If val_var <> "" Then
            ' If the number cannot be converted, the error is ignored and Poids keeps its previous
            ' value. A Poids still at 0 skips the weight lookup.
            On Error Resume Next
            patient.Poids = CSng(ExtrNum(val_var))
            On Error GoTo 0
            patient.SPoids = patient.Poids
            ' Trailing zeros after the decimal comma are trimmed from the text form. For 72,50,
            ' position 5 is 0 and is cut, then position 4 is 5 and stops the loop, giving 72,5.
            indice = InStr(patient.SPoids, ",")
            If indice > 0 Then
                For i = Len(patient.SPoids) To indice Step -1
                    If Mid(patient.SPoids, i, 1) <> "0" Then Exit For
                    patient.SPoids = Mid(patient.SPoids, 1, i - 1)
                Next i
            End If
            patient.DatePoids = Extr(val_var)
        End If

        If patient.Poids > 0 Then
            'Poids
            Quoi = "t50.f0 , t50.f1"
            m_ts = "t2G inner join t50 on t2g.f4 = t50.f0"
            ' Weight is a Single and goes through SqlCtrlSepDecimal; the other numeric criteria
            ' are whole numbers.
            Criter = "( ( t2g.f0 = 2 ) AND ( t2g.f1 <= " & SqlCtrlSepDecimal(patient.Poids) & " ) AND ( t2g.f2 >= " & SqlCtrlSepDecimal(patient.Poids) & " ) )"
            ' Each new query first closes the recordset left in rec_ by the previous one.
            rec_.Close()
            rec_ = Nothing
            rec_ = SqlSelect(bascommun.db_med, m_ts, Criter, , Quoi, , , , True)
            AjouteClassePhysio(rec_, patient)

        End If

        val_var = RemplaceNull(valeur_variable(calcul_num_var_ext(9, NumVarPhysio(4 - 2))), "")


        ' Amenorrhoea is read only for sex codes 2 and 3. Its value is the number of weeks since
        ' the stored date, so a date 70 days ago gives 10.
        If val_var <> "" And (patient.sexe = 2 Or patient.sexe = 3) Then
            patient.DateAmenorrhee = Extr(val_var)
            patient.Amenorrhee = (CDate(sDateJour).ToOADate - patient.DateAmenorrhee.ToOADate) / 7
            ' More than 1000 weeks is reset to 0, which also skips the lookup below.
            If patient.Amenorrhee > 1000 Then patient.Amenorrhee = 0
        End If

        If patient.Amenorrhee > 0 Then
            'Aménorrhée
            Quoi = "t50.f0 , t50.f1"
            m_ts = "t2G inner join t50 on t2g.f4 = t50.f0"
            ' Weeks are rounded before comparison, so 10.4 is queried as 10. Math.Round's default
            ' round-to-even also turns 10.5 into 10.
            Criter = "( ( t2g.f0 = 3 ) AND ( t2g.f1 <= " & CStr(Math.Round(patient.Amenorrhee)) & " ) AND ( t2g.f2 >= " & CStr(Math.Round(patient.Amenorrhee)) & " ) )"
            rec_.Close()
            rec_ = Nothing
            rec_ = SqlSelect(bascommun.db_med, m_ts, Criter, , Quoi, , , , True)
            AjouteClassePhysio(rec_, patient)
        End If


        val_var = RemplaceNull(valeur_variable(calcul_num_var_ext(9, NumVarPhysio(5 - 2))), "")


        ' Breastfeeding is only read for sex codes 2, 3 and 5, with the same week count and the same
        ' 1000-week cutoff.
        If val_var <> "" And (patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5) Then
            patient.DateAllaitement = Extr(val_var)
            patient.Allaitement = (CDate(sDateJour).ToOADate - patient.DateAllaitement.ToOADate) / 7
            If patient.Allaitement > 1000 Then patient.Allaitement = 0
        End If

        If patient.Allaitement > 0 Then
            'Allaitement
            Quoi = "t50.f0 , t50.f1"
            m_ts = "t2G inner join t50 on t2g.f4 = t50.f0"
            Criter = "( ( t2g.f0 = 4 ) AND ( t2g.f1 <= " & CStr(Math.Round(patient.Allaitement)) & " ) AND ( t2g.f2 >= " & CStr(Math.Round(patient.Allaitement)) & " ) )"
            rec_.Close()
            rec_ = Nothing
            rec_ = SqlSelect(bascommun.db_med, m_ts, Criter, , Quoi, , , , True)
            AjouteClassePhysio(rec_, patient)

        End If

        val_var = RemplaceNull(valeur_variable(calcul_num_var_ext(9, NumVarPhysio(6 - 2))), "")


        If val_var <> "" Then
            ' CInt rounds the clearance to a whole number, and CDate turns its date part into a
            ' Date.
            patient.ClairanceCreatinine = CInt(ExtrNum(val_var))
            patient.DateClairanceCreatinine = CDate(Extr(val_var))
        End If

        If patient.ClairanceCreatinine > 0 Then
            'Créatinine
            Quoi = "t50.f0 , t50.f1"
            m_ts = "t2G inner join t50 on t2g.f4 = t50.f0"
            Criter = "( ( t2g.f0 = 5 ) AND ( t2g.f1 <= " & patient.ClairanceCreatinine & " ) AND ( t2g.f2 >= " & patient.ClairanceCreatinine & " ) )"
            rec_.Close()
            rec_ = Nothing
            rec_ = SqlSelect(bascommun.db_med, m_ts, Criter, , Quoi, , , , True)
            AjouteClassePhysio(rec_, patient)
        End If

        'Sexe
        Select Case patient.sexe
            ' Sex codes map to the letter compared with t2g.f6. Code 0 gives no letter and so no
            ' sex lookup.
            Case 0
                sGenre = ""
            Case 1, 4 ' homme ou nouveau né
                sGenre = "M"
            Case 2, 3, 5 ' femme, enceinte ou allaitante
                sGenre = "F"
            Case Else
                ' Any other code goes to StopDev, leaving sGenre empty, so the sex query is
                ' skipped.
                StopDev("")
        End Select
        If sGenre <> "" Then
            m_ts = "t2G inner join t50 on t2g.f4 = t50.f0"
            Criter = "( ( t2g.f0 = 6 ) AND ( t2g.f6 = '" & sGenre & "' ) )"
            Quoi = "t50.f0 , t50.f1"
            rec_.Close()
            rec_ = Nothing
            rec_ = SqlSelect(bascommun.db_med, m_ts, Criter, , Quoi, , , , True)
            AjouteClassePhysio(rec_, patient)

        End If

        ' Closes whichever recordset the last query left open.
        rec_.Close()
        rec_ = Nothing

    End Sub
#End Region

    ''' <summary>
    ''' Decodes num by its last decimal digit. A 1 reads medicine name f3 from t00 where num equals
    ''' num \ 10; a 2 or 3 reads class label f2 from t4b where f0 is num \ 10 as text. For example,
    ''' 1231 looks up medicine 123 and 452 looks up class '45'. libelle stays empty when no row
    ''' matches. Any other digit calls StopDev and returns Nothing. The returned recordset is left
    ''' open for the caller to close.
    ''' </summary>
    Private Function rRechercheMedicamentParNum(ByRef num As Integer, ByRef libelle As String) As DAO.Recordset
        Dim rec_ As DAO.Recordset = Nothing
        libelle = ""
        Select Case num Mod 10
            Case 1 ' medicament
                rec_ = SqlSelect(bascommun.db_med, "t00", "num = " & CStr(num \ 10), "", "", "", "", 0, False)
                If rec_.RecordCount > 0 Then libelle = rec_.Fields("f3").Value
            Case 2, 3 ' classes
                rec_ = SqlSelect(bascommun.db_med, "t4b", "f0 = '" & CStr(num \ 10) & "'", "", "", "", "", 0, False)
                If rec_.RecordCount > 0 Then libelle = rec_.Fields("f2").Value
            Case Else
                StopDev("")
        End Select
        Return rec_
    End Function
    ''' <summary>
    ''' Only medicines with TypeBase 4 are resolved; all others return an empty string. The code is
    ''' found in two steps: first the t4b key linked through t3f to CodeSpecialiteGlobal with t3f.f2
    ''' = 9, then field f8 of that t4b row. No match at either step also yields an empty string.
    ''' Single quotes in the values are doubled so they stay inside the SQL literals.
    ''' </summary>
    Function getCodeMedicamentVirtuel(ByRef Medicament As TypeMedicament) As String Implements Vidal_interface.getCodeMedicamentVirtuel
        Dim sReponse As String = ""

        If Medicament.TypeBase = 4 Then
            Dim rec_ As DAO.Recordset
            Dim sArgument As String
            Dim sCritere As String
            Dim szGCR0 As String

            sArgument = "t4b" + " left join t3f on t3f.f1 = t4b.f0"
            sCritere = "t3f.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "' and t3f.f2 = 9"
            rec_ = SqlSelect(bascommun.db_med, sArgument, sCritere, "", "", "", "", 0, False)
            If rec_.RecordCount > 1 Then
                StopDev("")
            End If
            If rec_.RecordCount > 0 Then
                szGCR0 = rec_.Fields("t4b.f0").Value
                ' The first recordset is closed before rec_ is reused for the second query.
                rec_.Close()
                rec_ = SqlSelect(bascommun.db_med, "t4b", "f0 = '" & Replace(szGCR0, "'", "''") & "'", "", "", "", "", 0, False)
                If rec_.RecordCount > 1 Then
                    StopDev("")
                End If
                If rec_.RecordCount > 0 Then
                    sReponse = rec_.Fields("f8").Value
                End If
                rec_.Close()
            Else
                rec_.Close()
            End If
        End If

        Return sReponse
    End Function
    ''' <summary>
    ''' Sets PrixUcd to the lowest positive fPrixUcd over the t00 rows whose f0 is CodeProduit, or
    ''' leaves it at 0 when no row has a positive price.
    ''' </summary>
    Private Sub rCalculPrixUcdSpecialite(ByRef CodeProduit As String, ByRef PrixUcd As Single)
        Dim rec_ As Recordset
        Dim iProduit As Short
        PrixUcd = 0
        rec_ = SqlSelect(bascommun.db_med, "t00", "t00.f0 = '" & Replace(CodeProduit, "'", "''") & "'", "", "t00.num,t00.fprixucd,t00.fprix,t00.fprixrmbt", "", "", 0, False)
        For iProduit = 0 To (rec_.RecordCount - 1)
            ' While PrixUcd is still 0, each row's price is taken as is; after that, only a lower
            ' positive price replaces it. Rows priced 0, 3.2 and 2.5 give 0, then 3.2, then 2.5.
            If PrixUcd = 0 Then PrixUcd = rec_.Fields("fPrixUcd").Value
            If rec_.Fields("fPrixUcd").Value > 0 And PrixUcd > rec_.Fields("fprixucd").Value Then PrixUcd = rec_.Fields("fPrixUcd").Value
            rec_.MoveNext()
        Next iProduit
        rec_.Close()
        rec_ = Nothing
    End Sub
End Class
