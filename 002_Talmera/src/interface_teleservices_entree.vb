' Supplies the host-side callbacks that the Teleservices library invokes through
' Teleservices_interface. Log lines are forwarded to AjouteJournal and popups are shown with
' MessageBox.Show. The class holds no fields, so instances are interchangeable and its members can
' be called in any order. Every patient, practitioner, message and database lookup keeps the
' interface's return types (donnpatass, infoPraticien, messageRecuCommun, DAO objects), but none
' of them yields a value.
Imports Teleservices
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.structures_publiques_generales

''' <summary>
''' Only ajouteLogApplication and afficherPopUp do anything. Every other member throws
''' NotImplementedException, so any library path that calls them fails at that point.
''' </summary>
Public Class interface_teleservices_entree
    Implements Teleservices_interface

    ''' <summary>
    ''' Throws here, whereas Interface_Communication_Entree.fermerApplication ends the process.
    ''' </summary>
    Public Sub fermerApplication() Implements Teleservices_interface.fermerApplication
        Throw New NotImplementedException
    End Sub

    Public Sub ajouteLogApplication(message As String) Implements Teleservices_interface.ajouteLogApplication
        ' Same journal call and flag as addLog in Interface_Communication_Entree.
        AjouteJournal(message, True)
    End Sub

    ''' <summary>
    ''' The type argument is ignored: every popup is a plain MessageBox with no caption or icon,
    ''' whatever its severity.
    ''' </summary>
    Public Sub afficherPopUp(message As String, Optional type As popupErreurType = popupErreurType.information) Implements Teleservices_interface.afficherPopUp
        ' MessageBox.Show is modal, so the library thread that raised the popup waits here until
        ' the user closes the dialog.
        MessageBox.Show(message)
    End Sub

    ''' <summary>
    ''' identtableprat is never read before the throw, so the outcome is the same for every table
    ''' identifier.
    ''' </summary>
    Public Function getIdentifiantPraticienCourant(identtableprat As Integer) As String Implements Teleservices_interface.getIdentifiantPraticienCourant
        Throw New NotImplementedException
    End Function


    Public Function getIdentifiantPatientCourant() As Integer Implements Teleservices_interface.getIdentifiantPatientCourant
        Throw New NotImplementedException
    End Function

    Public Function getPieceJustificativeAMC() As String Implements Teleservices_interface.getPieceJustificativeAMC
        Throw New NotImplementedException
    End Function

    Public Function codeAldEtSituationConnus(codeAldEtSituation As String) As Boolean Implements Teleservices_interface.codeAldEtSituationConnus
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' numSecu, dateNaissance and rang are never inspected, so any combination, including Nothing
    ''' or empty strings, ends in the same exception.
    ''' </summary>
    Public Function getInfosPatientBaseSelection(numSecu As String, dateNaissance As String, rang As String) As donnpatass Implements Teleservices_interface.getInfosPatientBaseSelection
        Throw New NotImplementedException
    End Function


    Public Function getInfosPatientCourant() As donnpatass Implements Teleservices_interface.getInfosPatientCourant
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' No DAO recordset is opened here, and no database is opened in getSesam32 either, so callers
    ''' get no DAO object that they would need to close.
    ''' </summary>
    Public Function getRecordsetPatientCourant() As DAO.Recordset Implements Teleservices_interface.getRecordsetPatientCourant
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' numMess is ignored, and no messageRecuCommun is built for any message number.
    ''' </summary>
    Public Function getMessageRecu(numMess As Integer) As messageRecuCommun Implements Teleservices_interface.getMessageRecu
        Throw New NotImplementedException
    End Function

    Public Function trtNIRChange(nir As String) As String Implements Teleservices_interface.trtNIRChange
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Callers needing this DAO database receive the exception rather than Nothing.
    ''' </summary>
    Public Function getSesam32() As DAO.Database Implements Teleservices_interface.getSesam32
        Throw New NotImplementedException
    End Function

    Public Function appliquerLigneNGAP(ligne As String) As Boolean Implements Teleservices_interface.appliquerLigneNGAP
        Throw New NotImplementedException
    End Function

    Public Function getSerialNumber() As String Implements Teleservices_interface.getSerialNumber
        Throw New NotImplementedException
    End Function

    Public Function GetLibelleSpecialite(codespecia As Integer) As String Implements Teleservices_interface.GetLibelleSpecialite
        Throw New NotImplementedException
    End Function

    Public Function getListePraticiens() As List(Of infoPraticien) Implements Teleservices_interface.getListePraticiens
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Like getListePraticiens and getInfosPraticien, this throws, so the class gives a caller no
    ''' source of practitioner data to fall back on.
    ''' </summary>
    Public Function getInfosPraticienCourant() As infoPraticien Implements Teleservices_interface.getInfosPraticienCourant
        Throw New NotImplementedException
    End Function

    Public Function getInfosPatientBaseIdent(identPatient As Integer) As donnpatass Implements Teleservices_interface.getInfosPatientBaseIdent
        Throw New NotImplementedException
    End Function

    Public Function getInfosPraticien(idPraticien As String) As infoPraticien Implements Teleservices_interface.getInfosPraticien
        Throw New NotImplementedException
    End Function
End Class
