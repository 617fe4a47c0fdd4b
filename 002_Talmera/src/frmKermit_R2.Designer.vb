<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKermit_R2
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = My.Forms.MDIPrincipal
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
	Public WithEvents CheckPref As System.Windows.Forms.CheckBox
	Public WithEvents boutonOptions As System.Windows.Forms.Button
	Public WithEvents boutonOpenCon As System.Windows.Forms.Button
	Public WithEvents boutonArret As System.Windows.Forms.Button
    Public WithEvents TimerConnect As System.Windows.Forms.Timer
    Public WithEvents PictureRouge As System.Windows.Forms.PictureBox
    Public WithEvents boutonOptions2 As System.Windows.Forms.Button
    Public WithEvents Timeout_R As System.Windows.Forms.Timer
    Public WithEvents Ti1 As System.Windows.Forms.Timer
	Public WithEvents boutonArret2 As System.Windows.Forms.Button
    Public WithEvents boutonOpenCon2 As System.Windows.Forms.Button
    Public WithEvents boutonRecherche As System.Windows.Forms.Button
	Public WithEvents nomRep As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents com_R As AxMSCommLib.AxMSComm
    Public WithEvents PictureVert As System.Windows.Forms.PictureBox
	Public dialRepOpen As System.Windows.Forms.OpenFileDialog
	Public dialRepSave As System.Windows.Forms.SaveFileDialog
	Public dialRepFont As System.Windows.Forms.FontDialog
	Public dialRepColor As System.Windows.Forms.ColorDialog
	Public dialRepPrint As System.Windows.Forms.PrintDialog
    Public WithEvents ImageConnect As System.Windows.Forms.PictureBox
    Public WithEvents voyant_connect As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents LabelType As System.Windows.Forms.Label
    Public WithEvents LabelInfo As System.Windows.Forms.Label
    Public WithEvents SSPanel1 As System.Windows.Forms.Panel
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKermit_R2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.voyant_connect = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.SSPanel1 = New System.Windows.Forms.Panel
        Me.CheckPref = New System.Windows.Forms.CheckBox
        Me.boutonOptions = New System.Windows.Forms.Button
        Me.boutonOpenCon = New System.Windows.Forms.Button
        Me.boutonArret = New System.Windows.Forms.Button
        Me.PictureRouge = New System.Windows.Forms.PictureBox
        Me.boutonOptions2 = New System.Windows.Forms.Button
        Me.boutonArret2 = New System.Windows.Forms.Button
        Me.boutonOpenCon2 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.boutonRecherche = New System.Windows.Forms.Button
        Me.nomRep = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.com_R = New AxMSCommLib.AxMSComm
        Me.PictureVert = New System.Windows.Forms.PictureBox
        Me.ImageConnect = New System.Windows.Forms.PictureBox
        Me.LabelType = New System.Windows.Forms.Label
        Me.LabelInfo = New System.Windows.Forms.Label
        Me.TimerConnect = New System.Windows.Forms.Timer(Me.components)
        Me.Timeout_R = New System.Windows.Forms.Timer(Me.components)
        Me.Ti1 = New System.Windows.Forms.Timer(Me.components)
        Me.dialRepOpen = New System.Windows.Forms.OpenFileDialog
        Me.dialRepSave = New System.Windows.Forms.SaveFileDialog
        Me.dialRepFont = New System.Windows.Forms.FontDialog
        Me.dialRepColor = New System.Windows.Forms.ColorDialog
        Me.dialRepPrint = New System.Windows.Forms.PrintDialog
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SSPanel1.SuspendLayout()
        CType(Me.PictureRouge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.com_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureVert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.voyant_connect})
        Me.ShapeContainer1.Size = New System.Drawing.Size(675, 223)
        Me.ShapeContainer1.TabIndex = 19
        Me.ShapeContainer1.TabStop = False
        '
        'voyant_connect
        '
        Me.voyant_connect.BackColor = System.Drawing.Color.Red
        Me.voyant_connect.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.voyant_connect.BorderColor = System.Drawing.SystemColors.WindowText
        Me.voyant_connect.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.voyant_connect.FillColor = System.Drawing.Color.Black
        Me.voyant_connect.Location = New System.Drawing.Point(16, 194)
        Me.voyant_connect.Name = "voyant_connect"
        Me.voyant_connect.Size = New System.Drawing.Size(13, 13)
        Me.voyant_connect.Visible = False
        '
        'SSPanel1
        '
        Me.SSPanel1.Controls.Add(Me.CheckPref)
        Me.SSPanel1.Controls.Add(Me.boutonOptions)
        Me.SSPanel1.Controls.Add(Me.boutonOpenCon)
        Me.SSPanel1.Controls.Add(Me.boutonArret)
        Me.SSPanel1.Controls.Add(Me.PictureRouge)
        Me.SSPanel1.Controls.Add(Me.boutonOptions2)
        Me.SSPanel1.Controls.Add(Me.boutonArret2)
        Me.SSPanel1.Controls.Add(Me.boutonOpenCon2)
        Me.SSPanel1.Controls.Add(Me.Frame1)
        Me.SSPanel1.Controls.Add(Me.com_R)
        Me.SSPanel1.Controls.Add(Me.PictureVert)
        Me.SSPanel1.Controls.Add(Me.ImageConnect)
        Me.SSPanel1.Controls.Add(Me.LabelType)
        Me.SSPanel1.Controls.Add(Me.LabelInfo)
        Me.SSPanel1.Controls.Add(Me.ShapeContainer1)
        Me.SSPanel1.Location = New System.Drawing.Point(26, 16)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(675, 223)
        Me.SSPanel1.TabIndex = 0
        '
        'CheckPref
        '
        Me.CheckPref.BackColor = System.Drawing.SystemColors.Control
        Me.CheckPref.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckPref.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckPref.Location = New System.Drawing.Point(16, 96)
        Me.CheckPref.Name = "CheckPref"
        Me.CheckPref.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckPref.Size = New System.Drawing.Size(361, 17)
        Me.CheckPref.TabIndex = 16
        Me.CheckPref.Text = "Le laboratoire n'envoi pas d'accusé de reception en fin de transmission"
        Me.CheckPref.UseVisualStyleBackColor = False
        '
        'boutonOptions
        '
        Me.boutonOptions.Location = New System.Drawing.Point(44, 168)
        Me.boutonOptions.Name = "boutonOptions"
        Me.boutonOptions.Size = New System.Drawing.Size(127, 31)
        Me.boutonOptions.TabIndex = 15
        Me.boutonOptions.Text = "Options"
        Me.boutonOptions.Visible = False
        '
        'boutonOpenCon
        '
        Me.boutonOpenCon.Location = New System.Drawing.Point(406, 168)
        Me.boutonOpenCon.Name = "boutonOpenCon"
        Me.boutonOpenCon.Size = New System.Drawing.Size(127, 31)
        Me.boutonOpenCon.TabIndex = 14
        Me.boutonOpenCon.Text = "Connexion"
        '
        'boutonArret
        '
        Me.boutonArret.Location = New System.Drawing.Point(538, 168)
        Me.boutonArret.Name = "boutonArret"
        Me.boutonArret.Size = New System.Drawing.Size(127, 31)
        Me.boutonArret.TabIndex = 13
        Me.boutonArret.Text = "Arreter"
        '
        'PictureRouge
        '
        Me.PictureRouge.BackColor = System.Drawing.SystemColors.Control
        Me.PictureRouge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureRouge.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureRouge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictureRouge.Image = CType(resources.GetObject("PictureRouge.Image"), System.Drawing.Image)
        Me.PictureRouge.Location = New System.Drawing.Point(24, 144)
        Me.PictureRouge.Name = "PictureRouge"
        Me.PictureRouge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictureRouge.Size = New System.Drawing.Size(39, 39)
        Me.PictureRouge.TabIndex = 10
        Me.PictureRouge.Visible = False
        '
        'boutonOptions2
        '
        Me.boutonOptions2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonOptions2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonOptions2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonOptions2.Location = New System.Drawing.Point(44, 168)
        Me.boutonOptions2.Name = "boutonOptions2"
        Me.boutonOptions2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonOptions2.Size = New System.Drawing.Size(127, 31)
        Me.boutonOptions2.TabIndex = 6
        Me.boutonOptions2.Text = "Options et paramètres"
        Me.boutonOptions2.UseVisualStyleBackColor = False
        Me.boutonOptions2.Visible = False
        '
        'boutonArret2
        '
        Me.boutonArret2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonArret2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonArret2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonArret2.Location = New System.Drawing.Point(538, 168)
        Me.boutonArret2.Name = "boutonArret2"
        Me.boutonArret2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonArret2.Size = New System.Drawing.Size(127, 31)
        Me.boutonArret2.TabIndex = 5
        Me.boutonArret2.Text = "Arrêter"
        Me.boutonArret2.UseVisualStyleBackColor = False
        Me.boutonArret2.Visible = False
        '
        'boutonOpenCon2
        '
        Me.boutonOpenCon2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonOpenCon2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonOpenCon2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonOpenCon2.Location = New System.Drawing.Point(406, 168)
        Me.boutonOpenCon2.Name = "boutonOpenCon2"
        Me.boutonOpenCon2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonOpenCon2.Size = New System.Drawing.Size(127, 31)
        Me.boutonOpenCon2.TabIndex = 4
        Me.boutonOpenCon2.Text = "Ouvrir la connexion"
        Me.boutonOpenCon2.UseVisualStyleBackColor = False
        Me.boutonOpenCon2.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.boutonRecherche)
        Me.Frame1.Controls.Add(Me.nomRep)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(657, 77)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        '
        'boutonRecherche
        '
        Me.boutonRecherche.Location = New System.Drawing.Point(606, 32)
        Me.boutonRecherche.Name = "boutonRecherche"
        Me.boutonRecherche.Size = New System.Drawing.Size(39, 19)
        Me.boutonRecherche.TabIndex = 12
        Me.boutonRecherche.Text = "..."
        '
        'nomRep
        '
        Me.nomRep.AcceptsReturn = True
        Me.nomRep.BackColor = System.Drawing.SystemColors.Window
        Me.nomRep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nomRep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nomRep.Location = New System.Drawing.Point(158, 30)
        Me.nomRep.MaxLength = 0
        Me.nomRep.Name = "nomRep"
        Me.nomRep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nomRep.Size = New System.Drawing.Size(441, 21)
        Me.nomRep.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(145, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Nom du répertoire destination :"
        '
        'com_R
        '
        Me.com_R.Enabled = True
        Me.com_R.Location = New System.Drawing.Point(182, 168)
        Me.com_R.Name = "com_R"
        Me.com_R.OcxState = CType(resources.GetObject("com_R.OcxState"), System.Windows.Forms.AxHost.State)
        Me.com_R.Size = New System.Drawing.Size(38, 38)
        Me.com_R.TabIndex = 17
        '
        'PictureVert
        '
        Me.PictureVert.BackColor = System.Drawing.SystemColors.Control
        Me.PictureVert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureVert.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureVert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictureVert.Image = CType(resources.GetObject("PictureVert.Image"), System.Drawing.Image)
        Me.PictureVert.Location = New System.Drawing.Point(64, 144)
        Me.PictureVert.Name = "PictureVert"
        Me.PictureVert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictureVert.Size = New System.Drawing.Size(37, 39)
        Me.PictureVert.TabIndex = 11
        Me.PictureVert.Visible = False
        '
        'ImageConnect
        '
        Me.ImageConnect.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageConnect.Image = CType(resources.GetObject("ImageConnect.Image"), System.Drawing.Image)
        Me.ImageConnect.Location = New System.Drawing.Point(288, 168)
        Me.ImageConnect.Name = "ImageConnect"
        Me.ImageConnect.Size = New System.Drawing.Size(32, 32)
        Me.ImageConnect.TabIndex = 18
        Me.ImageConnect.TabStop = False
        '
        'LabelType
        '
        Me.LabelType.BackColor = System.Drawing.SystemColors.Control
        Me.LabelType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelType.Location = New System.Drawing.Point(118, 162)
        Me.LabelType.Name = "LabelType"
        Me.LabelType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelType.Size = New System.Drawing.Size(29, 27)
        Me.LabelType.TabIndex = 8
        Me.LabelType.Visible = False
        '
        'LabelInfo
        '
        Me.LabelInfo.BackColor = System.Drawing.SystemColors.Control
        Me.LabelInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelInfo.Location = New System.Drawing.Point(18, 116)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelInfo.Size = New System.Drawing.Size(643, 45)
        Me.LabelInfo.TabIndex = 7
        Me.LabelInfo.Text = "initialisation du modem..."
        Me.LabelInfo.Visible = False
        '
        'TimerConnect
        '
        Me.TimerConnect.Interval = 1000
        '
        'Timeout_R
        '
        Me.Timeout_R.Interval = 1
        '
        'Ti1
        '
        Me.Ti1.Interval = 1
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(8, 8)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 1
        Me.Image1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(42, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(467, 21)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "RECEPTION DE FICHIERS"
        '
        'frmKermit_R2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(739, 282)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 4)
        Me.Name = "frmKermit_R2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.PictureRouge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.com_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureVert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageConnect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
