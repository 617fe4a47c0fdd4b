<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfos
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
	Public WithEvents prenom_util_principal As System.Windows.Forms.TextBox
	Public WithEvents SSPanelNB As System.Windows.Forms.Label
	Public WithEvents boutonQuitter As System.Windows.Forms.Button
	Public WithEvents boutonContinuer As System.Windows.Forms.Button
	Public WithEvents nom_cabinet As System.Windows.Forms.TextBox
	Public WithEvents tel_comm As System.Windows.Forms.TextBox
	Public WithEvents nom_util_principal As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.prenom_util_principal = New System.Windows.Forms.TextBox()
		Me.SSPanelNB = New System.Windows.Forms.Label()
		Me.boutonQuitter = New System.Windows.Forms.Button()
		Me.boutonContinuer = New System.Windows.Forms.Button()
		Me.nom_cabinet = New System.Windows.Forms.TextBox()
		Me.tel_comm = New System.Windows.Forms.TextBox()
		Me.nom_util_principal = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		
		Me.prenom_util_principal.AcceptsReturn = True
		Me.prenom_util_principal.BackColor = System.Drawing.SystemColors.Window
		Me.prenom_util_principal.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.prenom_util_principal.ForeColor = System.Drawing.SystemColors.WindowText
		Me.prenom_util_principal.Location = New System.Drawing.Point(178, 110)
		Me.prenom_util_principal.MaxLength = 0
		Me.prenom_util_principal.Name = "prenom_util_principal"
		Me.prenom_util_principal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.prenom_util_principal.Size = New System.Drawing.Size(193, 20)
		Me.prenom_util_principal.TabIndex = 2
		
		Me.SSPanelNB.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSPanelNB.Location = New System.Drawing.Point(10, 292)
		Me.SSPanelNB.Name = "SSPanelNB"
		Me.SSPanelNB.Size = New System.Drawing.Size(361, 61)
		Me.SSPanelNB.TabIndex = 9
		Me.SSPanelNB.Text = "NB : VEILLEZ A RESPECTER LES MAJUSCULES ET MINUSCULES DANS LES NOMS D'UTILISATEUR" &
    " ET DE CABINET"
		
		Me.boutonQuitter.Location = New System.Drawing.Point(264, 382)
		Me.boutonQuitter.Name = "boutonQuitter"
		Me.boutonQuitter.Size = New System.Drawing.Size(97, 29)
		Me.boutonQuitter.TabIndex = 6
		Me.boutonQuitter.Text = "Quitter"
		
		Me.boutonContinuer.Location = New System.Drawing.Point(148, 382)
		Me.boutonContinuer.Name = "boutonContinuer"
		Me.boutonContinuer.Size = New System.Drawing.Size(97, 29)
		Me.boutonContinuer.TabIndex = 5
		Me.boutonContinuer.Text = "Continuer"
		
		Me.nom_cabinet.AcceptsReturn = True
		Me.nom_cabinet.BackColor = System.Drawing.SystemColors.Window
		Me.nom_cabinet.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.nom_cabinet.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nom_cabinet.Location = New System.Drawing.Point(178, 240)
		Me.nom_cabinet.MaxLength = 0
		Me.nom_cabinet.Name = "nom_cabinet"
		Me.nom_cabinet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nom_cabinet.Size = New System.Drawing.Size(193, 20)
		Me.nom_cabinet.TabIndex = 4
		
		Me.tel_comm.AcceptsReturn = True
		Me.tel_comm.BackColor = System.Drawing.SystemColors.Window
		Me.tel_comm.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tel_comm.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tel_comm.Location = New System.Drawing.Point(178, 186)
		Me.tel_comm.MaxLength = 0
		Me.tel_comm.Name = "tel_comm"
		Me.tel_comm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tel_comm.Size = New System.Drawing.Size(193, 20)
		Me.tel_comm.TabIndex = 3
		
		Me.nom_util_principal.AcceptsReturn = True
		Me.nom_util_principal.BackColor = System.Drawing.SystemColors.Window
		Me.nom_util_principal.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.nom_util_principal.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nom_util_principal.Location = New System.Drawing.Point(178, 58)
		Me.nom_util_principal.MaxLength = 0
		Me.nom_util_principal.Name = "nom_util_principal"
		Me.nom_util_principal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nom_util_principal.Size = New System.Drawing.Size(193, 20)
		Me.nom_util_principal.TabIndex = 1
		
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(10, 104)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(157, 41)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "Prénom de l'utilisateur principal (fourni à FENMENIA) :"
		
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) Or System.Drawing.FontStyle.Underline, System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(14, 8)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(229, 29)
		Me.Label4.TabIndex = 10
		Me.Label4.Text = "Identité de l'utilisateur principal"
		
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(10, 176)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(157, 47)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "Numéro de téléphone utilisé pour les réceptions de données biologiques :"
		
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(10, 234)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(157, 39)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = "Nom du cabinet (fourni aux laboratoires) :"
		
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(10, 50)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(157, 37)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Nom de l'utlilisateur principal (fourni à FENMENIA) :"
		
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(381, 433)
		Me.ControlBox = False
		Me.Controls.Add(prenom_util_principal)
		Me.Controls.Add(SSPanelNB)
		Me.Controls.Add(boutonQuitter)
		Me.Controls.Add(boutonContinuer)
		Me.Controls.Add(nom_cabinet)
		Me.Controls.Add(tel_comm)
		Me.Controls.Add(nom_util_principal)
		Me.Controls.Add(Label5)
		Me.Controls.Add(Label4)
		Me.Controls.Add(Label2)
		Me.Controls.Add(Label3)
		Me.Controls.Add(Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmInfos"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Informations concernant l'utilisateur"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
