' Shows the consultation report for the current result, with its layout sized to the screen and
' the MDI parent. It lets the user mark the current message as consulted in tableHPRIM and, on
' return, updates frmHPRIM2's counter and row. Its handlers share global state: SSConsult sets
' messDefTraite and the consult strings, and boutonRetour later reads messDefTraite to decide
' whether the frmHPRIM2 list changes. The report text itself comes from a hidden frmTConsult_t
' instance.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmTConsult
    Inherits System.Windows.Forms.Form

    Private Sub boutonImprimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonImprimer.Click
        frmResult.boutonImprimer_Click(Nothing, New System.EventArgs())
    End Sub

    Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
        If consultHPRIM = False Then
            fConsult = False
            hprim1 = False
            pasDansBase = False
            pasStruct = False

            ' The form returns to frmHPRIM2 only in one of these three states. DoEvents lets the
            ' list finish showing before it takes focus.
            If (resultats_traites = True) Or (simple_consultation = True) Or (demi_traite = True) Then
                frmResult.Close()
                frmHPRIM2.Show()
                System.Windows.Forms.Application.DoEvents()
                frmHPRIM2.ListViewResult.Focus()

                ' messDefTraite is set by SSConsult_Click. Only a message that is fully consulted
                ' lowers the count and marks row resulSelect as "Traité".
                If messDefTraite = True Then
                    nbTotalMess = nbTotalMess - 1
                    frmHPRIM2.SSPanelInfoResul.Text = nbTotalMess & " résultats non traités."
                    frmHPRIM2.ListViewResult.Items.Item(CInt(resulSelect)).Text = "Traité"
                    simple_consultation = False
                    coche_consult_visible = False
                End If
                demi_traite = False
            End If
            ' Hiding the form and activating frmResult happens before the Close call below.
            If mode_traitement = True Then
                Me.Visible = False
                frmResult.Activate()
            End If
        End If
        Me.Close()
    End Sub

    Private Sub boutonTableau_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonTableau.Click
        fConsult = True
        ' A frmResult that is not visible is disposed, so Show does not reuse it as it stands.
        If Not frmResult.Visible Then frmResult.Dispose()
        frmResult.Show()
        frmResult.Activate()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the report of the current result: frmTConsult_t, which nothing displays, builds it.
    ''' </summary>
    Public Sub frmTConsult_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Using disposes the helper form as soon as its font and text have been copied.
        Using t As New frmTConsult_t
            t.frmTConsult_t_Activate(eventSender, eventArgs)
            tConsult.Font = t.tConsult.Font
            tConsult.Text = t.tConsult.Text
        End Using
    End Sub

    Private Sub frmTConsult_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo Load_Error

        ' Scales the design size, taken as 12000 by 9000 twips, to the screen. For example, at 15
        ' twips per pixel, a 1920-pixel screen is 28800 twips, so a 100-pixel width (1500 twips)
        ' becomes 1500/12000*28800 = 3600 twips, which is 240 pixels.
        Me.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
        Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))

        Dim Ctrl As System.Windows.Forms.Control
        For Each Ctrl In Me.Controls
            Ctrl.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Ctrl.Width) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
            Ctrl.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Ctrl.Height) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
            Ctrl.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Ctrl.Left) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
            Ctrl.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Ctrl.Top) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
        Next Ctrl
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(12648447)

        ' These lines override the scaled form size from above with the MDI parent's width and its
        ' height minus Picture1.
        Me.Width = MDIPrincipal.Width
        Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(MDIPrincipal.Height) - VB6.PixelsToTwipsY(MDIPrincipal.Picture1.Height))

        ' Because the size was just set to the parent's area, both offsets work out to (W-W)/2 and
        ' (H-P-(H-P))/2, which places the form at 0,0.
        Me.SetBounds((VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(MDIPrincipal.Width) - VB6.PixelsToTwipsX(Me.Width)) / 2)), (VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(MDIPrincipal.Height) - VB6.PixelsToTwipsY(MDIPrincipal.Picture1.Height) - VB6.PixelsToTwipsY(Me.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        SSPanel1.SetBounds(((Me.Width - tConsult.Width) / 2), ((Me.Height - MDIPrincipal.Picture1.Height - tConsult.Height) / 2), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        frmTConsult_Activate(Me, New System.EventArgs())

        Exit Sub
Load_Error:
        ' Errors with these four numbers resume at the next statement, so the scaling loop
        ' continues. Any other error is shown, and the rest of Load, including the report fill, is
        ' skipped.
        If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
            Resume Next
        End If
        MsgBox("Erreur " & CStr(Err.Number) & " : " & Err.Description)
    End Sub

    Private Sub SSConsult_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSConsult.Click
        Dim i As Short

        ' Builds a reference string of "O" as long as lesMessConsult; for example, length 3 gives
        ' "OOO".
        tousMessConsult = ""
        For i = 1 To Len(lesMessConsult)
            tousMessConsult = tousMessConsult + "O"
        Next i

        If eventSender.checked Then
            messDefTraite = True
            ' When hprim1 is set, the fields hold one flag for the whole record. Otherwise each
            ' character is one message's flag, and compteurGlobal (1-based, within the string's
            ' length) picks the character.
            If hprim1 = True Then
                tableHPRIM.Edit()
                tableHPRIM.Fields(nomChampConsulte).Value = "O"
                tableHPRIM.Fields(nomChampProp).Value = "O"
                tableHPRIM.Fields(nomChampTraite).Value = True
                tableHPRIM.Update(1, False)
            Else
                tableHPRIM.Edit()
                ' Replaces only the character at compteurGlobal. For example, "NON" with
                ' compteurGlobal 1 gives "" & "O" & "ON" = "OON".
                lesMessConsult = Strings.Left(lesMessConsult, (compteurGlobal - 1)) & "O" & Mid(lesMessConsult, (compteurGlobal + 1))
                lesMessProp = Strings.Left(lesMessProp, (compteurGlobal - 1)) & "O" & Mid(lesMessProp, (compteurGlobal + 1))
                tableHPRIM.Fields(nomChampConsulte).Value = lesMessConsult
                tableHPRIM.Fields(nomChampProp).Value = lesMessProp
                tableHPRIM.Update(1, False)
                ' The record is marked traité only when every message's flag is "O".
                messDefTraite = (lesMessConsult = tousMessConsult)
                If lesMessConsult = tousMessConsult Then
                    tableHPRIM.Edit()
                    tableHPRIM.Fields(nomChampTraite).Value = True
                    tableHPRIM.Update(1, False)
                End If
            End If
        Else
            ' Unchecking always clears the traité field, but in the per-message case it resets
            ' only this message's character to "N".
            messDefTraite = False
            If hprim1 = True Then
                tableHPRIM.Edit()
                tableHPRIM.Fields(nomChampConsulte).Value = "N"
                tableHPRIM.Fields(nomChampProp).Value = "N"
                tableHPRIM.Fields(nomChampTraite).Value = False
                tableHPRIM.Update(1, False)
            Else
                tableHPRIM.Edit()
                lesMessConsult = Strings.Left(lesMessConsult, (compteurGlobal - 1)) & "N" & Mid(lesMessConsult, (compteurGlobal + 1))
                tableHPRIM.Fields(nomChampConsulte).Value = lesMessConsult
                lesMessProp = Strings.Left(lesMessProp, (compteurGlobal - 1)) & "N" & Mid(lesMessProp, (compteurGlobal + 1))
                tableHPRIM.Fields(nomChampProp).Value = lesMessProp
                tableHPRIM.Fields(nomChampTraite).Value = False
                tableHPRIM.Update(1, False)
            End If
        End If
    End Sub
End Class
