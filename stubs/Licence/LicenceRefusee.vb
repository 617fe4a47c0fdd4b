' Stand-in for the licence's own code functions (Codage, Calcul_Code), which no file holds, and for the
' licence DLL's Flic32c_VerifLicence. The licence's secret can't be had: this stands for a licence server
' that always refuses. No code is ever made, so no code a user can type matches:
' - Codage answers with control characters (DEL), which no one can type, in place of a code;
' - Calcul_Code answers -1, a refusal, never a start code;
' - Flic32c_VerifLicence answers -1: a negative result is a refused licence.
Public Module LicenceRefusee

    Private Const Refus As Integer = -1

    Public Sub Codage(ByRef chaine As String, ByVal cle As String, ByRef code As String)
        code = New String(ChrW(127), 2)
    End Sub

    Public Function Calcul_Code(ByVal numVersion As Short, ByVal no_serie As String) As Short
        Return Refus
    End Function

    Public Function Flic32c_VerifLicence(ByVal parametre1 As Integer, ByVal parametre2 As Integer, ByVal parametre3 As Integer, ByVal parametre4 As Integer) As Integer
        Return Refus
    End Function

End Module
