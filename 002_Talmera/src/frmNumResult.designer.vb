<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNumResult
#Region "Code généré par le Concepteur Windows Form "
	Public ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        Me.MdiParent = MDIPrincipal
        MDIPrincipal.Show()
    End Sub
    'La procédure substituée supprime vide la liste de composants pour nettoyer.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer
	Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents t_message As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lmessage As System.Windows.Forms.GroupBox
	Public WithEvents l_numResul As System.Windows.Forms.Label
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNumResult))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.lmessage = New System.Windows.Forms.GroupBox()
		Me.t_message = New System.Windows.Forms.Label()
		Me.Image1 = New System.Windows.Forms.PictureBox()
		Me.l_numResul = New System.Windows.Forms.Label()
		Me.lmessage.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.Text = "****"
		Me.ClientSize = New System.Drawing.Size(792, 573)
		Me.Location = New System.Drawing.Point(7, 107)
		Me.ControlBox = False
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.ShowInTaskbar = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.Enabled = True
		Me.MaximizeBox = True
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.Name = "frmNumResult"
		Me.Timer1.Interval = 2000
		Me.Timer1.Enabled = True
		Me.lmessage.Size = New System.Drawing.Size(563, 71)
		Me.lmessage.Location = New System.Drawing.Point(96, 256)
		Me.lmessage.TabIndex = 2
		Me.lmessage.Visible = False
		Me.lmessage.Name = "lmessage"
		Me.t_message.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.t_message.Text = "Mise à jour d'Teltarex avec une nouvelle version . . . ."
		Me.t_message.Size = New System.Drawing.Size(471, 17)
		Me.t_message.Location = New System.Drawing.Point(76, 26)
		Me.t_message.TabIndex = 1
		Me.t_message.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.t_message.Enabled = True
		Me.t_message.ForeColor = System.Drawing.SystemColors.ControlText
		Me.t_message.Cursor = System.Windows.Forms.Cursors.Default
		Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_message.UseMnemonic = True
		Me.t_message.Visible = True
		Me.t_message.AutoSize = False
		Me.t_message.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.t_message.Name = "t_message"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.Location = New System.Drawing.Point(24, 16)
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Enabled = True
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me.Image1.Visible = True
		Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Image1.Name = "Image1"
		Me.l_numResul.Text = "feuille NUMRESUL"
		Me.l_numResul.Size = New System.Drawing.Size(292, 45)
		Me.l_numResul.Location = New System.Drawing.Point(191, 67)
		Me.l_numResul.TabIndex = 0
		Me.l_numResul.Visible = False
		Me.l_numResul.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.l_numResul.BackColor = System.Drawing.SystemColors.Control
		Me.l_numResul.Enabled = True
		Me.l_numResul.ForeColor = System.Drawing.SystemColors.ControlText
		Me.l_numResul.Cursor = System.Windows.Forms.Cursors.Default
		Me.l_numResul.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.l_numResul.UseMnemonic = True
		Me.l_numResul.AutoSize = False
		Me.l_numResul.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.l_numResul.Name = "l_numResul"
		Me.Controls.Add(lmessage)
		Me.Controls.Add(l_numResul)
		Me.lmessage.Controls.Add(t_message)
		Me.lmessage.Controls.Add(Image1)
		Me.lmessage.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
