<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTConsult_t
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
	Public WithEvents tConsult As System.Windows.Forms.TextBox
	Public WithEvents boutonRetour As System.Windows.Forms.Button
	Public WithEvents SSPanel1 As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSPanel1 = New System.Windows.Forms.Panel()
        Me.tConsult = New System.Windows.Forms.TextBox()
        Me.boutonRetour = New System.Windows.Forms.Button()
        Me.SSPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.Controls.Add(Me.tConsult)
        Me.SSPanel1.Controls.Add(Me.boutonRetour)
        Me.SSPanel1.Location = New System.Drawing.Point(0, 0)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(689, 465)
        Me.SSPanel1.TabIndex = 0
        '
        'tConsult
        '
        Me.tConsult.AcceptsReturn = True
        Me.tConsult.BackColor = System.Drawing.SystemColors.Window
        Me.tConsult.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tConsult.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tConsult.Location = New System.Drawing.Point(6, 6)
        Me.tConsult.MaxLength = 0
        Me.tConsult.Multiline = True
        Me.tConsult.Name = "tConsult"
        Me.tConsult.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tConsult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tConsult.Size = New System.Drawing.Size(677, 403)
        Me.tConsult.TabIndex = 1
        Me.tConsult.WordWrap = False
        '
        'boutonRetour
        '
        Me.boutonRetour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonRetour.ForeColor = System.Drawing.Color.Purple
        Me.boutonRetour.Location = New System.Drawing.Point(560, 418)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(113, 33)
        Me.boutonRetour.TabIndex = 2
        Me.boutonRetour.Tag = ""
        Me.boutonRetour.Text = "Retour"
        '
        'frmTConsult_t
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(690, 465)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmTConsult_t"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Vue globale"
        Me.SSPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
