' Edits variable definitions one class at a time, each class stored in its own DAO table, through
' a form whose type buttons decide which fields are shown. Load builds the control arrays and
' enables the classes that bascommun.tampon(0) allows, then runs frmdefvar1_Activate. Activate
' decodes tampon(1) into a class and a record, opens the table through classe_Click and selects
' the record. Picking a name in cnom runs maj_ecran, which works out the rights and reads the
' record into the controls; maj_enr packs the controls back into the same fields, param1 and
' param2 included. maj_boutons_frm recomputes which buttons can be used and is muted by
' bascommun.flg_maj_ecran while maj_ecran fills the controls. Records created in the session are
' kept in mem_n and stay editable, and flg_HPRIM presets one type and locks most of the form.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.CommunBiologie
''' <summary>
''' bascommun fields (tampon, num_classe_var, num_type_var, flg_maj_ecran) carry the form's state
''' between its own methods and the bascommun_frm helpers it passes itself to.
''' </summary>
Friend Class frmdefvar1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of the record on screen. The value 1 stands for the blank new record in maj_ecran and
    ''' maj_enr, and classe_Click resets it to 1.
    ''' </summary>
    Public n_data As Integer
    Public f_tampon As Short
    Const frm_efface As Boolean = True
    Dim frm_retour As Short
    Dim mem_session As Short
    ''' <summary>
    ''' Operators cycled by Insert in the odd choix fields. The digit in the field's Tag is a
    ''' position in this string, with 0 the blank and 4 the last.
    ''' </summary>
    Const operande As String = " +-*/"
    ''' <summary>
    ''' Set from Val(tampon(2)) at activation. Class 1 lists only the rows whose clasthe01 equals
    ''' it, and choix_KeyUp passes it on in tampon(2).
    ''' </summary>
    Dim num_dossier As Short
    ''' <summary>
    ''' Value of the open table's sep_demo property. Records numbered above it take their rights
    ''' from the rw and delete properties; the others use rw_demo and delete_demo.
    ''' </summary>
    Dim num_sep_demo As Integer
    ''' <summary>
    ''' flg_delete, flg_valide and flg_nouveau are Shorts used as booleans, with True stored as -1.
    ''' maj_ecran sets them and maj_boutons_frm tests them with a bitwise And.
    ''' </summary>
    Dim flg_delete As Short
    Dim flg_valide As Short
    Dim flg_nouveau As Short
    ''' <summary>
    ''' Numbers of the records added in this session: element 0 holds the count and elements 1 to
    ''' count hold the numbers. Load sizes it, classe_Click empties it by zeroing the count, and
    ''' maj_enr appends through ajout_n.
    ''' </summary>
    Dim mem_n() As Integer
    ''' <summary>
    ''' Set by ajoute_Click while it clears cnom, so that maj_ecran keeps the values on screen
    ''' instead of reading the record.
    ''' </summary>
    Dim flg_maj_nouveau As Short
    ''' <summary>
    ''' When True, the name lists built by inicombo3 also receive masked records. b_masque_Click
    ''' toggles it.
    ''' </summary>
    Dim flg_masque As Boolean
    ''' <summary>
    ''' stype, choix and classe are control arrays filled in Load and indexed by the digit that ends
    ''' each control's name. stype uses 0 to 5 and choix 0 to 9. classe uses 1 to 5 and 9, so
    ''' classe(0), (6), (7) and (8) stay Nothing.
    ''' </summary>
    Dim stype(6) As Object
    Dim choix(10) As Object
    Dim classe(9) As Object
    ''' <summary>
    ''' Recordset of the current class's table, opened by classe_Click and shared by every read,
    ''' write, list fill and mask toggle. eff_enr and the name checks work on clones so its position
    ''' is kept.
    ''' </summary>
    Dim var_ext As DAO.Recordset

    ''' <summary>
    ''' Deletes record n only when selenr finds it on a clone and ctrl_eff_enr confirms it was added
    ''' in this session. Otherwise it returns False and removes nothing. Working on the clone leaves
    ''' var_ext on its current record.
    ''' </summary>
    Public Function eff_enr(ByRef n As Integer) As Boolean

        Dim rs_tmp As DAO.Recordset

        rs_tmp = var_ext.Clone
        If basbase.selenr(n, rs_tmp) Then
            eff_enr = ctrl_eff_enr(n)
        End If
        If eff_enr Then
            basbase.delete_enr(rs_tmp, n)
        End If
        rs_tmp.Close()
        rs_tmp = Nothing

    End Function

    ''' <summary>
    ''' Sets the enabled state of masque, efface, enregistre and ajoute, and whether libelle is
    ''' visible, from the flags and controls. It returns at once while maj_ecran fills the screen,
    ''' because the change handlers that call it fire during that fill.
    ''' </summary>
    Private Sub maj_boutons_frm()

        Dim depart, arrivee As Short
        Dim valeur_tmp As String
        Dim num_tmp As Short
        Dim index, val_f As Short

        If bascommun.flg_maj_ecran Then Exit Sub

        masque.Text = " "
        masque.Enabled = False

        ' masque is offered only for a stored record (n_data above 1). Its caption follows the
        ' annule field of var_ext, which maj_ecran has positioned.
        If n_data > 1 Then

            If var_ext.Fields("annule").Value Then
                masque.Text = "Démasquer"
            Else
                masque.Text = "Masquer"
            End If
            masque.Enabled = True

        End If

        If flg_delete Then
            efface.Enabled = True
        Else
            efface.Enabled = False
        End If

        ' Saving needs both write rights and a new or session record. -1 And -1 gives -1, while a
        ' 0 in either flag gives 0. Each later test can only switch the button off.
        If flg_valide And flg_nouveau Then
            enregistre.Enabled = True
        Else
            enregistre.Enabled = False
        End If
        If cclasse.Visible And cclasse.SelectedIndex = -1 Then enregistre.Enabled = False
        If cforme.Visible And cforme.SelectedIndex = -1 Then enregistre.Enabled = False

        ' An empty name blocks saving, whatever the rights.
        If nom.Text = "" Then enregistre.Enabled = False

        If bascommun.num_type_var = 0 Then
            'si aucun type n'est choisi
            enregistre.Enabled = False
        End If

        ' For classes 4 and 9, a record can be saved only once a visible type button among stype 0
        ' to 5 is checked. The empty branches accept that case, and the final Else disables
        ' saving.
        If bascommun.num_classe_var = 4 Or bascommun.num_classe_var = 9 Then
            'les variables internes (de codages), pr étre enregistre
            If _stype_0.Checked And _stype_0.Visible Then
            ElseIf _stype_1.Checked And _stype_1.Visible Then
            ElseIf _stype_2.Checked And _stype_2.Visible Then
            ElseIf _stype_3.Checked And _stype_3.Visible Then
            ElseIf _stype_4.Checked And _stype_4.Visible Then
            ElseIf _stype_5.Checked And _stype_5.Visible Then
            Else
                enregistre.Enabled = False
            End If
        End If

        libelle.Visible = True
        ' A non-prescriptible variable hides its label field and the label's caption.
        If non_prescriptible.Checked And non_prescriptible.Visible Then
            libelle.Visible = False
        End If
        lb_libelle.Visible = libelle.Visible

        If n_data > 1 Then
            ajoute.Enabled = True
        Else
            ajoute.Enabled = False
        End If
        ajoute.Enabled = True

    End Sub

    ''' <summary>
    ''' With a name selected, clearing cnom raises SelectedIndexChanged while flg_maj_nouveau is
    ''' set. maj_ecran then refreshes the rights but skips reading the record, so the fields stay
    ''' filled as a starting point and only the name is emptied. With nothing selected, the click
    ''' goes to commun_ajoute_click.
    ''' </summary>
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        If cnom.SelectedIndex > -1 Then
            flg_maj_nouveau = True
            cnom.SelectedIndex = -1
            flg_maj_nouveau = 0
            nom.Text = ""
            Exit Sub
        End If
        bascommun_frm.commun_ajoute_click(Me)
    End Sub

    ''' <summary>
    ''' Toggles whether masked records appear and saves the screen through enregistre_Click. It then
    ''' reloads the class lists with the new setting and reselects the record that was shown.
    ''' </summary>
    Private Sub b_masque_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_masque.Click

        Dim num_tmp As Integer

        flg_masque = Not flg_masque
        If flg_masque Then
            b_masque.Text = "Ne pas afficher les variables masquées"
        Else
            b_masque.Text = "Afficher les variables masquées"
        End If
        enregistre_Click(enregistre, New System.EventArgs())
        ' classe_Click resets n_data to 1, so the shown record number is saved first and handed to
        ' selitem afterwards.
        num_tmp = n_data
        classe_Click(bascommun.num_classe_var, 0)
        n_data = -1
        bascombo.selitem(num_tmp, cnom)

    End Sub

    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        bascommun_frm.commun_cnom_keydown(Me, KeyCode)
    End Sub

    ''' <summary>
    ''' num_keypress may replace or clear KeyAscii, and the result is written back to the event. A 0
    ''' marks the key as handled, so nothing is typed; max and min use the same filter.
    ''' </summary>
    Private Sub coef_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles coef.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        bascontrole.num_keypress(coef, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only a form without an MDI parent runs fin_form_unload when it closes.
    ''' </summary>
    Private Sub frmdefvar1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.MdiParent Is Nothing Then
            bascommun_frm.fin_form_unload(Me)
        End If
    End Sub

    ''' <summary>
    ''' Text shown for the current var_ext record in a list: its name, followed by its number when
    ''' flg_debug is set. Str puts a space before a positive number.
    ''' </summary>
    Function item_combo(ByRef c As System.Windows.Forms.ListBox) As String
        item_combo = var_ext.Fields("nom").Value
        If flg_debug Then item_combo = item_combo & Str(var_ext.Fields("num").Value)
    End Function

    ''' <summary>
    ''' Returns True when n is among mem_n(1) to mem_n(mem_n(0)), meaning the record was added in
    ''' this session. With a count of 0 the loop does not run and the result stays False.
    ''' </summary>
    Function ctrl_eff_enr(ByRef n As Integer) As Boolean

        Dim m As Short

        For m = 1 To mem_n(0)
            If mem_n(m) = n Then
                ctrl_eff_enr = True
                Exit For
            End If
        Next m

    End Function

    Private Sub max_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles max.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        bascontrole.num_keypress(max, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub min_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles min.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        bascontrole.num_keypress(min, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Under flg_HPRIM the buttons keep the state the HPRIM setup gave them.
    ''' </summary>
    Private Sub non_prescriptible_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles non_prescriptible.Click
        If Not flg_HPRIM Then maj_boutons_frm()
    End Sub

    Private Sub prix_ss_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ss.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        bascontrole.prix_keydown(prix_ss, KeyCode)
    End Sub

    Private Sub prix_ttc_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ttc.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        bascontrole.prix_keydown(prix_ttc, KeyCode)
    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        bascommun_frm.commun_aide_keydown(KeyCode)
    End Sub


    ''' <summary>
    ''' Redraws n_data from the table through maj_ecran, so whatever was typed since the last save
    ''' is replaced by the stored values.
    ''' </summary>
    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub

    ''' <summary>
    ''' Shows or hides the ten term fields together with the calcul box. Empty Tags are set to "0",
    ''' so the Val and Tag tests in choix_KeyUp and maj_enr read a number.
    ''' </summary>
    Private Sub calcul_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles calcul.Click

        Dim i As Short

        For i = 0 To 9
            choix(i).Visible = eventSender.checked
            If choix(i).Tag = "" Then choix(i).Tag = "0"
        Next

    End Sub

    Private Sub cclasse_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cclasse.SelectedIndexChanged
        If bascommun.flg_selitem_click Then Exit Sub
        maj_boutons_frm()
    End Sub

    Private Sub cforme_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cforme.SelectedIndexChanged
        If bascommun.flg_selitem_click Then Exit Sub
        maj_boutons_frm()
    End Sub

    ''' <summary>
    ''' The index is the last character of the control name, which holds for _choix_0 to _choix_9. A
    ''' Tag other than "0" marks a reference to another variable; typing into such a field drops the
    ''' reference and empties the text before the key is applied.
    ''' </summary>
    Private Sub choix_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim index As Short
        index = Mid(eventSender.name, Len(eventSender.name), 1)
        If choix(index).Tag <> "0" Then
            choix(index).Tag = "0"
            choix(index).Text = ""
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Key handling depends on the type. For types 2 and 3 the fields form a calculation, with
    ''' operands in the even fields and operators in the odd ones. For type 4 each field is a choice
    ''' coloured with F1 to F8, and any other type goes to gestion_arret.
    ''' </summary>
    Private Sub choix_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim index As Short
        Dim val_f As Short

        index = Mid(eventSender.name, Len(eventSender.name), 1)
        Select Case bascommun.num_type_var

            Case 2, 3

                If KeyCode = System.Windows.Forms.Keys.Insert Then

                    ' Insert on an operand puts the field's Tag in tampon(1) and num_dossier in
                    ' tampon(2). When tampon(0) is "ok", tampon(1) becomes the Tag and tampon(2)
                    ' the text. The text is shown in parentheses for a Tag below 100 and in square
                    ' brackets otherwise.
                    If index Mod 2 = 0 Then
                        bascommun.tampon(1) = choix(index).Tag
                        bascommun.tampon(2) = num_dossier
                        If bascommun.tampon(0) = "ok" Then
                            choix(index).Tag = bascommun.tampon(1)
                            If bascommun.tampon(1) < 100 Then
                                choix(index).Text = "(" & bascommun.tampon(2) & ")"
                            Else
                                choix(index).Text = "[" & bascommun.tampon(2) & "]"
                            End If
                        End If
                    Else
                        ' Insert on an operator steps to the next character of operande and wraps.
                        ' Tag 0 becomes 1 and shows "+". Tag 4 ("/") gives 5, which exceeds Len -
                        ' 1 = 4, so it becomes 0 and shows the blank.
                        val_f = Val(choix(index).Tag) + 1
                        If val_f > Len(operande) - 1 Then val_f = 0
                        choix(index).Text = Mid(operande, val_f + 1, 1)
                        choix(index).Tag = val_f
                    End If
                End If

            Case 4

                ' F1 to F8 are key codes 112 to 119, so subtracting 112 gives the colour digit 0
                ' to 7 kept in Tag. For example, F3 (114) gives "2" and the colour color8(2).
                If KeyCode >= 112 And KeyCode <= 119 And bascommun.num_type_var = 4 Then

                    choix(index).Tag = VB6.Format(KeyCode - 112, "0")
                    choix(index).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(choix(index).Tag)))

                End If

            Case Else

                gestion_arret(ActiveForm.Name, "choix_key_up", bascommun.num_type_var)

        End Select

    End Sub

    ''' <summary>
    ''' Switches the form to class index. It clears the session state (n_data 1, no type, mem_n
    ''' count 0) and hides the class-specific fields. It then opens the class's table into var_ext,
    ''' fills cnom and the side lists from it, and draws the blank new record. Value is not read,
    ''' and the saved cursor is restored at the end.
    ''' </summary>
    Private Sub classe_Click(ByVal index As Short, ByVal Value As Short)

        Dim classe_tmp As System.Windows.Forms.Cursor
        classe_tmp = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim i As Short
        Dim rs_tmp As DAO.Recordset

        bascommun.num_classe_var = index
        n_data = 1
        bascommun.num_type_var = 0
        flg_delete = 0
        flg_valide = 0
        flg_nouveau = True
        mem_n(0) = 0
        cnom.Items.Clear()

        ' Types 1 to 5 are hidden and unchecked; stype(0) is left as it is.
        For i = 1 To 5
            stype(i).Visible = False
            If stype(i).checked = True Then stype(i).checked = False
        Next
        nom.Text = ""
        nom.Tag = "0"
        nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))
        libelle.Text = ""
        libelle.Tag = "0"
        libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))
        liste.Items.Clear()
        unite.Text = ""
        descriptif.Visible = False
        cclasse.Visible = False
        cforme.Visible = False
        lettre_clef.Visible = False
        coef.Visible = False
        prix_ttc.Visible = False
        prix_ss.Visible = False
        ' Every real class starts with type 5 checked; class 4 clears it again below.
        If bascommun.num_classe_var > 0 Then
            cnom.Visible = True
            libelle.Visible = True
            nom.Visible = True
            stype(5).checked = True
        End If
        Me.Refresh()

        ' The class number picks the table: 5 is med_bis_base with forms from med_forme, 4
        ' bio_base, 2 para_base and 3 image_base with classes from their clasthe01 tables, 9
        ' var_base and 1 var_maq_base. Class 0 loads nothing, and any other number goes to
        ' gestion_arret.
        Select Case bascommun.num_classe_var
            Case 5
                var_ext = db_com.OpenRecordset("med_bis_base", DAO.RecordsetTypeEnum.dbOpenTable)
                bascombo.inicombo3(cnom, var_ext, "nom", "nom", flg_masque, var_ext.Properties("sep_demo"))
                rs_tmp = db_med.OpenRecordset("med_forme", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
                bascombo.inicombo(cforme, rs_tmp, "nom", "num", 0)
                bascombo.sup_item_vet(cforme)
                descriptif.Visible = True
                cforme.Visible = True
                prix_ttc.Visible = True
                prix_ss.Visible = True

            ' Class 4 offers types 1, 2, 4 and 5 (type 3 is hidden again), plus the lettre_clef
            ' and coef fields.
            Case 4
                var_ext = db_com.OpenRecordset("bio_base", DAO.RecordsetTypeEnum.dbOpenTable)
                bascombo.inicombo3(cnom, var_ext, "nom", "nom", flg_masque)
                For i = 1 To 5
                    stype(i).Visible = True
                Next i
                stype(5).checked = False

                stype(3).Visible = False
                lettre_clef.Visible = True
                coef.Visible = True

            Case 2
                var_ext = db_com.OpenRecordset("para_base", DAO.RecordsetTypeEnum.dbOpenTable)
                bascombo.inicombo3(cnom, var_ext, "nom", "nom", flg_masque)
                rs_tmp = db_com.OpenRecordset("para_clasthe01", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
                bascombo.inicombo1(cclasse, rs_tmp, "nom", "nom")
                For i = 1 To 5
                    stype(i).Visible = False
                Next
                descriptif.Visible = True
                cclasse.Visible = True
                lettre_clef.Visible = True
                coef.Visible = True

            Case 3
                var_ext = db_com.OpenRecordset("image_base", DAO.RecordsetTypeEnum.dbOpenTable)
                bascombo.inicombo3(cnom, var_ext, "nom", "nom", flg_masque)
                rs_tmp = db_com.OpenRecordset("image_clasthe01", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
                bascombo.inicombo1(cclasse, rs_tmp, "nom", "nom")
                For i = 1 To 5
                    stype(i).Visible = False
                Next i
                descriptif.Visible = True
                cclasse.Visible = True

            Case 9
                var_ext = db_com.OpenRecordset("var_base", DAO.RecordsetTypeEnum.dbOpenTable)
                bascombo.inicombo3(cnom, var_ext, "nom", "nom", flg_masque)
                For i = 1 To 5
                    stype(i).Visible = True
                Next i

            ' Class 1 is opened read-only and cnom is filled by hand. The extra MoveNext skips the
            ' first record in table order. Only rows whose clasthe01 equals num_dossier are added,
            ' each with its num as item data.
            Case 1
                var_ext = db_com.OpenRecordset("var_maq_base", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
                var_ext.MoveFirst()
                var_ext.MoveNext()
                Do Until var_ext.EOF
                    If Val(var_ext.Fields("clasthe01").Value) = num_dossier Then
                        cnom.Items.Add(New VB6.ListBoxItem(var_ext.Fields("nom").Value, var_ext.Fields("num").Value))
                    End If
                    var_ext.MoveNext()
                Loop
                For i = 1 To 4
                    stype(i).Visible = True
                Next i

            Case 0

            Case Else
                gestion_arret(ActiveForm.Name, "classe_click", bascommun.num_classe_var)
        End Select


        lb_descriptif.Visible = descriptif.Visible
        lb_nom.Visible = nom.Visible
        lb_libelle.Visible = libelle.Visible
        lb_classe.Visible = cclasse.Visible
        lb_forme.Visible = cforme.Visible
        llettre_clef.Visible = lettre_clef.Visible
        lcoef.Visible = coef.Visible
        Lprix.Visible = prix_ttc.Visible
        lprix_ss.Visible = prix_ss.Visible



        ' With a table open, sep_demo is read once. The selection handler is then called directly,
        ' so the blank record is drawn even when cnom's selection did not change.
        If bascommun.num_classe_var > 0 Then
            num_sep_demo = var_ext.Properties("sep_demo").Value
            cnom_SelectedIndexChanged(cnom, New System.EventArgs())
        End If
        System.Windows.Forms.Cursor.Current = classe_tmp
    End Sub

    Private Sub descriptif_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles descriptif.TextChanged
        maj_boutons_frm()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so only the direct call at the end of Load runs it. A positive
    ''' tampon(1) is a class-encoded variable number, which calcul_classe_var and calcul_num_var
    ''' split into class and record; a record of 0 becomes 1, the new one. Without tampon(1) it
    ''' opens class 9 on a new record, then loads the class, selects the record and redraws.
    ''' </summary>
    Private Sub frmdefvar1_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim i As Short
        Dim num_tmp As Integer

        If Val(bascommun.tampon(1)) > 0 Then
            bascommun.num_classe_var = bascommun.calcul_classe_var(bascommun.tampon(1))
            num_tmp = bascommun.calcul_num_var(bascommun.tampon(1))
            If num_tmp = 0 Then num_tmp = 1
        Else
            ' si initialiser dans l'appel du parent
            bascommun.num_classe_var = 9
            num_tmp = 1
        End If
        num_dossier = Val(bascommun.tampon(2))

        bascommun_frm.fin_form_active(Me)

        ' classe() holds buttons only for classes 1 to 5 and 9, so any other decoded class stops
        ' here with nothing loaded.
        If classe(bascommun.num_classe_var) Is Nothing Then Exit Sub

        classe(bascommun.num_classe_var).checked = True
        classe_Click(bascommun.num_classe_var, True)

        bascombo.selitem(num_tmp, cnom)
        bascommun_frm.commun_cnom_click(Me)

        ' For a new record, tampon(2) is offered as the name.
        If num_tmp <= 1 Then
            nom.Text = bascommun.tampon(2)
        End If
        maj_boutons_frm()

        ' flg_HPRIM presets the type (2 when var_num is set, else 4) and locks the type buttons
        ' and navigation. The name comes from variable_creation. The unit and norm bounds come
        ' from the result at indexResult, using value set 0 when frmVarInconnue's _SSUnite_0 is
        ' checked and set 1 otherwise.
        If flg_HPRIM Then


            If var_num Then
                ' UBound(stype) is 6 but only elements 0 to 5 are filled, so these loops stop at
                ' UBound - 1.
                For i = 0 To UBound(stype) - 1
                    stype(i).checked = (i = 2)
                Next
                stype_Click(stype(2), New System.EventArgs())
            Else
                stype(4).checked = True
                For i = 0 To UBound(stype) - 1
                    stype(i).checked = (i = 4)
                Next
                stype_Click(stype(4), New System.EventArgs())
            End If
            'à l'initialisation
            For i = 0 To UBound(stype) - 1
                'les types
                stype(i).Enabled = False
            Next i
            efface.Enabled = False
            annule.Enabled = False
            nom.Text = variable_creation
            nom.Enabled = False
            cnom.Enabled = False
            b_masque.Enabled = False
            masque.Enabled = False
            ajoute.Enabled = False
            If My.Forms.frmVarInconnue._SSUnite_0.Checked Then
                unite.Text = resultats(indexResult).valeurs(0).unite
                max.Text = resultats(indexResult).valeurs(0).valNormSup
                min.Text = resultats(indexResult).valeurs(0).valNormInf
            Else
                unite.Text = resultats(indexResult).valeurs(1).unite
                max.Text = resultats(indexResult).valeurs(1).valNormSup
                min.Text = resultats(indexResult).valeurs(1).valNormInf
            End If
            unite.Enabled = False
            libelle.Focus()
            libelle.Text = nom.Text

        End If

    End Sub

    Private Sub frmdefvar1_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

    End Sub

    Private Sub frmdefvar1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(KeyCode, Me)
    End Sub

    ''' <summary>
    ''' Empties mem_n, builds the control arrays and wires the handlers each array shares. Only the
    ''' classes the caller allows through tampon(0) are enabled: all six for "def_var", 1, 4 and 9
    ''' for "def_maquette", and one each for "bio", "med", "image" and "para". An unknown value goes
    ''' to gestion_arret and leaves before fin_form_load and activation.
    ''' </summary>
    Private Sub frmdefvar1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ReDim mem_n(0)

        _classe_5.Enabled = False
        _classe_1.Enabled = False
        _classe_2.Enabled = False
        _classe_3.Enabled = False
        _classe_4.Enabled = False
        _classe_9.Enabled = False

        stype(0) = _stype_0
        stype(1) = _stype_1
        stype(2) = _stype_2
        stype(3) = _stype_3
        stype(4) = _stype_4
        stype(5) = _stype_5

        choix(0) = _choix_0
        choix(1) = _choix_1
        choix(2) = _choix_2
        choix(3) = _choix_3
        choix(4) = _choix_4
        choix(5) = _choix_5
        choix(6) = _choix_6
        choix(7) = _choix_7
        choix(8) = _choix_8
        choix(9) = _choix_9

        ' The shared handlers read their index from the last character of the sender's name, so
        ' each of these names must end in a single digit.
        AddHandler _classe_1.Click, AddressOf classe_Click_ev
        AddHandler _classe_2.Click, AddressOf classe_Click_ev
        AddHandler _classe_3.Click, AddressOf classe_Click_ev
        AddHandler _classe_4.Click, AddressOf classe_Click_ev
        AddHandler _classe_5.Click, AddressOf classe_Click_ev
        AddHandler _classe_9.Click, AddressOf classe_Click_ev

        AddHandler _stype_0.Click, AddressOf stype_Click
        AddHandler _stype_1.Click, AddressOf stype_Click
        AddHandler _stype_2.Click, AddressOf stype_Click
        AddHandler _stype_3.Click, AddressOf stype_Click
        AddHandler _stype_4.Click, AddressOf stype_Click
        AddHandler _stype_5.Click, AddressOf stype_Click

        AddHandler _choix_0.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_0.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_1.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_1.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_2.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_2.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_3.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_3.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_4.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_4.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_5.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_5.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_6.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_6.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_7.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_7.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_8.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_8.KeyUp, AddressOf choix_KeyUp
        AddHandler _choix_9.KeyPress, AddressOf choix_KeyPress
        AddHandler _choix_9.KeyUp, AddressOf choix_KeyUp

        classe(1) = _classe_1
        classe(2) = _classe_2
        classe(3) = _classe_3
        classe(4) = _classe_4
        classe(5) = _classe_5
        classe(9) = _classe_9

        Select Case bascommun.tampon(0)
            Case "def_maquette"
                _classe_1.Enabled = True
                _classe_4.Enabled = True
                _classe_9.Enabled = True

            Case "bio"
                _classe_4.Enabled = True

            Case "med"
                _classe_5.Enabled = True

            Case "image"
                _classe_3.Enabled = True

            Case "para"
                _classe_2.Enabled = True

            Case "def_var"
                _classe_5.Enabled = True
                _classe_1.Enabled = True
                _classe_2.Enabled = True
                _classe_3.Enabled = True
                _classe_4.Enabled = True
                _classe_9.Enabled = True

            Case Else
                gestion_arret(ActiveForm.Name, "form_load", bascommun.tampon(0))
                Exit Sub
        End Select

        bascommun_frm.fin_form_load(Me)

        ' Under flg_HPRIM, Load preselects type 2 and locks the types, the name and navigation.
        ' Activate then repeats the setup with its own type choice.
        If flg_HPRIM Then
            stype(2).checked = True
            stype_Click(stype(2), New System.EventArgs())
            For i = 0 To UBound(stype) - 1
                'les types
                stype(i).Enabled = False
            Next i
            efface.Enabled = False
            annule.Enabled = False
            nom.Text = variable_creation
            nom.Enabled = False
            cnom.Enabled = False
            b_masque.Enabled = False
            masque.Enabled = False
            ajoute.Enabled = False
        End If

        '----
        color8(0) = 0
        ' Colour table indexed by the digit kept in a control's Tag (0 to 9).
        ' ColorTranslator.FromOle turns each entry into a colour. F1 to F8 reach only entries 0 to
        ' 7; 8 and 9 can come only from stored data.
        color8(1) = 255
        color8(2) = 65280
        color8(3) = 65535
        color8(4) = 16711680
        color8(5) = 16711935
        color8(6) = 16776960
        color8(7) = 16777215
        color8(8) = 8421504
        color8(9) = 12632256

        ' Activate runs only after the arrays, the handlers and the colour table are set up.
        frmdefvar1_Activate(Me, New System.EventArgs())


    End Sub

    ''' <summary>
    ''' Option Compare Text makes these comparisons case-insensitive. Any text that is not exactly
    ''' one of the listed codes is cleared at once. A code can therefore be typed only through
    ''' prefixes that are themselves listed: "a", "am" and "ami" stay, while "x" or "bx" is wiped.
    ''' </summary>
    Private Sub lettre_clef_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lettre_clef.TextChanged
        If lettre_clef.Text <> "?" And lettre_clef.Text <> "amo" And lettre_clef.Text <> "a" And lettre_clef.Text <> "am" And lettre_clef.Text <> "ami" And lettre_clef.Text <> "amk" And lettre_clef.Text <> "F" And lettre_clef.Text <> "b" And lettre_clef.Text <> "h" And lettre_clef.Text <> "hn" Then
            lettre_clef.Text = ""
        End If
    End Sub

    Private Sub libelle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles libelle.TextChanged
        If Not flg_HPRIM Then maj_boutons_frm()
    End Sub

    ''' <summary>
    ''' F1 to F8 set the label's colour digit, which maj_enr stores as the first character of
    ''' libelle_ordo.
    ''' </summary>
    Private Sub libelle_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles libelle.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode >= 112 And KeyCode <= 119 Then
            libelle.Tag = VB6.Format(KeyCode - 112, "0")
            libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))
        End If
    End Sub

    ''' <summary>
    ''' Keeps the selected items gathered at the top of the multi-select list. A clicked item that
    ''' ends up selected is removed and reinserted before the first unselected item. For example,
    ''' with A (selected), B and C, selecting C removes it, pos stops at B (1), and the list becomes
    ''' A, C, B. The item at index 0 is never moved.
    ''' </summary>
    Private Sub liste_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles liste.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = bascommun_frm._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = bascommun_frm._PixelsToTwipsY(eventArgs.Y)

        Dim pos, num As Short
        Dim chaine As String
        If liste.SelectedIndex > 0 Then
            'Si l'element a ete selectionne
            If liste.GetSelected(liste.SelectedIndex) Then
                chaine = liste.Text
                num = VB6.GetItemData(liste, liste.SelectedIndex)
                ''Si l'element a été selectionne le supprime de la liste
                liste.Items.RemoveAt(liste.SelectedIndex)
                pos = 0
                Do Until pos = liste.Items.Count
                    If Not liste.GetSelected(pos) Then
                        Exit Do
                    End If
                    pos = pos + 1
                Loop
                If pos <= liste.Items.Count Then
                    'Ajoute l'element supprime a la place du premier element non selectionne
                    liste.Items.Insert(pos, chaine)
                    VB6.SetItemData(liste, pos, num)
                    liste.SetSelected(pos, True)
                End If
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads a four-character number from each item at characters nL - 4 to nL - 1; nL = 10 reads
    ''' characters 6 to 9. It moves n from the start item to the first later item whose number
    ''' exceeds the start item's, or to the last item. n is ByRef, so the caller receives the new
    ''' index, which is also selected.
    ''' </summary>
    Public Sub ListeNomSelect(ByRef nL As Short, ByRef n As Short)
        ' recherche du numero de champs dans la liste

        Dim num_reel, val_f As Short

        val_f = Val(Mid(liste.Items.Item(n), nL - 4, 4))

        Do While n < liste.Items.Count - 1
            num_reel = Val(Mid(liste.Items.Item(n), nL - 4, 4))
            If num_reel > val_f Then Exit Do
            n = n + 1
        Loop

        liste.SelectedIndex = n

    End Sub

    ''' <summary>
    ''' Runs the shared selection handler, then redraws the selected record through maj_ecran.
    ''' </summary>
    Public Sub cnom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
        bascommun_frm.commun_cnom_click(Me)
        maj_ecran()
    End Sub

    ''' <summary>
    ''' Toggles the annule (masked) flag of record n_data. Before unmasking, a clone seeks the
    ''' annule-nom index for an unmasked record with the same name. If such a record has another
    ''' number, a message blocks the change.
    ''' </summary>
    Public Sub masque_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles masque.Click

        Dim depart_n As Short
        Dim depart As Short
        Dim valeur_tmp As String
        Dim nn_data As Integer
        Dim rs_tmp As DAO.Recordset

        'Gère les erreurs
        On Error GoTo error_segment

        If var_ext.Fields("annule").Value Then
            rs_tmp = var_ext.Clone
            basbase.index_enr(rs_tmp, "annule-nom")
            rs_tmp.Seek("=", False, nom.Text)
            If Not rs_tmp.NoMatch Then
                If n_data <> rs_tmp.Fields("num").Value Then
                    MsgBox("Enregistrement impossible" & vbCrLf & "Le nom:" & nom.Text & " existe déja", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
            rs_tmp.Close()
        End If
        basbase.edit_enr(var_ext, n_data)
        var_ext.Fields("annule").Value = Not var_ext.Fields("annule").Value
        basbase.update_enr(var_ext)
        nn_data = var_ext.Fields("num").Value
        If bascommun.num_classe_var = 5 Then
            ''C'est pour aider la synchronisation de la cible vers le terminal
            basbase.copy_enr(nn_data, bascommun.nom_base_com, "med_bis_base", bascommun.nom_base_med, "med_base", True)
        End If

        Dim l_texte As String
        Dim l_texte2(0) As Object
        ' Prefix for the list entry: " == masque ==> " for a masked record, three spaces for a
        ' number below num_sep_demo, nothing otherwise. The name itself comes through
        ' baschaine.reduc.
        If var_ext.Fields("annule").Value Then
            l_texte = " == masque ==> "
        ElseIf var_ext.Fields("num").Value < num_sep_demo Then
            l_texte = "   "
        Else
            l_texte = ""
        End If

        VB6.SetItemString(cnom, cnom.SelectedIndex, l_texte & baschaine.reduc(var_ext.Fields("nom").Value, 0))
        maj_boutons_frm()
        Exit Sub


' Stores the DAO error number and text in bascommun and passes them to err_dao. Resume then runs
' the failing statement again.
error_segment:
        bascommun.num_err = Err.Number
        bascommun.txt_err = Err.Description
        basbase.err_dao(bascommun.num_err, bascommun.txt_err)
        Resume

    End Sub




    ''' <summary>
    ''' F1 to F8 colour the upper bound. maj_enr stores that digit in front of the value in param1.
    ''' </summary>
    Private Sub max_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles max.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode >= 112 And KeyCode <= 119 Then
            max.Tag = VB6.Format(KeyCode - 112, "0")
            max.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(max.Tag)))
        End If
    End Sub

    ''' <summary>
    ''' The lower bound's colour digit is stored the same way, in front of its value in param1.
    ''' </summary>
    Private Sub min_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles min.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode >= 112 And KeyCode <= 119 Then
            min.Tag = VB6.Format(KeyCode - 112, "0")
            min.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(min.Tag)))
        End If
    End Sub

    Private Sub nom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom.TextChanged
        maj_boutons_frm()
    End Sub

    ''' <summary>
    ''' The name's colour digit goes to the couleur field for every class except 5.
    ''' </summary>
    Private Sub nom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode >= 112 And KeyCode <= 119 Then
            nom.Tag = VB6.Format(KeyCode - 112, "0")
            nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))
        End If
    End Sub

    ''' <summary>
    ''' Writes both prices of the current var_ext record in cents through bascommun.centimes, and
    ''' maj_ecran divides by 100 to show them. maj_enr calls it while the record is being edited.
    ''' </summary>
    Private Sub prix_Change()
        var_ext.Fields("prix").Value = bascommun.centimes(prix_ttc)
        var_ext.Fields("base_remboursement").Value = bascommun.centimes(prix_ss)
    End Sub

    Private Sub prix_ss_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles prix_ss.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        bascontrole.prix_keypress(prix_ss, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub prix_ss_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ss.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        bascontrole.prix_keyup(prix_ss, KeyCode)
    End Sub

    Private Sub prix_ttc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles prix_ttc.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        bascontrole.prix_keypress(prix_ttc, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub prix_ttc_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ttc.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        bascontrole.prix_keyup(prix_ttc, KeyCode)
    End Sub

    ''' <summary>
    ''' Takes the type from the last digit of the sender's name into num_type_var. It resets every
    ''' type-specific control to hidden, empty and colour 0, clearing the typed label too. It then
    ''' shows that type's fields: 1 the member list, 2 the bounds, unit and calculation, 3 the
    ''' calculation, 4 the unit and the ten choices, 5 saisie.
    ''' </summary>
    Public Sub stype_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'stype est un tableau de control: stype_ne_pas_supprimer, stype_liste_de_choix, stype_numerique, stype_date,
        'stype_multi_choix,stype_text

        Dim index As Short

        index = Mid(eventSender.name, Len(eventSender.name), 1)
        bascommun.num_type_var = index
        Options.Visible = True

        unique.Checked = False
        unique.Visible = False
        calcul.Checked = False
        calcul.Visible = False
        saisie.Checked = True
        saisie.Visible = False
        suivie.Checked = True
        suivie.Visible = False
        _rmo_0.Visible = False : _rmo_0.Checked = False
        _rmo_1.Visible = False : _rmo_1.Checked = False
        _rmo_2.Visible = False : _rmo_2.Checked = False


        For index = 0 To 9
            choix(index).Visible = False
            choix(index).Text = ""
            choix(index).Tag = "0"
        Next
        liste_detaillee.Checked = False
        liste_detaillee.Visible = False
        non_prescriptible.Checked = False
        non_prescriptible.Visible = False
        titre_cache.Checked = False
        titre_cache.Visible = False

        libelle.Text = ""
        libelle.Visible = True

        min.Text = ""
        min.Visible = False
        min.Tag = 0

        max.Text = ""
        max.Visible = False
        max.Tag = 0

        unite.Text = ""
        unite.Visible = False
        unite.Tag = 0

        liste.Visible = False

        Select Case bascommun.num_type_var

            Case 1

                liste_detaillee.Visible = True
                non_prescriptible.Visible = True
                titre_cache.Visible = True
                liste.Visible = True
                ' The member list is filled from var_ext only when it is empty. Because the fill
                ' uses the same recordset, selenr then puts var_ext back on record n_data.
                If liste.Items.Count = 0 Then
                    bascombo.inicombo3(liste, var_ext, "nom", "nom", flg_masque, 1)
                    If n_data > 0 Then basbase.selenr(n_data, var_ext)
                End If

            Case 2

                min.Visible = True
                max.Visible = True
                unite.Visible = True
                calcul.Visible = True
                non_prescriptible.Visible = True

            Case 3

                calcul.Visible = True

            Case 4

                unite.Visible = True
                non_prescriptible.Visible = True
                For index = 0 To 9
                    choix(index).Visible = True
                Next

            Case 5

                saisie.Visible = True
                For index = 0 To 9
                    choix(index).Visible = False
                Next

        End Select

        lb_min.Visible = min.Visible
        lb_max.Visible = max.Visible
        lb_unite.Visible = unite.Visible
        lb_liste.Visible = liste.Visible
        lb_descriptif.Visible = descriptif.Visible
        unique.Visible = False
        saisie.Visible = False
        suivie.Visible = False
        calcul.Visible = False
        maj_boutons_frm()


    End Sub

    ''' <summary>
    ''' After the shared delete under flg_HPRIM, it finds the highest bio_base num other than 1000,
    ''' using ascending order and MoveLast. That number is compared with maxNumBioBaseAvantModif,
    ''' and equality clears flg_BioBaseModif; the HPRIM buttons and continue flags are then reset.
    ''' </summary>
    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        bascommun_frm.commun_efface_click(Me)
        If flg_HPRIM Then
            RequeteSQL = "SELECT num FROM bio_base WHERE num <> 1000 ORDER BY num ASC;"
            table_com = base_com.OpenRecordset(RequeteSQL)
            table_com.MoveLast()
            If table_com.Fields("num").Value = maxNumBioBaseAvantModif Then
                flg_BioBaseModif = False
            End If
        End If

        If flg_HPRIM Then
            enregistre.Enabled = False
            masque.Enabled = False
            ajoute.Enabled = False
            continueVar = False
            continue_Renamed = False
        End If

    End Sub

    Private Sub t_aide_LostFocus()
        t_aide.Visible = False
    End Sub

    ''' <summary>
    ''' Redraws record n_data from var_ext. It works out the rights and, unless flg_maj_nouveau is
    ''' set, reads each field, unpacking param1 and param2 by type. It then enables the editable
    ''' controls according to flg_nouveau. flg_maj_ecran stays set during the fill, so the change
    ''' handlers skip maj_boutons_frm until the single call at the end.
    ''' </summary>
    Public Sub maj_ecran()

        Dim i, depart_n, arrivee, depart As Short
        Dim valeur_tmp, texte_tmp As String
        Dim num_tmp As Integer
        Dim index As Short
        Dim x_tmp As Integer
        Dim val_f As Short
        Dim nn, j As Short
        Dim rs_tmp As DAO.Recordset = Nothing

        bascommun.flg_maj_ecran = True

        ' n_data 1 is the blank new record: it is valid and not deletable, and the member list
        ' selection is cleared.
        If n_data = 1 Then
            flg_valide = True
            flg_delete = 0
            flg_nouveau = True
            For i = 0 To liste.Items.Count - 1
                If liste.GetSelected(i) Then liste.SetSelected(i, False)
            Next i
        Else
            ' A stored record takes its rights from the table properties, with the demo ones
            ' applying at or below num_sep_demo. A record added in this session is editable and
            ' deletable whatever those properties say.
            If n_data > num_sep_demo Then
                flg_valide = Val(var_ext.Properties("rw").Value)
            Else
                flg_valide = Val(var_ext.Properties("rw_demo").Value)
            End If
            If n_data > num_sep_demo Then
                flg_delete = Val(var_ext.Properties("delete").Value)
            Else
                flg_delete = Val(var_ext.Properties("delete_demo").Value)
            End If
            flg_nouveau = False
            For i = 1 To mem_n(0)
                If mem_n(i) = n_data Then
                    flg_delete = True
                    flg_nouveau = True
                    Exit For
                End If
            Next i
        End If


        basbase.selenr(n_data, var_ext)


        If flg_maj_nouveau = 0 Then

            For i = 0 To 9
                choix(i).Text = ""
                choix(i).Tag = "0"
            Next
            ' Classes 5, 2 and 3 are shown as type 5. The other classes store their type in
            ' num_forme.
            If bascommun.num_classe_var = 5 Or bascommun.num_classe_var = 2 Or bascommun.num_classe_var = 3 Then
                bascommun.num_type_var = 5
            Else
                bascommun.num_type_var = var_ext.Fields("num_forme").Value
            End If
            stype(bascommun.num_type_var).checked = True

            If bascommun.num_classe_var = 5 Then

                nom.Text = reduc(var_ext.Fields("nom").Value, 0)
                nom.Tag = 0
                nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))

                ' libelle_ordo holds the colour digit followed by the text, so "2Texte" gives Tag
                ' "2" and text "Texte". An empty field gives Tag "0".
                libelle.Tag = Mid(var_ext.Fields("libelle_ordo").Value, 1, 1)
                If libelle.Tag = "" Then
                    libelle.Tag = "0"
                End If
                libelle.Text = Mid(var_ext.Fields("libelle_ordo").Value, 2)
                libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))

                bascombo.selitem(var_ext.Fields("num_forme").Value, cforme)
                descriptif.Text = var_ext.Fields("descriptif").Value
                ' Prices are stored in cents, so 1250 is passed to prix_cadre as 12.5. A price of
                ' 0 or less is shown as 0, while the refund base is shown as stored.
                If var_ext.Fields("prix").Value > 0 Then
                    prix_ttc.Text = baschaine.prix_cadre(var_ext.Fields("prix").Value / 100)
                Else
                    prix_ttc.Text = baschaine.prix_cadre(0)
                End If
                prix_ss.Text = baschaine.prix_cadre(var_ext.Fields("base_remboursement").Value / 100)

            Else

                nom.Text = reduc(var_ext.Fields("nom").Value, 0)
                nom.Tag = reduc(var_ext.Fields("couleur").Value, 0)
                nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))

                libelle.Tag = Mid(var_ext.Fields("libelle_ordo").Value, 1, 1)
                If libelle.Tag = "" Then libelle.Tag = "0"
                libelle.Text = Mid(var_ext.Fields("libelle_ordo").Value, 2)
                libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))

                unite.Text = reduc(var_ext.Fields("unite").Value, 0)
                unique.Checked = var_ext.Fields("unique").Value
                saisie.Checked = var_ext.Fields("saisie").Value
                suivie.Checked = var_ext.Fields("suivie").Value
                non_prescriptible.Checked = var_ext.Fields("non_prescriptible").Value
                liste_detaillee.Checked = var_ext.Fields("liste_detaillee").Value
                titre_cache.Checked = var_ext.Fields("titre_cache").Value
                _rmo_0.Checked = var_ext.Fields("rmo").Value

                If cclasse.Visible Then bascombo.selitem(var_ext.Fields("clasthe01").Value, cclasse)
                descriptif.Text = var_ext.Fields("descriptif").Value

            End If

            ' lettre_clef and coef exist only for classes 2, 3 and 4. verif_sep_deci formats the
            ' stored coefficient for display.
            If bascommun.num_classe_var = 4 Or bascommun.num_classe_var = 3 Or bascommun.num_classe_var = 2 Then
                lettre_clef.Text = reduc(var_ext.Fields("lettre_clef").Value, 0)
                coef.Text = verif_sep_deci(CStr(var_ext.Fields("coeff").Value))
            End If

            Select Case bascommun.num_type_var

                Case 1

                    For i = 0 To liste.Items.Count - 1
                        If liste.GetSelected(i) Then liste.SetSelected(i, False)
                    Next i


                    ' For a list, param1 is sep0, the member count, sep0, then each member number
                    ' followed by sep0, as maj_enr writes it. The first ExtrNum reads the count,
                    ' and the loop then reads one number per member.
                    valeur_tmp = reduc(var_ext.Fields("param1").Value, 0)
                    depart = 0
                    nn = ExtrNum(valeur_tmp, depart)

                    For j = 1 To nn
                        depart = 0
                        num_tmp = ExtrNum(valeur_tmp, depart)
                        ' Each member found by its item data is moved to just after the selected
                        ' block and selected, as in liste_MouseUp. The members therefore come
                        ' first, in stored order.
                        For i = 0 To liste.Items.Count - 1
                            If VB6.GetItemData(liste, i) = num_tmp Then
                                liste.SelectedIndex = i
                                texte_tmp = VB6.GetItemString(liste, i)
                                liste.Items.RemoveAt(i)
                                arrivee = 0
                                Do Until arrivee = liste.Items.Count
                                    If Not liste.GetSelected(arrivee) Then
                                        Exit Do
                                    End If
                                    arrivee = arrivee + 1
                                Loop
                                If arrivee <= liste.Items.Count Then
                                    'Ajoute l'élément supprimé 
                                    liste.Items.Insert(arrivee, texte_tmp)
                                    VB6.SetItemData(liste, arrivee, num_tmp)
                                    liste.SetSelected(arrivee, True)
                                End If
                            End If
                        Next i
                    Next j
                    liste.SelectedIndex = 0

                Case 2, 3

                    calcul.Checked = var_ext.Fields("calcul").Value
                    ' Here param1 is sep0, the min colour digit and text, sep0, the max colour
                    ' digit and text, sep0. The first character of each bound becomes its Tag, so
                    ' "13.5" gives Tag "1" and text "3.5".
                    valeur_tmp = reduc(var_ext.Fields("param1").Value, 0)
                    depart = 0
                    min.Text = Extr(valeur_tmp, depart)
                    depart = 0
                    max.Text = Extr(valeur_tmp, depart)
                    min.Tag = VB.Left(min.Text, 1)
                    min.Text = Mid(min.Text, 2)
                    min.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(min.Tag)))

                    max.Tag = VB.Left(max.Text, 1)
                    max.Text = Mid(max.Text, 2)
                    max.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(max.Tag)))

                    ' param2 holds the term count, then the terms. An even term starting with "["
                    ' is a reference: "[205" gives 205, which is 100 or more. calcul_classe_var
                    ' then picks the table (Choose maps classes 1 to 9), and calcul_num_var picks
                    ' the record whose name is shown in brackets.
                    If calcul.Checked Then
                        valeur_tmp = reduc(var_ext.Fields("param2").Value, 0)
                        depart = 0
                        nn = ExtrNum(valeur_tmp, depart)
                        For i = 0 To nn - 1
                            depart = 0
                            texte_tmp = Extr(valeur_tmp, depart)
                            If i Mod 2 = 0 Then
                                If Mid(texte_tmp, 1, 1) = "[" Then
                                    x_tmp = Val(Mid(texte_tmp, 2, Len(texte_tmp) - 1))
                                    If x_tmp >= 100 Then
                                        baserreur.sp_arret()
                                        rs_tmp = db_com.OpenRecordset(Choose(bascommun.calcul_classe_var(x_tmp), "var_maq_base", "para_base", "image_base", "bio_base", "med_bis_base", "", "", "", "var_base"), DAO.RecordsetTypeEnum.dbOpenTable)
                                        basbase.selenr(bascommun.calcul_num_var(x_tmp), rs_tmp)
                                        choix(i).Text = "[" + rs_tmp.Fields("nom").Value + "]"
                                        choix(i).Tag = x_tmp
                                        rs_tmp.Close()
                                    End If
                                Else
                                    choix(i).Text = texte_tmp
                                    choix(i).Tag = 0
                                End If
                            Else
                                choix(i).Text = texte_tmp
                                choix(i).Tag = 0
                            End If
                        Next i
                    End If

                Case 4

                    valeur_tmp = reduc(var_ext.Fields("param1").Value, 0)

                    depart = 0
                    nn = ExtrNum(valeur_tmp, depart)

                    ' Each choice is its colour digit followed by its text, in the order maj_enr
                    ' wrote them.
                    For i = 0 To nn - 1
                        choix(i).Visible = True
                        choix(i).Text = Extr(valeur_tmp, 0)
                        choix(i).Tag = VB.Left(choix(i).Text, 1)
                        choix(i).Text = Mid(choix(i).Text, 2)
                        choix(i).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(choix(i).Tag)))
                    Next i

            End Select
            'SHERPA
            If flg_sherpa Then
                ' With flg_sherpa set, any record is editable, deletable and savable.
                flg_delete = True
                flg_nouveau = True
                flg_valide = True
            End If

        End If


        ' The contents stay read-only unless flg_nouveau is set. flg_valide only affects
        ' enregistre, through maj_boutons_frm.
        cforme.Enabled = flg_nouveau
        cclasse.Enabled = flg_nouveau
        nom.Enabled = flg_nouveau
        libelle.Enabled = flg_nouveau
        calcul.Enabled = flg_nouveau
        saisie.Enabled = flg_nouveau
        For i = 0 To 9
            choix(i).Enabled = flg_nouveau
        Next
        For i = 0 To 5
            stype(i).Enabled = flg_nouveau
        Next
        prix_ttc.Enabled = flg_nouveau
        prix_ss.Enabled = flg_nouveau
        lettre_clef.Enabled = flg_nouveau
        coef.Enabled = flg_nouveau
        unite.Enabled = flg_nouveau
        descriptif.Enabled = flg_nouveau
        liste.Enabled = flg_nouveau
        min.Enabled = flg_nouveau
        max.Enabled = flg_nouveau
        non_prescriptible.Enabled = flg_nouveau
        liste_detaillee.Enabled = flg_nouveau
        titre_cache.Enabled = flg_nouveau

        bascommun.flg_maj_ecran = False
        maj_boutons_frm()

    End Sub

    ''' <summary>
    ''' Writes the screen into the record n_data of var_ext, in the layout maj_ecran reads: a new
    ''' record (n_data 1) is added, unless a shown record already has its name.
    ''' </summary>
    Public Sub maj_enr()

        Dim i As Short
        Dim valeur_tmp As String
        Dim nn As Short
        Dim rs_tmp As DAO.Recordset

        ' The duplicate test seeks annule False with the typed name, so a masked record with the
        ' same name does not block the save. addnew_enr returns the new number, which goes into
        ' mem_n so the record stays editable and deletable.
        If n_data = 1 Then
            rs_tmp = var_ext.Clone
            basbase.index_enr(rs_tmp, "annule-nom")
            rs_tmp.Seek("=", False, nom.Text)
            If Not rs_tmp.NoMatch Then
                MsgBox("Enregistrement impossible" & vbCrLf & "Le nom:" & nom.Text & " existe déja", MsgBoxStyle.Critical)
                rs_tmp.Close()
                Exit Sub
            End If
            rs_tmp.Close()
            n_data = basbase.addnew_enr(var_ext)
            var_ext.Fields("annule").Value = False
            ajout_n(n_data, mem_n)
        Else
            basbase.selenr(n_data, var_ext)
            basbase.edit_enr(var_ext, n_data)
        End If

        var_ext.Fields("nom").Value = nom.Text
        var_ext.Fields("libelle_ordo").Value = libelle.Tag & libelle.Text
        var_ext.Fields("descriptif").Value = descriptif.Text
        ' Class 5 rows store the chosen form in num_forme, plus both prices. The other classes
        ' store the colour, the unit, the type in num_forme and the option boxes.
        If bascommun.num_classe_var = 5 Then
            var_ext.Fields("num_forme").Value = VB6.GetItemData(cforme, cforme.SelectedIndex)
            prix_Change()
        Else
            var_ext.Fields("couleur").Value = Val(nom.Tag)
            var_ext.Fields("unite").Value = unite.Text
            var_ext.Fields("num_forme").Value = bascommun.num_type_var
            var_ext.Fields("unique").Value = unique.Checked
            var_ext.Fields("saisie").Value = saisie.Checked
            var_ext.Fields("suivie").Value = suivie.Checked
            var_ext.Fields("calcul").Value = calcul.Checked
            var_ext.Fields("non_prescriptible").Value = non_prescriptible.Checked
            var_ext.Fields("liste_detaillee").Value = liste_detaillee.Checked
            var_ext.Fields("titre_cache").Value = titre_cache.Checked
            var_ext.Fields("rmo").Value = _rmo_0.Checked
            If cclasse.Visible Then var_ext.Fields("clasthe01").Value = VB6.GetItemData(cclasse, cclasse.SelectedIndex)
        End If
        If bascommun.num_classe_var = 4 Or bascommun.num_classe_var = 3 Or bascommun.num_classe_var = 2 Then
            var_ext.Fields("lettre_clef").Value = lettre_clef.Text
            ' Val reads only dots as the decimal separator, so "2,5" is changed to "2.5" before
            ' conversion.
            var_ext.Fields("coeff").Value = Val(Replace(coef.Text, ",", "."))
        End If

        ' param1: the member variables of a list, the two norms, or the choices, each behind its
        ' colour digit; param2: the terms of a calculation.
        valeur_tmp = ""
        Select Case bascommun.num_type_var
            ' Example: selected members 12 and 40 give sep0 "2" sep0 "12" sep0 "40" sep0.
            Case 1
                nn = 0
                For i = 0 To liste.Items.Count - 1
                    If liste.GetSelected(i) Then
                        nn = nn + 1
                        valeur_tmp = valeur_tmp & VB6.GetItemData(liste, i) & sep0
                    End If
                Next i
                valeur_tmp = sep0 & nn & sep0 & valeur_tmp
            Case 2, 3
                valeur_tmp = sep0 & min.Tag & min.Text & sep0 & max.Tag & max.Text & sep0
                ' Terms are taken from choix 0 up to the first empty field, at most ten. An
                ' operand with a positive Tag is stored as "[" plus the Tag number instead of its
                ' text, and maj_ecran turns it back into a reference. param2 is written only when
                ' calcul is checked.
                If calcul.Checked Then
                    Dim param2 As String = ""
                    nn = 0
                    Do While nn <= 9
                        If choix(nn).Text = "" Then Exit Do
                        If nn Mod 2 = 0 And Val(choix(nn).Tag) > 0 Then
                            param2 = param2 & "[" & choix(nn).Tag & sep0
                        Else
                            param2 = param2 & choix(nn).Text & sep0
                        End If
                        nn = nn + 1
                    Loop
                    var_ext.Fields("param2").Value = sep0 & nn & sep0 & param2
                End If
            ' Empty choices are skipped, so the stored choices close up: choices typed in fields 0
            ' and 2 come back in fields 0 and 1.
            Case 4
                nn = 0
                For i = 0 To 9
                    If choix(i).Text <> "" Then
                        nn = nn + 1
                        valeur_tmp = valeur_tmp & choix(i).Tag & choix(i).Text & sep0
                    End If
                Next i
                valeur_tmp = sep0 & nn & sep0 & valeur_tmp
        End Select
        If bascommun.num_classe_var <> 5 Then var_ext.Fields("param1").Value = valeur_tmp

        ' After Update, DAO returns to the record that was current before AddNew, so selenr puts
        ' var_ext on the saved record. A class 5 record is then copied from med_bis_base to
        ' med_base in the other base.
        basbase.update_enr(var_ext)
        basbase.selenr(n_data, var_ext)
        If bascommun.num_classe_var = 5 Then
            basbase.copy_enr(n_data, bascommun.nom_base_com, "med_bis_base", bascommun.nom_base_med, "med_base", True)
        End If

    End Sub

    ''' <summary>
    ''' Only a form without an MDI parent closes and reports back through tampon. Under flg_HPRIM
    ''' the locked controls are enabled again, with continue_Renamed keeping whether efface was
    ''' enabled before.
    ''' </summary>
    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        If Me.MdiParent Is Nothing Then
            bascommun.tampon(0) = "ok"
            ' tampon gives the caller "ok" and the class-encoded number. Close ends ShowDialog as Hide
            ' does; under Mono a dialog ended by Hide leaves the other forms disabled.
            bascommun.tampon(1) = bascommun.calcul_num_var_ext(bascommun.num_classe_var, n_data)
            Me.Close()
        End If

        If flg_HPRIM Then
            For i = 0 To UBound(stype) - 1
                'les types
                stype(i).Enabled = True
            Next i
            continue_Renamed = efface.Enabled
            efface.Enabled = True
            annule.Enabled = True

            nom.Enabled = True
            cnom.Enabled = True
            b_masque.Enabled = True
            masque.Enabled = True
            ajoute.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves through the shared handler. Under flg_HPRIM it then sets the continue flags and
    ''' flg_BioBaseModif, and locks the name, types 0 to 4 and the add, mask and save buttons.
    ''' </summary>
    Public Sub enregistre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        bascommun_frm.commun_enregistre_click(Me)
        If flg_HPRIM Then
            continue_Renamed = True
            continueVar = True


            enregistre.Enabled = False
            ajoute.Enabled = False
            masque.Enabled = False

            nom.Enabled = False

            For i = 0 To 4
                stype(i).Enabled = False
            Next i

            flg_BioBaseModif = True
        End If

    End Sub
    ''' <summary>
    ''' The class number is the last digit of the button's name, so _classe_9 gives 9.
    ''' </summary>
    Private Sub classe_Click_ev(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Index As Short = CShort(Mid(sender.Name, VB.Len(sender.Name), 1))
        classe_Click(Index, 0)
    End Sub
End Class
