<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLabo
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
	Public WithEvents TextConfirmMDP As System.Windows.Forms.TextBox
	Public WithEvents TextMDP As System.Windows.Forms.TextBox
	Public WithEvents TextNomLabo As System.Windows.Forms.TextBox
	Public WithEvents LabelConfirmMDP As System.Windows.Forms.Label
	Public WithEvents LabelMDP As System.Windows.Forms.Label
	Public WithEvents LabelNomLabo As System.Windows.Forms.Label
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSFrame1 = New System.Windows.Forms.GroupBox()
        Me.TextConfirmMDP = New System.Windows.Forms.TextBox()
        Me.TextMDP = New System.Windows.Forms.TextBox()
        Me.TextNomLabo = New System.Windows.Forms.TextBox()
        Me.LabelConfirmMDP = New System.Windows.Forms.Label()
        Me.LabelMDP = New System.Windows.Forms.Label()
        Me.LabelNomLabo = New System.Windows.Forms.Label()
        Me.boutonRetour = New System.Windows.Forms.Button()
        Me.boutonEnr = New System.Windows.Forms.Button()
        Me.SSFrame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSFrame1
        '
        Me.SSFrame1.Controls.Add(Me.TextConfirmMDP)
        Me.SSFrame1.Controls.Add(Me.TextMDP)
        Me.SSFrame1.Controls.Add(Me.TextNomLabo)
        Me.SSFrame1.Controls.Add(Me.LabelConfirmMDP)
        Me.SSFrame1.Controls.Add(Me.LabelMDP)
        Me.SSFrame1.Controls.Add(Me.LabelNomLabo)
        Me.SSFrame1.Location = New System.Drawing.Point(6, 4)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(371, 211)
        Me.SSFrame1.TabIndex = 1
        Me.SSFrame1.TabStop = False
        '
        'TextConfirmMDP
        '
        Me.TextConfirmMDP.AcceptsReturn = True
        Me.TextConfirmMDP.BackColor = System.Drawing.SystemColors.Window
        Me.TextConfirmMDP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextConfirmMDP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextConfirmMDP.Location = New System.Drawing.Point(209, 140)
        Me.TextConfirmMDP.MaxLength = 0
        Me.TextConfirmMDP.Name = "TextConfirmMDP"
        Me.TextConfirmMDP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextConfirmMDP.Size = New System.Drawing.Size(148, 20)
        Me.TextConfirmMDP.TabIndex = 7
        Me.TextConfirmMDP.UseSystemPasswordChar = True
        '
        'TextMDP
        '
        Me.TextMDP.AcceptsReturn = True
        Me.TextMDP.BackColor = System.Drawing.SystemColors.Window
        Me.TextMDP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMDP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextMDP.Location = New System.Drawing.Point(209, 96)
        Me.TextMDP.MaxLength = 0
        Me.TextMDP.Name = "TextMDP"
        Me.TextMDP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMDP.Size = New System.Drawing.Size(148, 20)
        Me.TextMDP.TabIndex = 6
        Me.TextMDP.UseSystemPasswordChar = True
        '
        'TextNomLabo
        '
        Me.TextNomLabo.AcceptsReturn = True
        Me.TextNomLabo.BackColor = System.Drawing.SystemColors.Window
        Me.TextNomLabo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextNomLabo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextNomLabo.Location = New System.Drawing.Point(142, 56)
        Me.TextNomLabo.MaxLength = 0
        Me.TextNomLabo.Name = "TextNomLabo"
        Me.TextNomLabo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextNomLabo.Size = New System.Drawing.Size(215, 20)
        Me.TextNomLabo.TabIndex = 4
        '
        'LabelConfirmMDP
        '
        Me.LabelConfirmMDP.BackColor = System.Drawing.SystemColors.Control
        Me.LabelConfirmMDP.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelConfirmMDP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelConfirmMDP.Location = New System.Drawing.Point(18, 140)
        Me.LabelConfirmMDP.Name = "LabelConfirmMDP"
        Me.LabelConfirmMDP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelConfirmMDP.Size = New System.Drawing.Size(185, 20)
        Me.LabelConfirmMDP.TabIndex = 5
        Me.LabelConfirmMDP.Text = "Confirmation du mot de passe :"
        '
        'LabelMDP
        '
        Me.LabelMDP.BackColor = System.Drawing.SystemColors.Control
        Me.LabelMDP.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelMDP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelMDP.Location = New System.Drawing.Point(18, 100)
        Me.LabelMDP.Name = "LabelMDP"
        Me.LabelMDP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelMDP.Size = New System.Drawing.Size(132, 31)
        Me.LabelMDP.TabIndex = 3
        Me.LabelMDP.Text = "Mot de passe associé :"
        '
        'LabelNomLabo
        '
        Me.LabelNomLabo.BackColor = System.Drawing.SystemColors.Control
        Me.LabelNomLabo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelNomLabo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNomLabo.Location = New System.Drawing.Point(18, 60)
        Me.LabelNomLabo.Name = "LabelNomLabo"
        Me.LabelNomLabo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelNomLabo.Size = New System.Drawing.Size(113, 21)
        Me.LabelNomLabo.TabIndex = 2
        Me.LabelNomLabo.Text = "Nom du laboratoire :"
        '
        'boutonRetour
        '
        Me.boutonRetour.Location = New System.Drawing.Point(262, 224)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(113, 33)
        Me.boutonRetour.TabIndex = 0
        Me.boutonRetour.Text = "Annuler"
        '
        'boutonEnr
        '
        Me.boutonEnr.Location = New System.Drawing.Point(136, 224)
        Me.boutonEnr.Name = "boutonEnr"
        Me.boutonEnr.Size = New System.Drawing.Size(113, 33)
        Me.boutonEnr.TabIndex = 8
        Me.boutonEnr.Text = "Enregistrer"
        '
        'frmLabo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(385, 265)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.boutonRetour)
        Me.Controls.Add(Me.boutonEnr)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLabo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Laboratoire"
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents boutonRetour As System.Windows.Forms.Button
	Public WithEvents boutonEnr As System.Windows.Forms.Button
#End Region 
End Class
