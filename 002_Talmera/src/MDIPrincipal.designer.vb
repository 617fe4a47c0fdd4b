<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIPrincipal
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
    Public WithEvents Ti As System.Windows.Forms.Timer
    Public WithEvents _boutonMenu_0 As BoutonMenu
    Public WithEvents _boutonMenu_1 As BoutonMenu
    Public WithEvents _boutonMenu_2 As BoutonMenu
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents t_message As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lmessage As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIPrincipal))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Ti = New System.Windows.Forms.Timer(Me.components)
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me._boutonMenu_0 = New BoutonMenu()
        Me._boutonMenu_1 = New BoutonMenu()
        Me._boutonMenu_2 = New BoutonMenu()
        Me.t_message = New System.Windows.Forms.Label()
        Me.lmessage = New System.Windows.Forms.Panel()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Picture1.SuspendLayout()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Ti
        '
        Me.Ti.Interval = 2000
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.Controls.Add(Me._boutonMenu_0)
        Me.Picture1.Controls.Add(Me._boutonMenu_1)
        Me.Picture1.Controls.Add(Me._boutonMenu_2)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 73)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(600, 40)
        Me.Picture1.TabIndex = 0
        Me.Picture1.TabStop = True
        Me.Picture1.Visible = False
        '
        '_boutonMenu_0
        '
        Me._boutonMenu_0.Location = New System.Drawing.Point(38, 4)
        Me._boutonMenu_0.Name = "_boutonMenu_0"
        Me._boutonMenu_0.Size = New System.Drawing.Size(51, 11)
        Me._boutonMenu_0.TabIndex = 1
        '
        '_boutonMenu_1
        '
        Me._boutonMenu_1.Location = New System.Drawing.Point(100, 6)
        Me._boutonMenu_1.Name = "_boutonMenu_1"
        Me._boutonMenu_1.Size = New System.Drawing.Size(51, 11)
        Me._boutonMenu_1.TabIndex = 2
        '
        '_boutonMenu_2
        '
        Me._boutonMenu_2.Location = New System.Drawing.Point(166, 4)
        Me._boutonMenu_2.Name = "_boutonMenu_2"
        Me._boutonMenu_2.Size = New System.Drawing.Size(53, 13)
        Me._boutonMenu_2.TabIndex = 3
        '
        't_message
        '
        Me.t_message.BackColor = System.Drawing.SystemColors.Control
        Me.t_message.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_message.ForeColor = System.Drawing.SystemColors.ControlText
        Me.t_message.Location = New System.Drawing.Point(72, 24)
        Me.t_message.Name = "t_message"
        Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_message.Size = New System.Drawing.Size(471, 25)
        Me.t_message.TabIndex = 5
        Me.t_message.Text = "Chargement en cours ..."
        Me.t_message.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lmessage
        '
        Me.lmessage.Controls.Add(Me.t_message)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lmessage.Location = New System.Drawing.Point(0, 0)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(600, 73)
        Me.lmessage.TabIndex = 4
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(24, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 6
        Me.Image1.TabStop = False
        '
        'MDIPrincipal
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(600, 364)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.lmessage)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "MDIPrincipal"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TALMERA"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Picture1.ResumeLayout(False)
        Me.lmessage.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
