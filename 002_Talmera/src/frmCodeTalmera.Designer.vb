<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCodeTalmera
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		MdiParent = My.Forms.MDIPrincipal
		My.Forms.MDIPrincipal.Show()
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
	Public WithEvents boutonQuitter As System.Windows.Forms.Button
	Public WithEvents boutonContinuer As System.Windows.Forms.Button
	Public WithEvents code_k As System.Windows.Forms.TextBox
	Public WithEvents LabelInfos As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
	'Ne pas la modifier à l'aide de l'éditeur de code.
    Public WithEvents SSPanel1 As System.Windows.Forms.Panel
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.SSPanel1 = New System.Windows.Forms.Panel
Me.boutonQuitter = New System.Windows.Forms.Button
Me.boutonContinuer = New System.Windows.Forms.Button
Me.code_k = New System.Windows.Forms.TextBox
Me.LabelInfos = New System.Windows.Forms.Label
Me.Label1 = New System.Windows.Forms.Label
Me.SSPanel1.SuspendLayout()
Me.SuspendLayout()
Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
Me.SSPanel1.Controls.Add(boutonQuitter)
Me.SSPanel1.Controls.Add(boutonContinuer)
Me.SSPanel1.Controls.Add(code_k)
Me.SSPanel1.Controls.Add(LabelInfos)
Me.SSPanel1.Controls.Add(Label1)
Me.SSPanel1.Location = New System.Drawing.Point(6, 6)
Me.SSPanel1.Name = "SSPanel1"
Me.SSPanel1.Size = New System.Drawing.Size(543, 309)
Me.SSPanel1.TabIndex = 0
Me.boutonQuitter.Location = New System.Drawing.Point(394, 206)
Me.boutonQuitter.Name = "boutonQuitter"
Me.boutonQuitter.Size = New System.Drawing.Size(107, 39)
Me.boutonQuitter.TabIndex = 4
Me.boutonQuitter.Text = "Quitter"
Me.boutonContinuer.Location = New System.Drawing.Point(252, 206)
Me.boutonContinuer.Name = "boutonContinuer"
Me.boutonContinuer.Size = New System.Drawing.Size(107, 39)
Me.boutonContinuer.TabIndex = 3
Me.boutonContinuer.Text = "Continuer"
Me.code_k.AcceptsReturn = True
Me.code_k.BackColor = System.Drawing.SystemColors.Window
Me.code_k.Cursor = System.Windows.Forms.Cursors.IBeam
Me.code_k.ForeColor = System.Drawing.SystemColors.WindowText
Me.code_k.Location = New System.Drawing.Point(24, 94)
Me.code_k.MaxLength = 0
Me.code_k.Name = "code_k"
Me.code_k.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.code_k.Size = New System.Drawing.Size(493, 41)
Me.code_k.TabIndex = 1
Me.LabelInfos.BackColor = System.Drawing.SystemColors.Control
Me.LabelInfos.Cursor = System.Windows.Forms.Cursors.Default
Me.LabelInfos.ForeColor = System.Drawing.SystemColors.ControlText
Me.LabelInfos.Location = New System.Drawing.Point(28, 150)
Me.LabelInfos.Name = "LabelInfos"
Me.LabelInfos.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.LabelInfos.Size = New System.Drawing.Size(213, 143)
Me.LabelInfos.TabIndex = 5
Me.Label1.BackColor = System.Drawing.SystemColors.Control
Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label1.Location = New System.Drawing.Point(24, 30)
Me.Label1.Name = "Label1"
Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label1.Size = New System.Drawing.Size(495, 33)
Me.Label1.TabIndex = 2
Me.Label1.Text = "Tapez le code à 5 chiffres que vous a fourni ORVANEL :"
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.Color.FromARGB(255, 243, 215)
Me.ClientSize = New System.Drawing.Size(557, 325)
Me.ControlBox = False
Me.Controls.Add(SSPanel1)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Location = New System.Drawing.Point(4, 23)
Me.Name = "frmCodeTalmera"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
Me.Text = "CODE D'ENREGISTREMENT"
Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
Me.SSPanel1.ResumeLayout(False)
Me.ResumeLayout(False)
End Sub
#End Region 
End Class
