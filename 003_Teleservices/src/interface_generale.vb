Imports System.Globalization
Imports System.Text

''' <summary>
''' Text helpers shared by the library's screens and the host.
''' </summary>
Public Module interface_generale

    ''' <summary>
    ''' A NIR as typed: spaces and any character other than a digit (or the A/B of a Corsican
    ''' department) are dropped, letters are upper-cased and the text is cut to 13 characters and
    ''' the 2-digit key.
    ''' </summary>
    Public Function trtNIRChange(ByVal nir As String) As String
        Dim res As New StringBuilder
        For Each c As Char In UCase(nir)
            If Char.IsDigit(c) Or ((c = "A"c Or c = "B"c) And (res.Length = 6)) Then res.Append(c)
        Next
        Return Left(res.ToString(), 15)
    End Function

    ''' <summary>
    ''' Drops every diacritic: "Comprimé pelliculé" gives "Comprime pellicule".
    ''' </summary>
    Public Function SupprimeTousLesAccents(ByVal s As String) As String
        Dim res As New StringBuilder
        For Each c As Char In s.Normalize(NormalizationForm.FormD)
            If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then res.Append(c)
        Next
        Return res.ToString().Normalize(NormalizationForm.FormC)
    End Function

End Module
