' Handles the events of the form that edits the records of the bio recordset: the sample date, the
' comment box, the variable list, moving between documents through cnom and moving between three
' entry pages. Typing in date_preleve is blocked while protection is checked. Typing in bio_com is
' also blocked while the sample date is empty. Deleting a record first removes its rows in the
' variable recordset and then removes the bio row. comp turns the filled slots of ts either into a
' coded composition string or into a readable summary.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmbio
    Inherits System.Windows.Forms.Form
#Region "Code généré par le Concepteur Windows Form "
    Public WithEvents _libelle_30 As System.Windows.Forms.Label
    Public WithEvents _unite_30 As System.Windows.Forms.Label
    Public WithEvents _libelle_29 As System.Windows.Forms.Label
    Public WithEvents _unite_29 As System.Windows.Forms.Label
    Public WithEvents _libelle_28 As System.Windows.Forms.Label
    Public WithEvents _unite_28 As System.Windows.Forms.Label
    Public WithEvents _libelle_27 As System.Windows.Forms.Label
    Public WithEvents _unite_27 As System.Windows.Forms.Label
    Public WithEvents _libelle_26 As System.Windows.Forms.Label
    Public WithEvents _unite_26 As System.Windows.Forms.Label
    Public WithEvents _libelle_25 As System.Windows.Forms.Label
    Public WithEvents _unite_25 As System.Windows.Forms.Label
    Public WithEvents _libelle_24 As System.Windows.Forms.Label
    Public WithEvents _unite_24 As System.Windows.Forms.Label
    Public WithEvents _libelle_23 As System.Windows.Forms.Label
    Public WithEvents _unite_23 As System.Windows.Forms.Label
    Public WithEvents _libelle_22 As System.Windows.Forms.Label
    Public WithEvents _unite_22 As System.Windows.Forms.Label
#End Region
    ''' <summary>
    ''' Works on a clone so the position of bio does not move. selenr must find record n, and
    ''' ctrl_medecin (given True) must also agree. ctrl_medecin runs only when selenr succeeds,
    ''' because of AndAlso.
    ''' </summary>
    Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        Dim rst As DAO.Recordset
        rst = bio.Clone
        ctrl_eff_enr = selenr(n, rst, Nothing) _
         AndAlso ctrl_medecin(rst, n, True)
        ' Or evaluates both sides. The result is False for any n of 1 or less, and for the n equal
        ' to the clone's sep_demo property, whatever the checks above returned.
        If n <= 1 Or n = rst.Properties("sep_demo").Value Then
            ctrl_eff_enr = False
        End If
        rst.Close()
        rst = Nothing
    End Function
    ''' <summary>
    ''' Returns False when record n is not found or when ctrl_eff_enr refuses it. Otherwise it
    ''' deletes every row of the variable recordset whose num_origine matches the number that
    ''' calcul_num_doc_ext derives from n, and then deletes the bio row itself, dependent rows
    ''' first.
    ''' </summary>
    Function eff_enr(ByRef n As Integer) As Boolean
        Dim rst As DAO.Recordset
        Dim num As Integer
        rst = bio.Clone
        If selenr(n, rst, Nothing) Then
            eff_enr = ctrl_eff_enr(n)
        End If
        If eff_enr Then
            num = calcul_num_doc_ext(frmChoixUtil.IdClasseDocBio, n)
            rst = variable.Clone
            index_enr(rst, "num_origine")
            ' Each pass seeks again from the index, so it finds the next remaining row with the
            ' same num_origine after the previous one was deleted. The loop stops at the first
            ' NoMatch, which also covers a document with no rows.
            Do
                rst.Seek("=", num)
                If rst.NoMatch Then
                    Exit Do
                End If
                delete_enr(rst, Nothing, Nothing, Nothing, Nothing)
            Loop
            ' rst now points to the variable clone, so a new bio clone is taken and positioned on
            ' n again before delete_enr runs.
            rst = bio.Clone
            selenr(n, rst, Nothing)
            delete_enr(rst, Nothing, Nothing, Nothing, Nothing)
        End If
        rst.Close()
        rst = Nothing
    End Function
    ''' <summary>
    ''' Hides frmpause and shows frmNumResult maximized with the send and result numbers. The method
    ''' then waits, pumping messages, until that form sets possibleContinue, so the caller stays
    ''' blocked until then.
    ''' </summary>
    Private Sub affichageNumResult()
        frmpause.Hide()
        System.Windows.Forms.Application.DoEvents()
        With frmNumResult
            .t_message.Text = "ENVOI n° " & numEnvoi & " / RESULTAT n° " & numResul
            .lmessage.Visible = True
            ' Centers lmessage by halving the size difference in twips and converting back. For
            ' example, a form 800 pixels wide with a label 200 pixels wide gives X = 300. Only X
            ' and Y are applied, so the zero width and height are ignored.
            .lmessage.SetBounds(_TwipsToPixelsX((_PixelsToTwipsX(.Width) - _PixelsToTwipsX(.lmessage.Width)) / 2), _
            _TwipsToPixelsY((_PixelsToTwipsY(.Height) - _PixelsToTwipsY(.lmessage.Height)) / 2), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
            .WindowState = System.Windows.Forms.FormWindowState.Maximized
            .Show()
            System.Windows.Forms.Application.DoEvents()
            ' Nothing in this method sets possibleContinue. DoEvents keeps frmNumResult responsive
            ' so that its own handlers can set the flag and end the loop.
            Do Until .possibleContinue
                System.Windows.Forms.Application.DoEvents()
            Loop
            .Timer1.Enabled = False
        End With
    End Sub

    Public Sub b_variable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_variable.Click
        If b_variable.Enabled = False Then Exit Sub
        ' Sends Insert with Alt to the cvariable handler, so the button follows the same path as
        ' the Alt+Insert shortcut. KeyData \ &H10000 there gives 4, which matches VB6 AltMask.
        cvariable_KeyDown(cvariable, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Insert Or System.Windows.Forms.Keys.Alt))
    End Sub
    ''' <summary>
    ''' Sets every typed character to Chr(0) and marks it handled while protection is checked or no
    ''' sample date has been entered.
    ''' </summary>
    Private Sub bio_com_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles bio_com.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If protection.Checked Or date_preleve.Text = "" Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Alt+Insert passes "bio" and a variable number through tampon to frmdefvar1. The list is
    ''' reloaded only when tampon(0) comes back as "ok". Insert without Alt opens the first slot of
    ''' ts whose IdExType is 0. Delete clears the selection, and Right moves focus with a Tab.
    ''' </summary>
    Public Sub cvariable_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cvariable.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 keeps the modifier bits: Shift gives 1, Control 2 and Alt 4,
        ' the same values as the VB6 ShiftConstants.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim i As Short
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Insert
                If (Shift And VB6.ShiftConstants.AltMask) > 0 Then
                    tampon(0) = "bio"
                    If cvariable.SelectedIndex > -1 Then
                        ' The item data of the selected entry is used, or 1 when nothing is
                        ' selected.
                        tampon(1) = calcul_num_var_ext(4, VB6.GetItemData(cvariable, cvariable.SelectedIndex))
                    Else
                        tampon(1) = calcul_num_var_ext(4, 1)
                    End If
                    iniform(frmdefvar1, Nothing, True)
                    If tampon(0) = "ok" Then
                        rbionom(CStr(tampon(1)), cvariable)
                        cvariable.ForeColor = System.Drawing.Color.Black
                        If cvariable.SelectedIndex > -1 Then
                            cvariable.SelectedIndex = 0
                        End If
                    End If
                Else
                    ' When no slot among 0 to 98 is empty, the loop ends with i = 99, and the
                    ' check against nb_var_total decides whether a slot is opened.
                    For i = 0 To 98
                        If ts(i).IdExType = 0 Then
                            Exit For
                        End If
                    Next
                    If i < nb_var_total Then
                        libelle_Click(libelle(i), New System.EventArgs())
                    End If
                End If
                KeyCode = 0
            Case System.Windows.Forms.Keys.Delete
                cvariable.SelectedIndex = -1
                KeyCode = 0
            Case System.Windows.Forms.Keys.Right
                System.Windows.Forms.SendKeys.Send("{tab}")
                KeyCode = 0
            Case System.Windows.Forms.Keys.Return
                KeyCode = 0
        End Select
    End Sub

    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        commun_efface_click(Me)
    End Sub
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        commun_ajoute_click(Me)
        maj_bouton()
    End Sub
    ''' <summary>
    ''' The index is taken from the sender's name, from character 9 on, with the last character left
    ''' out.
    ''' </summary>
    Private Sub saisie_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim i As Short = Mid(eventSender.Name, 9, Len(eventSender.Name) - 9)
        If protection.Checked Or date_preleve.Text = "" Then
            message_bio()
            KeyCode = 0
        End If
    End Sub
    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub
    ''' <summary>
    ''' Builds the list text for the current bio row. Without a sample date the entry is indented
    ''' and shows the prescribed date in brackets; otherwise it starts with the sample date. The
    ''' name follows in both cases, and the record number is added in debug mode.
    ''' </summary>
    Function item_combo(ByRef c As System.Windows.Forms.ComboBox) As String
        If reduc(bio.Fields("date_preleve").Value, 0) = "" Then
            item_combo = _
        "   (Prescrit : " & VB6.Format(bio.Fields("date").Value, "dd/mm/yy") & ")  " & _
             reduc(bio.Fields("nom").Value, 0)
        Else
            item_combo = _
                        VB6.Format(bio.Fields("date_preleve").Value, "dd/mm/yy") & "  " & _
                        reduc(bio.Fields("nom").Value, 0)
        End If
        If flg_debug Then
            ' Str puts a leading space before a positive number, which separates it from the name.
            item_combo = item_combo & Str(bio.Fields("num").Value)
        End If
    End Function

    Public Sub administration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Administration.Click
    End Sub

    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub
    Private Sub annule_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles annule.MouseUp

    End Sub
    Private Sub bio_com_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)

    End Sub
    Private Sub bio_com_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bio_com.Enter
        bio_com.Tag = 4
    End Sub
    Private Sub bio_com_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles bio_com.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

    End Sub
    Private Sub bio_com_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles bio_com.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If protection.Checked Or date_preleve.Text = "" Then
            message_bio()
        End If
    End Sub
    Private Sub bio_com_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bio_com.Leave

    End Sub
    Private Sub bio_com_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles bio_com.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)

    End Sub
    Private Sub bio_com_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles bio_com.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)

    End Sub
    ''' <summary>
    ''' cnom lists documents in the reverse order of these buttons. The first document is the last
    ''' item, Previous raises the index and Next lowers it.
    ''' </summary>
    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
        cnom.SelectedIndex = cnom.Items.Count - 1
    End Sub
    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
        cnom.SelectedIndex = 0
    End Sub
    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click
        cnom.SelectedIndex = cnom.SelectedIndex + 1
    End Sub
    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click
        cnom.SelectedIndex = cnom.SelectedIndex - 1
    End Sub
    ''' <summary>
    ''' Pages run from 0 to 2. Every page button rebuilds the mask with maj_masque before maj_saisie
    ''' refills the fields.
    ''' </summary>
    Private Sub bouton_page_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_page_debut.Click
        num_page = 0
        maj_masque()
        maj_saisie()
    End Sub
    Private Sub bouton_page_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_page_fin.Click
        num_page = 2
        maj_masque()
        maj_saisie()
    End Sub
    ''' <summary>
    ''' The page number stays within 0 to 2, but the screen is still redrawn at the limits.
    ''' </summary>
    Private Sub bouton_page_precedente_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_page_precedente.Click
        If num_page > 0 Then
            num_page = num_page - 1
        End If
        maj_masque()
        maj_saisie()
    End Sub
    Public Sub bouton_page_suivante_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_page_suivante.Click
        If num_page < 2 Then
            num_page = num_page + 1
        End If
        maj_masque()
        maj_saisie()
    End Sub
    Public Sub cnom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnom.Click

    End Sub
    ''' <summary>
    ''' Clears id_courbe, lets commun_cnom_click load the chosen document, then refreshes the whole
    ''' screen.
    ''' </summary>
    Public Sub cnom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
        id_courbe = 0
        commun_cnom_click(Me)
        maj_ecran()
    End Sub
    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        commun_cnom_keydown(Me, KeyCode)
    End Sub
    ''' <summary>
    ''' In "composition" mode each filled slot adds its 2-digit slot index, 4-digit IdExType,
    ''' 1-digit couleur and 2-digit iIndex, then ¤. For example, slot 3 with IdExType 125, couleur 2
    ''' and iIndex 5 gives "030125205¤". The result is ¤, the count j, these fields, then the Base64
    ''' of the unit flags. "nom" mode builds a readable "label : value unit  -  " summary.
    ''' </summary>
    Function comp(ByRef s As String) As String
        Dim i, j As Short
        Dim p As Short
        Dim ch As String
        comp = ""
        Select Case s
            Case "composition"
                ch = "¤"
                j = 0
                ' One flag per filled slot, 99 at most. Bit j is set when the j-th filled variable
                ' has more than one unit entry. Bit 0 is never set, so bits 0 to 99 are needed.
                Dim ba As New System.Collections.BitArray(nb_var_total + 1)
                Dim bt() As Byte
                Dim nb_comp, noct As Integer
                Dim ch1 As String
                For i = 0 To ts.Count - 1
                    If ts(i).IdExType > 0 Then
                        j = j + 1
                        ch = ch & VB6.Format(i, "00")
                        ch = ch & VB6.Format(Val(CStr(ts(i).IdExType)), "0000")
                        ch = ch & VB6.Format(Val(New String(ts(i).couleur)), "0")
                        ch = ch & VB6.Format(ts(i).iIndex, "00")
                        'si la variable est un calcul ts(index) contient le résultat
                        If ts(i).iIndex <= 0 Then ch = ch & ts(i).variable.uniteVariable(ts(i).indexParcoursLie).valeurVariable
                        ch = ch & "¤"
                        ba(j) = ts(i).variable.uniteVariable.Count > 1
                    End If
                Next
                ' Only the bytes that cover bits 0 to j are kept. For example, j = 3 keeps 1 byte
                ' and j = 8 keeps 2. When j = 0 the array becomes empty and the Base64 part is "".
                If j > 0 Then nb_comp = j \ 8 + 1
                ' ReDim bt(13) gives 14 bytes, enough for the 13 bytes that 100 bits need in
                ' CopyTo.
                ReDim bt(Math.Ceiling(nb_var_total / 8))

                ba.CopyTo(bt, 0)
                ReDim Preserve bt(nb_comp - 1)
                ch1 = Convert.ToBase64String(bt)
                ' For one filled slot the result has the form "¤1¤030125205¤" followed by the
                ' Base64 of one byte: "Ag==" when bit 1 is set, "AA==" when it is not.
                comp = "¤" & j & ch & ch1
            Case "nom"
                ch = ""
                For i = 0 To ts.Count - 1
                    ' Slots whose current unit has numForme 1 and slots with an empty value are
                    ' left out of the summary.
                    If ts(i).IdExType > 0 And ts(i).variable.uniteVariable(ts(i).indexParcoursLie).numForme <> 1 Then
                        If ts(i).variable.codeVariable IsNot Nothing Then
                            If ts(i).variable.codeVariable.Length = 0 Then
                                ' When codeVariable is missing or empty, the label loses its first
                                ' character and the unit is read from the bio_var row that selenr
                                ' has just positioned.
                                selenr(ts(i).IdExType, bio_var, Nothing)
                                If ts(i).variable.uniteVariable(ts(i).indexParcoursLie).valeurVariable <> "" Then
                                    ch = ch & Mid(ts(i).variable.libelleVariable, 2) & " : " _
                                        & ts(i).variable.uniteVariable(ts(i).indexParcoursLie).valeurVariable & " " + bio_var.Fields("unite").Value + "  -  "
                                End If
                            Else
                                If ts(i).variable.uniteVariable(ts(i).indexParcoursLie).valeurVariable <> "" Then
                                    ch = ch & ts(i).variable.libelleVariable & " : " _
                                        & ts(i).variable.uniteVariable(ts(i).indexParcoursLie).valeurVariable & "  -  "
                                End If
                            End If
                        Else
                            selenr(ts(i).IdExType, bio_var, Nothing)
                            If ts(i).variable.uniteVariable(ts(i).indexParcoursLie).valeurVariable <> "" Then
                                ch = ch & Mid(ts(i).variable.libelleVariable, 2) & " : " _
                                   & ts(i).variable.uniteVariable(ts(i).indexParcoursLie).valeurVariable & " " + bio_var.Fields("unite").Value + "  -  "
                            End If
                        End If
                    End If
                Next
                ' Removes the trailing "  -  " separator, which is 5 characters long. An empty
                ' summary stays "".
                If Len(ch) > 4 Then
                    ch = VB.Left(ch, Len(ch) - 5)
                End If
                comp = ch
            Case Else
                ' Any other mode is passed to gestion_arret along with the active form's name, and
                ' comp returns "".
                gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "comp", s)
        End Select
    End Function
    Private Sub courbe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles courbe.Click

    End Sub



    Private Sub date_preleve_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Enter
        ' Keeps the text as it was on entry in Tag.
        date_preleve.Tag = date_preleve.Text
    End Sub
    ''' <summary>
    ''' Unlike bio_com, typing here is blocked only while protection is checked, so a date can be
    ''' entered when none exists yet.
    ''' </summary>
    Private Sub date_preleve_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_preleve.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If protection.Checked Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub date_preleve_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_preleve.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If protection.Checked Then
            message_bio()
        Else
            ' J fills in today's date.
            If KeyCode = System.Windows.Forms.Keys.J Then
                date_preleve.Text = date_jour
            End If
            ' Runs after every unprotected key release, so the buttons follow the sample date as
            ' it is typed.
            maj_bouton()
        End If
    End Sub

End Class
