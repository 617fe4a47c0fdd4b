Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmVarInconnue
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'MDIParent property must be set everytime a page is loaded as the MDIParent property
		'set in the property window acts only at design time.
		Me.MDIParent = MDIPrincipal
		MDIPrincipal.Show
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
	Public WithEvents SSPanelApercu As System.Windows.Forms.Label
	Public WithEvents SSPanelUniteVarTeltarex As System.Windows.Forms.Label
	Public WithEvents _SSUnite_0 As System.Windows.Forms.RadioButton
	Public WithEvents _unite_1 As System.Windows.Forms.TextBox
	Public WithEvents _unite_0 As System.Windows.Forms.TextBox
	Public WithEvents varInconnue As System.Windows.Forms.TextBox
	Public WithEvents ListVarTeltarex As System.Windows.Forms.ListBox
	Public WithEvents boutonValide As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents boutonAnnul As System.Windows.Forms.Button
	Public WithEvents _SSUnite_1 As System.Windows.Forms.RadioButton
	Public WithEvents boutonIgnore As System.Windows.Forms.Button
	Public WithEvents label_no_var As System.Windows.Forms.Label
	Public WithEvents label_type As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents tout As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVarInconnue))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.tout = New System.Windows.Forms.GroupBox
		Me.SSPanelApercu = New System.Windows.Forms.Label
		Me.SSPanelUniteVarTeltarex = New System.Windows.Forms.Label
		Me._SSUnite_0 = New System.Windows.Forms.RadioButton
		Me._unite_1 = New System.Windows.Forms.TextBox
		Me._unite_0 = New System.Windows.Forms.TextBox
		Me.varInconnue = New System.Windows.Forms.TextBox
		Me.ListVarTeltarex = New System.Windows.Forms.ListBox
		Me.boutonValide = New System.Windows.Forms.Button
		Me.retour = New System.Windows.Forms.Button
		Me.boutonAnnul = New System.Windows.Forms.Button
		Me._SSUnite_1 = New System.Windows.Forms.RadioButton
		Me.boutonIgnore = New System.Windows.Forms.Button
		Me.label_no_var = New System.Windows.Forms.Label
		Me.label_type = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.SSFrame1 = New System.Windows.Forms.GroupBox
		Me._SSChoix_0 = New System.Windows.Forms.RadioButton
		Me._SSChoix_1 = New System.Windows.Forms.RadioButton
		Me.tout.SuspendLayout()
		Me.SSFrame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'tout
		'
		Me.tout.Controls.Add(Me.SSFrame1)
		Me.tout.Controls.Add(Me.SSPanelApercu)
		Me.tout.Controls.Add(Me.SSPanelUniteVarTeltarex)
		Me.tout.Controls.Add(Me._SSUnite_0)
		Me.tout.Controls.Add(Me._unite_1)
		Me.tout.Controls.Add(Me._unite_0)
		Me.tout.Controls.Add(Me.varInconnue)
		Me.tout.Controls.Add(Me.ListVarTeltarex)
		Me.tout.Controls.Add(Me.boutonValide)
		Me.tout.Controls.Add(Me.retour)
		Me.tout.Controls.Add(Me.boutonAnnul)
		Me.tout.Controls.Add(Me._SSUnite_1)
		Me.tout.Controls.Add(Me.boutonIgnore)
		Me.tout.Controls.Add(Me.label_no_var)
		Me.tout.Controls.Add(Me.label_type)
		Me.tout.Controls.Add(Me.Label4)
		Me.tout.Controls.Add(Me.Label3)
		Me.tout.Controls.Add(Me.Label2)
		Me.tout.Controls.Add(Me.Label1)
		Me.tout.Location = New System.Drawing.Point(2, 2)
		Me.tout.Name = "tout"
		Me.tout.Size = New System.Drawing.Size(702, 416)
		Me.tout.TabIndex = 0
		Me.tout.TabStop = False
		'
		'SSPanelApercu
		'
		Me.SSPanelApercu.Location = New System.Drawing.Point(56, 130)
		Me.SSPanelApercu.Name = "SSPanelApercu"
		Me.SSPanelApercu.Size = New System.Drawing.Size(225, 21)
		Me.SSPanelApercu.TabIndex = 20
		'
		'SSPanelUniteVarTeltarex
		'
		Me.SSPanelUniteVarTeltarex.Location = New System.Drawing.Point(503, 32)
		Me.SSPanelUniteVarTeltarex.Name = "SSPanelUniteVarTeltarex"
		Me.SSPanelUniteVarTeltarex.Size = New System.Drawing.Size(169, 17)
		Me.SSPanelUniteVarTeltarex.TabIndex = 17
		'
		'_SSUnite_0
		'
		Me._SSUnite_0.Location = New System.Drawing.Point(392, 64)
		Me._SSUnite_0.Name = "_SSUnite_0"
		Me._SSUnite_0.Size = New System.Drawing.Size(25, 25)
		Me._SSUnite_0.TabIndex = 14
		'
		'_unite_1
		'
		Me._unite_1.AcceptsReturn = True
		Me._unite_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._unite_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._unite_1.Enabled = False
		Me._unite_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._unite_1.Location = New System.Drawing.Point(304, 128)
		Me._unite_1.MaxLength = 0
		Me._unite_1.Name = "_unite_1"
		Me._unite_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_1.Size = New System.Drawing.Size(81, 20)
		Me._unite_1.TabIndex = 13
		'
		'_unite_0
		'
		Me._unite_0.AcceptsReturn = True
		Me._unite_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._unite_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._unite_0.Enabled = False
		Me._unite_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._unite_0.Location = New System.Drawing.Point(304, 64)
		Me._unite_0.MaxLength = 0
		Me._unite_0.Name = "_unite_0"
		Me._unite_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_0.Size = New System.Drawing.Size(81, 20)
		Me._unite_0.TabIndex = 11
		'
		'varInconnue
		'
		Me.varInconnue.AcceptsReturn = True
		Me.varInconnue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.varInconnue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.varInconnue.Enabled = False
		Me.varInconnue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.varInconnue.Location = New System.Drawing.Point(56, 64)
		Me.varInconnue.MaxLength = 0
		Me.varInconnue.Name = "varInconnue"
		Me.varInconnue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.varInconnue.Size = New System.Drawing.Size(225, 20)
		Me.varInconnue.TabIndex = 2
		'
		'ListVarTeltarex
		'
		Me.ListVarTeltarex.BackColor = System.Drawing.SystemColors.Window
		Me.ListVarTeltarex.Cursor = System.Windows.Forms.Cursors.Default
		Me.ListVarTeltarex.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListVarTeltarex.Location = New System.Drawing.Point(464, 64)
		Me.ListVarTeltarex.Name = "ListVarTeltarex"
		Me.ListVarTeltarex.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ListVarTeltarex.Size = New System.Drawing.Size(209, 277)
		Me.ListVarTeltarex.TabIndex = 1
		'
		'boutonValide
		'
		Me.boutonValide.Location = New System.Drawing.Point(184, 368)
		Me.boutonValide.Name = "boutonValide"
		Me.boutonValide.Size = New System.Drawing.Size(113, 28)
		Me.boutonValide.TabIndex = 5
		Me.boutonValide.Text = "Valider"
		'
		'retour
		'
		Me.retour.Location = New System.Drawing.Point(552, 368)
		Me.retour.Name = "retour"
		Me.retour.Size = New System.Drawing.Size(113, 28)
		Me.retour.TabIndex = 6
		Me.retour.Text = "Retour"
		Me.retour.Visible = False
		'
		'boutonAnnul
		'
		Me.boutonAnnul.Location = New System.Drawing.Point(56, 368)
		Me.boutonAnnul.Name = "boutonAnnul"
		Me.boutonAnnul.Size = New System.Drawing.Size(113, 28)
		Me.boutonAnnul.TabIndex = 7
		Me.boutonAnnul.Text = "Annuler"
		'
		'_SSUnite_1
		'
		Me._SSUnite_1.Location = New System.Drawing.Point(392, 128)
		Me._SSUnite_1.Name = "_SSUnite_1"
		Me._SSUnite_1.Size = New System.Drawing.Size(25, 25)
		Me._SSUnite_1.TabIndex = 15
		'
		'boutonIgnore
		'
		Me.boutonIgnore.Location = New System.Drawing.Point(314, 368)
		Me.boutonIgnore.Name = "boutonIgnore"
		Me.boutonIgnore.Size = New System.Drawing.Size(113, 28)
		Me.boutonIgnore.TabIndex = 21
		Me.boutonIgnore.Text = "Ignorer"
		'
		'label_no_var
		'
		Me.label_no_var.BackColor = System.Drawing.SystemColors.Control
		Me.label_no_var.Cursor = System.Windows.Forms.Cursors.Default
		Me.label_no_var.ForeColor = System.Drawing.SystemColors.ControlText
		Me.label_no_var.Location = New System.Drawing.Point(22, 16)
		Me.label_no_var.Name = "label_no_var"
		Me.label_no_var.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.label_no_var.Size = New System.Drawing.Size(51, 19)
		Me.label_no_var.TabIndex = 19
		'
		'label_type
		'
		Me.label_type.BackColor = System.Drawing.SystemColors.Control
		Me.label_type.Cursor = System.Windows.Forms.Cursors.Default
		Me.label_type.ForeColor = System.Drawing.SystemColors.ControlText
		Me.label_type.Location = New System.Drawing.Point(60, 102)
		Me.label_type.Name = "label_type"
		Me.label_type.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.label_type.Size = New System.Drawing.Size(215, 13)
		Me.label_type.TabIndex = 18
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Label4.Location = New System.Drawing.Point(464, 32)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(43, 17)
		Me.Label4.TabIndex = 16
		Me.Label4.Text = "unite : "
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.Color.Red
		Me.Label3.Location = New System.Drawing.Point(304, 104)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(57, 17)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "Unité 2:"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.Color.Red
		Me.Label2.Location = New System.Drawing.Point(304, 40)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(57, 17)
		Me.Label2.TabIndex = 10
		Me.Label2.Text = "Unité 1:"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.Red
		Me.Label1.Location = New System.Drawing.Point(56, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(217, 17)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "Variable inconnue :"
		'
		'SSFrame1
		'
		Me.SSFrame1.Controls.Add(Me._SSChoix_0)
		Me.SSFrame1.Controls.Add(Me._SSChoix_1)
		Me.SSFrame1.ForeColor = System.Drawing.Color.Blue
		Me.SSFrame1.Location = New System.Drawing.Point(56, 190)
		Me.SSFrame1.Name = "SSFrame1"
		Me.SSFrame1.Size = New System.Drawing.Size(329, 153)
		Me.SSFrame1.TabIndex = 22
		Me.SSFrame1.TabStop = False
		Me.SSFrame1.Text = "Que voulez-vous faire avec cette variable?"
		'
		'_SSChoix_0
		'
		Me._SSChoix_0.ForeColor = System.Drawing.Color.Maroon
		Me._SSChoix_0.Location = New System.Drawing.Point(6, 43)
		Me._SSChoix_0.Name = "_SSChoix_0"
		Me._SSChoix_0.Size = New System.Drawing.Size(317, 25)
		Me._SSChoix_0.TabIndex = 8
		Me._SSChoix_0.Text = "Créer une nouvelle variable"
		'
		'_SSChoix_1
		'
		Me._SSChoix_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._SSChoix_1.ForeColor = System.Drawing.Color.Maroon
		Me._SSChoix_1.Location = New System.Drawing.Point(6, 85)
		Me._SSChoix_1.Name = "_SSChoix_1"
		Me._SSChoix_1.Size = New System.Drawing.Size(317, 25)
		Me._SSChoix_1.TabIndex = 9
		Me._SSChoix_1.Text = "Faire la correspondance avec une variable existante   =>"
		'
		'frmVarInconnue
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(709, 423)
		Me.ControlBox = False
		Me.Controls.Add(Me.tout)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmVarInconnue"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Variable inconnue"
		Me.tout.ResumeLayout(False)
		Me.tout.PerformLayout()
		Me.SSFrame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	Public WithEvents _SSChoix_0 As System.Windows.Forms.RadioButton
	Public WithEvents _SSChoix_1 As System.Windows.Forms.RadioButton
#End Region 
End Class
