Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNomCab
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
    Public WithEvents nom_cab As System.Windows.Forms.TextBox
    Public WithEvents boutonQuitter As System.Windows.Forms.Button
    Public WithEvents boutonOK As System.Windows.Forms.Button
    Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNomCab))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.nom_cab = New System.Windows.Forms.TextBox
        Me.boutonQuitter = New System.Windows.Forms.Button
        Me.boutonOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Shape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(312, 153)
        Me.ShapeContainer1.TabIndex = 4
        Me.ShapeContainer1.TabStop = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape1.BorderWidth = 2
        Me.Shape1.FillColor = System.Drawing.Color.Black
        Me.Shape1.Location = New System.Drawing.Point(2, 2)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(307, 149)
        '
        'nom_cab
        '
        Me.nom_cab.AcceptsReturn = True
        Me.nom_cab.BackColor = System.Drawing.SystemColors.Window
        Me.nom_cab.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom_cab.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom_cab.Location = New System.Drawing.Point(14, 70)
        Me.nom_cab.MaxLength = 0
        Me.nom_cab.Name = "nom_cab"
        Me.nom_cab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom_cab.Size = New System.Drawing.Size(283, 23)
        Me.nom_cab.TabIndex = 3
        '
        'boutonQuitter
        '
        Me.boutonQuitter.Location = New System.Drawing.Point(210, 106)
        Me.boutonQuitter.Name = "boutonQuitter"
        Me.boutonQuitter.Size = New System.Drawing.Size(71, 29)
        Me.boutonQuitter.TabIndex = 2
        Me.boutonQuitter.Text = "Quitter"
        '
        'boutonOK
        '
        Me.boutonOK.Location = New System.Drawing.Point(120, 106)
        Me.boutonOK.Name = "boutonOK"
        Me.boutonOK.Size = New System.Drawing.Size(71, 29)
        Me.boutonOK.TabIndex = 1
        Me.boutonOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(281, 51)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Veuillez entrer le nom de votre cabinet, celui fourni aux laboratoires (attention " & _
            "à respecter les majuscules et les minuscules) :"
        '
        'frmNomCab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(312, 153)
        Me.Controls.Add(Me.nom_cab)
        Me.Controls.Add(Me.boutonQuitter)
        Me.Controls.Add(Me.boutonOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNomCab"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "Nom du cabinet"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
