' Asks the user what to do about a doctor sent by the lab but missing from the doctor table, with
' an option pair that either skips the doctor or shows a list of known doctors to pick from. Load
' scales and centres the controls, fills the list from the shared medecins array, then runs
' Activate to reset the choices. Continue looks up the chosen name in medecin_base and sets the
' shared num_medecin, medecinHPRIM and pasMedDansBase(resulSelect), and can store the match in the
' HPRIM correspondence table. The other buttons set the shared cancel flags, and every button that
' closes the form hides it rather than unloading it.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frm_pb_medecin
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Late-bound slots for the two option controls, filled in Load; index 2 is never set.
	''' </summary>
	Dim sschoix(2) As Object
    ''' <summary>
    ''' Not wired to an event; Load calls it last, so every load starts on choice 1 with the memo
    ''' box unchecked.
    ''' </summary>
    Private Sub frm_pb_medecin_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        bouton_annul_glob.Visible = traitementGlobal
        sschoix(1).checked = True
        ' Runs the click logic by hand so choice 0 is cleared, the list is shown and its first row
        ' is selected.
        SSChoix_Click(sschoix(1), New System.EventArgs())

        Cmemo.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    Private Sub frm_pb_medecin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        sschoix(0) = _SSChoix_0
        sschoix(1) = _SSChoix_1

        AddHandler _SSChoix_0.Click, AddressOf SSChoix_Click
        AddHandler _SSChoix_1.Click, AddressOf SSChoix_Click


        ' Errors 383, 393, 394 and 438 skip to the next statement; any other error ends Load,
        ' skipping the later steps.
        On Error GoTo Erreur_Init

        ' Scales from a 12000 x 9000 twip design to the screen: a 6000-twip width on a
        ' 19200-twip-wide screen becomes 6000 / 12000 * 19200 = 9600 twips.
        Me.Width = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
        Me.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))
        Dim i As Integer

        For Each ctl As System.Windows.Forms.Control In Me.Controls
            ctl.Width = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(ctl.Width) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
            ctl.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(ctl.Height) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))
            ctl.Left = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(ctl.Left) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
            ctl.Top = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(ctl.Top) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))
        Next

        ' Overrides the scaled size: the form fills the MDI width and the MDI height minus
        ' Picture1, so the centring below puts it at 0, 0.
        Me.Width = MDIPrincipal.Width
        Me.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height)))
        Me.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2)), CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.Location)
        SSPanel1.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(SSPanel1.Width)) / 2)), CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(SSPanel1.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.Location)

        ' medecins is 1-based, so rows 1 to nb_medecins become items "NAME firstname", with the
        ' surname upper-cased.
        For i = 1 To nb_medecins
            'UPGRADE_WARNING: Lower bound of array list was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AAB3-475E-9457-241DB4ED7BE3"'
            list_medecins.Items.Add((UCase(medecins(i).nom_med) & " ") + medecins(i).prenom_med)
        Next i
        frm_pb_medecin_Activate(Me, New System.EventArgs())

        Exit Sub

Erreur_Init:
        If Err.Number = 383 Or Err.Number = 393 Or Err.Number = 394 Or Err.Number = 438 Then Resume Next

    End Sub

    Private Sub SSChoix_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs)
        Dim index As Short


        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        index = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

        ' (1 + 1) Mod 2 = 0, so clicking one option sets the other to the opposite state.
        sschoix((index + 1) Mod 2).checked = Not (eventSender.checked)

        list_medecins.Visible = (sschoix(1).checked = True)

        If list_medecins.SelectedIndex = -1 Then
            list_medecins.SelectedIndex = 0
        End If

    End Sub
    Private Sub bouton_continuer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bouton_continuer.Click
        Dim rst As DAO.Recordset
        Dim numlu As Boolean

        annulProcedure = False

        If sschoix(1).checked = True Then

            RequeteSQL = "SELECT num, nom, prenom FROM medecin_base;"
            rst = base_com.OpenRecordset(RequeteSQL)
            numlu = False

            rst.MoveFirst()
            Do While Not rst.EOF And Not numlu


                ' Option Compare Text and UCase both make this case-blind; "DUPONT Jean" matches
                ' nom "Dupont" with prenom "Jean" through the "nom prenom" form, and a row whose
                ' nom alone equals the item text also matches.
                If UCase(VB6.GetItemString(list_medecins, list_medecins.SelectedIndex)) = UCase(rst.Fields("nom").Value) Or UCase(VB6.GetItemString(list_medecins, list_medecins.SelectedIndex)) = UCase(rst.Fields("nom").Value & " " & rst.Fields("prenom").Value) Or UCase(VB6.GetItemString(list_medecins, list_medecins.SelectedIndex)) = UCase(rst.Fields("prenom").Value & " " & rst.Fields("nom").Value) Then
                    numlu = True
                Else
                    rst.MoveNext()
                End If
            Loop

            ' With no match the form stays open, so the user can pick again.
            If Not numlu Then rst.Close() : Exit Sub

            ' The loop stops on the matching row, so num is read from it.
            num_medecin = rst.Fields("num").Value

            If Cmemo.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Saves the lab's name for the doctor, taken from Me.Tag, with doubled quotes so
                ' it fits inside the quoted SQL literal.
                baseHPRIM.Execute("INSERT INTO " & NomTableMedCorresp & " (nom_med_labo, num_med_teltarex) VALUES (""" & Replace(CStr(Me.Tag), """", """""") & """, " & num_medecin & ")")
            End If

            rst.Close()
            medecinHPRIM = VB6.GetItemString(list_medecins, list_medecins.SelectedIndex)
            pasMedDansBase(resulSelect) = False
        End If

        ' Choice 0 reaches here with nothing looked up, only annulProcedure cleared.
        Me.Hide()

    End Sub
    Private Sub bouton_retour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bouton_retour.Click

        continue_Renamed = True
        annulProcedure = True
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Only visible when traitementGlobal is set, and it also flags the whole batch as cancelled.
    ''' </summary>
    Private Sub bouton_annul_glob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bouton_annul_glob.Click
        continue_Renamed = True
        annulProcedure = True
        annuleTraitementGlobal = True
        Me.Hide()
    End Sub
End Class
