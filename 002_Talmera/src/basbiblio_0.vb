' Helpers shared by the program: they write a string into a DAO field, edit a counted integer
' list, read and write INI values, and turn tagged text into plain text. LecIni is the single read
' path; LecIniVal and LecIniBool trim and convert its result, and it calls EnrIni to copy a
' missing value into the working file. conv_sgml and conv_abstrat call each other: conv_abstrat
' splits text at each "{" tag and hands the tag to conv_sgml, which parses it and sends nested
' bodies back to conv_abstrat. conv_html works alone and decodes a few HTML entities before
' removing tags. With Option Compare Text, every "=" and "<>" test on strings here ignores case,
' so "VRAI", "Cas" and "ssrubr n=0" match their lowercase or uppercase forms.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms

Module basbiblio_0

    Public Const id_arret As Short = 1
    Public Const id_arret_message As Short = 2
    Public Const id_arret_continue As Short = 3
    Private Const cod As String = "2584125896"

    ''' <summary>
    ''' Writes s into field c of the current record. For a text field, s is cut to the field's
    ''' declared size, so a 15-character string into a 10-character field keeps its first 10
    ''' characters. Any other field type gets s unchanged.
    ''' </summary>
    Public Sub cnt_txt(ByRef t As DAO.Recordset, ByRef c As String, ByRef s As String)
        Dim l As DAO.Field
        Dim tempo As String

        l = t.Fields(c)
        If l.Type = DAO.DataTypeEnum.dbText Then
            t.Fields(c).Value = Microsoft.VisualBasic.Left(s, l.Size)
        Else
            t.Fields(c).Value = s
        End If
    End Sub

    '    *******************************************
    Public Function delete_n(ByRef n As Integer, ByRef mem_n() As Integer) As Short
        ' mem_n(0) holds the count of used slots, and the values sit in slots 1 to count. Only the
        ' first slot equal to n is set to 0, so a duplicate later in the list stays.
        Dim nb, i As Short

        nb = mem_n(0)
        i = 1
        Do While nb >= i
            If mem_n(i) = n Then
                mem_n(i) = 0
                ' The Boolean True stored in the Short result gives -1. When no slot matches, or
                ' the count is 0, the result stays 0.
                delete_n = True
                Exit Do
            End If
            i = i + 1
        Loop
    End Function
    '    **********************************************
    '    * cette fonction retourne la valeur du champ entry dans le fichier Fichier
    '    * cette valeur est un nombre
    '    *
    '    *    Fichier : si Fichier n'est pas present la valeur est lue dans le fichier
    '    *              telecsri.ini, sinon la valeur est lue dans le fichier Fichier
    '    *

    Public Function LecIniVal(ByRef section As String, ByRef entry As String,
     Optional ByRef Fichier As Object = Nothing, Optional ByRef fichier_etalon As Object = Nothing, Optional ByRef message As Object = Nothing) As Object

        ' Val reads the leading number of the trimmed text, so "12abc" gives 12 and a missing
        ' entry, read as "", gives 0.
        LecIniVal = Val(Trim(LecIni(section, entry, Fichier, fichier_etalon, message)))


    End Function
    Public Function LecIniBool(ByRef section As String, ByRef entry As String,
     Optional ByRef Fichier As Object = Nothing, Optional ByRef fichier_etalon As Object = Nothing, Optional ByRef message As Object = Nothing) As Boolean
        Dim t As String

        t = Trim(LecIni(section, entry, Fichier, fichier_etalon, message))

        ' Only "vrai", "true" and "-1" count as true, in any case. "1", "yes" or an empty value
        ' give False. EnrIniBool writes "-1" and EnrIni writes CStr(True) = "True", so both read
        ' back as True.
        LecIniBool = t = "vrai" Or t = "true" Or t = "-1"

    End Function

    Public Function LecIni(ByRef section As String, ByRef entry As String,
     Optional ByRef Fichier As Object = Nothing, Optional ByRef fichier_etalon As Object = Nothing, Optional ByRef message As Object = Nothing) As String
        '    *******************************************************************************************
        '    * cette fonction retourne la valeur du champ entry dans le fichier Fichier
        '    *ERR 260100  18/01/00  Lecture du fichier etalon
        '    *
        '    *    Fichier : si Fichier n'est pas present la valeur est lue dans le fichier
        '    *              telecsri.ini, sinon la valeur est lue dans le fichier Fichier
        '    *
        Dim resultat As String
        Dim l, i As Short
        Dim lu, lu_etalon, entry_etalon, Fic_util As String
        Dim fichier_utilise, fichier_etalon_utilise As String
        Dim mess As Boolean
        '
        If IsNothing(Fichier) Then
            ' An omitted file name falls back to the default path, and an omitted reference file
            ' falls back to the default reference path.
            Fic_util = chemin_nom_ini
        Else
            Fic_util = Fichier
        End If

        If IsNothing(fichier_etalon) Then
            fichier_etalon_utilise = chemin_nom_ini_etalon
        Else
            fichier_etalon_utilise = fichier_etalon
        End If

        If IsNothing(message) Then
            mess = True
        Else
            mess = message
        End If

        ' The buffer is 100 spaces long, so the API keeps at most 99 characters of a value plus
        ' its terminating null.
        lu_etalon = Space(100)

        ' "~" is the default value and marks an absent entry. The reference file is read first,
        ' and its value is used only when the working file has no entry.
        l = GetPrivateProfileString(section, entry, "~", lu_etalon, Len(lu_etalon), fichier_etalon_utilise)

        entry_etalon = Mid(lu_etalon, 1, l)
        lu = Space(100)

        l = GetPrivateProfileString(section, entry, "~", lu, Len(lu), Fic_util)

        fichier_utilise = Mid(lu, 1, l)

        lu = fichier_utilise

        ' Example: with the entry missing from the working file but "5" in the reference file, lu
        ' becomes "5".
        If lu = "~" Then lu = entry_etalon

        ' lu is still "~" only when neither file has the entry. The function then returns "" and
        ' shows a warning box naming the section and entry, unless message was passed as False.
        If lu = "~" Then
            LecIni = ""
            If mess Then
                '        * ********** analyse anomalie **********
                i = MsgBox("Fichier Teltarex.ini incomplet" & vbCrLf & "Absent: " & section & " - " & entry, MsgBoxStyle.Exclamation)
            End If

        Else
            LecIni = lu
            ' A value taken from the reference file is written into the working file, so the next
            ' read finds it there directly.
            If fichier_utilise = "~" Then
                Call EnrIni(lu, section, entry, Fic_util)
            End If

        End If

    End Function
    Public Function lec_win(ByRef section As String, ByRef entry As String) As String

        Dim resultat As String
        Dim l As Short
        Dim lu As String
        Dim mess As Boolean


        lu = Space(100)

        ' Reads from the system profile instead of a named file. The default is "", so a missing
        ' entry gives "" and no message is shown.
        l = GetProfileString(section, entry, "", lu, Len(lu))

        lec_win = Mid(lu, 1, l)

    End Function
    '    ****************************************************************************************
    '* Saisie d'un caractère (de 0 à 255) à partir du mot de deux chiffres hexa de 30 à 7F
    '*    www.asciitable.com
    '*

    Public Function conv_octet(ByRef s As String) As Byte

        ' Prefixes "&h" so that Val reads s as hexadecimal, for example "41" gives 65. A value
        ' above FF does not fit a Byte and raises an overflow.
        conv_octet = Val("&h" & s)

    End Function
    '    ****************************************************************************************
    '*
    '* *******************************************************************************************

    Public Function conv_sgml(ByRef s As String, ByRef num As Short) As String
        '* ********************************************************************************************
        '*
        '*
        '* ********************************************************************************************
        Dim pos_e, pos_f As Short
        Dim tampon, condition As String
        Dim mot As String

        Dim cas, rubrq, titre_r, ssrubr As String


        Dim num_entree As Object
        Dim dom, esp, eponym, num_l As String
        Dim code_lang, e_m As String
        Dim dqualif_ancien As String

        cas = ""
        dom = ""
        dqualif_ancien = ""
        e_m = ""


        '        * la recherche est toujours faite sur la premiere occurence du sgml
        conv_sgml = ""
        ' When flg_sherpa is set, erreur_conv only appends to the form caption and returns, so
        ' parsing goes on past each failed check. A tag never closed by "}" and a CAS tag without
        ' "{INDEX}" give "" and are dropped from s, as an unknown tag is.
        If Left(s, 1) <> "{" Then erreur_conv(s)

        '    * extraction de la description de la commande
        pos_e = InStr(s, "}", CompareMethod.Text)
        If pos_e = 0 Then erreur_conv(s) : s = "" : Exit Function
        ' The tag name lies between the leading "{" and the first "}", so "{CAS}..." gives "CAS".
        mot = Mid(s, 2, pos_e - 2)


        tampon = mot

        ' "SSRUBR N=0" is closed by "{/SSRUBR}", so the closing search uses the bare name while
        ' mot keeps the full text for the Select Case.
        If mot = "SSRUBR N=0" Then tampon = "SSRUBR"

        pos_f = InStr(s, "{/" & tampon & "}", CompareMethod.Text)


        ' Without a closing tag, everything after the opening tag becomes the body, and the next
        ' line leaves s empty.
        If pos_f = 0 Then pos_f = Len(s) + 1

        condition = Mid(s, pos_e + 1, pos_f - pos_e - 1)

        '    * on vire de la zone de travail la commande lue
        s = Mid(s, pos_f + Len(tampon) + 3)

        '* incrire les nouveaux sgml ici

        Select Case mot

                '        *****************************************************************************************
                '*
                '* *******************************************************************************************
            Case "CAS"

                ' * identification du mot de variete
                pos_e = InStr(condition, "{INDEX}", CompareMethod.Text)
                If pos_e = 0 Then erreur_conv(s) : Exit Function
                ' Example: the body "E{INDEX}{iNumOrdre}D{dCond}C{/INDEX}7" gives esp = "E", dom =
                ' "D" and e_m = "C". The leftover "7" becomes num_entree, and the result is "D -
                ' E", a line break, then "C7".
                esp = Mid(condition, 1, pos_e - 1)

                ' * elimination du marqueur de debut d'index
                condition = Mid(condition, pos_e + 7)

                ' * verification et elimination du marqueur du numero de dominante
                If Left(condition, 11) <> "{iNumOrdre}" Then erreur_conv(s)
                ' Removes the 11 characters of "{iNumOrdre}" whether or not the check above
                ' passed.
                condition = Mid(condition, 12)

                '    * extraction de la variete
                pos_e = InStr(condition, "{", CompareMethod.Text)
                ' With no further "{", the rest of the body is the dominant name.
                If pos_e = 0 Then pos_e = Len(condition) + 1
                dom = Left(condition, pos_e - 1)
                condition = Mid(condition, pos_e)

                '    * extraction eventuelle de la qualification
                pos_e = InStr(condition, "{dQualif}", CompareMethod.Text)
                ' dQualif, dCible and dCond are each optional and are looked for in that order,
                ' each in the text left after the previous one. A value with no "{" after it ends
                ' the dQualif and dCible parts, while for dCond it takes the rest of the text.
                If pos_e > 0 Then
                    condition = Mid(condition, pos_e + 9)
                    pos_f = InStr(condition, "{", CompareMethod.Text)
                    If pos_f = 0 Then erreur_conv(s)
                    dqualif_ancien = Left(condition, pos_f - 1)
                    condition = Mid(condition, pos_f)
                End If

                '    * extraction eventuelle de la cible
                pos_e = InStr(condition, "{dCible}", CompareMethod.Text)
                If pos_e > 0 Then
                    condition = Mid(condition, pos_e + 8)
                    pos_f = InStr(condition, "{", CompareMethod.Text)
                    If pos_f = 0 Then erreur_conv(s)
                    cas = Left(condition, pos_f - 1)
                    condition = Mid(condition, pos_f)
                End If

                '    * extraction eventuelle de la condition
                pos_e = InStr(condition, "{dCond}", CompareMethod.Text)
                If pos_e > 0 Then
                    condition = Mid(condition, pos_e + 7)
                    pos_f = InStr(condition, "{", CompareMethod.Text)
                    If pos_f = 0 Then pos_f = Len(condition) + 1
                    e_m = Left(condition, pos_f - 1)
                    condition = Mid(condition, pos_f)
                End If

                '    * recherche de la fin du label index
                If Len(condition) > 0 Then
                    If Left(condition, 8) = "{/INDEX}" Then
                        condition = Mid(condition, 9)
                    End If

                End If

                num_entree = condition

                ' e_m + num_entree joins two strings, so the condition and the entry number appear
                ' side by side with no separator.
                conv_sgml = dom & " - " & esp & vbCrLf & dqualif_ancien & cas & (e_m + num_entree)

                '        ***************************************************************************
                '*
                '* *******************************************************************************************

            Case "RUBRIQUE"

                ' The title is the text before "{/TITRUBR". The body starts after the next "}". If
                ' that marker is absent, the title runs up to the first "{". When there is no "{"
                ' at all, the title is empty and the whole body is kept.
                pos_e = InStr(condition, "{/TITRUBR", CompareMethod.Text)
                If pos_e > 0 Then
                    titre_r = Mid(condition, 1, pos_e - 1)
                    pos_e = InStr(pos_e + 1, condition, "}", CompareMethod.Text)
                    condition = Mid(condition, pos_e + 1)
                Else
                    pos_e = InStr(condition, "{", CompareMethod.Text)
                    If pos_e > 0 Then
                        titre_r = Mid(condition, 1, pos_e - 1)
                        condition = Mid(condition, pos_e)
                    Else
                        titre_r = ""
                    End If
                End If


                ' conv_abstrat clears its ByRef argument before it returns, so this loop body runs
                ' once for a non-empty body.
                While Len(condition) <> 0
                    If Len(conv_sgml) > 0 Then
                        conv_sgml = conv_sgml & vbCrLf
                    End If
                    If Len(titre_r) > 0 Then
                        conv_sgml = conv_sgml & titre_r & ": " & vbCrLf
                    End If
                    conv_sgml = conv_sgml & conv_abstrat(condition) & vbCrLf
                End While

                '        * le titre suit le marqueur, il faut identifier la rubrique


                '        * toutes les sous-rubriques sont concatenees pour etre archivees en une seule zone de descrptioon
            Case "SSRUBR", "SSRUBR N=0"

                ' Each sub-heading title ends at "{/TITSSRUBR}", 12 characters long, which the
                ' next line skips.
                pos_e = InStr(condition, "{/TITSSRUBR}", CompareMethod.Text)
                If pos_e = 0 Then erreur_conv(s)
                ssrubr = Mid(condition, 1, pos_e - 1)


                condition = Mid(condition, pos_e + 12)
                While Len(condition) <> 0
                    If Len(conv_sgml) > 0 Then
                        conv_sgml = conv_sgml & vbCrLf
                    End If
                    ' num is the tag's position counted by conv_abstrat. Str puts a leading space
                    ' before a positive number, so the second tag gives " 2 - title: ".
                    conv_sgml = conv_sgml & Str(num) & " - " & ssrubr & ": " & vbCrLf & conv_abstrat(condition) & vbCrLf
                End While

            ' Any other tag gives "", so its body is dropped while s still moves past it.
            Case Else
            End Select


    End Function
    '    ********************************************************************************************
    '*
    '*
    '* *******************************************************************************************

    Public Sub erreur_conv(ByVal s As String)

        ' In this mode the offending text is appended to the caption of the active form and
        ' parsing continues. Otherwise the stop routine is called.
        If flg_sherpa Then
            With Form.ActiveForm
                .Text = .Text & s
            End With
            s = ""
        Else
            Call sp_arret(Nothing, Nothing)
        End If

    End Sub
    '    **********************************************************************************************

    Public Function conv_html(ByRef s As String) As String
        '    ******************************************************************************************
        '*
        '*
        '*
        '**********************************************************************************************
        Dim t As String
        Dim l, i As Short
        Dim op_inhibe As Boolean


        ' Any runtime error jumps to the end and returns the text built so far. For example, a "<"
        ' with no ">" gives Mid a negative length.
        On Error GoTo Erreur

        conv_html = ""
        ' The spaces padded around s are kept in the result, and the trailing one means t is not
        ' yet empty after the last tag.
        t = " " & s & " "
        Do
            i = InStr(t, "&egrave;", CompareMethod.Text)
            If i = 0 Then Exit Do
            t = Left(t, i - 1) & "è" & Mid(t, i + 8)
        Loop
        Do
            i = InStr(t, "&agrave;", CompareMethod.Text)
            If i = 0 Then Exit Do
            t = Left(t, i - 1) & "à" & Mid(t, i + 8)
        Loop
        Do
            i = InStr(t, "&eacute;", CompareMethod.Text)
            If i = 0 Then Exit Do
            t = Left(t, i - 1) & "é" & Mid(t, i + 8)
        Loop
        Do
            i = InStr(t, "&icirc;", CompareMethod.Text)
            If i = 0 Then Exit Do
            t = Left(t, i - 1) & "î" & Mid(t, i + 7)
        Loop
        Do
            i = InStr(t, "&nbsp;", CompareMethod.Text)
            If i = 0 Then Exit Do
            ' The non-breaking space becomes "*" and the soft hyphen further down becomes "-".
            ' Other entities are left as they are.
            t = Left(t, i - 1) & "*" & Mid(t, i + 6)
        Loop
        Do
            i = InStr(t, "&ecirc;", CompareMethod.Text)
            If i = 0 Then Exit Do
            t = Left(t, i - 1) & "ê" & Mid(t, i + 7)
        Loop
        Do
            i = InStr(t, "&shy;", CompareMethod.Text)
            If i = 0 Then Exit Do
            t = Left(t, i - 1) & "-" & Mid(t, i + 5)
        Loop
        ' Text outside tags is always copied, while the tags themselves are removed.
        While 1 = 1
            i = InStr(t, "<", CompareMethod.Text)
            If i = 0 Then
                conv_html = conv_html & t
                Exit While
            End If
            If i > 1 Then
                conv_html = conv_html & Mid(t, 1, i - 1)
            End If
            l = InStr(i, t, ">", CompareMethod.Text)
            ' A "br" tag gives a line break only while op_inhibe is True. Any other tag, or a "br"
            ' while it is False, flips op_inhibe instead. Example: "<p>a<br>b</p>" gives " a", CR
            ' LF, "b ".
            If Mid(t, i + 1, l - i - 1) = "br" And op_inhibe = True Then
                conv_html = conv_html & vbCr & vbLf
            Else
                If op_inhibe = False Then
                    op_inhibe = True
                Else
                    op_inhibe = False
                End If
            End If
            t = Mid(t, l + 1)
            ' A carriage return right after a tag is dropped, together with one tab that follows
            ' it.
            If Asc(t) = 13 Then
                t = Mid(t, 2)
                If Asc(t) = 9 Then
                    t = Mid(t, 2)
                End If
            End If

        End While

Erreur:
    End Function
    '    ******************************************************************************************

    Public Function conv_abstrat(ByRef s As String) As String
        Dim pos As Integer
        Dim i As Short
        Dim tampon As String
        '    ***************************************************************************************

        tampon = s
        ' i numbers the tags met, starting at 1, and is passed to conv_sgml for the sub-heading
        ' numbers.
        i = 1
        conv_abstrat = ""

        While Len(tampon) <> 0
            pos = InStr(tampon, "{", CompareMethod.Text)
            ' Text before a "{" is copied as is, and tampon then starts at the tag so that
            ' conv_sgml sees the "{" first.
            If pos > 0 Then
                If pos > 1 Then
                    conv_abstrat = conv_abstrat & Mid(tampon, 1, pos - 1)
                    tampon = Mid(tampon, pos)
                End If

                ' Each converted tag starts on a new line when some text is already present.
                If Len(conv_abstrat) > 0 Then
                    conv_abstrat = conv_abstrat & vbCrLf
                End If
                ' conv_sgml removes the tag and its closing tag from tampon, so each pass shortens
                ' it until it is empty.
                conv_abstrat = conv_abstrat & conv_sgml(tampon, i)
            Else
                conv_abstrat = conv_abstrat & tampon
                tampon = ""
            End If

            i = 1 + i

        End While
        ' The loop ends only when tampon is empty, so the caller's string is left empty.
        s = tampon

    End Function

    '    ********************************************************************************************
    '* Enregistrement de la valeur logique x sous forme numerique dans le champ entry du fichier Fichier
    '*
    '*    Fichier : si Fichier n'est pas present la valeur est lue dans la section de chemin pointee par le
    '*    dash chemin.ini, sinon la valeur est lue sur le drive
    '*
    '* *******************************************************************************************

    Public Function EnrIniBool(ByRef x As Boolean, ByRef section As String, ByRef entry As String, Optional ByRef Fichier As Object = Nothing) As Short
        Dim Fic_util As String

        If IsNothing(Fichier) Then
            Fic_util = bascommun.chemin_nom_ini
        Else
            Fic_util = Fichier
        End If

        ' Stores True as "-1" and False as "0". The Win32 call returns nonzero on success and 0 on
        ' failure.
        If x = True Then
            EnrIniBool = WritePrivateProfileString(section, entry, "-1", Fic_util)
        Else
            EnrIniBool = WritePrivateProfileString(section, entry, "0", Fic_util)
        End If

    End Function

    '* *******************************************************************************************

    Public Function EnrIni(ByRef x As Object, ByRef section As String, ByRef entry As String,
     Optional ByRef Fichier As Object = Nothing) As Short
        '    ********************************************************************************************
        '* Enregistrement de la valeur x dans le champ entry du fichier Fichier
        '*
        '*    Fichier : si Fichier n'est pas present la valeur est lue dans la section de chemin pointee par le
        '*    dash chemin.ini, sinon la valeur est lue sur le drive
        '*
        '* *******************************************************************************************
        Dim y As Short
        Dim Fic_util As String

        Dim fichier_utilise As String


        If IsNothing(Fichier) Then
            Fic_util = bascommun.chemin_nom_ini
        Else
            Fic_util = Fichier
        End If


        '* ******************* controle du fichier et de la section


        fichier_utilise = Fic_util


        ' x is written through CStr, so True is stored as "True" and numbers in their default text
        ' form. The API result is returned as is.
        y = WritePrivateProfileString(section, entry, CStr(x), Fic_util)
        EnrIni = y


    End Function
    Public Sub ole_champ_champ(ByRef f1 As DAO.Field, ByRef f2 As DAO.Field)

        ' Copies the value directly, without the text-size cut that cnt_txt applies.
        f2.Value = f1.Value


    End Sub


    '    **********************************************************************************************
    '**
    '**
    '* ********************************************************************************************

    Public Function decode(ByRef s As String) As String
        'accents incorrects

        decode = s


    End Function
    Public Function code(ByRef s As String) As String

        ' Like decode, this returns its input unchanged.
        code = s

    End Function

End Module
