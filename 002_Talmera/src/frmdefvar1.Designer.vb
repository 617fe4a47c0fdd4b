<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmdefvar1
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents t_aide As System.Windows.Forms.PictureBox
	Public WithEvents cnom As System.Windows.Forms.ListBox
	Public WithEvents b_masque As System.Windows.Forms.Button
	Public WithEvents liste_variable As System.Windows.Forms.GroupBox
	Public WithEvents _classe_4 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_9 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_1 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_2 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_3 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_5 As System.Windows.Forms.RadioButton
	Public WithEvents Frame3D3 As System.Windows.Forms.GroupBox
	Public WithEvents _choix_0 As System.Windows.Forms.TextBox
	Public WithEvents _choix_1 As System.Windows.Forms.TextBox
	Public WithEvents _choix_2 As System.Windows.Forms.TextBox
	Public WithEvents _choix_3 As System.Windows.Forms.TextBox
	Public WithEvents _choix_4 As System.Windows.Forms.TextBox
	Public WithEvents _choix_5 As System.Windows.Forms.TextBox
	Public WithEvents _choix_6 As System.Windows.Forms.TextBox
	Public WithEvents _choix_7 As System.Windows.Forms.TextBox
	Public WithEvents _choix_8 As System.Windows.Forms.TextBox
	Public WithEvents _choix_9 As System.Windows.Forms.TextBox
	Public WithEvents coef As System.Windows.Forms.TextBox
	Public WithEvents lettre_clef As System.Windows.Forms.TextBox
	Public WithEvents prix_ttc As System.Windows.Forms.TextBox
	Public WithEvents prix_ss As System.Windows.Forms.TextBox
	Public WithEvents unique As System.Windows.Forms.CheckBox
	Public WithEvents calcul As System.Windows.Forms.CheckBox
	Public WithEvents saisie As System.Windows.Forms.CheckBox
	Public WithEvents suivie As System.Windows.Forms.CheckBox
	Public WithEvents non_prescriptible As System.Windows.Forms.CheckBox
	Public WithEvents liste_detaillee As System.Windows.Forms.CheckBox
	Public WithEvents titre_cache As System.Windows.Forms.CheckBox
	Public WithEvents _rmo_1 As System.Windows.Forms.RadioButton
	Public WithEvents _rmo_2 As System.Windows.Forms.RadioButton
	Public WithEvents _rmo_3 As System.Windows.Forms.RadioButton
	Public WithEvents _rmo_0 As System.Windows.Forms.RadioButton
	Public WithEvents lcoef As System.Windows.Forms.Label
	Public WithEvents llettre_clef As System.Windows.Forms.Label
	Public WithEvents Lprix As System.Windows.Forms.Label
	Public WithEvents lprix_ss As System.Windows.Forms.Label
    Public WithEvents Options As System.Windows.Forms.GroupBox
    Public WithEvents unite As System.Windows.Forms.TextBox
	Public WithEvents max As System.Windows.Forms.TextBox
	Public WithEvents min As System.Windows.Forms.TextBox
	Public WithEvents nom As System.Windows.Forms.TextBox
	Public WithEvents libelle As System.Windows.Forms.TextBox
	Public WithEvents liste As System.Windows.Forms.ListBox
	Public WithEvents cclasse As System.Windows.Forms.ComboBox
	Public WithEvents cforme As System.Windows.Forms.ComboBox
	Public WithEvents descriptif As System.Windows.Forms.TextBox
	Public WithEvents _stype_4 As System.Windows.Forms.RadioButton
	Public WithEvents _stype_2 As System.Windows.Forms.RadioButton
	Public WithEvents _stype_1 As System.Windows.Forms.RadioButton
	Public WithEvents _stype_3 As System.Windows.Forms.RadioButton
	Public WithEvents _stype_5 As System.Windows.Forms.RadioButton
	Public WithEvents _stype_0 As System.Windows.Forms.RadioButton
	Public WithEvents lb_descriptif As System.Windows.Forms.Label
	Public WithEvents lb_unite As System.Windows.Forms.Label
	Public WithEvents lb_max As System.Windows.Forms.Label
	Public WithEvents lb_min As System.Windows.Forms.Label
	Public WithEvents lb_nom As System.Windows.Forms.Label
	Public WithEvents lb_libelle As System.Windows.Forms.Label
	Public WithEvents lb_liste As System.Windows.Forms.Label
	Public WithEvents lb_classe As System.Windows.Forms.Label
	Public WithEvents lb_forme As System.Windows.Forms.Label
    Public WithEvents definition As System.Windows.Forms.GroupBox
    Public WithEvents enregistre As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents masque As System.Windows.Forms.Button
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents ajoute As System.Windows.Forms.Button
	Public WithEvents efface As System.Windows.Forms.Button
	Public WithEvents tout As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.Panel
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me.liste_variable = New System.Windows.Forms.GroupBox
        Me.cnom = New System.Windows.Forms.ListBox
        Me.b_masque = New System.Windows.Forms.Button
        Me.Frame3D3 = New System.Windows.Forms.GroupBox
        Me._classe_4 = New System.Windows.Forms.RadioButton
        Me._classe_9 = New System.Windows.Forms.RadioButton
        Me._classe_1 = New System.Windows.Forms.RadioButton
        Me._classe_2 = New System.Windows.Forms.RadioButton
        Me._classe_3 = New System.Windows.Forms.RadioButton
        Me._classe_5 = New System.Windows.Forms.RadioButton
        Me.Options = New System.Windows.Forms.GroupBox
        Me._choix_0 = New System.Windows.Forms.TextBox
        Me._choix_1 = New System.Windows.Forms.TextBox
        Me._choix_2 = New System.Windows.Forms.TextBox
        Me._choix_3 = New System.Windows.Forms.TextBox
        Me._choix_4 = New System.Windows.Forms.TextBox
        Me._choix_5 = New System.Windows.Forms.TextBox
        Me._choix_6 = New System.Windows.Forms.TextBox
        Me._choix_7 = New System.Windows.Forms.TextBox
        Me._choix_8 = New System.Windows.Forms.TextBox
        Me._choix_9 = New System.Windows.Forms.TextBox
        Me.coef = New System.Windows.Forms.TextBox
        Me.lettre_clef = New System.Windows.Forms.TextBox
        Me.prix_ttc = New System.Windows.Forms.TextBox
        Me.prix_ss = New System.Windows.Forms.TextBox
        Me.unique = New System.Windows.Forms.CheckBox
        Me.calcul = New System.Windows.Forms.CheckBox
        Me.saisie = New System.Windows.Forms.CheckBox
        Me.suivie = New System.Windows.Forms.CheckBox
        Me.non_prescriptible = New System.Windows.Forms.CheckBox
        Me.liste_detaillee = New System.Windows.Forms.CheckBox
        Me.titre_cache = New System.Windows.Forms.CheckBox
        Me._rmo_1 = New System.Windows.Forms.RadioButton
        Me._rmo_2 = New System.Windows.Forms.RadioButton
        Me._rmo_3 = New System.Windows.Forms.RadioButton
        Me._rmo_0 = New System.Windows.Forms.RadioButton
        Me.lcoef = New System.Windows.Forms.Label
        Me.llettre_clef = New System.Windows.Forms.Label
        Me.Lprix = New System.Windows.Forms.Label
        Me.lprix_ss = New System.Windows.Forms.Label
        Me.definition = New System.Windows.Forms.GroupBox
        Me.unite = New System.Windows.Forms.TextBox
        Me.max = New System.Windows.Forms.TextBox
        Me.min = New System.Windows.Forms.TextBox
        Me.nom = New System.Windows.Forms.TextBox
        Me.libelle = New System.Windows.Forms.TextBox
        Me.liste = New System.Windows.Forms.ListBox
        Me.cclasse = New System.Windows.Forms.ComboBox
        Me.cforme = New System.Windows.Forms.ComboBox
        Me.descriptif = New System.Windows.Forms.TextBox
        Me._stype_4 = New System.Windows.Forms.RadioButton
        Me._stype_2 = New System.Windows.Forms.RadioButton
        Me._stype_1 = New System.Windows.Forms.RadioButton
        Me._stype_3 = New System.Windows.Forms.RadioButton
        Me._stype_5 = New System.Windows.Forms.RadioButton
        Me._stype_0 = New System.Windows.Forms.RadioButton
        Me.lb_descriptif = New System.Windows.Forms.Label
        Me.lb_unite = New System.Windows.Forms.Label
        Me.lb_max = New System.Windows.Forms.Label
        Me.lb_min = New System.Windows.Forms.Label
        Me.lb_nom = New System.Windows.Forms.Label
        Me.lb_libelle = New System.Windows.Forms.Label
        Me.lb_liste = New System.Windows.Forms.Label
        Me.lb_classe = New System.Windows.Forms.Label
        Me.lb_forme = New System.Windows.Forms.Label
        Me.enregistre = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.masque = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.ajoute = New System.Windows.Forms.Button
        Me.efface = New System.Windows.Forms.Button
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.liste_variable.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        Me.Options.SuspendLayout()
        Me.definition.SuspendLayout()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me.liste_variable)
        Me.tout.Controls.Add(Me.Frame3D3)
        Me.tout.Controls.Add(Me.Options)
        Me.tout.Controls.Add(Me.definition)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.masque)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Location = New System.Drawing.Point(12, 8)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 0
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(224, Byte), CType(192, Byte))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.t_aide.Location = New System.Drawing.Point(60, 152)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 51
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        'liste_variable
        '
        Me.liste_variable.Controls.Add(Me.cnom)
        Me.liste_variable.Controls.Add(Me.b_masque)
        Me.liste_variable.Location = New System.Drawing.Point(10, 47)
        Me.liste_variable.Name = "liste_variable"
        Me.liste_variable.Size = New System.Drawing.Size(209, 386)
        Me.liste_variable.TabIndex = 52
        Me.liste_variable.TabStop = False
        Me.liste_variable.Text = "Liste des variables"
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.SystemColors.Window
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnom.Location = New System.Drawing.Point(7, 24)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(193, 329)
        Me.cnom.TabIndex = 7
        Me.cnom.Visible = False
        '
        'b_masque
        '
        Me.b_masque.ForeColor = System.Drawing.Color.Green
        Me.b_masque.Location = New System.Drawing.Point(10, 360)
        Me.b_masque.Name = "b_masque"
        Me.b_masque.Size = New System.Drawing.Size(189, 20)
        Me.b_masque.TabIndex = 8
        Me.b_masque.Text = "Afficher les variables masquées"
        '
        'Frame3D3
        '
        Me.Frame3D3.Controls.Add(Me._classe_4)
        Me.Frame3D3.Controls.Add(Me._classe_9)
        Me.Frame3D3.Controls.Add(Me._classe_1)
        Me.Frame3D3.Controls.Add(Me._classe_2)
        Me.Frame3D3.Controls.Add(Me._classe_3)
        Me.Frame3D3.Controls.Add(Me._classe_5)
        Me.Frame3D3.Location = New System.Drawing.Point(8, 4)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(750, 41)
        Me.Frame3D3.TabIndex = 72
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Classification des variables"
        '
        '_classe_4
        '
        Me._classe_4.Location = New System.Drawing.Point(134, 14)
        Me._classe_4.Name = "_classe_4"
        Me._classe_4.Size = New System.Drawing.Size(114, 16)
        Me._classe_4.TabIndex = 2
        Me._classe_4.Text = "Biologie"
        '
        '_classe_9
        '
        Me._classe_9.Location = New System.Drawing.Point(512, 14)
        Me._classe_9.Name = "_classe_9"
        Me._classe_9.Size = New System.Drawing.Size(114, 16)
        Me._classe_9.TabIndex = 5
        Me._classe_9.Text = "Général"
        '
        '_classe_1
        '
        Me._classe_1.Location = New System.Drawing.Point(638, 14)
        Me._classe_1.Name = "_classe_1"
        Me._classe_1.Size = New System.Drawing.Size(105, 16)
        Me._classe_1.TabIndex = 6
        Me._classe_1.Text = "Maquette"
        Me._classe_1.Visible = False
        '
        '_classe_2
        '
        Me._classe_2.Location = New System.Drawing.Point(260, 14)
        Me._classe_2.Name = "_classe_2"
        Me._classe_2.Size = New System.Drawing.Size(114, 16)
        Me._classe_2.TabIndex = 3
        Me._classe_2.Text = "Paramédical"
        '
        '_classe_3
        '
        Me._classe_3.Location = New System.Drawing.Point(386, 14)
        Me._classe_3.Name = "_classe_3"
        Me._classe_3.Size = New System.Drawing.Size(114, 16)
        Me._classe_3.TabIndex = 4
        Me._classe_3.Text = "Imagerie"
        '
        '_classe_5
        '
        Me._classe_5.Location = New System.Drawing.Point(8, 14)
        Me._classe_5.Name = "_classe_5"
        Me._classe_5.Size = New System.Drawing.Size(114, 16)
        Me._classe_5.TabIndex = 1
        Me._classe_5.Text = "Médicament"
        '
        'Options
        '
        Me.Options.Controls.Add(Me._choix_0)
        Me.Options.Controls.Add(Me._choix_1)
        Me.Options.Controls.Add(Me._choix_2)
        Me.Options.Controls.Add(Me._choix_3)
        Me.Options.Controls.Add(Me._choix_4)
        Me.Options.Controls.Add(Me._choix_5)
        Me.Options.Controls.Add(Me._choix_6)
        Me.Options.Controls.Add(Me._choix_7)
        Me.Options.Controls.Add(Me._choix_8)
        Me.Options.Controls.Add(Me._choix_9)
        Me.Options.Controls.Add(Me.coef)
        Me.Options.Controls.Add(Me.lettre_clef)
        Me.Options.Controls.Add(Me.prix_ttc)
        Me.Options.Controls.Add(Me.prix_ss)
        Me.Options.Controls.Add(Me.unique)
        Me.Options.Controls.Add(Me.calcul)
        Me.Options.Controls.Add(Me.saisie)
        Me.Options.Controls.Add(Me.suivie)
        Me.Options.Controls.Add(Me.non_prescriptible)
        Me.Options.Controls.Add(Me.liste_detaillee)
        Me.Options.Controls.Add(Me.titre_cache)
        Me.Options.Controls.Add(Me._rmo_1)
        Me.Options.Controls.Add(Me._rmo_2)
        Me.Options.Controls.Add(Me._rmo_3)
        Me.Options.Controls.Add(Me._rmo_0)
        Me.Options.Controls.Add(Me.lcoef)
        Me.Options.Controls.Add(Me.llettre_clef)
        Me.Options.Controls.Add(Me.Lprix)
        Me.Options.Controls.Add(Me.lprix_ss)
        Me.Options.Location = New System.Drawing.Point(524, 47)
        Me.Options.Name = "Options"
        Me.Options.Size = New System.Drawing.Size(235, 386)
        Me.Options.TabIndex = 53
        Me.Options.TabStop = False
        Me.Options.Text = "Options concernant la variable"
        '
        '_choix_0
        '
        Me._choix_0.AcceptsReturn = True
        Me._choix_0.BackColor = System.Drawing.SystemColors.Window
        Me._choix_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_0.Location = New System.Drawing.Point(124, 25)
        Me._choix_0.MaxLength = 0
        Me._choix_0.Name = "_choix_0"
        Me._choix_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_0.Size = New System.Drawing.Size(101, 20)
        Me._choix_0.TabIndex = 33
        Me._choix_0.Text = "choix(0)"
        Me._choix_0.Visible = False
        '
        '_choix_1
        '
        Me._choix_1.AcceptsReturn = True
        Me._choix_1.BackColor = System.Drawing.SystemColors.Window
        Me._choix_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_1.Location = New System.Drawing.Point(124, 49)
        Me._choix_1.MaxLength = 0
        Me._choix_1.Name = "_choix_1"
        Me._choix_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_1.Size = New System.Drawing.Size(101, 20)
        Me._choix_1.TabIndex = 34
        Me._choix_1.Visible = False
        '
        '_choix_2
        '
        Me._choix_2.AcceptsReturn = True
        Me._choix_2.BackColor = System.Drawing.SystemColors.Window
        Me._choix_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_2.Location = New System.Drawing.Point(124, 73)
        Me._choix_2.MaxLength = 0
        Me._choix_2.Name = "_choix_2"
        Me._choix_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_2.Size = New System.Drawing.Size(101, 20)
        Me._choix_2.TabIndex = 35
        Me._choix_2.Visible = False
        '
        '_choix_3
        '
        Me._choix_3.AcceptsReturn = True
        Me._choix_3.BackColor = System.Drawing.SystemColors.Window
        Me._choix_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_3.Location = New System.Drawing.Point(124, 97)
        Me._choix_3.MaxLength = 0
        Me._choix_3.Name = "_choix_3"
        Me._choix_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_3.Size = New System.Drawing.Size(101, 20)
        Me._choix_3.TabIndex = 36
        Me._choix_3.Visible = False
        '
        '_choix_4
        '
        Me._choix_4.AcceptsReturn = True
        Me._choix_4.BackColor = System.Drawing.SystemColors.Window
        Me._choix_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_4.Location = New System.Drawing.Point(124, 121)
        Me._choix_4.MaxLength = 0
        Me._choix_4.Name = "_choix_4"
        Me._choix_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_4.Size = New System.Drawing.Size(101, 20)
        Me._choix_4.TabIndex = 37
        Me._choix_4.Visible = False
        '
        '_choix_5
        '
        Me._choix_5.AcceptsReturn = True
        Me._choix_5.BackColor = System.Drawing.SystemColors.Window
        Me._choix_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_5.Location = New System.Drawing.Point(124, 145)
        Me._choix_5.MaxLength = 0
        Me._choix_5.Name = "_choix_5"
        Me._choix_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_5.Size = New System.Drawing.Size(101, 20)
        Me._choix_5.TabIndex = 38
        Me._choix_5.Visible = False
        '
        '_choix_6
        '
        Me._choix_6.AcceptsReturn = True
        Me._choix_6.BackColor = System.Drawing.SystemColors.Window
        Me._choix_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_6.Location = New System.Drawing.Point(124, 169)
        Me._choix_6.MaxLength = 0
        Me._choix_6.Name = "_choix_6"
        Me._choix_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_6.Size = New System.Drawing.Size(101, 20)
        Me._choix_6.TabIndex = 39
        Me._choix_6.Visible = False
        '
        '_choix_7
        '
        Me._choix_7.AcceptsReturn = True
        Me._choix_7.BackColor = System.Drawing.SystemColors.Window
        Me._choix_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_7.Location = New System.Drawing.Point(124, 193)
        Me._choix_7.MaxLength = 0
        Me._choix_7.Name = "_choix_7"
        Me._choix_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_7.Size = New System.Drawing.Size(101, 20)
        Me._choix_7.TabIndex = 40
        Me._choix_7.Visible = False
        '
        '_choix_8
        '
        Me._choix_8.AcceptsReturn = True
        Me._choix_8.BackColor = System.Drawing.SystemColors.Window
        Me._choix_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_8.Location = New System.Drawing.Point(124, 217)
        Me._choix_8.MaxLength = 0
        Me._choix_8.Name = "_choix_8"
        Me._choix_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_8.Size = New System.Drawing.Size(101, 20)
        Me._choix_8.TabIndex = 41
        Me._choix_8.Visible = False
        '
        '_choix_9
        '
        Me._choix_9.AcceptsReturn = True
        Me._choix_9.BackColor = System.Drawing.SystemColors.Window
        Me._choix_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._choix_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._choix_9.Location = New System.Drawing.Point(124, 241)
        Me._choix_9.MaxLength = 0
        Me._choix_9.Name = "_choix_9"
        Me._choix_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_9.Size = New System.Drawing.Size(101, 20)
        Me._choix_9.TabIndex = 42
        Me._choix_9.Text = "choix(9)"
        Me._choix_9.Visible = False
        '
        'coef
        '
        Me.coef.AcceptsReturn = True
        Me.coef.BackColor = System.Drawing.SystemColors.Window
        Me.coef.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.coef.ForeColor = System.Drawing.SystemColors.WindowText
        Me.coef.HideSelection = False
        Me.coef.Location = New System.Drawing.Point(118, 354)
        Me.coef.MaxLength = 0
        Me.coef.Name = "coef"
        Me.coef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.coef.Size = New System.Drawing.Size(109, 20)
        Me.coef.TabIndex = 44
        Me.coef.Visible = False
        '
        'lettre_clef
        '
        Me.lettre_clef.AcceptsReturn = True
        Me.lettre_clef.BackColor = System.Drawing.SystemColors.Window
        Me.lettre_clef.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lettre_clef.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lettre_clef.Location = New System.Drawing.Point(118, 330)
        Me.lettre_clef.MaxLength = 0
        Me.lettre_clef.Name = "lettre_clef"
        Me.lettre_clef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lettre_clef.Size = New System.Drawing.Size(109, 20)
        Me.lettre_clef.TabIndex = 43
        Me.lettre_clef.Visible = False
        '
        'prix_ttc
        '
        Me.prix_ttc.AcceptsReturn = True
        Me.prix_ttc.BackColor = System.Drawing.SystemColors.Window
        Me.prix_ttc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.prix_ttc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.prix_ttc.Location = New System.Drawing.Point(118, 330)
        Me.prix_ttc.MaxLength = 0
        Me.prix_ttc.Name = "prix_ttc"
        Me.prix_ttc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prix_ttc.Size = New System.Drawing.Size(109, 20)
        Me.prix_ttc.TabIndex = 55
        Me.prix_ttc.Visible = False
        '
        'prix_ss
        '
        Me.prix_ss.AcceptsReturn = True
        Me.prix_ss.BackColor = System.Drawing.SystemColors.Window
        Me.prix_ss.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.prix_ss.ForeColor = System.Drawing.SystemColors.WindowText
        Me.prix_ss.Location = New System.Drawing.Point(118, 354)
        Me.prix_ss.MaxLength = 0
        Me.prix_ss.Name = "prix_ss"
        Me.prix_ss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prix_ss.Size = New System.Drawing.Size(109, 20)
        Me.prix_ss.TabIndex = 54
        Me.prix_ss.Visible = False
        '
        'unique
        '
        Me.unique.Location = New System.Drawing.Point(10, 25)
        Me.unique.Name = "unique"
        Me.unique.Size = New System.Drawing.Size(79, 15)
        Me.unique.TabIndex = 22
        Me.unique.Text = "unique"
        Me.unique.Visible = False
        '
        'calcul
        '
        Me.calcul.Location = New System.Drawing.Point(10, 85)
        Me.calcul.Name = "calcul"
        Me.calcul.Size = New System.Drawing.Size(79, 15)
        Me.calcul.TabIndex = 25
        Me.calcul.Text = "calculée"
        Me.calcul.Visible = False
        '
        'saisie
        '
        Me.saisie.Location = New System.Drawing.Point(10, 45)
        Me.saisie.Name = "saisie"
        Me.saisie.Size = New System.Drawing.Size(79, 15)
        Me.saisie.TabIndex = 23
        Me.saisie.Text = "saisie"
        Me.saisie.Visible = False
        '
        'suivie
        '
        Me.suivie.Location = New System.Drawing.Point(10, 65)
        Me.suivie.Name = "suivie"
        Me.suivie.Size = New System.Drawing.Size(79, 15)
        Me.suivie.TabIndex = 24
        Me.suivie.Text = "suivie"
        Me.suivie.Visible = False
        '
        'non_prescriptible
        '
        Me.non_prescriptible.Location = New System.Drawing.Point(2, 185)
        Me.non_prescriptible.Name = "non_prescriptible"
        Me.non_prescriptible.Size = New System.Drawing.Size(120, 16)
        Me.non_prescriptible.TabIndex = 26
        Me.non_prescriptible.Text = "non prescriptible"
        Me.non_prescriptible.Visible = False
        '
        'liste_detaillee
        '
        Me.liste_detaillee.Location = New System.Drawing.Point(2, 205)
        Me.liste_detaillee.Name = "liste_detaillee"
        Me.liste_detaillee.Size = New System.Drawing.Size(120, 16)
        Me.liste_detaillee.TabIndex = 27
        Me.liste_detaillee.Text = "liste détaillée/ordo"
        Me.liste_detaillee.Visible = False
        '
        'titre_cache
        '
        Me.titre_cache.Location = New System.Drawing.Point(2, 225)
        Me.titre_cache.Name = "titre_cache"
        Me.titre_cache.Size = New System.Drawing.Size(120, 16)
        Me.titre_cache.TabIndex = 28
        Me.titre_cache.Text = "titre caché sur ordo"
        Me.titre_cache.Visible = False
        '
        '_rmo_1
        '
        Me._rmo_1.Location = New System.Drawing.Point(8, 260)
        Me._rmo_1.Name = "_rmo_1"
        Me._rmo_1.Size = New System.Drawing.Size(113, 15)
        Me._rmo_1.TabIndex = 30
        Me._rmo_1.Text = "RMO systématique"
        Me._rmo_1.Visible = False
        '
        '_rmo_2
        '
        Me._rmo_2.Location = New System.Drawing.Point(8, 280)
        Me._rmo_2.Name = "_rmo_2"
        Me._rmo_2.Size = New System.Drawing.Size(159, 15)
        Me._rmo_2.TabIndex = 31
        Me._rmo_2.Text = "RMO conditionnelle interne"
        Me._rmo_2.Visible = False
        '
        '_rmo_3
        '
        Me._rmo_3.Location = New System.Drawing.Point(8, 298)
        Me._rmo_3.Name = "_rmo_3"
        Me._rmo_3.Size = New System.Drawing.Size(155, 15)
        Me._rmo_3.TabIndex = 32
        Me._rmo_3.Text = "RMO conditionnelle externe"
        Me._rmo_3.Visible = False
        '
        '_rmo_0
        '
        Me._rmo_0.Location = New System.Drawing.Point(8, 242)
        Me._rmo_0.Name = "_rmo_0"
        Me._rmo_0.Size = New System.Drawing.Size(81, 15)
        Me._rmo_0.TabIndex = 29
        Me._rmo_0.Text = "Hors RMO"
        Me._rmo_0.Visible = False
        '
        'lcoef
        '
        Me.lcoef.AutoSize = True
        Me.lcoef.BackColor = System.Drawing.Color.Transparent
        Me.lcoef.Cursor = System.Windows.Forms.Cursors.Default
        Me.lcoef.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lcoef.Location = New System.Drawing.Point(56, 356)
        Me.lcoef.Name = "lcoef"
        Me.lcoef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lcoef.Size = New System.Drawing.Size(63, 13)
        Me.lcoef.TabIndex = 59
        Me.lcoef.Text = "Coefficient :"
        Me.lcoef.Visible = False
        '
        'llettre_clef
        '
        Me.llettre_clef.AutoSize = True
        Me.llettre_clef.BackColor = System.Drawing.Color.Transparent
        Me.llettre_clef.Cursor = System.Windows.Forms.Cursors.Default
        Me.llettre_clef.ForeColor = System.Drawing.SystemColors.WindowText
        Me.llettre_clef.Location = New System.Drawing.Point(60, 334)
        Me.llettre_clef.Name = "llettre_clef"
        Me.llettre_clef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.llettre_clef.Size = New System.Drawing.Size(60, 13)
        Me.llettre_clef.TabIndex = 58
        Me.llettre_clef.Text = "Lettre clef :"
        Me.llettre_clef.Visible = False
        '
        'Lprix
        '
        Me.Lprix.AutoSize = True
        Me.Lprix.BackColor = System.Drawing.Color.Transparent
        Me.Lprix.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lprix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Lprix.Location = New System.Drawing.Point(64, 334)
        Me.Lprix.Name = "Lprix"
        Me.Lprix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lprix.Size = New System.Drawing.Size(53, 13)
        Me.Lprix.TabIndex = 57
        Me.Lprix.Text = "Prix total :"
        Me.Lprix.Visible = False
        '
        'lprix_ss
        '
        Me.lprix_ss.AutoSize = True
        Me.lprix_ss.BackColor = System.Drawing.Color.Transparent
        Me.lprix_ss.Cursor = System.Windows.Forms.Cursors.Default
        Me.lprix_ss.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lprix_ss.Location = New System.Drawing.Point(34, 356)
        Me.lprix_ss.Name = "lprix_ss"
        Me.lprix_ss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lprix_ss.Size = New System.Drawing.Size(82, 13)
        Me.lprix_ss.TabIndex = 56
        Me.lprix_ss.Text = "Prix remboursé :"
        Me.lprix_ss.Visible = False
        '
        'definition
        '
        Me.definition.Controls.Add(Me.unite)
        Me.definition.Controls.Add(Me.max)
        Me.definition.Controls.Add(Me.min)
        Me.definition.Controls.Add(Me.nom)
        Me.definition.Controls.Add(Me.libelle)
        Me.definition.Controls.Add(Me.liste)
        Me.definition.Controls.Add(Me.cclasse)
        Me.definition.Controls.Add(Me.cforme)
        Me.definition.Controls.Add(Me.descriptif)
        Me.definition.Controls.Add(Me._stype_4)
        Me.definition.Controls.Add(Me._stype_2)
        Me.definition.Controls.Add(Me._stype_1)
        Me.definition.Controls.Add(Me._stype_3)
        Me.definition.Controls.Add(Me._stype_5)
        Me.definition.Controls.Add(Me._stype_0)
        Me.definition.Controls.Add(Me.lb_descriptif)
        Me.definition.Controls.Add(Me.lb_unite)
        Me.definition.Controls.Add(Me.lb_max)
        Me.definition.Controls.Add(Me.lb_min)
        Me.definition.Controls.Add(Me.lb_nom)
        Me.definition.Controls.Add(Me.lb_libelle)
        Me.definition.Controls.Add(Me.lb_liste)
        Me.definition.Controls.Add(Me.lb_classe)
        Me.definition.Controls.Add(Me.lb_forme)
        Me.definition.Location = New System.Drawing.Point(224, 47)
        Me.definition.Name = "definition"
        Me.definition.Size = New System.Drawing.Size(293, 386)
        Me.definition.TabIndex = 60
        Me.definition.TabStop = False
        Me.definition.Text = "Définition de la variable choisie"
        '
        'unite
        '
        Me.unite.AcceptsReturn = True
        Me.unite.BackColor = System.Drawing.SystemColors.Window
        Me.unite.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.unite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.unite.Location = New System.Drawing.Point(218, 98)
        Me.unite.MaxLength = 0
        Me.unite.Name = "unite"
        Me.unite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.unite.Size = New System.Drawing.Size(65, 20)
        Me.unite.TabIndex = 10
        Me.unite.Text = "unite"
        Me.unite.Visible = False
        '
        'max
        '
        Me.max.AcceptsReturn = True
        Me.max.BackColor = System.Drawing.SystemColors.Window
        Me.max.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.max.ForeColor = System.Drawing.SystemColors.WindowText
        Me.max.Location = New System.Drawing.Point(150, 224)
        Me.max.MaxLength = 0
        Me.max.Name = "max"
        Me.max.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.max.Size = New System.Drawing.Size(113, 20)
        Me.max.TabIndex = 20
        Me.max.Visible = False
        '
        'min
        '
        Me.min.AcceptsReturn = True
        Me.min.BackColor = System.Drawing.SystemColors.Window
        Me.min.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.min.ForeColor = System.Drawing.SystemColors.WindowText
        Me.min.Location = New System.Drawing.Point(150, 198)
        Me.min.MaxLength = 0
        Me.min.Name = "min"
        Me.min.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.min.Size = New System.Drawing.Size(113, 20)
        Me.min.TabIndex = 19
        Me.min.Visible = False
        '
        'nom
        '
        Me.nom.AcceptsReturn = True
        Me.nom.BackColor = System.Drawing.SystemColors.Window
        Me.nom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom.Location = New System.Drawing.Point(10, 98)
        Me.nom.MaxLength = 0
        Me.nom.Name = "nom"
        Me.nom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom.Size = New System.Drawing.Size(194, 20)
        Me.nom.TabIndex = 9
        Me.nom.Text = "nom"
        Me.nom.Visible = False
        '
        'libelle
        '
        Me.libelle.AcceptsReturn = True
        Me.libelle.BackColor = System.Drawing.SystemColors.Window
        Me.libelle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.libelle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.Location = New System.Drawing.Point(10, 144)
        Me.libelle.MaxLength = 0
        Me.libelle.Name = "libelle"
        Me.libelle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.libelle.Size = New System.Drawing.Size(273, 20)
        Me.libelle.TabIndex = 18
        Me.libelle.Text = "libelle"
        Me.libelle.Visible = False
        '
        'liste
        '
        Me.liste.BackColor = System.Drawing.SystemColors.Window
        Me.liste.Cursor = System.Windows.Forms.Cursors.Default
        Me.liste.ForeColor = System.Drawing.SystemColors.WindowText
        Me.liste.Location = New System.Drawing.Point(10, 192)
        Me.liste.Name = "liste"
        Me.liste.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.liste.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.liste.Size = New System.Drawing.Size(273, 186)
        Me.liste.TabIndex = 21
        Me.liste.Visible = False
        '
        'cclasse
        '
        Me.cclasse.BackColor = System.Drawing.SystemColors.Window
        Me.cclasse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cclasse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cclasse.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cclasse.Location = New System.Drawing.Point(10, 46)
        Me.cclasse.Name = "cclasse"
        Me.cclasse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cclasse.Size = New System.Drawing.Size(273, 21)
        Me.cclasse.TabIndex = 17
        Me.cclasse.Visible = False
        '
        'cforme
        '
        Me.cforme.BackColor = System.Drawing.SystemColors.Window
        Me.cforme.Cursor = System.Windows.Forms.Cursors.Default
        Me.cforme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cforme.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cforme.Location = New System.Drawing.Point(10, 46)
        Me.cforme.Name = "cforme"
        Me.cforme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cforme.Size = New System.Drawing.Size(271, 21)
        Me.cforme.Sorted = True
        Me.cforme.TabIndex = 61
        Me.cforme.Visible = False
        '
        'descriptif
        '
        Me.descriptif.AcceptsReturn = True
        Me.descriptif.BackColor = System.Drawing.SystemColors.Window
        Me.descriptif.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.descriptif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.descriptif.Location = New System.Drawing.Point(10, 192)
        Me.descriptif.MaxLength = 0
        Me.descriptif.Multiline = True
        Me.descriptif.Name = "descriptif"
        Me.descriptif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.descriptif.Size = New System.Drawing.Size(273, 185)
        Me.descriptif.TabIndex = 62
        Me.descriptif.Visible = False
        '
        '_stype_4
        '
        Me._stype_4.Location = New System.Drawing.Point(10, 38)
        Me._stype_4.Name = "_stype_4"
        Me._stype_4.Size = New System.Drawing.Size(84, 13)
        Me._stype_4.TabIndex = 15
        Me._stype_4.Text = "Multi-choix"
        Me._stype_4.Visible = False
        '
        '_stype_2
        '
        Me._stype_2.Location = New System.Drawing.Point(10, 20)
        Me._stype_2.Name = "_stype_2"
        Me._stype_2.Size = New System.Drawing.Size(86, 13)
        Me._stype_2.TabIndex = 11
        Me._stype_2.Text = "Numérique"
        Me._stype_2.Visible = False
        '
        '_stype_1
        '
        Me._stype_1.Location = New System.Drawing.Point(245, 20)
        Me._stype_1.Name = "_stype_1"
        Me._stype_1.Size = New System.Drawing.Size(45, 13)
        Me._stype_1.TabIndex = 14
        Me._stype_1.Text = "Liste"
        Me._stype_1.Visible = False
        '
        '_stype_3
        '
        Me._stype_3.Location = New System.Drawing.Point(185, 20)
        Me._stype_3.Name = "_stype_3"
        Me._stype_3.Size = New System.Drawing.Size(55, 13)
        Me._stype_3.TabIndex = 13
        Me._stype_3.Text = "Date"
        Me._stype_3.Visible = False
        '
        '_stype_5
        '
        Me._stype_5.Location = New System.Drawing.Point(120, 20)
        Me._stype_5.Name = "_stype_5"
        Me._stype_5.Size = New System.Drawing.Size(56, 13)
        Me._stype_5.TabIndex = 12
        Me._stype_5.Text = "Texte"
        Me._stype_5.Visible = False
        '
        '_stype_0
        '
        Me._stype_0.Location = New System.Drawing.Point(120, 38)
        Me._stype_0.Name = "_stype_0"
        Me._stype_0.Size = New System.Drawing.Size(129, 13)
        Me._stype_0.TabIndex = 16
        Me._stype_0.Text = "ne pas supprimer"
        Me._stype_0.Visible = False
        '
        'lb_descriptif
        '
        Me.lb_descriptif.AutoSize = True
        Me.lb_descriptif.BackColor = System.Drawing.Color.Transparent
        Me.lb_descriptif.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_descriptif.ForeColor = System.Drawing.Color.Blue
        Me.lb_descriptif.Location = New System.Drawing.Point(58, 172)
        Me.lb_descriptif.Name = "lb_descriptif"
        Me.lb_descriptif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_descriptif.Size = New System.Drawing.Size(51, 13)
        Me.lb_descriptif.TabIndex = 64
        Me.lb_descriptif.Text = "Descriptif"
        Me.lb_descriptif.Visible = False
        '
        'lb_unite
        '
        Me.lb_unite.AutoSize = True
        Me.lb_unite.BackColor = System.Drawing.Color.Transparent
        Me.lb_unite.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_unite.ForeColor = System.Drawing.Color.Blue
        Me.lb_unite.Location = New System.Drawing.Point(240, 78)
        Me.lb_unite.Name = "lb_unite"
        Me.lb_unite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_unite.Size = New System.Drawing.Size(32, 13)
        Me.lb_unite.TabIndex = 71
        Me.lb_unite.Text = "Unité"
        Me.lb_unite.Visible = False
        '
        'lb_max
        '
        Me.lb_max.AutoSize = True
        Me.lb_max.BackColor = System.Drawing.Color.Transparent
        Me.lb_max.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_max.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lb_max.Location = New System.Drawing.Point(62, 216)
        Me.lb_max.Name = "lb_max"
        Me.lb_max.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_max.Size = New System.Drawing.Size(82, 13)
        Me.lb_max.TabIndex = 70
        Me.lb_max.Text = "valeur maximum"
        Me.lb_max.Visible = False
        '
        'lb_min
        '
        Me.lb_min.AutoSize = True
        Me.lb_min.BackColor = System.Drawing.Color.Transparent
        Me.lb_min.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_min.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lb_min.Location = New System.Drawing.Point(62, 192)
        Me.lb_min.Name = "lb_min"
        Me.lb_min.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_min.Size = New System.Drawing.Size(80, 13)
        Me.lb_min.TabIndex = 69
        Me.lb_min.Text = "Valeur minimum"
        Me.lb_min.Visible = False
        '
        'lb_nom
        '
        Me.lb_nom.AutoSize = True
        Me.lb_nom.BackColor = System.Drawing.Color.Transparent
        Me.lb_nom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_nom.ForeColor = System.Drawing.Color.Blue
        Me.lb_nom.Location = New System.Drawing.Point(58, 78)
        Me.lb_nom.Name = "lb_nom"
        Me.lb_nom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_nom.Size = New System.Drawing.Size(66, 13)
        Me.lb_nom.TabIndex = 68
        Me.lb_nom.Text = "Nom d'appel"
        Me.lb_nom.Visible = False
        '
        'lb_libelle
        '
        Me.lb_libelle.AutoSize = True
        Me.lb_libelle.BackColor = System.Drawing.Color.Transparent
        Me.lb_libelle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_libelle.ForeColor = System.Drawing.Color.Blue
        Me.lb_libelle.Location = New System.Drawing.Point(58, 126)
        Me.lb_libelle.Name = "lb_libelle"
        Me.lb_libelle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_libelle.Size = New System.Drawing.Size(119, 13)
        Me.lb_libelle.TabIndex = 67
        Me.lb_libelle.Text = "Intitulé sur l'ordonnance"
        Me.lb_libelle.Visible = False
        '
        'lb_liste
        '
        Me.lb_liste.AutoSize = True
        Me.lb_liste.BackColor = System.Drawing.Color.Transparent
        Me.lb_liste.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_liste.ForeColor = System.Drawing.Color.Blue
        Me.lb_liste.Location = New System.Drawing.Point(18, 172)
        Me.lb_liste.Name = "lb_liste"
        Me.lb_liste.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_liste.Size = New System.Drawing.Size(210, 13)
        Me.lb_liste.TabIndex = 66
        Me.lb_liste.Text = "Sélection des variables entrant dans la liste"
        Me.lb_liste.Visible = False
        '
        'lb_classe
        '
        Me.lb_classe.AutoSize = True
        Me.lb_classe.BackColor = System.Drawing.Color.Transparent
        Me.lb_classe.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_classe.ForeColor = System.Drawing.Color.Blue
        Me.lb_classe.Location = New System.Drawing.Point(58, 28)
        Me.lb_classe.Name = "lb_classe"
        Me.lb_classe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_classe.Size = New System.Drawing.Size(38, 13)
        Me.lb_classe.TabIndex = 65
        Me.lb_classe.Text = "Classe"
        Me.lb_classe.Visible = False
        '
        'lb_forme
        '
        Me.lb_forme.AutoSize = True
        Me.lb_forme.BackColor = System.Drawing.Color.Transparent
        Me.lb_forme.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_forme.ForeColor = System.Drawing.Color.Blue
        Me.lb_forme.Location = New System.Drawing.Point(58, 28)
        Me.lb_forme.Name = "lb_forme"
        Me.lb_forme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_forme.Size = New System.Drawing.Size(36, 13)
        Me.lb_forme.TabIndex = 63
        Me.lb_forme.Text = "Forme"
        Me.lb_forme.Visible = False
        '
        'enregistre
        '
        Me.enregistre.Location = New System.Drawing.Point(262, 444)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 47
        Me.enregistre.Text = "Enregistrer"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(643, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 50
        Me.retour.Text = "Retour"
        '
        'masque
        '
        Me.masque.Location = New System.Drawing.Point(517, 444)
        Me.masque.Name = "masque"
        Me.masque.Size = New System.Drawing.Size(113, 28)
        Me.masque.TabIndex = 49
        Me.masque.Text = "Masquer"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 45
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(137, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 46
        Me.ajoute.Text = "Ajouter"
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(390, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 48
        Me.efface.Text = "Supprimer"
        '
        'frmdefvar1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(791, 516)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-8, 89)
        Me.Name = "frmdefvar1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Création des variables "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.liste_variable.ResumeLayout(False)
        Me.Frame3D3.ResumeLayout(False)
        Me.Options.ResumeLayout(False)
        Me.Options.PerformLayout()
        Me.definition.ResumeLayout(False)
        Me.definition.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
