Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmSelPrescription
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
	Public WithEvents cPrescription As System.Windows.Forms.ComboBox
	Public WithEvents boutonRetour As System.Windows.Forms.Button
	Public WithEvents boutonEnr As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cPrescription = New System.Windows.Forms.ComboBox
        Me.boutonRetour = New System.Windows.Forms.Button
        Me.boutonEnr = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cPrescription
        '
        Me.cPrescription.BackColor = System.Drawing.SystemColors.Window
        Me.cPrescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.cPrescription.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cPrescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cPrescription.Location = New System.Drawing.Point(16, 16)
        Me.cPrescription.Name = "cPrescription"
        Me.cPrescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cPrescription.Size = New System.Drawing.Size(633, 21)
        Me.cPrescription.TabIndex = 2
        '
        'boutonRetour
        '
        Me.boutonRetour.Location = New System.Drawing.Point(352, 48)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(93, 31)
        Me.boutonRetour.TabIndex = 0
        Me.boutonRetour.Text = "Retour"
        '
        'boutonEnr
        '
        Me.boutonEnr.Location = New System.Drawing.Point(200, 48)
        Me.boutonEnr.Name = "boutonEnr"
        Me.boutonEnr.Size = New System.Drawing.Size(95, 31)
        Me.boutonEnr.TabIndex = 1
        Me.boutonEnr.Text = "Enregistrer"
        '
        'frmSelPrescription
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(660, 90)
        Me.ControlBox = False
        Me.Controls.Add(Me.cPrescription)
        Me.Controls.Add(Me.boutonRetour)
        Me.Controls.Add(Me.boutonEnr)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelPrescription"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sélection prescription Teltarex"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
