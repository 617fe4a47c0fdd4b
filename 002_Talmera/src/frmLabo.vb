' Provides a dialog for adding a laboratory (name plus optional password) to the HPRIM laboratory
' table, or for changing the password of a laboratory already selected in another form. Shared
' flags choose the mode: ajoutLabo means add, flg_frmHPRIM picks which form's selection is used,
' and impossDecrypt shows nomLabo locked. Load scales and centres the form, then calls
' frmLabo_Activate to fill the fields. Saving validates the input, builds and runs one SQL
' statement, then reuses the return handler to close, reset and refresh the list. Option Compare
' Text makes the string comparisons here ignore case, including the password confirmation check.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmLabo
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set at the start of every save attempt, even one that stops at validation, so the next
	''' return refreshes the list in frmParametres; cleared after that refresh.
	''' </summary>
	Dim enrg As Boolean
	
	Private Sub boutonEnr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEnr.Click
		
		On Error GoTo LabelErr
		
		enrg = True
		
		If ajoutLabo And TextNomLabo.Text = "" Then
			MsgBox("Veuillez renseigner le nom du laboratoire.", MsgBoxStyle.Exclamation)
			TextNomLabo.Focus()
			Exit Sub
		End If
		
		If TextConfirmMDP.Text <> TextMDP.Text Then
			MsgBox("Le mot de passe n'a pas été correctement validé.", MsgBoxStyle.Exclamation)
			TextConfirmMDP.Text = ""
			TextMDP.Focus()
			Exit Sub
		End If
		
		If ajoutLabo = True Then
			If MsgBox("Voulez-vous vraiment ajouter ce laboratoire?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
				TextNomLabo.Focus()
				Exit Sub
			End If
			
			' With an empty password the mDP column is left out of the insert.
			If TextMDP.Text <> "" Then
				' Doubling quotes keeps a value inside its SQL literal: Lab "X" becomes "Lab
				' ""X""".
				RequeteSQL = "INSERT INTO [" & nomTableLaboHPRIM & "] (nomLabo, mDP) " & "VALUES (""" & Replace(TextNomLabo.Text, """", """""") & """, """ & Replace(TextMDP.Text, """", """""") & """);"
			Else
				RequeteSQL = "INSERT INTO [" & nomTableLaboHPRIM & "] (nomLabo) " & "VALUES (""" & Replace(TextNomLabo.Text, """", """""") & """);"
			End If
		End If
		
		If ajoutLabo = False Then
			If MsgBox("Voulez-vous vraiment modifier le mot de passe associé à ce laboratoire?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
				TextMDP.Focus()
				Exit Sub
			End If
			
			' Same choice of selection source as frmLabo_Activate, so the row updated is the row
			' that was loaded.
			If flg_frmHPRIM = True Then
				RequeteSQL = "UPDATE [" & nomTableLaboHPRIM & "] SET mDP = """ & Replace(TextMDP.Text, """", """""") & """ WHERE num = " & listeLabo(frmHPRIM2.laboSelect).numLabo & ";"
			Else
				RequeteSQL = "UPDATE [" & nomTableLaboHPRIM & "] SET mDP = """ & Replace(TextMDP.Text, """", """""") & """ WHERE num = " & listeLabo(frmParametres.laboSelect).numLabo & ";"
			End If
		End If
		
		baseHPRIM.Execute(RequeteSQL)
		
		' Reuses the return handler to close the dialog, clear the fields and refresh the list.
		boutonRetour_Click(boutonRetour, New System.EventArgs())
		
		Exit Sub
LabelErr: 
		Traite_Erreur("boutonEnr_Click")
	End Sub
	
	Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
		' Close ends ShowDialog as Hide does; under Mono a dialog ended by Hide leaves the other forms disabled.
		Me.Close()
		' Edit mode is restored as the default for the next opening.
		ajoutLabo = False
		TextNomLabo.Enabled = True
		TextNomLabo.Text = ""
		TextMDP.Text = ""
		TextConfirmMDP.Text = ""
		If enrg = True Then
			frmParametres.afficheLaboHPRIM()
			enrg = False
		End If
		
		impossDecrypt = False
	End Sub
	
	''' <summary>
	''' Not bound to any event; frmLabo_Load calls it. In edit mode it loads the selected row and
	''' locks the name, because only the password is updated.
	''' </summary>
	Private Sub frmLabo_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Dim RS_DAO As DAO.Recordset
		
		On Error GoTo LabelErr
		
		If ajoutLabo = False Then
			
			If flg_frmHPRIM = True Then
				
				RequeteSQL = "SELECT * FROM [" & nomTableLaboHPRIM & "] WHERE num = " & listeLabo(frmHPRIM2.laboSelect).numLabo & ";"
			Else
				
				RequeteSQL = "SELECT * FROM [" & nomTableLaboHPRIM & "] WHERE num = " & listeLabo(frmParametres.laboSelect).numLabo & ";"
			End If
			
			RS_DAO = baseHPRIM.OpenRecordset(RequeteSQL)
			
			' Both EOF and BOF mean no matching row, so the fields keep their current text.
			If RS_DAO.EOF And RS_DAO.BOF Then
				RS_DAO.Close()
				RS_DAO = Nothing
				Exit Sub
			Else
				TextNomLabo.Text = RS_DAO.Fields("nomLabo").Value
				' A null password is tested first, before any string comparison on it.
				If RS_DAO.Fields("mDP").Value Is System.DBNull.Value Then
					TextMDP.Text = ""
				Else
					If RS_DAO.Fields("mDP").Value <> "" Then
						TextMDP.Text = RS_DAO.Fields("mDP").Value
					Else
						TextMDP.Text = ""
					End If
				End If
			End If
			RS_DAO.Close()
			RS_DAO = Nothing
			
			TextNomLabo.Enabled = False
		End If
		
		If impossDecrypt = True Then
			TextNomLabo.Enabled = False
			TextNomLabo.Text = nomLabo
			impossDecrypt = False
		End If
		
		Exit Sub
LabelErr: 
		' A type mismatch (error 13) skips only the failing statement.
		If Err.Number = 13 Then
			Resume Next
		End If
		Traite_Erreur("frmLabo_Activate")
		On Error Resume Next
		If Not RS_DAO Is Nothing Then
			RS_DAO.Close()
			RS_DAO = Nothing
		End If
	End Sub
	
	Private Sub frmLabo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim C As System.Windows.Forms.Control
		
		On Error GoTo LabelErr
		
		' Scales against a 12000×9000-twip design: at 15 twips per pixel, a 1920-pixel screen is
		' 28800 twips, so a 6000-twip width becomes 14400 twips (960 pixels).
		Me.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width))
		Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height))
		
		' Only direct children of the form are scaled, by the same ratios.
		For	Each C In Me.Controls
			C.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(C.Width) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width))
			C.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(C.Height) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height))
			C.Left = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(C.Left) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width))
			C.Top = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(C.Top) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height))
		Next C
		
		' Only X and Y are applied, so the scaled size is kept while the form is centred.
		Me.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2)), CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2)), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
		frmLabo_Activate(Me, New System.EventArgs())
		
		Exit Sub
LabelErr: 
		' These error numbers skip just the failing statement; any other error ends Load with no
		' message.
		If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
			Resume Next
		End If
	End Sub
	
End Class
