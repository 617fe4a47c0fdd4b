<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNomMed
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        Me.MDIParent = MDIPrincipal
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
	Public WithEvents listMed As System.Windows.Forms.ComboBox
	Public WithEvents boutonQuitter As System.Windows.Forms.Button
	Public WithEvents boutonOK As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNomMed))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.listMed = New System.Windows.Forms.ComboBox()
        Me.boutonQuitter = New System.Windows.Forms.Button()
        Me.boutonOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'listMed
        '
        Me.listMed.BackColor = System.Drawing.SystemColors.Window
        Me.listMed.Cursor = System.Windows.Forms.Cursors.Default
        Me.listMed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listMed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.listMed.Location = New System.Drawing.Point(238, 14)
        Me.listMed.Name = "listMed"
        Me.listMed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.listMed.Size = New System.Drawing.Size(199, 24)
        Me.listMed.TabIndex = 3
        '
        'boutonQuitter
        '
        Me.boutonQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonQuitter.ForeColor = System.Drawing.Color.DarkBlue
        Me.boutonQuitter.Location = New System.Drawing.Point(338, 66)
        Me.boutonQuitter.Name = "boutonQuitter"
        Me.boutonQuitter.Size = New System.Drawing.Size(89, 29)
        Me.boutonQuitter.TabIndex = 1
        Me.boutonQuitter.Text = "Quitter"
        '
        'boutonOK
        '
        Me.boutonOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonOK.ForeColor = System.Drawing.Color.DarkBlue
        Me.boutonOK.Location = New System.Drawing.Point(244, 66)
        Me.boutonOK.Name = "boutonOK"
        Me.boutonOK.Size = New System.Drawing.Size(79, 29)
        Me.boutonOK.TabIndex = 0
        Me.boutonOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(211, 33)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "NOM D'UTILISATEUR :"
        '
        'frmNomMed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(449, 123)
        Me.Controls.Add(Me.listMed)
        Me.Controls.Add(Me.boutonQuitter)
        Me.Controls.Add(Me.boutonOK)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNomMed"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TALMERA"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
