''' <summary>
''' Derives encoded strings from a phone number, and a start-up code from a serial and version,
''' leaving every result in the public fields. codage_no_tel_BioServ and codage_no_tel_HPRIM each
''' run Codage with the key "TALMERA" into their field, pass each character through conversion_cara,
''' then keep half the result. BioServ keeps the even-position characters; HPRIM turns each
''' odd-position character into its code times 23 mod 10, so "AB" gives 65*23 = 1495, digit 5.
''' conversion_cara uppercases a to z, maps ` to Z and { through DEL to A through E, and drops
''' anything else. codage_Talmera encodes "0123456789" this way and sets code_demarrage to the
''' Calcul_Code result times those digits, mod 10000, plus 10000.
''' </summary>
Module moduleCodage

    '-----------------------------------------------------------------------
    '   Cryptage   pour mise en code de la clé de démarrage Talmera 
    Public no_tel_code_HPRIM As String
    Public no_tel_code_BioServ As String

    Public code_talmera As String
    Public code_demarrage As Integer
    '-----------------------------------------------------------------------
    Public Sub codage_no_tel_BioServ(ByRef no_tel As String)
        Dim chaine As String = ""

        Codage(no_tel, "TALMERA", no_tel_code_BioServ)

        For i = 1 To Len(no_tel_code_BioServ)
            chaine = chaine & conversion_cara(CShort(Asc(Mid(no_tel_code_BioServ, i, 1))))
        Next i

        no_tel_code_BioServ = chaine

        chaine = ""
        For i = 1 To Len(no_tel_code_BioServ) / 2
            chaine = chaine & Mid(no_tel_code_BioServ, 2 * i, 1)
        Next i

        no_tel_code_BioServ = chaine


    End Sub
    Public Sub codage_no_tel_HPRIM(ByRef no_tel As String)
        Dim chaine As String = ""

        Codage(no_tel, "TALMERA", no_tel_code_HPRIM)

        For i = 1 To Len(no_tel_code_HPRIM)
            chaine = chaine & conversion_cara(CShort(Asc(Mid(no_tel_code_HPRIM, i, 1))))
        Next i

        no_tel_code_HPRIM = chaine

        chaine = ""
        For i = 1 To Len(no_tel_code_HPRIM) / 2
            chaine = chaine & Asc(Mid(no_tel_code_HPRIM, 2 * i - 1, 1)) * 23 Mod 10
        Next i

        no_tel_code_HPRIM = chaine


    End Sub

    Public Sub codage_Talmera(ByRef no_serie As String, ByRef numVersion As Short)
        Dim code As Short
        Dim no_tel As String

        no_tel = "0123456789"

        code = Calcul_Code(numVersion, no_serie)
        codage_no_tel_HPRIM(no_tel)

        code_demarrage = CInt(code * no_tel_code_HPRIM Mod 10000 + 10000)

    End Sub

    '-----------------------------------------------------------------------
    Public Function conversion_cara(ByRef cara As Short) As String

        conversion_cara = ""

        Select Case cara
            Case 97 To 122
                conversion_cara = Chr(cara - 32)
            Case 96
                conversion_cara = "Z"
            Case 123 To 127
                conversion_cara = Chr(cara - 26 - 32)
        End Select

    End Function

End Module
