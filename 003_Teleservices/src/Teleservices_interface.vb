''' <summary>
''' This is the host application's callback interface for practitioner, patient and database data
''' needed by the teleservices.
''' </summary>
Public Interface Teleservices_interface

    Function getIdentifiantPraticienCourant(ByVal identtableprat As Integer) As String
    Function getPieceJustificativeAMC() As String
    Function codeAldEtSituationConnus(ByVal codeAldEtSituation As String) As Boolean

    ''' <summary>
    ''' All three keys are strings. The return is a donnpatass structure value, not a reference that
    ''' can be Nothing.
    ''' </summary>
    Function getInfosPatientBaseSelection(numSecu As String, dateNaissance As String, rang As String) As structures_publiques_cartevitale.donnpatass

    Function getSesam32() As DAO.Database

    Sub fermerApplication()
    Sub ajouteLogApplication(message As String)
    Sub afficherPopUp(message As String, Optional type As popupErreurType = popupErreurType.information)
    Function getIdentifiantPatientCourant() As Integer
    Function getInfosPatientCourant() As structures_publiques_cartevitale.donnpatass
    Function getRecordsetPatientCourant() As DAO.Recordset
    Function getMessageRecu(numMess As Integer) As messageRecuCommun
    Function trtNIRChange(nir As String) As String
    Function appliquerLigneNGAP(ligne As String) As Boolean
    Function getSerialNumber() As String
    Function GetLibelleSpecialite(codespecia As Integer) As String
    Function getListePraticiens() As List(Of infoPraticien)
    Function getInfosPraticienCourant() As infoPraticien
    Function getInfosPatientBaseIdent(identPatient As Integer) As structures_publiques_cartevitale.donnpatass
    Function getInfosPraticien(idPraticien As String) As infoPraticien

End Interface

''' <summary>
''' Severity of a message shown through afficherPopUp.
''' </summary>
Public Enum popupErreurType
    information
End Enum

''' <summary>
''' A message received by the host, handed to the library by getMessageRecu.
''' </summary>
Public Class messageRecuCommun
End Class

''' <summary>
''' A practitioner of the host, handed to the library by getListePraticiens and getInfosPraticien*.
''' </summary>
Public Class infoPraticien
End Class
