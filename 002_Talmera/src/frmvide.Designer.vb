<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmvide
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		MdiParent = MDIPrincipal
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
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents t_message As System.Windows.Forms.Label
	Public WithEvents lmessage As System.Windows.Forms.Panel
	Public WithEvents l_vide As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmvide))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lmessage = New System.Windows.Forms.Panel
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.t_message = New System.Windows.Forms.Label
		Me.l_vide = New System.Windows.Forms.Label
		Me.lmessage.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.BackColor = System.Drawing.Color.FromARGB(255, 255, 224)
		Me.Text = "- - - -"
		Me.ClientSize = New System.Drawing.Size(792, 573)
		Me.Location = New System.Drawing.Point(7, 107)
		Me.ControlBox = False
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.Enabled = True
		Me.MaximizeBox = True
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.Name = "frmvide"
		Me.lmessage.Size = New System.Drawing.Size(563, 71)
		Me.lmessage.Location = New System.Drawing.Point(116, 236)
		Me.lmessage.TabIndex = 0
		Me.lmessage.Visible = False
		Me.lmessage.Name = "lmessage"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.Location = New System.Drawing.Point(24, 16)
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Enabled = True
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me.Image1.Visible = True
		Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Image1.Name = "Image1"
		Me.t_message.Text = "Mise à jour d'Teltarex avec une nouvelle version . . . ."
		Me.t_message.Size = New System.Drawing.Size(471, 17)
		Me.t_message.Location = New System.Drawing.Point(76, 26)
		Me.t_message.TabIndex = 1
		Me.t_message.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.t_message.BackColor = System.Drawing.Color.Transparent
		Me.t_message.Enabled = True
		Me.t_message.ForeColor = System.Drawing.SystemColors.ControlText
		Me.t_message.Cursor = System.Windows.Forms.Cursors.Default
		Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_message.UseMnemonic = True
		Me.t_message.Visible = True
		Me.t_message.AutoSize = False
		Me.t_message.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.t_message.Name = "t_message"
		Me.l_vide.Text = "feuille VIDE"
		Me.l_vide.Size = New System.Drawing.Size(188, 45)
		Me.l_vide.Location = New System.Drawing.Point(263, 67)
		Me.l_vide.TabIndex = 2
		Me.l_vide.Visible = False
		Me.l_vide.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.l_vide.BackColor = System.Drawing.SystemColors.Control
		Me.l_vide.Enabled = True
		Me.l_vide.ForeColor = System.Drawing.SystemColors.ControlText
		Me.l_vide.Cursor = System.Windows.Forms.Cursors.Default
		Me.l_vide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.l_vide.UseMnemonic = True
		Me.l_vide.AutoSize = False
		Me.l_vide.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.l_vide.Name = "l_vide"
		Me.Controls.Add(lmessage)
		Me.Controls.Add(l_vide)
		Me.lmessage.Controls.Add(Image1)
		Me.lmessage.Controls.Add(t_message)
		Me.lmessage.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
