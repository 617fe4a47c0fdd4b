''' <summary>
''' À propos : le nom et la version du programme. Ouvert par le bouton À propos du menu.
''' </summary>
Friend Class frmAPropos
	Inherits System.Windows.Forms.Form

	Public WithEvents lblTitre As System.Windows.Forms.Label
	Public WithEvents lblVersion As System.Windows.Forms.Label
	Public WithEvents boutonOK As System.Windows.Forms.Button

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		Me.lblTitre = New System.Windows.Forms.Label
		Me.lblVersion = New System.Windows.Forms.Label
		Me.boutonOK = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.lblTitre.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
		Me.lblTitre.Location = New System.Drawing.Point(12, 15)
		Me.lblTitre.Size = New System.Drawing.Size(296, 28)
		Me.lblTitre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lblTitre.Name = "lblTitre"
		Me.lblVersion.Location = New System.Drawing.Point(12, 50)
		Me.lblVersion.Size = New System.Drawing.Size(296, 20)
		Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lblVersion.Name = "lblVersion"
		Me.boutonOK.Text = "OK"
		Me.boutonOK.Location = New System.Drawing.Point(122, 82)
		Me.boutonOK.Size = New System.Drawing.Size(75, 25)
		Me.boutonOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.boutonOK.Name = "boutonOK"
		Me.AcceptButton = Me.boutonOK
		Me.ClientSize = New System.Drawing.Size(320, 120)
		Me.Controls.Add(Me.lblTitre)
		Me.Controls.Add(Me.lblVersion)
		Me.Controls.Add(Me.boutonOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "A propos"
		Me.Name = "frmAPropos"
		Me.ResumeLayout(False)
	End Sub

	''' <summary>
	''' Both labels are filled at load from the assembly's own name and version, so they follow the
	''' build with no text to update.
	''' </summary>
	Private Sub frmAPropos_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		lblTitre.Text = My.Application.Info.AssemblyName
		lblVersion.Text = "Version " & My.Application.Info.Version.ToString()
	End Sub
End Class
