<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCodeFENMENIA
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
	Public WithEvents bouton_quitter As System.Windows.Forms.Button
	Public WithEvents bouton_OK As System.Windows.Forms.Button
	Public WithEvents code_fenmenia As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCodeFENMENIA))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.bouton_quitter = New System.Windows.Forms.Button
		Me.bouton_OK = New System.Windows.Forms.Button
		Me.code_fenmenia = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		ToolTip1.Active = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "code"
		Me.ClientSize = New System.Drawing.Size(312, 176)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.ControlBox = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
		Me.Tag = "0"
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmCodeFENMENIA"
		bouton_quitter.Size = New System.Drawing.Size(89, 29)
		bouton_quitter.Location = New System.Drawing.Point(182, 116)
		bouton_quitter.TabIndex = 3
		bouton_quitter.Name = "bouton_quitter"
		bouton_OK.Size = New System.Drawing.Size(89, 29)
		bouton_OK.Location = New System.Drawing.Point(38, 116)
		bouton_OK.TabIndex = 2
		bouton_OK.Name = "bouton_OK"
		code_fenmenia.AutoSize = False
		code_fenmenia.Size = New System.Drawing.Size(269, 23)
		code_fenmenia.ImeMode = System.Windows.Forms.ImeMode.Disable
		code_fenmenia.Location = New System.Drawing.Point(20, 68)
		code_fenmenia.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		code_fenmenia.TabIndex = 0
		code_fenmenia.AcceptsReturn = True
		code_fenmenia.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		code_fenmenia.BackColor = System.Drawing.SystemColors.Window
		code_fenmenia.CausesValidation = True
		code_fenmenia.Enabled = True
		code_fenmenia.ForeColor = System.Drawing.SystemColors.WindowText
		code_fenmenia.HideSelection = True
		code_fenmenia.ReadOnly = False
		code_fenmenia.MaxLength = 0
		code_fenmenia.Cursor = System.Windows.Forms.Cursors.IBeam
		code_fenmenia.MultiLine = False
		code_fenmenia.RightToLeft = System.Windows.Forms.RightToLeft.No
		code_fenmenia.ScrollBars = System.Windows.Forms.ScrollBars.None
		code_fenmenia.TabStop = True
		code_fenmenia.Visible = True
		code_fenmenia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		code_fenmenia.Name = "code_fenmenia"
		Label1.Text = "CODE FENMENIA :"
		Label1.Size = New System.Drawing.Size(273, 31)
		Label1.Location = New System.Drawing.Point(18, 12)
		Label1.TabIndex = 1
		Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Label1.BackColor = System.Drawing.SystemColors.Control
		Label1.Enabled = True
		Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Label1.Cursor = System.Windows.Forms.Cursors.Default
		Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label1.UseMnemonic = True
		Label1.Visible = True
		Label1.AutoSize = False
		Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Label1.Name = "Label1"
		Me.Controls.Add(bouton_quitter)
		Me.Controls.Add(bouton_OK)
		Me.Controls.Add(code_fenmenia)
		Me.Controls.Add(Label1)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
