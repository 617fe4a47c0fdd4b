' Keyboard and focus helpers for WinForms controls: they filter keys in numeric and price boxes,
' keep combo boxes in step with the DAO table whose name is stored in the combo's Tag, and check
' date entries. The module-level sep_deci, autre_sep_deci, date_jour and zzzWork are read by these
' routines. Tag carries shared state, so the order of calls matters. boite_load must run before
' boite_insert or boite_delete so that Tag names the table. date_gotfocus must run before
' date_lostfocus or date_cntl so that Tag holds the text to restore.
Option Compare Text
Option Strict Off
Option Explicit On
Imports DAO
Imports Teleservices.BaseUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module bascontrole

    ''' <summary>
    ''' Filters a keystroke for a numeric field by rewriting keyascii in place, where 0 cancels the
    ''' key. If flg_sep is left out, the decimal separator is allowed (-1). Passing 0 forbids it.
    ''' </summary>
    Public Sub num_keypress(ByRef c As System.Windows.Forms.Control, ByRef keyascii As Short, Optional ByRef flg_sep As Object = Nothing)
        Dim ajout_sep_deci As Short

        If IsNothing(flg_sep) Then
            ajout_sep_deci = CShort(-1)
        Else
            ajout_sep_deci = flg_sep
        End If

        ' The alternate separator key becomes sep_deci first, so "," and "." both count as the
        ' decimal separator in the checks below.
        If keyascii = Asc(autre_sep_deci) Then keyascii = Asc(sep_deci)
        If keyascii = Asc(sep_deci) And ajout_sep_deci = 0 Then keyascii = 0
        ' Digits pass. The separator passes only while the text holds none, and backspace (8)
        ' passes. Every other key is cancelled.
        If keyascii >= Asc("0") And keyascii <= Asc("9") Then
            Exit Sub
        ElseIf keyascii = Asc(sep_deci) And Not c.Text Like "*" & sep_deci & "*" Then
        ElseIf keyascii = 8 Then
        Else : keyascii = 0
        End If
    End Sub
    ''' <summary>
    ''' Reformats the price text through prix_cadre after each key, then puts the caret back where
    ''' the user was typing.
    ''' </summary>
    Public Sub prix_keyup(ByRef c As System.Windows.Forms.TextBox, ByRef KeyCode As Short)
        Dim ctr As Integer
        Dim lg, idx_sep_deci As Short
        ctr = c.SelectionStart
        lg = Len(c.Text)
        ' The separator position is taken before reformatting so the caret can shift by the
        ' distance the separator moved. For example, a separator moving from 3 to 5 with the caret
        ' at 2 gives 5 - 3 + 2 = 4.
        idx_sep_deci = InStr(c.Text, sep_deci)
        c.Text = prix_cadre(c)

        ' A zero value, or a text shorter than 3 characters before reformatting, keeps the caret
        ' index unchanged.
        If Val(c.Text) = 0 Then
        ElseIf lg < 3 Then
            ctr = ctr
        Else
            ctr = InStr(c.Text, sep_deci) - idx_sep_deci + ctr
        End If
        ' Keeps the caret no later than two characters before the end and not before the start.
        ' For "12,50" the highest position is 3, just after the separator.
        If ctr > Len(c.Text) - 2 Then ctr = Len(c.Text) - 2
        If ctr < 0 Then ctr = 0
        c.SelectionStart = ctr
    End Sub
    ''' <summary>
    ''' ReadOnly turns every key into 0, which the first case passes on unchanged, so the key is
    ''' cancelled. Control characters and space pass untouched.
    ''' </summary>
    Public Sub prix_keypress(ByRef c As System.Windows.Forms.TextBox, ByRef keyascii As Short)
        If c.ReadOnly Then keyascii = 0
        Select Case keyascii
            Case 0 To 32 : Exit Sub
            Case Asc("0") To Asc("9")

            Case Asc(","), Asc(".")
                If keyascii = Asc(autre_sep_deci) Then keyascii = Asc(sep_deci)

                ' A separator key only steps the caret over the separator found at position Len -
                ' 5 and is then cancelled. At any other caret position it is cancelled outright.
                If Not c.SelectionStart = Len(c.Text) - 5 Then
                    keyascii = 0
                    Exit Sub
                ElseIf Mid(c.Text, c.SelectionStart + 1, 1) = sep_deci Then
                    c.SelectionStart = c.SelectionStart + 1
                    keyascii = 0
                    Exit Sub
                End If
            Case Else
                keyascii = 0
                Exit Sub
        End Select
        ' Keys that reach here are cancelled when the caret is in the last two positions or at the
        ' end of a text longer than 3. With "12,50" this blocks carets 3 to 5.
        If c.SelectionStart > Len(c.Text) - 3 And Len(c.Text) > 3 Then keyascii = 0

    End Sub
    ''' <summary>
    ''' Moves the caret across the separator before Backspace or Delete acts, so those keys remove
    ''' the neighbouring digit instead of the separator. ReadOnly zeroes KeyCode, so neither case
    ''' runs.
    ''' </summary>
    Public Sub prix_keydown(ByRef c As System.Windows.Forms.TextBox, ByRef KeyCode As Short)
        If c.ReadOnly Then KeyCode = 0
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Back
                If c.SelectionStart > 1 Then
                    If Mid(c.Text, c.SelectionStart, 1) = sep_deci Then c.SelectionStart = c.SelectionStart - 1
                End If
            Case System.Windows.Forms.Keys.Delete
                If c.SelectionStart < Len(c.Text) Then
                    If Mid(c.Text, c.SelectionStart + 1, 1) = sep_deci Then c.SelectionStart = c.SelectionStart + 1
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Fills the combo from field "nom" of table t only when recherche_table finds it (-1 means not
    ''' found). Afterwards t is recorded in Tag so later calls reopen the same table.
    ''' </summary>
    Public Sub boite_load(ByRef c As System.Windows.Forms.Control, ByRef t As String)
        Dim no As Short
        Dim tmp As Recordset

        no = recherche_table(t)
        If no > -1 Then

            tmp = zzzWork.Databases(no).OpenRecordset(t, RecordsetTypeEnum.dbOpenTable, RecordsetOptionEnum.dbReadOnly)
            inicombo(c, tmp, "nom", "")
            tmp.Close()
            c.Tag = t
        End If
    End Sub
    Public Sub boite_keydown(ByRef key As Short, ByRef Shift As Short, ByRef c As System.Windows.Forms.ComboBox)
        'UPGRADE_WARNING: Vérifier que tous les composants dans l'instruction select sont mappés à un autre composant. Cliquez ICI pour plus d'informations.
        Select Case key
            ' PageDown brings a DropDown combo forward and enlarges it to 300 + 250 twips per
            ' item, so 4 items give 1300 twips. PageUp shrinks it back to 380 twips.
            Case System.Windows.Forms.Keys.PageDown : GoTo L0
            Case System.Windows.Forms.Keys.PageUp : GoTo L1
            Case System.Windows.Forms.Keys.Delete
                'UPGRADE_WARNING: Couldn't resolve default property of object Shift. Cliquez sur pour plus d'informations.
                If (c.SelectedIndex > -1) And Shift Then boite_delete(c)
                ' After Delete or Insert, an enlarged combo (over 380 twips) is resized to 300 +
                ' 220 twips per remaining item.
                If _PixelsToTwipsY(c.Height) > 380 And c.DropDownStyle = ComboBoxStyle.DropDown Then _
                c.Height = _TwipsToPixelsY(300 + 220 * c.Items.Count)
            Case System.Windows.Forms.Keys.Insert
                If c.SelectedIndex = -1 Then boite_insert(c)
                ' 9999 puts the caret past the end of the text.
                c.SelectionStart = 9999
                If _PixelsToTwipsY(c.Height) > 380 And c.DropDownStyle = ComboBoxStyle.DropDown Then _
                c.Height = _TwipsToPixelsY(300 + 220 * c.Items.Count)
        End Select
        Exit Sub
L0:
        c.BringToFront()
        If c.DropDownStyle = ComboBoxStyle.DropDown Then c.Height = _TwipsToPixelsY(300 + 250 * c.Items.Count)

        Exit Sub

L1:
        If c.DropDownStyle = ComboBoxStyle.DropDown Then c.Height = _TwipsToPixelsY(380)

    End Sub
    ''' <summary>
    ''' Adds the typed text to the table named in Tag when it matches no list entry, then reloads
    ''' the list and selects the entry.
    ''' </summary>
    Public Sub boite_insert(ByRef c As System.Windows.Forms.ComboBox)
        Dim erreur_ As ErrObject
        Dim t As Recordset
        Dim newtext As String
        Dim no, ctr As Integer
        Dim in_ As Short

        ' Errors jump to L0, which reports them through err_dao, and Resume then runs the failing
        ' statement again. GoTo L1 keeps normal flow out of that handler.
        On Error GoTo L0
        GoTo L1
L0:
        erreur_ = Err
        err_dao(erreur_.Number, erreur_.Description)

        Resume
L1:
        If c.SelectedIndex = -1 Then
            newtext = c.Text
            ' Matching follows Option Compare Text, so it ignores case. A loop that finishes
            ' leaves ctr equal to Items.Count, which becomes -1 for "not found".
            For ctr = 0 To c.Items.Count - 1
                If newtext = VB6.GetItemString(c, ctr) Then Exit For
            Next

            If ctr >= c.Items.Count Then ctr = -1
            If ctr = -1 Then
                in_ = recherche_table(CStr(c.Tag))
                If in_ > -1 Then

                    t = zzzWork.Databases(in_).OpenRecordset(CStr(c.Tag), RecordsetTypeEnum.dbOpenTable)
                    addnew_enr(t)

                    t.Fields("nom").Value = newtext
                    ' A num below 2 is raised to 2 before the record is written.
                    If t.Fields("num").Value < 2 Then t.Fields("num").Value = 2

                    update_enr(t, False)
                    'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet t.Fields. Cliquez sur pour plus d'informations.
                    ctr = t.Fields("num").Value
                    t.Close()
                    ' Reloading rebuilds the list from the table so the new row appears.
                    boite_load(c, CStr(c.Tag))
                End If
            End If
            If ctr > -1 Then selitem(ctr, c)
        End If

    End Sub
    ''' <summary>
    ''' The selected entry's ItemData is the key given to selenr. The row is deleted only when
    ''' selenr finds it, but the list is reloaded whenever the table was found.
    ''' </summary>
    Public Sub boite_delete(ByRef c As System.Windows.Forms.ComboBox)
        Dim t As Recordset
        Dim curs, no As Integer, in_ As Short

        If c.SelectedIndex = -1 Then Exit Sub
        in_ = recherche_table(CStr(c.Tag))
        If in_ > -1 Then
            t = zzzWork.Databases(in_).OpenRecordset(CStr(c.Tag), RecordsetTypeEnum.dbOpenTable)

            curs = VB6.GetItemData(c, c.SelectedIndex)

            If selenr(curs, t) Then delete_enr(t, curs, False)
            t.Close()
            boite_load(c, CStr(c.Tag))
        End If

    End Sub
    Public Sub date_()
    End Sub
    ''' <summary>
    ''' Saves the text on entry so date_lostfocus and date_cntl can restore it after a rejected
    ''' entry.
    ''' </summary>
    Public Function date_gotfocus(ByRef c As System.Windows.Forms.TextBox) As Object
        date_gotfocus = Nothing
        c.Tag = c.Text
        Exit Function

    End Function

    ''' <summary>
    ''' vide defaults to True, so an empty date is accepted unless the caller passes False. f_part
    ''' and f_mille fill date_cntl's ctrl_ante and mille slots, while part and lunaire are False.
    ''' </summary>
    Public Function date_lostfocus(ByRef c As System.Windows.Forms.TextBox, Optional ByRef vide As Object = Nothing, Optional ByRef f_part As Object = Nothing, Optional ByRef f_mille As Object = Nothing) As Object
        Dim ab_vide As Boolean
        If IsNothing(vide) Then ab_vide = True Else ab_vide = CBool(vide)
        'UPGRADE_WARNING: Couldn't resolve default property of object date_cntl(). Cliquez sur pour plus d'informations.
        date_lostfocus = date_cntl(c, False, ab_vide, f_part, f_mille, False)
        ' A rejected date returns 0, which equals False here. The old text is then restored and
        ' focus returned. A valid entry becomes the new restore value in Tag.
        If date_lostfocus = False Then
            c.Text = CStr(c.Tag)
            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet c.Visible. Cliquez sur pour plus d'informations.
            If c.Visible Then c.Focus()
            Exit Function
        End If
        c.Tag = c.Text

    End Function
    ''' <summary>
    ''' Checks and normalises the date in ct, returning -1 when it is accepted and 0 otherwise. On
    ''' rejection it shows a message, restores the text from Tag and selects it all. sl keeps the
    ''' accepted date for the later comparison with date_jour.
    ''' </summary>
    Public Function date_cntl(ByRef ct As System.Windows.Forms.TextBox, ByRef part As Boolean, ByRef vide As Boolean, Optional ByRef ctrl_ante As Object = Nothing, Optional ByRef mille As Object = Nothing, Optional ByRef lunaire As Boolean = False) As Short
        Dim s, sl As String
        Dim ctrl0, ctrl02, char_vide As Boolean
        Dim numpos(), ctr, ia, x, lg As Short
        Dim dateouvert As Double
        Dim ecart As Integer
        Dim ab_ctrl_ante, ab_mille, ab_lunaire As Boolean

        If IsNothing(ctrl_ante) Then ab_ctrl_ante = False Else ab_ctrl_ante = CBool(ctrl_ante)
        If IsNothing(mille) Then ab_mille = False Else ab_mille = CBool(mille)
        If IsNothing(lunaire) Then ab_lunaire = False Else ab_lunaire = lunaire

        s = ct.Text
        lg = 0
        'lg est renvoyée par la fonction

        If Len(s) = 0 Then
            'o est renvoyée par la fonction (True(-1) /False(0) )
            If vide Then lg = -1 Else lg = 0
        Else

            ' With part set, a "??/??/" prefix left by an earlier year-only entry is stripped so
            ' only the year is checked again.
            If Mid(s, 1, 6) = "??/??/" And part Then s = Mid(s, 7)
            ctr = 0

            ' numpos(1) and numpos(2) receive the 1-based slash positions, and ctr counts the
            ' slashes. Any count other than 0 or 2 is rejected.
            For ia = 1 To Len(s)
                'UPGRADE_WARNING: La propriété de ncompare 0 (Text) peut avoir un comportement différent. Cliquez sur pour plus d'informations.
                If Mid(s, ia, 1) = "/" Then
                    ctr = ctr + 1
                    ReDim Preserve numpos(ctr)
                    'les index de / sont dans le tableau numpos
                    numpos(ctr) = ia
                End If
            Next
            If ctr = 2 Then
                'ctr doit valoir 2 lorsqu'il y a les deux //
                If numpos(ctr) < Len(s) Then
                    '    'ctr vaut 2 ici donc numpos(2)
                    '    're-initialisation de l'index sur == sans millénaire
                    dateouvert = Val(Mid(s, numpos(ctr) + 1))
                    ' A year under 100 starts at 1800 + yy and is raised a century at a time until
                    ' it lies within 50 years of date_jour's year, or under 100 years when mille
                    ' is set. For example, if that year is 2020, "30" becomes 2030, but with mille
                    ' it stops at 1930.
                    If dateouvert < 100 Then
                        'Alors on insere 18 devant

                        dateouvert = dateouvert + 1800

                        Do
                            If ab_mille Then
                                If Math.Abs(dateouvert - Year(date_jour)) < 100 Then Exit Do
                            Else
                                If Math.Abs(dateouvert - Year(date_jour)) <= 50 Then Exit Do
                            End If
                            dateouvert = dateouvert + 100
                        Loop
                        s = Microsoft.VisualBasic.Left(s, numpos(ctr)) & VB6.Format(dateouvert, "0000")
                    End If
                End If

            End If
            Select Case ctr

                ' With no slash and part set, a year from 1881 to 2089 is shown as "??/??/yyyy"
                ' and checked as 1 January of that year.
                Case 0
                    If Val(s) > 1880 And Val(s) < 2090 And part Then
                        ct.Text = "??/??/" & VB6.Format(Val(s), "####")
                        sl = "1/1/" & s
                        If IsDate(sl) Then lg = -1
                    Else
                        lg = 0
                    End If
                Case 2
                    If IsDateModifie(s) Then
                        ' Dates more than 100000 days away from date_jour are rejected even when
                        ' IsDateModifie accepts them.
                        ecart = DateDiff(DateInterval.Day, CDate(s), CDate(date_jour))
                        If ecart > -100000 And ecart < 100000 Then
                            ct.Text = VB6.Format(s, "dd/mm/yyyy")
                            sl = s
                            lg = -1
                        End If
                    Else
                        ' With lunaire set, a date refused by IsDateModifie is still accepted when
                        ' day and month have one or two digits each. Both are zero-padded, so day
                        ' 3 and month 7 become "03/07", and the rest is copied from s.
                        If ab_lunaire Then
                            If (numpos(1) = 2 Or numpos(1) = 3) Then
                                sl = VB6.Format(Val(Microsoft.VisualBasic.Left(ct.Text, numpos(1) - 1)), "00") & "/"

                                If (numpos(2) - numpos(1)) = 2 Or (numpos(2) - numpos(1)) = 3 Then
                                    '  Date lunaire le dernier jour du mois
                                    sl = sl & VB6.Format(Val(Mid(ct.Text, numpos(1) + 1, (numpos(2) - numpos(1) - 1))), "00") & Mid(s, numpos(2))
                                    ct.Text = sl
                                    lg = -1
                                End If

                            End If
                        End If
                    End If
            End Select

        End If

        If lg = -1 Then
            date_cntl = lg
            ' With ctrl_ante set, a date after date_jour is refused. For a year-only entry, sl is
            ' 1 January of that year.
            If Not Len(sl) = 0 And ab_ctrl_ante Then

                If Not DateDiff(DateInterval.Day, CDate(sl), CDate(date_jour)) < 0 Then
                    Exit Function
                Else
                    x = MsgBox("date postérieure à la date du jour", MsgBoxStyle.Critical)
                    If ct.Visible Then ct.Focus()
                    ct.Text = CStr(ct.Tag)
                    'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet ct.SelectionLength. Cliquez sur pour plus d'informations.
                    ct.SelectionLength = 9999
                    date_cntl = 0
                    Exit Function
                End If
            End If
        Else
            ' An empty field gets the "mandatory" message only when vide is False. Any other
            ' failure asks for the date again.
            If Len(s) = 0 And Not vide Then
                x = MsgBox("La saisie de cette date est obligatoire", MsgBoxStyle.Critical, "Erreur de saisie d'une date")
            Else
                x = MsgBox("Saisir à nouveau la date" & vbNewLine & vbNewLine & "( Exemple : 01/01/1999 )", MsgBoxStyle.Critical, "Erreur de saisie d'une date")
            End If

            ct.Focus()
            ct.Text = CStr(ct.Tag)
            'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet ct.SelectionLength. Cliquez sur pour plus d'informations.
            ct.SelectionLength = 9999
            date_cntl = 0
        End If
    End Function
End Module
