' A form that shows one section of a temporary file as read-only text in a fixed-width font. On
' load it scales itself and its controls to the primary screen, centres itself, then calls
' frmTConsult_t_Activate to fill the text box. frmTConsult_t_Activate reads only shared global
' state: the message index compteurGlobal, the coding counter compteurDC, the selected result and
' the per-file offset tables finResult and debutCodage. From these it picks the character range
' and passes it to AffichePourConsult.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmTConsult_t
	Inherits System.Windows.Forms.Form
	
	Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' This routine has no Handles clause; it runs only when frmTConsult_t_Load calls it after the
	''' layout is scaled.
	''' </summary>
	Public Sub frmTConsult_t_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim texte As String
		
        texte = ""
		On Error GoTo GestError
		
		'Si c'est manuel, dans la procédure qui vérifie si le domaine enregistré n'est pas pris
		'en compte, afin de ne pas le prendre en compte, l'adresse du patient (actuellement prise
		'en compte) est concaténée avec la ville du patient. Donc il est nécessaire de retirer
		'celle-ci avant l'affectation du compte rendu dans des variables (bien logique).
		'Ceci est fait uniquement quand on affiche la totalité du compte rendu de facon ordonnée
		If Mid(lesMessTraites, compteurGlobal, 1) <> "O" Then
			' The InStr test keeps repeated runs from appending the postcode and city to the
			' address a second time.
			If InStr(adrPatient, CPPatient & " " & VillePatient, CompareMethod.Text) = 0 Then
				adrPatient = adrPatient & " " & CPPatient & " " & VillePatient
			End If
		End If
		
        ' The range ends just before debutCodage(compteurDC - 1) when the previous result end
        ' differs from that coding start, or when the first result ends after the first coding
        ' start. Otherwise it ends just before finResult(compteurGlobal). And and Or do not
        ' short-circuit here, so every index is evaluated, even the ones for index 0.
        If (compteurGlobal > 1 And liste_str_mess(res_donnees(resulSelect).noFichier).finResult(compteurGlobal - 1) <> liste_str_mess(res_donnees(resulSelect).noFichier).debutCodage(compteurDC - 1)) Or (compteurGlobal = 1 And liste_str_mess(res_donnees(resulSelect).noFichier).finResult(1) > liste_str_mess(res_donnees(resulSelect).noFichier).debutCodage(1)) Then
            If compteurGlobal = 1 Then
                AffichePourConsult(cheminFichierTemporaire, 13, liste_str_mess(res_donnees(resulSelect).noFichier).debutCodage(compteurDC - 1) - 1, texte)
            Else
                ' The start skips 12 characters past the previous result end; for example,
                ' finResult(compteurGlobal - 1) = 200 gives a start of 213. The first section
                ' starts at a fixed 13.
                AffichePourConsult(cheminFichierTemporaire, liste_str_mess(res_donnees(resulSelect).noFichier).finResult(compteurGlobal - 1) + 1 + 12, liste_str_mess(res_donnees(resulSelect).noFichier).debutCodage(compteurDC - 1) - 1, texte)
            End If
        Else
            If compteurGlobal = 1 Then
                AffichePourConsult(cheminFichierTemporaire, 13, liste_str_mess(res_donnees(resulSelect).noFichier).finResult(compteurGlobal) - 1, texte)
            Else
                AffichePourConsult(cheminFichierTemporaire, liste_str_mess(res_donnees(resulSelect).noFichier).finResult(compteurGlobal - 1) + 1 + 12, liste_str_mess(res_donnees(resulSelect).noFichier).finResult(compteurGlobal) - 1, texte)
            End If
        End If
		
		' A monospaced font keeps any column alignment in the text intact.
		tConsult.Font = VB6.FontChangeName(tConsult.Font, "Courier New")
		tConsult.Text = texte
		Exit Sub
		
GestError: 
		' Error 9, a subscript out of range, resumes at the next statement. Any other error is
		' shown in a message box and ends the routine.
		If Err.Number = 9 Then
			Resume Next
		Else
			MsgBox("Erreur " & CStr(Err.Number) & " : " & Err.Description)
		End If
	End Sub
	
	Private Sub frmTConsult_t_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim c As System.Windows.Forms.Control
		
		On Error GoTo GestError
		
		' Sizes are scaled against a 12000 by 9000 twip base. For example, a width of 6000 twips
		' on a 15360-twip screen becomes 6000 / 12000 * 15360 = 7680 twips.
		Me.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
		Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		
		' Each control's size and position get the same ratio, so the layout keeps its
		' proportions.
		For	Each c In Me.Controls
			c.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			c.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
			c.Left = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Left) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			c.Top = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Top) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		Next c
		
		' Only X and Y are specified, so the scaled size is kept while the form is centred.
		Me.SetBounds(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2), bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        frmTConsult_t_Activate(Me, New System.EventArgs())
		Exit Sub
		
GestError: 
        ' The listed errors resume at the next statement so scaling continues past them. Any other
        ' error leaves the routine without a message.
        If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
            Resume Next
        End If
	End Sub
End Class
