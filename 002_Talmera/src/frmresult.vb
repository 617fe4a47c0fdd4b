' Shows lab analysis results one entry at a time from the shared 1-based array resultats, and lets
' the user save, print or leave. Previous and Next step indiceCourant between 1 and nbChamps and
' copy the current entry's fields into fourteen text boxes, and majLabelInfo refreshes the patient
' header and counter after each move. Calling code can block in attente, which pumps messages
' until continue_Renamed turns true. Load sets that flag to false, and the Continue and Return
' buttons set it to true. Printing reads a temporary file filled by fichierImpression, prints it
' in pages and then deletes it.
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmResult
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Position of the shown entry in resultats, set to 1 on Load. Entry 0 is never shown, and the
    ''' Previous and Next handlers keep the value within 1 to nbChamps.
    ''' </summary>
    Dim indiceCourant As Short
    ''' <summary>
    ''' Polled by attente. The code sets it to true only when the caller should resume waiting. A
    ''' failed document transfer or an error before the transfer leaves it false.
    ''' </summary>
    Dim continue_Renamed As Boolean

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' The form opens as a child of MDIPrincipal, and the parent is shown so the child can
        ' appear inside it.
        Me.MdiParent = MDIPrincipal
        MDIPrincipal.Show()

    End Sub

    ''' <summary>
    ''' Control moves through the labels according to the two save options. If neither is checked,
    ''' it goes straight to Sortie. Option 0 writes the document and then either stops or, if option
    ''' 1 is also checked, falls through to the save branch. Option 1 alone jumps straight to the
    ''' save branch.
    ''' </summary>
    Public Sub boutonContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonContinue.Click

        On Error GoTo ErreurContinue

        ' This runs before any option is examined, so frmHPRIM2 is told to continue even when
        ' nothing is chosen or the transfer later fails.
        If consultHPRIM = False Then
            frmHPRIM2.continueProcedure = True
        End If

        Dim Result As Object

        ' With no option chosen, the waiting caller is still released, and pasDeChoix records that
        ' nothing was picked.
        If _SSChoixSauve_0.Checked = False And _SSChoixSauve_1.Checked = False Then
            Me.continue_Renamed = True
            pasDeChoix = True
            GoTo Sortie

        End If

        If _SSChoixSauve_0.Checked = True Then GoTo TransfertFichier

        If _SSChoixSauve_1.Checked = True Then GoTo TransfertBasePourSauvegarde

        GoTo TransfertBase

TransfertFichier:

        ' From here on, errors go to PROBLEME_ECRITURE, which can retry, instead of the silent
        ' ErreurContinue exit.
        On Error GoTo PROBLEME_ECRITURE

        Result = transfert_Document()
        ' The Object result is tested as a Boolean. On a false result the sub ends without setting
        ' continue_Renamed, so attente keeps waiting and this form stays up.
        If Not Result Then
            Exit Sub
        End If

        If _SSChoixSauve_1.Checked = False Then
            Me.continue_Renamed = True
            ' DoEvents lets pending messages, including the caller's attente loop, run before the
            ' handler ends.
            System.Windows.Forms.Application.DoEvents()
            GoTo Sortie
        End If

TransfertBasePourSauvegarde:

        If _SSChoixSauve_1.Checked = True Then 'opération inutile ".checked = true" puisque on est obligé
            ' Option 1 minimizes this form, shows a wait cursor and frmpause, hides frmNumResult
            ' in consultHPRIM mode, and then releases the waiting caller.
            Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If consultHPRIM Then
                frmNumResult.Hide()
            End If
            frmpause.Show()
            Me.continue_Renamed = True
            System.Windows.Forms.Application.DoEvents()

        End If

        GoTo Sortie
TransfertBase:

Sortie:
        Me.Cursor = System.Windows.Forms.Cursors.Default

        Exit Sub

ErreurContinue:
        ' Errors raised before the transfer leave the sub at once without setting
        ' continue_Renamed, whatever their number.
        Select Case Err.Number

            Case 32755

                Exit Sub

            Case Else
                Exit Sub

        End Select

PROBLEME_ECRITURE:
        ' For these three error codes the folder "Patients Inconnus" is created under chemin, and
        ' Resume retries the statement that failed. Any other code ends the sub.
        Select Case Err.Number
            Case 3024, 3044, 76
                MkDir(chemin & "\Patients Inconnus")
                Resume
        End Select

    End Sub

    ''' <summary>
    ''' Builds chemin\imprim.hpm through fichierImpression, then prints it line by line in 10-point
    ''' Courier New. LigneEEC counts the lines on the current page, and 0 means the page heading is
    ''' still due.
    ''' </summary>
    Public Sub boutonImprimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonImprimer.Click
        Dim imprimante As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        Dim page As Short
        Dim fichier, Texte As String
        Dim refer As Short
        Dim colEntete As Boolean
        Dim LigneEEC As Double
        Dim hauteurLigne As Short
        Dim choixImpr As def_imprimante
        choixImpr = New def_imprimante

        On Error GoTo L0

        fichier = chemin & "\imprim.hpm"
        fichierImpression(fichier)

        'mise en place imprim
        choixImpr.orientation = 1
        init_imprimante(choixImpr, "", Nothing, Nothing, Nothing)
        maj_imprimante(choixImpr, Nothing, Nothing, Nothing)

        ' The left margin is set to the printer's unprintable left edge, so text starts as far
        ' left as the device allows.
        choixImpr.marge_gauche = choixImpr.marge_non_imprimable_gauche
        choixImpr.orientation = 1

        imprimante.CurrentX = imprimante.ScaleWidth / 2
        imprimante.Font = VB6.FontChangeSize(imprimante.Font, 10)
        imprimante.Font = VB6.FontChangeName(imprimante.Font, "Courier New")

        LigneEEC = 0
        ' Line height is measured after the font is set, so page-break tests match the printed
        ' size.
        hauteurLigne = imprimante.TextHeight("M")

        imprimante.Orientation = choixImpr.orientation

        imprimante.CurrentX = 0
        imprimante.CurrentY = choixImpr.marge_non_imprimable_haut

        ' refer stays 0 until a file number is assigned here, so the L0 handler closes the file
        ' only if this line was reached.
        refer = FreeFile()
        FileOpen(refer, fichier, OpenMode.Input)
        Do
            ' A new page starts when one more line would pass the usable height, which is
            ' ScaleHeight minus the bottom and top unprintable margins. Resetting LigneEEC makes
            ' the next pass print the page heading.
            If imprimante.CurrentY + hauteurLigne > imprimante.ScaleHeight - choixImpr.marge_non_imprimable_bas - choixImpr.marge_non_imprimable_haut Then
                LigneEEC = 0
                imprimante.NewPage()
            End If

            If LigneEEC = 0 Then
                page = page + 1
                ' The heading starts at the horizontal middle of the page, and text lines start at
                ' the left margin.
                imprimante.CurrentX = imprimante.ScaleWidth / 2
            Else
                imprimante.CurrentX = choixImpr.marge_gauche
            End If

            If LigneEEC = 0 Then
                imprimante.Print("Page " & CStr(page))
                LigneEEC = LigneEEC + 1
            Else
                Texte = LineInput(refer)
                If colEntete = False Then
                    imprimante.Font = VB6.FontChangeBold(imprimante.Font, True)
                Else
                    imprimante.Font = VB6.FontChangeBold(imprimante.Font, False)
                End If
                If LigneEEC = 1 Then
                    ' The first text line on each page goes one line height below the top, just
                    ' under the "Page n" heading.
                    imprimante.CurrentY = hauteurLigne
                End If
                imprimante.Print((Texte))
                LigneEEC = LigneEEC + 1
                If LigneEEC = 7 Then
                    Texte = ""
                    imprimante.Print((Texte))
                    colEntete = True
                End If

            End If

            ' EOF is tested after each pass, so an empty file still prints one "Page 1" heading.
            If EOF(refer) Then Exit Do

        Loop

        imprimante.EndDoc()
        FileClose(refer)
        ' The temporary file is deleted after printing, so each print rebuilds it.
        DeleteFile((fichier))
        Exit Sub

L0:
        If refer <> 0 Then FileClose(refer)
        ' Error 482 gets a printer-specific message, and every other error gets a generic one.
        If Err.Number() = 482 Then
            MsgBox("Erreur imprimante", MsgBoxStyle.Critical)
        Else
            MsgBox("Erreur", MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub boutonPrec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonPrec.Click

        ' Resume Next lets a failed field lookup be skipped while the remaining boxes are still
        ' filled.
        On Error Resume Next

        ' Moving back always leaves a later entry, so Next is re-enabled first.
        boutonSuiv.Enabled = True
        If indiceCourant > 1 Then
            indiceCourant = indiceCourant - 1
            Text1.Text = resultats(indiceCourant).typeSegment
            Text2.Text = resultats(indiceCourant).libelleAnalyse
            Text3.Text = resultats(indiceCourant).codeAnalyse
            Text4.Text = resultats(indiceCourant).typeResult
            ' valeurs(0) fills boxes 5 to 8 and valeurs(1) fills boxes 11 to 14, giving two value
            ' sets per result.
            Text5.Text = resultats(indiceCourant).valeurs(0).result
            Text6.Text = resultats(indiceCourant).valeurs(0).unite
            Text7.Text = resultats(indiceCourant).valeurs(0).valNormInf
            Text8.Text = resultats(indiceCourant).valeurs(0).valNormSup
            Text9.Text = resultats(indiceCourant).indicAnormalite
            Text10.Text = resultats(indiceCourant).statutResult
            Text11.Text = resultats(indiceCourant).valeurs(1).result
            Text12.Text = resultats(indiceCourant).valeurs(1).unite
            Text13.Text = resultats(indiceCourant).valeurs(1).valNormInf
            Text14.Text = resultats(indiceCourant).valeurs(1).valNormSup
        End If

        ' Example: with nbChamps = 3 and the index at 2, a click shows entry 1, disables Previous
        ' and moves focus to Next.
        If indiceCourant = 1 Then
            boutonPrec.Enabled = False
            boutonSuiv.Focus()
        End If
        majLabelInfo()

    End Sub

    Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click

        On Error GoTo Erreur2

        ' In fConsult mode, returning only clears resultActive. Otherwise the flags below release
        ' the caller and mark the procedure as cancelled.
        If fConsult Then
            resultActive = False

        Else
            If consultHPRIM = False Then
                frmHPRIM2.continueProcedure = True
            End If

            If consultHPRIM = True Then
                frmNumResult.Close()
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Setting this flag ends attente, and annulProcedure tells the resumed caller that the
            ' user cancelled.
            Me.continue_Renamed = True
            annulProcedure = True

            SSCheckTraite.Checked = False
            If consultHPRIM = False Then
                System.Windows.Forms.Application.DoEvents()
            End If

            If consultHPRIM = False Then
            End If

            System.Windows.Forms.Application.DoEvents()

            If traitementGlobal = True Then
                annuleTraitementGlobal = True
            End If
        End If

        ' The form is hidden rather than closed, because the FormClosing handler blocks user
        ' closes.
        If fConsult Then
            frmTConsult.Show()
            Me.Hide()
        Else
            frmHPRIM2.Show()
            Me.Hide()
        End If
        Exit Sub

Erreur2:
        ' Any error in the return sequence resumes at the statement after the failing one.
        Resume Next
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        If consultHPRIM Then
            flg_HPRIM = False
        End If

    End Sub

    Private Sub boutonSuiv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonSuiv.Click

        boutonPrec.Enabled = True
        ' Mirrors Previous. Example: with nbChamps = 3 and the index at 2, a click shows entry 3,
        ' disables Next and moves focus to Previous.
        If indiceCourant < nbChamps Then
            indiceCourant = indiceCourant + 1
            Text1.Text = resultats(indiceCourant).typeSegment
            Text2.Text = resultats(indiceCourant).libelleAnalyse
            Text3.Text = resultats(indiceCourant).codeAnalyse
            Text4.Text = resultats(indiceCourant).typeResult
            Text5.Text = resultats(indiceCourant).valeurs(0).result
            Text6.Text = resultats(indiceCourant).valeurs(0).unite
            Text7.Text = resultats(indiceCourant).valeurs(0).valNormInf
            Text8.Text = resultats(indiceCourant).valeurs(0).valNormSup
            Text9.Text = resultats(indiceCourant).indicAnormalite
            Text10.Text = resultats(indiceCourant).statutResult
            Text11.Text = resultats(indiceCourant).valeurs(1).result
            Text12.Text = resultats(indiceCourant).valeurs(1).unite
            Text13.Text = resultats(indiceCourant).valeurs(1).valNormInf
            Text14.Text = resultats(indiceCourant).valeurs(1).valNormSup

        End If
        If indiceCourant = nbChamps Then
            boutonSuiv.Enabled = False
            boutonPrec.Focus()
        End If
        majLabelInfo()

    End Sub

    Private Sub boutonVueTexte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonVueTexte.Click

        ' simple_consultation is cleared before frmTConsult is shown, which then reads it.
        simple_consultation = False
        frmTConsult.Show()

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause; Load calls it directly at its end.
    ''' </summary>
    Private Sub frmResult_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        MyClass.WindowState = System.Windows.Forms.FormWindowState.Maximized
        majLabelInfo()
    End Sub

    Private Sub frmResult_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Any error in Load skips the failing statement, and loading continues.
        On Error GoTo L0

        'redimage de la fiche
        Call redimageImage(Me)

        Show()

        ' The form fills the MDI width and the MDI height minus Picture1's height. Values go
        ' through the twips converters and back to pixels. Example: an MDI height of 800 with
        ' Picture1 at 100 gives a height of 700.
        Me.Width = MDIPrincipal.Width
        Me.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height)))

        ' The form is centred in the area left above Picture1. Since the width equals the MDI
        ' width, X works out to 0.
        Me.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2)), _
        CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2)), _
        0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        ' The panel is centred the same way. Only X and Y are given, so its size is unchanged.
        SSPanel1.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) _
        - bascommun_frm._PixelsToTwipsX(SSPanel1.Width)) / 2)), _
        CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(SSPanel1.Height)) / 2)), _
        0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        continue_Renamed = False

        ' The OLE colour value is converted to a .NET Color for the background.
        BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

        MyClass.WindowState = System.Windows.Forms.FormWindowState.Maximized

        If consultHPRIM = False Then
            If traitementGlobal Then
                Me.Text = frmNumResult.Text & " " & Me.Text
            End If
        End If
        indiceCourant = 1
        ' Entry 1 is shown only for structured results. A Length above 1 is needed because index 0
        ' is unused, so at least entry 1 must exist.
        If hprim1 = False And pasStruct = False And pasDansBase = False _
        And resultats IsNot Nothing Then
            If resultats.Length > 1 Then

                Text1.Text = resultats(indiceCourant).typeSegment
                Text2.Text = resultats(indiceCourant).libelleAnalyse
                Text3.Text = resultats(indiceCourant).codeAnalyse
                Text4.Text = resultats(indiceCourant).typeResult
                Text5.Text = resultats(indiceCourant).valeurs(0).result
                Text6.Text = resultats(indiceCourant).valeurs(0).unite
                Text7.Text = resultats(indiceCourant).valeurs(0).valNormInf
                Text8.Text = resultats(indiceCourant).valeurs(0).valNormSup
                Text9.Text = resultats(indiceCourant).indicAnormalite
                Text10.Text = resultats(indiceCourant).statutResult
                Text11.Text = resultats(indiceCourant).valeurs(1).result
                Text12.Text = resultats(indiceCourant).valeurs(1).unite
                Text13.Text = resultats(indiceCourant).valeurs(1).valNormInf
                Text14.Text = resultats(indiceCourant).valeurs(1).valNormSup

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            End If
        End If
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' In fConsult mode the save, print and text-view controls are hidden, leaving Return as
        ' the only way out.
        If fConsult = False Then
            boutonContinue.Focus()

        Else
            boutonRetour.Focus()
            boutonImprimer.Visible = False
            SSFrame1.Visible = False
            SSCheckTraite.Visible = False
            boutonContinue.Visible = False
            boutonVueTexte.Visible = False

        End If
        boutonPrec.Enabled = False
        resultActive = True
        ' For unstructured results, Next is disabled too, so navigation is off entirely.
        If hprim1 = True Or pasStruct = True Or pasDansBase = True Then
            boutonSuiv.Enabled = False
        End If
        frmResult_Activate(Me, New System.EventArgs())

        Exit Sub
L0:
        Resume Next

    End Sub

    ''' <summary>
    ''' Rebuilds the header from the shared patient fields, with both dates in dd/mm/yyyy. For
    ''' structured results the counter reads as, for example, "2 / 5".
    ''' </summary>
    Private Sub majLabelInfo()

        If consultHPRIM = False Then
            labelInfo.Text = "Prescription du " & VB6.Format((datePreleve), ("dd/mm/yyyy")) & " pour " & nomPatient & " " & prenomPatient & ", né(e) " & "le " & VB6.Format((dateNaissPatient), ("dd/mm/yyyy"))

        Else
            labelInfo.Text = "Prescription du " & VB6.Format((datePreleve), ("dd/mm/yyyy")) & " pour " & nomPatient & " " & prenomPatient & ", né(e) " & "le " & VB6.Format((dateNaissPatient), ("dd/mm/yyyy"))

        End If


        If hprim1 = False And pasStruct = False And pasDansBase = False Then LabelNumPr.Text = CStr(indiceCourant) & " / " & CStr(nbChamps)


    End Sub

    Private Sub frmResult_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.LostFocus

    End Sub

    ''' <summary>
    ''' Only a close started by the user is cancelled. Closes for any other reason go ahead.
    ''' </summary>
    Private Sub frmResult_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        Select Case UnloadMode
            Case System.Windows.Forms.CloseReason.UserClosing
                Cancel = True
        End Select
        eventArgs.Cancel = Cancel

    End Sub

    Private Sub frmResult_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub frmResult_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' resultActive is cleared when the form is actually closed, as well as by Return in
        ' fConsult mode.
        resultActive = False
    End Sub

    Private Sub SSCheckTraite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSCheckTraite.Click

        ' Checking the box clears pasDeChoix, and unchecking it leaves the flag unchanged.
        If SSCheckTraite.Checked = True Then pasDeChoix = False

    End Sub

    ''' <summary>
    ''' A busy wait that pumps messages until continue_Renamed is true. It never resets the flag, so
    ''' it returns at once until Load sets the flag false again.
    ''' </summary>
    Public Sub attente()

        While continue_Renamed = False
            System.Windows.Forms.Application.DoEvents()
        End While

    End Sub

    ''' <summary>
    ''' Both save options share this logic, so the order in which they are toggled doesn't matter.
    ''' If either is checked, SSCheckTraite is checked and locked. If neither is checked, it is
    ''' unchecked and unlocked.
    ''' </summary>
    Private Sub _SSChoixSauve_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSChoixSauve_0.CheckedChanged

        If (_SSChoixSauve_0.Checked Or _SSChoixSauve_1.Checked) Then
            SSCheckTraite.Checked = True
            SSCheckTraite.Enabled = False
        End If

        If (_SSChoixSauve_0.Checked = False And _SSChoixSauve_1.Checked = False) Then
            SSCheckTraite.Checked = False
            SSCheckTraite.Enabled = True
        End If

    End Sub

    Private Sub _SSChoixSauve_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSChoixSauve_1.CheckedChanged

        ' Same rule as the option 0 handler: SSCheckTraite stays checked and locked while either
        ' save option is on.
        If _SSChoixSauve_1.Checked Or _SSChoixSauve_0.Checked Then
            SSCheckTraite.Checked = True
            SSCheckTraite.Enabled = False
        End If

        If _SSChoixSauve_1.Checked = False And _SSChoixSauve_0.Checked = False Then
            SSCheckTraite.Checked = False
            SSCheckTraite.Enabled = True
        End If

    End Sub

End Class
