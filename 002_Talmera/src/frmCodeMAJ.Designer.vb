<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCodeMAJ
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = MDIPrincipal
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
	Public WithEvents code_MAJ As System.Windows.Forms.TextBox
	Public WithEvents boutonQuitter As System.Windows.Forms.Button
	Public WithEvents boutonContinuer As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents LabelInfos As System.Windows.Forms.Label
	Public WithEvents SSPanel1 As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.SSPanel1 = New System.Windows.Forms.Panel
		Me.code_MAJ = New System.Windows.Forms.TextBox
		Me.boutonQuitter = New System.Windows.Forms.Button
		Me.boutonContinuer = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelInfos = New System.Windows.Forms.Label
		Me.SSPanel1.SuspendLayout()
		Me.SuspendLayout()
		Me.SSPanel1.Controls.Add(code_MAJ)
		Me.SSPanel1.Controls.Add(boutonQuitter)
		Me.SSPanel1.Controls.Add(boutonContinuer)
		Me.SSPanel1.Controls.Add(Label1)
		Me.SSPanel1.Controls.Add(LabelInfos)
		Me.SSPanel1.Location = New System.Drawing.Point(24, 24)
		Me.SSPanel1.Name = "SSPanel1"
		Me.SSPanel1.Size = New System.Drawing.Size(543, 309)
		Me.SSPanel1.TabIndex = 3
		Me.code_MAJ.AcceptsReturn = True
		Me.code_MAJ.BackColor = System.Drawing.SystemColors.Window
		Me.code_MAJ.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.code_MAJ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.code_MAJ.Location = New System.Drawing.Point(24, 94)
		Me.code_MAJ.MaxLength = 5
		Me.code_MAJ.Name = "code_MAJ"
		Me.code_MAJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.code_MAJ.Size = New System.Drawing.Size(493, 41)
		Me.code_MAJ.TabIndex = 0
		Me.boutonQuitter.Location = New System.Drawing.Point(394, 206)
		Me.boutonQuitter.Name = "boutonQuitter"
		Me.boutonQuitter.Size = New System.Drawing.Size(107, 39)
		Me.boutonQuitter.TabIndex = 2
		Me.boutonQuitter.Text = "Quitter"
		Me.boutonContinuer.Location = New System.Drawing.Point(252, 206)
		Me.boutonContinuer.Name = "boutonContinuer"
		Me.boutonContinuer.Size = New System.Drawing.Size(107, 39)
		Me.boutonContinuer.TabIndex = 1
		Me.boutonContinuer.Text = "Continuer"
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(495, 33)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Tapez le code à 5 chiffres que vous a fourni FENMENIA :"
        Me.LabelInfos.BackColor = System.Drawing.SystemColors.Control
        Me.LabelInfos.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelInfos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelInfos.Location = New System.Drawing.Point(28, 150)
        Me.LabelInfos.Name = "LabelInfos"
        Me.LabelInfos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelInfos.Size = New System.Drawing.Size(213, 143)
        Me.LabelInfos.TabIndex = 4
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(191, Byte), CType(208, Byte), CType(202, Byte))
        Me.ClientSize = New System.Drawing.Size(598, 369)
        Me.ControlBox = False
		Me.Controls.Add(SSPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmCodeMAJ"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "MISE A JOUR DE TALMERA"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.SSPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
