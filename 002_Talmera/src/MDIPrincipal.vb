Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Windows.Forms
Imports CommunicationLibrary
Imports Teleservices
Imports vb = Microsoft.VisualBasic
Friend Class MDIPrincipal
    Inherits System.Windows.Forms.Form

    Private chaine As String

    ' Déclaration de variables publiques

    Public numero_port As Integer
    Public ad_IP As String
    Public reponse_req As Boolean
    Public fin As Boolean

    ''' <summary>
    ''' The array has slots 0 to 3, but only 0 to 2 are filled and used.
    ''' </summary>
    Public boutonmenu(3) As Object
    ''' <summary>The child in front at the last pause of the message loop, and whether it was maximized.</summary>
    Private enfantDevant As Form
    Private enfantAgrandi As Boolean
	Public Sub Interrogation()
        ' Gestion des erreurs
        On Error GoTo Erreur

        Exit Sub

Erreur:
        If Err.Number = 364 Then
            Exit Sub
        End If

    End Sub
	
	Private Sub boutonMenu_MouseUp(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
		Dim Index As Short = CShort(Mid(eventSender.Name, Len(eventSender.Name), 1))
		
		On Error GoTo boutonMenu_MouseUp_Error
		
        Select Case Index
            Case 0
                ' Any other button still showing Value True is released by replaying its handler
                ' first, so only one menu action stays active.
                For i = 0 To 2
                    If i <> Index And boutonmenu(i).Value = True Then
                        boutonMenu_MouseUp(boutonmenu(i), New System.EventArgs())
                    End If
                Next
                If boutonmenu(Index).Value = True Then
                    frmChoixUtil.btnRecepP_Click(Nothing, New EventArgs())
                End If
            Case 1
                For i = 0 To 2
                    If i <> Index And boutonmenu(i).Value = True Then
                        boutonMenu_MouseUp(boutonmenu(i), New System.EventArgs())
                    End If
                Next
                If boutonmenu(Index).Value = True Then
                    frmChoixUtil.boutonConsult_Click(Nothing, New EventArgs())
                End If
            Case 2
                For i = 0 To 2
                    If i <> Index And boutonmenu(i).Value = True Then
                        boutonMenu_MouseUp(boutonmenu(i), New System.EventArgs())
                    End If
                Next
                End
        End Select
        Exit Sub
		
		
boutonMenu_MouseUp_Error: 
		If Err.Number = 364 Then
		End If
		
		
	End Sub
	
	Private Sub MDIPrincipal_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        AddHandler Application.Idle, AddressOf MDIPrincipal_Idle
        boutonmenu(0) = _boutonMenu_0
        boutonmenu(1) = _boutonMenu_1
        boutonmenu(2) = _boutonMenu_2

        ' GetProcessesByName includes this process, so an upper bound above 0 means another
        ' instance with the same name is already running.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            MsgBox("Application déjà en cours d'utilisation.", MsgBoxStyle.Critical)
            End
        End If

        chemin = My.Application.Info.DirectoryPath
        ' A path containing "\dev" switches to a fixed data folder. Stop breaks into the debugger
        ' when one is attached.
        If InStr(LCase(chemin), "\dev", CompareMethod.Text) > 0 Then
            FlgDev = True
            chemin = "c:\teltarex\talmera"
            Stop
        End If

        'SOURCE
        Dim i As Double
        Dim rep As Integer
        Dim hdl_visible As Integer
        Dim interface_te_entree As New interface_teleservices_entree
        structures_publiques_generales.nomApplication = "TALMERA"
        NomCompletAppIni = chemin & "\talmera.ini"
        ' DESTINATION
        Outils.Communication_librairie = New Interface_Communication_Entree
        interface_entree_TLSI.initialiser_librairie(interface_te_entree)

        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            recherche_fenetres()
            For i = 0 To nb_fen - 1
                hdl_visible = IsWindowVisible(liste_handles(i).no_hdl)
                If InStr(liste_handles(i).titre_fen, "TALMERA", CompareMethod.Text) = 0 And InStr(liste_handles(i).titre_fen, "HPRIM", CompareMethod.Text) = 0 And InStr(liste_handles(i).titre_fen, "BioServeur", CompareMethod.Text) = 0 And InStr(liste_handles(i).titre_fen, "A_Propos...", CompareMethod.Text) = 0 And InStr(liste_handles(i).titre_fen, "Paramètres", CompareMethod.Text) = 0 And hdl_visible <> 0 Then
                    rep = ShowWindow(liste_handles(i).no_hdl, SW_SHOWMINIMIZED)
                ElseIf hdl_visible <> 0 Then
                    rep = ShowWindow(liste_handles(i).no_hdl, SW_SHOWMAXIMIZED)
                    rep = SetWindowPos(liste_handles(i).no_hdl, 0, 0, 0, 0, 0, 33)
                    End
                End If
            Next
        End If

        On Error GoTo MDIPrincipal_Load_Error

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        ' Centres the label on the primary screen. For example, with a width of 1920 px and a
        ' label of 471 px, X is (1920 - 471) / 2, about 724.
        t_message.SetBounds(_TwipsToPixelsX((_PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - _PixelsToTwipsX(t_message.Width)) / 2), 0, 0, 0, Windows.Forms.BoundsSpecified.X)
        premiere_passe = True
        Picture1.Height = 0
        For i = 0 To 2

            ' Each button gets a third of the screen width, rounded down by integer division in
            ' twips. Picture1 was just set to height 0, so the buttons are 0 high too.
            boutonmenu(i).Width = _TwipsToPixelsX(_PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) \ 3)
            boutonmenu(i).Height = Picture1.Height

            'UPGRADE_WARNING: SetBounds a un nouveau comportement. Cliquez pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4CBEAC0E-EF20-4D3E-A576-40090EA23BD4"'
            boutonmenu(i).SetBounds(_TwipsToPixelsX(i * _PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) \ 3), Picture1.Top, 0, 0, Windows.Forms.BoundsSpecified.Location)
        Next
        ' The leftover exchange file is removed before the selection window opens.
        If File.Exists(chemin & "\hprim.jye") Then Kill(chemin & "\hprim.jye")
        Me.Show()
        If nomMedFrm Is Nothing Then nomMedFrm = New frmNomMed
        nomMedFrm.Show()
        ' Lets pending messages be handled before the selection window is activated.
        Application.DoEvents()
        nomMedFrm.Activate()
        Exit Sub
MDIPrincipal_Load_Error:

        MsgBox("Erreur " & Err.Number & " : " & Err.Description)
        End
    End Sub

    Private Sub MDIPrincipal_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a close started by the user is cancelled. Other close reasons, such as Windows
        ' shutdown or Application.Exit, still go through.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then Cancel = True
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub MDIPrincipal_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' A window restored to Normal is forced back to Maximized. Minimized is left as it is.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' On Windows, while the child in front is maximized, the child that comes to the front is maximized too. Under
    ''' Mono, a child shown again, or left in front when the maximized one hides or closes, keeps its own size, and its
    ''' window can stay behind the others. So at each pause of the message loop, a child that has come to the front
    ''' since the last one takes the state of the one before, and is raised and activated.
    ''' </summary>
    Private Sub MDIPrincipal_Idle(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As Form = ActiveMdiChild
        If f Is Nothing Or f Is enfantDevant Then Exit Sub
        If enfantAgrandi Then f.WindowState = System.Windows.Forms.FormWindowState.Maximized
        ' Mono moves a child made visible to the front of its list, but not its window: sent back and raised again, both follow.
        f.SendToBack()
        f.BringToFront()
        f.Activate()
        enfantDevant = f
        enfantAgrandi = f.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub

    ''' <summary>A child activated since the last pause is looked at again at the next one (Mono may have resized another).</summary>
    Private Sub MDIPrincipal_MdiChildActivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MdiChildActivate
        enfantDevant = Nothing
    End Sub

    Private Sub Ti_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ti.Tick
    End Sub
End Class

''' <summary>
''' A button of the menu bar (Picture1) that keeps its pressed state in Value, which
''' boutonMenu_MouseUp and frmKermit_R2 read and set.
''' </summary>
Friend Class BoutonMenu
    Inherits System.Windows.Forms.Button
    Public Property Value As Boolean
End Class
