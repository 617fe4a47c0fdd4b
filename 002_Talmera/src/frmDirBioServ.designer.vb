<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDirBioServ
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
	Public WithEvents LabelChemin As System.Windows.Forms.Label
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    Public WithEvents boutonRetour As System.Windows.Forms.Button
    Public WithEvents boutonEnr As System.Windows.Forms.Button
    Public WithEvents boutonNouvDoss As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.SSFrame1 = New System.Windows.Forms.GroupBox()
        Me.LabelChemin = New System.Windows.Forms.Label()
        Me.boutonRetour = New System.Windows.Forms.Button()
        Me.boutonEnr = New System.Windows.Forms.Button()
        Me.boutonNouvDoss = New System.Windows.Forms.Button()
        Me.Dossier = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox()
        Me.Lecteur = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox()
        Me.Fichier = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
        Me.LabelLecteurs = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SSFrame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSFrame1
        '
        Me.SSFrame1.Controls.Add(Me.Lecteur)
        Me.SSFrame1.Controls.Add(Me.Fichier)
        Me.SSFrame1.Controls.Add(Me.LabelLecteurs)
        Me.SSFrame1.Controls.Add(Me.Label1)
        Me.SSFrame1.Controls.Add(Me.Dossier)
        Me.SSFrame1.Controls.Add(Me.LabelChemin)
        Me.SSFrame1.Location = New System.Drawing.Point(12, 13)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(513, 313)
        Me.SSFrame1.TabIndex = 0
        Me.SSFrame1.TabStop = False
        '
        'LabelChemin
        '
        Me.LabelChemin.BackColor = System.Drawing.SystemColors.Control
        Me.LabelChemin.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelChemin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelChemin.Location = New System.Drawing.Point(22, 18)
        Me.LabelChemin.Name = "LabelChemin"
        Me.LabelChemin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelChemin.Size = New System.Drawing.Size(471, 17)
        Me.LabelChemin.TabIndex = 6
        '
        'boutonRetour
        '
        Me.boutonRetour.Location = New System.Drawing.Point(398, 332)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(113, 33)
        Me.boutonRetour.TabIndex = 7
        Me.boutonRetour.Text = "Retour"
        '
        'boutonEnr
        '
        Me.boutonEnr.Location = New System.Drawing.Point(272, 332)
        Me.boutonEnr.Name = "boutonEnr"
        Me.boutonEnr.Size = New System.Drawing.Size(113, 33)
        Me.boutonEnr.TabIndex = 8
        Me.boutonEnr.Text = "Enregistrer"
        '
        'boutonNouvDoss
        '
        Me.boutonNouvDoss.Location = New System.Drawing.Point(46, 332)
        Me.boutonNouvDoss.Name = "boutonNouvDoss"
        Me.boutonNouvDoss.Size = New System.Drawing.Size(135, 35)
        Me.boutonNouvDoss.TabIndex = 9
        Me.boutonNouvDoss.Text = "Nouveau dossier"
        '
        'Dossier
        '
        Me.Dossier.BackColor = System.Drawing.SystemColors.Window
        Me.Dossier.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dossier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dossier.FormattingEnabled = True
        Me.Dossier.IntegralHeight = False
        Me.Dossier.Location = New System.Drawing.Point(20, 38)
        Me.Dossier.Name = "Dossier"
        Me.Dossier.Size = New System.Drawing.Size(473, 117)
        Me.Dossier.TabIndex = 11
        '
        'Lecteur
        '
        Me.Lecteur.BackColor = System.Drawing.SystemColors.Window
        Me.Lecteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lecteur.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Lecteur.FormattingEnabled = True
        Me.Lecteur.Location = New System.Drawing.Point(20, 191)
        Me.Lecteur.Name = "Lecteur"
        Me.Lecteur.Size = New System.Drawing.Size(143, 21)
        Me.Lecteur.TabIndex = 16
        '
        'Fichier
        '
        Me.Fichier.BackColor = System.Drawing.SystemColors.Info
        Me.Fichier.Cursor = System.Windows.Forms.Cursors.Default
        Me.Fichier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Fichier.FormattingEnabled = True
        Me.Fichier.Location = New System.Drawing.Point(326, 163)
        Me.Fichier.Name = "Fichier"
        Me.Fichier.Pattern = "*.*"
        Me.Fichier.Size = New System.Drawing.Size(167, 121)
        Me.Fichier.TabIndex = 13
        '
        'LabelLecteurs
        '
        Me.LabelLecteurs.BackColor = System.Drawing.SystemColors.Control
        Me.LabelLecteurs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelLecteurs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLecteurs.Location = New System.Drawing.Point(17, 163)
        Me.LabelLecteurs.Name = "LabelLecteurs"
        Me.LabelLecteurs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelLecteurs.Size = New System.Drawing.Size(227, 15)
        Me.LabelLecteurs.TabIndex = 15
        Me.LabelLecteurs.Text = "&Lecteurs :"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(193, 178)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(127, 17)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Liste des fichiers :"
        '
        'frmDirBioServ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(533, 381)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.boutonRetour)
        Me.Controls.Add(Me.boutonEnr)
        Me.Controls.Add(Me.boutonNouvDoss)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDirBioServ"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Emplacement des fichiers BIOSERVEUR sur le disque"
        Me.SSFrame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Lecteur As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Public WithEvents Fichier As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents LabelLecteurs As Label
    Public WithEvents Label1 As Label
    Public WithEvents Dossier As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
#End Region 
End Class
