<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChoixUtil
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
    Public WithEvents t_message As System.Windows.Forms.Label
    Public WithEvents _Image1_0 As System.Windows.Forms.PictureBox
    Public WithEvents lmessage As System.Windows.Forms.Panel
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents boutonConsult As System.Windows.Forms.Panel
    Public WithEvents Image3 As System.Windows.Forms.PictureBox
    Public WithEvents btnRecepP As System.Windows.Forms.Panel
    Public WithEvents Image4 As System.Windows.Forms.PictureBox
    Public WithEvents btnRecepAPI As System.Windows.Forms.Panel
    Public WithEvents Image5 As System.Windows.Forms.PictureBox
    Public WithEvents boutonParametres As System.Windows.Forms.Panel
    Public WithEvents Image6 As System.Windows.Forms.PictureBox
    Public WithEvents boutonAPropos As System.Windows.Forms.Panel
    Public WithEvents boutonQuitter As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChoixUtil))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lmessage = New System.Windows.Forms.Panel()
        Me.t_message = New System.Windows.Forms.Label()
        Me._Image1_0 = New System.Windows.Forms.PictureBox()
        Me.boutonConsult = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.btnRecepP = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.btnRecepAPI = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Image4 = New System.Windows.Forms.PictureBox()
        Me.boutonParametres = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Image5 = New System.Windows.Forms.PictureBox()
        Me.boutonAPropos = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Image6 = New System.Windows.Forms.PictureBox()
        Me.boutonQuitter = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lmessage.SuspendLayout()
        CType(Me._Image1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.boutonConsult.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.btnRecepP.SuspendLayout()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.btnRecepAPI.SuspendLayout()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.boutonParametres.SuspendLayout()
        CType(Me.Image5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.boutonAPropos.SuspendLayout()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.boutonQuitter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lmessage
        '
        Me.lmessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lmessage.Controls.Add(Me.t_message)
        Me.lmessage.Controls.Add(Me._Image1_0)
        Me.lmessage.Location = New System.Drawing.Point(136, 16)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(563, 71)
        Me.lmessage.TabIndex = 1
        Me.lmessage.Visible = False
        '
        't_message
        '
        Me.t_message.BackColor = System.Drawing.Color.Transparent
        Me.t_message.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_message.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t_message.ForeColor = System.Drawing.SystemColors.ControlText
        Me.t_message.Location = New System.Drawing.Point(76, 26)
        Me.t_message.Name = "t_message"
        Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_message.Size = New System.Drawing.Size(471, 17)
        Me.t_message.TabIndex = 2
        Me.t_message.Text = "Message à indiquer. . . ."
        '
        '_Image1_0
        '
        Me._Image1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_0.Image = CType(resources.GetObject("_Image1_0.Image"), System.Drawing.Image)
        Me._Image1_0.Location = New System.Drawing.Point(24, 16)
        Me._Image1_0.Name = "_Image1_0"
        Me._Image1_0.Size = New System.Drawing.Size(32, 32)
        Me._Image1_0.TabIndex = 3
        Me._Image1_0.TabStop = False
        '
        'boutonConsult
        '
        Me.boutonConsult.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.boutonConsult.Controls.Add(Me.Label2)
        Me.boutonConsult.Controls.Add(Me.Image2)
        Me.boutonConsult.Location = New System.Drawing.Point(168, 80)
        Me.boutonConsult.Name = "boutonConsult"
        Me.boutonConsult.Size = New System.Drawing.Size(441, 121)
        Me.boutonConsult.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CausesValidation = False
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(90, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Consultation des résultats"
        '
        'Image2
        '
        Me.Image2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(152, 8)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(139, 78)
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image2.TabIndex = 0
        Me.Image2.TabStop = False
        '
        'btnRecepP
        '
        Me.btnRecepP.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnRecepP.Controls.Add(Me.Label3)
        Me.btnRecepP.Controls.Add(Me.Image3)
        Me.btnRecepP.Location = New System.Drawing.Point(168, 208)
        Me.btnRecepP.Name = "btnRecepP"
        Me.btnRecepP.Size = New System.Drawing.Size(217, 121)
        Me.btnRecepP.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CausesValidation = False
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(18, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(226, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Réception point à point"
        '
        'Image3
        '
        Me.Image3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Image = CType(resources.GetObject("Image3.Image"), System.Drawing.Image)
        Me.Image3.Location = New System.Drawing.Point(40, 8)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(139, 78)
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image3.TabIndex = 0
        Me.Image3.TabStop = False
        '
        'btnRecepAPI
        '
        Me.btnRecepAPI.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnRecepAPI.Controls.Add(Me.Label4)
        Me.btnRecepAPI.Controls.Add(Me.Image4)
        Me.btnRecepAPI.Location = New System.Drawing.Point(392, 208)
        Me.btnRecepAPI.Name = "btnRecepAPI"
        Me.btnRecepAPI.Size = New System.Drawing.Size(217, 121)
        Me.btnRecepAPI.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.CausesValidation = False
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(27, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(190, 24)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Réception ApiCrypt"
        '
        'Image4
        '
        Me.Image4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image4.Image = CType(resources.GetObject("Image4.Image"), System.Drawing.Image)
        Me.Image4.Location = New System.Drawing.Point(40, 8)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(139, 78)
        Me.Image4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image4.TabIndex = 0
        Me.Image4.TabStop = False
        '
        'boutonParametres
        '
        Me.boutonParametres.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.boutonParametres.Controls.Add(Me.Label5)
        Me.boutonParametres.Controls.Add(Me.Image5)
        Me.boutonParametres.Location = New System.Drawing.Point(168, 336)
        Me.boutonParametres.Name = "boutonParametres"
        Me.boutonParametres.Size = New System.Drawing.Size(217, 121)
        Me.boutonParametres.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.CausesValidation = False
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label5.Location = New System.Drawing.Point(54, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 24)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Paramètres"
        '
        'Image5
        '
        Me.Image5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image5.Image = CType(resources.GetObject("Image5.Image"), System.Drawing.Image)
        Me.Image5.Location = New System.Drawing.Point(40, 8)
        Me.Image5.Name = "Image5"
        Me.Image5.Size = New System.Drawing.Size(139, 78)
        Me.Image5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image5.TabIndex = 0
        Me.Image5.TabStop = False
        '
        'boutonAPropos
        '
        Me.boutonAPropos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.boutonAPropos.Controls.Add(Me.Label6)
        Me.boutonAPropos.Controls.Add(Me.Image6)
        Me.boutonAPropos.Location = New System.Drawing.Point(392, 336)
        Me.boutonAPropos.Name = "boutonAPropos"
        Me.boutonAPropos.Size = New System.Drawing.Size(217, 121)
        Me.boutonAPropos.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.CausesValidation = False
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label6.Location = New System.Drawing.Point(75, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 24)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "A Propos"
        '
        'Image6
        '
        Me.Image6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image6.Image = CType(resources.GetObject("Image6.Image"), System.Drawing.Image)
        Me.Image6.Location = New System.Drawing.Point(40, 8)
        Me.Image6.Name = "Image6"
        Me.Image6.Size = New System.Drawing.Size(139, 78)
        Me.Image6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image6.TabIndex = 0
        Me.Image6.TabStop = False
        '
        'boutonQuitter
        '
        Me.boutonQuitter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.boutonQuitter.Controls.Add(Me.Label7)
        Me.boutonQuitter.Location = New System.Drawing.Point(168, 464)
        Me.boutonQuitter.Name = "boutonQuitter"
        Me.boutonQuitter.Size = New System.Drawing.Size(441, 49)
        Me.boutonQuitter.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.CausesValidation = False
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label7.Location = New System.Drawing.Point(179, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 24)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Terminer"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(320, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(169, 41)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "TALMERA"
        '
        'frmChoixUtil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(748, 561)
        Me.ControlBox = False
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me.boutonConsult)
        Me.Controls.Add(Me.btnRecepP)
        Me.Controls.Add(Me.btnRecepAPI)
        Me.Controls.Add(Me.boutonParametres)
        Me.Controls.Add(Me.boutonAPropos)
        Me.Controls.Add(Me.boutonQuitter)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmChoixUtil"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Mode d'utilisation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.lmessage.ResumeLayout(False)
        CType(Me._Image1_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.boutonConsult.ResumeLayout(False)
        Me.boutonConsult.PerformLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.btnRecepP.ResumeLayout(False)
        Me.btnRecepP.PerformLayout()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.btnRecepAPI.ResumeLayout(False)
        Me.btnRecepAPI.PerformLayout()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.boutonParametres.ResumeLayout(False)
        Me.boutonParametres.PerformLayout()
        CType(Me.Image5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.boutonAPropos.ResumeLayout(False)
        Me.boutonAPropos.PerformLayout()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.boutonQuitter.ResumeLayout(False)
        Me.boutonQuitter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
#End Region 
End Class
