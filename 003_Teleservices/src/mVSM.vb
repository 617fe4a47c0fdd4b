' Turns patient data into the shapes used for CDA exchange: one function builds the SQL text that
' looks up a patient named in a CDA document. Another reads one patient's coded history, free-text
' notes and long-term prescriptions from a DAO base into a clPathologies object. A sub stores a
' CDA document's content in BASE_IP_BLOB. The two functions work on DAO objects the caller opens
' and passes in, while the sub walks the bases open in BaseUtil.zzzWork. Nothing is shared between
' calls; each query is rebuilt from the arguments every time.
Imports System.ServiceModel
Imports System.Security.Cryptography.X509Certificates
Imports DAO
Imports DMPLibrary
Imports System.Xml.Serialization
Imports System.Net.Mail
Imports DMPLibrary.Tools.CDAReader
Imports DMPLibrary.Tools
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Module mVSM
    '-----------------------------------------------------------------------------
    Function getRequetePatientIxranix(ByRef cda As DMPLibrary.Tools.CDAReader.CDAFile) As String
        '
        ' prepare la requette
        getRequetePatientIxranix = "SELECT * FROM  patient WHERE nom = """ & Replace(cda.nomPatient, """", """""") &
            """ AND prenom = """ & Replace(cda.prenomPatient, """", """""")
        If (InStr(cda.dateNaissancePatient, "/") <> 0) Then ' la date de naissance est renseignée
            ' Both dates are formatted as yyyymmdd so that string comparison orders them like
            ' dates. A birth date that reads as later than today, as a two-digit year can, is
            ' written with the century forced to 19: a year read as 2045 would come out as 1945.
            If VB6.Format(cda.dateNaissancePatient, "yyyymmdd") > VB6.Format(Today, "yyyymmdd") Then
                getRequetePatientIxranix &= """ AND dnaiss = """ & VB6.Format(cda.dateNaissancePatient, "dd/mm/19yy") & """;"
            Else
                getRequetePatientIxranix &= """ AND dnaiss = """ & VB6.Format(cda.dateNaissancePatient, "dd/mm/yyyy") & """;"
            End If
        Else
            getRequetePatientIxranix &= """;"
        End If

    End Function

    '-----------------------------------------------------------------------------
    Function creerStructureDonneesVSM_IxraNix(ByVal identPatient As Integer, mydb As DAO.DataBase, ByVal dbOptions As Object) As CDAReader.clPathologies
        '
        creerStructureDonneesVSM_IxraNix = New DMPLibrary.Tools.CDAReader.clPathologies
        creerStructureDonneesVSM_IxraNix.pointsDeVigilance = New List(Of String)
        creerStructureDonneesVSM_IxraNix.facteursDeRisqueModeDeVie = New List(Of String)
        creerStructureDonneesVSM_IxraNix.facteursDeRisqueProfessionnels = New List(Of String)
        creerStructureDonneesVSM_IxraNix.pathologies = New List(Of CDAReader.clUnePathologie)
        creerStructureDonneesVSM_IxraNix.traitementAuLongCours = New List(Of CDAReader.clTraitementAuLongCours)
        creerStructureDonneesVSM_IxraNix.allergies = New List(Of CDAReader.clUneAllergie)
        creerStructureDonneesVSM_IxraNix.antecedantsChirurgicaux = New List(Of CDAReader.clUnePathologie)
        creerStructureDonneesVSM_IxraNix.antecedantsFamiliaux = New List(Of CDAReader.clUnePathologie)
        creerStructureDonneesVSM_IxraNix.antecedantsMedicaux = New List(Of CDAReader.clUnePathologie)
        ' les antécédants médicaux
        Dim maPathologie As clUnePathologie
        ' Each S_DonneePatient row points to a dictionary entry whose code and libelle become one
        ' item. A row whose dictionary id matches nothing, or whose libelle is empty, adds
        ' nothing, so a list can be shorter than the row count.
        Dim mrtDonneePatient As Recordset = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 6 and idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not mrtDonneePatient.EOF
            Dim mrtDictionnaire As Recordset = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & mrtDonneePatient.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If Not mrtDictionnaire.EOF Then
                maPathologie = New clUnePathologie
                maPathologie.codePatho = mrtDictionnaire.Fields("code").Value
                maPathologie.nomPatho = mrtDictionnaire.Fields("libelle").Value
                If maPathologie.nomPatho.Length > 0 Then creerStructureDonneesVSM_IxraNix.antecedantsMedicaux.Add(maPathologie)
            End If
            ' The dictionary recordset is closed on every pass, matched or not, so only one lookup
            ' per row is open at a time.
            mrtDictionnaire.Close()
            mrtDictionnaire = Nothing
            mrtDonneePatient.MoveNext()
        End While
        mrtDonneePatient.Close()
        mrtDonneePatient = Nothing
        ' les antécédants chirurgicaux
        mrtDonneePatient = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 7 and idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not mrtDonneePatient.EOF
            Dim mrtDictionnaire As Recordset = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & mrtDonneePatient.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If Not mrtDictionnaire.EOF Then
                maPathologie = New clUnePathologie
                maPathologie.codePatho = mrtDictionnaire.Fields("code").Value
                maPathologie.nomPatho = mrtDictionnaire.Fields("libelle").Value
                If maPathologie.nomPatho.Length > 0 Then creerStructureDonneesVSM_IxraNix.antecedantsChirurgicaux.Add(maPathologie)
            End If
            mrtDictionnaire.Close()
            mrtDictionnaire = Nothing
            mrtDonneePatient.MoveNext()
        End While
        mrtDonneePatient.Close()
        mrtDonneePatient = Nothing
        ' les allergies
        mrtDonneePatient = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 5 and idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not mrtDonneePatient.EOF
            Dim mrtDictionnaire As Recordset = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & mrtDonneePatient.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If Not mrtDictionnaire.EOF Then
                Dim monAllergie As New clUneAllergie
                monAllergie.codeCis = mrtDictionnaire.Fields("code").Value
                monAllergie.agent = mrtDictionnaire.Fields("libelle").Value
                If monAllergie.agent.Length > 0 Then creerStructureDonneesVSM_IxraNix.allergies.Add(monAllergie)
            End If
            mrtDictionnaire.Close()
            mrtDictionnaire = Nothing
            mrtDonneePatient.MoveNext()
        End While
        mrtDonneePatient.Close()
        mrtDonneePatient = Nothing
        ' les antécédants familiaux
        mrtDonneePatient = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 8 and idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not mrtDonneePatient.EOF
            Dim mrtDictionnaire As Recordset = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & mrtDonneePatient.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If Not mrtDictionnaire.EOF Then
                maPathologie = New clUnePathologie
                maPathologie.codePatho = mrtDictionnaire.Fields("code").Value
                maPathologie.nomPatho = mrtDictionnaire.Fields("libelle").Value
                If maPathologie.nomPatho.Length > 0 Then creerStructureDonneesVSM_IxraNix.antecedantsFamiliaux.Add(maPathologie)
            End If
            mrtDictionnaire.Close()
            mrtDictionnaire = Nothing
            mrtDonneePatient.MoveNext()
        End While
        mrtDonneePatient.Close()
        mrtDonneePatient = Nothing

        ' toutes les informations qui sont des colonnes sont isolees
        Dim mrtPatient As Recordset = mydb.OpenRecordset("Select * from patient where identifiant = " & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' les points de vigilance dans la FICH antécédants 5
        Dim historique As String = Reduc(mrtPatient.Fields("ante5").Value)
        ' The column is cut into lines. A piece may still carry line feeds, which are stripped
        ' after trimming, so pieces left empty, including bare line breaks, are not added. For
        ' example a value of Tabac, CrLf, CrLf, Alcool yields exactly two entries.
        Dim toutesLesLignes() As String = historique.Split(vbCrLf)
        Dim index As Integer = 0
        While index <= toutesLesLignes.Length - 1
            toutesLesLignes(index) = Trim(toutesLesLignes(index))
            toutesLesLignes(index) = toutesLesLignes(index).Replace(vbLf, "")
            If toutesLesLignes(index).Length > 0 Then
                creerStructureDonneesVSM_IxraNix.pointsDeVigilance.Add(toutesLesLignes(index))
            End If
            index += 1

        End While
        ' les pathologies dans la lignee Diagnostic
        mrtDonneePatient = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 1 And idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not mrtDonneePatient.EOF
            Dim mrtDictionnaire As Recordset = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & mrtDonneePatient.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If Not mrtDictionnaire.EOF Then
                maPathologie = New clUnePathologie
                maPathologie.codePatho = mrtDictionnaire.Fields("code").Value
                maPathologie.nomPatho = mrtDictionnaire.Fields("libelle").Value
                If maPathologie.nomPatho.Length > 0 Then creerStructureDonneesVSM_IxraNix.pathologies.Add(maPathologie)
            End If
            mrtDictionnaire.Close()
            mrtDictionnaire = Nothing
            mrtDonneePatient.MoveNext()
        End While
        mrtDonneePatient.Close()
        mrtDonneePatient = Nothing

        ' les facteurs de risques de modes de vie 
        historique = Reduc(mrtPatient.Fields("antefa").Value)
        toutesLesLignes = historique.Split(vbCrLf)
        index = 0
        While index <= toutesLesLignes.Length - 1
            toutesLesLignes(index) = Trim(toutesLesLignes(index))
            toutesLesLignes(index) = toutesLesLignes(index).Replace(vbLf, "")
            If toutesLesLignes(index).Length > 0 Then
                creerStructureDonneesVSM_IxraNix.facteursDeRisqueModeDeVie.Add(toutesLesLignes(index))
            End If
            index += 1
        End While
        ' les facteurs de risques professionels
        historique = Reduc(mrtPatient.Fields("antetrans").Value)
        toutesLesLignes = historique.Split(vbCrLf)
        index = 0
        While index <= toutesLesLignes.Length - 1
            toutesLesLignes(index) = Trim(toutesLesLignes(index))
            toutesLesLignes(index) = toutesLesLignes(index).Replace(vbLf, "")
            If toutesLesLignes(index).Length > 0 Then
                creerStructureDonneesVSM_IxraNix.facteursDeRisqueProfessionnels.Add(toutesLesLignes(index))
            End If
            index += 1
        End While

        ' traitement courant
        mrtDonneePatient = mydb.OpenRecordset("Select * from S_LigneOrdo where tlc = true And idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not mrtDonneePatient.EOF
            Dim monTLD As New clTraitementAuLongCours
            monTLD.medicament = videsinull(mrtDonneePatient.Fields("libelle").Value)
            monTLD.code = videsinull(mrtDonneePatient.Fields("code").Value)
            monTLD.posologie = videsinull(mrtDonneePatient.Fields("posologie").Value)
            monTLD.dateDebut = videsinull(mrtDonneePatient.Fields("datedebut").Value)
            monTLD.dateFin = videsinull(mrtDonneePatient.Fields("datefin").Value)
            monTLD.period = zerosinull(mrtDonneePatient.Fields("duree"))
            monTLD.periodUnit = "J"  ' pas modele par la LearLine donc pas saisit dans IxraNix ==> Jour par défaut
            monTLD.quantite = zerosinull(mrtDonneePatient.Fields("nombreUP"))
            monTLD.route = videsinull(mrtDonneePatient.Fields("presentation").Value)
            creerStructureDonneesVSM_IxraNix.traitementAuLongCours.Add(monTLD)
            mrtDonneePatient.MoveNext()
        End While
        mrtDonneePatient.Close()
        mrtDonneePatient = Nothing
        ' The patient row is closed only here, after all three free-text columns have been read.
        mrtPatient.Close()
        mrtPatient = Nothing
    End Function

    '-----------------------------------------------------------------------------
    ''' <summary>
    ''' Keeps the description of the CDA document (creerContenuDeCDA) for the patient table_pat
    ''' stands on, in table BASE_IP_BLOB (num_patient, uuid, contenu, date_integration) of the
    ''' first base open in BaseUtil.zzzWork that holds it; a document already kept is left alone.
    ''' Nothing is written when no open base holds the table.
    ''' </summary>
    Sub integrerMetaDonneesCDAPatient_Teltarex(ByVal cda As DMPLibrary.Tools.CDAReader.CDAFile, ByVal table_pat As Recordset)
        Dim uuid As String = cda.idCDARoot & "." & cda.idCDAExtension
        For i As Integer = 0 To BaseUtil.zzzWork.Databases.Count - 1
            Dim db As Database = BaseUtil.zzzWork.Databases(i)
            If BaseUtil.TestPresenceTable(db, "BASE_IP_BLOB") Then
                ' An unnamed QueryDef is temporary in DAO and is not saved in the base; the uuid
                ' is passed as a parameter rather than placed in the SQL text.
                Dim requete As QueryDef = db.CreateQueryDef("", "PARAMETERS pUuid Text ( 255 ); select * from BASE_IP_BLOB where uuid = pUuid")
                requete.Parameters("pUuid").Value = uuid
                Dim rs As Recordset = requete.OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
                ' A row is added only when none has this uuid, so integrating the same document
                ' again leaves the stored content and date unchanged.
                If rs.EOF Then
                    rs.AddNew()
                    ' table_pat must already be positioned on the patient's record, since its
                    ' current num value is copied.
                    rs.Fields("num_patient").Value = table_pat.Fields("num").Value
                    rs.Fields("uuid").Value = uuid
                    rs.Fields("contenu").Value = accesMSSante.creerContenuDeCDA(cda)
                    rs.Fields("date_integration").Value = Now
                    rs.Update()
                End If
                rs.Close()
                ' Leaving here stops the search at the first base holding the table, whether a row
                ' was added or one already existed.
                Exit Sub
            End If
        Next
    End Sub

End Module
