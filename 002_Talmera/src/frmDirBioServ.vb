Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmDirBioServ
	Inherits System.Windows.Forms.Form
    Private dossierInitialise As Boolean
    Private Sub boutonEnr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEnr.Click
        'Enregistre le chemin des fichiers bioserveur et met à jour le fichier ini

        AddToINI("Options", "chemin_dest_BioServ", LabelChemin.Text, chemin & "\Talmera.ini")
        ' The value in memory is updated too, so the next activation shows the saved folder.
        cheminDirBioServ = LabelChemin.Text
        MsgBox("Nouveau dossier enregistré.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Enregistrement")
        ' Going through Retour hides the dialog and updates the calling screen's display.
        Call boutonRetour_Click(boutonRetour, New System.EventArgs())
    End Sub

    Private Sub boutonNouvDoss_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonNouvDoss.Click
        Dim Reponse As String

        'Créer un nouveau dossier
        On Error GoTo L0
        Reponse = InputBox("Entrez le nom du nouveau dossier:")
        If Reponse <> "" Then
            ' A length of 3 means a drive root such as "C:\", which already ends with a backslash:
            ' "C:\" & "Res" gives "C:\Res", while "C:\Lab" needs "/" added to give "C:\Lab/Res" (a separator that Mono reads too).
            If Len(LabelChemin.Text) = 3 Then
                MkDir(LabelChemin.Text & Reponse)
                LabelChemin.Text = LabelChemin.Text & Reponse
                System.Windows.Forms.Application.DoEvents()
            Else
                MkDir(LabelChemin.Text & "/" & Reponse)
                LabelChemin.Text = LabelChemin.Text & "/" & Reponse
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Setting the path raises Change, which refreshes the file list and the label.
            Dossier.Path = LabelChemin.Text
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Erreur!")
    End Sub

    Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
        ' Close ends ShowDialog as Hide does; under Mono a dialog ended by Hide leaves the other forms disabled.
        Me.Close()
        If mode_param = True Then
            frmParametres.afficheDossierBioServ()
        Else
            frmHPRIM2.afficheDossierBioServ()
        End If
    End Sub

    Private Sub Dossier_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'met à jour l'affichage du chemin
        Fichier.Path = Dossier.Path
        LabelChemin.Text = Dossier.Path
    End Sub
    ''' <summary>
    ''' Only the first activation puts the view on the saved folder, so the folder chosen since
    ''' stays after the new-folder prompt.
    ''' </summary>
    Private Sub frmDirBioServ_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        'portion prise de l'interface de l'outil pour déterminer le chemin des fichier hl7
        If dossierInitialise Then Exit Sub
        dossierInitialise = True

        If cheminDirBioServ = "" Then
            cheminDirBioServ = "C:\"
        End If
        LabelChemin.Text = cheminDirBioServ
        ' Only the drive letter is given here; the full folder is set on the next line.
        Lecteur.Drive = Strings.Left(cheminDirBioServ, 1)
        Dossier.Path = cheminDirBioServ
    End Sub

    Private Sub frmDirBioServ_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub



    Private Sub Lecteur_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error GoTo L0
        Dossier.Path = Lecteur.Drive
        Exit Sub
L0:
        If MsgBox(Err.Description, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "Erreur!") = MsgBoxResult.Retry Then Resume
    End Sub

    Private Sub Dossier_Change1(ByVal sender As Object, ByVal e As EventArgs) Handles Dossier.Change
        'met à jour l'affichage du chemin
        Fichier.Path = Dossier.Path
        LabelChemin.Text = Dossier.Path
    End Sub
End Class
