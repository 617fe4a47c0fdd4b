' Stand-in for TLSi_AssertionLibrary2.NFCReader: the reader list comes from the run's card file (Cartes.vb).
Namespace TLSi_AssertionLibrary2
    Public Class NFCReader
        Public Enum Statut_Lecteur
            LECTEUR_ABSENT
            CARTE_ABSENTE
            CARTE_VITALE_VIERGE
        End Enum

        Public Sub New(parent As Object)
        End Sub

        Public Function GetReadersList() As List(Of String)
            Return Cartes.lecteurs()
        End Function
    End Class
End Namespace
