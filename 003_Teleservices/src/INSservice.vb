Imports DAO
Imports DMPLibrary.Tools.CDAReader

''' <summary>
''' The patient's INS (national health identifier) received in documents, kept in the host base
''' in table ins_patient (num_patient, ins, emetteur, date_maj).
''' </summary>
Public Module INSservice

    ''' <summary>
    ''' Compares the INS received from emetteur for patient numPatient (patient.id) with the one
    ''' kept in db: a first INS is kept, a different one is logged and the kept one stays. Returns
    ''' True when the base holds the received INS. A base without the table, or a document
    ''' without an INS, gives False.
    ''' </summary>
    Public Function verifierNirINSRecu(ByVal db As Database, ByVal numPatient As Integer, ByVal patient As unePersonne, ByVal emetteur As String) As Boolean
        If patient Is Nothing OrElse String.IsNullOrEmpty(patient.id) Then Return False
        If Not BaseUtil.TestPresenceTable(db, "ins_patient") Then Return False

        Dim requete As QueryDef = db.CreateQueryDef("", "PARAMETERS pNumPatient Long; select * from ins_patient where num_patient = pNumPatient")
        requete.Parameters("pNumPatient").Value = numPatient
        Dim rs As Recordset = requete.OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
        Dim connu As Boolean
        If rs.EOF Then
            rs.AddNew()
            rs.Fields("num_patient").Value = numPatient
            rs.Fields("ins").Value = patient.id
            rs.Fields("emetteur").Value = emetteur
            rs.Fields("date_maj").Value = Now
            rs.Update()
            connu = True
        Else
            connu = (CStr(rs.Fields("ins").Value) = patient.id)
            If Not connu Then Log("INS reçu de " & emetteur & " pour le patient n°" & numPatient & " : " & patient.id & " différent de l'INS mémorisé " & CStr(rs.Fields("ins").Value))
        End If
        rs.Close()
        Return connu
    End Function

End Module
