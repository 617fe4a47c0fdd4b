Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module BasSysteme


    Public Sub TriSelection(ByRef t As Object, ByRef n As Integer)

        Dim IMinTab As Integer
        Dim i As Integer
        Dim IMin As Integer
        Dim vtMin As Object
        Dim VtMax As Integer
        Dim Vt1 As Object

        ' The outer pass covers positions 1 to n, and the inner scan also stops at n. Each pass
        ' moves the smallest of positions i to n into position i.
        For i = 1 To n
            IMin = i
            For IMinTab = i + 1 To n
                Vt1 = t.Ele(IMinTab)
                vtMin = t.Ele(IMin)
                If Vt1 < vtMin Then IMin = IMinTab
            Next IMinTab
            ' The smallest element passes through an Integer, so it is stored back converted to
            ' Integer.
            VtMax = t.Ele(IMin)
            t.Ele(IMin) = t.Ele(i)
            t.Ele(i) = VtMax
        Next i

    End Sub

    Function CnvHexDeci(ByRef s As String) As String

        Dim v As Double = 0
        Dim i As Short
        Dim cara As String

        CnvHexDeci = ""

        If Len(s) > 0 Then
            ' Text ending in "h" is read as hex. Any character outside 0-9 and A-F, the trailing H
            ' included, is skipped. Example: "1Fh" gives 1*16 + 15 = 31, returned as "31".
            If LCase(Right(s, 1)) = "h" Then
                For i = 1 To Len(s)
                    cara = Mid(UCase(s), i, 1)
                    If cara >= "0" AndAlso cara <= "9" Then
                        v = v * 16 + Asc(Mid(UCase(s), i, 1)) - 48
                    ElseIf cara >= "A" AndAlso cara <= "F" Then
                        v = v * 16 + Asc(Mid(UCase(s), i, 1)) - 55
                    End If
                Next i
            Else
                ' Val reads the leading number and stops at the first character it cannot use.
                v = Val(s)
            End If
            CnvHexDeci = CStr(v)
        End If

    End Function

    Function CompareChaine(ByRef Chaine1 As String, ByRef Chaine2 As String) As Boolean

        Dim i As Short

        CompareChaine = False
        If Len(Chaine1) = Len(Chaine2) Then
            For i = 1 To Len(Chaine1)
                ' Comparing character codes sidesteps Option Compare Text, so "a" and "A" differ
                ' here. Two empty strings compare equal.
                If Asc(Mid(Chaine1, i, 1)) <> Asc(Mid(Chaine2, i, 1)) Then
                    Exit For
                End If
            Next i
            If i > Len(Chaine1) Then CompareChaine = True
        End If

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Recherche le pointeur correspondant à la valeur fournie en param
    ' IN            : x (Short)    - la valeur cherchée
    ' IN/OU         : t (ByRef()) - le tableau dans lequel on recherche la valeur
    ' RETURN        : (Short) - le pointeur du tableau correspondant à la valeur,
    '               :             ou 0 si non trouvé
    '---------------------------------------------------------------------------------
    Function TriRecherche(ByRef x As Short, ByRef t() As Short) As Short

        Dim Focus As Short

        ' t(0) holds the count of used entries, whose values sit at 1 to t(0). The first match
        ' wins.
        For Focus = 1 To t(0)
            If t(Focus) = x Then Exit For
        Next Focus

        If Focus > t(0) Then
            TriRecherche = 0
        Else
            TriRecherche = Focus
        End If

    End Function

    '------------------------------------------------------------------------------------
    ' procedure     : Initialise une ProgressBar
    ' IN            : NumMax - la valeur maximale
    '               : Progress (ByRef)  - Le progressbar à initialiser
    '               : NumMin - la valeur minimale
    '------------------------------------------------------------------------------------
    Sub InitProgressBar(ByVal NumMax As Integer, ByRef ProgressBar As ProgressBar, Optional ByVal NumMin As Integer = 0)

        With ProgressBar
            If TestObjetDefini(ProgressBar) Then
                ' Because errors are ignored, the remaining properties are still set when one
                ' assignment fails, for example when FindForm returns Nothing.
                On Error Resume Next
                .Minimum = 0
                .Minimum = NumMin
                .Maximum = 1
                .Maximum = NumMax
                .Visible = True
                .Value = .Minimum
                .Refresh()
                .FindForm().Refresh()
            End If
        End With

    End Sub

    '------------------------------------------------------------------------------------
    ' procedure     : Met à jour la position de la progressbar
    ' IN            : num (ByRef)  - la nouvelle position
    '               : Progress (ByRef)  - le progressbar à mettre à jour
    '------------------------------------------------------------------------------------
    Sub MajProgressBar(ByRef num As Integer, ByRef ProgressBar As ProgressBar)

        With ProgressBar
            If TestObjetDefini(ProgressBar) Then
                On Error Resume Next
                ' A value outside Minimum..Maximum raises an error that is ignored, so the bar
                ' keeps its previous position.
                .Value = num
            End If
        End With

    End Sub

    '------------------------------------------------------------------------------------
    ' procedure     : Deplacer 16 bits de la variable passée en param d'1 bit vers la droite
    ' IN            : x (ByRef)  - Le Short à décaler d'1 niveau
    ' RETURN        : Le résultat du décalage (par valeur)
    '------------------------------------------------------------------------------------
    Function DecaleDroite(ByRef x As Object) As Object
        ' Emulates a logical right shift: Int floors, and for a negative value the weight of the
        ' sign bit is added back. Example: Short -2 (&HFFFE) gives -1 + 32768 = 32767 (&H7FFF).
        ' The result is a Double.
        Select Case VarType(x)
            Case VariantType.Byte
                DecaleDroite = Int(x / 2)
                If x < 0 Then DecaleDroite = DecaleDroite + 128.0#
            Case VariantType.Short
                DecaleDroite = Int(x / 2)
                If x < 0 Then DecaleDroite = DecaleDroite + 32768.0#
            Case VariantType.Integer
                DecaleDroite = Int(x / 2)
                If x < 0 Then DecaleDroite = DecaleDroite + 2147483648.0#
            Case Else
                MsgBox("VarType(s): " & VarType(x), , "DecaleDroite")
                DecaleDroite = 0
        End Select
    End Function

    '------------------------------------------------------------------------------------
    ' procedure     : Réinitialise une ProgressBar
    ' IN            : Progress (ByRef)  - Le progressbar à réinitialiser
    '------------------------------------------------------------------------------------
    Sub RazProgressbar(ByRef ProgressBar As ProgressBar)

        With ProgressBar
            If TestObjetDefini(ProgressBar) Then
                On Error Resume Next
                .Visible = False
                .Refresh()
                .FindForm().Refresh()
            End If
        End With

    End Sub

    '------------------------------------------------------------------------------------
    ' procedure     : incrémente la position de la progressbar
    ' IN            : Progress (ByRef)  - le progressbar à incrémenter
    '------------------------------------------------------------------------------------
    Sub IncProgressBar(ByRef ProgressBar As ProgressBar)

        With ProgressBar
            If TestObjetDefini(ProgressBar) Then
                On Error Resume Next
                If .Value < .Maximum Then .Value = .Value + 1
            End If
        End With

    End Sub

    '---------------------------------------------------------------------------------
    ' fonction      : Extrait la date d'un n° de date compacte
    ' IN            : DateNum (ByRef) - le n° de date
    ' RETURN        : (String) - la date (année/mois) sur 4 chiffres
    '---------------------------------------------------------------------------------
    Function ExtractDate(ByRef DateNum As Long) As String

        Dim FullDate As String = CStr(DateNum)

        If Len(FullDate) < 6 Then
            ExtractDate = "0000"
        Else
            ' All but the last six digits form the year/month part: 1203000045 gives "1203".
            ExtractDate = VB6.Format(Val(Mid(FullDate, 1, Len(FullDate) - 6)), "0000")
        End If

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Compacte un n° de date/n° de série en un seul n°
    ' IN            : DateNum (ByRef) - le n° de date
    '               : Num (ByRef) - le n° de série
    ' RETURN        : (Long) - le n° compacté
    '---------------------------------------------------------------------------------
    Function CompactDateNum(ByRef date_ As Object, ByRef num As Integer) As Long

        Dim d As Date

        d = CDate(date_)

        ' Joins a two-digit year, a two-digit month and the serial padded to six digits. Example:
        ' March 2012 with num 45 gives 1203000045, a Long, as from 2022 the number passes the
        ' Integer range. A serial over 999999 adds digits instead of being cut.
        CompactDateNum = CLng(VB6.Format(d, "yy") & VB6.Format(d, "mm") & VB6.Format(num, "000000"))

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Extrait le n° de série d'un n° de date compacte
    ' IN            : DateNum (ByRef) - le n° de date
    ' RETURN        : (Integer) - le n° de série
    '---------------------------------------------------------------------------------
    Function ExtractNum(ByRef DateNum As Long) As Integer

        Dim FullDate As String = CStr(DateNum)

        If Len(FullDate) < 6 Then
            ExtractNum = 0
        Else
            ' The last six digits are the serial: 1203000045 gives 45. Values under six digits
            ' return 0.
            ExtractNum = CInt(Val(Right(FullDate, 6)))
        End If

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : calcul poids faible d'un long
    ' IN            : x (ByRef) - long
    ' RETURN        : (Short) integer
    '---------------------------------------------------------------------------------
    Function PoidsFaibleLong(ByRef x As Integer) As Short

        ' Keeps the low 16 bits and reads them as signed: &H12348000 keeps 32768, returned as
        ' -32768.
        If (x And 65535) <= 32767 Then
            PoidsFaibleLong = CShort(x And 65535)
        Else
            PoidsFaibleLong = CShort((x And 65535) - 65536)
        End If

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : calcul poids faible d'un double
    ' IN            : x (ByRef) - double(long non signé)
    ' RETURN        : (Long) double en long (signé)
    '---------------------------------------------------------------------------------
    Function PoidsFaibleDouble(ByRef x As Double) As Integer

        Dim Valeur As Double

        Valeur = x

        ' Steps by 2^32 until the value fits a signed 32-bit Integer: 3000000000 becomes
        ' -1294967296. CInt then rounds any fraction, with ties going to even.
        Do
            If Valeur >= 2147483648.0# Then
                Valeur = Valeur - 4294967296.0#
            ElseIf Valeur < -2147483648.0# Then
                Valeur = Valeur + 4294967296.0#
            Else
                Exit Do
            End If
        Loop

        PoidsFaibleDouble = CInt(Valeur)

    End Function

    Function FormatChaine(ByRef s As Object, ByRef nb As String, Optional ByRef FlgCadreGauche As Boolean = False) As Object

        ' A DBNull becomes "" in the caller's variable too, since s is ByRef.
        If IsDBNull(s) Then s = ""
        If FlgCadreGauche Then
            ' Pads with spaces to nb characters, then cuts to nb. Left-aligned keeps the leading
            ' characters and right-aligned the trailing ones. With nb "5", "abc" gives "  abc" and
            ' "abcdefg" gives "cdefg".
            FormatChaine = Left(CStr(s) & Space(CShort(nb)), CInt(nb))
        Else
            FormatChaine = Right(Space(CShort(nb)) & CStr(s), CInt(nb))
        End If

    End Function

    ' *************************************************************************
    ' fonction      : Retourne la valeur arrondie à l'entier supérieur
    '               : multiple de la valeur fournie en paramètre
    ' IN            : x (ByRef)    - la valeur
    '               : pas (ByRef)  - le déterminant
    ' RETURN        : (Variant) - la valeur arrondie
    ' *************************************************************************
    Function Arrondi(ByRef Valeur As Object, ByRef pas As Object, Optional ByRef IdArrondi As Short = IdArrondiInferieur) As Object

        Dim v As Double

        Arrondi = Valeur
        v = CDbl(Valeur)
        ' A value or step of zero or below is returned unchanged.
        If v > 0 And pas > 0 Then
            ' Mode 0 truncates to a multiple of pas, mode 1 rounds to the nearest with halves
            ' going up, and mode 2 adds a whole step first. With pas 5, 8 gives 5, 10 and 10, and
            ' 10 gives 10, 10 and 15.
            Select Case IdArrondi
                Case IdArrondiInferieur
                    'rien
                Case IdArrondiAuPlusPret
                    v = v + pas / 2
                Case IdArrondiSuperieur
                    v = v + pas
            End Select
            Arrondi = Int(v / pas) * pas
        End If

    End Function

    ' *************************************************************************
    ' fonction      : Calcul de l'état d'un bit dans un tableau
    ' IN            : numBit (Variant) - le n° du bit
    '               : b (Short())  - le tableau à tester
    ' RETURN        : (Boolean) - true si à 1, false si à 0.
    ' *************************************************************************
    Function CalculBitDansTableau(ByRef numBit As Object, ByRef b() As Short) As Boolean

        Dim nmot, nbit As Short
        Dim nbbits As Short
        nbbits = 16
        ' Each word holds 16 bits, so bit 37 is bit 5 of word 2.
        nmot = CShort(numBit \ nbbits)
        nbit = CShort(numBit Mod nbbits)
        If UBound(b) >= nmot Then
            CalculBitDansTableau = CalculBit(nbit, b(nmot))
        Else
            ' An index past the array shows a message and returns False.
            MsgBox("CalculBitDansTableau: nmot depasse la taille du tableau: " & nmot & " > " & UBound(b), MsgBoxStyle.OkOnly, "CalculBitDansTableau")
        End If

    End Function
    Function CalculBit(ByRef numBit As Short, ByRef x As Object) As Boolean

        Dim nb As Short

        nb = CalculNbBit(x)
        If numBit > nb - 1 Then
            MsgBox("numBit: " & numBit, "")
        ElseIf numBit = nb - 1 Then
            ' For the highest bit, the sign of x gives the answer.
            CalculBit = x < 0
        Else
            CalculBit = Not ((x And 2 ^ numBit) = 0)
        End If

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Calcul différence entre 2 Short
    '                 Retirer 1 Short à un autre Short
    ' IN            : Valeur1 (ByRef) - Short 1
    '               : Valeur2 (ByRef) - Short 2
    ' RETURN        : (Short) - Différence
    '---------------------------------------------------------------------------------
    Function CalculDifferenceInteger(ByRef Valeur1 As Short, ByRef Valeur2 As Short) As Short

        Dim Valeur As Integer

        Valeur = CInt(Valeur1) - CInt(Valeur2)

        ' The exact difference lies within -65535..65535, so one step of 65536 is enough. Example:
        ' -32768 minus 1 gives 32767.
        While (Valeur > 32767 Or Valeur < -32768)
            If (Valeur > 32767) Then
                Valeur = Valeur - 65536
            Else
                Valeur = Valeur + 65536
            End If
        End While

        CalculDifferenceInteger = CShort(Valeur)

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Calcul Somme entre 2 Short
    '                 Ajouter 1 Short à un autre Short
    ' IN            : Valeur1 (ByRef) - Short 1
    '               : Valeur2 (ByRef) - Short 2
    ' RETURN        : (Short) - Somme
    '---------------------------------------------------------------------------------
    Function CalculSommeInteger(ByRef Valeur1 As Short, ByRef Valeur2 As Short) As Short

        Dim Valeur As Integer

        Valeur = CInt(Valeur1) + CInt(Valeur2)

        While (Valeur > 32767 Or Valeur < -32768)
            If (Valeur > 32767) Then
                Valeur = Valeur - 65536
            Else
                Valeur = Valeur + 65536
            End If
        End While

        CalculSommeInteger = CShort(Valeur)

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Calcul Somme entre 2 Long
    '                 Ajouter 1 Long à un autre Long
    ' IN            : Valeur1 (ByRef) - Long 1
    '               : Valeur2 (ByRef) - Long 2
    ' RETURN        : (Long) - Somme
    '---------------------------------------------------------------------------------
    Function CalculSommeLong(ByRef Valeur1 As Integer, ByRef Valeur2 As Integer) As Integer

        Dim Valeur As Double

        ' Adding in Double keeps the sum from overflowing before the wrap: 2147483647 + 1 gives
        ' -2147483648.
        Valeur = CDbl(Valeur1) + CDbl(Valeur2)

        While (Valeur > 2147483647 Or Valeur < -2147483648)
            If (Valeur > 2147483647) Then
                Valeur = Valeur - 4294967296.0#
            Else
                Valeur = Valeur + 4294967296.0#
            End If
        End While

        CalculSommeLong = CInt(Valeur)

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Calcul Somme entre 2 Byte
    '                 Ajouter 1 Byte à un autre Byte
    ' IN            : Valeur1 (ByRef) - Byte 1
    '               : Valeur2 (ByRef) - Byte 2
    ' RETURN        : (Byte) - Somme
    '---------------------------------------------------------------------------------
    Function CalculSommeByte(ByRef Valeur1 As Byte, ByRef Valeur2 As Byte) As Byte

        Dim Valeur As Short

        Valeur = CShort(Valeur1) + CShort(Valeur2)

        While (Valeur > 255 Or Valeur < 0)
            If (Valeur > 255) Then
                Valeur = Valeur - 256
            Else
                Valeur = Valeur + 256
            End If
        End While

        CalculSommeByte = CByte(Valeur)

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Calcul différence entre 2 Byte
    '                 Retirer 1 Byte à un autre Byte
    ' IN            : Valeur1 (ByRef) - Byte 1
    '               : Valeur2 (ByRef) - Byte 2
    ' RETURN        : (Byte) - Différence
    '---------------------------------------------------------------------------------
    Function CalculDifferenceByte(ByRef Valeur1 As Byte, ByRef Valeur2 As Byte) As Byte

        Dim Valeur As Short

        Valeur = CShort(Valeur1) - CShort(Valeur2)

        While (Valeur > 255 Or Valeur < 0)
            If (Valeur > 255) Then
                Valeur = Valeur - 256
            Else
                Valeur = Valeur + 256
            End If
        End While

        CalculDifferenceByte = CByte(Valeur)

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Calcul différence entre 2 Long
    '                 Retirer 1 Long à un autre Long
    ' IN            : Valeur1 (ByRef) - Long 1
    '               : Valeur2 (ByRef) - Long 2
    ' RETURN        : (Long) - Différence
    '---------------------------------------------------------------------------------
    Function CalculDifferenceLong(ByRef Valeur1 As Integer, ByRef Valeur2 As Integer) As Integer

        Dim Valeur As Double

        Valeur = CDbl(Valeur1) - CDbl(Valeur2)

        While (Valeur > 2147483647 Or Valeur < -2147483648)
            If (Valeur > 2147483647) Then
                Valeur = Valeur - 4294967296.0#
            Else
                Valeur = Valeur + 4294967296.0#
            End If
        End While

        CalculDifferenceLong = CInt(Valeur)

    End Function

    '---------------------------------------------------------------------------------
    ' fonction      : Calcul différence entre 2 Double
    '                 Retirer 1 Double à un autre Double
    ' IN            : Valeur1 (ByRef) - Double 1
    '               : Valeur2 (ByRef) - Double 2
    ' RETURN        : (Double) - Différence
    '---------------------------------------------------------------------------------
    Function CalculDifferenceDouble(ByRef Valeur1 As Double, ByRef Valeur2 As Double) As Double

        Dim Valeur As Decimal

        Valeur = CDec(Valeur1) - CDec(Valeur2)

        While (Valeur > 9223372036854776000.0# Or Valeur < -9223372036854776000.0#)
            If (Valeur > 9223372036854776000.0#) Then
                Valeur = Valeur - 18446744073709552000.0#
            Else
                Valeur = Valeur + 18446744073709552000.0#
            End If
        End While

        CalculDifferenceDouble = CDbl(Valeur)

    End Function

    ' *************************************************************************
    ' fonction      : Affiche une chaine dans un controle TextBox avec ajustement
    '               : automatique de la largueur (label ou TextBox)
    ' IN            : c (ByRef)     - le contrôle
    '                 Chaine (ByRef) - la chaine (sans blancs)
    ' *************************************************************************
    Sub AffichageAvecAjusteLargeur(ByRef Controle As Control, ByRef Chaine As String, Optional ByRef FlgDecalageBordGauche As Boolean = False)
        Dim largeur As Integer
        Dim ch As String
        Dim t As TextBox
        Dim l As Label
        ch = Trim(Chaine)
        With Controle
            largeur = Calcullargeur(Controle, ch)
            ' The control only ever widens, never narrows. Widths are compared in twips.
            If bascommun_frm._PixelsToTwipsX(.Width) <= largeur Then
                If FlgDecalageBordGauche Then
                    ' Moving Left by the growth keeps the right edge in place.
                    .Left = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(.Left) - largeur + bascommun_frm._PixelsToTwipsX(.Width))
                End If
                .Width = bascommun_frm._TwipsToPixelsX(largeur)
            End If
        End With
        If TypeOf Controle Is TextBox Then
            t = Controle
            t.Text = ch
        ElseIf TypeOf Controle Is Label Then
            l = Controle
            l.Text = ch
        Else
            MsgBox("autre controle")
        End If
    End Sub

    Sub AfficheByteEntree(ByRef f As Object, ByRef IndexDebut As Short, ByRef octet As Byte, Optional ByRef FlgColorGris As Boolean = False)
        Dim couleurFond As Integer
        Dim couleurTexte As Integer
        Dim b As Short
        If FlgColorGris Then
            couleurFond = OrangeFonce
            couleurTexte = -2147483633
        Else
            couleurFond = &HFF
            couleurTexte = Vert
        End If
        ' Bit b drives Entree(IndexDebut + b), so eight consecutive indexes are needed. Clear bits
        ' get couleurTexte and set bits get couleurFond.
        For b = 0 To 7
            If (octet And 2 ^ b) = 0 Then
                f.Entree(IndexDebut + b).BackColor = couleurTexte
            Else
                f.Entree(IndexDebut + b).BackColor = couleurFond
            End If
        Next b
    End Sub

    Sub SetBitDansTableau(ByRef numBit As Short, ByRef b() As Short)

        Dim nmot, nbit As Short
        Dim n As Short

        ' Since b is Short(), n is always 16 here.
        Select Case VarType(b(LBound(b)))
            Case VariantType.Byte
                n = 8
            Case VariantType.Short
                n = 16
            Case VariantType.Integer
                n = 32
            Case Else
                MsgBox("n: " & n, "")
        End Select
        nmot = numBit \ n
        nbit = numBit Mod n
        If UBound(b) >= nmot Then
            If nbit < n - 1 Then
                b(nmot) = b(nmot) Or (2 ^ nbit)
            ElseIf nbit = n - 1 Then
                ' The top bit uses a negative mask. -(2 ^ 15) is -32768, that is &H8000, which
                ' fits in a Short where 32768 would not. Words past the array are left untouched.
                b(nmot) = b(nmot) Or -(2 ^ nbit)
            End If
        End If

    End Sub

    Function Calcullargeur(ByRef Controle As Control, ByRef s As String) As Double

    End Function

    Sub AjoutJournal(ByRef s As String, Optional ByRef FlgForceEcritureJournal As Boolean = False)

        Dim n As Short

        If FlgJournal Or FlgForceEcritureJournal Then

            ' The file is opened and closed for each line, so every entry is written by the time
            ' the call returns.
            n = FreeFile

            ' From here on errors are ignored: a missing folder or a locked file drops the line
            ' silently.
            On Error Resume Next

            FileOpen(n, NomCompletJournal, OpenMode.Append)

            ' Timer counts seconds since midnight, and Timer * 1000 Mod 1000 gives the
            ' milliseconds appended after Now.
            Print(n, Now & ":" & VB6.Format(DateAndTime.Timer * 1000 Mod 1000, "000") & "   -   " & s)

            FileClose(n)

            ' Lets the UI repaint. Other pending event handlers may run here.
            System.Windows.Forms.Application.DoEvents()

        End If

    End Sub

    Function CalculNbBitAUn(ByRef x As Object) As Short

        Dim y As Object

        y = x
        CalculNbBitAUn = 0
        ' Returns the 1-based position of the lowest set bit, and 0 when x is 0. Example: 12
        ' (binary 1100) gives 3. Only even values are halved, so the division stays exact.
        Do While y <> 0
            CalculNbBitAUn = CalculNbBitAUn + 1
            If y Mod 2 <> 0 Then
                Exit Do
            End If
            y = y / 2
        Loop

    End Function

    Function ConcatByte(ByRef x1 As Byte, ByRef x2 As Byte) As Short

        Dim x As Integer

        On Error Resume Next

        x = (Val(x1) * 256) + Val(x2)

        On Error GoTo 0

        ' Reads the 16 bits as signed, with x1 as the high byte: &H80 and &H01 give 32769,
        ' returned as -32767.
        If x >= 32768 Then
            ConcatByte = CShort(x - 65536)
        Else
            ConcatByte = CShort(x)
        End If

    End Function

    Function ConcatByteSingle(ByRef Byte1 As Byte, ByRef Byte2 As Byte, ByRef Byte3 As Byte, ByRef Byte4 As Byte) As Single

        Dim TB(3) As Byte
        TB(0) = Byte1 : TB(1) = Byte2 : TB(2) = Byte3 : TB(3) = Byte4
        ' BitConverter follows machine byte order, little-endian on Windows, so Byte1 is the least
        ' significant byte. Example: 0, 0, 128, 63 gives 1.0.
        ConcatByteSingle = BitConverter.ToSingle(TB, 0)

    End Function

    Public Function ExtraitJour(ByRef d As Object, Optional ByRef FlgAnneeDeuxDigits As Boolean = False) As String

        Dim s As String
        Dim p1, p2 As Short

        ' The general date format follows the current culture, and only the part before the first
        ' space is kept.
        s = VB6.Format(CDate(d), "")
        p2 = InStr(s, " ", CompareMethod.Text)
        If p2 = 0 Then p2 = Len(s) + 1
        s = Left(s, p2 - 1)
        p1 = 0

        ExtraitJour = ""
        Do While True

            ' Each part before a "/" is padded to two digits, and what remains is the year.
            ' Example: "5/3/2012 14:00:00" gives "05/03/2012", or "05/03/12" with
            ' FlgAnneeDeuxDigits. Without any "/", the whole date part is treated as the year.
            p2 = InStr(s, "/", CompareMethod.Text)

            If p2 = 0 Then Exit Do

            ExtraitJour = ExtraitJour & VB6.Format(Left(s, p2 - 1), "00") & "/"

            s = Mid(s, p2 + 1)

            p1 = p2

        Loop

        If FlgAnneeDeuxDigits Then

            ExtraitJour = ExtraitJour & Right("0000" & s, 2)

        Else

            ExtraitJour = ExtraitJour & Right("0000" & s, 4)

        End If

    End Function

End Module
