''' <summary>
''' Groups five public string fields, each Nothing until a caller assigns it.
''' </summary>
Public Class annuaireSante

    Public raisonSociale As String
    Public nom As String
    Public prenom As String
    Public adresse As String
    Public tel As String

End Class
