' Lets the user browse to a folder, and the form's caption decides where the result goes. OK
' passes LabelChemin to frmKermit_R2 for one caption and reopens frmOptions for another, while
' Cancel may end the program, clear the path or return to the same forms. LabelChemin always
' follows Dossier.Path through its Change event, so every path change goes through Dossier. Hiding
' the form sets reinitDossier, and the next activation then resets the folder to c:\.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmChoixRep
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True by Cancel and to False by OK under most captions, so callers can tell how the
    ''' dialog closed.
    ''' </summary>
    Public cr_annul As Boolean
    Private reinitDossier As Boolean = True

    Private Sub boutonAnnul_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonAnnul.Click
        cr_annul = True
        ' The caption is only partly matched here, so any caption containing this text ends the
        ' whole application.
        If InStr(Me.Text, "Recherche de la base ") > 0 Then End
        If Me.Text = "Détermination du dossier de récupération en mode HPRIM" Then
            LabelChemin.Text = ""
        End If
        If Me.Text = "Détermination du dossier de récupération en mode BioServeur" Then
            LabelChemin.Text = ""
        End If
        If Me.Text = "Choix du dossier de récupération" Then frmKermit_R2.Show()
        If Me.Text = "Emplacement de la base HPRIM" Then frmOptions.Show()
        Me.Hide()
	End Sub
	
	Private Sub boutonNouvDoss_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonNouvDoss.Click
		Dim cr As String
		
		cr = InputBox("Entrez le nom du nouveau dossier:") 
		If cr = "" Then Exit Sub
		On Error GoTo L0
		' A three-character path is a drive root such as "c:\" that already ends in a backslash.
		' "c:\" plus "data" gives "c:\data", while "c:\temp" gives "c:\temp\data".
		If Len(LabelChemin.Text) = 3 Then
			MkDir(LabelChemin.Text & cr)
			LabelChemin.Text = LabelChemin.Text & cr
			System.Windows.Forms.Application.DoEvents()
		Else
			MkDir(LabelChemin.Text & "\" & cr)
			LabelChemin.Text = LabelChemin.Text & "\" & cr
			System.Windows.Forms.Application.DoEvents()
		End If
		' Assigning Dossier.Path raises Dossier_Change, which brings Fichier back into step with
		' the new folder.
		Dossier.Path = LabelChemin.Text
		Exit Sub
' A failed MkDir, such as a duplicate or invalid name, lands here and leaves the path unchanged.
L0:
		MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Erreur!")
	End Sub
	
	Private Sub boutonOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonOK.Click
        ' Under this caption cr_annul keeps whatever value it had before.
        If Me.Text <> "Recherche de la base" Then cr_annul = False
        If Me.Text = "Choix du dossier de récupération" Then
            frmKermit_R2.nomRep.Text = LabelChemin.Text
            frmKermit_R2.Show()
        End If
        If Me.Text = "Emplacement de la base HPRIM" Then frmOptions.Show()
        Me.Hide()
    End Sub

    Private Sub Dossier_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dossier.Change
        Fichier.Path = Dossier.Path
        LabelChemin.Text = Dossier.Path
    End Sub

    ''' <summary>
    ''' Drive and folder go back to c:\ on the first activation after the form is shown.
    ''' </summary>
    Private Sub frmChoixRep_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        On Error Resume Next
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        label_info.Width = Me.Width
        ' The flag stops each later activation from throwing away the user's browsing, and any
        ' error in these steps is skipped.
        If reinitDossier Then
            Lecteur.Drive = "c"
            Dossier.Path = "c:\"
            reinitDossier = False
        End If
    End Sub

    Private Sub frmChoixRep_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then reinitDossier = True
    End Sub

    Private Sub frmChoixRep_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim controle As Control

        On Error GoTo L1
        'Autres redimensionnements
        Me.Width = (_TwipsToPixelsX(_PixelsToTwipsX(Me.Width) / 12000 * _PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
        Me.Height = (_TwipsToPixelsY(_PixelsToTwipsY(Me.Height) / 9000 * _PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))
        For Each controle In Me.Controls
            controle.Width = (_TwipsToPixelsX(_PixelsToTwipsX(controle.Width) / 12000 * _PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
            controle.Height = (_TwipsToPixelsY(_PixelsToTwipsY(controle.Height) / 9000 * _PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))
            controle.Left = (_TwipsToPixelsX(_PixelsToTwipsX(controle.Left) / 12000 * _PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
            controle.Top = (_TwipsToPixelsY(_PixelsToTwipsY(controle.Top) / 9000 * _PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))
        Next
        ' The scaled form size is then replaced so that the form fills the main window minus
        ' Picture1's height.
        Me.Width = MDIPrincipal.Width
        Me.Height = (_TwipsToPixelsY(_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height)))
        ' The form is centred in that area, and SSPanel1 is centred the same way on the next line.
        Me.SetBounds((_TwipsToPixelsX((_PixelsToTwipsX(MDIPrincipal.Width) - _PixelsToTwipsX(Me.Width)) / 2)), (_TwipsToPixelsY((_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height) - _PixelsToTwipsY(Me.Height)) / 2)), 0, 0, Windows.Forms.BoundsSpecified.Location)
        SSPanel1.SetBounds((_TwipsToPixelsX((_PixelsToTwipsX(MDIPrincipal.Width) - _PixelsToTwipsX(SSPanel1.Width)) / 2)), (_TwipsToPixelsY((_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height) - _PixelsToTwipsY(SSPanel1.Height)) / 2)), 0, 0, Windows.Forms.BoundsSpecified.Location)
        Exit Sub
L1:
        ' Only these error numbers resume at the next statement, and any other error ends the load
        ' without a message.
        If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then Resume Next
    End Sub

    Private Sub Lecteur_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lecteur.SelectedIndexChanged
        On Error GoTo L0
        Dossier.Path = Lecteur.Drive
        Exit Sub
L0:
        ' Retry runs the path assignment again, while Cancel leaves Dossier on its previous
        ' folder.
        If MsgBox(Err.Description, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "Erreur!") = MsgBoxResult.Retry Then Resume
    End Sub
End Class
