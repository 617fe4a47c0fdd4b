<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChoixPorts2
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = MDIPrincipal
		MDIPrincipal.Show()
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
	Public WithEvents SSPb As System.Windows.Forms.Panel
	Public WithEvents Image2 As System.Windows.Forms.PictureBox
	Public WithEvents t_message As System.Windows.Forms.Label
	Public WithEvents lmessage As System.Windows.Forms.Panel
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents boutonQuitter As System.Windows.Forms.Button
	Public WithEvents boutonRetour As System.Windows.Forms.Button
	Public WithEvents boutonOK As System.Windows.Forms.Button
	Public WithEvents Ti As System.Windows.Forms.Timer
	Public WithEvents nomPort As System.Windows.Forms.TextBox
	Public WithEvents Command12 As System.Windows.Forms.Button
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents com As AxMSCommLib.AxMSComm
	Public WithEvents boutonOK2 As System.Windows.Forms.Button
	Public WithEvents boutonRetour2 As System.Windows.Forms.Button
	Public WithEvents boutonQuitter2 As System.Windows.Forms.Button
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents labelInstructions As System.Windows.Forms.Label
	Public WithEvents Line1 As Microsoft.VisualBasic.PowerPacks.LineShape
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents SSPanel1 As System.Windows.Forms.Panel
	Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChoixPorts2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Line1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.SSPb = New System.Windows.Forms.Panel
        Me.lmessage = New System.Windows.Forms.Panel
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.t_message = New System.Windows.Forms.Label
        Me.SSPanel1 = New System.Windows.Forms.Panel
        Me.Command1 = New System.Windows.Forms.Button
        Me.boutonQuitter = New System.Windows.Forms.Button
        Me.boutonRetour = New System.Windows.Forms.Button
        Me.boutonOK = New System.Windows.Forms.Button
        Me.nomPort = New System.Windows.Forms.TextBox
        Me.Command12 = New System.Windows.Forms.Button
        Me.List1 = New System.Windows.Forms.ListBox
        Me.com = New AxMSCommLib.AxMSComm
        Me.boutonOK2 = New System.Windows.Forms.Button
        Me.boutonRetour2 = New System.Windows.Forms.Button
        Me.boutonQuitter2 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.labelInstructions = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Ti = New System.Windows.Forms.Timer(Me.components)
        Me.lmessage.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        CType(Me.com, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Line1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(359, 429)
        Me.ShapeContainer1.TabIndex = 15
        Me.ShapeContainer1.TabStop = False
        '
        'Line1
        '
        Me.Line1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line1.BorderWidth = 2
        Me.Line1.Name = "Line1"
        Me.Line1.Visible = False
        Me.Line1.X1 = 14
        Me.Line1.X2 = 334
        Me.Line1.Y1 = 302
        Me.Line1.Y2 = 302
        '
        'SSPb
        '
        Me.SSPb.Location = New System.Drawing.Point(0, 70)
        Me.SSPb.Name = "SSPb"
        Me.SSPb.Size = New System.Drawing.Size(563, 37)
        Me.SSPb.TabIndex = 14
        '
        'lmessage
        '
        Me.lmessage.Controls.Add(Me.Image2)
        Me.lmessage.Controls.Add(Me.t_message)
        Me.lmessage.Location = New System.Drawing.Point(0, 0)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(563, 71)
        Me.lmessage.TabIndex = 15
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(24, 16)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(32, 32)
        Me.Image2.TabIndex = 0
        Me.Image2.TabStop = False
        '
        't_message
        '
        Me.t_message.BackColor = System.Drawing.SystemColors.Control
        Me.t_message.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_message.ForeColor = System.Drawing.SystemColors.ControlText
        Me.t_message.Location = New System.Drawing.Point(76, 26)
        Me.t_message.Name = "t_message"
        Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_message.Size = New System.Drawing.Size(471, 17)
        Me.t_message.TabIndex = 16
        Me.t_message.Text = "Recherche des modems..."
        '
        'SSPanel1
        '
        Me.SSPanel1.Controls.Add(Me.Command1)
        Me.SSPanel1.Controls.Add(Me.boutonQuitter)
        Me.SSPanel1.Controls.Add(Me.boutonRetour)
        Me.SSPanel1.Controls.Add(Me.boutonOK)
        Me.SSPanel1.Controls.Add(Me.nomPort)
        Me.SSPanel1.Controls.Add(Me.Command12)
        Me.SSPanel1.Controls.Add(Me.List1)
        Me.SSPanel1.Controls.Add(Me.com)
        Me.SSPanel1.Controls.Add(Me.boutonOK2)
        Me.SSPanel1.Controls.Add(Me.boutonRetour2)
        Me.SSPanel1.Controls.Add(Me.boutonQuitter2)
        Me.SSPanel1.Controls.Add(Me.Label2)
        Me.SSPanel1.Controls.Add(Me.labelInstructions)
        Me.SSPanel1.Controls.Add(Me.Label1)
        Me.SSPanel1.Controls.Add(Me.ShapeContainer1)
        Me.SSPanel1.Location = New System.Drawing.Point(6, 6)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(359, 429)
        Me.SSPanel1.TabIndex = 0
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(124, 252)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(217, 31)
        Me.Command1.TabIndex = 13
        Me.Command1.Text = "Rechercher la liste des ports"
        '
        'boutonQuitter
        '
        Me.boutonQuitter.Location = New System.Drawing.Point(252, 376)
        Me.boutonQuitter.Name = "boutonQuitter"
        Me.boutonQuitter.Size = New System.Drawing.Size(89, 31)
        Me.boutonQuitter.TabIndex = 12
        Me.boutonQuitter.Text = "Quitter"
        '
        'boutonRetour
        '
        Me.boutonRetour.Location = New System.Drawing.Point(146, 376)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(89, 31)
        Me.boutonRetour.TabIndex = 11
        Me.boutonRetour.Text = "Retour"
        '
        'boutonOK
        '
        Me.boutonOK.Location = New System.Drawing.Point(40, 376)
        Me.boutonOK.Name = "boutonOK"
        Me.boutonOK.Size = New System.Drawing.Size(89, 31)
        Me.boutonOK.TabIndex = 10
        Me.boutonOK.Text = "OK"
        '
        'nomPort
        '
        Me.nomPort.AcceptsReturn = True
        Me.nomPort.BackColor = System.Drawing.SystemColors.Window
        Me.nomPort.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nomPort.Enabled = False
        Me.nomPort.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nomPort.Location = New System.Drawing.Point(134, 318)
        Me.nomPort.MaxLength = 0
        Me.nomPort.Name = "nomPort"
        Me.nomPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nomPort.Size = New System.Drawing.Size(207, 25)
        Me.nomPort.TabIndex = 4
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.SystemColors.Control
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(152, 254)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(189, 29)
        Me.Command12.TabIndex = 3
        Me.Command12.Text = "Rechercher la liste des ports"
        Me.Command12.UseVisualStyleBackColor = False
        Me.Command12.Visible = False
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.Location = New System.Drawing.Point(18, 52)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(323, 186)
        Me.List1.TabIndex = 2
        '
        'com
        '
        Me.com.Enabled = True
        Me.com.Location = New System.Drawing.Point(300, 10)
        Me.com.Name = "com"
        Me.com.OcxState = CType(resources.GetObject("com.OcxState"), System.Windows.Forms.AxHost.State)
        Me.com.Size = New System.Drawing.Size(38, 38)
        Me.com.TabIndex = 14
        '
        'boutonOK2
        '
        Me.boutonOK2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonOK2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonOK2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonOK2.Location = New System.Drawing.Point(46, 334)
        Me.boutonOK2.Name = "boutonOK2"
        Me.boutonOK2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonOK2.Size = New System.Drawing.Size(69, 27)
        Me.boutonOK2.TabIndex = 1
        Me.boutonOK2.Text = "OK"
        Me.boutonOK2.UseVisualStyleBackColor = False
        Me.boutonOK2.Visible = False
        '
        'boutonRetour2
        '
        Me.boutonRetour2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonRetour2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonRetour2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonRetour2.Location = New System.Drawing.Point(130, 334)
        Me.boutonRetour2.Name = "boutonRetour2"
        Me.boutonRetour2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonRetour2.Size = New System.Drawing.Size(73, 27)
        Me.boutonRetour2.TabIndex = 6
        Me.boutonRetour2.Text = "Retour"
        Me.boutonRetour2.UseVisualStyleBackColor = False
        Me.boutonRetour2.Visible = False
        '
        'boutonQuitter2
        '
        Me.boutonQuitter2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonQuitter2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonQuitter2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonQuitter2.Location = New System.Drawing.Point(214, 334)
        Me.boutonQuitter2.Name = "boutonQuitter2"
        Me.boutonQuitter2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonQuitter2.Size = New System.Drawing.Size(87, 27)
        Me.boutonQuitter2.TabIndex = 5
        Me.boutonQuitter2.Text = "Quitter"
        Me.boutonQuitter2.UseVisualStyleBackColor = False
        Me.boutonQuitter2.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(18, 322)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(173, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Port sélectionné :"
        '
        'labelInstructions
        '
        Me.labelInstructions.BackColor = System.Drawing.SystemColors.Control
        Me.labelInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelInstructions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelInstructions.Location = New System.Drawing.Point(18, 18)
        Me.labelInstructions.Name = "labelInstructions"
        Me.labelInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelInstructions.Size = New System.Drawing.Size(295, 23)
        Me.labelInstructions.TabIndex = 9
        Me.labelInstructions.Text = "Sélectionnez un port dans la liste..."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 254)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(145, 23)
        Me.Label1.TabIndex = 7
        '
        'Ti
        '
        Me.Ti.Interval = 2000
        '
        'frmChoixPorts2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(392, 451)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPb)
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me.SSPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmChoixPorts2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Choix du port"
        Me.lmessage.ResumeLayout(False)
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.com, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
