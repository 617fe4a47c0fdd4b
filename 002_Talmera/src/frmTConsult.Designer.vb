Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmTConsult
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
	Public WithEvents tConsult As System.Windows.Forms.TextBox
	Public WithEvents boutonTableau As System.Windows.Forms.Button
	Public WithEvents SSConsult As System.Windows.Forms.CheckBox
	Public WithEvents boutonRetour As System.Windows.Forms.Button
	Public WithEvents boutonImprimer As System.Windows.Forms.Button
	Public WithEvents SSPanel1 As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSPanel1 = New System.Windows.Forms.Panel
        Me.tConsult = New System.Windows.Forms.TextBox
        Me.boutonTableau = New System.Windows.Forms.Button
        Me.SSConsult = New System.Windows.Forms.CheckBox
        Me.boutonRetour = New System.Windows.Forms.Button
        Me.boutonImprimer = New System.Windows.Forms.Button
        Me.SSPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.Controls.Add(Me.tConsult)
        Me.SSPanel1.Controls.Add(Me.boutonTableau)
        Me.SSPanel1.Controls.Add(Me.SSConsult)
        Me.SSPanel1.Controls.Add(Me.boutonRetour)
        Me.SSPanel1.Controls.Add(Me.boutonImprimer)
        Me.SSPanel1.Location = New System.Drawing.Point(4, 12)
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
        'boutonTableau
        '
        Me.boutonTableau.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonTableau.ForeColor = System.Drawing.Color.Purple
        Me.boutonTableau.Location = New System.Drawing.Point(434, 418)
        Me.boutonTableau.Name = "boutonTableau"
        Me.boutonTableau.Size = New System.Drawing.Size(113, 33)
        Me.boutonTableau.TabIndex = 2
        Me.boutonTableau.Text = "Tableau"
        '
        'SSConsult
        '
        Me.SSConsult.Location = New System.Drawing.Point(26, 426)
        Me.SSConsult.Name = "SSConsult"
        Me.SSConsult.Size = New System.Drawing.Size(233, 17)
        Me.SSConsult.TabIndex = 3
        '
        'boutonRetour
        '
        Me.boutonRetour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonRetour.ForeColor = System.Drawing.Color.Purple
        Me.boutonRetour.Location = New System.Drawing.Point(560, 418)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(113, 33)
        Me.boutonRetour.TabIndex = 4
        Me.boutonRetour.Text = "Retour"
        '
        'boutonImprimer
        '
        Me.boutonImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonImprimer.ForeColor = System.Drawing.Color.Purple
        Me.boutonImprimer.Location = New System.Drawing.Point(298, 418)
        Me.boutonImprimer.Name = "boutonImprimer"
        Me.boutonImprimer.Size = New System.Drawing.Size(121, 33)
        Me.boutonImprimer.TabIndex = 5
        Me.boutonImprimer.Text = "Imprimer"
        '
        'frmTConsult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(701, 503)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmTConsult"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Résultats"
        Me.SSPanel1.ResumeLayout(False)
        Me.SSPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
