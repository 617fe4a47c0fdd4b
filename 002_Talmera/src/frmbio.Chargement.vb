' Loads, shows and edits one biology exam in frmbio, where ts is the list of result slots behind
' the on-screen fields libelle, saisie and unite. frmbio_Load binds those controls by name, opens
' the bio_base table read-only as bio_var and calls frmbio_Activate, which picks the record and
' mode from tampon and selects it through selitem. decomp rebuilds ts from the record's
' composition string or its stored lines, and maj_var refreshes each slot from bio_var, whose
' cursor selenr repositions, so a field read from bio_var belongs to the last record selenr
' reached. Clicking a label puts the variable chosen in cvariable, or a whole group, into slots, a
' right-click empties one, and maj_bouton keeps the buttons in step with n_data, f_tampon and the
' date. Under Option Compare Text, every string comparison here, such as the control name prefixes
' and the tampon(0) cases, ignores case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmbio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the sampling date when the field loses focus. maj_bouton runs whatever the outcome,
    ''' so an emptied or rejected date also disables saving.
    ''' </summary>
    Private Sub date_preleve_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Leave

        If bascontrole.date_lostfocus(date_preleve, Nothing, True, Nothing) Then
            If date_preleve.Text <> "" Then
                ' A sampling date before the patient's completed birth date only raises a warning.
                ' The text stays in the field and is not cleared.
                If CDate(date_preleve.Text) < CDate(baschaine.complete_date_nais(tbpatient.Fields("date_nais").Value)) Then MsgBox("Erreur dans la date de prélévement ! " & vbCrLf & "La date de naissance du patient est postérieure à la date de prélévement", MsgBoxStyle.Exclamation)
            End If
        End If

        maj_bouton()

    End Sub

    ''' <summary>
    ''' Refreshes slot id from its exam type in bio_base and records the page it falls on.
    ''' </summary>
    Sub maj_var(ByRef id As Short)

        ' iIndex is reset here, so callers that carry their own iIndex, as decomp does, must set
        ' it after this call.
        ts.Item(id).iIndex = 0

        ' An exam type missing from bio_base turns the slot into an empty one (IdExType 0).
        If basbase.selenr(ts.Item(id).IdExType, bio_var, Nothing) = False Then
            ts.Item(id).IdExType = 0
            If flg_debug Then sp_arret(Nothing, Nothing)
        End If

        If Teleservices.CommunBiologie.maj_var_interne(ts.Item(id), bio_var) = False Then gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "decomp_maq_var_ext", ts.Item(id).variable.uniteVariable.Item(ts.Item(id).indexParcoursLie).numForme)

        ' `/` divides as floating point and Int floors it. For example, if nb_var_page were 33, id
        ' 40 gives Int(1.21) = 1. nb_page_util only grows here, and decomp resets it to 0.
        Dim index_page As Short = CShort(Int(id / nb_var_page))
        If nb_page_util < index_page Then nb_page_util = index_page

    End Sub

    ''' <summary>
    ''' Only "composition" is handled (case-insensitive under Option Compare Text). Any other
    ''' keyword stops through gestion_arret.
    ''' </summary>
    Sub decomp(ByRef s As String)

        Dim r As String
        Dim list_var As String
        Dim nbre_categorie As Short
        Dim i As Short
        Dim long_variable As Short
        Dim max_page As Short
        Dim taille_mini As Short

        Select Case s

            Case "composition"

                list_var = reduc(bio.Fields("composition").Value)
                ' The page counters start again from 0, because maj_var and the entry loop below
                ' can only raise nb_page_util.
                num_page = 0
                nb_page_util = 0
                ' ts holds the 99 fields of the 3 pages; an entry of composition fills its slot.
                ts.Clear()
                For i = 0 To nb_var_total - 1
                    ' Each fresh slot gets one unit entry, so uniteVariable.Item(indexParcoursLie)
                    ' has something to address before any value is written.
                    ts.Add(New Teleservices.CommunBiologie.type_biologie)
                    ts(i).Initialize()
                    ts(i).variable.uniteVariable.Add(New DMPLibrary.Tools.CDAReader.uneUniteVariable)
                Next
                ' An exam saved as lines of BioLigneExamen has an empty composition.
                If list_var = "" And n_data > 1 Then
                    ' The stored lines fill slots 0, 1, 2… in read order, not at positions taken
                    ' from an entry.
                    Dim lignes As List(Of Teleservices.CommunBiologie.type_biologie) = Teleservices.CommunBiologie.lectureBiologie(db_pat, n_data, nb_var_total)
                    For i = 0 To lignes.Count - 1
                        ts(i) = lignes(i)
                        maj_var(i)
                        With ts(i).variable.uniteVariable.Item(ts(i).indexParcoursLie)
                            ' Values of form 2 go through VerifSepDeci, which handles the decimal
                            ' separator the same way as values decoded from composition.
                            If .numForme = 2 Then .valeurVariable = Teleservices.StringUtil.VerifSepDeci(.valeurVariable)
                        End With
                        ts(i).num_var_ext = calcul_num_var_ext(4, ts(i).IdExType)
                        ts(i).couleur = Teleservices.CommunBiologie.couleur_norme(ts(i))
                    Next
                End If
                ' The leading number of the composition string is taken as the count of entries
                ' that follow.
                nbre_categorie = CShort(baschaine.ExtrNum(list_var, 0))

                For i = 1 To nbre_categorie

                    r = baschaine.Extr(list_var, 0)
                    Dim uneVariableAAjouter As New Teleservices.CommunBiologie.type_biologie
                    uneVariableAAjouter.Initialize()
                    Dim uneUniteVariableAAjouter As New DMPLibrary.Tools.CDAReader.uneUniteVariable
                    uneVariableAAjouter.variable.uniteVariable.Add(uneUniteVariableAAjouter)

                    ' Entry layout: chars 1-2 give the slot. Next comes either a 4-digit exam type
                    ' in chars 3-6, or a 7-char code in chars 3-9 whose char 8 is "-". After that,
                    ' with the code form moving these 3 chars later, come the colour at char 7,
                    ' iIndex at chars 8-9, and the value from char 10. For example,
                    ' "05001210013.5" gives slot 5, type 12, colour "1", iIndex 0 and value
                    ' "13.5".
                    long_variable = CShort(Val(Mid(r, 1, 2)))
                    max_page = CShort(Int(long_variable / nb_var_page))
                    If nb_page_util < max_page Then nb_page_util = max_page

                    taille_mini = 0

                    ' A "-" at char 8 marks the code form. Its exam type is fixed at 1, and
                    ' num_var_ext is computed with kind 6 from the code with its dash removed, so
                    ' "12345-6" gives 123456.
                    If Mid(r, 8, 1) = "-" Then
                        uneVariableAAjouter.IdExType = 1
                        uneVariableAAjouter.variable.codeVariable = Mid(r, 3, 7)
                        uneVariableAAjouter.num_var_ext = calcul_num_var_ext(6, CInt(uneVariableAAjouter.variable.codeVariable.Replace("-", "")))
                        taille_mini = taille_mini + 3
                    Else
                        uneVariableAAjouter.IdExType = Val(Mid(r, 3, 4))
                        uneVariableAAjouter.variable.codeVariable = ""
                        uneVariableAAjouter.num_var_ext = calcul_num_var_ext(4, uneVariableAAjouter.IdExType)
                    End If

                    ' The new object replaces slot long_variable. Because ts.Item(id).iIndex is
                    ' assigned in maj_var, type_biologie must be a reference type, so the later
                    ' writes to uneVariableAAjouter land in this slot.
                    ts(long_variable) = uneVariableAAjouter
                    maj_var(long_variable)

                    ' Colour, iIndex and value are written after maj_var, so its reset of iIndex
                    ' does not wipe the decoded one.
                    uneVariableAAjouter.couleur = CType(Mid(r, 7 + taille_mini, 1), Char())
                    uneVariableAAjouter.iIndex = CShort(Val(Mid(r, 8 + taille_mini, 2)))

                    If uneVariableAAjouter.variable.uniteVariable.Item(uneVariableAAjouter.indexParcoursLie).numForme = 2 Then
                        uneVariableAAjouter.variable.uniteVariable.Item(uneVariableAAjouter.indexParcoursLie).valeurVariable = Teleservices.StringUtil.VerifSepDeci(Mid(r, 10 + taille_mini))
                    Else
                        uneVariableAAjouter.variable.uniteVariable.Item(uneVariableAAjouter.indexParcoursLie).valeurVariable = Mid(r, 10 + taille_mini)
                    End If
                    uneVariableAAjouter.Etat = "R"

                Next

                ' Redraws the fields once every entry has been decoded.
                maj_masque()

            Case Else
                gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "decomp", s)

        End Select

    End Sub

    ''' <summary>
    ''' Saves the current exam, then turns the screen into a new exam with the same layout of exam
    ''' types and no values or sampling date.
    ''' </summary>
    Sub duplic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles duplic.Click
        Dim n_tmp As Integer
        Dim i As Short

        ' Returns at once when the button is disabled, which maj_bouton does for unsaved records
        ' and for edit mode (f_tampon 3).
        If duplic.Enabled = False Then Exit Sub

        enregistre_Click(enregistre, New System.EventArgs())
        date_preleve.Text = ""
        ' Clears only the values of slots 0-98 and keeps IdExType, so the copy shows the same
        ' exams.
        For i = 0 To 98
            ts(i).variable.uniteVariable.Item(ts(i).indexParcoursLie).valeurVariable = ""
            ts(i).Etat = "R"
        Next i
        ' n_data = 1 marks the screen as a record not yet saved, which is the same value that
        ' frmbio_Activate uses for "init". maj_enr then works from that state.
        n_data = 1
        maj_enr()

        commun_maj_combo_cnom(Me, Nothing)

        n_tmp = n_data
        ' n_data is set to -1 before selitem, as in frmbio_Activate, and the record number kept in
        ' n_tmp is passed as the item to select.
        n_data = -1
        selitem(n_tmp, cnom, 0)

    End Sub

    Sub config_impri()

    End Sub

    ''' <summary>
    ''' Has no Handles clause and runs when frmbio_Load calls it. tampon(0) chooses the record to
    ''' show and the mode kept in f_tampon.
    ''' </summary>
    Private Sub frmbio_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim affic_ante As Integer

        If flg_HPRIM Then Exit Sub

        affic_ante = n_data
        ' n_data holds -2 while init_combo fills the combos, and -1 just before selitem. The
        ' record to show is kept in affic_ante.
        n_data = -2

        ' After a session change, an empty tampon(0) becomes "init", so the first record is shown
        ' instead of the one from the previous session.
        If mem_session <> session Then
            mem_session = session
            If tampon(0) = "" Then tampon(0) = "init"
        End If

        init_combo()

        n_data = -1
        protection.Enabled = True

        Select Case tampon(0)

            ' With an empty tampon(0), the record shown before activation is selected again in
            ' mode 1.
            Case ""
                f_tampon = 1

            Case "init"
                affic_ante = 1
                num_page = 0
                f_tampon = 1

            ' "modif" and "edit" open record tampon(1) in mode 2 or 3. Mode 3 also keeps the
            ' duplicate button disabled.
            Case "modif"
                affic_ante = tampon(1)
                num_page = 0
                f_tampon = 2
            Case "edit"
                affic_ante = tampon(1)
                num_page = 0
                f_tampon = 3
            Case "ok"
                ' "ok" hides the form, but selitem and fin_form_active still run below.
                Me.Hide()

            Case Else

                gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "form_activate", tampon(0))

        End Select

        n_data = -1
        selitem(affic_ante, cnom, 0)
        fin_form_active(Me)
        ' The method exits at the top when flg_HPRIM is set, so this line has an effect only if
        ' one of the calls above set it.
        If flg_HPRIM = True Then Me.Visible = True

    End Sub

    Private Sub frmbio_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate

    End Sub

    Private Sub frmbio_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 keeps only the modifier flags: Shift = 1, Control = 2, Alt =
        ' 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        gestion_clavier(KeyCode, Me)

    End Sub

    Sub frmbio_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim x_ctl As Control
        Dim i As Integer

        ' ts starts empty and is sized by decomp or by label clicks.
        ts = New List(Of Teleservices.CommunBiologie.type_biologie)

        For Each x_ctl In Me.x_resultats.Controls

            ' A control named "_libelle_N" goes into libelle(N). For example, "_libelle_12" gives
            ' Mid from char 10 for 2 chars, "12". Only direct children of x_resultats are scanned.
            If Mid(x_ctl.Name, 1, 9) = "_libelle_" Then
                i = CInt(Mid(x_ctl.Name, 10, Len(x_ctl.Name) - 9))
                AddHandler x_ctl.Click, AddressOf libelle_Click
                AddHandler x_ctl.MouseUp, AddressOf libelle_MouseUp
                libelle(i) = x_ctl
            End If


            If Mid(x_ctl.Name, 1, 8) = "_saisie_" Then
                i = CInt(Mid(x_ctl.Name, 9, Len(x_ctl.Name) - 8))
                AddHandler x_ctl.KeyUp, AddressOf saisie_KeyUp
                AddHandler x_ctl.KeyDown, AddressOf saisie_KeyDown
                AddHandler x_ctl.KeyPress, AddressOf saisie_KeyPress
                AddHandler x_ctl.Enter, AddressOf saisie_Enter
                AddHandler x_ctl.TextChanged, AddressOf saisie_TextChanged
                saisie(i) = x_ctl
            End If

            If Mid(x_ctl.Name, 1, 7) = "_unite_" Then
                i = CInt(Mid(x_ctl.Name, 8, Len(x_ctl.Name) - 7))
                unite(i) = x_ctl
            End If

        Next x_ctl

        ' bio_var stays open for the life of the form and is shared by maj_var and the label
        ' handlers.
        bio_var = db_com.OpenRecordset("bio_base", RecordsetTypeEnum.dbOpenTable, RecordsetOptionEnum.dbReadOnly)

        ' mem_session = 0 makes the first activation treat any non-zero session as a new one.
        mem_session = 0
        f_tampon = 0
        n_data = 0

        fin_form_load(Me, Nothing)

        For i = 0 To ts.Count - 1
            ts(i).Initialize()
        Next

        ' Called directly because frmbio_Activate has no Handles clause.
        frmbio_Activate(Me, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' index is a field position on the current page. Positions past the page, or slots past the
    ''' end of ts, leave the field untouched.
    ''' </summary>
    Sub maj_masque_champ(ByVal index As Short)

        Dim id As Short

        If index < nb_var_page Then
            id = calcul_index(index)
            If id >= ts.Count Then Exit Sub
            Teleservices.CommunBiologie.maj_masque_champ_interne(libelle(index), saisie(index), unite(index), ts.Item(id))
        End If

    End Sub

    ''' <summary>
    ''' Puts the variable chosen in cvariable into the slot behind the clicked label. A variable of
    ''' form 1 is a group, whose param1 gives a member count followed by the member exam types.
    ''' </summary>
    Sub libelle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim index As Short
        Dim id As Short

        index = CShort(Mid(CStr(eventSender.Name), 10, Len(eventSender.Name) - 9))

        ' With saving disabled, nothing is placed and message_bio is shown instead.
        If enregistre.Enabled = False Then
            message_bio()
            Exit Sub
        End If

        If cvariable.SelectedIndex > -1 Then

            Dim nbre_caractere As Short
            Dim i As Short
            Dim j As Short

            Dim param1 As String
            Dim param2 As String
            Dim nbre_colonne As Short
            Dim lig_a_passer As Short

            ' Moves bio_var onto the chosen variable. The fields read next come from that record.
            selenr(VB6.Support.GetItemData(cvariable, cvariable.SelectedIndex), bio_var, Nothing)

            If bio_var.Fields("num_forme").Value = 1 Then

                param1 = bio_var.Fields("param1").Value

                nbre_caractere = baschaine.ExtrNum(param1, 0)
                ' Every slot the group would cover, from its start through start + count, must be
                ' empty. Otherwise the click beeps and aborts before anything in ts changes. Slots
                ' past the end of ts are empty.
                For i = calcul_index(index) To (calcul_index(index) + nbre_caractere)
                    If i >= ts.Count Then Exit For
                    If ts.Item(i).IdExType > 0 Then
                        sp_beep()
                        Exit Sub
                    End If
                Next i

                ' ts grows with empty slots until the target slot exists.
                j = calcul_index(index)
                Do While j >= ts.Count
                    Dim uneVariableAAjouter As New Teleservices.CommunBiologie.type_biologie
                    uneVariableAAjouter.Initialize()
                    Dim uneUniteVariableAAjouter As New DMPLibrary.Tools.CDAReader.uneUniteVariable
                    uneVariableAAjouter.variable.uniteVariable.Add(uneUniteVariableAAjouter)
                    ts.Add(uneVariableAAjouter)
                Loop
                ' The group itself takes the first slot. Its members take the following field
                ' positions, one per member taken from param1.
                ts.Item(j).IdExType = CInt(bio_var.Fields("num").Value)
                ts.Item(j).num_var_ext = calcul_num_var_ext(4, ts.Item(j).IdExType)

                ts.Item(j).couleur = CType("0", Char())
                ts.Item(j).variable.uniteVariable.Item(ts.Item(j).indexParcoursLie).valeurVariable = ""
                maj_var(j)
                maj_masque_champ(index)

                i = 1
                Do While i <= nbre_caractere
                    id = calcul_index(CShort((index + i)))
                    Do While id >= ts.Count
                        Dim uneVariableAAjouter As New Teleservices.CommunBiologie.type_biologie
                        uneVariableAAjouter.Initialize()
                        Dim uneUniteVariableAAjouter As New DMPLibrary.Tools.CDAReader.uneUniteVariable
                        uneVariableAAjouter.variable.uniteVariable.Add(uneUniteVariableAAjouter)
                        ts.Add(uneVariableAAjouter)
                    Loop
                    ' Placement stops at slot 98, the last of the 99 slots.
                    If id > 98 Then Exit Do
                    ts.Item(id).IdExType = CInt(baschaine.ExtrNum(param1, 0))
                    ts.Item(id).num_var_ext = calcul_num_var_ext(4, ts.Item(id).IdExType)
                    ' bio_var now points at the member, so bio_var.Fields("num") further down is
                    ' the member's number, not the clicked variable's.
                    selenr(ts.Item(id).IdExType, bio_var, Nothing)

                    ' A member that is itself a group takes its own slot plus one slot per column.
                    ' For it, only slots holding a type above 1 block placement.
                    If bio_var.Fields("num_forme").Value = 1 Then
                        param2 = bio_var.Fields("param1").Value
                        nbre_colonne = baschaine.ExtrNum(param2, 0)
                        lig_a_passer = CShort((index + i) + 1)
                        For j = calcul_index(lig_a_passer) To calcul_index(CShort((index + i) + nbre_colonne))
                            If j >= ts.Count Then Exit For
                            If ts.Item(j).IdExType > 1 Then
                                sp_beep()
                                Exit Sub
                            End If
                        Next j

                        j = calcul_index(CShort((index + i)))
                        Do While j >= ts.Count
                            Dim uneVariableAAjouter As New Teleservices.CommunBiologie.type_biologie
                            uneVariableAAjouter.Initialize()
                            Dim uneUniteVariableAAjouter As New DMPLibrary.Tools.CDAReader.uneUniteVariable
                            uneVariableAAjouter.variable.uniteVariable.Add(uneUniteVariableAAjouter)
                            ts.Add(uneVariableAAjouter)
                        Loop
                        ts.Item(j).IdExType = CInt(bio_var.Fields("num").Value)
                        ts.Item(j).num_var_ext = calcul_num_var_ext(4, ts.Item(j).IdExType)
                        ts.Item(j).couleur = CType("0", Char())
                        ts.Item(j).variable.uniteVariable.Item(ts.Item(j).indexParcoursLie).valeurVariable = ""
                        maj_var(j)
                        maj_masque_champ(CShort((index + i)))

                        For j = 1 To CInt(nbre_colonne)
                            id = calcul_index(CShort(((index + i) + j)))
                            If id > 98 Then Exit For

                            ts.Item(id).IdExType = CInt(baschaine.ExtrNum(param2, 0))
                            ts.Item(id).num_var_ext = calcul_num_var_ext(4, ts.Item(id).IdExType)
                            ts.Item(id).couleur = CType("0", Char())
                            ts.Item(id).variable.uniteVariable.Item(ts.Item(id).indexParcoursLie).valeurVariable = ""
                            maj_var(id)
                            maj_masque_champ(CShort(((index + i) + j)))
                        Next j
                        ' Advancing i and raising nbre_caractere by the column count makes the
                        ' outer loop continue after the columns, at the next member of param1.
                        i = i + nbre_colonne
                        nbre_caractere = nbre_caractere + nbre_colonne
                    Else
                        ts.Item(id).couleur = CType("0", Char())
                        ts.Item(id).variable.uniteVariable.Item(ts.Item(id).indexParcoursLie).valeurVariable = ""
                        maj_var(id)
                        maj_masque_champ(CShort((index + i)))
                    End If
                    i = i + 1
                Loop
            Else
                id = calcul_index(index)
                Do While id >= ts.Count
                    Dim uneVariableAAjouter As New Teleservices.CommunBiologie.type_biologie
                    uneVariableAAjouter.Initialize()
                    Dim uneUniteVariableAAjouter As New DMPLibrary.Tools.CDAReader.uneUniteVariable
                    uneVariableAAjouter.variable.uniteVariable.Add(uneUniteVariableAAjouter)
                    ts.Add(uneVariableAAjouter)
                Loop

                If id < ts.Count Then

                    ' A slot that already holds a type above 1 is refused with a beep. Empty slots
                    ' and slots of type 1 are overwritten.
                    If ts.Item(id).IdExType > 1 Then
                        sp_beep()
                        Exit Sub
                    End If

                    ts.Item(id).IdExType = CInt(bio_var.Fields("num").Value)
                    ts.Item(id).num_var_ext = calcul_num_var_ext(4, ts.Item(id).IdExType)

                    ts.Item(id).couleur = CType("0", Char())
                    ts.Item(id).variable.uniteVariable.Item(ts.Item(id).indexParcoursLie).valeurVariable = ""
                    maj_var(id)
                    maj_masque_champ(index)

                End If

            End If

        End If

        ' The choice is cleared after each handled click, so the next label click places nothing
        ' until a new variable is chosen. Beep exits return before this line and keep the choice.
        cvariable.SelectedIndex = -1

    End Sub

    Private Sub libelle_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        ' Dividing by &H100000 maps MouseButtons.Left to 1 and Right to 2, so Button = 2 means a
        ' right click.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = bascommun_frm._PixelsToTwipsX(eventArgs.X)
        Dim y As Single = bascommun_frm._PixelsToTwipsY(eventArgs.Y)

        Dim index As Short
        Dim id As Short

        index = CShort(Mid(CStr(eventSender.Name), 10, Len(eventSender.Name) - 9))

        If enregistre.Enabled = False And Button = 2 Then
            message_bio()
            Exit Sub
        End If

        ' A right click with no variable chosen empties the slot by zeroing its exam type and
        ' num_var_ext.
        If Button = 2 And cvariable.SelectedIndex = -1 Then
            id = calcul_index(index)
            ts.Item(id).IdExType = 0
            ts.Item(id).num_var_ext = 0
            maj_var(id)
            maj_masque_champ(index)
        End If

    End Sub

    ''' <summary>
    ''' Applies the common button states first, then the rules specific to this form. Nothing is
    ''' done while flg_maj_ecran is set.
    ''' </summary>
    Sub maj_bouton()

        If flg_maj_ecran = True Then Exit Sub

        commun_maj_bouton(Me)

        ' A record cannot be saved without a sampling date, and printing follows the save button.
        If date_preleve.Text = "" Then enregistre.Enabled = False
        imprime.Enabled = enregistre.Enabled

        ' The curve button needs an existing slot id_courbe with a positive num_var_ext.
        If id_courbe < ts.Count Then
            If ts.Item(id_courbe).num_var_ext > 0 Then
                courbe.Enabled = True
            Else
                courbe.Enabled = False
            End If
        Else
            courbe.Enabled = False
        End If

        If n_data > 1 And f_tampon <> 3 Then
            duplic.Enabled = True
        Else
            duplic.Enabled = False
        End If

        ' The protection box makes the comment and the date read-only.
        bio_com.ReadOnly = protection.Checked
        date_preleve.ReadOnly = protection.Checked

    End Sub

End Class
