<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frm_pb_medecin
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
	Public WithEvents bouton_annul_glob As System.Windows.Forms.Button
    Public WithEvents Cmemo As System.Windows.Forms.CheckBox
    Public WithEvents list_medecins As System.Windows.Forms.ListBox
    Public WithEvents SSFrame2 As System.Windows.Forms.Panel
    Public WithEvents SSFrame1 As System.Windows.Forms.Panel
    Public WithEvents bouton_continuer As System.Windows.Forms.Button
    Public WithEvents bouton_retour As System.Windows.Forms.Button
    Public WithEvents label_info As System.Windows.Forms.Label
    Public WithEvents SSPanel1 As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.SSPanel1 = New System.Windows.Forms.Panel
        Me.bouton_annul_glob = New System.Windows.Forms.Button
        Me.SSFrame2 = New System.Windows.Forms.Panel
        Me._SSChoix_1 = New System.Windows.Forms.RadioButton
        Me.Cmemo = New System.Windows.Forms.CheckBox
        Me.list_medecins = New System.Windows.Forms.ListBox
        Me.SSFrame1 = New System.Windows.Forms.Panel
        Me._SSChoix_0 = New System.Windows.Forms.RadioButton
        Me.bouton_continuer = New System.Windows.Forms.Button
        Me.bouton_retour = New System.Windows.Forms.Button
        Me.label_info = New System.Windows.Forms.Label
        Me.SSPanel1.SuspendLayout()
        Me.SSFrame2.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.Controls.Add(Me.bouton_annul_glob)
        Me.SSPanel1.Controls.Add(Me.SSFrame2)
        Me.SSPanel1.Controls.Add(Me.SSFrame1)
        Me.SSPanel1.Controls.Add(Me.bouton_continuer)
        Me.SSPanel1.Controls.Add(Me.bouton_retour)
        Me.SSPanel1.Controls.Add(Me.label_info)
        Me.SSPanel1.Location = New System.Drawing.Point(12, 12)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(519, 411)
        Me.SSPanel1.TabIndex = 0
        '
        'bouton_annul_glob
        '
        Me.bouton_annul_glob.ForeColor = System.Drawing.Color.Red
        Me.bouton_annul_glob.Location = New System.Drawing.Point(20, 334)
        Me.bouton_annul_glob.Name = "bouton_annul_glob"
        Me.bouton_annul_glob.Size = New System.Drawing.Size(205, 31)
        Me.bouton_annul_glob.TabIndex = 9
        Me.bouton_annul_glob.Text = "Annulation globale"
        Me.bouton_annul_glob.Visible = False
        '
        'SSFrame2
        '
        Me.SSFrame2.Controls.Add(Me._SSChoix_1)
        Me.SSFrame2.Controls.Add(Me.Cmemo)
        Me.SSFrame2.Controls.Add(Me.list_medecins)
        Me.SSFrame2.Location = New System.Drawing.Point(20, 145)
        Me.SSFrame2.Name = "SSFrame2"
        Me.SSFrame2.Size = New System.Drawing.Size(477, 165)
        Me.SSFrame2.TabIndex = 5
        '
        '_SSChoix_1
        '
        Me._SSChoix_1.Location = New System.Drawing.Point(19, 24)
        Me._SSChoix_1.Name = "_SSChoix_1"
        Me._SSChoix_1.Size = New System.Drawing.Size(229, 24)
        Me._SSChoix_1.TabIndex = 12
        Me._SSChoix_1.Text = "Ce médecin utilise Teltarex, c'est en fait :"
        '
        'Cmemo
        '
        Me.Cmemo.BackColor = System.Drawing.SystemColors.Control
        Me.Cmemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmemo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmemo.Location = New System.Drawing.Point(48, 64)
        Me.Cmemo.Name = "Cmemo"
        Me.Cmemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmemo.Size = New System.Drawing.Size(186, 17)
        Me.Cmemo.TabIndex = 10
        Me.Cmemo.Text = "Mémoriser ce choix"
        Me.Cmemo.UseVisualStyleBackColor = False
        '
        'list_medecins
        '
        Me.list_medecins.BackColor = System.Drawing.SystemColors.Window
        Me.list_medecins.Cursor = System.Windows.Forms.Cursors.Default
        Me.list_medecins.ForeColor = System.Drawing.SystemColors.WindowText
        Me.list_medecins.Location = New System.Drawing.Point(266, 24)
        Me.list_medecins.Name = "list_medecins"
        Me.list_medecins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.list_medecins.Size = New System.Drawing.Size(193, 121)
        Me.list_medecins.TabIndex = 7
        '
        'SSFrame1
        '
        Me.SSFrame1.Controls.Add(Me._SSChoix_0)
        Me.SSFrame1.Location = New System.Drawing.Point(20, 64)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(479, 63)
        Me.SSFrame1.TabIndex = 3
        '
        '_SSChoix_0
        '
        Me._SSChoix_0.Checked = True
        Me._SSChoix_0.Location = New System.Drawing.Point(19, 19)
        Me._SSChoix_0.Name = "_SSChoix_0"
        Me._SSChoix_0.Size = New System.Drawing.Size(378, 24)
        Me._SSChoix_0.TabIndex = 1
        Me._SSChoix_0.TabStop = True
        Me._SSChoix_0.Text = "Je confirme, ce médecin n'utilise pas Teltarex dans ce cabinet"
        '
        'bouton_continuer
        '
        Me.bouton_continuer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bouton_continuer.ForeColor = System.Drawing.Color.DarkBlue
        Me.bouton_continuer.Location = New System.Drawing.Point(384, 334)
        Me.bouton_continuer.Name = "bouton_continuer"
        Me.bouton_continuer.Size = New System.Drawing.Size(91, 31)
        Me.bouton_continuer.TabIndex = 1
        Me.bouton_continuer.Text = "Continuer"
        '
        'bouton_retour
        '
        Me.bouton_retour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bouton_retour.ForeColor = System.Drawing.Color.DarkBlue
        Me.bouton_retour.Location = New System.Drawing.Point(264, 334)
        Me.bouton_retour.Name = "bouton_retour"
        Me.bouton_retour.Size = New System.Drawing.Size(91, 31)
        Me.bouton_retour.TabIndex = 8
        Me.bouton_retour.Text = "Retour"
        '
        'label_info
        '
        Me.label_info.BackColor = System.Drawing.Color.Transparent
        Me.label_info.Cursor = System.Windows.Forms.Cursors.Default
        Me.label_info.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.label_info.Location = New System.Drawing.Point(24, 16)
        Me.label_info.Name = "label_info"
        Me.label_info.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.label_info.Size = New System.Drawing.Size(471, 39)
        Me.label_info.TabIndex = 2
        Me.label_info.Text = "Le médecin XXX n'est répertorié comme médecin utilisant Teltarex..."
        '
        'frm_pb_medecin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(542, 441)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frm_pb_medecin"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Identification du médecin impossible"
        Me.SSPanel1.ResumeLayout(False)
        Me.SSFrame2.ResumeLayout(False)
        Me.SSFrame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents _SSChoix_1 As System.Windows.Forms.RadioButton
    Public WithEvents _SSChoix_0 As System.Windows.Forms.RadioButton
#End Region 
End Class
