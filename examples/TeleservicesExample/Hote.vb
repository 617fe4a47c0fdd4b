' The host's side of the library's callback interface, as a host program fills it: the current practitioner
' comes from the CPS read, the patients from the host's own small list.
Public Class Hote
    Implements Teleservices_interface

    ''' <summary>
    ''' The patients that the look-ups below search. Taches.cartes adds the card's patient after a
    ''' good read. ReadOnly fixes only the list reference; the list's content still changes.
    ''' </summary>
    Public ReadOnly Patients As New List(Of donnpatass)
    ''' <summary>
    ''' Stays Nothing until Taches.cartes reads both cards, so the patient methods below must cope
    ''' with that case.
    ''' </summary>
    Public PatientCourant As donnpatass

    Public Function getIdentifiantPraticienCourant(identtableprat As Integer) As String Implements Teleservices_interface.getIdentifiantPraticienCourant
        ' The practitioner id is fields 1 and 2 of bloc1cps, which CartesHote fills from the card
        ' file's typeId and id. The table index is not used.
        Return bloc1cps.Fields(1) & bloc1cps.Fields(2)
    End Function

    Public Function getPieceJustificativeAMC() As String Implements Teleservices_interface.getPieceJustificativeAMC
        ' This host has no AMC supporting document, so the result is always empty text.
        Return ""
    End Function

    Public Function codeAldEtSituationConnus(codeAldEtSituation As String) As Boolean Implements Teleservices_interface.codeAldEtSituationConnus
        Return False
    End Function

    ''' <summary>The patient of the host's list with this NIR (13 characters, key left out) and birth date (yyyyMMdd).</summary>
    Public Function getInfosPatientBaseSelection(numSecu As String, dateNaissance As String, rang As String) As donnpatass Implements Teleservices_interface.getInfosPatientBaseSelection
        ' Only the first 13 characters of each side are compared, so a 15-character NIR with its
        ' key still matches a stored 13-character one. The rank is not used. The result is Nothing
        ' when no patient matches.
        Return Patients.FirstOrDefault(Function(p) Left(numSecu, 13) = Left(p.numeroimm, 13) And dateNaissance = p.datenais)
    End Function

    Public Function getSesam32() As DAO.Database Implements Teleservices_interface.getSesam32
        ' This host has no Sesam32 base.
        Return Nothing
    End Function

    Public Sub fermerApplication() Implements Teleservices_interface.fermerApplication
        ' Application.Exit makes Application.Run in Programme.Main return, and Main then ends the
        ' process with its failure count.
        Application.Exit()
    End Sub

    Public Sub ajouteLogApplication(message As String) Implements Teleservices_interface.ajouteLogApplication
        Programme.journal(message)
    End Sub

    Public Sub afficherPopUp(message As String, Optional type As popupErreurType = popupErreurType.information) Implements Teleservices_interface.afficherPopUp
        ' The type is ignored: every popup is a plain message box, which Programme's timer logs,
        ' captures and closes.
        MsgBox(message)
    End Sub

    Public Function getIdentifiantPatientCourant() As Integer Implements Teleservices_interface.getIdentifiantPatientCourant
        ' Gives 0 while no patient is current, that is, before a good card read.
        Return If(PatientCourant Is Nothing, 0, PatientCourant.identPatient)
    End Function

    Public Function getInfosPatientCourant() As donnpatass Implements Teleservices_interface.getInfosPatientCourant
        Return PatientCourant
    End Function

    Public Function getRecordsetPatientCourant() As DAO.Recordset Implements Teleservices_interface.getRecordsetPatientCourant
        Return Nothing
    End Function

    Public Function getMessageRecu(numMess As Integer) As messageRecuCommun Implements Teleservices_interface.getMessageRecu
        Return Nothing
    End Function

    Public Function trtNIRChange(nir As String) As String Implements Teleservices_interface.trtNIRChange
        ' Delegates to the shared helper, so the library and the host's screens clean NIRs the
        ' same way.
        Return interface_generale.trtNIRChange(nir)
    End Function

    Public Function appliquerLigneNGAP(ligne As String) As Boolean Implements Teleservices_interface.appliquerLigneNGAP
        Return False
    End Function

    Public Function getSerialNumber() As String Implements Teleservices_interface.getSerialNumber
        ' A fixed serial for the example host.
        Return "EXEMPLE"
    End Function

    Public Function GetLibelleSpecialite(codespecia As Integer) As String Implements Teleservices_interface.GetLibelleSpecialite
        ' Code 1 gives "Médecine générale"; any other code gives a generic label, for example 22
        ' gives "Spécialité 22".
        Return If(codespecia = 1, "Médecine générale", "Spécialité " & codespecia)
    End Function

    Public Function getListePraticiens() As List(Of infoPraticien) Implements Teleservices_interface.getListePraticiens
        ' A single default practitioner, the same empty record that getInfosPraticienCourant
        ' returns.
        Return New List(Of infoPraticien) From {New infoPraticien}
    End Function

    Public Function getInfosPraticienCourant() As infoPraticien Implements Teleservices_interface.getInfosPraticienCourant
        Return New infoPraticien
    End Function

    Public Function getInfosPatientBaseIdent(identPatient As Integer) As donnpatass Implements Teleservices_interface.getInfosPatientBaseIdent
        ' Looks up by identPatient. The card's patient has id 1, so any other id gives Nothing.
        Return Patients.FirstOrDefault(Function(p) p.identPatient = identPatient)
    End Function

    Public Function getInfosPraticien(idPraticien As String) As infoPraticien Implements Teleservices_interface.getInfosPraticien
        Return New infoPraticien
    End Function
End Class
