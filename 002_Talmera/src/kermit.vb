Option Compare Text
Module kermit
    Public nom_fichier As String
    Public num_fichier As Double
    Public fichier_ouvert As Boolean
    Public mode_reception As Boolean
    Public mark_paquet As String
    Public maxl_paquet As Short
    Public time_paquet As Double
    Public npad_paquet As Short
    Public padc_paquet As String
    Public eol_paquet As String
    Public qctl_paquet As String
    Public qbin_paquet As String
    Public chkt_paquet As Short
    Public rept_paquet As String
    Public type_ack As String
    Public mode_recep As Boolean
    Public Const typePaquet = "DYNSBFZETIARCKG"
    Public numero_port As Integer

    'converti le caractère ascii en partie imprimable (+32)
    Public Function ToChar(ByRef car As String) As String
        ' Maps control codes to printable characters: Chr(5) becomes "%" (37).
        ToChar = Chr(Asc(car) + 32)
    End Function
    'convertit le caratère imprimable en asciicode de 0 à 31
    Public Function UnChar(ByRef car As String) As String
        UnChar = Chr(Asc(car) - 32)
    End Function

    'converti le caractère control X en controlX et inversement
    Public Function conversionControle(ByRef cara As String) As String
        ' XOR 64 is its own inverse: Chr(1) gives "A" and "A" gives Chr(1).
        conversionControle = Chr(Asc(cara) Xor 64)
    End Function
    'calcul des 3  méthodes de checksums
    Public Function calculCheckSum(ByRef typeCS As Short, ByRef paquet As String) As String
        Dim chaine As String = ""
        Select Case typeCS
            Case 1
                chaine = ChkSum1(paquet)
            Case 2
                chaine = ChkSum2(paquet)
            Case 3
                chaine = ChkSum3(paquet)
        End Select

        calculCheckSum = chaine
    End Function
    ''' <summary>
    ''' Reflected CRC-16 starting at &amp;HFFFF with polynomial &amp;HA001. Only characters 1 to
    ''' nbOctets-2 are included, so the last two characters of buf never count. With nbOctets 2 or
    ''' less the result stays &amp;HFFFF.
    ''' </summary>
    Public Sub calcCRC16(ByRef buf As Object, ByRef nbOctets As Object, ByRef valCRC As Object)
        Dim cptOct As Short
        Dim cptBit As Short
        Dim val As Integer
        Dim valCote As Integer

        val = &HFFFF

        Dim cpt As Integer = 0
        For cptOct = 1 To nbOctets - 2
            cpt = Asc(Mid(buf, cptOct, 1))
            val = val Xor cpt
            For cptBit = 1 To 8   '                  boucle sur les 8 bits de la variable
                valCote = val
                ' While each Asc value is 0..255, val stays within 0..&HFFFF, so \ 2 is a one-bit
                ' right shift.
                val = val \ 2
                If (valCote And &H1) = 1 Then
                    val = val Xor &HA001
                End If
            Next
        Next


        valCRC = val
    End Sub
    'calcul les checksums sur des variables string 1 char; 2 char et 3 char par methode kermit
    Public Function ChkSum1(ByRef paquet As String) As String
        Dim i As Short 'indexe sous chaine
        Dim Cks As Short 'calcul checksum
        Dim chaine As String
        'calcul la somme de tous les car. ascii du paquet
        Cks = 0
        ' Cks is a Short: 128 characters at Asc 255 sum to 32640, still below 32767. Under VB's
        ' default overflow checking, larger sums raise OverflowException.
        For i = 1 To Len(paquet)
            Cks = Cks + Asc(Mid(paquet, i, 1))
        Next

        ' Folds bits 6-7 into the low six bits: Cks 200 gives (200+3) And 63 = 11, sent as "+".
        chaine = Chr((Cks + (Cks And &HC0S) / 64S) And &H3FS)
        ChkSum1 = ToChar(chaine)
    End Function
    Public Function ChkSum2(ByRef paquet As String) As String
        Dim i As Short 'indexe sous chaine
        Dim Cks As Short 'calcul checksum
        Dim chaine As String
        'calcul la somme de tous les car. ascii du paquet
        Cks = 0
        For i = 1 To Len(paquet)
            Cks = Cks + Asc(Mid(paquet, i, 1))
        Next

        ' Sends bits 6-11, then bits 0-5, of the sum; higher bits are dropped. Cks 1000 gives 15
        ' and 40, sent as "/H".
        chaine = Chr((Cks And &HFC0S) / 64S)
        ChkSum2 = ToChar(chaine)
        chaine = Chr(Cks And &H3FS)
        ChkSum2 = ChkSum2 & ToChar(chaine)
    End Function
    Public Function ChkSum3(ByRef paquet As String) As String
        Dim val As Integer
        Dim chaine As String

        'calcul de CRC16
        ' calcCRC16 ignore les deux derniers caractères : deux caractères sont ajoutés au paquet
        calcCRC16(paquet & "  ", Len(paquet) + 2, val)

        ' The 16-bit CRC is split into 4, 6 and 6 bits, each made printable by ToChar.
        chaine = Chr((val And &HF000) / 4096)
        ChkSum3 = ToChar(chaine)
        chaine = Chr((val And &HFC0S) \ 64S)
        ChkSum3 = ChkSum3 & ToChar(chaine)
        chaine = Chr(val And &H3FS)
        ChkSum3 = ChkSum3 & ToChar(chaine)
    End Function
    Public Function constr_data_init_R() As String
        ' chkt_paquet is reset to 1 every time this string is built.
        chkt_paquet = 1
        constr_data_init_R = "p+ @-#Y1~"
    End Function

    Public Function ajoute_qctl_paquet(ByRef chaine As String) As String
        Dim i As Short
        Dim l As Short 'longueur chaine

        l = Len(chaine)
        ajoute_qctl_paquet = ""
        For i = 1 To l
            ' Only codes below 32 are prefixed; the prefix character itself is doubled.
            If Asc(Mid(chaine, i, 1)) < 32 Then   '     ascii inferieur a 32 = contrôle
                'ajoute Qctl +char. controle(carac-ascii XOR 64)
                ajoute_qctl_paquet = ajoute_qctl_paquet & qctl_paquet & _
                        conversionControle(Mid(chaine, i, 1))
            Else
                If Mid(chaine, i, 1) = qctl_paquet Then '        si qctl_paquet
                    ' ajoute Qctl + Qctl
                    ajoute_qctl_paquet = ajoute_qctl_paquet & qctl_paquet & qctl_paquet
                Else
                    'garde le caractère
                    ajoute_qctl_paquet = ajoute_qctl_paquet & Mid(chaine, i, 1)
                End If
            End If
        Next
    End Function
    Public Function enleve_qctl_paquet(ByRef chaine As String) As String
        Dim l As Short 'longueur chaine
        Dim i As Short

        'note: si la chaine entre avec des controle, elle les garde
        l = Len(chaine)
        enleve_qctl_paquet = ""
        For i = 1 To l
            If Mid(chaine, i, 1) = qctl_paquet Then '        si qctl_paquet
                ' A qctl_paquet as the last character makes Mid return "", and Asc then raises an
                ' error.
                If Mid(chaine, i + 1, 1) = qctl_paquet Then ' si le caractère suivant est qctl_paquet
                    enleve_qctl_paquet = enleve_qctl_paquet & Mid(chaine, i + 1, 1)
                Else
                    'ajoute le caratère ajout 64 XOR
                    enleve_qctl_paquet = enleve_qctl_paquet & _
                                conversionControle(Mid(chaine, i + 1, 1))
                End If
                ' Skips the escaped character that was already added.
                i = i + 1
            Else
                'garde le caractère
                enleve_qctl_paquet = enleve_qctl_paquet & Mid(chaine, i, 1)
            End If
        Next
    End Function


    Public Sub fichiers_dans_base()
        Dim nom_fichier As String
        Dim date_fich As String = ""
        On Error GoTo L0
        Cursor.Current = Cursors.WaitCursor
        ' ChDir changes the process current directory, which stays changed after the call.
        ChDir(nom_rep_R)
        nom_fichier = nom_rep_R & "\RESUTEXT*.*"
        recherche_fichiers(nom_fichier, date_fich, False)
        Cursor.Current = Cursors.Default

        Exit Sub
' Any error is shown and the cursor restored; it is not rethrown.
L0:
        MsgBox("Erreur " & Err().Number & " : " & Err().Description)
        Cursor.Current = Cursors.Default
    End Sub

End Module
