<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNouvVar
#Region "Windows Form Designer generated code "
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
	Public WithEvents nouveau_nom As System.Windows.Forms.TextBox
	Public WithEvents boutonValide As System.Windows.Forms.Button
	Public WithEvents boutonIgnore As System.Windows.Forms.Button
	Public WithEvents Info As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.nouveau_nom = New System.Windows.Forms.TextBox()
        Me.boutonValide = New System.Windows.Forms.Button()
        Me.boutonIgnore = New System.Windows.Forms.Button()
        Me.Info = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'nouveau_nom
        '
        Me.nouveau_nom.AcceptsReturn = True
        Me.nouveau_nom.BackColor = System.Drawing.SystemColors.Window
        Me.nouveau_nom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nouveau_nom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nouveau_nom.Location = New System.Drawing.Point(12, 86)
        Me.nouveau_nom.MaxLength = 0
        Me.nouveau_nom.Name = "nouveau_nom"
        Me.nouveau_nom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nouveau_nom.Size = New System.Drawing.Size(459, 23)
        Me.nouveau_nom.TabIndex = 3
        '
        'boutonValide
        '
        Me.boutonValide.Location = New System.Drawing.Point(234, 182)
        Me.boutonValide.Name = "boutonValide"
        Me.boutonValide.Size = New System.Drawing.Size(113, 28)
        Me.boutonValide.TabIndex = 0
        Me.boutonValide.Text = "Valider"
        '
        'boutonIgnore
        '
        Me.boutonIgnore.Location = New System.Drawing.Point(358, 182)
        Me.boutonIgnore.Name = "boutonIgnore"
        Me.boutonIgnore.Size = New System.Drawing.Size(113, 28)
        Me.boutonIgnore.TabIndex = 1
        Me.boutonIgnore.Text = "Ignorer"
        '
        'Info
        '
        Me.Info.BackColor = System.Drawing.SystemColors.Control
        Me.Info.Cursor = System.Windows.Forms.Cursors.Default
        Me.Info.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Info.Location = New System.Drawing.Point(14, 12)
        Me.Info.Name = "Info"
        Me.Info.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Info.Size = New System.Drawing.Size(457, 49)
        Me.Info.TabIndex = 2
        '
        'frmNouvVar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(488, 227)
        Me.ControlBox = False
        Me.Controls.Add(Me.nouveau_nom)
        Me.Controls.Add(Me.boutonValide)
        Me.Controls.Add(Me.boutonIgnore)
        Me.Controls.Add(Me.Info)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNouvVar"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Problème de compatibilité"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
