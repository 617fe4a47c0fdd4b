' Handles entry in a paged grid of text boxes, each bound to an entry of ts (the box index plus
' num_page times nb_var_page), and in the cvariable combo box. KeyPress filters typing by
' protection, date_preleve and the field's numForme. TextChanged then writes the text into the
' linked variable's valeurVariable and, for numeric fields, picks a colour code from the lower and
' upper norms kept in Item(1) and Item(2). KeyDown lets the user set the colour code directly with
' F1 to F8, or step through Item entries with the arrows, then redraws the box with init_saisie.
' Each edit path sets Etat to "R" on the entry.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmbio
	Inherits System.Windows.Forms.Form
	'-----------------------------------------------------------------------------
	' Nom           : saisie_TextChanged
	' Role          : saisie d'une donnée dans la base biologique
	'-----------------------------------------------------------------------------
	
	Public Sub saisie_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short
		Dim i, nb As Short
        Dim s As String
        Dim xs, xs_min, xs_max As Double
        Dim e As Exception
		
        ' The box index is read from the control name from its ninth character onward, so every
        ' box in the saisie array must be named with an eight-character prefix followed by its
        ' number.
        Index = CShort(Mid(eventSender.Name, 9, Len(eventSender.Name) - 8))
        Try
            ' Converts the on-page index into the index in ts; boxes past the last entry of ts are
            ' ignored by the check below.
            i = calcul_index(Index)

			If i >= ts.Count Then
				Exit Sub
			End If

            With ts(i)
                ' numForme selects the handling: 2 is numeric and gets the norm check; 1, 3, 4, 5
                ' and 0 only store the text; any other value calls gestion_arret, and the text is
                ' still stored afterwards.
                Select Case .variable.uniteVariable(.indexParcoursLie).numForme

                    Case 2  'numerique
                        xs = 0
                        If Len(saisie(Index).Text) > 0 Then
                            ' The text is passed through verif_sep_deci; when that returns an
                            ' empty string the box is emptied, which raises TextChanged again.
                            s = verif_sep_deci(saisie(Index).Text)
                            If Len(s) > 0 Then
                                ' A value typed as a bare separator gets a leading "0". Assigning
                                ' Text raises this handler again for the new text, so this pass
                                ' exits, and 9999 puts the caret at the end because SelectionStart
                                ' is limited to the text length.
                                If Strings.Left(s, 1) = sep_deci Then
                                    saisie(Index).Text = "0" & s
                                    saisie(Index).SelectionStart = 9999
                                    Exit Sub
                                End If
                            Else
                                saisie(Index).Text = s
                            End If
                            ' Text that still isn't numeric counts as 0 for the norm check.
                            If IsNumeric(s) Then
                                xs = CDbl(s)
                            Else
                                xs = 0
                            End If
                        End If
						' controle de la valeur saisie par rapport aux normes associées
                        xs_min = 0
                        xs_max = 0
                        ' Item(1) and Item(2) hold a one-character colour code followed by the
                        ' lower or upper bound; a missing or unconvertible bound stays 0 because
                        ' the exception is swallowed.
                        Try
                            If Mid(.Item(1), 2) <> "" Then
                                s = Mid(.Item(1), 2)
                                xs_min = verif_sep_deci(s)
                            End If
                        Catch e
                        End Try
                        Try
                            If Mid(.Item(2), 2) <> "" Then
                                s = Mid(.Item(2), 2)
                                xs_max = verif_sep_deci(s)
                            End If
                        Catch e
                        End Try
                        ' With both bounds at 0 the colour is left as it was. Example: Item(1) "2"
                        ' then 10 and Item(2) "5" then 20: a value of 8 gives colour "2", 25 gives
                        ' "5" and 15 gives "0".
                        If xs_min <> 0 Or xs_max <> 0 Then
                            If xs < xs_min Then
                                .couleur = Strings.Left(.Item(1), 1)
                            ElseIf xs > xs_max Then
                                .couleur = Strings.Left(.Item(2), 1)
                            Else
                                .couleur = "0"
                            End If
                        End If

                    Case 1  'alphanumerique
                    Case 3 'date

                    Case 4, 5

                    Case 0

                    Case Else
                        gestion_arret(ActiveForm.Name, "change", CShort(2))
                End Select

                ' Every form, including unknown ones, ends with the raw box text stored as the
                ' variable's value.
                .variable.uniteVariable(.indexParcoursLie).valeurVariable = saisie(Index).Text

                ' The colour code is read with Val, so a non-numeric code gives 0; it indexes
                ' color8 for the OLE colour of the text.
                saisie(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Teleservices.CommunBiologie.color8(CInt(Val(.couleur))))
				' modif. etat
                .Etat = "R"
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
		
	End Sub
	
	
	'------------------------------------------------------------------------------
	' Nom           : saisie_Enter
	' Role          : gerer le focus lors de la saisie des données variables
	'------------------------------------------------------------------------------
	
	Public Sub saisie_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short
		
		Index = CShort(Mid(eventSender.Name, 9, Len(eventSender.Name) - 8))
		' id_courbe records which ts entry has the focus, and the box becomes read-only while
		' protection is checked.
		id_courbe = calcul_index(Index)
        saisie(Index).ReadOnly = protection.Checked
		' pas de changement de couleur car le focus n'est pas mis....
	End Sub
	
	'------------------------------------------------------------------------------
	' Role      calcule l'index de la donnée biologique variable(0 à 32)
	'in         : int de l'index du tableau de saisie (0 à 32) dans la page de saisie
	'out        : int index dans tb pour plusieiurs pages de saisie
	'------------------------------------------------------------------------------
	Private Function calcul_index(ByRef i As Short) As Short
        ' Example: with num_page 2 and nb_var_page 10, box 3 maps to entry 23.
        calcul_index = i + (num_page * nb_var_page)
	End Function
	
	
	'-----------------------------------------------------------------------------
	' Nom           : saisie_KeyDown
	' Role          : saisie d'une donnée avec affichage couleur des seuils
	'-----------------------------------------------------------------------------
	
	' saisie de valeurs par selection du numero du couleur dans le tableau de score

	Public Sub saisie_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index, idx, nitem, idxc As Short
		
		Index = CShort(Mid(eventSender.Name, 9, Len(eventSender.Name) - 8))
        idx = calcul_index(Index)
		
		Select Case KeyCode
            ' F1 to F8 map to colour codes 0 to 7. For example, F3 gives "2".
            Case System.Windows.Forms.Keys.F1 To System.Windows.Forms.Keys.F8 ' touche F1 à F8 : saisie d'une donnee couleur
                ts(idx).couleur = VB6.Format(KeyCode - System.Windows.Forms.Keys.F1, "0")
                saisie(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Teleservices.CommunBiologie.color8(CInt(Val(ts(idx).couleur))))
                KeyCode = 0
			Case System.Windows.Forms.Keys.Down ' fleche bas
				' Down and Up act only on form 4 fields. They step iIndex through Item(1) to
				' Item(nbitem) without wrapping and take the colour from the chosen item's first
				' character.
				idxc = ts(idx).iIndex + 1
				If idxc <= ts(idx).nbitem And ts(idx).variable.uniteVariable(ts(idx).indexParcoursLie).numForme = 4 Then
					ts(idx).iIndex = idxc
					ts(idx).couleur = Strings.Left(ts(idx).Item(idxc), 1)
                End If
                KeyCode = 0
            Case System.Windows.Forms.Keys.Up ' fleche haut
                idxc = ts(idx).iIndex - 1
                If idxc >= 1 And ts(idx).variable.uniteVariable(ts(idx).indexParcoursLie).numForme = 4 Then
                    ts(idx).iIndex = idxc
                    ts(idx).couleur = Strings.Left(ts(idx).Item(idxc), 1)
                End If
                KeyCode = 0
            ' Delete clears the stored value, sets colour "0" and forgets the chosen item.
            Case System.Windows.Forms.Keys.Delete ' suppr
                ts(idx).variable.uniteVariable(ts(idx).indexParcoursLie).valeurVariable = ""
                ts(idx).couleur = "0" 'couleur blanche
                ts(idx).iIndex = 0
                KeyCode = 0
			' Return is turned into a Tab so focus moves to the next control.
			Case System.Windows.Forms.Keys.Return ' entrée
				System.Windows.Forms.SendKeys.Send("{tab}")
				KeyCode = 0
			' Backspace clears the stored value only when an item had been chosen with the arrows.
			Case System.Windows.Forms.Keys.Back ' retour arrière
				If ts(idx).iIndex > 0 Then
					ts(idx).iIndex = 0
					ts(idx).variable.uniteVariable(ts(idx).indexParcoursLie).valeurVariable = ""
				End If
			' Any other key drops the item choice, and a colour of "9" is reset to "0".
			Case Else
				ts(idx).iIndex = 0
				' si la donnée n'a pas de couleur , aucune couleur
                If ts(idx).couleur = "9" Then ts(idx).couleur = "0"
        End Select
		' refresh du champ
		Teleservices.CommunBiologie.init_saisie(saisie(Index), ts(calcul_index(Index)))
        ' Etat is set to "R" after every key, including keys that changed nothing.
        ts(idx).Etat = "R"
	End Sub
	
	'------------------------------------------------------------------------------
	' Role      saisie d'une donnée avec affichage couleur des seuils
	'------------------------------------------------------------------------------
	Public Sub saisie_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
    Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim idx, Index As Short
		
		Index = CShort(Mid(eventSender.Name, 9, Len(eventSender.Name) - 8))
				
        ' All typing is refused while protection is checked or date_preleve is empty.
        If protection.Checked Or date_preleve.Text = "" Then
            KeyAscii = 0
		Else
			idx = calcul_index(Index)
			If idx >= ts.Count Then
				Exit Sub
			End If
			
			Select Case ts(idx).variable.uniteVariable(ts(idx).indexParcoursLie).numForme
				Case 2  'numerique post virgule
					' Numeric fields hand the key filtering to num_keypress.
					num_keypress(saisie(Index), KeyAscii, Nothing)
				Case 3 'date
					' In a date field, "j" or "J" replaces the text with date_jour, and the key
					' itself is dropped.
					If KeyAscii = Asc("j") Or KeyAscii = Asc("J") Then
						saisie(Index).Text = date_jour
						KeyAscii = 0
					End If
					' Apart from that shortcut, only digits, "/" (47) and Backspace (8) pass.
					If (KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> 47 And KeyAscii <> 8 Then KeyAscii = 0
			End Select
			' A box with the GrisClair background takes no typed characters, whatever its form.
			If System.Drawing.ColorTranslator.ToOle(saisie(Index).BackColor) = GrisClair Then KeyAscii = 0
		End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A zeroed key is marked Handled so the text box discards it.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
		End If
	End Sub
	
	'-----------------------------------------------------------------------------
	' Nom           : saisie_GotFocus
	' Role          : gestion de la saisie sensitive
	'-----------------------------------------------------------------------------
	
	Public Sub saisie_GotFocus(ByVal Index As Integer)
		
		id_courbe = calcul_index(Index)
        ' Unlike saisie_Enter, this disables the box instead of making it read-only when
        ' protection is checked.
        saisie(Index).Enabled = Not protection.Checked
	End Sub
	
	'-----------------------------------------------------------------------------
	' Nom           : t_aide_LostFocus
	' Role          : gestion de l'aide sensitive
	'-----------------------------------------------------------------------------
	
	Private Sub t_aide_LostFocus()
		
		' The help text box is hidden as soon as it loses focus.
		t_aide.Visible = False
	End Sub
	
	' Exit button
	Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
	End Sub
	
	'-----------------------------------------------------------------------------
	' Nom           : enregistre_Click
	' Role          : evenement click sur bouton enregistre
	'-----------------------------------------------------------------------------
	
	Public Sub enregistre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
		
		' Saving is delegated to commun_enregistre_click with this form and no other arguments.
		Call commun_enregistre_click(Me, Nothing, Nothing)
	End Sub

    Private Sub cvariable_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cvariable.Enter
        ' Entering the combo while protected, or with date_preleve empty, shows message_bio.
        If protection.Checked Or date_preleve.Text = "" Then
            message_bio()
        End If
    End Sub

    Public Sub cvariable_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cvariable.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Only the text before the caret is used as the search prefix.
        Dim p As Short = cvariable.SelectionStart
        Dim s As String = Mid(cvariable.Text, 1, p)
        Dim t As String
        If p > 0 Then
            ' rbionom is given the uppercase prefix and the combo, and the item count afterwards
            ' decides the colour.
            Call rbionom(UCase(s), cvariable)
            If cvariable.Items.Count = 0 Then
                ' No match leaves the typed text shown in red. A match selects the first
                ' entry in black.
                cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(Rouge)
                cvariable.Text = s
            ElseIf EffaceAccent(VB6.GetItemString(cvariable, 0)).Replace("[", "").Replace("]", "") Like EffaceAccent(s).Replace("[", "").Replace("]", "") & "*" Then
                cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(Noir)
                cvariable.SelectedIndex = 0
            Else
                cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(Rouge)
                cvariable.Text = s
            End If
            ' The caret goes back to where the user was typing, so after a match the completed
            ' part of the item follows the caret.
            cvariable.SelectionStart = p
        Else
            cvariable.ForeColor = System.Drawing.ColorTranslator.FromOle(Noir)
        End If
    End Sub

End Class
