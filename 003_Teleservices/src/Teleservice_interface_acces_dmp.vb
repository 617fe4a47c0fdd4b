''' <summary>
''' Lists the calls an implementing class must supply: string lookups by key, per-patient records
''' keyed by a patient identifier string (registration, verification start, date, removal and
''' check), identity status get, set and reset, and a string read from an X509Certificate2.
''' </summary>
Public Interface Teleservice_interface_acces_dmp

    Function getCorrespondanceSecteur(ByVal type As String) As String


    Function getDMPParameter(ByVal parameter As String) As String

    Sub enregistrePatientINS(ByVal numPatient As String)
    Sub initVerifPatientINS(ByVal numPatient As String)
    Function getDateVerifINS(ByVal idPatient As String) As DateTime
    Function retirerVerifINS(ByVal idPatient As String) As Boolean

    Function verifINS(ByVal idPatient As String) As Boolean

    Function getSavoirFaire(certificat As System.Security.Cryptography.X509Certificates.X509Certificate2) As String

    Function setStatutIdentite(statut As Structures_publiques_services.statutIdentite, idPatient As String) As Boolean

    Function getStatutIdentite(ByVal idPatient As String) As Structures_publiques_services.statutIdentite

    Function resetStatutIdentite(ByVal idPatient As String) As Boolean

End Interface
