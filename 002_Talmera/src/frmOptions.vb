Option Compare Text
Option Strict Off
Option Explicit On
Friend Class frmOptions

    Private Sub boutonEnr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEnr.Click

        ' CShort(True) is -1, so the INI holds "-1" or "0".
        AddToINI("Options", "insert_base_hprim", CStr(CShort(insert_base_hprim)), bascommun.chemin & "\Talmera.ini")
        boutonRetour_Click(boutonRetour, New System.EventArgs())
    End Sub

    Private Sub boutonRecherche_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRecherche.Click
        Dim dialogueBaseHPRIM As New System.Windows.Forms.OpenFileDialog
        'ici, on choisit un fichier au moyen de la boite "open"
        With dialogueBaseHPRIM
            .Filter = "Base Access (*.mdb)|*.mdb"
            .Title = "Emplacement de la base HPRIM"
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            ' If the dialog is cancelled, nothing is written below.
            cheminHPRIM = .FileName
        End With
        Me.Hide()
        AddToINI("HPRIM", "chemin", cheminHPRIM, bascommun.chemin & "\Talmera.ini")
        Me.nom_chemin_base.Text = cheminHPRIM
    End Sub

    Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
        frmKermit_R2.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The flag is read from the box, so the two stay in step.
    ''' </summary>
    Private Sub checkHPRIM_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles checkHPRIM.CheckStateChanged
        'commutation de la variable à cause d'un chgt d'état
        insert_base_hprim = (checkHPRIM.CheckState = System.Windows.Forms.CheckState.Checked)
        'si la case est cochée
        If insert_base_hprim = True Then
            'si on n'a pas défini d'emplacement de base
            If nom_chemin_base.Text = "" Then
                MsgBox("Vous devez d'abord donner le chemin de la base sur votre disque.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                ' Unchecking raises this event again, which sets the flag back to False.
                checkHPRIM.CheckState = System.Windows.Forms.CheckState.Unchecked
                'si la base est en accès local
            Else
            End If
        Else
            'le programme sera déconnecté de la base hprim, cad qu'il lui affectera la valeur false
            'à la sortie du programme quand il enregistrera les paramètres dans Talmera.ini


        End If
    End Sub

    Private Sub frmOptions_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        With Me
            ' VB True is -1, so negating it gives 1 (Checked) and False gives 0 (Unchecked). This
            ' handler runs on every activation, so the path text is reloaded from the INI each
            ' time.
            checkHPRIM.CheckState = -insert_base_hprim
            nom_chemin_base.Text = GetIni("HPRIM", "chemin", bascommun.chemin & "\Talmera.ini")
            chemin_HPRIM = nom_chemin_base.Text
        End With

    End Sub

    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'traitement graphique de l'écran
        On Error GoTo errgraph
        Dim le_control As System.Windows.Forms.Control

        'Changement de la résolution
        Me.Width = _TwipsToPixelsX(_PixelsToTwipsX(Me.Width) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
        Me.Height = _TwipsToPixelsY(_PixelsToTwipsY(Me.Height) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
        'Gestion dynamique de la police d'écriture
        With Me
            ' Only the form's direct children are scaled, which here is only SSPanel1. The
            ' controls inside it keep their size.
            For Each le_control In .Controls
                With le_control
                    ' Scales by screen width over 12000 twips. At 15 twips per pixel, a 750 px
                    ' width on a 1024 px screen becomes 11250 / 12000 × 15360 = 14400 twips, or
                    ' 960 px.
                    .Width = _TwipsToPixelsX(_PixelsToTwipsX(.Width) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
                    .Height = _TwipsToPixelsY(_PixelsToTwipsY(.Height) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
                    .Left = _TwipsToPixelsX(_PixelsToTwipsX(.Left) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
                    .Top = _TwipsToPixelsY(_PixelsToTwipsY(.Top) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
                End With
            Next le_control
        End With

        'FIN
        'Gestion de la position de la fenetre
        Me.Width = MDIPrincipal.Width
        Me.Height = _TwipsToPixelsY(_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height))
        ' Only X and Y are applied. The 0, 0 size is ignored.
        Me.SetBounds(CInt(_TwipsToPixelsX((_PixelsToTwipsX(MDIPrincipal.Width) - _PixelsToTwipsX(Me.Width)) / 2)), CInt(_TwipsToPixelsY((_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height) - _PixelsToTwipsY(Me.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        SSPanel1.SetBounds(CInt(_TwipsToPixelsX((_PixelsToTwipsX(MDIPrincipal.Width) - _PixelsToTwipsX(SSPanel1.Width)) / 2)), CInt(_TwipsToPixelsY((_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height) - _PixelsToTwipsY(SSPanel1.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        Me.SetBounds(CInt(_TwipsToPixelsX((_PixelsToTwipsX(MDIPrincipal.Width) - _PixelsToTwipsX(Me.Width)) / 2)), CInt(_TwipsToPixelsY((_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height) - _PixelsToTwipsY(Me.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        'FIN
        Exit Sub
errgraph:
        ' These codes resume at the next line. Any other error skips the rest of the layout.
        If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then Resume Next

    End Sub

    Private Sub frmOptions_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
End Class
