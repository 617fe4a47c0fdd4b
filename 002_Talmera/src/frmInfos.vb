' Collects the main user's name, first name, phone and practice name during setup, checks them,
' and writes them to row num = 1 of the code table in baseHPRIM. In mode_teltarex, loading
' pre-fills the name from medecin_base, and Continue accepts only a name pair found there among
' non-cancelled records. Otherwise, Continue makes that user the only entry in medecins and saves
' it to Talmera.ini. On load, the form and its controls are rescaled to the primary screen and
' centred.
Option Compare Text
Option Strict Off
Option Explicit On

Friend Class frmInfos
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Doubles each double quote so the text can sit inside a double-quoted SQL literal, e.g. Dr
	''' "Jo" becomes Dr ""Jo"".
	''' </summary>
	Private Function EchapperSQL(ByVal texte As String) As String
		Return Replace(texte, """", """""")
	End Function
	
	Private Sub boutonContinuer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonContinuer.Click
		
		' Or evaluates all four tests, and any single empty field stops here before anything is
		' written.
		If nom_util_principal.Text = "" Or prenom_util_principal.Text = "" Or tel_comm.Text = "" Or nom_cabinet.Text = "" Then
			MsgBox("Veuillez renseigner TOUS les champs.", MsgBoxStyle.Critical)
			nom_util_principal.Focus()
			Exit Sub
		End If
		
		If mode_teltarex Then
			' Only records with annule = FALSE count, and both nom and prenom must match.
			RequeteSQL = "SELECT num FROM medecin_base WHERE annule = FALSE And nom = """ & EchapperSQL(nom_util_principal.Text) & """ And prenom = """ & EchapperSQL(prenom_util_principal.Text) & """;"
			Dim rs As DAO.Recordset = base_com.OpenRecordset(RequeteSQL)
			If rs.RecordCount = 0 Then
				MsgBox("Erreur de saisie : l'identité fournie ne correspond à aucun utilisateur répertorié dans Teltarex.", MsgBoxStyle.Critical)
				nom_util_principal.Focus()
				rs.Close()
				Exit Sub
			End If
			rs.Close()
		End If
		
		' A length other than 10 only asks for confirmation; answering Yes stores the number as
		' typed.
		If Len(tel_comm.Text) <> 10 Then
			If MsgBox("Le numéro de téléphone n'a pas 10 chiffres. Confirmez-vous?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
				tel_comm.Focus()
				Exit Sub
			End If
		End If
		
		' Both updates touch only the row with num = 1; the table name comes from nomTableCode
		' inside brackets and is not escaped.
		RequeteSQL = "UPDATE [" & nomTableCode & "] SET nom = """ & EchapperSQL(nom_util_principal.Text) & """, prenom = """ & EchapperSQL(prenom_util_principal.Text) & """, noTel = """ & EchapperSQL(tel_comm.Text) & """ WHERE num = 1;"
		baseHPRIM.Execute(RequeteSQL)
		
		RequeteSQL = "UPDATE [" & nomTableCode & "] SET cabinet = """ & EchapperSQL(nom_cabinet.Text) & """ WHERE num = 1;"
		baseHPRIM.Execute(RequeteSQL)
		
		' The list is rebuilt with one doctor; ReDim medecins(1) gives indices 0 and 1, only index
		' 1 is filled, and the INI entry is key "medecin1" with value "nom,prenom" in section
		' Cabinet.
		If Not mode_teltarex Then
			nb_medecins = 1
			ReDim medecins(nb_medecins)
			medecins(nb_medecins).nom_med = nom_util_principal.Text
			medecins(nb_medecins).prenom_med = prenom_util_principal.Text
			medecins(nb_medecins).pos = 1
			AddToINI("Cabinet", "medecin" & CStr(nb_medecins), nom_util_principal.Text & "," & prenom_util_principal.Text, chemin & "\Talmera.ini")
		End If
		
		' Close ends ShowDialog as Hide does; under Mono a dialog ended by Hide leaves the other forms disabled.
		Me.Close()
		
	End Sub
	
	Private Sub boutonQuitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonQuitter.Click
		
		' Yes shows a warning and then End stops the whole program at once.
		If MsgBox("Si vous quittez maintenant, vous ne pourrez pas utiliser Talmera." & vbCrLf & "Voulez-vous vraiment quitter?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
			Exit Sub
		Else
			MsgBox("L'installation n'est pas terminée.", MsgBoxStyle.Exclamation)
			End
		End If
		
	End Sub
	
	Private Sub frmInfos_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim rs As DAO.Recordset
		Dim c As System.Windows.Forms.Control
		On Error GoTo PB
		
		' Sizes assume a 12000 by 9000 twip design; a 6000-twip-wide form on a screen 15360 twips
		' wide becomes 6000 / 12000 * 15360 = 7680 twips.
		Me.Width = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
		Me.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
		For Each c In Me.Controls
			c.Width = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
			c.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
			c.Left = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Left) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
			c.Top = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Top) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
		Next c
		' Only the location changes: left = (screen width - form width) / 2, and top likewise.
		Me.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2)), CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.Location)
		
		If mode_teltarex Then
			' Takes the non-cancelled row with the lowest num that is a multiple of 100; with no
			' such row, MoveFirst raises an error that the handler does not resume, so the fields
			' stay blank.
			RequeteSQL = "SELECT nom, prenom FROM medecin_base WHERE num MOD 100 = 0 And annule = FALSE ORDER BY num ASC;"
			rs = base_com.OpenRecordset(RequeteSQL)
			rs.MoveFirst()
			nom_util_principal.Text = rs.Fields("nom").Value
			prenom_util_principal.Text = rs.Fields("prenom").Value
			rs.Close()
			rs = Nothing
		End If
		
		Exit Sub
		
PB: 
		
		' Only these four error numbers resume at the next statement; any other error ends the
		' load silently.
		If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
			Resume Next
		End If
		
	End Sub
	
	
	Private Sub tel_comm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tel_comm.KeyPress
		' Backspace and digits pass; any other key becomes Chr(0) and is marked Handled so it is
		' not inserted.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii <> 8 Then
			If KeyAscii < Asc("0") Or KeyAscii > Asc("9") Then
				KeyAscii = 0
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
End Class
