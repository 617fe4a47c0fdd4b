<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmChoixRep
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Cet appel est requis par le concepteur Windows Form.
		InitializeComponent()
		MDIParent = MDIPRincipal
		MDIPRincipal.Show()
	End Sub
	'Form remplace la méthode Dispose pour nettoyer la liste des composants.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public WithEvents boutonNouvDoss As System.Windows.Forms.Button
	Public WithEvents boutonAnnul As System.Windows.Forms.Button
	Public WithEvents boutonOK As System.Windows.Forms.Button
	Public WithEvents boutonOK2 As System.Windows.Forms.Button
	Public WithEvents boutonAnnul2 As System.Windows.Forms.Button
	Public WithEvents Dossier As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents Fichier As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents Lecteur As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents LabelChemin As System.Windows.Forms.Label
	Public WithEvents LabelLecteurs As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents SSPanel1 As System.Windows.Forms.Panel
	Public WithEvents label_info As System.Windows.Forms.Label
	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du concepteur Windows Form.  
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	Public ToolTip1 As System.Windows.Forms.ToolTip
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.SSPanel1 = New System.Windows.Forms.Panel()
		Me.boutonNouvDoss = New System.Windows.Forms.Button()
		Me.boutonAnnul = New System.Windows.Forms.Button()
		Me.boutonOK = New System.Windows.Forms.Button()
		Me.boutonOK2 = New System.Windows.Forms.Button()
		Me.boutonAnnul2 = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Dossier = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox()
		Me.Fichier = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
		Me.Lecteur = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox()
		Me.LabelChemin = New System.Windows.Forms.Label()
		Me.LabelLecteurs = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.label_info = New System.Windows.Forms.Label()
		Me.SSPanel1.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'SSPanel1
		'
		Me.SSPanel1.Controls.Add(Me.boutonNouvDoss)
		Me.SSPanel1.Controls.Add(Me.boutonAnnul)
		Me.SSPanel1.Controls.Add(Me.boutonOK)
		Me.SSPanel1.Controls.Add(Me.boutonOK2)
		Me.SSPanel1.Controls.Add(Me.boutonAnnul2)
		Me.SSPanel1.Controls.Add(Me.Frame1)
		Me.SSPanel1.Location = New System.Drawing.Point(6, 8)
		Me.SSPanel1.Name = "SSPanel1"
		Me.SSPanel1.Size = New System.Drawing.Size(545, 399)
		Me.SSPanel1.TabIndex = 0
		'
		'boutonNouvDoss
		'
		Me.boutonNouvDoss.Location = New System.Drawing.Point(36, 342)
		Me.boutonNouvDoss.Name = "boutonNouvDoss"
		Me.boutonNouvDoss.Size = New System.Drawing.Size(135, 35)
		Me.boutonNouvDoss.TabIndex = 12
		Me.boutonNouvDoss.Text = "Nouveau dossier"
		'
		'boutonAnnul
		'
		Me.boutonAnnul.Location = New System.Drawing.Point(400, 340)
		Me.boutonAnnul.Name = "boutonAnnul"
		Me.boutonAnnul.Size = New System.Drawing.Size(121, 35)
		Me.boutonAnnul.TabIndex = 11
		Me.boutonAnnul.Text = "Annuler"
		'
		'boutonOK
		'
		Me.boutonOK.Location = New System.Drawing.Point(264, 340)
		Me.boutonOK.Name = "boutonOK"
		Me.boutonOK.Size = New System.Drawing.Size(121, 35)
		Me.boutonOK.TabIndex = 10
		Me.boutonOK.Text = "OK"
		'
		'boutonOK2
		'
		Me.boutonOK2.BackColor = System.Drawing.SystemColors.Control
		Me.boutonOK2.Cursor = System.Windows.Forms.Cursors.Default
		Me.boutonOK2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.boutonOK2.Location = New System.Drawing.Point(302, 352)
		Me.boutonOK2.Name = "boutonOK2"
		Me.boutonOK2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.boutonOK2.Size = New System.Drawing.Size(79, 33)
		Me.boutonOK2.TabIndex = 9
		Me.boutonOK2.Text = "OK"
		Me.boutonOK2.UseVisualStyleBackColor = False
		Me.boutonOK2.Visible = False
		'
		'boutonAnnul2
		'
		Me.boutonAnnul2.BackColor = System.Drawing.SystemColors.Control
		Me.boutonAnnul2.Cursor = System.Windows.Forms.Cursors.Default
		Me.boutonAnnul2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.boutonAnnul2.Location = New System.Drawing.Point(398, 352)
		Me.boutonAnnul2.Name = "boutonAnnul2"
		Me.boutonAnnul2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.boutonAnnul2.Size = New System.Drawing.Size(79, 33)
		Me.boutonAnnul2.TabIndex = 8
		Me.boutonAnnul2.Text = "Annuler"
		Me.boutonAnnul2.UseVisualStyleBackColor = False
		Me.boutonAnnul2.Visible = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Dossier)
		Me.Frame1.Controls.Add(Me.Fichier)
		Me.Frame1.Controls.Add(Me.Lecteur)
		Me.Frame1.Controls.Add(Me.LabelChemin)
		Me.Frame1.Controls.Add(Me.LabelLecteurs)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(16, 10)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(513, 313)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		'
		'Dossier
		'
		Me.Dossier.BackColor = System.Drawing.SystemColors.Window
		Me.Dossier.Cursor = System.Windows.Forms.Cursors.Default
		Me.Dossier.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Dossier.FormattingEnabled = True
		Me.Dossier.IntegralHeight = False
		Me.Dossier.Location = New System.Drawing.Point(18, 44)
		Me.Dossier.Name = "Dossier"
		Me.Dossier.Size = New System.Drawing.Size(473, 126)
		Me.Dossier.TabIndex = 4
		'
		'Fichier
		'
		Me.Fichier.BackColor = System.Drawing.SystemColors.Info
		Me.Fichier.Cursor = System.Windows.Forms.Cursors.Default
		Me.Fichier.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Fichier.FormattingEnabled = True
		Me.Fichier.Location = New System.Drawing.Point(324, 180)
		Me.Fichier.Name = "Fichier"
		Me.Fichier.Pattern = "*.*"
		Me.Fichier.Size = New System.Drawing.Size(167, 121)
		Me.Fichier.TabIndex = 3
		'
		'Lecteur
		'
		Me.Lecteur.BackColor = System.Drawing.SystemColors.Window
		Me.Lecteur.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lecteur.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Lecteur.FormattingEnabled = True
		Me.Lecteur.Location = New System.Drawing.Point(18, 212)
		Me.Lecteur.Name = "Lecteur"
		Me.Lecteur.Size = New System.Drawing.Size(143, 21)
		Me.Lecteur.TabIndex = 2
		'
		'LabelChemin
		'
		Me.LabelChemin.BackColor = System.Drawing.SystemColors.Control
		Me.LabelChemin.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelChemin.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelChemin.Location = New System.Drawing.Point(18, 16)
		Me.LabelChemin.Name = "LabelChemin"
		Me.LabelChemin.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelChemin.Size = New System.Drawing.Size(471, 17)
		Me.LabelChemin.TabIndex = 7
		'
		'LabelLecteurs
		'
		Me.LabelLecteurs.BackColor = System.Drawing.SystemColors.Control
		Me.LabelLecteurs.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelLecteurs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelLecteurs.Location = New System.Drawing.Point(20, 190)
		Me.LabelLecteurs.Name = "LabelLecteurs"
		Me.LabelLecteurs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelLecteurs.Size = New System.Drawing.Size(139, 15)
		Me.LabelLecteurs.TabIndex = 6
		Me.LabelLecteurs.Text = "&Lecteurs :"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(218, 182)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(103, 17)
		Me.Label2.TabIndex = 5
		Me.Label2.Text = "Liste des fichiers :"
		'
		'label_info
		'
		Me.label_info.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.label_info.Cursor = System.Windows.Forms.Cursors.Default
		Me.label_info.ForeColor = System.Drawing.SystemColors.ControlText
		Me.label_info.Location = New System.Drawing.Point(2, 4)
		Me.label_info.Name = "label_info"
		Me.label_info.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.label_info.Size = New System.Drawing.Size(555, 55)
		Me.label_info.TabIndex = 13
		Me.label_info.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'frmChoixRep
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(554, 415)
		Me.ControlBox = False
		Me.Controls.Add(Me.SSPanel1)
		Me.Controls.Add(Me.label_info)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmChoixRep"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Choix du dossier de récupération"
		Me.SSPanel1.ResumeLayout(false)
		Me.Frame1.ResumeLayout(false)
		Me.ResumeLayout(false)

End Sub
#End Region 
End Class
