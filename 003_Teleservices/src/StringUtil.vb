Imports System.Globalization

Public Module StringUtil

    ''' <summary>
    ''' Puts the decimal separator of the current culture in place of the other one, so "12.5"
    ''' reads "12,5" under a French culture.
    ''' </summary>
    Public Function VerifSepDeci(ByVal s As String) As String
        Dim sepDeci As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim autreSepDeci As String = If(sepDeci = ",", ".", ",")
        Return Replace(s, autreSepDeci, sepDeci)
    End Function

End Module
