' Finds the serial ports that answer a modem probe and lets the user pick one. Each activation
' runs Command1_Click, which clears the list and count and calls recherche_ports. That sub opens
' COM1 to COM16 in turn through the com control and sends AT until input arrives or the Ti timer
' flips temps_ecoule, listing each port that replied. List1_SelectedIndexChanged copies the chosen
' "COMn" into nomPort, and boutonOK_Click turns it into numero_port. With exactly one port found,
' OK is pressed automatically; with several, the selection panel is shown.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Friend Class frmChoixPorts2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Timeout flag for one port probe: reset to False before the timer starts and flipped by
    ''' Ti_Tick.
    ''' </summary>
    Dim temps_ecoule As Boolean
    ''' <summary>
    ''' Number of ports that answered in the last scan; reset only in Command1_Click and read by the
    ''' Activated handler to choose its path.
    ''' </summary>
    Dim nbPortsDispo As Short


    ''' <summary>
    ''' An empty choice is refused unless bFlagsuperUser is set, in which case the form closes with
    ''' numero_port left unchanged. Otherwise the text after "COM" becomes the port number: "COM3"
    ''' gives "3" and "COM12" gives "12".
    ''' </summary>
    Private Sub boutonOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonOK.Click
        If nomPort.Text = "" And bFlagsuperUser = False Then
            MsgBox("Sélectionnez un port!")
        Else
            If nomPort.Text <> "" Then numero_port = Mid(nomPort.Text, 4)
            If mode_recep = True Then
                Call frmKermit_R2.Show()
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub boutonQuitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonQuitter.Click
        End
    End Sub

    Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
        frmChoixUtil.Show()
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Runs on every activation, so the ports are probed again each time the form comes back to the
    ''' front. DoEvents lets the progress message paint before the blocking scan starts.
    ''' </summary>
    Private Sub frmChoixPorts2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        SSPanel1.Visible = False

        System.Windows.Forms.Application.DoEvents()

        lmessage.Visible = True
        SSPb.Visible = True


        labelInstructions.Text = "Recherche des modems connectés..."

        List1.Refresh()


        Command1_Click(Command1, New System.EventArgs())

        labelInstructions.Text = "Sélectionnez un port dans la liste..."

        ' Zero ports warns and shows the panel; one port selects it and presses OK; more than one
        ' selects the first and waits for the user.
        If nbPortsDispo > 0 Then
            ' Setting SelectedIndex raises List1_SelectedIndexChanged, which fills nomPort; the
            ' automatic OK on the one-port path depends on that.
            List1.SelectedIndex = 0

            If nbPortsDispo > 1 Then

                SSPanel1.Visible = True

                lmessage.Visible = False

                SSPb.Visible = False

                System.Windows.Forms.Application.DoEvents()
            Else
                boutonOK_Click(boutonOK, New System.EventArgs())
                System.Windows.Forms.Application.DoEvents()
            End If

        Else
            MsgBox("Aucun modem n'a été détecté sur cet ordinateur.", MsgBoxStyle.Exclamation)

            SSPanel1.Visible = True

            lmessage.Visible = False

            SSPb.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Scales the form and every control from a 12000 by 9000 twip design to the primary screen: a
    ''' control 6000 twips wide on a screen 18000 twips wide becomes 6000 / 12000 * 18000 = 9000
    ''' twips. The form is then resized to the MDIPrincipal area below Picture1, and SSPanel1 and
    ''' lmessage are centred in that area.
    ''' </summary>
    Private Sub frmChoixPorts2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        On Error GoTo ErrorHandler

        Dim c As System.Windows.Forms.Control

        Me.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
        Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
        For Each c In Me.Controls

            c.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
            c.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
            c.Left = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Left) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
            c.Top = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Top) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))

        Next


        Me.Width = MDIPrincipal.Width
        Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height))
        Me.SetBounds(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2), bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        SSPanel1.SetBounds(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(SSPanel1.Width)) / 2), bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(SSPanel1.Height)) / 2), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        lmessage.SetBounds(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(lmessage.Width)) / 2), bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(lmessage.Height)) / 2), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        SSPb.Left = lmessage.Left
        ' The progress bar sits directly under the message, aligned on its left edge.
        SSPb.Top = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(lmessage.Top) + bascommun_frm._PixelsToTwipsY(lmessage.Height))

        Exit Sub

ErrorHandler:
        ' For these four error numbers execution resumes at the next statement, so one failing
        ' assignment does not stop the resizing of the other controls; any other error leaves the
        ' rest of the layout undone.
        If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Errors are skipped so the count label is still written after the scan.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next

        ' Reset here because recherche_ports only adds to the count and the list.
        nbPortsDispo = 0
        List1.Items.Clear()


        recherche_ports(List1)


        Label1.Text = nbPortsDispo

        ' Singular for exactly one port, plural otherwise, zero included.
        If nbPortsDispo = 1 Then
            Label1.Text = Label1.Text & " port."
        Else
            Label1.Text = Label1.Text & " ports."

        End If
    End Sub


    ''' <summary>
    ''' Builds a string of as many null characters as lstrlenA reports for the ANSI string at the
    ''' given address, then lstrcpyA copies the characters into it.
    ''' </summary>
    Function GetStrFromPtrA(ByRef lpszA As Integer) As String
        Dim dwNullChr As Integer = 0
        GetStrFromPtrA = New String(ChrW(dwNullChr), ModuleEnumPorts.lstrlenA(lpszA))
        ModuleEnumPorts.lstrcpyA(GetStrFromPtrA, lpszA)
    End Function


    ''' <summary>
    ''' Adds "COMn: " to ctl for each port that returns any input to AT before the Ti timer ticks.
    ''' It only adds to ctl and nbPortsDispo, so callers reset both first.
    ''' </summary>
    Sub recherche_ports(ByRef ctl As Object)

        On Error GoTo ErrorHandler

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim numeroPort As Short

        For numeroPort = 1 To 16

            com.CommPort = numeroPort
            com.Settings = "9600, N, 8, 1"
            com.InputLen = 1024
            com.InBufferSize = 1024
            com.SThreshold = 0
            com.RThreshold = 1
            com.Handshaking = MSCommLib.HandshakeConstants.comXOnXoff
            com.DTREnable = True
            com.RTSEnable = True
            com.PortOpen = True

            ' If opening raised error 8002 or 8005, the handler resumed here with the port still
            ' closed, so that port is skipped without a probe.
            If com.PortOpen Then
                ' The flag must be False before the timer starts; since Ti_Tick flips it, the
                ' first tick ends the loop below.
                temps_ecoule = False

                Ti.Enabled = True

                ' AT is resent on each pass and DoEvents lets the timer's Tick run; the loop ends
                ' at the first input received or once the timer has ticked.
                Do
                    System.Windows.Forms.Application.DoEvents()

                    com.Output = "AT" & vbCrLf

                Loop While com.Input = "" And temps_ecoule = False


                If temps_ecoule = False Then
                    ctl.Items.Add("COM" & numeroPort & ": ")

                    nbPortsDispo = nbPortsDispo + 1
                End If
            End If

            ' Closing the port and stopping the timer on every pass makes the next port start from
            ' a closed port and a stopped timer.
            com.PortOpen = False

            Ti.Enabled = False

        Next

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub

ErrorHandler:
        ' These two errors resume at the next statement so the scan goes on; any other error is
        ' shown, the port and timer are stopped, and the remaining ports are not probed.
        If Err.Number = 8002 Or Err.Number = 8005 Then
            Resume Next
        End If

        MsgBox("Erreur " & Err.Number & " provoquée par " & Err.Source & " : " & Err.Description)
        If com.PortOpen Then com.PortOpen = False
        Ti.Enabled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


        If Err.Number = 10 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Else

        End If
    End Sub

    ''' <summary>
    ''' Lists the COM ports reported by EnumPorts at level 2 and probes each like recherche_ports,
    ''' adding a tab-separated line with name, description, type bits and monitor name.
    ''' </summary>
    Private Sub GetAvailablePorts(ByRef ctl As System.Windows.Forms.ListBox)
        Dim lNeeded, lReturned As Integer
        Dim pi() As PORT_INFO_2
        Dim index As Short
        Dim mode As String = ""


        On Error GoTo ErrorHandler

        ctl.Items.Clear()
        ' The first call passes no buffer so that lNeeded receives the byte size required; the
        ' second call fills pi.
        EnumPorts((vbNullString), 2, 0, 0, lNeeded, lReturned)
        If lNeeded <> 0 Then

            ReDim pi(CInt(lNeeded / 20))

            If EnumPorts(vbNullString, 2, pi(0).ToString, lNeeded, lNeeded, lReturned) <> 0 Then

                For index = 0 To lReturned - 1
                    With pi(index)
                        If Strings.Left(GetStrFromPtrA(.pPortName), 3) = "COM" Then

                            Label1.Text = Strings.Left(GetStrFromPtrA(.pPortName), Len(GetStrFromPtrA(.pPortName)) - 1)

                            ' fPortType is a bit set and each bit present appends one word, so a
                            ' value of 3 gives "write read ".
                            If .fPortType And 1 Then
                                mode = "write "
                            End If
                            If .fPortType And 2 Then
                                mode = mode & "read "
                            End If
                            If .fPortType And 4 Then
                                mode = mode & "redirected "
                            End If
                            If .fPortType And 8 Then
                                mode = mode & "network"
                            End If

                            ' The reported name ends in a colon: "COM3:" has length 5, so Mid from
                            ' position 4 for 1 character gives "3"; "COM12:" gives "12".
                            com.CommPort = Mid(GetStrFromPtrA(.pPortName), 4, Len(GetStrFromPtrA(.pPortName)) - 4)
                            com.Settings = "9600, N, 8, 1"
                            com.InputLen = 1024
                            com.InBufferSize = 1024
                            com.SThreshold = 0
                            com.RThreshold = 1
                            com.Handshaking = MSCommLib.HandshakeConstants.comXOnXoff
                            com.DTREnable = True
                            com.RTSEnable = True
                            com.PortOpen = True

                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                            temps_ecoule = False

                            Ti.Enabled = True

                            Do
                                System.Windows.Forms.Application.DoEvents()

                                com.Output = "AT" & vbCrLf

                            Loop While com.Input = "" And temps_ecoule = False

                            MsgBox(temps_ecoule)

                            If temps_ecoule = False Then
                                ctl.Items.Add(GetStrFromPtrA(.pPortName) & vbTab & GetStrFromPtrA(.pDescription) & vbTab & vbTab & .fPortType & "-" & mode & vbTab & GetStrFromPtrA(.pMonitorName))

                                nbPortsDispo = nbPortsDispo + 1
                            End If

                            com.PortOpen = False

                            Ti.Enabled = False

                        End If
                    End With


                Next index
            End If
        End If

        MsgBox("traitement terminé")

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


        Exit Sub
ErrorHandler:
        ' Error 8002 resumes at the next statement; any other error is shown and the sub ends.
        If Err.Number = 8002 Then
            Resume Next
        End If

        MsgBox("Erreur " & Err.Number & " provoquée par " & Err.Source & " : " & Err.Description)


        If Err.Number = 10 Then
        Else

        End If
    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
        ' Takes the item text up to the first colon: "COM3: " gives "COM3", which boutonOK_Click
        ' later reads.
        nomPort.Text = Strings.Left(VB6.GetItemString(List1, List1.SelectedIndex), InStr(VB6.GetItemString(List1, List1.SelectedIndex), ":") - 1)
    End Sub

    ''' <summary>
    ''' Flips rather than sets the flag; the probe loops reset it to False before enabling the
    ''' timer, so one tick makes it True.
    ''' </summary>
    Private Sub Ti_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ti.Tick
        temps_ecoule = Not temps_ecoule
    End Sub
End Class
