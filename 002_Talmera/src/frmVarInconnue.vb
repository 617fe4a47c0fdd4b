' Drives a maximized dialog that settles one unknown analysis result at a time. The user either
' creates a new variable, whose name def_var_creation gives the next free "@" suffix, or links the
' result to an existing bio_base variable: a row goes into the correspondence table, or, for list
' variables, the result is renamed. Load records the highest num of bio_base and of the
' correspondence table, so that cancelling can delete whatever was added after that point; it then
' scales the controls to the screen and runs the Activate routine. SSChoix_Click and ssUnite_Click
' keep the paired choice buttons and unit boxes in step, and both are called as Click handlers as
' well as directly. The user cannot close the form; its buttons hide it and report the outcome
' through shared flags such as continue_Renamed, continueVar and choixMAJVar.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math
''' <summary>
''' Option Compare Text makes plain "=", "&lt;&gt;" and InStr string tests in this class
''' case-insensitive. The arrays sized (2) have indexes 0 to 2, but Load fills only 0 and 1, and
''' every (x + 1) Mod 2 below flips between those two.
''' </summary>
Friend Class frmVarInconnue
	Inherits System.Windows.Forms.Form
	
	'Indique si le choix de l'opérateur est celui de création ou de lien (SSChoix_0 et 1)
	Dim sschoix(2) As Object
	'Tableau des 2 unites (RadioButtons)
	Dim ssunite(2) As Object
	
	'Tableau des 2 textbox pour les unites
	Dim unite(2) As Object

    'Numero de l'unite choisie
	Dim uniteChoisie As Short

    ''' <summary>
    ''' The list index to reselect when the link choice is checked again; boutonValide_Click stores
    ''' it and SSChoix_Click restores it if the list still has that many items.
    ''' </summary>
    Public indiceList As Double
	
	''' <summary>
	''' The highest num in the correspondence table at Load, or 0 when the table is empty;
	''' boutonAnnul_Click deletes rows above it, which works only if rows added later get larger num
	''' values.
	''' </summary>
	Dim maxNumHPRIMCorrespAvantModif As Object

    ''' <summary>
    ''' Set once a correspondence has been inserted; it decides whether cancelling offers to delete
    ''' new links, and FormClosed clears it.
    ''' </summary>
    Public flg_modif As Boolean

    ''' <summary>
    ''' Rewrites var_a_creer in place as "name@n", where n is one more than the largest suffix
    ''' found; if the name has no live row in bio_base it is returned unchanged.
    ''' </summary>
    Private Sub def_var_creation(ByRef var_a_creer As String)
        On Error GoTo ERR_DEF
        Dim nom_var_orig As String
        Dim nom_var_cur As String
        Dim rb As DAO.Recordset
        Dim nom_var_miroir As String
        Dim indice_max As Short

        nom_var_orig = var_a_creer

        ' The exact-name check comes first: a name not yet in bio_base needs no suffix.
        RequeteSQL = "SELECT * FROM bio_base WHERE nom = '" & sql_str(nom_var_orig) & "' and annule = false;"

        rb = base_com.OpenRecordset(RequeteSQL)
        If rb.RecordCount = 0 Then
            rb.Close()
            Exit Sub
        End If
        rb.Close()

        ' In DAO SQL "*" is the LIKE wildcard, so this selects every live row whose name starts
        ' with the original name followed by "@".
        RequeteSQL = "SELECT * FROM bio_base " & "WHERE nom LIKE """ & Replace(nom_var_orig, """", """""") & "@*"" and annule = false " & "ORDER BY nom ASC;"
        rb = base_com.OpenRecordset(RequeteSQL)

        nom_var_cur = ""
        ' Starting at 1 makes the first generated suffix 2: "GLU" with no "@" rows yields "GLU@2",
        ' and if the suffixes found top out at 3 the result is "GLU@4".
        indice_max = 1
        If rb.RecordCount > 0 Then
            rb.MoveFirst()
            ' The name goes through Miroir, is cut before its first "@", and goes back through
            ' Miroir; the remaining text must convert with CShort.
            If InStr(rb.Fields("nom").Value, "@") > 0 Then
                nom_var_miroir = Miroir(rb.Fields("nom").Value)
                nom_var_cur = nom_var_miroir

                nom_var_cur = VB.Left(nom_var_cur, InStr(nom_var_cur, "@") - 1)
                nom_var_cur = Miroir(nom_var_cur)
            End If
            If Not (nom_var_cur = "") Then
                If CShort(nom_var_cur) > indice_max Then
                    indice_max = nom_var_cur
                End If
            End If
            ' The first row is handled above the loop; the loop repeats the same extraction for
            ' the remaining rows.
            rb.MoveNext
            Do While rb.EOF = False
                If InStr(rb.Fields("nom").Value, "@") > 0 Then
                    nom_var_miroir = Miroir(rb.Fields("nom").Value)
                    nom_var_cur = nom_var_miroir

                    nom_var_cur = VB.Left(nom_var_cur, InStr(nom_var_cur, "@") - 1)
                    nom_var_cur = Miroir(nom_var_cur)
                End If
                If Not (nom_var_cur = "") Then
                    If CShort(nom_var_cur) > indice_max Then
                        indice_max = nom_var_cur
                    End If
                End If
                rb.MoveNext()
            Loop
        End If

        rb.Close()

        ' "+" binds tighter than "&", so the suffix is computed before concatenation: indice_max 3
        ' gives name & "@4".
        var_a_creer = nom_var_orig & "@" & indice_max + 1

        Exit Sub

ERR_DEF:
        ' Any error, such as a suffix CShort cannot convert, ends up here before the final
        ' assignment, so var_a_creer keeps the value it was passed.
        MsgBox("Erreur " & Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "variable de création")
    End Sub

    ''' <summary>
    ''' Refills the variable list from bio_base and allows the link choice only when the list has at
    ''' least one entry.
    ''' </summary>
    Public Sub MAJ_liste_var()
        On Error GoTo ERR_lower
        Dim btemp, bcopy As DAO.Recordset
        Dim i As Integer
        Dim j As Integer
        Dim r As Object
        Dim i_sav As Integer

        'Suppression des variables de la liste
        ListVarTeltarex.Items.Clear()

        'Ouverture de la table des variables Teltarex
        btemp = db_com.OpenRecordset("bio_base", DAO.RecordsetTypeEnum.dbOpenTable)
        ' Iterates a clone with the "nom" index set, so entries are added in name order.
        bcopy = btemp.Clone()

        'Ajout des variables dans la liste déroulante
        bcopy.Index = "nom"
        bcopy.MoveFirst()
        i = 0
        Do While bcopy.EOF = False
            ' For a list variable, only names starting with the result's label plus "@" qualify,
            ' compared in upper case and without looking at annule; otherwise every non-empty,
            ' non-cancelled name qualifies.
            If variable_de_liste Then
                If UCase(VB.Left(bcopy.Fields("nom").Value, Len(resultats(indexResult).libelleAnalyse) + 1)) = UCase(resultats(indexResult).libelleAnalyse & "@") Then
                    ListVarTeltarex.Items.Add(bcopy.Fields("nom").Value)
                    i = i + 1
                End If
            Else
                If ((bcopy.Fields("nom").Value <> "") And (bcopy.Fields("annule").Value = 0)) Then
                    ListVarTeltarex.Items.Add(bcopy.Fields("nom").Value)
                    i = i + 1
                End If
            End If
            bcopy.MoveNext()
        Loop
        bcopy.Close()
        btemp.Close()

        'Si on a trouvé au moins 1 variable, possibilite de la correspondance avec une var existante
        _SSChoix_1.Enabled = ListVarTeltarex.Items.Count > 0

        ' With nothing to link to, creation becomes the only checked choice.
        If ListVarTeltarex.Items.Count = 0 Then
            _SSChoix_0.Checked = True
            _SSChoix_1.Checked = False
        End If

        Exit Sub

ERR_lower:
        MsgBox("Erreur " & Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "MAJ_liste_var")
    End Sub

    ''' <summary>
    ''' Cancels the whole run after confirmation. It offers to roll back links and new variables
    ''' added since Load, then cancels in frmbio and closes frmResult.
    ''' </summary>
    Private Sub boutonAnnul_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonAnnul.Click

        If MsgBox("Voulez-vous vraiment annuler le traitement de ce résultat?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        'Si des variables sont présentes dans la table de correspondances HPRIM,
        'on propose à l'utilisateur de les conserver.
        If flg_modif Then
            If MsgBox("Au moins 1 correspondance a été faite entre les variables " & " envoyées par le laboratoire et celles contenues dans les tables " & "d'Teltarex. " & " Voulez-vous la (les) garder?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                ' Deletes only rows whose num is above the snapshot taken at Load, so
                ' correspondences that existed before this form opened stay.
                RequeteSQL = "DELETE FROM " & nomTableHPRIMCORRESP & " WHERE num > " & maxNumHPRIMCorrespAvantModif & ";"
                baseHPRIM.Execute(RequeteSQL)
            End If
        End If


        If flg_BioBaseModif Then
            If MsgBox("Au moins 1 nouvelle variable a été insérée dans les tables d'Teltarex " & "au cours du processus. " & " Voulez-vous la (les) garder?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                ' maxNumBioBaseAvantModif is the highest num of all rows but 1000, read at Load.
                RequeteSQL = "DELETE FROM bio_base WHERE num > " & maxNumBioBaseAvantModif & " AND num <> 1000;"
                base_com.Execute(RequeteSQL)
            End If
        End If

        _SSChoix_1.Enabled = True

        ' The form is hidden and pending events are pumped before frmResult is closed, and the
        ' flags are set only after that.
        frmbio.annule_Click(Nothing, New System.EventArgs())
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        frmResult.Close()

        System.Windows.Forms.Application.DoEvents()

        ' annulVar and continue_Renamed are how this form reports the cancellation to the code
        ' that reads them.
        annulVar = True
        continue_Renamed = True
    End Sub
	
	''' <summary>
	''' Skips the result: both choixMAJVar entries become False, so neither creation nor linking is
	''' requested, and continue_Renamed is set.
	''' </summary>
	Private Sub boutonIgnore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonIgnore.Click
		If (MsgBox("Le fait d'ignorer cette variable vous obligera peut-être à la saisir manuellement dans Teltarex. " & "Confirmez-vous votre choix?", MsgBoxStyle.Exclamation + MsgBoxStyle.OKCancel) = MsgBoxResult.Cancel) Then
			Exit Sub
		End If
		continueVar = True
		choixMAJVar(1) = False
		choixMAJVar(2) = False
		_SSChoix_1.Enabled = True
		
		
		Me.Hide()
		continue_Renamed = True
	End Sub
	
    ''' <summary>
    ''' Applies the checked choice. Creation hands over to frmbio; linking checks units and types,
    ''' then stores the link. The form is hidden on success.
    ''' </summary>
    Public Sub boutonValide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonValide.Click

        Dim table_com As DAO.Recordset
        Dim i As Short

        '*********Creation d'une nouvelle variable************
        Try

            If _SSChoix_0.Checked Then
                ' Re-running the creation handler recomputes the suffixed name in
                ' variable_creation before frmbio.b_variable_Click runs.
                SSChoix_Click(_SSChoix_0, eventArgs)
                frmbio.b_variable_Click(Nothing, New System.EventArgs())

                System.Windows.Forms.Application.DoEvents()
                ' If frmbio did not set continue_Renamed, the form stays visible so the user can
                ' choose again.
                If Not continue_Renamed Then
                    Exit Sub
                End If

                '******************Faire une correspondance******************
            ElseIf _SSChoix_1.Checked Then
                'On vérifie si l'unité de la variable unéue que l'on veut mapper est la même que
                'celle de la variable trouvée dans les tables d'Teltarex

                RequeteSQL = "SELECT num, unite, num_forme FROM bio_base WHERE nom = '" & sql_str(VB6.GetItemString(Me.ListVarTeltarex, Me.ListVarTeltarex.SelectedIndex)) & "' and annule = false;"

                ' If the selected name matches no live row, reading Fields throws, and the Catch
                ' shows the message without linking anything.
                table_com = base_com.OpenRecordset(RequeteSQL)
                ' The unit check compares the stored unit with the text box picked by
                ' ssUnite_Click, ignoring case; a mismatch can still be accepted.
                If table_com.Fields("unite").Value.toUpper() <> Me.unite(uniteChoisie).Text.toUpper() Then
                    If MsgBox("Les unités des variables que vous voulez mettre en correspondance ne sont pas les mêmes." & vbCrLf & " Confirmez-vous votre choix?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Attention") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                'Test de compatibilité des types i.e :
                '   - num ne peut contenir que des variables de type 2
                '   - non num ne peut contenir que des variables de type 4 ou 5
                ' Pour les variables de liste,
                '   - on en peut pas partir d'une variable individuelle à une variable de liste
                '   - on peut pas pointer vers une variable simple

                i = table_com.Fields("num_forme").Value

                ' Numeric results need num_forme 2. For text results, num_forme 1 gets the
                ' list-specific message, and every other value except 4 and 5 gets the general
                ' mismatch, e.g. 3.
                If var_num And i <> 2 Then ' une variable numerique ne peut pointer que sur une variable de type 2
                    MsgBox("Les types des variables que vous voulez mettre en correspondance ne sont pas les mêmes.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                If Not var_num And i = 1 Then 'Renseignement de var numerique a list
                    MsgBox("La variable avec laquelle vous essayez de faire un lien est une variable liste." & vbCrLf & "On ne peut pas lui affecter une variable individuelle.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                If Not var_num And Not ((i = 4) Or (i = 5)) Then
                    MsgBox("Les types des variables que vous voulez mettre en correspondance ne sont pas les mêmes.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                If Not variable_de_liste Then

                    'On crée une table de correspondance
                    RequeteSQL = "INSERT INTO " & nomTableHPRIMCORRESP & " (numBioBase, nom, unite) " & "VALUES (""" & table_com.Fields("num").Value & """, """ & Replace(Me.varInconnue.Text, """", """""") & """, """ & Replace(Me.unite(uniteChoisie).Text, """", """""") & """);"

                    baseHPRIM.Execute(RequeteSQL)
                Else
                    ' A list variable is not stored as a correspondence; the result simply takes
                    ' the chosen bio_base name.
                    resultats(indexResult).libelleAnalyse = VB6.GetItemString(ListVarTeltarex, ListVarTeltarex.SelectedIndex)
                End If
                continueVar = True
                flg_modif = True

                continue_Renamed = True
            End If
            ' Saved on every successful path so the same entry is reselected next time;
            ' SelectedIndex is -1 when nothing is selected.
            indiceList = ListVarTeltarex.SelectedIndex
            _SSChoix_1.Enabled = True

            Me.Hide()

        Catch ex As Exception
            MsgBox(ex.Message & " : " & ex.StackTrace)
        Finally
            ' table_com is Nothing on the creation path, hence the test before closing.
            If table_com IsNot Nothing Then table_com.Close()
        End Try

    End Sub
	
	''' <summary>
	''' Not wired to an event; Load calls it directly. It refreshes both choices and the labels
	''' while keeping whichever choice was checked on entry.
	''' </summary>
	Private Sub frmVarInconnue_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error GoTo ERR_lower
        Dim indSel As Short

        If _SSChoix_0.Checked = True Then
            indSel = 1 ' creer nouvelle variable
        ElseIf _SSChoix_1.Checked = True Then
            indSel = 2 ' correspondance avec var de la bio_base
        Else
            indSel = 0
        End If

        ' Once SSChoix_Click has set a creation name in variable_creation, the rest of the refresh
        ' is skipped.
        bascommun_frm.fin_form_active(Me)
        System.Windows.Forms.Application.DoEvents()

        If Not variable_creation = "" Then
            Exit Sub
        End If

        'Ajout du test sur le Enabled
        If Not _SSChoix_1.Enabled Then
            ' Running the handlers on unchecked buttons disables the list and clears its unit
            ' panel, and resets the displayed name to the plain result label.
            _SSChoix_1.Checked = False
            SSChoix_Click(_SSChoix_1, New System.EventArgs())
        End If

        _SSChoix_0.Checked = False
        SSChoix_Click(_SSChoix_0, New System.EventArgs())

        System.Windows.Forms.Application.DoEvents()

        ' Shows the result's position, e.g. "3/12" for the third of 12 fields.
        label_no_var.Text = indexResult & "/" & nbChamps

        If var_num Then
            label_type.Text = "(Numérique)"
        Else
            label_type.Text = "(Littéral)"
        End If
        ' The link choice is the default when neither is checked; the saved choice then overrides
        ' it.
        If Not _SSChoix_0.Checked And Not _SSChoix_1.Checked Then
            _SSChoix_1.Checked = True
        End If

        If indSel <> 0 Then
            If indSel = 1 Then
                _SSChoix_0.Checked = True
            ElseIf indSel = 2 Then
                _SSChoix_1.Checked = True
            End If
        End If
        Exit Sub

ERR_lower:
        MsgBox("Erreur " & Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "activation de la feuille pour les variables inconnues")
    End Sub

    ''' <summary>
    ''' The handlers are attached here before the error trap, so a failure while wiring them is not
    ''' caught by ERR_frmVar.
    ''' </summary>
    Private Sub frmVarInconnue_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        sschoix(0) = _SSChoix_0
        sschoix(1) = _SSChoix_1
        ssunite(0) = _SSUnite_0
        ssunite(1) = _SSUnite_1
        unite(0) = _unite_0
        unite(1) = _unite_1
        AddHandler _SSChoix_0.Click, AddressOf SSChoix_Click
        AddHandler _SSChoix_1.Click, AddressOf SSChoix_Click
        AddHandler _SSUnite_0.Click, AddressOf ssUnite_Click
        AddHandler _SSUnite_1.Click, AddressOf ssUnite_Click
        On Error GoTo ERR_frmVar

        ' Scales from a 12000 x 9000 twip design: a 6000-twip-wide form on a 1280-pixel screen at
        ' 15 twips per pixel (19200 twips) becomes 6000 / 12000 * 19200 = 9600 twips.
        Me.Width = (VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
        Me.Height = (VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))

        Dim c As System.Windows.Forms.Control
        ' Controls get the same ratio for size and position; errors from controls that reject it
        ' are resumed past below.
        For Each c In Controls
            c.Width = (VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(c.Width) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
            c.Height = (VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(c.Height) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
            c.Left = (VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(c.Left) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
            c.Top = (VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(c.Top) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
        Next c
        ListVarTeltarex.Enabled = True

        table_com = base_com.OpenRecordset("SELECT num, nom, libelle_ordo, unite " & "FROM bio_base " & "WHERE num <> 1000 " & "ORDER BY num ASC;")

        ' An empty result gives 0, so every row counts as new.
        If table_com.RecordCount = 0 Then
            maxNumBioBaseAvantModif = 0
        Else
            ' The query is sorted by num, so the last row holds the highest num other than 1000.
            table_com.MoveFirst()
            table_com.MoveLast()
            maxNumBioBaseAvantModif = table_com.Fields("num").Value
        End If

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

        RequeteSQL = "SELECT num FROM " & nomTableHPRIMCORRESP & " ORDER BY num ASC;"

        table_CorrespHPRIM = baseHPRIM.OpenRecordset(RequeteSQL)
        If table_CorrespHPRIM.RecordCount = 0 Then
            maxNumHPRIMCorrespAvantModif = 0
        Else
            table_CorrespHPRIM.MoveLast()
            maxNumHPRIMCorrespAvantModif = table_CorrespHPRIM.Fields("num").Value
        End If

        If ListVarTeltarex.Items.Count > 0 Then
            ' SSChoix_Click only acts on a checked button, so this call changes something only if
            ' the creation choice was already checked.
            SSChoix_Click(_SSChoix_0, New System.EventArgs())
        End If
        System.Windows.Forms.Application.DoEvents()

        'On lui donne une valeur par défaut
        _SSUnite_0.Checked = True
        ssUnite_Click(_SSUnite_0, New System.EventArgs())
        System.Windows.Forms.Application.DoEvents()

        frmVarInconnue_Activate(Me, New System.EventArgs())
        Exit Sub

ERR_frmVar:
        ' on verifie l'erreur ne provient que de widtyh ou height car elles ont été déjà validés
        ' le fait de changer la taille d'un frame est autorisé sur une taille plus petite donc on ne verifie pas
        If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
            ' Resume Next continues with the statement after the one that failed, so sizing a
            ' control that refuses it does not stop the loop.
            Resume Next
        End If
        MsgBox("Erreur " & Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "chargement de la feuille")
    End Sub
	
	Private Sub frmVarInconnue_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' Only user-initiated closes are cancelled; the buttons hide the form instead.
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub frmVarInconnue_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Any resize puts the form back to maximized.
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
	End Sub
	
	Private Sub frmVarInconnue_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        flg_modif = False
	End Sub
	
	Private Sub ListVarTeltarex_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListVarTeltarex.SelectedIndexChanged
		' Shows the selected variable's unit so it can be compared with the unit of the unknown
		' result before linking.
		RequeteSQL = "SELECT unite FROM bio_base WHERE nom  = '" & sql_str(VB6.GetItemString(ListVarTeltarex, ListVarTeltarex.SelectedIndex)) & "' and annule = false;"
		table_com = base_com.OpenRecordset(RequeteSQL)
		SSPanelUniteVarTeltarex.Text = table_com.Fields("unite").Value
		table_com.Close()
	End Sub
	
	''' <summary>
	''' Hides the form without touching continueVar or continue_Renamed, unlike the other buttons.
	''' </summary>
	Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
		Me.Hide()
	End Sub
	
    ''' <summary>
    ''' The index comes from the last character of the sender's name, so "_SSChoix_1" gives 1; the
    ''' method runs both from Click and from direct calls with either button.
    ''' </summary>
    Public Sub SSChoix_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim indexChoisi As Short

        indexChoisi = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

        On Error GoTo ERR_ChoixActi
        If sschoix(indexChoisi) Is Nothing Then
            Exit Sub
        End If

        If sschoix(indexChoisi).checked = True Then

            'Paramétrage du type de MAJ des variables dans la table bio_base
            choixMAJVar(indexChoisi + 1) = True
            ' Index 0 sets choixMAJVar(1) True and choixMAJVar(2) False; index 1 sets
            ' choixMAJVar(2) True and, since (1 + 1) Mod 2 + 1 = 1, choixMAJVar(1) False.
            choixMAJVar((indexChoisi + 1) Mod 2 + 1) = False
            sschoix((indexChoisi + 1) Mod 2).checked = False

            'Si le 2ème Enabled = True, on donne le focus à la liste de variables
            If indexChoisi = 1 And sschoix(indexChoisi).checked = True Then
                ListVarTeltarex.Enabled = True
                If ListVarTeltarex.Items.Count > indiceList And indexChoisi = 1 Then
                    ListVarTeltarex.SelectedIndex = indiceList
                End If

                ' Focus is moved only while the form is shown.
                If Visible Then
                    ListVarTeltarex.Focus()
                End If
            End If
        End If

        If indexChoisi = 1 And sschoix(indexChoisi).checked = False Then
            ListVarTeltarex.Enabled = False
            SSPanelUniteVarTeltarex.Text = ""
        End If

        ' Checking creation computes and shows the suffixed name; unchecking it shows the plain
        ' result label.
        If indexChoisi = 0 And sschoix(indexChoisi).checked Then
            variable_creation = resultats(indexResult).libelleAnalyse
            def_var_creation(variable_creation)
            varInconnue.Text = variable_creation
        End If
        If indexChoisi = 0 And sschoix(indexChoisi).checked = False Then
            variable_creation = resultats(indexResult).libelleAnalyse
            varInconnue.Text = variable_creation
        End If
        Exit Sub

ERR_ChoixActi:
        If Err.Number = 9 Then ' sschoix.checked = false
            Resume Next
        End If
        If Err.Number = 380 Then ' iValue invalide
            ' If restoring the saved list position fails with this error, the index falls back to
            ' 0 and execution continues.
            indiceList = 0
            Resume Next
        End If
        MsgBox("Erreur " & Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "choix du traitement")
    End Sub
	
	Private Sub SSPanelApercu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSPanelApercu.Click
        ' Shows the preview modally, then drops the frmApercu reference once it closes.
        frmApercu.ShowDialog()
        frmApercu = Nothing
	End Sub
	
	''' <summary>
	''' Keeps exactly one of the two unit boxes highlighted and records its index in uniteChoisie,
	''' preferring a box that has text.
	''' </summary>
	Private Sub ssUnite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim indexclic As Short
        indexclic = Mid(eventSender.name, Len(eventSender.name), 1)

        ' Clicking an empty box while the other has text moves the choice across, e.g. box 0 empty
        ' and box 1 "mmol/L" selects 1. The recursive call ends at once because box 1 has text.
        If unite(indexclic).Text = "" And unite((indexclic + 1) Mod 2).Text <> "" Then
            ssunite(indexclic).Checked = False
            unite(indexclic).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            ssunite((indexclic + 1) Mod 2).Checked = True
            unite((indexclic + 1) Mod 2).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(251, 196, 121))
            ssUnite_Click(ssunite((indexclic + 1) Mod 2), New System.EventArgs())
            uniteChoisie = (indexclic + 1) Mod 2
        End If
        ' If both boxes are empty, neither branch runs and uniteChoisie keeps its previous value.
        If unite(indexclic).Text <> "" Then
            unite(indexclic).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(251, 196, 121))
            uniteChoisie = indexclic Mod 2
            unite((indexclic + 1) Mod 2).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        End If
	End Sub
End Class
