Option Compare Text
#Region "Imports directives"
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
#End Region

Partial Friend Class frmDirHPRIM
    Inherits System.Windows.Forms.Form
    Private dossierInitialise As Boolean
    '===========================================================================================
    Private Sub boutonEnr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEnr.Click
        AddToINI("Options", "chemin_dest_HPRIM", LabelChemin.Text, chemin & "\Talmera.ini")
        hprim.cheminDirHPRIM = LabelChemin.Text
        MsgBox("Nouveau dossier enregistré.", MsgBoxStyle.Information, "Enregistrement")
        ' Reuses the Retour handler so the calling screen shows the saved path.
        boutonRetour_Click(boutonRetour, New System.EventArgs())
    End Sub

    '===========================================================================================
    Private Sub boutonNouvDoss_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonNouvDoss.Click
        Dim NomNouvDoss As String

        On Error GoTo L0

        NomNouvDoss = InputBox("Entrez le nom du nouveau dossier:")
        If NomNouvDoss = "" Then
        Else
            ' A length of 3 means a drive root such as "C:\", which already ends in a backslash:
            ' "C:\" + "Lab" gives "C:\Lab", while "C:\Data" takes "/" first to give "C:\Data/Lab" (a separator that Mono reads too).
            If Len(LabelChemin.Text) = 3 Then
                MkDir(LabelChemin.Text + NomNouvDoss)
                LabelChemin.Text = LabelChemin.Text + NomNouvDoss
                System.Windows.Forms.Application.DoEvents()
            Else
                MkDir(LabelChemin.Text + "/" + NomNouvDoss)
                LabelChemin.Text = LabelChemin.Text + "/" + NomNouvDoss
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Setting Path raises Dossier_Change, which points the file list and the label at the
            ' new folder.
            Dossier.Path = LabelChemin.Text
        End If
        Exit Sub

L0:
        MsgBox(Err.Description, vbExclamation, "Erreur!")
    End Sub

    '===========================================================================================
    Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
        ' Close ends ShowDialog as Hide does; under Mono a dialog ended by Hide leaves the other forms disabled.
        Me.Close()

        If hprim.mode_param = True Then
            frmParametres.afficheDossierHPRIM()
        Else
            frmHPRIM2.afficheDossierHPRIM()
        End If
    End Sub

    '===========================================================================================
    Private Sub Dossier_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dossier.Change
        Fichier.Path = Dossier.Path
        LabelChemin.Text = Dossier.Path
    End Sub

    '===========================================================================================
    Private Sub frmDirHPRIM_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Only the first activation puts the label and lists on the stored path, so the folder
        ' chosen since stays after the new-folder prompt. An empty path falls back to the C: root
        ' so the drive letter below is never empty.
        If dossierInitialise Then Exit Sub
        dossierInitialise = True
        If hprim.cheminDirHPRIM = "" Then
            hprim.cheminDirHPRIM = "C:\"
        End If
        LabelChemin.Text = hprim.cheminDirHPRIM
        If LabelChemin.Text = "" Then

        End If
        Lecteur.Drive = VB.Left(hprim.cheminDirHPRIM, 1)
        Dossier.Path = hprim.cheminDirHPRIM
    End Sub

    '===========================================================================================
    Private Sub frmDirHPRIM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub

    '===========================================================================================
    Private Sub Lecteur_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lecteur.SelectedIndexChanged

        On Error GoTo L0

        Dossier.Path = Lecteur.Drive
        Exit Sub

L0:
        If MsgBox(Err.Description, vbRetryCancel + vbExclamation, "Erreur!") = MsgBoxResult.Retry Then
            ' Resume re-runs the failed Dossier.Path assignment; Cancel leaves the folder list on
            ' its previous path.
            Resume 
        End If
    End Sub


End Class
