Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		MdiParent = MDIPrincipal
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
    Public WithEvents boutonRetour As System.Windows.Forms.Button
    Public WithEvents boutonEnr As System.Windows.Forms.Button
    Public WithEvents boutonRetour2 As System.Windows.Forms.Button
    Public WithEvents checkHPRIM As System.Windows.Forms.CheckBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents boutonEnr2 As System.Windows.Forms.Button
    Public WithEvents boutonRecherche As System.Windows.Forms.GroupBox
    Public WithEvents nom_chemin_base As System.Windows.Forms.TextBox
    Public WithEvents boutonRecherche2 As System.Windows.Forms.Button
	'HPRIM
    Public chemDialOpen As System.Windows.Forms.OpenFileDialog
    Public chemDialSave As System.Windows.Forms.SaveFileDialog
    Public chemDialFont As System.Windows.Forms.FontDialog
    Public chemDialColor As System.Windows.Forms.ColorDialog
    Public chemDialPrint As System.Windows.Forms.PrintDialog
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents SSPanel1 As System.Windows.Forms.Panel
	'NOTE : The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSPanel1 = New System.Windows.Forms.Panel
        Me.boutonRetour = New System.Windows.Forms.Button
        Me.boutonEnr = New System.Windows.Forms.Button
        Me.boutonRetour2 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.checkHPRIM = New System.Windows.Forms.CheckBox
        Me.boutonEnr2 = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.boutonRecherche = New System.Windows.Forms.GroupBox
        Me.nom_chemin_base = New System.Windows.Forms.TextBox
        Me.boutonRecherche2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.chemDialOpen = New System.Windows.Forms.OpenFileDialog
        Me.chemDialSave = New System.Windows.Forms.SaveFileDialog
        Me.chemDialFont = New System.Windows.Forms.FontDialog
        Me.chemDialColor = New System.Windows.Forms.ColorDialog
        Me.chemDialPrint = New System.Windows.Forms.PrintDialog
        Me.SSPanel1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Controls.Add(Me.boutonRetour)
        Me.SSPanel1.Controls.Add(Me.boutonEnr)
        Me.SSPanel1.Controls.Add(Me.boutonRetour2)
        Me.SSPanel1.Controls.Add(Me.Frame1)
        Me.SSPanel1.Controls.Add(Me.boutonEnr2)
        Me.SSPanel1.Controls.Add(Me.Frame2)
        Me.SSPanel1.Location = New System.Drawing.Point(8, 8)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(733, 301)
        Me.SSPanel1.TabIndex = 0
        '
        'boutonRetour
        '
        Me.boutonRetour.Location = New System.Drawing.Point(604, 256)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(93, 31)
        Me.boutonRetour.TabIndex = 11
        '
        'boutonEnr
        '
        Me.boutonEnr.Location = New System.Drawing.Point(496, 256)
        Me.boutonEnr.Name = "boutonEnr"
        Me.boutonEnr.Size = New System.Drawing.Size(95, 31)
        Me.boutonEnr.TabIndex = 10
        '
        'boutonRetour2
        '
        Me.boutonRetour2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonRetour2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonRetour2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonRetour2.Location = New System.Drawing.Point(604, 260)
        Me.boutonRetour2.Name = "boutonRetour2"
        Me.boutonRetour2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonRetour2.Size = New System.Drawing.Size(93, 31)
        Me.boutonRetour2.TabIndex = 8
        Me.boutonRetour2.Text = "Retour"
        Me.boutonRetour2.UseVisualStyleBackColor = False
        Me.boutonRetour2.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.checkHPRIM)
        Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(10, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(351, 237)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Options"
        '
        'checkHPRIM
        '
        Me.checkHPRIM.BackColor = System.Drawing.SystemColors.Control
        Me.checkHPRIM.Checked = True
        Me.checkHPRIM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkHPRIM.Cursor = System.Windows.Forms.Cursors.Default
        Me.checkHPRIM.Enabled = False
        Me.checkHPRIM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.checkHPRIM.Location = New System.Drawing.Point(14, 34)
        Me.checkHPRIM.Name = "checkHPRIM"
        Me.checkHPRIM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.checkHPRIM.Size = New System.Drawing.Size(233, 19)
        Me.checkHPRIM.TabIndex = 7
        Me.checkHPRIM.Text = "insertion automatique dans la base"
        Me.checkHPRIM.UseVisualStyleBackColor = False
        '
        'boutonEnr2
        '
        Me.boutonEnr2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonEnr2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonEnr2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonEnr2.Location = New System.Drawing.Point(496, 260)
        Me.boutonEnr2.Name = "boutonEnr2"
        Me.boutonEnr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonEnr2.Size = New System.Drawing.Size(95, 31)
        Me.boutonEnr2.TabIndex = 5
        Me.boutonEnr2.Text = "Enregistrer"
        Me.boutonEnr2.UseVisualStyleBackColor = False
        Me.boutonEnr2.Visible = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.boutonRecherche)
        Me.Frame2.Controls.Add(Me.nom_chemin_base)
        Me.Frame2.Controls.Add(Me.boutonRecherche2)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(368, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(355, 237)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Paramètres"
        '
        'boutonRecherche
        '
        Me.boutonRecherche.Location = New System.Drawing.Point(290, 52)
        Me.boutonRecherche.Name = "boutonRecherche"
        Me.boutonRecherche.Size = New System.Drawing.Size(43, 21)
        Me.boutonRecherche.TabIndex = 9
        Me.boutonRecherche.TabStop = False
        '
        'nom_chemin_base
        '
        Me.nom_chemin_base.AcceptsReturn = True
        Me.nom_chemin_base.BackColor = System.Drawing.SystemColors.Window
        Me.nom_chemin_base.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom_chemin_base.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom_chemin_base.Location = New System.Drawing.Point(12, 52)
        Me.nom_chemin_base.MaxLength = 0
        Me.nom_chemin_base.Name = "nom_chemin_base"
        Me.nom_chemin_base.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom_chemin_base.Size = New System.Drawing.Size(261, 21)
        Me.nom_chemin_base.TabIndex = 3
        '
        'boutonRecherche2
        '
        Me.boutonRecherche2.BackColor = System.Drawing.SystemColors.Control
        Me.boutonRecherche2.Cursor = System.Windows.Forms.Cursors.Default
        Me.boutonRecherche2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boutonRecherche2.Location = New System.Drawing.Point(298, 52)
        Me.boutonRecherche2.Name = "boutonRecherche2"
        Me.boutonRecherche2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boutonRecherche2.Size = New System.Drawing.Size(41, 19)
        Me.boutonRecherche2.TabIndex = 2
        Me.boutonRecherche2.Text = "..."
        Me.boutonRecherche2.UseVisualStyleBackColor = False
        Me.boutonRecherche2.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(14, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(139, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Chemin de la base :"
        '
        'chemDialOpen
        '
        '
        'chemDialSave
        '
        '
        'chemDialFont
        '
        '
        'chemDialColor
        '
        '
        'chemDialPrint
        '
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6, 13)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(750, 321)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Options et paramètres"
        Me.SSPanel1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
