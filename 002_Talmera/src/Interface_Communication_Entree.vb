' Implements Communication_Interface so the communication library can drive the application: close
' it, open the settings window, write to the log, show a progress window and file received
' documents into the patient record. Plain attachments go through
' chargerFichierDansDossierPatientMethode, which resolves patient and doctor through shared module
' state (hprim fields, num_patient, num_medecin), writes a dessin row and copies the file. CDA
' documents go through chargerFichierCDA, which loads the patient, then the biology variables, the
' metadata and the pathologies. The progress window is one field shared by infoTransmission and
' the import methods, and importationPatientDebut must run before importationPatientNum because
' the latter reads the Maximum set there.
Imports CommunicationLibrary
Imports Teleservices
Public Class Interface_Communication_Entree
    Implements Communication_Interface

    ''' <summary>
    ''' End stops the process at once, so form closing events and pending Finally blocks do not run.
    ''' </summary>
    Public Sub fermerApplication() Implements Communication_Interface.fermerApplication
        End
    End Sub

    Public Sub showParam() Implements Communication_Interface.showParam
        frmParametres.Show()
    End Sub

    Public Sub addLog(chaine As String) Implements Communication_Interface.addLog
        AjouteJournal(chaine, True)
    End Sub

    ''' <summary>
    ''' The progress window of a transmission or of a patient import (Teleservices'
    ''' progressionReception), shown by the first message and closed by importationPatientFin.
    ''' </summary>
    Private progression As progressionReception

    Public Sub infoTransmission(chaine As String) Implements CommunicationLibrary.Communication_Interface.infoTransmission
        ' A window is created when none exists or when the user closed it, since a closed form is
        ' disposed and cannot be shown again.
        If progression Is Nothing OrElse progression.IsDisposed Then
            progression = New progressionReception
            progression.StartPosition = FormStartPosition.CenterScreen
            progression.Show()
        End If
        progression.LblProgress.Text = chaine
        ' DoEvents lets the window repaint while the caller keeps the UI thread busy with the
        ' transfer.
        Application.DoEvents()
    End Sub

    Public Sub importationPatientDebut(nombreDePatients As Integer) Implements CommunicationLibrary.Communication_Interface.importationPatientDebut
        infoTransmission("Importation de " & nombreDePatients & " patient(s)")
        ' The infoTransmission call just above ensures progression is not Nothing here.
        progression.ProgressBar1.Maximum = nombreDePatients
        progression.ProgressBar1.Value = 0
    End Sub

    Public Sub importationPatientNum(numeroDuPatient As Integer) Implements CommunicationLibrary.Communication_Interface.importationPatientNum
        infoTransmission("Importation du patient " & numeroDuPatient & " / " & progression.ProgressBar1.Maximum)
        ' Math.Min clamps the bar: with Maximum 5, patient 7 gives Value 5, because a value above
        ' Maximum would throw.
        progression.ProgressBar1.Value = Math.Min(numeroDuPatient, progression.ProgressBar1.Maximum)
    End Sub

    Public Sub importationPatientFin() Implements CommunicationLibrary.Communication_Interface.importationPatientFin
        ' The field is cleared so that the next message opens a fresh window.
        If progression IsNot Nothing Then progression.Close()
        progression = Nothing
    End Sub

    ''' <summary>
    ''' Returns "" when the patient or doctor cannot be resolved or table_pat is Nothing, otherwise
    ''' "30." followed by the new record number, so record 412 gives "30.412".
    ''' </summary>
    Public Function chargerFichierDansDossierPatientMethode(nomPatient As String, prenomPatient As String, dateNaissance As String, nomDocument As String, cheminFichier As String, num_medecin_entete As String) As String
        hprim.nomPatient = nomPatient
        hprim.prenomPatient = prenomPatient
        hprim.dateNaissPatient = dateNaissance
        ' Only one name is given, so it also serves as the birth name for the search.
        hprim.nomNaissancePatient = nomPatient
        hprim.recherchePatient()
        num_medecin = num_medecin_entete
        Dim nom_med As String = ""
        Dim pre_med As String = ""
        ' A doctor number of 0 skips the lookup and passes empty names to chargerMedecinEtPatient.
        If num_medecin > 0 Then
            Dim rs As DAO.Recordset = hprim.base_com.OpenRecordset("SELECT nom, prenom FROM medecin_base WHERE num = " & num_medecin)
            If rs IsNot Nothing Then
                Try
                    If Not rs.EOF Then
                        nom_med = rs.Fields("nom").Value()
                        pre_med = rs.Fields("prenom").Value()
                    End If
                Finally
                    ' Finally closes the recordset even when reading a field throws.
                    rs.Close()
                End Try
            End If
        End If
        mVSMTeltarex.chargerMedecinEtPatient(nom_med, pre_med, False)
        ' The check stops before any row is written, and the empty result makes
        ' ajouterPiecesJointesDossierPatient return False.
        If num_patient = 0 Or num_medecin = 0 Then Return "" '*** ARRET TRAITEMENT COMPLET
        'recopie la pj dans la base
        If table_pat IsNot Nothing Then
            ' The number returned by addnew_enr names the copied file and forms the returned id;
            ' the fields are filled next and update_enr commits them.
            Dim numDoc As Integer = basbase.addnew_enr(dessin, Nothing, Nothing)
            dessin.Fields("num_patient").Value = num_patient
            dessin.Fields("num_medecin").Value = num_medecin
            dessin.Fields("num_consult").Value = 1
            dessin.Fields("date").Value = Date.Now
            dessin.Fields("nom").Value = nomDocument
            ' Mid drops the leading dot, so ".pdf" is stored as "pdf".
            dessin.Fields("extension").Value = Mid(IO.Path.GetExtension(cheminFichier), 2)
            ' The file is named after the record, so 412 and "scan.pdf" give basedoc/412.pdf;
            ' File.Copy throws if that file already exists, and then update_enr never runs.
            IO.File.Copy(cheminFichier, cheminBasesTeltarex & "/basedoc/" & numDoc & IO.Path.GetExtension(cheminFichier))
            basbase.update_enr(dessin, Nothing)
            Return 30 & "." & numDoc
        Else
            Return ""
        End If
    End Function
    Public Function ajouterPiecesJointesDossierPatient(avecCDA As Boolean, cheminFichier As String, num_medecin_entete As String, titre As String, nompatient As String, prenomPatient As String, datePatient As String) As Boolean Implements Communication_Interface.ajouterPiecesJointesDossierPatient
        Dim identifiantDocumentDansBase As String = chargerFichierDansDossierPatientMethode(nompatient, prenomPatient, datePatient, titre, cheminFichier, num_medecin_entete)
        ' A non-empty id links the current history message (leNbMessDansEnvoi) to the stored
        ' document.
        If identifiantDocumentDansBase.Length > 0 Then
            'on va mettre à jour le code HPRIM pour les deux autres variables
            majChampsHPRIM(leNbMessDansEnvoi, identifiantDocumentDansBase, titre)
            Return True
        Else
            Return False
        End If
    End Function


    Public Sub chargerPatientCDA(ByRef testCDA As DMPLibrary.Tools.CDAReader.CDAFile, emetteur As String)
        ' num_patient is cleared first so a value left by an earlier message cannot pass the check
        ' in chargerFichierCDA.
        num_patient = 0
        hprim.nomPatient = testCDA.patient.nomUtilise
        hprim.nomNaissancePatient = testCDA.patient.nom
        hprim.prenomPatient = testCDA.patient.prenom
        hprim.dateNaissPatient = testCDA.patient.dateNaissance.ToString("dd/MM/yyyy")
        hprim.nirPatient = fonctionsCommunes.videsinothing(testCDA.nirPatient)
        hprim.emetteurMessage = emetteur
        ' A 13-digit NIR is completed with its key from getCleNir before the patient search.
        If hprim.nirPatient.Length = 13 Then hprim.nirPatient = hprim.nirPatient & accesAdr.getCleNir(hprim.nirPatient)
        hprim.recherchePatient()
        'recherche Medecin
        Try
            Dim identMedecin As String = ""
            Dim prenommed As String = ""
            If testCDA.prescripteur IsNot Nothing Then
                identMedecin = testCDA.prescripteur.nom
                prenommed = testCDA.prescripteur.prenom
            End If
            frmHPRIM2.getNumMedecin(identMedecin, prenommed)
            'si on avait un numéro de médecin interne
            If identMedecin.Length = 0 And num_medecin > 0 Then
                Dim rs As DAO.Recordset = hprim.base_com.OpenRecordset("SELECT nom, prenom FROM medecin_base WHERE num = " & num_medecin)
                If rs IsNot Nothing Then
                    Try
                        If Not rs.EOF Then
                            identMedecin = rs.Fields("nom").Value()
                            prenommed = rs.Fields("prenom").Value()
                        End If
                    Finally
                        rs.Close()
                    End Try
                End If
            End If
            ' frm_pb_medecin marks pasMedDansBase(resulSelect) once a doctor is picked: size it as the VSM path does.
            ReDim Preserve pasMedDansBase(nbTotalMess)
            mVSMTeltarex.chargerMedecinEtPatient(identMedecin, prenommed, False)
        Catch ex As Exception
            AjouteJournal(ex.Message, True)
            num_medecin = 0
        End Try

    End Sub

    ''' <summary>
    ''' Works on CDAEnCours, not on memPJ; annule is True when the patient or doctor is missing or
    ''' when saving the variables returns "", and the result stays "" when the document has no
    ''' biology variables.
    ''' </summary>
    Public Function chargerFichierCDA(memPJ As IO.MemoryStream, folderOrigine As String, emetteur As String, ByRef annule As Boolean) As String
        Dim identifiantDocumentDansBase As String = ""
        'on commence par charger le patient correspondant si besoin
        annule = False
        chargerPatientCDA(CDAEnCours, emetteur)
        If num_patient = 0 Or num_medecin = 0 Then annule = True : Return identifiantDocumentDansBase
        'integration des variables biologiques
        If CDAEnCours.variables.Count > 0 Then
            identifiantDocumentDansBase = saveVariablesBio(CDAEnCours, emetteur)
            If identifiantDocumentDansBase.Length = 0 Then
                annule = True : Return identifiantDocumentDansBase ' arrêt du chargement, probablement un problème sur l'état des variables
            End If
        End If

        'integration des meta-datas de la table BASE_IP_BLOB
        mVSM.integrerMetaDonneesCDAPatient_Teltarex(CDAEnCours, table_pat)

        'pathologies
        If CDAEnCours.pathologies IsNot Nothing Then
            Dim VSMpath As New VSM
            VSMpath.creerStructureDonneesVSM_Methode = AddressOf mVSMTeltarex.creerStructureDonneesVSM_Base
            VSMpath.IntegrerMethode = AddressOf mVSMTeltarex.IntegrerVSM_teltarex_base
            VSMpath.cda = CDAEnCours
            ' ShowDialog blocks until the user has finished with the pathology window.
            VSMpath.ShowDialog()
        End If

        Return identifiantDocumentDansBase
    End Function

    ''' <summary>
    ''' The history row also keeps the id of the CDA document in hand (uuid "root.extension"), by
    ''' which saveVariablesBio finds the results that a new version of that document replaces.
    ''' </summary>
    Public Sub majHistoriqueDocument(identifiantDocumentDansBase As String) Implements CommunicationLibrary.Communication_Interface.majHistoriqueDocument
        hprim.majChampsHPRIM(leNbMessDansEnvoi, identifiantDocumentDansBase, "")
        ' The HPRIM fields are updated for every message, but a uuid is only stored when a CDA
        ' document is in hand.
        If CDAEnCours Is Nothing Then Exit Sub
        ' Values go through query parameters, so quotes in the uuid or the id cannot break the
        ' SQL; only the table name is concatenated.
        Dim qd As DAO.QueryDef = baseHPRIM.CreateQueryDef("", "PARAMETERS pUuid Text ( 255 ), pId Text ( 255 ); UPDATE [" & nomTableHPRIM & "] SET uuid = pUuid WHERE id = pId;")
        qd.Parameters("pUuid").Value = CDAEnCours.idCDARoot & "." & CDAEnCours.idCDAExtension
        qd.Parameters("pId").Value = identifiantDocumentDansBase
        qd.Execute()
        qd.Close()
    End Sub

    ''' <summary>
    ''' Records in the HPRIM history a received CDA message (its folder) whose patient the record
    ''' doesn't hold: not treated, patient unknown, with the patient named by the message header.
    ''' </summary>
    Public Sub ajouteHistoriqueCDAPatientInconnu(cheminDossier As String, splEntete As String()) Implements CommunicationLibrary.Communication_Interface.ajouteHistoriqueCDAPatientInconnu
        Dim p As Structures_publiques_services.INDIVIDU_INS = OutilsCDA.getInformationsPatient(splEntete)
        ' The row is stored with extension 'cda', the four flag fields set to 'N' and the treated
        ' field False, and the folder path serves as its id.
        Dim qd As DAO.QueryDef = baseHPRIM.CreateQueryDef("", "PARAMETERS pContenu LongText, pDate DateTime, pId Text ( 255 ); " &
            "INSERT INTO [" & nomTableHPRIM & "] ([" & nomContenu & "], [" & nomDate & "], id, [" & nomExtension & "], [" & nomChampMessTraites & "], [" &
            nomChampProp & "], [" & nomChampConsulte & "], [" & nomChampPatConnu & "], [" & nomChampTraite & "]) VALUES (pContenu, pDate, pId, 'cda', 'N', 'N', 'N', 'N', False);")
        qd.Parameters("pContenu").Value = "Patient inconnu : " & p.nom_naissance & " " & p.prenom & " né(e) le " & p.DateNaissance
        qd.Parameters("pDate").Value = Now
        qd.Parameters("pId").Value = cheminDossier
        qd.Execute()
        qd.Close()
    End Sub

    Public Sub setMedecin(identMedecin As String) Implements CommunicationLibrary.Communication_Interface.setMedecin
        ' A non-numeric identifier such as "DUPONT" gives 0, and a doctor number of 0 later stops
        ' the document from being filed.
        If IsNumeric(identMedecin) Then
            num_medecin = identMedecin
        Else
            num_medecin = 0
        End If
    End Sub
End Class
