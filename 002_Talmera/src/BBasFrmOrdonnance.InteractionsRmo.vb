' Evaluates prescription warning rules and drug-class interactions for the current patient and
' prescription, and reloads the patient's recent treatment prescriptions. CalculInteractionRmo
' filters one rule record by the patient's sex, age and physio flags. It then hands the rule's
' drug criteria to recherche_rmo_inter, which runs marque_critere_rmo over each prescribed drug
' index until every criterion in a set is matched; the criteria array and the matched-names text
' are shared by reference across these three. CalculInteractionEntreMedicament compares one drug
' with each later drug of an Ordonnance, querying t10 for each pair of interaction classes and
' writing counts and text back into the Ordonnance. chargeAnciennesOrdonnancesTraitement loads
' stored prescriptions within a configurable month window, merges each into the treatment and
' reports progress through callbacks.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports System.Net.Mail

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Returns the rule text only when FlgLibelle is True and the rule still holds after every
    ''' filter; otherwise it returns an empty string, so a call with FlgLibelle False always yields
    ''' "". The rule record is opened by SelEnrTb and closed before returning.
    ''' </summary>
    Function CalculInteractionRmo(ByRef NumRmo As Integer, Optional ByRef FlgLibelle As Boolean = False) As String
        Dim i As Short
        Dim dejatrouve1 As Short
        Dim dejatrouve As Short
        Dim tt As String
        Dim t As String
        Dim t3 As String
        Dim ii As String
        Dim m As String
        Dim j As Short
        Dim k As Short
        Dim l As Short
        Dim ij As String
        Dim nb_t As Short
        ' Criteria table: row i holds (type, value) for criterion i, rows 1 to 10, and row 3 also
        ' serves as a save slot in the inter1 pass. An inter2 group with more than 10 criteria
        ' would go past its bounds.
        Dim tp(10, 1) As Integer
        Dim rs As DAO.Recordset
        Dim nb_t_bis As Short
        Dim texte As String

        texte = ""
        SelEnrTb(NumRmo, rs, 0, "")

        ' dejatrouve is a flag: -1 means the rule still applies and 0 means it is dropped; the And
        ' tests below treat -1 as True and 0 as False.
        dejatrouve = CShort(-1)

        ' A rule with sexe 1 is dropped for a sexe_Feminin patient, the pregnancy and
        ' breastfeeding states included; sexe 2 is dropped for sexe_Masculin and
        ' SexeMasculin_Avec_Enfant. Any other value keeps the rule.
        If rs.Fields("sexe").Value = 1 And (patient.sexe = sexe_Feminin Or patient.sexe = SexeAvecGrossesse Or patient.sexe = SexeAvecGrossesseOuAllaitement) Then
            dejatrouve = 0
        End If
        If rs.Fields("sexe").Value = 2 And (patient.sexe = sexe_Masculin Or patient.sexe = SexeMasculin_Avec_Enfant) Then
            dejatrouve = 0
        End If

        ' test is a bit mask on the age from age_calcul: bit 1 keeps the rule only up to age1, bit
        ' 2 only from age1 to age2 inclusive, bit 4 only from age2 on. Example: test 2, age1 18,
        ' age2 65, age 70 drops the rule.
        If rs.Fields("test").Value > 0 And dejatrouve Then
            Dim patagej As Short

            patagej = CShort(Val(age_calcul(tbPatient.Fields("date_nais").Value, 1, 1, Nothing)))
            If (rs.Fields("test").Value And 1) > 0 Then
                If patagej > rs.Fields("age1").Value Then
                    dejatrouve = 0
                End If
            End If
            If (rs.Fields("test").Value And 2) > 0 Then
                If patagej < rs.Fields("age1").Value Or patagej > rs.Fields("age2").Value Then
                    dejatrouve = 0
                End If
            End If
            If (rs.Fields("test").Value And 4) > 0 Then
                If patagej < rs.Fields("age2").Value Then
                    dejatrouve = 0
                End If
            End If
        End If

        ' physio is read as two lists, each a count followed by that many positions in the
        ' patient's physio string. For the first list the digit at position p (0-based, hence Mid$
        ' at p+1) must be 2 or more; for the second it must be below 2. A position past the end
        ' drops the rule. Example: patient string "0210", position 1 reads "2" and passes the
        ' first list.
        If Len((rs.Fields("physio").Value)) > 0 And dejatrouve Then
            Dim pt_bis As Integer
            m = tbPatient.Fields("physio").Value
            ii = rs.Fields("physio").Value
            t = Extr(ii, 0)
            j = CShort(ExtrNum(t, 0))

            For i = 1 To j Step 1
                pt_bis = CInt(ExtrNum(t, 0))
                If pt_bis > Len(m) Then
                    dejatrouve = 0
                Else
                    If Val(Mid$(m, pt_bis + 1, 1)) < 2 Then dejatrouve = 0
                End If
                If dejatrouve = 0 Then Exit For
            Next i

            If dejatrouve Then
                t = Extr(ii, 0)
                j = CShort(ExtrNum(t, 0))
                For i = 1 To j Step 1
                    pt_bis = CInt(ExtrNum(t, 0))
                    If pt_bis > Len(m) Then
                        dejatrouve = 0
                    Else
                        If Val(Mid$(m, pt_bis + 1, 1)) > 1 Then dejatrouve = 0
                    End If
                    If dejatrouve = 0 Then Exit For ' i
                Next i
            End If
        End If

        If dejatrouve Then

            ' dejatrouve1 records whether any criterion set matched; recherche_rmo_inter only ever
            ' sets its flag to True, so the value is copied in and back out to keep an earlier
            ' match.
            Dim flg_trouve_bis As Boolean
            dejatrouve1 = 0

            ' med criteria are searched one at a time (nb_t 1), so one prescribed drug matching
            ' any single criterion is enough.
            If rs.Fields("med").Value <> "" And dejatrouve1 = 0 Then
                nb_t = 1
                m = rs.Fields("med").Value
                k = CShort(ExtrNum(m, 0))
                For i = 1 To k
                    t = Extr(m, 0)
                    ' The first character is skipped, the second is the criterion type used by
                    ' marque_critere_rmo and the rest is the value. For characters after the first of 2123, type
                    ' 2 compares clasthe02 with 123.
                    tp(1, 0) = CInt(Val(Mid$(t, 2, 1)))
                    ' An entry "x205" gives type 2 and value 5.
                    tp(1, 1) = CInt(Val(Mid$(t, 3)))

                    flg_trouve_bis = dejatrouve1
                    recherche_rmo_inter(texte, nb_t_bis, flg_trouve_bis, nb_t, tp)
                    dejatrouve1 = (flg_trouve_bis)

                Next i
            End If
            ' inter1 holds two lists; each criterion of the first is paired with each criterion of
            ' the second (nb_t 2), and a pair matches only when both are found among the
            ' prescribed drugs. Example: 2 and 3 criteria give 6 searches.
            If rs.Fields("inter1").Value <> "" Then
                nb_t = 2
                m = rs.Fields("inter1").Value

                tt = Extr(m, 0)
                t3 = Extr(m, 0)
                k = CShort(ExtrNum(tt, 0))
                For i = 1 To k
                    t = Extr(tt, 0)
                    tp(1, 0) = CInt(Val(Mid$(t, 2, 1)))
                    tp(1, 1) = CInt(Val(Mid$(t, 3)))

                    ' marque_critere_rmo writes -1 and the drug position into each matched entry, and the array
                    ' is shared despite ByVal, so the first criterion is kept in tp(3) and
                    ' restored before every pair.
                    tp(3, 0) = tp(1, 0)
                    tp(3, 1) = tp(1, 1)
                    m = t3
                    l = CShort(ExtrNum(m, 0))
                    For j = 1 To l
                        ij = Extr(m, 0)
                        tp(2, 0) = CInt(Val(Mid$(ij, 2, 1)))
                        tp(2, 1) = CInt(Val(Mid$(ij, 3)))
                        tp(1, 0) = tp(3, 0)
                        tp(1, 1) = tp(3, 1)
                        flg_trouve_bis = dejatrouve1
                        recherche_rmo_inter(texte, nb_t_bis, flg_trouve_bis, nb_t, tp)
                        dejatrouve1 = (flg_trouve_bis)

                    Next j
                Next i
            End If
            ' inter2 holds groups, each a count nb_t followed by nb_t criteria loaded into rows 1
            ' to nb_t; a group matches only when all of them are found. Rewriting the rows per
            ' group also clears the -1 marks left by the previous search.
            If rs.Fields("inter2").Value <> "" Then
                t = rs.Fields("inter2").Value
                k = CShort(ExtrNum(t, 0))
                For i = 1 To k
                    m = Extr(t, 0)

                    nb_t = CShort(Extr(m, 0))
                    For j = 1 To nb_t
                        ij = Extr(m, 0)
                        tp(j, 0) = CInt(Val(Mid$(ij, 2, 1)))
                        tp(j, 1) = CInt(Val(Mid$(ij, 3)))
                    Next j
                    flg_trouve_bis = dejatrouve1
                    recherche_rmo_inter(texte, nb_t_bis, flg_trouve_bis, nb_t, tp)
                    dejatrouve1 = (flg_trouve_bis)

                Next i
            End If
            ' A Boolean True stored into the Short becomes -1, keeping the flag convention above.
            dejatrouve = dejatrouve1

        End If

        ' Layout: the matched drug names, a separator line, the rule's resultat text forced to end
        ' with CRLF, a closing separator and a blank line.
        If dejatrouve And FlgLibelle Then
            CalculInteractionRmo = texte & vbCrLf & ligne_trait() + rs.Fields("resultat").Value

            If Microsoft.VisualBasic.Right(CalculInteractionRmo, 2) <> vbCrLf Then CalculInteractionRmo = CalculInteractionRmo + vbCrLf
            CalculInteractionRmo = CalculInteractionRmo & ligne_trait() + vbCrLf & vbCrLf
        Else
            CalculInteractionRmo = ""
        End If
        rs.Close()
        rs = Nothing

    End Function

    ''' <summary>
    ''' Marks at most one criterion per call: the first of rows 1 to nb_t whose type and value match
    ''' the med record. Type 0 compares num, types 1 to 4 compare clasthe01 to clasthe04; a marked
    ''' row has type -1, which matches no case, so each criterion is used once. On a match the
    ''' upper-case drug name is appended, the row stores pt as the drug index and nb_t_bis drops by
    ''' one.
    ''' </summary>
    Sub marque_critere_rmo(ByRef txt_deb As String, ByRef nb_t_bis As Integer, ByRef pt As Short, ByVal nb_t As Integer, ByVal t(,) As Integer)
        Dim i As Integer
        Dim bp As Boolean
        bp = False

        For i = 1 To nb_t
            Select Case t(i, 0)
                Case 0
                    If med.Fields("num").Value = t(i, 1) Then bp = True
                Case 1
                    If med.Fields("clasthe01").Value = t(i, 1) Then bp = True
                Case 2
                    If med.Fields("clasthe02").Value = t(i, 1) Then bp = True
                Case 3
                    If med.Fields("clasthe03").Value = t(i, 1) Then bp = True
                Case 4
                    If med.Fields("clasthe04").Value = t(i, 1) Then bp = True
            End Select
            If bp Then
                ' The first name is preceded by a separator line; later names are joined with "
                ' <=> ".
                If txt_deb <> "" Then
                    txt_deb = txt_deb & " <=> "
                Else
                    txt_deb = ligne_trait()
                End If
                txt_deb = txt_deb & VB.UCase(med.Fields("nom").Value)
                t(i, 1) = pt
                t(i, 0) = -1
                nb_t_bis = nb_t_bis - 1
                Exit For

            End If
        Next i

    End Sub

    ''' <summary>
    ''' Runs marque_critere_rmo for drug indexes 1 to NbMedicament until nb_t_bis reaches 0, meaning
    ''' all nb_t criteria were matched. On success every row must be marked -1, else sp_arret is
    ''' called, and flg1 becomes True; otherwise txt_deb is emptied. t is changed in place, so
    ''' callers reload it before the next search.
    ''' </summary>
    Sub recherche_rmo_inter(ByRef txt_deb As String, ByRef nb_t_bis As Integer, ByRef flg1 As Boolean, ByVal nb_t As Integer, ByVal t(,) As Integer)
        Dim i As Short

        nb_t_bis = nb_t
        'Recherche du traitement sur tous les meds du traitement
        For i = 1 To OrdonnanceEnCours.NbMedicament
            marque_critere_rmo(txt_deb, nb_t_bis, i, nb_t, t)
            If nb_t_bis = 0 Then Exit For
        Next i
        If nb_t_bis = 0 Then
            Dim j As Integer

            For j = 1 To nb_t
                If t(j, 0) <> -1 Then sp_arret(Nothing, "CalculInteractionRmo")
            Next j
            flg1 = True
        Else
            txt_deb = ""
        End If
    End Sub

    ''' <summary>
    ''' Separator of 85 "=" characters followed by CRLF, placed around rule text.
    ''' </summary>
    Function ligne_trait() As String
        Dim i As Short

        ligne_trait = ""
        For i = 1 To 85
            ligne_trait = ligne_trait + "="
        Next i
        ligne_trait = ligne_trait & vbCrLf
    End Function


    ''' <summary>
    ''' Maps a section code to its heading; id matching -1 gives an empty name, and unknown codes
    ''' call StopDev and return an empty string.
    ''' </summary>
    Function getNomId(ByVal id As String) As String
        getNomId = ""
        Select Case id
            Case -1
                getNomId = ""
            Case "2", "9"
                getNomId = "CONTRE-INDICATIONS"
            Case "11", "0", "10"
                getNomId = "INTERACTIONS"
            Case "12"
                getNomId = "SURDOSAGE"
            Case "3"
                getNomId = "MISES EN GARDE"
            Case "13"
                getNomId = "GROSSESSE"
            Case "6"
                getNomId = "POSOLOGIE"
            Case Else
                StopDev("")
        End Select
    End Function
    ''' <summary>
    ''' Returns a sum of 2 raised to the t10.f2 code of each matching class pair, e.g. codes 1 and 3
    ''' give 10. Only drugs after iMedicament are compared, so each pair is handled from its earlier
    ''' drug; counters rise on both drugs, text goes to iMedicament only.
    ''' </summary>
    Function CalculInteractionEntreMedicament(ByRef Ordonnance As TypeOrdonnance, ByRef iMedicament As Short) As Short

        Dim txt As String
        Dim i, jm, j, k, ij, tmp, nb_interaction As Short
        Dim Rst As DAO.Recordset
        Dim flg_intpremier As Boolean

        nb_interaction = 0

        If Ordonnance.NbMedicament > 1 And Ordonnance.Medicament(iMedicament).FlgInteraction Then

            For j = iMedicament + 1 To Ordonnance.NbMedicament - 1
                ' flg_intpremier first says whether drug j is eligible, then whether its header is
                ' still to be written. j is skipped without an alert when not all alerts are
                ' wanted, without an interaction flag, or when its dates do not overlap those of
                ' iMedicament.
                flg_intpremier = True
                If Ordonnance.Medicament(j).FlgAlerte = False And Ordonnance.FlgToutesLesAlertes = False Then flg_intpremier = False
                If Not Ordonnance.Medicament(j).FlgInteraction Then flg_intpremier = False
                If Ordonnance.Medicament(j).Posologie.DateFin < Ordonnance.Medicament(iMedicament).Posologie.DateDebut Then flg_intpremier = False
                If Ordonnance.Medicament(j).Posologie.DateDebut > Ordonnance.Medicament(iMedicament).Posologie.DateFin Then flg_intpremier = False

                If flg_intpremier Then
                    For jm = 0 To Ordonnance.Medicament(j).NbClasseInteractions - 1

                        If Ordonnance.Medicament(j).ClasseInteraction(jm).NumClasse > 0 Then
                            For ij = 0 To Ordonnance.Medicament(iMedicament).NbClasseInteractions - 1

                                If Ordonnance.Medicament(iMedicament).ClasseInteraction(ij).NumClasse > 0 Then
                                    'Toutes les combinaisons de médicaments

                                    k = CShort(Ordonnance.Medicament(j).ClasseInteraction(jm).NumClasse)
                                    i = CShort(Ordonnance.Medicament(iMedicament).ClasseInteraction(ij).NumClasse)

                                    ' t10 rows are looked up with the smaller class number in f0,
                                    ' so classes 40 and 12 query f0 = 12 and f1 = 40.
                                    If k > i Then
                                        tmp = k
                                        k = i
                                        i = tmp
                                    End If
                                    txt = "( (  t10"
                                    txt = txt & " left join t45 on t10.f6=t45.f0 )"
                                    txt = txt & " left join t1g on t10.f2=t1g.f0 )"
                                    If k > i Then StopDev("")
                                    Rst = SQL.SqlSelect(db_med, txt, "t10.f0 = " & CStr(k) & " AND t10.f1 =" & CStr(i), "", "", "", "", 0, False)

                                    ' One row per class pair is expected; more than one calls
                                    ' StopDev.
                                    If Rst.RecordCount > 1 Then StopDev("")

                                    If Rst.RecordCount > 0 Then

                                        txt = ""
                                        nb_interaction = nb_interaction + 2 ^ Rst.Fields("t10.f2").Value

                                        ' The header with both treatment names and the t10.fc date
                                        ' is written once per drug pair, before its first matching
                                        ' class pair.
                                        If flg_intpremier Then

                                            txt = txt + Ordonnance.Medicament(iMedicament).LibelleTraitement
                                            txt = txt + " <==> "
                                            txt = txt + Ordonnance.Medicament(j).LibelleTraitement
                                            txt = txt & "   ( Date Maj: " & VB6.Format(Rst.Fields("t10.fc").Value, "dd/mm/yyyy") & " )"

                                            txt = txt & vbCrLf
                                            flg_intpremier = False
                                        End If

                                        txt = txt & "    - " + Rst.Fields("t1g.f1").Value + ": "

                                        txt = txt + Ordonnance.Medicament(iMedicament).ClasseInteraction(ij).LibelleClasse

                                        txt = txt + " + "

                                        txt = txt + Ordonnance.Medicament(j).ClasseInteraction(jm).LibelleClasse


                                        txt = txt & vbCrLf

                                        ' The stored t10.f5 text is decompressed, converted by
                                        ' ConvSgmlTxt, laid out by MiseEnFormeChaine and indented
                                        ' by six spaces.
                                        txt = txt & "      " & MiseEnFormeChaine(ConvSgmlTxt(DeCompresseChaine(Rst.Fields("t10.f5").Value), 150, 13), 6) & vbCrLf
                                        txt = txt & vbCrLf


                                        Ordonnance.Medicament(j).Interaction_Renamed(IdInteractionEntreMedicament) = Ordonnance.Medicament(j).Interaction_Renamed(IdInteractionEntreMedicament) + 1
                                        Ordonnance.Medicament(iMedicament).Interaction_Renamed(IdInteractionEntreMedicament) = Ordonnance.Medicament(iMedicament).Interaction_Renamed(IdInteractionEntreMedicament) + 1
                                        Ordonnance.Medicament(iMedicament).LibelleInteraction(IdInteractionEntreMedicament) = Ordonnance.Medicament(iMedicament).LibelleInteraction(IdInteractionEntreMedicament) + txt

                                    End If
                                    Rst.Close()
                                    Rst = Nothing

                                End If
                            Next ij
                        End If
                    Next jm
                    ' The flag is False here only when a header was written, so a reference line
                    ' with both abstract codes and the alert id closes this pair's block.
                    If flg_intpremier = False Then
                        Ordonnance.Medicament(iMedicament).LibelleInteraction(IdInteractionEntreMedicament) = Ordonnance.Medicament(iMedicament).LibelleInteraction(IdInteractionEntreMedicament) & "      Détails dans les Abstracts (" & Ordonnance.Medicament(iMedicament).CodeSpecialiteGlobalPourAbstract & " - " & Ordonnance.Medicament(j).CodeSpecialiteGlobalPourAbstract & " - " & CStr(IdInteractionEntreMedicament) & ")" & vbCrLf & vbCrLf
                    End If
                End If

            Next j

        End If

        CalculInteractionEntreMedicament = nb_interaction

    End Function

    ''' <summary>
    ''' Base-10 logarithm by change of base; x of 0 gives negative infinity and a negative x gives
    ''' NaN.
    ''' </summary>
    Function Log10(ByRef x As Double) As Double
        Log10 = Math.Log(x) / Math.Log(10)
    End Function


    ''' <summary>
    ''' Each class 12 prescription of the current patient dated after the window start is updated by
    ''' MajOrdoVersion8, loaded into memory and merged by CompacteAvecOrdonnanceTraitement. Progress
    ''' goes to mOrdoTraitment_callback with current and total counts; a failing record only ends
    ''' the loop, so the recordset is still closed and the closing callback still runs.
    ''' </summary>
    Sub chargeAnciennesOrdonnancesTraitement()

        Try
            Dim Rst As DAO.Recordset
            Dim ordo As TypeOrdonnance
            Dim i As Short
            Dim bp As Boolean
            Dim dateMini As Date
            Dim sNomOrdonnance As String

            ' Window length in months from the ini key, default 24; a value Val reads as 0 puts
            ' the window start at now. Example: 24 keeps the last two years.
            sNomOrdonnance = LectureFichierIni("Ordonnance", "traitementchargerseulementenmois", "24", Nothing)

            dateMini = DateAdd("m", -1 * Val(sNomOrdonnance), Now)

            Rst = SqlSelect(db_docu, "docu_data", "Classe = 12 AND num_patient = " & patient.NumPatient, "", "", "", "", 0, False)

            Try
                For i = 0 To Rst.RecordCount - 1
                    ChargeOrdoSync.Invoke(mOrdoTraitment_callback, i + 1, Rst.RecordCount)

                    If Rst.Fields("date").Value > dateMini Then
                        ' bp is True when the prescription is under 365 days older than sDateJour,
                        ' or when num_consult is 0; it is passed to MajOrdoVersion8. Example: 400
                        ' days old with num_consult 5 gives False.
                        bp = DateTime.FromOADate(CDate(sDateJour).ToOADate - CDate(Rst.Fields("date").Value).ToOADate) < DateTime.FromOADate(365)

                        bp = bp Or Rst.Fields("num_consult").Value = 0
                        If Microsoft.VisualBasic.Left(DeCompresseChaine(Rst.Fields("resultat").Value), 1) = "¤" Then
                            'Ordonnance traitement
                        End If

                        MajOrdoVersion8(Rst, bp)

                        ordo = TransfertOrdonnanceBaseMemoire(Rst.Fields("num").Value, patient)

                        CompacteAvecOrdonnanceTraitement(ordo)

                    End If
                    Rst.MoveNext()
                Next
            Catch ex As Exception

            End Try

            Try
                Rst.Close()
                Rst = Nothing

                ChargeOrdoSync.Invoke(mOrdoTraitment_Retour_callback)
            Catch ex As Exception

            End Try

        Catch ex As Exception
        End Try
    End Sub

End Module
