' Shared helpers for an MDI application's forms: they centre and rescale forms and controls
' through twip/pixel conversions, open and close forms, and give many record-editing forms one set
' of handlers reached late-bound through an Object parameter. Those forms must expose members such
' as tout, cnom, n_data, enregistre, efface, ajoute and protection, and the handlers coordinate
' through shared flags such as flg_deactive, flg_cnom and flg_HPRIM. Typical lifecycle:
' fin_form_load hides the tout panel, fin_form_activate centres and shows it, and
' fin_form_deactive hides it and saves. Selecting in the cnom combo saves the current record
' before n_data moves to the chosen item's data, and commun_maj_bouton derives button states from
' the selection, n_data and the protection checkbox.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module bascommun_frm
	''' <summary>
	''' Numeric preference identifiers; the sequence skips 75.
	''' </summary>
	Public Const iPref_Alerte_OrdoJour As Short = 70
	Public Const iPref_Alerte_OrdoChronique As Short = 71
	Public Const iPref_Alerte_AutreOrdo As Short = 72
	Public Const iPref_Code_Consult As Short = 73
	Public Const iPref_ImpressionNbMedicament As Short = 74
	Public Const iPref_TestPasTestPrise As Short = 76
	
	''' <summary>
	''' The form is grown first only when t converts to True and the form is Normal: control height
	''' plus 400 twips, width plus 150 twips. The control is then centred in the client area.
	''' Example: client height 600 px, control 400 px gives Top = (600-400)/2 = 100, since the twip
	''' round trip cancels apart from rounding.
	''' </summary>
	Public Sub centre_controle(ByRef c As System.Windows.Forms.Control, ByRef f As System.Windows.Forms.Form, Optional ByRef t As Object = Nothing)
        Dim by_force As Boolean
        ' A missing t stays Nothing and means no resize; any other value goes through CBool, so a
        ' non-boolean string raises here.
        If IsNothing(t) Then by_force = False Else by_force = CBool(t)
		If by_force And f.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            f.Height = CInt(_TwipsToPixelsY(_PixelsToTwipsY(c.Height) + 400))
            f.Width = CInt(_TwipsToPixelsX(_PixelsToTwipsX(c.Width) + 150))
        End If
        ' Centring uses ClientRectangle, not the outer size; a control larger than the client area
        ' gets a negative Top or Left.
        c.Top = CInt(_TwipsToPixelsY((_PixelsToTwipsY(f.ClientRectangle.Height) - _PixelsToTwipsY(c.Height)) / 2))
        c.Left = CInt(_TwipsToPixelsX((_PixelsToTwipsX(f.ClientRectangle.Width) - _PixelsToTwipsX(c.Width)) / 2))
    End Sub
	
	''' <summary>
	''' Closes every open form whose Name differs from both arguments and from "frmagenda"; with
	''' Option Compare Text these comparisons ignore case, and a missing argument matches no name.
	''' </summary>
	Public Sub ferme_form(Optional ByRef ss1 As Object = Nothing, Optional ByRef ss2 As Object = Nothing)
		Dim s1, s2 As String
		If IsNothing(ss1) Then s1 = "" Else s1 = CStr(ss1)
		If IsNothing(ss2) Then s2 = "" Else s2 = CStr(ss2)
		Dim i As Short
		i = 0
		' The index advances only when a form is kept, because closing removes it from OpenForms
		' and the next form slides into the same index; the loop stops when the index reaches the
		' count.
		Do While i <> My.Application.OpenForms.Count
			If My.Application.OpenForms.Item(i).Name <> s1 And My.Application.OpenForms.Item(i).Name <> s2 And My.Application.OpenForms.Item(i).Name <> "frmagenda" Then
				My.Application.OpenForms.Item(i).Close()
			Else
				i = i + 1
			End If
		Loop 
	End Sub


    ''' <summary>
    ''' Shows f in one of three ways: modale missing shows it modeless, with a loading message when
    ''' ctrl_frm_memoire reports False; modale False pumps messages, then shows it modeless; modale
    ''' True shows it as a dialog, then closes it.
    ''' </summary>
    Public Sub iniform(ByRef f As System.Windows.Forms.Form, Optional ByRef num As Object = Nothing, Optional ByRef modale As Object = Nothing)

        Dim sect_oldcursor As System.Windows.Forms.Cursor
        ' The caller's cursor is restored only on the normal exit path.
        sect_oldcursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If IsNothing(num) Then
            mem_f_tag = ""
        Else
            ' Format "0" renders num as a whole number; with num missing the tag is empty and Val
            ' gives 0 for the ctrl_frm_memoire check.
            mem_f_tag = VB6.Format(num, "0")
        End If

        If IsNothing(modale) Then
            On Error GoTo error1
            If ctrl_frm_memoire(CShort(Val(mem_f_tag))) = False Then
                frmvide.t_message.Text = "Chargement d'un nouvel écran  . . ."
                frmvide.lmessage.Visible = True
                frmvide.lmessage.Refresh()
            End If

            'Appel  formulaire        
            f.Tag = mem_f_tag
            f.Show()
            ' The loading message is hidden again once Show returns, whether or not it was made
            ' visible.
            frmvide.lmessage.Visible = False
        Else
            If Not modale Then
                On Error Resume Next
                System.Windows.Forms.Application.DoEvents()
                On Error GoTo error1

                f.Tag = mem_f_tag
                f.Show()
            Else
                On Error Resume Next
                System.Windows.Forms.Application.DoEvents()
                On Error GoTo error1

                f.Tag = mem_f_tag
                ' The handler is switched off before ShowDialog, so errors raised while the dialog
                ' runs go to the caller instead of the retry handler.
                On Error GoTo 0
                f.ShowDialog()
                f.Close()
                ' f is ByRef, so the caller's variable is cleared too; callers must not reuse it
                ' after a modal call.
                f = Nothing
            End If
        End If


        System.Windows.Forms.Cursor.Current = sect_oldcursor
        Exit Sub
' Records the error, reports every error other than number 7 through gestion_arret, bumps mem_min,
' calls ctrl_memoire(f) and then Resume re-executes the failing statement.
error1:
        num_err = Err.Number
        description_err = Err.Description
        If Err.Number <> 7 Then
            gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "iniform", erreur)
        End If
        mem_min = mem_min + 1
        ctrl_memoire(f)
        Resume

    End Sub

	Public Sub message_frm()
		On Error Resume Next
		sp_beep()
		' protection is used both as a control and as a truth value; enabled and set gives the key
		' message, disabled gives the no-rights message, and enabled but unset only beeps.
		If frm_child_courante.protection.Enabled And frm_child_courante.protection Then
			MsgBox("Pour modifier , appuyer sur la clef noire en haut à droite", MsgBoxStyle.Critical)
		Else
			If frm_child_courante.protection.Enabled = False Then
				MsgBox("Vous n'avez pas les autorisations pour modifier ce champ", MsgBoxStyle.Critical)
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Same centring arithmetic as centre_controle, applied to form f2 inside f1's client area;
	''' maximized or minimized forms are left alone.
	''' </summary>
	Public Sub centre_child(ByRef f1 As System.Windows.Forms.Form, ByRef f2 As System.Windows.Forms.Form)
		
		'Centre f2 dans f1
		If f2.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            f2.Top = CInt(_TwipsToPixelsY((_PixelsToTwipsY(f1.ClientRectangle.Height) - _PixelsToTwipsY(f2.Height)) / 2))
            f2.Left = CInt(_TwipsToPixelsX((_PixelsToTwipsX(f1.ClientRectangle.Width) - _PixelsToTwipsX(f2.Width)) / 2))
        End If
    End Sub

    ''' <summary>
    ''' Only MDI children are handled; flg_deactive is True during the automatic save so
    ''' commun_enregistre_click skips the combo refresh. On Error Resume Next lets missing members
    ''' be skipped while the flag is still reset.
    ''' </summary>
    Public Sub fin_form_deactive(ByRef f As Object, ByRef m As System.Windows.Forms.ToolStripMenuItem)
        If f.MdiParent Is Nothing Then
            sp_arret(2, " mdichild=false dans fin_form_deactive")
        Else
            flg_deactive = True
            On Error Resume Next
            'cache l'ecran
            f.tout.Visible = False
            If flg_HPRIM = False Then
                f.enregistre_Click(Nothing, New System.EventArgs())
                f.enregistre.enabled = False
            End If
            flg_deactive = False
        End If
    End Sub
	
	
	Public Sub centre_Form(ByRef frmParent As System.Windows.Forms.Form, ByRef frmChild As System.Windows.Forms.Form)

		'centre frmChild dans frmParent

		' Assume width and height of parent and child are already set to desired value

		Dim X, Y As Object
		' Centres over the parent's outer bounds in screen coordinates. Example: parent Left 800,
		' Width 400, child Width 400 gives X = 800 px; with a 1024 px screen, 800+400 > 1024, so X
		' becomes 624.
		X = _PixelsToTwipsX(frmParent.Left) + (_PixelsToTwipsX(frmParent.Width) - _PixelsToTwipsX(frmChild.Width)) / 2
		If X + _PixelsToTwipsX(frmChild.Width) > _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Then X = _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - _PixelsToTwipsX(frmChild.Width)
		Y = _PixelsToTwipsY(frmParent.Top) + (_PixelsToTwipsY(frmParent.Height) - _PixelsToTwipsY(frmChild.Height)) / 2
		If Y + _PixelsToTwipsY(frmChild.Height) > _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) Then Y = _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - _PixelsToTwipsY(frmChild.Height)
        ' Only X and Y are specified, so the zero width and height passed are ignored and the
        ' child keeps its size; only the right and bottom edges are clamped.
        frmChild.SetBounds(CInt(_TwipsToPixelsX(CDbl(X))), CInt(_TwipsToPixelsY(CDbl(Y))), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
    End Sub
	Public Sub fin_form_load(ByRef f As Object, Optional ByRef flg As Object = Nothing)
		Dim by_force As Short
		' CShort(CBool) gives -1 for True and 0 for False, and a missing flg also gives -1, so
		' omitting it behaves like True.
		If IsNothing(flg) Then by_force = -1 Else by_force = CShort(CBool(flg))
		On Error Resume Next
		f.tout.Visible = False
		If Not f.MdiParent Is Nothing Then
			If by_force Then
				' Only MDI children with by_force set get tout moved to the fixed offset; both
				' child branches set the same back colour.
				f.tout.left = 220
				f.tout.top = 50
			Else
			End If
			f.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
			
		Else
            ' A top-level form with by_force set (including a missing flg) keeps only tout hidden;
            ' explicit False maximizes it, blanks its caption and sets the colour.
            If by_force Then Exit Sub
            f.WindowState = System.Windows.Forms.FormWindowState.Maximized
            System.Windows.Forms.Application.DoEvents()
            f.Text = " "
            f.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        End If
    End Sub

    ''' <summary>
    ''' Empty; calling it has no effect.
    ''' </summary>
    Public Sub fin_form_unload(ByRef f As System.Windows.Forms.Form)

    End Sub
	
	''' <summary>
	''' Counterpart of the hide in fin_form_load and fin_form_deactive: children first clear the
	''' shared buffer, then tout is centred without resizing, save is disabled (frmVarInconnue
	''' excepted, case-insensitively), messages are pumped and tout is shown.
	''' </summary>
	Public Sub fin_form_active(ByRef f As Object)
        If f.MdiParent IsNot Nothing Then
            clear_tampon()
            flg_retour_edit = False
        End If
        On Error Resume Next
        With f
            centre_controle(.tout, f)
            If .name <> "frmVarInconnue" Then .enregistre.enabled = False
            System.Windows.Forms.Application.DoEvents()
            .tout.Visible = True
            .tout.Refresh()
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

    End Sub
	
	''' <summary>
	''' KeyCode is ByRef and set to 0 in both handled branches, so the key counts as consumed even
	''' when nothing was deleted or added; other keys pass through unchanged.
	''' </summary>
	Public Sub commun_cnom_keydown(ByRef f As Object, ByRef KeyCode As Short)
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Delete
                'fonction suppression
                If f.efface.enabled = False Then Exit Sub

                ' Deletion needs the enabled button, f.ctrl_eff_enr to accept, a Yes to the prompt
                ' (default No) and f.eff_enr to succeed before the combo item is removed and
                ' selection returns to index 0.
                If f.ctrl_eff_enr(f.n_data) Then
                    If MsgBox("Confirmez-vous la suppression de cet enregistrement ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Suppression de résultats") = MsgBoxResult.Yes Then
                        If f.eff_enr(f.n_data) Then
                            f.cnom.RemoveItem(f.cnom.selectedindex)
                            f.n_data = -1
                            selitem(0, f.cnom, 0)
                        End If
                    End If
                End If
                KeyCode = 0

            Case System.Windows.Forms.Keys.Insert, 147, 148
                'fonction ajout
                If f.ajoute.enabled Then
                    selitem(-1, f.cnom, -1)
                End If

                KeyCode = 0

        End Select
    End Sub

    ''' <summary>
    ''' Nothing happens while n_data is 1 or less. The combo item whose item data equals n_data gets
    ''' its text refreshed, or a new item is appended when none matches.
    ''' </summary>
    Public Sub commun_maj_combo_cnom(ByRef f As Object, Optional ByRef n_rang As Object = Nothing)
        'affichage de la valeur de f.n_data dans cnom : optimiste
        Dim i As Short
        Dim ip, n_data As Integer
        Dim ir As Short

        If f.n_data <= 1 Then Exit Sub

        If IsNothing(n_rang) Then ir = 0 Else ir = CShort(n_rang)

        On Error GoTo erreur_maj_cnom

        'on rajoute en fin de cascade
        i = f.cnom.items.count
        On Error GoTo 0

        For i = 0 To f.cnom.items.count - 1
            If VB6.GetItemData(f.cnom, i) = f.n_data Then
                Exit For
            End If
        Next i

        'rajoute dans cnom
        If i = f.cnom.items.count Then
            ip = f.cnom.items.add(f.item_combo(f.cnom))
            VB6.SetItemData(f.cnom, ip, f.n_data)

            ' The record number is kept locally because f.n_data is set to -1 before selitem
            ' reselects it.
            n_data = f.n_data
            f.n_data = -1

            'recharge la position
            selitem(n_data, f.cnom, Nothing)
        Else
            VB6.SetItemString(f.cnom, i, f.item_combo(f.cnom))
        End If

erreur_maj_cnom:
    End Sub
	
	''' <summary>
	''' The checkbox starts checked; it is enabled when ctrl_medecin allows, and only then cleared
	''' for a record dated date_jour or for n_data 1. A checked box later disables save, delete and
	''' Administration in commun_maj_bouton.
	''' </summary>
	Public Sub commun_maj_protection(ByRef t As DAO.Recordset, ByRef f As Object)
	
		'maj  protection Variable protection.check le 14-01-2003
		f.protection.checked = True
		f.protection.enabled = ctrl_medecin(t, f.n_data, Nothing)
		If f.protection.enabled Then
			If t.Fields("date").Value = CDate(date_jour) Or f.n_data = 1 Then
				f.protection.checked = False
			End If
		End If
	End Sub
	
	''' <summary>
	''' Saves only while the save button is enabled; during deactivation the combo refresh is
	''' skipped, and maj_ecran runs only when flg is True and no combo click is in progress.
	''' </summary>
	Public Sub commun_enregistre_click(ByRef f As Object, Optional ByRef flg As Object = Nothing, Optional ByRef n As Object = Nothing)
		Dim by_force As Boolean
		If IsNothing(flg) Then by_force = False Else by_force = CBool(flg)
		If f.enregistre.enabled Then
			f.maj_enr()
			If Not flg_deactive Then
				commun_maj_combo_cnom(f, n)
				If by_force And Not flg_cnom Then f.maj_ecran()
			End If
		End If
	End Sub
	
	Public Sub commun_efface_click(ByRef f As Object)
		If Not f.efface.enabled Then Exit Sub
		' 46 is Keys.Delete, so this reuses the confirm-and-delete path of the key handler.
		commun_cnom_keydown(f, 46)
		If flg_HPRIM = False Then
			f.cnom.SetFocus()
		End If
	End Sub
	
	''' <summary>
	''' Previous and start are disabled at or past the last index; next and end are disabled at
	''' index 0, with no selection or with an empty list. Example: five items at index 4 turns
	''' previous and start off and next and end on.
	''' </summary>
	Public Sub commun_maj_bouton(ByRef f As Object)
		On Error Resume Next
		If f.cnom.SelectedIndex >= f.cnom.Items.Count - 1 Then
			f.bouton_doc_debut.enabled = False
			f.bouton_doc_precedent.enabled = False
		Else
			f.bouton_doc_debut.enabled = True
			f.bouton_doc_precedent.enabled = True
		End If
		If f.cnom.SelectedIndex <= 0 Or f.cnom.Items.Count = 0 Then
			f.bouton_doc_fin.enabled = False
			f.bouton_doc_suivant.enabled = False
		Else
			f.bouton_doc_fin.enabled = True
			f.bouton_doc_suivant.enabled = True
		End If
		' Adding is blocked when n_data is 1 or f_tampon is 3.
		f.ajoute.enabled = True
		If f.n_data = 1 Or f.f_tampon = 3 Then
			f.ajoute.enabled = False
		End If
		' Save and delete are both disabled while protection is checked; delete is also disabled
		' for n_data 1.
		f.enregistre.enabled = True
		
		If f.protection.checked = False Then
		Else
			f.enregistre.enabled = False
		End If
		
		f.efface.enabled = True
		If f.protection.checked = False Then
		Else
			f.efface.enabled = False
		End If
		
		If f.n_data = 1 Then
			f.efface.enabled = False
		End If
		'Status imprime
		f.imprime.enabled = True
		' Print mirrors the save state and is also disabled when num_impri_defaut is -1.
		f.imprime.enabled = f.enregistre.enabled
		If num_impri_defaut = -1 Then
			f.imprime.enabled = False
		End If
		
		' Each later test can only turn Administration off: checked protection, disabled save,
		' f_tampon 3 or n_data of 1 or less.
		f.Administration.enabled = True
		If f.protection.checked = False Then
		Else
			f.Administration.enabled = False
		End If
		If f.enregistre.enabled = False Then
			f.Administration.enabled = False
		End If
		If f.f_tampon = 3 Or f.n_data <= 1 Then
			f.Administration.enabled = False
		End If
	End Sub
	
	Public Sub commun_cnom_click(ByRef f As Object)
		' n_data -2 skips the whole handler.
		If f.n_data = -2 Then Exit Sub
		
		'maj des valeurs lors du déroulement du combo
		flg_cnom = True
		If f.n_data > 0 Then
			If Not flg_HPRIM Then
				f.enregistre_Click(Nothing, New System.EventArgs())
			End If
		End If
		flg_cnom = False
		If f.cnom.selectedindex = -1 Then
			f.n_data = 1
		Else
			f.n_data = VB6.GetItemData(f.cnom, f.cnom.selectedindex)
		End If
		
	End Sub
	
	Public Sub commun_ajoute_click(ByRef f As Object)
		
		If f.ajoute.enabled = False Then Exit Sub
		' 147 is one of the values of the Insert case in commun_cnom_keydown, so this runs its add
		' branch.
		commun_cnom_keydown(f, 147)
		
	End Sub
	
        Public Sub commun_aide_keydown(ByRef KeyCode As Short)
            On Error GoTo erreur_dao
            ' Jumps past the handler block; any later error goes to err_dao and Resume retries the
            ' failing statement.
            GoTo suite

erreur_dao:
            err_dao(Err.Number, Err.Description, Nothing)
            Resume

suite:
            ' F2 is handled only when flg_sherpa is set.
            If KeyCode = System.Windows.Forms.Keys.F2 And flg_sherpa = True Then
                ' Fills tampon from the current aide record and the active child's t_aide tag; the
                ' write-back runs only when tampon(0) holds "ok", adding a record when num is 0
                ' and editing it otherwise.
                tampon(0) = "aide"
                tampon(1) = aide.Fields("nom").Value
                tampon(2) = frm_child_courante.t_aide.Tag
                tampon(3) = aide.Fields("liaison").Value
                If tampon(0) = "ok" Then
                    If tampon(0) = "ok" Then
                        If aide.Fields("num").Value = 0 Then
                            addnew_enr(aide, Nothing, Nothing)
                        Else
                            edit_enr(aide, Nothing)
                        End If
                        aide.Fields("num").Value = tampon(2)
                        aide.Fields("nom").Value = tampon(1)
                        aide.Fields("liaison").Value = tampon(3)
                        update_enr(aide, False)
                    End If
                End If
            End If
        End Sub
	
	''' <summary>
	''' Scales the form and its controls by screen size over the i_CWidth and i_CHeight reference
	''' values; primary screens narrower than 15360 twips leave everything unchanged. Example: form
	''' 7680 twips wide, i_CWidth 15360, screen 19200 twips gives 7680/15360*19200 = 9600 twips.
	''' </summary>
	Public Sub Redimensionne(ByRef f1 As System.Windows.Forms.Form, ByRef i_CWidth As Short, ByRef i_CHeight As Short, Optional ByRef i_dec_Y As Short = 0)
        Dim i_life_point As Object
        Dim i_ini_height As Integer

        On Error GoTo error_redim

        'initialise la taille de fnt6 de l ecran
        If _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) < 15360 Then Exit Sub

        'change les unites de la form
        f1.Width = CInt(_TwipsToPixelsX(_PixelsToTwipsX(f1.Width) / i_CWidth * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
        f1.Height = CInt(_TwipsToPixelsY(_PixelsToTwipsY(f1.Height) / i_CHeight * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))

        For Each i_life_point In f1.Controls
            If i_life_point.Name = "Line1" Then
                ' Controls named Line1 have their end points scaled directly by the same ratios.
                i_life_point.X1 = i_life_point.X1 / i_CWidth * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)
                i_life_point.X2 = i_life_point.X2 / i_CWidth * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)
                i_life_point.Y1 = i_life_point.Y1 / i_CHeight * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
                i_life_point.Y2 = i_life_point.Y2 / i_CHeight * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
            Else
                'Label & TextBox

                If i_life_point.Left > 0 Then
                    ' Left is scaled only when positive; controls at or left of zero keep their
                    ' position.
                    i_life_point.Left = _TwipsToPixelsX(Math.Abs(_PixelsToTwipsX(i_life_point.Left)) / i_CWidth * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
                End If

                ' Height is captured before the font grows by two points, so scaling uses the
                ' pre-font height.
                i_ini_height = CInt(_PixelsToTwipsY(i_life_point.Height))

                i_life_point.Font = VB6.FontChangeSize(i_life_point.Font, i_life_point.Font.SizeInPoints + 2)

                'Les lblimage & lblcode decalent automatiquement lorsqu'il font plus de 18 twips en hauteur : on les deplace a taux d'1/8 à la fois

                If VB.Left(i_life_point.Name, 5) <> "Image" Then
                    i_life_point.Width = _TwipsToPixelsX(_PixelsToTwipsX(i_life_point.Width) / i_CWidth * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
                    i_life_point.Height = _TwipsToPixelsY((i_ini_height / i_CHeight * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
                    i_life_point.Top = _TwipsToPixelsY(_PixelsToTwipsY(i_life_point.Top) / i_CHeight * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))

                Else
                    i_life_point.Left = _TwipsToPixelsX(_PixelsToTwipsX(i_life_point.Left) + _PixelsToTwipsX(i_life_point.Width) / i_CWidth * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / 8)
                    i_life_point.Top = _TwipsToPixelsY(_PixelsToTwipsY(i_life_point.Top) + _PixelsToTwipsX(i_life_point.Width) / i_CWidth * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / 8)
                End If
            End If
        Next i_life_point

        Exit Sub

error_redim:
        ' Any control property that fails is skipped and the loop continues with the next
        ' statement.
        Resume Next

    End Sub
    ''' <summary>
    ''' Every twip/pixel conversion in the module goes through these four wrappers over the VB6
    ''' compatibility functions.
    ''' </summary>
    Public Function _PixelsToTwipsX(ByVal x As Double) As Double
        Return VB6.PixelsToTwipsX(x)
    End Function
    Public Function _PixelsToTwipsY(ByVal y As Double) As Double
        Return VB6.PixelsToTwipsY(y)
    End Function
    Public Function _TwipsToPixelsX(ByVal x As Double) As Double
        Return VB6.TwipsToPixelsX(x)
    End Function
    Public Function _TwipsToPixelsY(ByVal y As Double) As Double
        Return VB6.TwipsToPixelsY(y)
    End Function
End Module
