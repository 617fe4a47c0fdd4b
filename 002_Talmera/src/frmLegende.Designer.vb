<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLegende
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
	Public WithEvents _PictLeg_7 As System.Windows.Forms.PictureBox
	Public WithEvents _PictLeg_6 As System.Windows.Forms.PictureBox
	Public WithEvents _PictLeg_0 As System.Windows.Forms.PictureBox
	Public WithEvents _PictLeg_1 As System.Windows.Forms.PictureBox
	Public WithEvents _PictLeg_2 As System.Windows.Forms.PictureBox
	Public WithEvents _PictLeg_3 As System.Windows.Forms.PictureBox
	Public WithEvents _PictLeg_4 As System.Windows.Forms.PictureBox
	Public WithEvents _PictLeg_5 As System.Windows.Forms.PictureBox
	Public WithEvents _LabelDescr_7 As System.Windows.Forms.Label
	Public WithEvents _LabelDescr_6 As System.Windows.Forms.Label
	Public WithEvents _LabelDescr_0 As System.Windows.Forms.Label
	Public WithEvents _LabelDescr_1 As System.Windows.Forms.Label
	Public WithEvents _LabelDescr_2 As System.Windows.Forms.Label
	Public WithEvents _LabelDescr_3 As System.Windows.Forms.Label
	Public WithEvents _LabelDescr_4 As System.Windows.Forms.Label
	Public WithEvents _LabelDescr_5 As System.Windows.Forms.Label
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Public WithEvents boutonRetour As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLegende))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.SSFrame1 = New System.Windows.Forms.GroupBox()
		Me._PictLeg_7 = New System.Windows.Forms.PictureBox()
		Me._PictLeg_6 = New System.Windows.Forms.PictureBox()
		Me._PictLeg_0 = New System.Windows.Forms.PictureBox()
		Me._PictLeg_1 = New System.Windows.Forms.PictureBox()
		Me._PictLeg_2 = New System.Windows.Forms.PictureBox()
		Me._PictLeg_3 = New System.Windows.Forms.PictureBox()
		Me._PictLeg_4 = New System.Windows.Forms.PictureBox()
		Me._PictLeg_5 = New System.Windows.Forms.PictureBox()
		Me._LabelDescr_7 = New System.Windows.Forms.Label()
		Me._LabelDescr_6 = New System.Windows.Forms.Label()
		Me._LabelDescr_0 = New System.Windows.Forms.Label()
		Me._LabelDescr_1 = New System.Windows.Forms.Label()
		Me._LabelDescr_2 = New System.Windows.Forms.Label()
		Me._LabelDescr_3 = New System.Windows.Forms.Label()
		Me._LabelDescr_4 = New System.Windows.Forms.Label()
		Me._LabelDescr_5 = New System.Windows.Forms.Label()
		Me.boutonRetour = New System.Windows.Forms.Button()
		Me.SSFrame1.SuspendLayout()
		CType(Me._PictLeg_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._PictLeg_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._PictLeg_0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._PictLeg_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._PictLeg_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._PictLeg_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._PictLeg_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._PictLeg_5, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'SSFrame1
		'
		Me.SSFrame1.Controls.Add(Me._PictLeg_7)
		Me.SSFrame1.Controls.Add(Me._PictLeg_6)
		Me.SSFrame1.Controls.Add(Me._PictLeg_0)
		Me.SSFrame1.Controls.Add(Me._PictLeg_1)
		Me.SSFrame1.Controls.Add(Me._PictLeg_2)
		Me.SSFrame1.Controls.Add(Me._PictLeg_3)
		Me.SSFrame1.Controls.Add(Me._PictLeg_4)
		Me.SSFrame1.Controls.Add(Me._PictLeg_5)
		Me.SSFrame1.Controls.Add(Me._LabelDescr_7)
		Me.SSFrame1.Controls.Add(Me._LabelDescr_6)
		Me.SSFrame1.Controls.Add(Me._LabelDescr_0)
		Me.SSFrame1.Controls.Add(Me._LabelDescr_1)
		Me.SSFrame1.Controls.Add(Me._LabelDescr_2)
		Me.SSFrame1.Controls.Add(Me._LabelDescr_3)
		Me.SSFrame1.Controls.Add(Me._LabelDescr_4)
		Me.SSFrame1.Controls.Add(Me._LabelDescr_5)
		Me.SSFrame1.Location = New System.Drawing.Point(16, 8)
		Me.SSFrame1.Name = "SSFrame1"
		Me.SSFrame1.Size = New System.Drawing.Size(473, 211)
		Me.SSFrame1.TabIndex = 1
		Me.SSFrame1.TabStop = False
		'
		'_PictLeg_7
		'
		Me._PictLeg_7.BackColor = System.Drawing.Color.Black
		Me._PictLeg_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PictLeg_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._PictLeg_7.Enabled = False
		Me._PictLeg_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._PictLeg_7.Image = CType(resources.GetObject("_PictLeg_7.Image"), System.Drawing.Image)
		Me._PictLeg_7.Location = New System.Drawing.Point(246, 162)
		Me._PictLeg_7.Name = "_PictLeg_7"
		Me._PictLeg_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PictLeg_7.Size = New System.Drawing.Size(41, 41)
		Me._PictLeg_7.TabIndex = 16
		Me._PictLeg_7.TabStop = False
		'
		'_PictLeg_6
		'
		Me._PictLeg_6.BackColor = System.Drawing.Color.Black
		Me._PictLeg_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PictLeg_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._PictLeg_6.Enabled = False
		Me._PictLeg_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._PictLeg_6.Image = CType(resources.GetObject("_PictLeg_6.Image"), System.Drawing.Image)
		Me._PictLeg_6.Location = New System.Drawing.Point(246, 114)
		Me._PictLeg_6.Name = "_PictLeg_6"
		Me._PictLeg_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PictLeg_6.Size = New System.Drawing.Size(41, 41)
		Me._PictLeg_6.TabIndex = 14
		Me._PictLeg_6.TabStop = False
		'
		'_PictLeg_0
		'
		Me._PictLeg_0.BackColor = System.Drawing.Color.Black
		Me._PictLeg_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PictLeg_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._PictLeg_0.Enabled = False
		Me._PictLeg_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._PictLeg_0.Image = CType(resources.GetObject("_PictLeg_0.Image"), System.Drawing.Image)
		Me._PictLeg_0.Location = New System.Drawing.Point(16, 16)
		Me._PictLeg_0.Name = "_PictLeg_0"
		Me._PictLeg_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PictLeg_0.Size = New System.Drawing.Size(41, 41)
		Me._PictLeg_0.TabIndex = 7
		Me._PictLeg_0.TabStop = False
		'
		'_PictLeg_1
		'
		Me._PictLeg_1.BackColor = System.Drawing.Color.Black
		Me._PictLeg_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PictLeg_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._PictLeg_1.Enabled = False
		Me._PictLeg_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._PictLeg_1.Image = CType(resources.GetObject("_PictLeg_1.Image"), System.Drawing.Image)
		Me._PictLeg_1.Location = New System.Drawing.Point(16, 64)
		Me._PictLeg_1.Name = "_PictLeg_1"
		Me._PictLeg_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PictLeg_1.Size = New System.Drawing.Size(41, 41)
		Me._PictLeg_1.TabIndex = 6
		Me._PictLeg_1.TabStop = False
		'
		'_PictLeg_2
		'
		Me._PictLeg_2.BackColor = System.Drawing.Color.Black
		Me._PictLeg_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PictLeg_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._PictLeg_2.Enabled = False
		Me._PictLeg_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._PictLeg_2.Image = CType(resources.GetObject("_PictLeg_2.Image"), System.Drawing.Image)
		Me._PictLeg_2.Location = New System.Drawing.Point(16, 112)
		Me._PictLeg_2.Name = "_PictLeg_2"
		Me._PictLeg_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PictLeg_2.Size = New System.Drawing.Size(41, 41)
		Me._PictLeg_2.TabIndex = 5
		Me._PictLeg_2.TabStop = False
		'
		'_PictLeg_3
		'
		Me._PictLeg_3.BackColor = System.Drawing.Color.Black
		Me._PictLeg_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PictLeg_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._PictLeg_3.Enabled = False
		Me._PictLeg_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._PictLeg_3.Image = CType(resources.GetObject("_PictLeg_3.Image"), System.Drawing.Image)
		Me._PictLeg_3.Location = New System.Drawing.Point(16, 162)
		Me._PictLeg_3.Name = "_PictLeg_3"
		Me._PictLeg_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PictLeg_3.Size = New System.Drawing.Size(41, 41)
		Me._PictLeg_3.TabIndex = 4
		Me._PictLeg_3.TabStop = False
		'
		'_PictLeg_4
		'
		Me._PictLeg_4.BackColor = System.Drawing.Color.Black
		Me._PictLeg_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PictLeg_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._PictLeg_4.Enabled = False
		Me._PictLeg_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._PictLeg_4.Image = CType(resources.GetObject("_PictLeg_4.Image"), System.Drawing.Image)
		Me._PictLeg_4.Location = New System.Drawing.Point(246, 16)
		Me._PictLeg_4.Name = "_PictLeg_4"
		Me._PictLeg_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PictLeg_4.Size = New System.Drawing.Size(41, 41)
		Me._PictLeg_4.TabIndex = 3
		Me._PictLeg_4.TabStop = False
		'
		'_PictLeg_5
		'
		Me._PictLeg_5.BackColor = System.Drawing.Color.Black
		Me._PictLeg_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PictLeg_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._PictLeg_5.Enabled = False
		Me._PictLeg_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._PictLeg_5.Image = CType(resources.GetObject("_PictLeg_5.Image"), System.Drawing.Image)
		Me._PictLeg_5.Location = New System.Drawing.Point(246, 64)
		Me._PictLeg_5.Name = "_PictLeg_5"
		Me._PictLeg_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PictLeg_5.Size = New System.Drawing.Size(41, 41)
		Me._PictLeg_5.TabIndex = 2
		Me._PictLeg_5.TabStop = False
		'
		'_LabelDescr_7
		'
		Me._LabelDescr_7.BackColor = System.Drawing.SystemColors.Control
		Me._LabelDescr_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelDescr_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LabelDescr_7.Location = New System.Drawing.Point(294, 170)
		Me._LabelDescr_7.Name = "_LabelDescr_7"
		Me._LabelDescr_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelDescr_7.Size = New System.Drawing.Size(169, 25)
		Me._LabelDescr_7.TabIndex = 17
		Me._LabelDescr_7.Text = "Résultat impossible à décrypter faute de mot de passe"
		'
		'_LabelDescr_6
		'
		Me._LabelDescr_6.BackColor = System.Drawing.SystemColors.Control
		Me._LabelDescr_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelDescr_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LabelDescr_6.Location = New System.Drawing.Point(294, 120)
		Me._LabelDescr_6.Name = "_LabelDescr_6"
		Me._LabelDescr_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelDescr_6.Size = New System.Drawing.Size(169, 25)
		Me._LabelDescr_6.TabIndex = 15
		Me._LabelDescr_6.Text = "Le médecin prescripteur n'est pas dans la base"
		'
		'_LabelDescr_0
		'
		Me._LabelDescr_0.BackColor = System.Drawing.SystemColors.Control
		Me._LabelDescr_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelDescr_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LabelDescr_0.Location = New System.Drawing.Point(64, 24)
		Me._LabelDescr_0.Name = "_LabelDescr_0"
		Me._LabelDescr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelDescr_0.Size = New System.Drawing.Size(169, 25)
		Me._LabelDescr_0.TabIndex = 13
		Me._LabelDescr_0.Text = "Résultat non traité"
		'
		'_LabelDescr_1
		'
		Me._LabelDescr_1.BackColor = System.Drawing.SystemColors.Control
		Me._LabelDescr_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelDescr_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LabelDescr_1.Location = New System.Drawing.Point(64, 72)
		Me._LabelDescr_1.Name = "_LabelDescr_1"
		Me._LabelDescr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelDescr_1.Size = New System.Drawing.Size(169, 25)
		Me._LabelDescr_1.TabIndex = 12
		Me._LabelDescr_1.Text = "Résultat traité à l'instant"
		'
		'_LabelDescr_2
		'
		Me._LabelDescr_2.BackColor = System.Drawing.SystemColors.Control
		Me._LabelDescr_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelDescr_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LabelDescr_2.Location = New System.Drawing.Point(64, 120)
		Me._LabelDescr_2.Name = "_LabelDescr_2"
		Me._LabelDescr_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelDescr_2.Size = New System.Drawing.Size(169, 25)
		Me._LabelDescr_2.TabIndex = 11
		Me._LabelDescr_2.Text = "Traitement abandonné"
		'
		'_LabelDescr_3
		'
		Me._LabelDescr_3.BackColor = System.Drawing.SystemColors.Control
		Me._LabelDescr_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelDescr_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LabelDescr_3.Location = New System.Drawing.Point(64, 168)
		Me._LabelDescr_3.Name = "_LabelDescr_3"
		Me._LabelDescr_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelDescr_3.Size = New System.Drawing.Size(169, 25)
		Me._LabelDescr_3.TabIndex = 10
		Me._LabelDescr_3.Text = "Résultat traité à l'instant, patient inconnu"
		'
		'_LabelDescr_4
		'
		Me._LabelDescr_4.BackColor = System.Drawing.SystemColors.Control
		Me._LabelDescr_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelDescr_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LabelDescr_4.Location = New System.Drawing.Point(294, 24)
		Me._LabelDescr_4.Name = "_LabelDescr_4"
		Me._LabelDescr_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelDescr_4.Size = New System.Drawing.Size(169, 25)
		Me._LabelDescr_4.TabIndex = 9
		Me._LabelDescr_4.Text = "Résultat traité par un tiers"
		'
		'_LabelDescr_5
		'
		Me._LabelDescr_5.BackColor = System.Drawing.SystemColors.Control
		Me._LabelDescr_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelDescr_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LabelDescr_5.Location = New System.Drawing.Point(294, 72)
		Me._LabelDescr_5.Name = "_LabelDescr_5"
		Me._LabelDescr_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelDescr_5.Size = New System.Drawing.Size(169, 25)
		Me._LabelDescr_5.TabIndex = 8
		Me._LabelDescr_5.Text = "Résultat traité par un tiers, patient inconnu"
		'
		'boutonRetour
		'
		Me.boutonRetour.Location = New System.Drawing.Point(376, 240)
		Me.boutonRetour.Name = "boutonRetour"
		Me.boutonRetour.Size = New System.Drawing.Size(113, 33)
		Me.boutonRetour.TabIndex = 0
		Me.boutonRetour.Text = "Retour"
		'
		'frmLegende
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(509, 295)
		Me.ControlBox = False
		Me.Controls.Add(Me.SSFrame1)
		Me.Controls.Add(Me.boutonRetour)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLegende"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Légende des icônes utilisées"
		Me.SSFrame1.ResumeLayout(False)
		CType(Me._PictLeg_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._PictLeg_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._PictLeg_0, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._PictLeg_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._PictLeg_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._PictLeg_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._PictLeg_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._PictLeg_5, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
