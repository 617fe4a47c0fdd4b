<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frm_pb_patient
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'Add any initialization after the InitializeComponent() call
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
	Public WithEvents Cmemo As System.Windows.Forms.CheckBox
	Public WithEvents list_patients As System.Windows.Forms.ListBox
	Public WithEvents tnom As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents LNbPat As System.Windows.Forms.Label
	Public WithEvents SSPat As System.Windows.Forms.Panel
	
	Public WithEvents bouton_continuer As System.Windows.Forms.Button
    Public WithEvents _SSChoix_0 As System.Windows.Forms.RadioButton
    Public WithEvents _SSChoix_1 As System.Windows.Forms.RadioButton
    Public WithEvents bouton_retour As System.Windows.Forms.Button
    Public WithEvents bouton_annul_glob As System.Windows.Forms.Button
    Public WithEvents label_info As System.Windows.Forms.Label
    Public WithEvents SSPanel1 As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.SSPanel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SSPat = New System.Windows.Forms.Panel()
        Me.Cmemo = New System.Windows.Forms.CheckBox()
        Me.list_patients = New System.Windows.Forms.ListBox()
        Me.tnom = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LNbPat = New System.Windows.Forms.Label()
        Me.bouton_continuer = New System.Windows.Forms.Button()
        Me._SSChoix_0 = New System.Windows.Forms.RadioButton()
        Me._SSChoix_1 = New System.Windows.Forms.RadioButton()
        Me.bouton_retour = New System.Windows.Forms.Button()
        Me.bouton_annul_glob = New System.Windows.Forms.Button()
        Me.label_info = New System.Windows.Forms.Label()
        Me.btMetadata = New System.Windows.Forms.PictureBox()
        Me.SSPanel1.SuspendLayout()
        Me.SSPat.SuspendLayout()
        CType(Me.btMetadata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.Controls.Add(Me.btMetadata)
        Me.SSPanel1.Controls.Add(Me.Button1)
        Me.SSPanel1.Controls.Add(Me.SSPat)
        Me.SSPanel1.Controls.Add(Me.bouton_continuer)
        Me.SSPanel1.Controls.Add(Me._SSChoix_0)
        Me.SSPanel1.Controls.Add(Me._SSChoix_1)
        Me.SSPanel1.Controls.Add(Me.bouton_retour)
        Me.SSPanel1.Controls.Add(Me.bouton_annul_glob)
        Me.SSPanel1.Controls.Add(Me.label_info)
        Me.SSPanel1.Location = New System.Drawing.Point(28, 10)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(519, 411)
        Me.SSPanel1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Button1.Location = New System.Drawing.Point(428, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 29)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Visualiser"
        '
        'SSPat
        '
        Me.SSPat.Controls.Add(Me.Cmemo)
        Me.SSPat.Controls.Add(Me.list_patients)
        Me.SSPat.Controls.Add(Me.tnom)
        Me.SSPat.Controls.Add(Me.Label1)
        Me.SSPat.Controls.Add(Me.LNbPat)
        Me.SSPat.Location = New System.Drawing.Point(24, 72)
        Me.SSPat.Name = "SSPat"
        Me.SSPat.Size = New System.Drawing.Size(473, 273)
        Me.SSPat.TabIndex = 7
        '
        'Cmemo
        '
        Me.Cmemo.BackColor = System.Drawing.SystemColors.Control
        Me.Cmemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmemo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmemo.Location = New System.Drawing.Point(302, 253)
        Me.Cmemo.Name = "Cmemo"
        Me.Cmemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmemo.Size = New System.Drawing.Size(157, 17)
        Me.Cmemo.TabIndex = 12
        Me.Cmemo.Text = "Mémoriser ce choix"
        Me.Cmemo.UseVisualStyleBackColor = False
        '
        'list_patients
        '
        Me.list_patients.BackColor = System.Drawing.SystemColors.Window
        Me.list_patients.Cursor = System.Windows.Forms.Cursors.Default
        Me.list_patients.ForeColor = System.Drawing.SystemColors.WindowText
        Me.list_patients.Location = New System.Drawing.Point(8, 36)
        Me.list_patients.Name = "list_patients"
        Me.list_patients.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.list_patients.Size = New System.Drawing.Size(451, 212)
        Me.list_patients.TabIndex = 9
        '
        'tnom
        '
        Me.tnom.AcceptsReturn = True
        Me.tnom.BackColor = System.Drawing.SystemColors.Window
        Me.tnom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tnom.Location = New System.Drawing.Point(8, 16)
        Me.tnom.MaxLength = 30
        Me.tnom.Name = "tnom"
        Me.tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tnom.Size = New System.Drawing.Size(193, 20)
        Me.tnom.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(70, 256)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(119, 15)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Patient(s) trouvé(s)"
        '
        'LNbPat
        '
        Me.LNbPat.BackColor = System.Drawing.SystemColors.Control
        Me.LNbPat.Cursor = System.Windows.Forms.Cursors.Default
        Me.LNbPat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LNbPat.Location = New System.Drawing.Point(14, 256)
        Me.LNbPat.Name = "LNbPat"
        Me.LNbPat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LNbPat.Size = New System.Drawing.Size(47, 15)
        Me.LNbPat.TabIndex = 10
        Me.LNbPat.Text = "0"
        '
        'bouton_continuer
        '
        Me.bouton_continuer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bouton_continuer.ForeColor = System.Drawing.Color.DarkBlue
        Me.bouton_continuer.Location = New System.Drawing.Point(386, 364)
        Me.bouton_continuer.Name = "bouton_continuer"
        Me.bouton_continuer.Size = New System.Drawing.Size(100, 29)
        Me.bouton_continuer.TabIndex = 1
        Me.bouton_continuer.Text = "Continuer"
        '
        '_SSChoix_0
        '
        Me._SSChoix_0.Location = New System.Drawing.Point(34, 50)
        Me._SSChoix_0.Name = "_SSChoix_0"
        Me._SSChoix_0.Size = New System.Drawing.Size(222, 23)
        Me._SSChoix_0.TabIndex = 3
        Me._SSChoix_0.Text = "Je confirme, ce patient est inconnu"
        '
        '_SSChoix_1
        '
        Me._SSChoix_1.Location = New System.Drawing.Point(262, 50)
        Me._SSChoix_1.Name = "_SSChoix_1"
        Me._SSChoix_1.Size = New System.Drawing.Size(232, 23)
        Me._SSChoix_1.TabIndex = 4
        Me._SSChoix_1.Text = "Ce patient est connu, c'est en fait :"
        '
        'bouton_retour
        '
        Me.bouton_retour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bouton_retour.ForeColor = System.Drawing.Color.DarkBlue
        Me.bouton_retour.Location = New System.Drawing.Point(272, 364)
        Me.bouton_retour.Name = "bouton_retour"
        Me.bouton_retour.Size = New System.Drawing.Size(100, 29)
        Me.bouton_retour.TabIndex = 5
        Me.bouton_retour.Text = "Retour"
        '
        'bouton_annul_glob
        '
        Me.bouton_annul_glob.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bouton_annul_glob.ForeColor = System.Drawing.Color.Red
        Me.bouton_annul_glob.Location = New System.Drawing.Point(24, 364)
        Me.bouton_annul_glob.Name = "bouton_annul_glob"
        Me.bouton_annul_glob.Size = New System.Drawing.Size(226, 29)
        Me.bouton_annul_glob.TabIndex = 6
        Me.bouton_annul_glob.Text = "Annulation globale"
        Me.bouton_annul_glob.Visible = False
        '
        'label_info
        '
        Me.label_info.BackColor = System.Drawing.Color.Transparent
        Me.label_info.Cursor = System.Windows.Forms.Cursors.Default
        Me.label_info.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.label_info.Location = New System.Drawing.Point(23, 25)
        Me.label_info.Name = "label_info"
        Me.label_info.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.label_info.Size = New System.Drawing.Size(471, 31)
        Me.label_info.TabIndex = 2
        Me.label_info.Text = "Le patient XXX n'est pas répertorié dans les bases d'Teltarex..."
        '
        'btMetadata
        '
        Me.btMetadata.BackgroundImage = My.Resources.Resources.metadataIconPetit2
        Me.btMetadata.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btMetadata.Location = New System.Drawing.Point(487, 34)
        Me.btMetadata.Name = "btMetadata"
        Me.btMetadata.Size = New System.Drawing.Size(32, 32)
        Me.btMetadata.TabIndex = 14
        Me.btMetadata.TabStop = False
        '
        'frm_pb_patient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(576, 433)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frm_pb_patient"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Identification du patient impossible"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SSPanel1.ResumeLayout(False)
        Me.SSPat.ResumeLayout(False)
        Me.SSPat.PerformLayout()
        CType(Me.btMetadata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents btMetadata As System.Windows.Forms.PictureBox
    Dim WithEvents time As System.Windows.Forms.Timer
#End Region 
End Class
