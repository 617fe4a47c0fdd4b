' Runs the receiving end of a modem transfer: the user picks a destination folder, then opening
' the connection configures the serial port, wakes the modem with AT commands and leaves it
' waiting for a call. Received data comes in through com_R_OnComm, which replies ATA to a RING,
' switches to packet mode on a CONNECT reply, and cuts each packet between mark_paquet and
' eol_paquet before calling decomposition_paquet_recu_R. The fields debut, OrdiDistant_R and
' buffer are shared by the open routine and that handler, and decide which stage a received chunk
' belongs to. On end of file the port is closed and the open routine runs again to await the next
' file.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class frmKermit_R2
    Inherits System.Windows.Forms.Form
    Dim buffer As String
    ''' <summary>
    ''' Set False by pause and toggled by Ti1_Tick; pause keeps looping until it reads True.
    ''' </summary>
    Dim fin_R As Boolean
    ''' <summary>
    ''' Set True after modem initialisation so that the next receive event is consumed as the start
    ''' signal instead of being parsed.
    ''' </summary>
    Dim debut As Boolean
    Dim connexion As Boolean
    Dim compteur As Integer
    Dim compteurCON As Integer
    ''' <summary>
    ''' False until the modem reports CONNECT; after that, received text is treated as packet data.
    ''' </summary>
    Dim OrdiDistant_R As Boolean
    
    Private Sub boutonArret_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonArret.Click
    ' The indicator and blink timer are only reset when a port was open, but the menu button,
    ' frmChoixUtil and hiding the form happen in every case.
    If com_R.PortOpen = True Then
	    com_R.PortOpen = False
	    ImageConnect.Image = PictureRouge.Image
	    voyant_connect.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
	    MsgBox("Fermeture de la connexion", MsgBoxStyle.Exclamation)
	    TimerConnect.Enabled = False
	End If
	System.Windows.Forms.Application.DoEvents()
	System.Windows.Forms.Application.DoEvents()
	MDIPrincipal.boutonmenu(0).Value = False
	frmChoixUtil.Show()
	Me.Hide()
    End Sub
	
	Public Sub boutonOpenCon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonOpenCon.Click
    If (nomRep.Text = "") Then
	    MsgBox("Vous devez sélectionner un répertoire de destination.", MsgBoxStyle.Exclamation)
	Else
	    LabelInfo.Visible = True
	    LabelInfo.Text = "initalisation du modem..."
	    ' pause pumps DoEvents, so the label change and other events are processed during the
	    ' wait.
	    pause(1000)
	    LabelInfo.Text = "ouverture de la connexion..."
	    System.Windows.Forms.Application.DoEvents()
	    OrdiDistant_R = False
	    
		com_R.CommPort = numero_port
		' 9600 baud, no parity, 8 data bits, 1 stop bit; each Input read returns at most 1024
		' characters.
		com_R.Settings = "9600, N, 8, 1"
		com_R.InputLen = 1024
        com_R.InBufferSize = 1024
		com_R.SThreshold = 0
		' RThreshold 1 raises comEvReceive as soon as a single character arrives; SThreshold 0
		' raises no send events.
		com_R.RThreshold = 1
        com_R.Handshaking = MSCommLib.HandshakeConstants.comRTSXOnXOff
		
		com_R.DTREnable = True
		com_R.RTSEnable = True
		com_R.PortOpen = True
		
		
	    Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' ---- Initialisation du modem
		Do 
			System.Windows.Forms.Application.DoEvents()
			com_R.Output = "AT" & vbCrLf
		Loop Until com_R.Input <> ""
		' Hayes settings: S0=2 auto-answers on the second ring, and Q0 with X4 turns on the result
		' codes that the RING and CONNEC checks in com_R_OnComm look for.
		com_R.Output = "ATM1S0=2Q0X4" & vbCrLf
	    LabelInfo.Text = "Initialisation terminée."
	    pause(1000)
	    ImageConnect.Image = PictureVert.Image
	    voyant_connect.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 255, 0))
	    LabelInfo.Text = "Attente de réception d'un fichier..."
	    System.Windows.Forms.Application.DoEvents()
	    ' Must be set after the AT loop so that the handler swallows the first receive that
	    ' follows; init_variables_R then resets the transfer state.
	    debut = True
	    init_variables_R()
	    ' Scales time_paquet by 1000 for the timer's millisecond Interval, so 5 becomes 5000.
	    Timeout_R.Interval = time_paquet * 1000
	    boutonRecherche.Enabled = False
	    boutonOpenCon.Enabled = False
	    boutonOptions.Enabled = False
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	    ' Stops the Ti1 timer that the two pause calls left running.
	    Ti1.Enabled = False
	End If
    End Sub
	
	
	''' <summary>
	''' Spins with DoEvents until com_R_OnComm sets connexion on the first receive after opening.
	''' </summary>
	Private Sub attente()
        Do Until connexion = True
            System.Windows.Forms.Application.DoEvents()
        Loop 
    End Sub
	
	Private Sub boutonOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonOptions.Click
		frmOptions.Show()
		Me.Hide()
	End Sub
	
	Private Sub boutonRecherche_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRecherche.Click
	
	Dim fichierBrowser As New System.Windows.Forms.FolderBrowserDialog
	fichierBrowser.Description = "Choix du dossier de récupération"
	  
	' Cancelling the dialog leaves the stored folder as it was.
	If fichierBrowser.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
	Me.Hide()
	Call AddToINI("Options", "chemin_dest_HPRIM", _
	fichierBrowser.SelectedPath, Chemin & "\Talmera.ini")

    nomRep.Text = fichierBrowser.SelectedPath
    nom_rep_R = nomRep.Text
    ' The screen comes back with the chosen folder, as the folder chooser's OK brings it back.
    Me.Show()
End Sub

''' <summary>
''' Non-blocking wait: Ti1 is started with the given interval, and the loop keeps events flowing
''' until its first tick flips fin_R to True.
''' </summary>
Private Sub pause(ByRef nbMillsec As Double)
    fin_R = False
    Ti1.Enabled = True
    Ti1.Interval = nbMillsec
    Do
        System.Windows.Forms.Application.DoEvents()
    Loop Until fin_R = True
End Sub

Private Sub CheckPref_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckPref.CheckStateChanged
    Call AddToINI("Options", "autoconnect", CStr(CheckPref.CheckState), Chemin & "\Talmera.ini")
    ' Checked and Indeterminate both give True; only Unchecked gives False.
    bAutoConnect = CBool(CheckPref.CheckState)
End Sub

Private Sub com_R_OnComm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles com_R.OnComm
    Select Case com_R.CommEvent
        Case MSCommLib.OnCommConstants.comEvReceive ' Received Rthreshold # of chars.
            ' Incremented on every receive event, including the one swallowed by the debut branch.
            compteur = compteur + 1
            If (debut = False) Then
                buffer = CStr(com_R.Input)
                ' Si c'est la 1ere fois
                If OrdiDistant_R = False Then
                    ' Option Compare Text makes InStr case-insensitive, so any casing of RING
                    ' matches; a nonzero position counts as True.
                    If (InStr(UCase(buffer), "RING")) Then
                        LabelInfo.Text = "appel entrant..."
                        com_R.Output = "ATA" & vbCrLf
                    End If
                    ' The leading vbCrLf means CONNEC is only taken at the start of a modem result
                    ' line, as in CONNECT 9600.
                    If OrdiDistant_R = False And (InStr(buffer, vbCrLf & "CONNEC")) > 0 Then
                        OrdiDistant_R = True
                        LabelInfo.Text = "Connexion établie."
                        TimerConnect.Enabled = True
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Else
                    ' Chunks are appended until a whole packet is present, because one Input read
                    ' may hold only part of a packet.
                    paquet_recu_R = paquet_recu_R & buffer
                    If (InStr(paquet_recu_R, mark_paquet)) Then
                        ' on recherche les extrémités du paquet
                        paquet_recu_R = Mid$(paquet_recu_R, InStr(paquet_recu_R, mark_paquet))
                        If (paquet_recu_R <> "") And (InStr(paquet_recu_R, eol_paquet) > 0) Then
                            ' With the mark at position 1 and eol_paquet first found at position
                            ' 9, Mid keeps characters 1 to 8: the mark and body, without the
                            ' terminator.
                            paquet_recu_R = Mid$(paquet_recu_R, InStr(paquet_recu_R, mark_paquet), InStr(paquet_recu_R, eol_paquet) - InStr(paquet_recu_R, mark_paquet))
                            decomposition_paquet_recu_R(com_R)
                        End If
                    End If
                End If
            Else
                ' The data that raised this event is not read here, so it stays in the receive
                ' buffer for the next Input.
                debut = False
                connexion = True
            End If
        Case MSCommLib.OnCommConstants.comEvSend
            ' Envoyé le Sthreshold # of chars.
            LabelInfo.Text = "réception en cours..."

        Case MSCommLib.OnCommConstants.comEvCTS
            ' Changement de la ligne CTS

        Case MSCommLib.OnCommConstants.comEvDSR
            ' Changement de la ligne DSR

        Case MSCommLib.OnCommConstants.comEvRing
            ' C'est le ON du Ring
            LabelInfo.Text = "appel entrant..."
            com_R.Output = "ATA" & vbCrLf

        Case MSCommLib.OnCommConstants.comEvEOF
            ' Fin du fichier rencontré
            com_R.PortOpen = False
            TimerConnect.Enabled = False
            System.Windows.Forms.Application.DoEvents()
            LabelInfo.Text = "fichier reçu avec succès."
            ImageConnect.Image = PictureRouge.Image
            voyant_connect.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            System.Windows.Forms.Application.DoEvents()
            wait(1)
            LabelInfo.Text = "Fermeture de la connexion"
            System.Windows.Forms.Application.DoEvents()
            wait(1)
            boutonOpenCon_Click(boutonOpenCon, New System.EventArgs())

        Case MSCommLib.OnCommConstants.comEvCD
            ' Changement de la ligne CD

    End Select

    ' Runs after every event type, with whatever buffer last held.
    If OrdiDistant_R = False And (InStr(buffer, vbCrLf & "CONNEC")) > 0 Then
        LabelInfo.Text = "Connexion établie."
    End If
End Sub
Private Sub frmKermit_R2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
WindowState = System.Windows.Forms.FormWindowState.Maximized

' The INI stores VB's True as "-1", so any other value, including a missing key, gives False.
insert_base_hprim = (GetIni("Options", "insert_base_hprim", Chemin & "\Talmera.ini") = "-1")
nomRep.Text = GetIni("Options", "chemin_dest_HPRIM", Chemin & "\Talmera.ini")
nom_rep_R = nomRep.Text
chemin_HPRIM = GetIni("HPRIM", "chemin", Chemin & "\Talmera.ini")
' A line left open (waiting for a call or receiving) keeps its state when the screen comes back.
If Not com_R.PortOpen Then
boutonOpenCon.Enabled = True
boutonRecherche.Enabled = True
LabelInfo.Text = ""
voyant_connect.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))

entete_recue_R = False
End If

' A missing key is written from the checkbox's current state through the change handler; otherwise
' the stored number restores the checkbox, and the string converts to Boolean, so "0" gives False.
Dim CheckPrefValue As String = GetIni("Options", "autoconnect", Chemin & "\Talmera.ini")
If CheckPrefValue = "" Then
    CheckPref_CheckStateChanged(CheckPref, New System.EventArgs())
Else
    CheckPref.CheckState = CShort(CheckPrefValue)
    bAutoConnect = CheckPrefValue
End If

End Sub
	
 Private Sub frmKermit_R2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

   On Error GoTo FinMDI
    Dim contr As System.Windows.Forms.Control
	' Scales from a 12000 by 9000 twip design to the primary screen: a control 6000 twips wide on
	' an 18000-twip screen becomes 9000 twips wide.
	Me.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
	Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
	For Each contr In Me.Controls
		contr.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(contr.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
		contr.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(contr.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		contr.Left = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(contr.Left) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
		contr.Top = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(contr.Top) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
	Next contr
	
	Me.Width = MDIPrincipal.Width
	
	' Height is the main window's height minus Picture1, and the two SetBounds calls centre the
	' form and SSPanel1 within that area.
	Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height))
	
	Me.SetBounds(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2), bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
	
	SSPanel1.SetBounds(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(SSPanel1.Width)) / 2), bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(SSPanel1.Height)) / 2), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
	
	Exit Sub
FinMDI: 
    ' These four error numbers resume at the next statement; any other error ends Load, so the
    ' rest of the layout is skipped.
    If (Err.Number = 438) Or (Err.Number = 383) Or (Err.Number = 394) Or (Err.Number = 393) Then
        Resume Next
	End If	
 End Sub

Private Sub frmKermit_R2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    ' On court-circuite l'évenement Unload qui est levé même dans la fenêtre principale MDI_Principal :
    MsgBox("Cancel=true", MsgBoxStyle.OkOnly)
End Sub

Private Sub Picture2_Click()

End Sub

Private Sub Ti1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ti1.Tick
' Toggled on each tick, so fin_R alternates while Ti1 stays enabled.
fin_R = Not fin_R
End Sub

Dim vert As Boolean
Private Sub TimerConnect_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerConnect.Tick
' vert is kept between ticks, so the connection image swaps between green and red on every tick
' while a call is connected.
vert = Not vert
If vert = True Then
	ImageConnect.Image = PictureVert.Image
Else
	ImageConnect.Image = PictureRouge.Image
End If
End Sub
End Class
