''' <summary>
''' Aperçu du résultat en cours de traitement (contenuFichierTemporaire), ouvert depuis
''' frmVarInconnue pour voir la variable inconnue dans son message.
''' </summary>
Friend Class frmApercu
	Inherits System.Windows.Forms.Form

	Public WithEvents txtContenu As System.Windows.Forms.TextBox

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		Me.txtContenu = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		Me.txtContenu.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtContenu.Font = New System.Drawing.Font("Courier New", 9.0!)
		Me.txtContenu.Multiline = True
		Me.txtContenu.ReadOnly = True
		Me.txtContenu.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtContenu.WordWrap = False
		Me.txtContenu.Name = "txtContenu"
		Me.ClientSize = New System.Drawing.Size(640, 480)
		Me.Controls.Add(Me.txtContenu)
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Aperçu du résultat"
		Me.Name = "frmApercu"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub

	Private Sub frmApercu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Les lignes HPRIM finissent par CR, LF ou CRLF ; la TextBox veut CRLF.
		txtContenu.Text = Replace(Replace(Replace(contenuFichierTemporaire, vbCrLf, vbCr), vbLf, vbCr), vbCr, vbCrLf)
	End Sub
End Class
