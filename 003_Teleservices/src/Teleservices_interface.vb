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

End Interface
