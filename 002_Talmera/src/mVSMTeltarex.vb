' Converts a patient's stored record to and from the clPathologies structure carried by a CDA
' document, and saves a CDA's lab results into the bio tables. On export,
' creerStructureDonneesVSM_Base opens the patient_data row. creerStructureDonneesVSM_Teltarex then
' parses its text fields, the in-memory allergy and pathology arrays of the shared patient and the
' chronic prescriptions in docu_data. IntegrerVSM_teltarex does the reverse: it rewrites those
' fields and adds prescriptions, pathologies and allergies. It shares module-level state (patient,
' table_pat, num_patient, num_medecin, the open databases and interface_vidal). Only
' creerStructureDonneesVSM_Teltarex creates a default interface_vidal, so the import path depends
' on it having been set by an earlier call.
Option Strict Off
Option Explicit On
Imports DAO
Imports System.Xml.Serialization
Imports DMPLibrary.Tools.CDAReader
Imports CommunicationLibrary.traiterMessage
Imports DMPLibrary.Tools
Imports Teleservices.CommunBiologie
Imports Teleservices.clause
Imports Teleservices.BaseUtil
Imports Teleservices.fonctionsCommunes
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module mVSMTeltarex

    ''' <summary>
    ''' Rebuilds the patient's four on-screen allergy lists (UV, medication, substance, class) from
    ''' the Allergie field of patient_data, looked up by patient.NumPatient. Each stored number is
    ''' checked against interface_vidal, and unknown entries are dropped with a message to the user.
    ''' </summary>
    Private Sub TransfertAllergieBaseMemoire(ByRef patient As TypePatient)
        Dim valpat As String
        Dim valpatint, chaine As String
        Dim i, Nb_allergie, op As Short

        ' The field is read before the error handler is armed, so a failure in this read is not
        ' caught by ErreurAllergie.
        valpat = SelChampAvecNum(db_pat, "patient_data", "Allergie", patient.NumPatient, False, False)

        ' In development mode errors surface normally. Otherwise any error jumps to the end of the
        ' sub and keeps the counts and entries loaded so far.
        If Not FlgDev Then
            On Error GoTo ErreurAllergie
        End If

        ' The counts are cleared first, so a section that is never reached, or a missing flag,
        ' leaves its list empty rather than holding a previous patient's values.
        patient.NbUvAllergieEcran = 0
        patient.NbMedicamentAllergieEcran = 0
        patient.NbSubstanceAllergieEcran = 0
        patient.NbClasseAllergieEcran = 0

        valpatint = valpat

        ' An empty field is treated as a record whose leading number is 1, so the four sections
        ' below are still read and their counts come from an otherwise empty string.
        If valpatint = "" Then valpatint = "¤1¤"

        op = 0
        Nb_allergie = ExtrNum(valpatint, op)

        ' Only a leading value of 1 loads anything. Any other value keeps all four counts at 0.
        If Nb_allergie = 1 Then

            ' recuperer les Uv
            ' ----------------

            op = 0
            ' The four Extr calls, each starting from op 0, yield the UV, medication, substance
            ' and class sections in that order. In each section, the first number read is its
            ' count.
            chaine = Extr(valpatint, op)
            op = 0
            patient.NbUvAllergieEcran = ExtrNum(chaine, op)

            If patient.NbUvAllergieEcran > 0 Then
                ' The array is sized to the stored count and keeps that length even when entries
                ' are dropped below, so UBound + 1 stays equal to the original count.
                ReDim patient.UvAllergieEcran(patient.NbUvAllergieEcran - 1)

                For i = 0 To patient.NbUvAllergieEcran - 1

                    ' UBound + 1 minus the current count is the number of entries dropped so far,
                    ' so the slot is i minus that number. With 3 UVs where the second is unknown,
                    ' i=1 drops it and the count becomes 2, then i=2 writes slot 2-(3-2)=1, which
                    ' holds the shifted third entry.
                    With patient.UvAllergieEcran(i - (UBound(patient.UvAllergieEcran) + 1 - patient.NbUvAllergieEcran))
                        op = 0
                        .NumClasse = ExtrNum(chaine, op)
                        ' An empty code from this lookup is the test for an unknown UV class
                        ' number.
                        .CodeClasse = interface_vidal.getCodeClasseUVAllergie(.NumClasse, True)

                        ' An unknown code removes the entry: the count drops, so the next entry is
                        ' read into its slot. The array keeps its length.
                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à une UV non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)

                            For j As Integer = i + 1 To patient.NbUvAllergieEcran - 1
                                patient.UvAllergieEcran(j - 1) = patient.UvAllergieEcran(j)
                            Next
                            patient.NbUvAllergieEcran -= 1
                        Else
                            .LibelleClasse = interface_vidal.getLibelleClasseUVAllergie(.NumClasse)

                            ' In development mode the class number is appended to the label. That
                            ' text later becomes the allergy agent in
                            ' creerStructureDonneesVSM_Teltarex.
                            If FlgDev Then
                                .LibelleClasse &= " ( " & .NumClasse & " )"
                            End If
                        End If

                    End With
                Next i
            End If

            ' recuperer les medicaments
            ' -------------------------

            op = 0
            chaine = Extr(valpatint, op)
            op = 0
            patient.NbMedicamentAllergieEcran = ExtrNum(chaine, op)

            If patient.NbMedicamentAllergieEcran > 0 Then
                ReDim patient.MedicamentAllergieEcran(patient.NbMedicamentAllergieEcran - 1)

                For i = 0 To patient.NbMedicamentAllergieEcran - 1

                    With patient.MedicamentAllergieEcran(i - (UBound(patient.MedicamentAllergieEcran) + 1 - patient.NbMedicamentAllergieEcran))
                        op = 0
                        .NumClasse = ExtrNum(chaine, op)
                        ' Unlike the UV section, the medication label is fetched with the
                        ' looked-up code, not with the stored number.
                        .CodeClasse = interface_vidal.getCodeClasseMedicament(.NumClasse, True)

                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à un médicament non existant a été détectée, cette allergie va être supprimée : " & .NumClasse)

                            For j As Integer = i + 1 To patient.NbMedicamentAllergieEcran - 1
                                patient.MedicamentAllergieEcran(j - 1) = patient.MedicamentAllergieEcran(j)
                            Next
                            patient.NbMedicamentAllergieEcran -= 1
                        Else
                            .LibelleClasse = interface_vidal.getLibelleClasseMedicament(.CodeClasse)

                            If FlgDev Then
                                .LibelleClasse &= " ( " & .NumClasse & " )"
                            End If
                        End If

                    End With

                Next i
            End If

            '' recuperer les substances
            '' ----------------------------

            op = 0
            chaine = Extr(valpatint, op)
            op = 0
            patient.NbSubstanceAllergieEcran = ExtrNum(chaine, op)

            If patient.NbSubstanceAllergieEcran > 0 Then
                ReDim patient.SubstanceAllergieEcran(patient.NbSubstanceAllergieEcran - 1)

                For i = 0 To patient.NbSubstanceAllergieEcran - 1

                    With patient.SubstanceAllergieEcran(i - (UBound(patient.SubstanceAllergieEcran) + 1 - patient.NbSubstanceAllergieEcran))
                        op = 0
                        .NumClasse = ExtrNum(chaine, op)
                        ' Substances are validated by code like UVs, but their development suffix
                        ' shows the code rather than the number.
                        .CodeClasse = interface_vidal.getCodeClasseSubstance(.NumClasse, True)

                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à une substance non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)

                            For j As Integer = i + 1 To patient.NbSubstanceAllergieEcran - 1
                                patient.SubstanceAllergieEcran(j - 1) = patient.SubstanceAllergieEcran(j)
                            Next
                            patient.NbSubstanceAllergieEcran -= 1
                        Else
                            .LibelleClasse = interface_vidal.getLibelleAllergieSubstance(.NumClasse)

                            If FlgDev Then
                                .LibelleClasse &= " ( " & .CodeClasse & " )"
                            End If
                        End If

                    End With
                Next i
            End If

            ' recuperer les classes
            ' ---------------------

            op = 0
            chaine = Extr(valpatint, op)
            op = 0
            patient.NbClasseAllergieEcran = ExtrNum(chaine, op)

            If patient.NbClasseAllergieEcran > 0 Then
                ReDim patient.ClasseAllergieEcran(patient.NbClasseAllergieEcran - 1)

                For i = 0 To patient.NbClasseAllergieEcran - 1

                    With patient.ClasseAllergieEcran(i - (UBound(patient.ClasseAllergieEcran) + 1 - patient.NbClasseAllergieEcran))
                        op = 0
                        .NumClasse = ExtrNum(chaine, op)
                        ' Allergy classes have no code, so an empty label is what marks the class
                        ' number as unknown.
                        .LibelleClasse = interface_vidal.getLibelleClasse(.NumClasse, True)

                        If .LibelleClasse = "" Then
                            MessageBox.Show("Une allergie à une classe non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)

                            For j As Integer = i + 1 To patient.NbClasseAllergieEcran - 1
                                patient.ClasseAllergieEcran(j - 1) = patient.ClasseAllergieEcran(j)
                            Next
                            patient.NbClasseAllergieEcran -= 1
                        End If

                    End With

                Next i
            End If

        End If

' Shared end point for the normal path and the error handler. Nothing is reset here.
ErreurAllergie:
    End Sub

    ''' <summary>
    ''' Opens the patient_data row of num_patient in the shared table_pat and builds the CDA
    ''' structure from it.
    ''' </summary>
    Public Function creerStructureDonneesVSM_Base() As clPathologies
        Dim requete As String

        requete = "SELECT * FROM  patient_data WHERE num=" & num_patient

        ' Closes any recordset still held in table_pat, because this function replaces it.
        If table_pat IsNot Nothing Then
            table_pat.Close()
            table_pat = Nothing
        End If
        table_pat = base_pat.OpenRecordset(requete)
        ' TransfertAllergieBaseMemoire, called during the build, looks the patient up by
        ' patient.NumPatient, so it must match the row opened above.
        patient.NumPatient = num_patient

        creerStructureDonneesVSM_Base = creerStructureDonneesVSM_Teltarex(table_pat)
        ' table_pat ends as Nothing, so code that tests table_pat IsNot Nothing sees no open
        ' patient after this call.
        table_pat.Close()
        table_pat = Nothing
    End Function

#If VIDAL_API Then ' nothing calls it; it needs the commercial drug API and VidalOrdonnanceLibrary.vb, out of the build
    Public Sub initVidalApi()
        Dim tps As Integer
        Dim val_vidal As Short
        Dim erreur As VidalAPI.VidalAPIError

        ' A positive StaticMessage setting sends the value 1 to minute2.
        If LectureFichierIni("vidal", "StaticMessage", 1, Nothing) > 0 Then
            val_vidal = 1
            minute2(val_vidal)
        End If

        ' temps_init is passed to minute2 by reference and read back into tps.
        tps = LectureFichierIni("vidal", "temps_init", 1, Nothing)
        val_vidal = tps
        minute2(val_vidal)
        tps = val_vidal



        ' If the product line fails, interface_vidal is left unset.
        ' creerStructureDonneesVSM_Teltarex then falls back to VidalOrdonnanceIntegre.
        vapi = VidalAPI.ProductLine.GetProduct(VidalAPI.ProductLineID.ePL_VidalRecipe, erreur)
        If erreur <> VidalAPI.VidalAPIError.eVidalAPIError_None Then
            VidalLibrary = False
        Else
            VidalLibrary = True
            interface_vidal = New VidalOrdonnanceLibrary
        End If

    End Sub
#End If


    ''' <summary>
    ''' Builds the clPathologies of a CDA from one patient_data row. It combines several sources:
    ''' the row's text fields for history, notes and risk factors; the patient's allergy and
    ''' pathology arrays, reloaded from the database; and the chronic prescriptions held in
    ''' docu_data.
    ''' </summary>
    Private Function creerStructureDonneesVSM_Teltarex(ByRef rsPatient As Recordset) As clPathologies
        ' The first use without an initialised interface_vidal falls back to
        ' VidalOrdonnanceIntegre and records that the library is not in use.
        If interface_vidal Is Nothing Then
            VidalLibrary = False
            interface_vidal = New VidalOrdonnanceIntegre
        End If
        Dim pathologies As New clPathologies
        ' Every list is created up front, so sections with no data come out empty, never Nothing.
        pathologies.pointsDeVigilance = New List(Of String)
        pathologies.facteursDeRisqueModeDeVie = New List(Of String)
        pathologies.facteursDeRisqueProfessionnels = New List(Of String)
        pathologies.pathologies = New List(Of clUnePathologie)
        pathologies.traitementAuLongCours = New List(Of clTraitementAuLongCours)
        pathologies.allergies = New List(Of clUneAllergie)
        pathologies.antecedantsChirurgicaux = New List(Of clUnePathologie)
        pathologies.antecedantsFamiliaux = New List(Of clUnePathologie)
        pathologies.antecedantsMedicaux = New List(Of clUnePathologie)


        Dim Str_ant As String
        Dim ChampAnt As Object

        'Antecedants medicaux
        ChampAnt = rsPatient.Fields("ant_med").Value
        Str_ant = reduc(ChampAnt, 0)
        ' Each history field holds one entry per line, as written by IntegrerVSM_teltarex.
        Dim tableau As String() = Str_ant.Split(vbCrLf)
        Dim unePathologie As clUnePathologie
        For index = 0 To tableau.Length - 1
            unePathologie = New clUnePathologie
            tableau(index) = Trim(tableau(index))
            ' VB Trim removes only spaces, so any line feed still in an entry is removed
            ' separately.
            tableau(index) = tableau(index).Replace(vbLf, "")

            ' Each line is stored as name, SepExtr, code, the same layout IntegrerVSM_teltarex
            ' writes. For example, "Asthme" & SepExtr & "J45" gives nomPatho "Asthme" and
            ' codePatho "J45". A line without the separator keeps its whole text as the name and
            ' no code.
            Dim temp() As String = tableau(index).Split(SepExtr.Value)
            If temp.Length > 1 Then
                unePathologie.codePatho = temp(1)
                tableau(index) = temp(0)
            End If
            unePathologie.nomPatho = tableau(index)
            ' Strips the development suffix built from the code. For example, "Asthme ( J45 )"
            ' with codePatho "J45" becomes "Asthme".
            Dim codeastext As String = " ( " & unePathologie.codePatho & " )"
            If unePathologie.nomPatho.Contains(codeastext) Then
                unePathologie.nomPatho = unePathologie.nomPatho.Replace(codeastext, "")
            End If
            ' Empty lines are skipped, including the one left after the trailing vbCrLf that
            ' IntegrerVSM_teltarex writes.
            If unePathologie.nomPatho.Length > 0 Then
                pathologies.antecedantsMedicaux.Add(unePathologie)
            End If
        Next

        'Antécédants chiurgicaux
        ChampAnt = rsPatient.Fields("ant_chir").Value
        Str_ant = reduc(ChampAnt, 0)
        ' Surgical history uses the same name, separator and code layout as medical history.
        tableau = Str_ant.Split(vbCrLf)
        For index = 0 To tableau.Length - 1
            unePathologie = New clUnePathologie
            tableau(index) = Trim(tableau(index))
            tableau(index) = tableau(index).Replace(vbLf, "")

            Dim temp() As String = tableau(index).Split(SepExtr.Value)
            If temp.Length > 1 Then
                unePathologie.codePatho = temp(1)
                tableau(index) = temp(0)
            End If
            unePathologie.nomPatho = tableau(index)
            Dim codeastext As String = " ( " & unePathologie.codePatho & " )"
            If unePathologie.nomPatho.Contains(codeastext) Then
                unePathologie.nomPatho = unePathologie.nomPatho.Replace(codeastext, "")
            End If
            If unePathologie.nomPatho.Length > 0 Then
                pathologies.antecedantsChirurgicaux.Add(unePathologie)
            End If
        Next

        ' Reloads the allergy arrays from the database so the lists below reflect the stored
        ' value, minus any entries dropped as unknown.
        TransfertAllergieBaseMemoire(patient)

        With patient
            ' Loops use the counts left after unknown entries were dropped, so removed slots at
            ' the end of each array are not read. Medication allergies carry their class code as
            ' codeCis.
            For i As Integer = 0 To .NbMedicamentAllergieEcran - 1
                Dim uneAlergie As New clUneAllergie
                uneAlergie.codeCis = .MedicamentAllergieEcran(i).CodeClasse
                uneAlergie.agent = Trim(.MedicamentAllergieEcran(i).LibelleClasse)
                uneAlergie.agent = uneAlergie.agent.Replace(vbLf, "")
                If uneAlergie.agent.Length > 0 Then
                    pathologies.allergies.Add(uneAlergie)
                End If
            Next

            ' Substance allergies are exported by name only, with no codeCis.
            For i As Integer = 0 To .NbSubstanceAllergieEcran - 1
                Dim uneAlergie As New clUneAllergie
                uneAlergie.agent = Trim(.SubstanceAllergieEcran(i).LibelleClasse)
                uneAlergie.agent = uneAlergie.agent.Replace(vbLf, "")
                If uneAlergie.agent.Length > 0 Then
                    pathologies.allergies.Add(uneAlergie)
                End If
            Next

            ' A UV allergy gets its codeCis in two steps: from the UV class number to a specialty
            ' code, then from that code to a CIS code.
            For i As Integer = 0 To .NbUvAllergieEcran - 1

                Dim uneAlergie As New clUneAllergie
                uneAlergie.agent = Trim(.UvAllergieEcran(i).LibelleClasse)
                uneAlergie.agent = uneAlergie.agent.Replace(vbLf, "")
                Dim codeCISSpecialité As String = interface_vidal.getCodeSpecialiteUVAllergie(.UvAllergieEcran(i).NumClasse, True)
                uneAlergie.codeCis = interface_vidal.getCodeCIS_CodeSpecialiteGlobale(codeCISSpecialité)
                If uneAlergie.agent.Length > 0 Then
                    pathologies.allergies.Add(uneAlergie)
                End If
            Next

            ' Class allergies are exported by name only.
            For i As Integer = 0 To .NbClasseAllergieEcran - 1
                Dim uneAlergie As New clUneAllergie
                uneAlergie.agent = Trim(.ClasseAllergieEcran(i).LibelleClasse)
                uneAlergie.agent = uneAlergie.agent.Replace(vbLf, "")
                If uneAlergie.agent.Length > 0 Then
                    pathologies.allergies.Add(uneAlergie)
                End If
            Next
        End With

        'Antecedants familiaux
        ChampAnt = rsPatient.Fields("ant_famil").Value
        ' Family history uses the same line format as medical history.
        Str_ant = reduc(ChampAnt, 0)
        tableau = Str_ant.Split(vbCrLf)
        For index = 0 To tableau.Length - 1
            unePathologie = New clUnePathologie
            tableau(index) = Trim(tableau(index))
            tableau(index) = tableau(index).Replace(vbLf, "")

            Dim temp() As String = tableau(index).Split(SepExtr.Value)
            If temp.Length > 1 Then
                unePathologie.codePatho = temp(1)
                tableau(index) = temp(0)
            End If
            unePathologie.nomPatho = tableau(index)
            Dim codeastext As String = " ( " & unePathologie.codePatho & " )"
            If unePathologie.nomPatho.Contains(codeastext) Then
                unePathologie.nomPatho = unePathologie.nomPatho.Replace(codeastext, "")
            End If
            If unePathologie.nomPatho.Length > 0 Then
                pathologies.antecedantsFamiliaux.Add(unePathologie)
            End If
        Next

        'post it
        ChampAnt = rsPatient.Fields("post_it").Value
        ' Each non-empty note line becomes one vigilance point. No code is split out.
        Str_ant = reduc(ChampAnt, 0)
        tableau = Str_ant.Split(vbCrLf)
        For index = 0 To tableau.Length - 1
            tableau(index) = Trim(tableau(index))
            tableau(index) = tableau(index).Replace(vbLf, "")
            If tableau(index).Length > 0 Then
                pathologies.pointsDeVigilance.Add(tableau(index))
            End If
        Next

        'Classe de pathologie
        TransfertPathoBaseMemoire(patient)

        ' Each pathology class held in memory becomes one pathology entry.
        With patient
            For i As Integer = 0 To .NbClassePatho - 1
                unePathologie = New clUnePathologie
                unePathologie.nomPatho = Trim(.ClassePatho(i).LibelleClasse)
                unePathologie.nomPatho = unePathologie.nomPatho.Replace(vbLf, "")
                ' A class with number 0 and a DefinitionClasse is a free definition, stored that
                ' way by IntegrerVSM_teltarex for "F-" codes. Its definition is exported as the
                ' code, and other classes get their CIM10 code from the class number.
                If patient.ClassePatho(i).NumClasse = 0 And patient.ClassePatho(i).DefinitionClasse IsNot Nothing Then
                    unePathologie.codePatho = patient.ClassePatho(i).DefinitionClasse
                Else
                    unePathologie.codePatho = interface_vidal.getCim10ParId(patient.ClassePatho(i).NumClasse)
                End If
                ' Removes the development suffix from the name, as for the history entries.
                Dim codeastext As String = " ( " & unePathologie.codePatho & " )"
                If unePathologie.nomPatho.Contains(codeastext) Then
                    unePathologie.nomPatho = unePathologie.nomPatho.Replace(codeastext, "")
                End If
                If unePathologie.nomPatho.Length > 0 Then
                    pathologies.pathologies.Add(unePathologie)
                End If
            Next
        End With


        'Facteurs de risques
        '-------------------
        ChampAnt = rsPatient.Fields("fact_famil").Value
        ' The fact_famil field fills the lifestyle risk factors, matching the field
        ' IntegrerVSM_teltarex writes them to.
        Str_ant = reduc(ChampAnt, 0)
        tableau = Str_ant.Split(vbCrLf)
        For index = 0 To tableau.Length - 1
            tableau(index) = Trim(tableau(index))
            tableau(index) = tableau(index).Replace(vbLf, "")
            If tableau(index).Length > 0 Then
                pathologies.facteursDeRisqueModeDeVie.Add(tableau(index))
            End If
        Next

        ChampAnt = rsPatient.Fields("fact_pro").Value
        Str_ant = reduc(ChampAnt, 0)
        tableau = Str_ant.Split(vbCrLf)
        For index = 0 To tableau.Length - 1
            tableau(index) = Trim(tableau(index))
            tableau(index) = tableau(index).Replace(vbLf, "")
            If tableau(index).Length > 0 Then
                pathologies.facteursDeRisqueProfessionnels.Add(tableau(index))
            End If
        Next

        ' The document base is opened on first use, and the handle is kept in db_docu for later
        ' calls.
        If db_docu Is Nothing Then OuvertureBase(db_docu, chemin_local & "basedocu.mdb", False, False, False, "")

        ' Chronic prescriptions are the documents saved with chronique = -1, the value
        ' IntegrerVSM_teltarex writes.
        Dim rscr2 As Recordset = SqlSelect(db_docu, "docu_data", "chronique = -1 AND num_patient =" & rsPatient.Fields("num").Value, "", "", "", "", 0, False)
        While rscr2.EOF = False

            Dim ensOrdo As New TypeOrdonnance
            Dim sProduit As String
            sDateJour = Date.Now.ToShortDateString

            ' The stored text is compressed and is expanded before DecompOrdo parses it into
            ' ensOrdo.
            sProduit = DeCompresseChaine(rscr2.Fields("texte").Value)
            DecompOrdo(sProduit, ensOrdo, patient)

            Dim traitementAuLongCours As New clTraitementAuLongCours
            traitementAuLongCours.medicament = rscr2.Fields("nom").Value
            traitementAuLongCours.code = ""
            ' Only the first medication of each prescription is exported, so a document holding
            ' several yields one long-term treatment.
            interface_vidal.MajUvDansMedicament(ensOrdo.Medicament(0), 0)
            ' Without a global specialty code the treatment keeps an empty code.
            If ensOrdo.Medicament(0).CodeSpecialiteGlobal IsNot Nothing Then
                traitementAuLongCours.code = interface_vidal.getCodeCIS_CodeSpecialiteGlobale(ensOrdo.Medicament(0).CodeSpecialiteGlobal)
            End If

            traitementAuLongCours.posologie = ensOrdo.Medicament(0).Posologie.LibellePosologie
            traitementAuLongCours.dateDebut = rscr2.Fields("date").Value
            ' The period is always a duration in days, so periodUnit is fixed to "J".
            traitementAuLongCours.period = ensOrdo.Medicament(0).Posologie.DureeEnJours
            traitementAuLongCours.periodUnit = "J"
            traitementAuLongCours.quantite = ensOrdo.Medicament(0).Posologie.QuantiteTotalPosologie
            traitementAuLongCours.route = ensOrdo.Medicament(0).Posologie.LibelleVoie

            pathologies.traitementAuLongCours.Add(traitementAuLongCours)

            rscr2.MoveNext()
        End While
        rscr2.Close()
        rscr2 = Nothing

        Return pathologies
    End Function

    ''' <summary>
    ''' Imports the CDA into the current patient using the module's shared databases, path, patient
    ''' and doctor number.
    ''' </summary>
    Public Sub IntegrerVSM_teltarex_base(ByRef cda As CDAFile)
        IntegrerVSM_teltarex(cda, base_pat, db_docu, db_med, chemin_local, patient, num_medecin)
    End Sub

    ''' <summary>
    ''' Writes a CDA's clPathologies into the patient's record. Text fields are replaced, each
    ''' chronic treatment becomes a new docu_data prescription, pathologies replace the in-memory
    ''' list, and allergies are appended to the medication allergy list before both lists are handed
    ''' to their save routines.
    ''' </summary>
    Public Sub IntegrerVSM_teltarex(ByRef cda As CDAFile, ByRef base_pat As Database, ByRef db_docu As Database, ByRef db_med As Database,
                                  ByVal chemin_local As String, ByRef patient As TypePatient, ByVal num_medecin As Integer)

        Dim requete As String
        requete = "SELECT * FROM  patient_data WHERE num=" & patient.NumPatient

        Dim rsPatient As Recordset
        ' The row is put into edit mode here but only saved after all prescriptions are added, so
        ' an error in that loop leaves the patient row uncommitted.
        rsPatient = base_pat.OpenRecordset(requete)

        'on integre les informations administratives
        'les antecedants
        '---------------
        rsPatient.Edit()

        'Pour le patient seulement les antécédants n'ont pas été automatisés...
        'rien n'a a faire sur les informations administratives

        'Antecedants medicaux
        Dim ant_med As String = ""
        ' Each entry is written as name, SepExtr, code and a line break. For example, two entries
        ' give "Asthme"&SepExtr&"J45"&vbCrLf&"HTA"&SepExtr&"I10"&vbCrLf, which
        ' creerStructureDonneesVSM_Teltarex splits back into the same pairs.
        For Each patho As clUnePathologie In cda.pathologies.antecedantsMedicaux
            ant_med &= patho.nomPatho & SepExtr.Value & patho.codePatho & vbCrLf
        Next
        ' Each assignment replaces the whole field, so history already stored there is overwritten
        ' by the CDA content.
        rsPatient.Fields("ant_med").Value = ant_med

        'Antecedants chirurgicaux
        Dim ant_chir As String = ""
        For Each patho As clUnePathologie In cda.pathologies.antecedantsChirurgicaux
            ant_chir &= patho.nomPatho & SepExtr.Value & patho.codePatho & vbCrLf
        Next
        rsPatient.Fields("ant_chir").Value = ant_chir

        'Antecedant familiaux
        Dim ant_famil As String = ""
        For Each patho As clUnePathologie In cda.pathologies.antecedantsFamiliaux
            ant_famil &= patho.nomPatho & SepExtr.Value & patho.codePatho & vbCrLf
        Next
        rsPatient.Fields("ant_famil").Value = ant_famil

        'post it
        Dim postit = ""
        ' Notes and risk factors are stored as plain lines with no code.
        For Each patholies As String In cda.pathologies.pointsDeVigilance
            postit &= patholies & vbCrLf
        Next
        rsPatient.Fields("post_it").Value = postit

        'Facteurs de risques modes de vie
        Dim factrisque_famil As String = ""
        For Each patholies As String In cda.pathologies.facteursDeRisqueModeDeVie
            factrisque_famil &= patholies & vbCrLf
        Next
        rsPatient.Fields("fact_famil").Value = factrisque_famil

        Dim fact_pro As String = ""
        For Each patholies As String In cda.pathologies.facteursDeRisqueProfessionnels
            fact_pro &= patholies & vbCrLf
        Next
        rsPatient.Fields("fact_pro").Value = fact_pro

        'les pathologies
        'NB: point uniquement commun avec le dossier (aucune chaine de caractére n'a été acceptée)
        '-------------------
        f_cache = "fCache" & VB6.Format(CInt(num_medecin / 100), "0")

        ' The document and drug bases are opened here when the caller passed them unopened. The
        ' references are ByRef, so the caller receives the opened handles.
        If db_docu Is Nothing Then OuvertureBase(db_docu, chemin_local & "basedocu.mdb", False, False, False, "")

        If db_med Is Nothing Then OuvertureBase(db_med, chemin_local & "basesemp.mdb", False, False, False, "")


        Dim rsDocuData As Recordset
        Dim incrementDocuData As Integer
        Dim rsDernierNum As Recordset

        ' New documents are numbered after the current highest num. An empty table starts at 0, so
        ' if the highest num is 57, the treatments get 58, 59 and so on.
        rsDernierNum = db_docu.OpenRecordset("select * from docu_data order by num DESC")
        If rsDernierNum.EOF = True Then
            incrementDocuData = 0
        Else
            incrementDocuData = rsDernierNum.Fields("num").Value
        End If
        rsDocuData = db_docu.OpenRecordset("docu_data")
        ' Each long-term treatment becomes its own prescription document holding exactly one
        ' medication.
        For Each ordonnance As clTraitementAuLongCours In cda.pathologies.traitementAuLongCours
            incrementDocuData += 1
            rsDocuData.AddNew()
            rsDocuData.Fields("num").Value = incrementDocuData
            rsDocuData.Fields("nom").Value = ordonnance.medicament
            rsDocuData.Fields("date").Value = ordonnance.dateDebut
            rsDocuData.Fields("num_medecin").Value = num_medecin
            rsDocuData.Fields("num_patient").Value = patient.NumPatient
            rsDocuData.Fields("num_consult").Value = 0
            rsDocuData.Fields("titre").Value = "Ordonnance"
            rsDocuData.Fields("num_rubrique").Value = 7
            ' The chronique value -1 is what creerStructureDonneesVSM_Teltarex selects on when it
            ' reads treatments back.
            rsDocuData.Fields("chronique").Value = -1
            rsDocuData.Fields("classe").Value = 12

            Dim ordo As New TypeOrdonnance
            ordo.NumPatient = patient.NumPatient
            ordo.NumMedecin = num_medecin
            ordo.NbMedicament = 1

            ' Two medication slots are allocated, but only slot 0 is filled and NbMedicament says
            ' 1.
            ReDim ordo.Medicament(1)

            ' The CIS code is turned into a product number whose first character is dropped before
            ' it is stored as NumMed.
            Dim codeUV As String = interface_vidal.getNumProduitParCIP(ordonnance.code)
            codeUV = Right$(codeUV, codeUV.Length - 1)
            ordo.Medicament(0).Initialize()
            ordo.Medicament(0).FlgMedEnVersion8 = True
            ordo.Medicament(0).NumMed = codeUV
            ordo.Medicament(0).TypeBase = 4
            ordo.Medicament(0).LibelleMed = ordonnance.medicament
            ordo.Medicament(0).LibellePublicMed = ordonnance.medicament
            ordo.Medicament(0).Posologie.LibellePosologie = ordonnance.posologie
            ordo.Medicament(0).Posologie.UniteQuantitePrescription = New TypeUnite
            ordo.Medicament(0).Posologie.UniteQuantitePrescription.libelle = "unite"
            ordo.Medicament(0).Posologie.NbPoso = 1
            ReDim ordo.Medicament(0).Posologie.poso(0)
            ordo.Medicament(0).Posologie.poso(0).LibellePoso = ordonnance.posologie
            ordo.Medicament(0).Posologie.poso(0).NbPrise = 1
            ReDim ordo.Medicament(0).Posologie.poso(0).Prise(0)
            ordo.Medicament(0).Posologie.poso(0).Prise(0).QuantitePrise = ordonnance.quantite
            ordo.Medicament(0).Posologie.poso(0).Prise(0).LibelleQuantitePriseSaisie = ordonnance.quantite
            ordo.Medicament(0).Posologie.poso(0).Prise(0).FrequencePrise = ordonnance.period
            ' Only "J" and "M" set a frequency unit (6 and 8). Any other unit leaves it unset.
            ' Treatments exported by this module always carry "J".
            Select Case ordonnance.periodUnit
                Case "J"
                    ordo.Medicament(0).Posologie.poso(0).Prise(0).NumUniteFrequence = 6
                Case "M"
                    ordo.Medicament(0).Posologie.poso(0).Prise(0).NumUniteFrequence = 8
            End Select
            ordo.Medicament(0).Posologie.poso(0).Duree.UniteDuree = New TypeUnite
            ordo.Medicament(0).Posologie.poso(0).Duree.UniteDuree.libelle = ordonnance.periodUnit

            ' The prescription is serialised with Chr(2) and compressed, the reverse of the
            ' DeCompresseChaine and DecompOrdo steps used on export.
            rsDocuData.Fields("texte").Value = CompresseChaine(CompOrdo(ordo, Chr(2)), FlgCompresseTexteDeDocuData)
            rsDocuData.Update()
        Next
        ' The patient row is saved only now, after the prescription loop has completed.
        rsPatient.Update()
        rsPatient.Close()
        rsPatient = Nothing

        'intégrer la pathologie
        'pour l'intant il n'y a pas de pathologie introduite directement
        'mais uniquement à partir d'un ensemble de codes CIM10
        'ou d'un libéllé TELTAREX
        '----------------------
        Dim ensClasses As String = ""
        Dim Nb_pathologie As Integer

        ' The pathology list is rebuilt from the CDA alone, and NbClassePatho is set to the CDA
        ' count afterwards.
        ReDim patient.ClassePatho(0)

        Nb_pathologie = 0
        For Each patho As clUnePathologie In cda.pathologies.pathologies
            Nb_pathologie += 1
            ' ReDim Preserve to the new count keeps one spare slot past the entry being filled at
            ' Nb_pathologie - 1.
            ReDim Preserve patient.ClassePatho(Nb_pathologie)

            ' Codes starting with "F-" are kept as a free DefinitionClasse with class number 0.
            ' Longer codes are treated as CIM10 and mapped to a class id. Codes of two characters
            ' or fewer set no class number and keep only the label.
            If patho.codePatho.Length > 2 Then
                If Left$(patho.codePatho, 2) = "F-" Then
                    patient.ClassePatho(Nb_pathologie - 1).DefinitionClasse = patho.codePatho
                    patient.ClassePatho(Nb_pathologie - 1).NumClasse = 0
                Else
                    patient.ClassePatho(Nb_pathologie - 1).NumClasse = interface_vidal.getIdParCim10(patho.codePatho)
                End If
            End If
            patient.ClassePatho(Nb_pathologie - 1).LibelleClasse = patho.nomPatho
        Next


        patient.NbClassePatho = Nb_pathologie

        TransfertPathoMemoireBase(patient)

        ' Allergies are appended after the medication allergies already held in memory, whatever
        ' their kind in the CDA.
        Dim Nbr_allergie As Integer = patient.NbMedicamentAllergieEcran
        For Each allergie As clUneAllergie In cda.pathologies.allergies
            Nbr_allergie += 1
            ReDim Preserve patient.MedicamentAllergieEcran(Nbr_allergie)

            ' A numeric codeCis becomes the class number through CInt. "F-" codes and codes of two
            ' characters or fewer leave it unset.
            If allergie.codeCis IsNot Nothing Then
                If allergie.codeCis.Length > 2 Then
                    If Left$(allergie.codeCis, 2) = "F-" Then
                    Else
                        patient.MedicamentAllergieEcran(Nbr_allergie - 1).NumClasse = CInt(allergie.codeCis)
                    End If
                End If

            End If
            patient.MedicamentAllergieEcran(Nbr_allergie - 1).LibelleClasse = allergie.agent
            patient.NbMedicamentAllergieEcran += 1
        Next

        ' The combined list goes to TransfertAllergieMemoireBase, the counterpart of
        ' TransfertAllergieBaseMemoire.
        TransfertAllergieMemoireBase(patient)

    End Sub

    ''' <summary>
    ''' Builds a "¤"-separated patient record from the module's nomPatient, prenomPatient,
    ''' dateNaissPatient and nirPatient, with every other field empty or at a fixed default. Fields
    ''' are identified only by their position, so the order of the appends must not change.
    ''' </summary>
    Public Function comp_patient_vide() As String
        Dim comp As String = Nothing

        'principe : toutes les infos précédées d'un "¤" sont affectées à "Rien"
        'un "¤" est ajouté à la fin pour que le champ soit affecté à "Rien"
        'les infos à importer sont insérées précédées d'un "¤" et suivies d'un "¤"
        'le carcatère spécial "§" est ajouté à la fin des infos pour "boucher" d'éventuels manques de champs
        '----------------
        ' Initialisation
        '----------------
        comp = "¤" ' Date création
        comp &= "A¤" ' Médecin Créateur
        ' The NIR is split into everything but its last two characters and those two characters as
        ' the key. nirPatient must hold at least two characters. For example, a 15-character NIR
        ' gives 13 characters and then 2.
        comp &= Left(nirPatient, nirPatient.Length - 2) & "¤" ' Sécurité Sociale
        comp &= Right(nirPatient, 2) & "¤" ' CLE
        comp &= "¤" ' Nom de Jeune Fille
        comp &= "¤" ' Nom d'Usage
        comp &= "¤" ' Nom Prenom
        comp &= "¤" ' ETAT CIVIL
        comp &= nomPatient & "¤" ' Nom Patronymique
        comp &= "¤" ' Adresse 1
        comp &= prenomPatient & "¤" ' Prénom
        comp &= "¤" ' DATE naissance
        comp &= dateNaissPatient & "¤" ' Date Naissance
        comp &= "01¤" ' Sexe
        comp &= "¤" ' Civilité
        comp &= "¤" ' Ville
        comp &= "0¤" ' Code Postal
        comp &= "0100¤" ' Pays
        comp &= "¤" ' Nationalite
        comp &= "¤" ' Biometrie
        comp &= "¤" ' Taille retour
        comp &= "¤" ' Poids retour
        comp &= "¤" ' Mesure retour
        comp &= "OOOOOOOO¤" ' Modèle biométrie
        comp &= "¤" ' Protocole ACR
        comp &= "¤" ' Protocole C
        comp &= "¤" ' Protocole P
        comp &= "¤" ' Protocole DL
        comp &= "¤" ' Protocole B
        comp &= "¤" ' Médicament ACR
        comp &= "¤" ' Possibilité de prescription ACR
        comp &= "¤" ' Médicament C
        comp &= "¤" ' Possibilité de prescription C
        comp &= "¤" ' Médicament P
        comp &= "¤" ' Possibilité de prescription P
        comp &= "¤" ' Médicament DL
        comp &= "¤" ' Possibilité de prescription DL
        comp &= "¤" ' Médicament B
        comp &= "¤" ' Possibilité de prescription B
        ' Name and birth date are repeated for billing, with an empty field between name and first
        ' name.
        comp &= nomPatient & "¤" ' Nom pour facturation
        comp &= "¤"
        comp &= prenomPatient & "¤" ' Prénom pour facturation
        comp &= dateNaissPatient & "¤" ' Date naissance pour facturation
        'INSERTION DU NIR POUR AMELIORER LA PLAGE DE RECHERCHE DES PATIENTS
        comp &= Left(nirPatient, nirPatient.Length - 2) & "¤" 'début du NIR
        comp &= Right(nirPatient, 2) & "¤" ' Dernier chiffre du NIR
        comp &= "¤"
        comp &= "¤"
        comp &= CStr(0) & "¤" 'Numéro de rubrique du dernière modif
        comp &= CStr(0) & "¤" ' rowid patient HPRIM
        comp &= CStr(0) & "¤" 'Numéro de consult du dernière modif
        comp &= "¤" ' Tiers payant 2
        comp &= "¤" ' Mode de facaturation
        comp &= "¤" ' Actif/Inactif
        comp &= "¤" ' CMU
        comp &= "¤" ' id carte vitale lue
        comp &= "¤" ' contre-indication aux génériques
        comp &= "¤" ' Td0 en cours
        comp &= "¤" ' Td1 en cours
        comp &= "¤" ' Td2 en cours
        comp &= "0¤" ' Calcul BCR : champs bio oui/non

        Return comp
    End Function

    ''' <summary>
    ''' Makes sure a doctor and a patient are known before a message is imported, asking the user
    ''' through forms when either is missing. It returns True once done, or False when the user
    ''' cancels or the patient cannot be created without a NIR.
    ''' </summary>
    Public Function chargerMedecinEtPatient(ByVal nomPrescripteur As String, ByVal prenomPrescripteur As String, ByVal init As Boolean) As Boolean
        ' On a first call the message counter restarts at 1 and that message is flagged as having
        ' no doctor in the database.
        If init Then
            nbTotalMess = 1
            ReDim Preserve pasMedDansBase(nbTotalMess)
            pasMedDansBase(nbTotalMess) = True
        End If

        ' Medecin
        ' -------
        If num_medecin = 0 Then
            ' The form receives the unknown prescriber as "name.firstname" in its Tag.
            frm_pb_medecin.Tag = nomPrescripteur & "." & prenomPrescripteur
            frm_pb_medecin.Show()
            frm_pb_medecin.label_info.Text = "Le médecin " & nomPrescripteur & "." & prenomPrescripteur &
                " n'est pas répertorié comme médecin utilisant Teltarex..."

            ' Events are pumped until the form hides itself, which makes the form behave as a
            ' modal step while annulProcedure and num_medecin are set through it.
            While frm_pb_medecin.Visible
                Application.DoEvents()
            End While
            ' Exit Function returns the default False.
            If annulProcedure Then
                Exit Function
            End If
        End If


        ' Patient
        ' -------


        ' récupère le numéro du patient si existant et non ambigu
        ' -------------------------------------------------------
        Dim rs_n As Recordset = Nothing

        ' The patient part runs only when table_pat is open. Otherwise the function still returns
        ' True without resolving a patient.
        If table_pat IsNot Nothing Then
            If table_pat.RecordCount = 0 Then
                ' With no row in table_pat, the correspondence table is searched by "name
                ' firstname birthdate". Any double quote in that text is doubled so it stays
                ' inside the quoted SQL literal.
                rs_n = baseHPRIM.OpenRecordset("select num_pat_teltarex from " & NomTablePatCorresp & " where nom_pat_labo = """ &
                                               (nomPatient & " " & prenomPatient & " " & dateNaissPatient).Replace("""", """""") & """")
                If rs_n.RecordCount > 0 Then
                    num_patient = rs_n.Fields("num_pat_teltarex").Value
                End If
                rs_n.Close()
                rs_n = Nothing
            Else
                ' When table_pat has rows, the number comes from its current row.
                num_patient = table_pat.Fields("num").Value
            End If

            ' si patient non existant, le crée dans la base et charge son numéro de code
            ' -----------------------------------------------------------------------------
            If num_patient = 0 Then 'Patient non trouvé ou plusieurs cas possibles.

                ' Same wait-for-form pattern as the doctor step, used when no patient number was
                ' found.
                Application.DoEvents()
                frm_pb_patient.Show()
                frm_pb_patient.Refresh()

                ' An empty usual name falls back to the birth name so the message still names the
                ' patient.
                If nomPatient = "" Then nomPatient = nomNaissancePatient
                Dim msgerror As String = "Le patient " & nomPatient & " " & prenomPatient
                If videsinothing(dateNaissPatient).Length > 0 Then

                    msgerror &= " né(e) le " & dateNaissPatient
                End If
                msgerror &= " n'est pas répertorié dans les bases d'Teltarex..."
                frm_pb_patient.label_info.Text = msgerror

                While frm_pb_patient.Visible
                    Application.DoEvents()
                End While
                ' Cancelling, or choosing "not in the base" without a NIR, stops with False. "Not
                ' in the base" with a NIR continues with no search.
                If annulProcedure Or (pasDansBase And nirPatient Is Nothing) Then
                    Exit Function
                ElseIf pasDansBase Then
                Else
                    ' Otherwise the usual name becomes the birth name before recherchePatient
                    ' runs.
                    nomNaissancePatient = nomPatient
                    recherchePatient()
                End If
            End If

            ' Any error in the INS check is ignored, so it never blocks the import.
            Try
                'verification de l'ins voir s'il est déjà mémorisé dans la base INS
                Teleservices.INSservice.verifierNirINSRecu(base_dmp, CInt(table_pat.Fields("num").Value), CDAEnCours.patient, emetteurMessage)
            Catch ex As Exception

            End Try


            ' Loads the current doctor's record into medecin, which saveVariablesBio later reads
            ' for the report header.
            selenr(num_medecin, medecin, Nothing)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Stores the lab results of a CDA. First it makes sure a bio_base variable exists for every
    ''' code and unit pair, then it creates or replaces the bio_data report. It returns the report
    ''' id as "40.n", or an empty string when nothing was saved.
    ''' </summary>
    Public Function saveVariablesBio(ByVal CDA As CDAFile, ByVal emetteur As String) As String
        Dim uuidBio As String = ""
        Dim frm As frmbio
        Dim t_bio As Recordset
        Dim num_bio As Integer
        Dim i_bio As Integer

        Dim rs_bio As Recordset
        Dim rs_lo As Recordset
        Dim t_hprim As Recordset

        Dim num_forme As Integer

        Dim idTeltarex() As String



        'verification du paramétrage du labo dans la base d'administration 
        'pour recuperer l'id teltarex dans la bibliothèque LOINC
        'pour faire le rapprochement il faut : 
        '- le libelle exact du fichier loinc.mrf distribué par LOINC 
        '- extension du fichier TELTAREX : loincFR.mdb
        '- exportation de la table loincFR.mdb vers le fichier d'administration, sous le nom de Tableloinc+SourceExercice "DATA" dans loincfr.mdb

        If db_loinc Is Nothing Then
            ' The LOINC base is opened once and kept in db_loinc, and its real path is read back
            ' from the opened database.
            NomCompletBaseLoinc = cheminBasesTeltarex & "\loincFR.mdb"
            OuvertureBase(db_loinc, NomCompletBaseLoinc, False, False, False, "")
            NomCompletBaseLoinc = db_loinc.Name
        End If

        ' ts est une liste de variables 
        ' --------------------------
        frm = New frmbio
        frm.ts = New List(Of type_biologie)


        ' Se positionne sur la base bio_base pour créer d'éventuelles variables inexistantes
        ' ----------------------------------------------
        t_bio = db_com.OpenRecordset("Select * From bio_base")
        ' New variables are numbered from the num of the last row in bio_base plus one.
        t_bio.MoveLast()
        num_bio = t_bio.Fields("num").Value + 1

        i_bio = 0


        For i As Integer = 0 To CDA.variables.Count - 1

            Dim variable As New type_biologie
            variable.Initialize()

            For j As Integer = 0 To CDA.variables(i).uniteVariable.Count - 1

                num_forme = 5

                ' Code and unit are matched together, so the same code with a different unit
                ' creates a separate variable.
                t_bio = db_com.OpenRecordset("Select * From bio_base where code = '" & Replace(CDA.variables(i).codeVariable, "'", "''") & "' AND unite = '" & Replace(CDA.variables(i).uniteVariable(j).uniteVariable, "'", "''") & "'")
                If t_bio.EOF Then

                    Dim codeTeltarex As String
                    ' Leading zeros are trimmed from the code before the LOINC lookup. For
                    ' example, "02345-7" is looked up as "2345-7".
                    codeTeltarex = CDA.variables(i).codeVariable.TrimStart("0")
                    rs_lo = SqlRecordset(db_loinc, "select * from TableLoinc where CodeLOINC = '" & Replace(codeTeltarex, "'", "''") & "'", 0, False)

                    Dim nomLabo As String
                    nomLabo = codeTeltarex
                    ' num_forme defaults to 5 and becomes 2 when LOINC gives a numeric scale, or,
                    ' with no LOINC row, when the received value is numeric.
                    If rs_lo.EOF Then

                        nomLabo = codeTeltarex

                        If IsNumeric(CDA.variables(i).uniteVariable(j).valeurVariable) Then
                            num_forme = 2
                        End If

                    Else
                        nomLabo = CStr(rs_lo.Fields("Composant_francais").Value)
                        If rs_lo.Fields("Echelle").Value = "Numérique" Then
                            num_forme = 2
                        End If
                    End If

                    rs_lo.Close()

                    t_bio.AddNew()
                    t_bio.Fields("num").Value = num_bio
                    ' The name is cut to 50 characters, while libelle_ordo keeps the full name
                    ' after a leading "0".
                    t_bio.Fields("nom").Value = Left(nomLabo, 50)
                    t_bio.Fields("libelle_ordo").Value = "0" & nomLabo
                    t_bio.Fields("couleur").Value = 0
                    t_bio.Fields("clasthe00").Value = 1
                    t_bio.Fields("clasthe01").Value = 1
                    t_bio.Fields("num_forme").Value = num_forme
                    t_bio.Fields("saisie").Value = -1
                    t_bio.Fields("calcul").Value = 0
                    t_bio.Fields("suivie").Value = -1
                    t_bio.Fields("unique").Value = 0
                    t_bio.Fields("non_prescriptible").Value = 0
                    t_bio.Fields("liste_detaillee").Value = 0
                    t_bio.Fields("titre_cache").Value = 0
                    t_bio.Fields("rmo").Value = 0
                    t_bio.Fields("annule").Value = 0
                    t_bio.Fields("coeff").Value = 0
                    t_bio.Fields("unite").Value = CDA.variables(i).uniteVariable(j).uniteVariable
                    ' Reference bounds are stored as "¤0low¤0high¤".
                    t_bio.Fields("param1").Value = "¤0" & CDA.variables(i).uniteVariable(j).lowRef & "¤0" & CDA.variables(i).uniteVariable(j).highRef & "¤"
                    t_bio.Fields("code").Value = CDA.variables(i).codeVariable
                    t_bio.Update()
                    t_bio.Close()

                    num_bio = num_bio + 1

                    ' Reopens the lookup so t_bio sits on the newly created row for the read
                    ' below.
                    t_bio = db_com.OpenRecordset("Select * From bio_base where code = '" & Replace(CDA.variables(i).codeVariable, "'", "''") & "' AND unite = '" & Replace(CDA.variables(i).uniteVariable(j).uniteVariable, "'", "''") & "'")

                End If

                ' numForme is kept per unit on the CDA variable, so the save loops can skip units
                ' whose form is not above 1.
                CDA.variables(i).uniteVariable(j).numForme = num_forme

            Next

            ' The id comes from t_bio as left by the last unit of this variable.
            variable.IdExType = t_bio.Fields("num").Value
            variable.variable = CDA.variables(i)
            variable.Etat = "E"
            ' Hyphens are removed from the code before the external number is computed. For
            ' example, "2345-7" becomes "23457".
            variable.num_var_ext = calcul_num_var_ext(6, variable.variable.codeVariable.Replace("-", ""))

            frm.ts.Add(variable)

            i_bio += 1

        Next


        ' Se positionne sur la table bio_data pour créer l'enregistrement bio
        ' -----------------------------------------------------
        RequeteSQL = "SELECT * FROM " & nomTableHPRIM & " WHERE uuid = '" & Replace(CDA.idCDARoot, "'", "''") & "." & Replace(CDA.idCDAExtension, "'", "''") & "'"
        ' The previous import of the same CDA is found by its uuid, built as root "." extension.
        t_hprim = baseHPRIM.OpenRecordset(RequeteSQL)


        rs_bio = Nothing
        ReDim idTeltarex(0)
        If Not t_hprim.EOF Then
            Dim id As String = videsinull(t_hprim.Fields("id"))
            ' The stored id has the form "40.n". For example, "40.812" gives {"40","812"}, and
            ' bio_data row 812 is looked up.
            idTeltarex = id.Split(".")
            rs_bio = db_pat.OpenRecordset("select * from bio_data where num = " & idTeltarex(1))
            If rs_bio.EOF Then
                rs_bio.Close()
                rs_bio = Nothing
            End If
        End If

        ' A new report is created when the CDA was never imported or its report no longer exists.
        ' The else branch is reached only when both are present.
        If t_hprim.EOF Or rs_bio Is Nothing Then
            If table_pat IsNot Nothing Then
                Dim IncrementBio As Integer
                ' addnew_enr returns the new report number, which forms the returned id "40.n".
                IncrementBio = addnew_enr(bio, Nothing, Nothing)
                uuidBio = 40 & "." & IncrementBio

                bio.Fields("num_patient").Value = num_patient
                bio.Fields("num_medecin").Value = num_medecin
                bio.Fields("date").Value = CDate(date_jour)
                bio.Fields("num_document").Value = 0
                bio.Fields("entete").Value = "¤" + medecin.Fields("nom").Value + "¤" + "¤" + "¤" + "¤" + "¤" + date_jour + "¤"
                bio.Fields("num_consult").Value = 1
                bio.Fields("saisie").Value = True
                bio.Fields("nom").Value = frm.comp("nom")
                bio.Fields("date_preleve").Value = convertDateCDAToDateStr(CDA.datePrelevement)

                System.Windows.Forms.Application.DoEvents()

                For hprim.i = 0 To frm.ts.Count - 1
                    ' A value is saved only for a variable with an external number, an id and a
                    ' form above 1, and not marked "R".
                    If frm.ts(hprim.i).num_var_ext > 0 And frm.ts(hprim.i).IdExType > 0 And (frm.ts(hprim.i).variable.uniteVariable(frm.ts(hprim.i).indexParcoursLie).numForme > 1) Then
                        If frm.ts(hprim.i).Etat <> "R" Then
                            enr_variable(frm.ts(hprim.i).num_var_ext, calcul_num_doc_ext(frmChoixUtil.IdClasseDocBio, IncrementBio), 0, CDate(bio.Fields("date_preleve").Value), frm.ts(hprim.i).variable.uniteVariable(frm.ts(hprim.i).indexParcoursLie).valeurVariable)
                        End If
                    End If
                Next

                Dim txt_bio As String = bio.Fields("composition").Value

                ' The composition is saved before update_enr commits the new row.
                frm.sauvegardeComposition(bio, IncrementBio, True)

                update_enr(bio, Nothing)

            End If
        Else

            ' Always true in this branch. The number after "40." becomes n_data, for example
            ' "40.812" gives 812.
            If Not t_hprim.EOF Then
                Dim id As String = videsinull(t_hprim.Fields("id"))
                If Left(id, (CStr(40).Length + 1)) = 40 & "." Then
                    frm.n_data = CInt(Mid(id, CStr(40).Length + 2))
                End If

                t_hprim.Edit()
                Dim code_modifier As String = videsinull(t_hprim.Fields("commentaires"))

                ' The previous import is marked as replaced, with criticite 3 and lu set to False.
                t_hprim.Fields("criticite").Value = 3
                t_hprim.Fields("commentaires").Value = "Remplacé"
                t_hprim.Fields("lu").Value = False
                t_hprim.Update()
            End If

            ' The report is replaced only for ids of exactly two parts whose first part is 40.
            ' Otherwise uuidBio stays empty.
            If idTeltarex.Length = 2 Then

                If CDbl(idTeltarex(0)) = 40 Then
                    Dim message As String = vbCrLf
                    message &= System.DateTime.Now.ToString & " - remplacement de l'examen n°" & rs_bio.Fields("num").Value & " pour le patient n°" & num_patient & " (" & nomPatient.ToUpper & " " & prenomPatient.ToLower & " né le " & dateNaissPatient & ") fait le " &
                    convertDateCDAToDateStr(CDA.datePrelevement) & " par " & CDA.personnePrelevement.nom.ToUpper & " " & CDA.personnePrelevement.prenom.ToLower &
                    " ( RPPS : " & CDA.personnePrelevement.id & " )"

                    ' Each replacement appends one line to Hprim_CDA.log in the application's
                    ' startup folder.
                    My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/Hprim_CDA.log", message, True)

                    uuidBio = 40 & "." & rs_bio.Fields("num").Value

                    rs_bio.Edit()
                    rs_bio.Fields("nom").Value = frm.comp("nom")

                    For hprim.i = 0 To frm.ts.Count - 1
                        If frm.ts(hprim.i).num_var_ext > 0 And frm.ts(hprim.i).IdExType > 0 And (frm.ts(hprim.i).variable.uniteVariable(frm.ts(hprim.i).indexParcoursLie).numForme > 1) Then
                            If frm.ts(hprim.i).Etat <> "R" Then
                                enr_variable(frm.ts(hprim.i).num_var_ext, calcul_num_doc_ext(frmChoixUtil.IdClasseDocBio, rs_bio.Fields("num").Value), 0, CDate(rs_bio.Fields("date_preleve").Value), frm.ts(hprim.i).variable.uniteVariable(frm.ts(hprim.i).indexParcoursLie).valeurVariable)
                            End If
                        End If
                    Next

                    ' sauvegardeBiologie is given the variable list and the report number parsed
                    ' from the HPRIM id.
                    sauvegardeBiologie(db_pat, frm.ts, 99, frm.n_data)

                    rs_bio.Update()
                    rs_bio.Close()
                End If

            End If

        End If

        t_hprim.Close()

        ' Empty when no patient table was open on the creation path, or when the stored id did not
        ' have the "40.n" form.
        Return uuidBio
    End Function

End Module
