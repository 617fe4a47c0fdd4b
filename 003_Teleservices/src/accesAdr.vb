''' <summary>
''' The social-security number (NIR) and its two-digit key.
''' </summary>
Public Module accesAdr

    ''' <summary>
    ''' The key of a 13-character NIR: 97 - (NIR mod 97), on two digits. For Corsica, department 2A
    ''' counts as 19 and 2B as 18. Anything other than a 13-character NIR gives "".
    ''' </summary>
    Public Function getCleNir(ByVal nir As String) As String
        If nir Is Nothing OrElse nir.Length <> 13 Then Return ""
        nir = nir.ToUpper()
        Dim departement As String = nir.Substring(5, 2)
        If departement = "2A" Then
            nir = nir.Substring(0, 5) & "19" & nir.Substring(7)
        ElseIf departement = "2B" Then
            nir = nir.Substring(0, 5) & "18" & nir.Substring(7)
        End If
        Dim valeur As Long
        If Not Long.TryParse(nir, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, valeur) Then Return ""
        Return (97 - (valeur Mod 97)).ToString("00")
    End Function

    ''' <summary>
    ''' True when cle is the key of the 13-character nir.
    ''' </summary>
    Public Function isNirEtCleValide(ByVal nir As String, ByVal cle As String) As Boolean
        Dim cleCalculee As String = getCleNir(nir)
        Return cleCalculee <> "" And cleCalculee = cle
    End Function

End Module
