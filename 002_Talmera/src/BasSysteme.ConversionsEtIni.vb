' Turns text made of {TAG ...}...{/TAG} segments into indented plain text, optionally filling
' numbered rubric slots and a growing sheet text, and also decodes a few HTML entities and tags,
' scrambles and unscrambles passwords, shifts characters by a key string, and reads and writes
' .ini entries through the Windows profile API. ConvSgml and ConvAbstract call each other:
' ConvAbstract walks free text and hands each "{" segment to ConvSgml, which removes that segment
' from its ByRef argument and runs ConvAbstract on the body of rubric blocks. LectureFichierIni
' writes a missing entry's default back through EcritureFichierIni, which rereads every entry it
' writes to verify it.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices

Partial Module BasSysteme

    ' Action : Décoder un segment
    ' Syntaxe : ConvSgml(s, LibelleAbstract, LibelleFiche)
    ' Paramètres : s (In) = Segment sgml à décoder
    Public Function ConvSgml(ByRef s As String, Optional ByRef LibelleAbstract As Object = Nothing, Optional ByRef LibelleFiche As Object = Nothing) As String

        Dim str As String
        Dim str_sav As String
        Dim libelle_rubrique As String
        Dim p1, p2 As Integer
        Dim tag, tag2 As String
        Dim num, vigilance, clinique, therapeutique, criteres_sherpa, criteres_veille, conduite As String
        Dim libelle_cas As String
        Dim ref_cas As Object
        Dim num_ordre, qualif, dcible As String
        Dim dcond As String

        str = ""
        str_sav = ""
        dcond = ""
        ConvSgml = ""
        ' A segment not starting with "{" is reported first. If erreur_sgml empties s, the next
        ' test finds no space and the function returns an empty string.
        If Microsoft.VisualBasic.Left(s, 1) <> "{" Then erreur_sgml(s)
        p1 = InStr(s, " ")
        If p1 = 0 Then erreur_sgml(s) : s = "" : Exit Function
        ' The tag is the text between "{" and the first space, so "{RUBRIQUE TITRE=..." gives
        ' "RUBRIQUE".
        tag = Mid(s, 2, p1 - 2)
        tag2 = tag
        ' Example: s = "{X ab}cd{/X}rest" gives p1 3 and p2 9, so str becomes "ab}cd" and s keeps
        ' "rest". Without a closing tag, the body runs to the end and s becomes empty.
        p2 = InStr(1, s, "{/" & tag2 & "}")
        If p2 = 0 Then p2 = Len(s) + 1
        str = Mid(s, p1 + 1, p2 - p1 - 1)
        s = Mid(s, p2 + Len(tag2) + 3)

        Select Case tag
            Case "CAS"
                ' Attributes lie before the first "}", and everything after it is kept as the case
                ' reference. Without a "}", the function returns an empty string after the report.
                p1 = InStr(str, "}")
                If p1 = 0 Then erreur_sgml(s) : Exit Function
                ref_cas = Mid(str, p1 + 1)
                str = Mid(str, 1, p1 - 1)
                libelle_cas = ""
                p1 = InStr(str, "TITRE=")
                If p1 > 0 Then
                    ' Each offset skips the attribute name plus two characters. TITRE=" takes 7,
                    ' inumordre=" takes 11, dQualif=" takes 9, dCible=" takes 8 and dCond=" takes
                    ' 7, and the value ends at the next quote. An attribute with no closing quote
                    ' stays empty.
                    p2 = InStr(p1 + 7, str, """")
                    If p2 > 0 Then
                        libelle_cas = Mid(str, p1 + 7, p2 - p1 - 7)
                    End If
                End If
                num_ordre = ""
                p1 = InStr(str, "inumordre")
                If p1 > 0 Then
                    p2 = InStr(p1 + 11, str, """")
                    If p2 > 0 Then
                        num_ordre = Mid(str, p1 + 11, p2 - p1 - 11)
                    End If
                End If
                qualif = ""
                p1 = InStr(str, "dQualif")
                If p1 > 0 Then
                    p2 = InStr(p1 + 9, str, """")
                    If p2 > 0 Then
                        qualif = Mid(str, p1 + 9, p2 - p1 - 9)
                    End If
                End If
                dcible = ""
                p1 = InStr(str, "dCible")
                If p1 > 0 Then
                    p2 = InStr(p1 + 8, str, """")
                    If p2 > 0 Then
                        dcible = Mid(str, p1 + 8, p2 - p1 - 8)
                    End If
                End If
                p1 = InStr(str, "dCond")
                If p1 > 0 Then
                    p2 = InStr(p1 + 7, str, """")
                    If p2 > 0 Then
                        dcond = Mid(str, p1 + 7, p2 - p1 - 7)
                    End If
                End If
                ' The first line is "number - title". The qualifier, target, condition and
                ' reference follow on the next line with no separator between them.
                ConvSgml = num_ordre & " - " & libelle_cas & vbCrLf & qualif & dcible & dcond + ref_cas
                ' Each result is appended to LibelleFiche with a blank line after it, so one sheet
                ' text collects every segment.
                If Not IsNothing(LibelleFiche) Then LibelleFiche = LibelleFiche + ConvSgml + vbCrLf + vbCrLf
            Case "RUBRIQUE"
                p1 = InStr(str, "{/" & tag)
                ' When the body still holds a closing tag, the title is the text before it and the
                ' body restarts after the next "}".
                If p1 > 0 Then
                    libelle_rubrique = Mid(str, 1, p1 - 1)
                    p1 = InStr(p1 + 1, str, "}")
                    str = Mid(str, p1 + 1)
                Else
                    p1 = InStr(str, "}")
                    If p1 > 0 Then
                        ' Position 8 skips the 7 characters of TITRE=", and the length drops the
                        ' quote before "}". Example: TITRE="Indications"} puts "}" at 20, so
                        ' Mid(str, 8, 11) gives "Indications".
                        libelle_rubrique = Mid(str, 8, p1 - 9)
                        str = Mid(str, p1 + 1)
                    Else
                        libelle_rubrique = ""
                    End If
                End If
                ' ConvAbstract consumes str down to empty, so each pass ends the loop.
                Do While Len(str) <> 0
                    If Len(ConvSgml) > 0 Then ConvSgml = ConvSgml + vbCrLf
                    If Len(libelle_rubrique) > 0 Then
                        str_sav = ""
                        ' The title is framed 20 spaces in, with one space of padding on each
                        ' side. "Surdosage" (9 characters) gets a border of "+", 11 dashes and
                        ' "+".
                        str_sav = str_sav + Space(20) + "+" + New String("-", Len(libelle_rubrique) + 2) + "+" & vbCrLf
                        str_sav = str_sav + Space(20) + "| " + libelle_rubrique + " |" & vbCrLf
                        str_sav = str_sav + Space(20) + "+" + New String("-", Len(libelle_rubrique) + 2) + "+" & vbCrLf
                    End If
                    str_sav = str_sav + ConvAbstract(str, LibelleAbstract)
                    ConvSgml = ConvSgml + str_sav + vbCrLf

                    If Not IsNothing(LibelleAbstract) Then
                        ' With Option Compare Text, titles match without regard to case, so
                        ' "Posologie" fills slot 8. Titles not listed fill no slot.
                        Select Case libelle_rubrique
                            Case "Propriétés thérapeutiques"
                                LibelleAbstract(2) = str_sav
                            Case "Indications"
                                LibelleAbstract(4) = str_sav
                            Case "Précautions d'emploi"
                                LibelleAbstract(3) = str_sav
                            Case "Effets indésirables"
                                LibelleAbstract(6) = str_sav
                            Case "Contre-indications"
                                LibelleAbstract(5) = str_sav
                            Case "Surdosage"
                                LibelleAbstract(7) = str_sav
                            Case "posologie"
                                LibelleAbstract(8) = str_sav
                        End Select
                    End If
                    If Not IsNothing(LibelleFiche) Then LibelleFiche = LibelleFiche + str_sav + vbCrLf + vbCrLf
                Loop

            Case "SSRUBR", "SSRUBR N=0", "SSRUBR N=1"
                p1 = InStr(str, "}")
                If p1 = 0 Then p1 = Len(str) + 1
                ' The title is cut as in RUBRIQUE. Without a "}", p1 is Len + 1 and the title runs
                ' to the end minus its last character.
                libelle_rubrique = Mid(str, 8, p1 - 9)
                str = Mid(str, p1 + 1)
                ' Sub-rubric titles are indented three spaces, and each body that follows is set
                ' off by blank lines.
                ConvSgml = ConvSgml + "   " + libelle_rubrique
                Do While Len(str) <> 0
                    If Len(ConvSgml) > 0 Then ConvSgml = ConvSgml + vbCrLf
                    ConvSgml = ConvSgml + vbCrLf + ConvAbstract(str, LibelleAbstract) + vbCrLf
                Loop
                If Not IsNothing(LibelleFiche) Then LibelleFiche = LibelleFiche + ConvSgml + vbCrLf + vbCrLf
            Case Else
                ' An unknown tag returns an empty string. s has already moved past the segment, so
                ' its text is dropped.
                Dim v1 As String = ""
                StopDev(v1)
        End Select

    End Function
    Public Sub erreur_sgml(ByRef s As String)
        Dim v1, v2 As Object
        Dim rep As Object

        ' En Sherpa
        If flg_sherpa Then
            rep = MsgBox("erreur a corriger si flg sherpa")
            s = ""
        Else
            v1 = Nothing
            v2 = Nothing
            sp_arret(v1, v2)
        End If

    End Sub
    Public Function conv_html(ByRef s As String) As String

        Dim res, str As String
        Dim p1, p2 As Integer
        Dim actif As Boolean

        On Error GoTo err_Renamed
        res = ""
        ' The padding spaces stay in the result, so "a" with no tags returns " a ". The trailing
        ' space also keeps Asc from meeting an empty string after a final tag.
        str = " " + s + " "
        actif = False

        ' Each entity is replaced until none is left. &nbsp; becomes "*" and &shy; becomes "-".
        Do
            p1 = InStr(str, "&egrave;")
            If p1 = 0 Then Exit Do
            str = Microsoft.VisualBasic.Left(str, p1 - 1) + "è" + Mid(str, p1 + 8)
        Loop
        Do
            p1 = InStr(str, "&agrave;")
            If p1 = 0 Then Exit Do
            str = Microsoft.VisualBasic.Left(str, p1 - 1) + "à" + Mid(str, p1 + 8)
        Loop
        Do
            p1 = InStr(str, "&eacute;")
            If p1 = 0 Then Exit Do
            str = Microsoft.VisualBasic.Left(str, p1 - 1) + "é" + Mid(str, p1 + 8)
        Loop
        Do
            p1 = InStr(str, "&icirc;")
            If p1 = 0 Then Exit Do
            str = Microsoft.VisualBasic.Left(str, p1 - 1) + "î" + Mid(str, p1 + 7)
        Loop
        Do
            p1 = InStr(str, "&nbsp;")
            If p1 = 0 Then Exit Do
            str = Microsoft.VisualBasic.Left(str, p1 - 1) + "*" + Mid(str, p1 + 6)
        Loop
        Do
            p1 = InStr(str, "&ecirc;")
            If p1 = 0 Then Exit Do
            str = Microsoft.VisualBasic.Left(str, p1 - 1) + "ê" + Mid(str, p1 + 7)
        Loop
        Do
            p1 = InStr(str, "&shy;")
            If p1 = 0 Then Exit Do
            str = Microsoft.VisualBasic.Left(str, p1 - 1) + "-" + Mid(str, p1 + 5)
        Loop
        ' Text between tags is kept and the tags are dropped. A <br> gives a line break only while
        ' actif is set, and every other tag flips actif. Example: "<p>a<br>b</p>" returns " a", a
        ' line break, then "b ".
        Do
            p1 = InStr(str, "<")
            If p1 = 0 Then conv_html = res + str : Exit Function
            If p1 > 1 Then res = res + Mid(str, 1, p1 - 1)
            ' A "<" with no ">" leaves p2 at 0, so the Mid length is negative and raises. The
            ' handler then returns the text gathered so far.
            p2 = InStr(str, ">")
            If Mid(str, p1 + 1, p2 - p1 - 1) = "br" And actif Then
                res = res + vbCrLf
            Else
                If Not actif Then actif = True Else actif = False
            End If
            str = Mid(str, p2 + 1)
            ' A carriage return right after a tag is dropped, and so is a tab that directly
            ' follows it.
            If Microsoft.VisualBasic.Asc(str) = 13 Then
                str = Mid(str, 2)
                If Microsoft.VisualBasic.Asc(str) = 9 Then
                    str = Mid(str, 2)
                End If
            End If
        Loop

err_Renamed:
        conv_html = res
    End Function
    Public Function ConvAbstract(ByRef s As String, Optional ByRef LibelleAbstract As Object = Nothing, Optional ByRef LibelleFiche As Object = Nothing) As String

        Dim str As String
        Dim p1 As Integer
        Dim i As Short
        Dim cptr As Short

        str = s
        ConvAbstract = ""
        cptr = 1

        ' Plain text before a "{" is copied as it is. The segment is then handed to ConvSgml,
        ' which shortens str, and it goes on a new line when output already exists.
        Do While Len(str) <> 0
            p1 = InStr(str, "{")
            If p1 > 0 Then
                If p1 > 1 Then
                    ConvAbstract = ConvAbstract & Mid(str, 1, p1 - 1)
                    str = Mid(str, p1)
                End If
                If Len(ConvAbstract) > 0 Then ConvAbstract = ConvAbstract + vbCrLf
                ConvAbstract = ConvAbstract & ConvSgml(str, LibelleAbstract, LibelleFiche)
            Else
                ConvAbstract = ConvAbstract & str
                str = ""
            End If
            cptr = cptr + 1
        Loop
        ' The loop only stops once str is empty, so the caller's text always comes back fully
        ' consumed.
        s = str

    End Function
    Public Function code_mot_passe(ByRef s As String) As String

        Dim cod As String
        Dim code, code2 As Short
        Dim i As Short

        code_mot_passe = ""
        For i = 1 To Len(s)
            ' Each character at 1-based position i becomes Asc + 3i² + 5i + length, brought into
            ' 0..255 and written as three digits. Example: "A" (65) alone gives 65 + 3 + 5 + 1 =
            ' 74, written "074".
            code = Microsoft.VisualBasic.Asc(Mid(s, i, 1)) + 3 * i * i + 5 * i + Len(s)
            Do While code > 255
                code = code - 256
            Loop
            code_mot_passe = code_mot_passe & VB6.Format(code, "000")
        Next

    End Function
    Public Function decode_mot_passe(ByRef s As String) As String

        Dim cod As String
        Dim code, code2 As Short
        Dim i As Short

        decode_mot_passe = ""
        For i = 1 To Len(s) / 3
            ' This reverses code_mot_passe group by group. Len(s) / 3 recovers the original
            ' length, and the loops wrap the result into 0..255. Example: "074" gives 74 - 3 - 5 -
            ' 1 = 65, which is "A".
            code = Val(Mid(s, (3 * i - 2), 3)) - (3 * i * i) - (5 * i) - (Len(s) / 3)

            Do While code < 0
                code = code + 256
            Loop
            Do While code >= 256
                code = code - 256
            Loop
            decode_mot_passe = decode_mot_passe & Chr(code)
        Next

    End Function

    ' Action : Formater un TextBox en numérique
    ' Syntaxe : cvnum(c, f)
    ' Paramètres : c (Ref) = TextBox
    '                    f (In) = format
    Public Sub cvnum(ByRef c As System.Windows.Forms.TextBox, ByRef f As String)

        Dim v As Double

        ' A lone "-" is left as typed, because Val would turn it into 0.
        If c.Text = "-" Then Exit Sub
        ' Val reads only the leading number, so "12abc" is formatted as 12 with pattern f.
        c.Text = VB6.Format(Val(c.Text), f)
        ' A start past the end puts the caret after the last character.
        c.SelectionStart = 9999

    End Sub
    Public Function decode1(ByRef s As Object) As String

        Dim cpt As Short
        Dim code1, code2 As Short
        Dim str1 As String

        decode1 = ""
        ' A DBNull value gives an empty result.
        If IsDBNull(s) Then
            str1 = ""
        Else
            str1 = s
        End If

        For cpt = 1 To Len(str1)
            ' code1 cycles from 1 to 10 (cpt 1 gives 1, 10 gives 10, 11 gives 1 again) and picks
            ' which digit of the key string cod is subtracted.
            code1 = cpt - (Int((cpt - 1) / 10) * 10)
            code2 = Microsoft.VisualBasic.Asc(Mid(str1, cpt, 1)) - Val(Mid(cod, code1, 1))
            ' Results below 9 are wrapped by adding 256.
            If code2 < 9 Then code2 = code2 + 256
            decode1 = decode1 & Chr(code2)
        Next

    End Function
    Public Function decode2(ByRef s As Object) As String

        Dim cpt As Short
        Dim code1, code2 As Short
        Dim str1 As String

        decode2 = ""
        If IsDBNull(s) Then
            str1 = ""
        Else
            str1 = s
        End If

        For cpt = 1 To Len(str1)
            code1 = cpt - (Int((cpt - 1) / 10) * 10)
            ' This adds the key digit, and codes above 90 and below KEY_F6 are moved 6 further.
            code2 = Microsoft.VisualBasic.Asc(Mid(str1, cpt, 1)) + Val(Mid(cod, code1, 1))
            If code2 > 90 And code2 < KEY_F6 Then code2 = code2 + 6
            decode2 = decode2 & Chr(code2)
        Next

    End Function
    Public Function extension_image(ByRef nom_fichier As String) As Boolean

        Dim ext As String

        extension_image = False
        ' Only the last three or four letters are compared, without regard to case, so
        ' "photo.JPEG" and "a.Bmp" pass and no dot is required.
        ext = LCase(Microsoft.VisualBasic.Right(nom_fichier, 3))
        If ext = "bmp" Or ext = "jpg" Or LCase(Microsoft.VisualBasic.Right(nom_fichier, 4)) = "jpeg" Then extension_image = True

    End Function
    ' Action : Renvoi Vrai si l'objet n'est pas defini
    ' Syntaxe : IsNothing_Renamed(obj)
    ' Paramètres : obj = Objet a controler
    ' Retour : TRUE (indefini), FALSE (defini)
    Public Function IsNothing_Renamed(ByVal obj As Object) As Boolean

        Dim nom As String

        ' Nothing counts as undefined at once. Otherwise the object is defined only if a
        ' late-bound read of its name property works, so a plain string also returns True.
        IsNothing_Renamed = True
        If obj Is Nothing Then Exit Function

        On Error GoTo err_Renamed
        nom = obj.name
        IsNothing_Renamed = False
        Exit Function
err_Renamed:

    End Function

    Public Sub BugControl3DVisible(ByRef c As System.Windows.Forms.Control)

        Dim cc As System.Windows.Forms.Control

        ' The control that had focus is noted before c is shown, and focus goes back to it
        ' afterwards.
        If c.Visible = False Then
            cc = c.FindForm.ActiveControl
            c.Visible = True
            ' Errors from Focus, such as when no control was active and cc is Nothing, are
            ' ignored.
            On Error Resume Next
            cc.Focus()
            On Error GoTo 0
        End If

    End Sub

    ' Action : Lecture d'une entree dans le fichier .ini  (gestionnaire de Volumes)
    ' Syntaxe : LecIniString(Section, entry[, ValeurParDefaut, NomFichierIni])
    ' Paramètres : Section = Section à lire
    '                     entry = Entry à lire
    '                           ValeurParDefaut = valeur par defaut si entry pas trouve
    '                           NomFichierIni = Fichier a lire
    ' Retour : Valeur recuperee dans le fichier
    Public Function LecIniString(ByRef Section As String, ByRef entry As String, Optional ByRef ValeurParDefaut As Object = Nothing, Optional ByRef NomFichierIni As Object = Nothing) As Object
        LecIniString = LectureFichierIni(Section, entry, ValeurParDefaut, NomFichierIni)
    End Function

    ' Action : Ecrit une valeur dans une entrée du fichier .ini
    '                    En cas de pb l'erreur est affichee par MsgDefaut
    ' Syntaxe : EcritureFichierIni(Valeur, Section, entry[ NomCompletFichierIni])
    Public Function EffaceFichierIni(ByRef Valeur As Object, ByRef Section As String, ByRef entry As String, Optional ByRef NomCompletFichierIni As Object = Nothing) As Short
        ' Efface la ligne si elle existe dans le fichier ini
        Dim Valeur2 As Object
        ' EcritureFichierIni stores an empty value as one space, so the entry is kept with a blank
        ' value.
        Valeur2 = "" ' attention c'est pas Chr$(0)
        EffaceFichierIni = EcritureFichierIni(Valeur2, Section, entry, NomCompletFichierIni)

    End Function
    Public Function EcritureFichierIni(ByRef Valeur As Object, ByRef Section As String, ByRef entry As String, Optional ByRef NomCompletFichierIni As Object = Nothing) As Short

        Dim Buffer, ValeurTexte, NomFichier As String
        Dim Longueur As Short
        Dim v1, v2 As String
        Dim lng_flag As Boolean
        Dim v3 As Short
        Dim v4 As String
        Dim flg_fin As Boolean
        Dim v5 As String
        Dim v6, v7, v8, v9 As Boolean

        ' Without a file name, the application's own ini file NomCompletAppIni is used.
        If IsNothing(NomCompletFichierIni) Then
            ' Le nom du fichier ini par défaut est celui du logiciel Teltarex
            NomFichier = NomCompletAppIni
        Else
            NomFichier = NomCompletFichierIni
        End If

        ' Nothing is written when the file is missing. MsgDefaut reports it instead.
        If TestPresenceFichier(NomFichier) Then
            ValeurTexte = Valeur
            ' Booleans are stored as "-1" and "0", the numeric values of True and False in Visual
            ' Basic.
            If VarType(Valeur) = VariantType.Boolean Then
                If Valeur Then ValeurTexte = "-1" Else ValeurTexte = "0"
            End If
            If ValeurTexte = "" Then ValeurTexte = " "

            WritePrivateProfileString(Section, entry, ValeurTexte, NomFichier)

            ' verif de l'ecriture car les wndows 3d bug (emet une erreur) sur win 95
            ' alors qu'elle a lieu quand meme
            Buffer = Space(KEY_NUMPAD4)
            ' The entry is read back with "~" as the default, and both sides are trimmed before
            ' comparing, so padding spaces do not count as a mismatch.
            Longueur = GetPrivateProfileString(Section, entry, "~", Buffer, Len(Buffer), NomFichier)
            Buffer = Microsoft.VisualBasic.Left(Buffer, Longueur)
            If Trim(Buffer) <> Trim(ValeurTexte) Then
                ' In development mode the file is copied to c:\temp.ini and compared. The write is
                ' then retried on the copy, and the copy is put back over the file only when that
                ' write returns 1. The temporary file is deleted afterwards.
                If FlgDev Then
                    v1 = ""
                    StopDev(v1)
                    v1 = "c:\temp.ini"
                    EffaceFichier(v1)
                    v1 = "c:\temp.ini"
                    lng_flag = True
                    CopieFichier(NomFichier, v1, lng_flag)
                    v1 = "c:\temp.ini"
                    v3 = 7
                    v4 = ""
                    flg_fin = False
                    If Not CompareFichiers(NomFichier, v1, v3, v4, flg_fin) Then
                        v4 = ""
                        StopDev(v4)
                    End If

                    ' NomCompletFichierIni is ByRef, so the caller's argument receives this write
                    ' result.
                    NomCompletFichierIni = WritePrivateProfileString(Section, entry, ValeurTexte, "c:\temp.ini")
                    System.Windows.Forms.Application.DoEvents()
                    If NomCompletFichierIni = 1 Then
                        v4 = "c:\temp.ini"
                        flg_fin = True
                        CopieFichier(v4, NomFichier, flg_fin)
                        v4 = "c:\temp.ini"
                        v3 = 7
                        v5 = ""
                        flg_fin = False
                        If Not CompareFichiers(NomFichier, v4, v3, v5, flg_fin) Then
                            v5 = ""
                            StopDev(v5)
                        End If
                    Else
                        MsgBox("Erreur Ecriture Fichier Ini " + vbCrLf + "   Nom: " + NomFichier + vbCrLf + "    Section: " + Section + vbCrLf + "    Entry: " + entry + vbCrLf + "    Valeur: " + ValeurTexte, , "EcritureFichierIni")
                        v5 = ""
                        StopDev(v5)
                    End If
                    v5 = "c:\temp.ini"
                    EffaceFichier(v5)
                Else
                    ' Outside development mode, a mismatch is only reported through MsgDefaut.
                    v5 = "Erreur Ecriture Fichier Ini " + vbCrLf + "   Nom: " + NomFichier + vbCrLf + "    Section: " + Section + vbCrLf + "    Entry: " + entry + vbCrLf + "    Valeur: " + ValeurTexte

                    v4 = ""
                    v2 = "EcritureFichierIni"

                    v6 = True
                    v7 = True
                    v8 = True
                    v9 = True
                    MsgDefaut(v5, v4, v2, v6, v7, v8, v9)
                End If
            End If
        Else
            v2 = "Erreur Ecriture Fichier Ini " + vbCrLf + "   Nom: " + NomFichier + vbCrLf + "    Le Fichier n'existe pas"
            v4 = ""
            v5 = "EcritureFichierIni"

            v9 = True
            v8 = True
            v7 = True
            v6 = True
            MsgDefaut(v2, v4, v5, v9, v8, v7, v6)
        End If

    End Function
    Public Function RemplaceNull(ByVal x As Object, ByVal ValeurSiNull As Object) As Object
        ' Only DBNull is replaced. Nothing and other values pass through unchanged.
        If IsDBNull(x) Then
            RemplaceNull = ValeurSiNull
        Else
            RemplaceNull = x
        End If
    End Function

    ' Action : Lecture d'une entree dans le fichier .ini  (gestionnaire de Volumes)
    ' Syntaxe : LectureFichierIni(Section, entry[, ValeurParDefaut, NomFichierIni])
    ' Paramètres : Section = Section à lire
    '                     entry = Entry à lire
    '                           ValeurParDefaut = valeur par defaut si entry pas trouve
    '                           NomFichierIni = Fichier a lire
    ' Retour : Valeur recuperee dans le fichier
    Public Function LectureFichierIni(ByRef Section As String, ByRef entry As String, Optional ByRef ValeurParDefaut As Object = Nothing, Optional ByRef NomFichierIni As Object = Nothing) As String

        Dim Buffer, NomFichier As String
        Dim Longueur As Short

        If IsNothing(NomFichierIni) Then
            ' Le nom du fichier ini par défaut est celui du logiciel Teltarex
            NomFichier = NomCompletAppIni
        Else
            NomFichier = NomFichierIni
        End If

        If TestPresenceFichier(NomFichier) Then
            ' The buffer is KEY_NUMPAD4 spaces long, and the API returns how many characters it
            ' copied, which the Mid keeps.
            Buffer = Space(KEY_NUMPAD4)
            Longueur = GetPrivateProfileString(Section, entry, "~", Buffer, Len(Buffer), NomFichier)
            Buffer = Microsoft.VisualBasic.Mid(Buffer, 1, Longueur)
            ' "~" marks a missing entry, so an entry whose stored value is literally "~" is
            ' treated as missing too.
            If Buffer = "~" Then
                ' A missing entry with a default has that default written to the file, so later
                ' reads find it. Without a default the result is "0".
                If Not IsNothing(ValeurParDefaut) Then
                    Buffer = ValeurParDefaut
                    EcritureFichierIni(Buffer, Section, entry, NomFichier)
                Else
                    Buffer = "0"
                End If
            End If
            LectureFichierIni = Buffer
        Else
            ' A missing file gives an error message and an empty string, and nothing is written.
            Dim v1, v2, v3 As String

            v1 = "Erreur LectureFichierIni : Fichier: " + NomFichier + vbCrLf + vbCrLf + "Fichier introuvable"
            v2 = ""
            v3 = "Erreur Logiciel Teltarex"

            MsgDefaut(v1, v2, v3, True, True, True, True)
            LectureFichierIni = ""
        End If

    End Function

    ' Action :       Lecture d'une entree dans une section de win.ini
    ' Syntaxe :      LectureFichierWin (Section, Entry)
    Public Function LectureFichierWin(ByRef Section As String, ByRef entry As String) As String
        Dim Buffer As String
        Dim Longueur As Short

        Buffer = Space(KEY_NUMPAD4)
        ' This reads win.ini through GetProfileString. A missing entry gives "", because the
        ' default passed is empty.
        Longueur = GetProfileString(Section, entry, "", Buffer, Len(Buffer))
        LectureFichierWin = Microsoft.VisualBasic.Left(Buffer, Longueur)

    End Function


End Module
