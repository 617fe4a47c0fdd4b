<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParametres
#Region "Windows Form Designer generated code "
	Public ToolTip1 As System.Windows.Forms.ToolTip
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    Public WithEvents boutonRetour As System.Windows.Forms.Button
    Public WithEvents ListViewLabo As System.Windows.Forms.ListView
    Public WithEvents boutonAjouter As System.Windows.Forms.Button
    Public WithEvents boutonSupprimer As System.Windows.Forms.Button
    Public WithEvents boutonModifier As System.Windows.Forms.Button
    Public WithEvents SSPanelInfoLabo As System.Windows.Forms.Panel
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents boutonAnnulNomCab As System.Windows.Forms.Button
    Public WithEvents boutonEnrNomCab As System.Windows.Forms.Button
    Public WithEvents boutonModifNomCab As System.Windows.Forms.Button
    Public WithEvents nom_cab As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents SSCommand7 As System.Windows.Forms.Button
    Public WithEvents boutonSuppListeMed As System.Windows.Forms.Button
    Public WithEvents boutonAjoutListeMed As System.Windows.Forms.Button
    Public WithEvents nouv_prenom_med As System.Windows.Forms.TextBox
    Public WithEvents nouv_nom_med As System.Windows.Forms.TextBox
    Public WithEvents boutonAnnulNouvNom As System.Windows.Forms.Button
    Public WithEvents boutonEnrNouvNom As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents LabelFonction As System.Windows.Forms.Label
    Public WithEvents FrameAjoutModif As System.Windows.Forms.GroupBox
    Public WithEvents boutonModifListMed As System.Windows.Forms.Button
    Public WithEvents ListMed As System.Windows.Forms.ListBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents num_tel_HPRIM As System.Windows.Forms.TextBox
    Public WithEvents boutonAnnulNumTel As System.Windows.Forms.Button
    Public WithEvents boutonEnrNumTel As System.Windows.Forms.Button
    Public WithEvents boutonModifNumTel As System.Windows.Forms.Button
    Public WithEvents SSFrameNumTel As System.Windows.Forms.GroupBox
    Public WithEvents Check_test As System.Windows.Forms.CheckBox
    Public WithEvents cheminDossierHPRIM As System.Windows.Forms.TextBox
    Public WithEvents boutonModifDirHPRIM As System.Windows.Forms.Button
    Public WithEvents SSFrameDirHPRIM As System.Windows.Forms.GroupBox
    Public WithEvents cheminDossierBioServ As System.Windows.Forms.TextBox
    Public WithEvents boutonModifDirBioServ As System.Windows.Forms.Button
    Public WithEvents SSFrameDirBioServ As System.Windows.Forms.GroupBox
    Public WithEvents pref_prescription As System.Windows.Forms.CheckBox
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents t_serveur_smtp As System.Windows.Forms.TextBox
    Public WithEvents t_serveur_pop As System.Windows.Forms.TextBox
    Public WithEvents t_email As System.Windows.Forms.TextBox
    Public WithEvents t_user_name As System.Windows.Forms.TextBox
    Public WithEvents t_mot_de_passe As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents t_chemin_apicrypt As System.Windows.Forms.TextBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents btn_enr_api As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents SSPanel1 As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParametres))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSPanel1 = New System.Windows.Forms.Panel
        Me.boutonRetour = New System.Windows.Forms.Button
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.ListViewLabo = New System.Windows.Forms.ListView
        Me.boutonAjouter = New System.Windows.Forms.Button
        Me.boutonSupprimer = New System.Windows.Forms.Button
        Me.boutonModifier = New System.Windows.Forms.Button
        Me.SSPanelInfoLabo = New System.Windows.Forms.Panel
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.boutonAnnulNomCab = New System.Windows.Forms.Button
        Me.boutonEnrNomCab = New System.Windows.Forms.Button
        Me.boutonModifNomCab = New System.Windows.Forms.Button
        Me.nom_cab = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.SSCommand7 = New System.Windows.Forms.Button
        Me.boutonSuppListeMed = New System.Windows.Forms.Button
        Me.boutonAjoutListeMed = New System.Windows.Forms.Button
        Me.FrameAjoutModif = New System.Windows.Forms.GroupBox
        Me.nouv_prenom_med = New System.Windows.Forms.TextBox
        Me.nouv_nom_med = New System.Windows.Forms.TextBox
        Me.boutonAnnulNouvNom = New System.Windows.Forms.Button
        Me.boutonEnrNouvNom = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.LabelFonction = New System.Windows.Forms.Label
        Me.boutonModifListMed = New System.Windows.Forms.Button
        Me.ListMed = New System.Windows.Forms.ListBox
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.SSFrameNumTel = New System.Windows.Forms.GroupBox
        Me.num_tel_HPRIM = New System.Windows.Forms.TextBox
        Me.boutonAnnulNumTel = New System.Windows.Forms.Button
        Me.boutonEnrNumTel = New System.Windows.Forms.Button
        Me.boutonModifNumTel = New System.Windows.Forms.Button
        Me.SSFrameDirHPRIM = New System.Windows.Forms.GroupBox
        Me.Check_test = New System.Windows.Forms.CheckBox
        Me.cheminDossierHPRIM = New System.Windows.Forms.TextBox
        Me.boutonModifDirHPRIM = New System.Windows.Forms.Button
        Me.SSFrameDirBioServ = New System.Windows.Forms.GroupBox
        Me.cheminDossierBioServ = New System.Windows.Forms.TextBox
        Me.boutonModifDirBioServ = New System.Windows.Forms.Button
        Me.SSFrame1 = New System.Windows.Forms.GroupBox
        Me.pref_prescription = New System.Windows.Forms.CheckBox
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.SSFrameCodeBioServ = New System.Windows.Forms.GroupBox
        Me.code_saisi_bioserv = New System.Windows.Forms.TextBox
        Me.boutonValiderBioServ = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.SSFrameCodeHPRIM = New System.Windows.Forms.GroupBox
        Me.code_saisi_hprim = New System.Windows.Forms.TextBox
        Me.boutonValiderHPRIM = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.t_serveur_smtp = New System.Windows.Forms.TextBox
        Me.t_serveur_pop = New System.Windows.Forms.TextBox
        Me.t_email = New System.Windows.Forms.TextBox
        Me.t_user_name = New System.Windows.Forms.TextBox
        Me.t_mot_de_passe = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.t_chemin_apicrypt = New System.Windows.Forms.TextBox
        Me.btn_enr_api = New System.Windows.Forms.Button
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Email = New System.Windows.Forms.ColumnHeader
        Me.cbMSSanté = New System.Windows.Forms.CheckBox
        Me.btRecupMails = New System.Windows.Forms.Button
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.SSPanel1.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.FrameAjoutModif.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SSFrameNumTel.SuspendLayout()
        Me.SSFrameDirHPRIM.SuspendLayout()
        Me.SSFrameDirBioServ.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.SSFrameCodeBioServ.SuspendLayout()
        Me.SSFrameCodeHPRIM.SuspendLayout()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.Color.Silver
        Me.SSPanel1.Controls.Add(Me.boutonRetour)
        Me.SSPanel1.Controls.Add(Me.SSTab1)
        Me.SSPanel1.Location = New System.Drawing.Point(12, 4)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(745, 473)
        Me.SSPanel1.TabIndex = 0
        '
        'boutonRetour
        '
        Me.boutonRetour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonRetour.Location = New System.Drawing.Point(601, 419)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(111, 33)
        Me.boutonRetour.TabIndex = 15
        Me.boutonRetour.Text = "Retour"
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Controls.Add(Me.TabPage1)
        Me.SSTab1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(14, 16)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(715, 397)
        Me.SSTab1.TabIndex = 7
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame3)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(707, 371)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Laboratoires"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.ListViewLabo)
        Me.Frame3.Controls.Add(Me.boutonAjouter)
        Me.Frame3.Controls.Add(Me.boutonSupprimer)
        Me.Frame3.Controls.Add(Me.boutonModifier)
        Me.Frame3.Controls.Add(Me.SSPanelInfoLabo)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(10, 28)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(693, 357)
        Me.Frame3.TabIndex = 16
        Me.Frame3.TabStop = False
        '
        'ListViewLabo
        '
        Me.ListViewLabo.BackColor = System.Drawing.Color.White
        Me.ListViewLabo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListViewLabo.FullRowSelect = True
        Me.ListViewLabo.GridLines = True
        Me.ListViewLabo.Location = New System.Drawing.Point(12, 18)
        Me.ListViewLabo.MultiSelect = False
        Me.ListViewLabo.Name = "ListViewLabo"
        Me.ListViewLabo.Size = New System.Drawing.Size(667, 285)
        Me.ListViewLabo.TabIndex = 29
        Me.ListViewLabo.UseCompatibleStateImageBehavior = False
        '
        'boutonAjouter
        '
        Me.boutonAjouter.Location = New System.Drawing.Point(578, 314)
        Me.boutonAjouter.Name = "boutonAjouter"
        Me.boutonAjouter.Size = New System.Drawing.Size(99, 33)
        Me.boutonAjouter.TabIndex = 30
        Me.boutonAjouter.Text = "Ajouter"
        '
        'boutonSupprimer
        '
        Me.boutonSupprimer.Location = New System.Drawing.Point(470, 314)
        Me.boutonSupprimer.Name = "boutonSupprimer"
        Me.boutonSupprimer.Size = New System.Drawing.Size(99, 33)
        Me.boutonSupprimer.TabIndex = 31
        Me.boutonSupprimer.Text = "Supprimer"
        '
        'boutonModifier
        '
        Me.boutonModifier.Location = New System.Drawing.Point(360, 314)
        Me.boutonModifier.Name = "boutonModifier"
        Me.boutonModifier.Size = New System.Drawing.Size(99, 33)
        Me.boutonModifier.TabIndex = 32
        Me.boutonModifier.Text = "Modifier"
        '
        'SSPanelInfoLabo
        '
        Me.SSPanelInfoLabo.Location = New System.Drawing.Point(8, 318)
        Me.SSPanelInfoLabo.Name = "SSPanelInfoLabo"
        Me.SSPanelInfoLabo.Size = New System.Drawing.Size(273, 25)
        Me.SSPanelInfoLabo.TabIndex = 33
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame1)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(707, 371)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Cabinet - médecins"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.boutonAnnulNomCab)
        Me.Frame2.Controls.Add(Me.boutonEnrNomCab)
        Me.Frame2.Controls.Add(Me.boutonModifNomCab)
        Me.Frame2.Controls.Add(Me.nom_cab)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(10, 28)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(693, 85)
        Me.Frame2.TabIndex = 9
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Cabinet"
        '
        'boutonAnnulNomCab
        '
        Me.boutonAnnulNomCab.Location = New System.Drawing.Point(604, 48)
        Me.boutonAnnulNomCab.Name = "boutonAnnulNomCab"
        Me.boutonAnnulNomCab.Size = New System.Drawing.Size(79, 25)
        Me.boutonAnnulNomCab.TabIndex = 18
        Me.boutonAnnulNomCab.Text = "Annuler"
        '
        'boutonEnrNomCab
        '
        Me.boutonEnrNomCab.Location = New System.Drawing.Point(512, 48)
        Me.boutonEnrNomCab.Name = "boutonEnrNomCab"
        Me.boutonEnrNomCab.Size = New System.Drawing.Size(79, 25)
        Me.boutonEnrNomCab.TabIndex = 14
        Me.boutonEnrNomCab.Text = "Enregistrer"
        '
        'boutonModifNomCab
        '
        Me.boutonModifNomCab.Location = New System.Drawing.Point(420, 48)
        Me.boutonModifNomCab.Name = "boutonModifNomCab"
        Me.boutonModifNomCab.Size = New System.Drawing.Size(79, 25)
        Me.boutonModifNomCab.TabIndex = 13
        Me.boutonModifNomCab.Text = "Modifier"
        '
        'nom_cab
        '
        Me.nom_cab.AcceptsReturn = True
        Me.nom_cab.BackColor = System.Drawing.SystemColors.Window
        Me.nom_cab.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom_cab.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom_cab.Location = New System.Drawing.Point(296, 16)
        Me.nom_cab.MaxLength = 0
        Me.nom_cab.Name = "nom_cab"
        Me.nom_cab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom_cab.Size = New System.Drawing.Size(381, 20)
        Me.nom_cab.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(14, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(390, 27)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "ATTENTION : RESPECTEZ LA CASSE (les majuscules et les minuscules)"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(14, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(276, 19)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Nom du cabinet (nom transmis aux laboratoires)"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.SSCommand7)
        Me.Frame1.Controls.Add(Me.boutonSuppListeMed)
        Me.Frame1.Controls.Add(Me.boutonAjoutListeMed)
        Me.Frame1.Controls.Add(Me.FrameAjoutModif)
        Me.Frame1.Controls.Add(Me.boutonModifListMed)
        Me.Frame1.Controls.Add(Me.ListMed)
        Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(10, 116)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(693, 269)
        Me.Frame1.TabIndex = 8
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Liste des médecins concernés par le transfert"
        '
        'SSCommand7
        '
        Me.SSCommand7.ForeColor = System.Drawing.Color.Blue
        Me.SSCommand7.Location = New System.Drawing.Point(296, 186)
        Me.SSCommand7.Name = "SSCommand7"
        Me.SSCommand7.Size = New System.Drawing.Size(87, 29)
        Me.SSCommand7.TabIndex = 23
        Me.SSCommand7.Text = "Annuler"
        Me.SSCommand7.Visible = False
        '
        'boutonSuppListeMed
        '
        Me.boutonSuppListeMed.ForeColor = System.Drawing.Color.Blue
        Me.boutonSuppListeMed.Location = New System.Drawing.Point(296, 140)
        Me.boutonSuppListeMed.Name = "boutonSuppListeMed"
        Me.boutonSuppListeMed.Size = New System.Drawing.Size(87, 29)
        Me.boutonSuppListeMed.TabIndex = 22
        Me.boutonSuppListeMed.Text = "Supprimer"
        '
        'boutonAjoutListeMed
        '
        Me.boutonAjoutListeMed.ForeColor = System.Drawing.Color.Blue
        Me.boutonAjoutListeMed.Location = New System.Drawing.Point(296, 96)
        Me.boutonAjoutListeMed.Name = "boutonAjoutListeMed"
        Me.boutonAjoutListeMed.Size = New System.Drawing.Size(87, 29)
        Me.boutonAjoutListeMed.TabIndex = 21
        Me.boutonAjoutListeMed.Text = "Ajouter"
        '
        'FrameAjoutModif
        '
        Me.FrameAjoutModif.BackColor = System.Drawing.SystemColors.Control
        Me.FrameAjoutModif.Controls.Add(Me.nouv_prenom_med)
        Me.FrameAjoutModif.Controls.Add(Me.nouv_nom_med)
        Me.FrameAjoutModif.Controls.Add(Me.boutonAnnulNouvNom)
        Me.FrameAjoutModif.Controls.Add(Me.boutonEnrNouvNom)
        Me.FrameAjoutModif.Controls.Add(Me.Label4)
        Me.FrameAjoutModif.Controls.Add(Me.LabelFonction)
        Me.FrameAjoutModif.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameAjoutModif.Location = New System.Drawing.Point(448, 32)
        Me.FrameAjoutModif.Name = "FrameAjoutModif"
        Me.FrameAjoutModif.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameAjoutModif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameAjoutModif.Size = New System.Drawing.Size(223, 187)
        Me.FrameAjoutModif.TabIndex = 20
        Me.FrameAjoutModif.TabStop = False
        Me.FrameAjoutModif.Text = "Modification ou ajout"
        Me.FrameAjoutModif.Visible = False
        '
        'nouv_prenom_med
        '
        Me.nouv_prenom_med.AcceptsReturn = True
        Me.nouv_prenom_med.BackColor = System.Drawing.SystemColors.Window
        Me.nouv_prenom_med.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nouv_prenom_med.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nouv_prenom_med.Location = New System.Drawing.Point(16, 96)
        Me.nouv_prenom_med.MaxLength = 0
        Me.nouv_prenom_med.Name = "nouv_prenom_med"
        Me.nouv_prenom_med.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nouv_prenom_med.Size = New System.Drawing.Size(189, 20)
        Me.nouv_prenom_med.TabIndex = 50
        '
        'nouv_nom_med
        '
        Me.nouv_nom_med.AcceptsReturn = True
        Me.nouv_nom_med.BackColor = System.Drawing.SystemColors.Window
        Me.nouv_nom_med.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nouv_nom_med.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nouv_nom_med.Location = New System.Drawing.Point(14, 40)
        Me.nouv_nom_med.MaxLength = 0
        Me.nouv_nom_med.Name = "nouv_nom_med"
        Me.nouv_nom_med.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nouv_nom_med.Size = New System.Drawing.Size(189, 20)
        Me.nouv_nom_med.TabIndex = 26
        '
        'boutonAnnulNouvNom
        '
        Me.boutonAnnulNouvNom.ForeColor = System.Drawing.Color.Green
        Me.boutonAnnulNouvNom.Location = New System.Drawing.Point(118, 140)
        Me.boutonAnnulNouvNom.Name = "boutonAnnulNouvNom"
        Me.boutonAnnulNouvNom.Size = New System.Drawing.Size(81, 27)
        Me.boutonAnnulNouvNom.TabIndex = 25
        Me.boutonAnnulNouvNom.Text = "Annuler"
        '
        'boutonEnrNouvNom
        '
        Me.boutonEnrNouvNom.ForeColor = System.Drawing.Color.Green
        Me.boutonEnrNouvNom.Location = New System.Drawing.Point(24, 140)
        Me.boutonEnrNouvNom.Name = "boutonEnrNouvNom"
        Me.boutonEnrNouvNom.Size = New System.Drawing.Size(81, 27)
        Me.boutonEnrNouvNom.TabIndex = 24
        Me.boutonEnrNouvNom.Text = "Enregistrer"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(145, 15)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Nouveau prénom :"
        '
        'LabelFonction
        '
        Me.LabelFonction.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFonction.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFonction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFonction.Location = New System.Drawing.Point(14, 24)
        Me.LabelFonction.Name = "LabelFonction"
        Me.LabelFonction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFonction.Size = New System.Drawing.Size(161, 17)
        Me.LabelFonction.TabIndex = 27
        Me.LabelFonction.Text = "Nouveau nom :"
        '
        'boutonModifListMed
        '
        Me.boutonModifListMed.ForeColor = System.Drawing.Color.Blue
        Me.boutonModifListMed.Location = New System.Drawing.Point(296, 50)
        Me.boutonModifListMed.Name = "boutonModifListMed"
        Me.boutonModifListMed.Size = New System.Drawing.Size(87, 29)
        Me.boutonModifListMed.TabIndex = 19
        Me.boutonModifListMed.Text = "Modifier"
        '
        'ListMed
        '
        Me.ListMed.BackColor = System.Drawing.SystemColors.Window
        Me.ListMed.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListMed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListMed.Location = New System.Drawing.Point(24, 22)
        Me.ListMed.Name = "ListMed"
        Me.ListMed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListMed.Size = New System.Drawing.Size(251, 225)
        Me.ListMed.TabIndex = 17
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.Frame4)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(707, 371)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Divers"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.SSFrameNumTel)
        Me.Frame4.Controls.Add(Me.SSFrameDirHPRIM)
        Me.Frame4.Controls.Add(Me.SSFrameDirBioServ)
        Me.Frame4.Controls.Add(Me.SSFrame1)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(10, 28)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(693, 357)
        Me.Frame4.TabIndex = 28
        Me.Frame4.TabStop = False
        '
        'SSFrameNumTel
        '
        Me.SSFrameNumTel.Controls.Add(Me.num_tel_HPRIM)
        Me.SSFrameNumTel.Controls.Add(Me.boutonAnnulNumTel)
        Me.SSFrameNumTel.Controls.Add(Me.boutonEnrNumTel)
        Me.SSFrameNumTel.Controls.Add(Me.boutonModifNumTel)
        Me.SSFrameNumTel.Location = New System.Drawing.Point(10, 192)
        Me.SSFrameNumTel.Name = "SSFrameNumTel"
        Me.SSFrameNumTel.Size = New System.Drawing.Size(679, 79)
        Me.SSFrameNumTel.TabIndex = 51
        Me.SSFrameNumTel.TabStop = False
        Me.SSFrameNumTel.Text = "Numéro de la ligne téléphonique utilisée pour le mode ""point à point"""
        '
        'num_tel_HPRIM
        '
        Me.num_tel_HPRIM.AcceptsReturn = True
        Me.num_tel_HPRIM.BackColor = System.Drawing.SystemColors.Window
        Me.num_tel_HPRIM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.num_tel_HPRIM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.num_tel_HPRIM.Location = New System.Drawing.Point(12, 30)
        Me.num_tel_HPRIM.MaxLength = 0
        Me.num_tel_HPRIM.Name = "num_tel_HPRIM"
        Me.num_tel_HPRIM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.num_tel_HPRIM.Size = New System.Drawing.Size(273, 20)
        Me.num_tel_HPRIM.TabIndex = 52
        '
        'boutonAnnulNumTel
        '
        Me.boutonAnnulNumTel.Location = New System.Drawing.Point(592, 30)
        Me.boutonAnnulNumTel.Name = "boutonAnnulNumTel"
        Me.boutonAnnulNumTel.Size = New System.Drawing.Size(79, 25)
        Me.boutonAnnulNumTel.TabIndex = 53
        Me.boutonAnnulNumTel.Text = "Annuler"
        '
        'boutonEnrNumTel
        '
        Me.boutonEnrNumTel.Location = New System.Drawing.Point(500, 30)
        Me.boutonEnrNumTel.Name = "boutonEnrNumTel"
        Me.boutonEnrNumTel.Size = New System.Drawing.Size(79, 25)
        Me.boutonEnrNumTel.TabIndex = 54
        Me.boutonEnrNumTel.Text = "Enregistrer"
        '
        'boutonModifNumTel
        '
        Me.boutonModifNumTel.Location = New System.Drawing.Point(408, 30)
        Me.boutonModifNumTel.Name = "boutonModifNumTel"
        Me.boutonModifNumTel.Size = New System.Drawing.Size(79, 25)
        Me.boutonModifNumTel.TabIndex = 55
        Me.boutonModifNumTel.Text = "Modifier"
        '
        'SSFrameDirHPRIM
        '
        Me.SSFrameDirHPRIM.Controls.Add(Me.Check_test)
        Me.SSFrameDirHPRIM.Controls.Add(Me.cheminDossierHPRIM)
        Me.SSFrameDirHPRIM.Controls.Add(Me.boutonModifDirHPRIM)
        Me.SSFrameDirHPRIM.Location = New System.Drawing.Point(10, 12)
        Me.SSFrameDirHPRIM.Name = "SSFrameDirHPRIM"
        Me.SSFrameDirHPRIM.Size = New System.Drawing.Size(679, 95)
        Me.SSFrameDirHPRIM.TabIndex = 34
        Me.SSFrameDirHPRIM.TabStop = False
        Me.SSFrameDirHPRIM.Text = "Emplacement sur le disque des fichiers reçus en mode ""point à point"""
        '
        'Check_test
        '
        Me.Check_test.ForeColor = System.Drawing.Color.Green
        Me.Check_test.Location = New System.Drawing.Point(10, 64)
        Me.Check_test.Name = "Check_test"
        Me.Check_test.Size = New System.Drawing.Size(257, 17)
        Me.Check_test.TabIndex = 56
        Me.Check_test.Text = "Utiliser en mode test"
        '
        'cheminDossierHPRIM
        '
        Me.cheminDossierHPRIM.AcceptsReturn = True
        Me.cheminDossierHPRIM.BackColor = System.Drawing.Color.White
        Me.cheminDossierHPRIM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cheminDossierHPRIM.Enabled = False
        Me.cheminDossierHPRIM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cheminDossierHPRIM.Location = New System.Drawing.Point(10, 26)
        Me.cheminDossierHPRIM.MaxLength = 0
        Me.cheminDossierHPRIM.Name = "cheminDossierHPRIM"
        Me.cheminDossierHPRIM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cheminDossierHPRIM.Size = New System.Drawing.Size(563, 20)
        Me.cheminDossierHPRIM.TabIndex = 35
        '
        'boutonModifDirHPRIM
        '
        Me.boutonModifDirHPRIM.Location = New System.Drawing.Point(584, 24)
        Me.boutonModifDirHPRIM.Name = "boutonModifDirHPRIM"
        Me.boutonModifDirHPRIM.Size = New System.Drawing.Size(89, 25)
        Me.boutonModifDirHPRIM.TabIndex = 36
        Me.boutonModifDirHPRIM.Text = "Modifier"
        '
        'SSFrameDirBioServ
        '
        Me.SSFrameDirBioServ.Controls.Add(Me.cheminDossierBioServ)
        Me.SSFrameDirBioServ.Controls.Add(Me.boutonModifDirBioServ)
        Me.SSFrameDirBioServ.Location = New System.Drawing.Point(10, 120)
        Me.SSFrameDirBioServ.Name = "SSFrameDirBioServ"
        Me.SSFrameDirBioServ.Size = New System.Drawing.Size(679, 63)
        Me.SSFrameDirBioServ.TabIndex = 46
        Me.SSFrameDirBioServ.TabStop = False
        Me.SSFrameDirBioServ.Text = "Emplacement sur le disque des fichiers reçus en mode ""BIOSERVEUR"""
        '
        'cheminDossierBioServ
        '
        Me.cheminDossierBioServ.AcceptsReturn = True
        Me.cheminDossierBioServ.BackColor = System.Drawing.Color.White
        Me.cheminDossierBioServ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cheminDossierBioServ.Enabled = False
        Me.cheminDossierBioServ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cheminDossierBioServ.Location = New System.Drawing.Point(10, 26)
        Me.cheminDossierBioServ.MaxLength = 0
        Me.cheminDossierBioServ.Name = "cheminDossierBioServ"
        Me.cheminDossierBioServ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cheminDossierBioServ.Size = New System.Drawing.Size(563, 20)
        Me.cheminDossierBioServ.TabIndex = 47
        '
        'boutonModifDirBioServ
        '
        Me.boutonModifDirBioServ.Location = New System.Drawing.Point(584, 24)
        Me.boutonModifDirBioServ.Name = "boutonModifDirBioServ"
        Me.boutonModifDirBioServ.Size = New System.Drawing.Size(89, 25)
        Me.boutonModifDirBioServ.TabIndex = 48
        Me.boutonModifDirBioServ.Text = "Modifier"
        '
        'SSFrame1
        '
        Me.SSFrame1.Controls.Add(Me.pref_prescription)
        Me.SSFrame1.Location = New System.Drawing.Point(8, 280)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(679, 63)
        Me.SSFrame1.TabIndex = 66
        Me.SSFrame1.TabStop = False
        Me.SSFrame1.Text = "Préférences générales"
        '
        'pref_prescription
        '
        Me.pref_prescription.ForeColor = System.Drawing.Color.Green
        Me.pref_prescription.Location = New System.Drawing.Point(16, 32)
        Me.pref_prescription.Name = "pref_prescription"
        Me.pref_prescription.Size = New System.Drawing.Size(582, 17)
        Me.pref_prescription.TabIndex = 67
        Me.pref_prescription.Text = "Ne pas proposer la sélection de la prescription en rapport avec le résultat trait" & _
            "é"
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame6)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(707, 371)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Codes"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.SSFrameCodeBioServ)
        Me.Frame6.Controls.Add(Me.SSFrameCodeHPRIM)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(7, 7)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(693, 357)
        Me.Frame6.TabIndex = 38
        Me.Frame6.TabStop = False
        '
        'SSFrameCodeBioServ
        '
        Me.SSFrameCodeBioServ.Controls.Add(Me.code_saisi_bioserv)
        Me.SSFrameCodeBioServ.Controls.Add(Me.boutonValiderBioServ)
        Me.SSFrameCodeBioServ.Controls.Add(Me.Label5)
        Me.SSFrameCodeBioServ.Location = New System.Drawing.Point(10, 108)
        Me.SSFrameCodeBioServ.Name = "SSFrameCodeBioServ"
        Me.SSFrameCodeBioServ.Size = New System.Drawing.Size(671, 107)
        Me.SSFrameCodeBioServ.TabIndex = 38
        Me.SSFrameCodeBioServ.TabStop = False
        Me.SSFrameCodeBioServ.Text = "Enregistrement pour le mode ""BIOSERVEUR"""
        '
        'code_saisi_bioserv
        '
        Me.code_saisi_bioserv.AcceptsReturn = True
        Me.code_saisi_bioserv.BackColor = System.Drawing.SystemColors.Window
        Me.code_saisi_bioserv.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.code_saisi_bioserv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.code_saisi_bioserv.Location = New System.Drawing.Point(332, 37)
        Me.code_saisi_bioserv.MaxLength = 0
        Me.code_saisi_bioserv.Name = "code_saisi_bioserv"
        Me.code_saisi_bioserv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.code_saisi_bioserv.Size = New System.Drawing.Size(139, 20)
        Me.code_saisi_bioserv.TabIndex = 39
        '
        'boutonValiderBioServ
        '
        Me.boutonValiderBioServ.Location = New System.Drawing.Point(552, 48)
        Me.boutonValiderBioServ.Name = "boutonValiderBioServ"
        Me.boutonValiderBioServ.Size = New System.Drawing.Size(111, 27)
        Me.boutonValiderBioServ.TabIndex = 40
        Me.boutonValiderBioServ.Text = "Valider"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(292, 31)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Veuillez saisir le code à 5 chiffres qui vous a été fourni par ZENLAVIA :"
        '
        'SSFrameCodeHPRIM
        '
        Me.SSFrameCodeHPRIM.Controls.Add(Me.code_saisi_hprim)
        Me.SSFrameCodeHPRIM.Controls.Add(Me.boutonValiderHPRIM)
        Me.SSFrameCodeHPRIM.Controls.Add(Me.Label3)
        Me.SSFrameCodeHPRIM.Location = New System.Drawing.Point(10, 12)
        Me.SSFrameCodeHPRIM.Name = "SSFrameCodeHPRIM"
        Me.SSFrameCodeHPRIM.Size = New System.Drawing.Size(673, 85)
        Me.SSFrameCodeHPRIM.TabIndex = 42
        Me.SSFrameCodeHPRIM.TabStop = False
        Me.SSFrameCodeHPRIM.Text = "Enregistrement pour le mode ""point à point"""
        '
        'code_saisi_hprim
        '
        Me.code_saisi_hprim.AcceptsReturn = True
        Me.code_saisi_hprim.BackColor = System.Drawing.SystemColors.Window
        Me.code_saisi_hprim.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.code_saisi_hprim.ForeColor = System.Drawing.SystemColors.WindowText
        Me.code_saisi_hprim.Location = New System.Drawing.Point(330, 33)
        Me.code_saisi_hprim.MaxLength = 0
        Me.code_saisi_hprim.Name = "code_saisi_hprim"
        Me.code_saisi_hprim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.code_saisi_hprim.Size = New System.Drawing.Size(141, 20)
        Me.code_saisi_hprim.TabIndex = 44
        '
        'boutonValiderHPRIM
        '
        Me.boutonValiderHPRIM.Location = New System.Drawing.Point(552, 36)
        Me.boutonValiderHPRIM.Name = "boutonValiderHPRIM"
        Me.boutonValiderHPRIM.Size = New System.Drawing.Size(111, 27)
        Me.boutonValiderHPRIM.TabIndex = 43
        Me.boutonValiderHPRIM.Text = "Valider"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(294, 33)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "Veuillez saisir le code à 5 chiffres qui vous a été fourni par ZENLAVIA :"
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.Controls.Add(Me.Frame5)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(707, 371)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "API Crypt"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Frame8)
        Me.Frame5.Controls.Add(Me.Frame7)
        Me.Frame5.Controls.Add(Me.btn_enr_api)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(0, 3)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(697, 353)
        Me.Frame5.TabIndex = 57
        Me.Frame5.TabStop = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.t_serveur_smtp)
        Me.Frame8.Controls.Add(Me.t_serveur_pop)
        Me.Frame8.Controls.Add(Me.t_email)
        Me.Frame8.Controls.Add(Me.t_user_name)
        Me.Frame8.Controls.Add(Me.t_mot_de_passe)
        Me.Frame8.Controls.Add(Me.Label12)
        Me.Frame8.Controls.Add(Me.Label8)
        Me.Frame8.Controls.Add(Me.Label9)
        Me.Frame8.Controls.Add(Me.Label10)
        Me.Frame8.Controls.Add(Me.Label11)
        Me.Frame8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame8.Location = New System.Drawing.Point(8, 24)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(681, 129)
        Me.Frame8.TabIndex = 59
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Paramètres de boite e-mail"
        '
        't_serveur_smtp
        '
        Me.t_serveur_smtp.AcceptsReturn = True
        Me.t_serveur_smtp.BackColor = System.Drawing.SystemColors.Window
        Me.t_serveur_smtp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_serveur_smtp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_serveur_smtp.Location = New System.Drawing.Point(467, 24)
        Me.t_serveur_smtp.MaxLength = 50
        Me.t_serveur_smtp.Name = "t_serveur_smtp"
        Me.t_serveur_smtp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_serveur_smtp.Size = New System.Drawing.Size(196, 20)
        Me.t_serveur_smtp.TabIndex = 4
        '
        't_serveur_pop
        '
        Me.t_serveur_pop.AcceptsReturn = True
        Me.t_serveur_pop.BackColor = System.Drawing.SystemColors.Window
        Me.t_serveur_pop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_serveur_pop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_serveur_pop.Location = New System.Drawing.Point(467, 56)
        Me.t_serveur_pop.MaxLength = 50
        Me.t_serveur_pop.Name = "t_serveur_pop"
        Me.t_serveur_pop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_serveur_pop.Size = New System.Drawing.Size(196, 20)
        Me.t_serveur_pop.TabIndex = 5
        '
        't_email
        '
        Me.t_email.AcceptsReturn = True
        Me.t_email.BackColor = System.Drawing.SystemColors.Window
        Me.t_email.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_email.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_email.Location = New System.Drawing.Point(99, 24)
        Me.t_email.MaxLength = 50
        Me.t_email.Name = "t_email"
        Me.t_email.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_email.Size = New System.Drawing.Size(196, 20)
        Me.t_email.TabIndex = 1
        '
        't_user_name
        '
        Me.t_user_name.AcceptsReturn = True
        Me.t_user_name.BackColor = System.Drawing.SystemColors.Window
        Me.t_user_name.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_user_name.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_user_name.Location = New System.Drawing.Point(99, 56)
        Me.t_user_name.MaxLength = 50
        Me.t_user_name.Name = "t_user_name"
        Me.t_user_name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_user_name.Size = New System.Drawing.Size(100, 20)
        Me.t_user_name.TabIndex = 2
        '
        't_mot_de_passe
        '
        Me.t_mot_de_passe.AcceptsReturn = True
        Me.t_mot_de_passe.BackColor = System.Drawing.SystemColors.Window
        Me.t_mot_de_passe.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_mot_de_passe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_mot_de_passe.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.t_mot_de_passe.Location = New System.Drawing.Point(99, 88)
        Me.t_mot_de_passe.MaxLength = 0
        Me.t_mot_de_passe.Name = "t_mot_de_passe"
        Me.t_mot_de_passe.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.t_mot_de_passe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_mot_de_passe.Size = New System.Drawing.Size(100, 20)
        Me.t_mot_de_passe.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(347, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(77, 13)
        Me.Label12.TabIndex = 64
        Me.Label12.Text = "Serveur Smtp :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(349, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "Serveur POP :"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(10, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "E Mail :"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(10, 59)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "Utilisateur :"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(10, 91)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "Mot de passe :"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.t_chemin_apicrypt)
        Me.Frame7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame7.Location = New System.Drawing.Point(8, 176)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(681, 73)
        Me.Frame7.TabIndex = 58
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Répertoire API Crypt"
        '
        't_chemin_apicrypt
        '
        Me.t_chemin_apicrypt.AcceptsReturn = True
        Me.t_chemin_apicrypt.BackColor = System.Drawing.SystemColors.Window
        Me.t_chemin_apicrypt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_chemin_apicrypt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_chemin_apicrypt.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.t_chemin_apicrypt.Location = New System.Drawing.Point(16, 32)
        Me.t_chemin_apicrypt.MaxLength = 0
        Me.t_chemin_apicrypt.Name = "t_chemin_apicrypt"
        Me.t_chemin_apicrypt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_chemin_apicrypt.Size = New System.Drawing.Size(644, 20)
        Me.t_chemin_apicrypt.TabIndex = 6
        '
        'btn_enr_api
        '
        Me.btn_enr_api.Location = New System.Drawing.Point(568, 288)
        Me.btn_enr_api.Name = "btn_enr_api"
        Me.btn_enr_api.Size = New System.Drawing.Size(111, 33)
        Me.btn_enr_api.TabIndex = 65
        Me.btn_enr_api.Text = "Enregistrer"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(707, 371)
        Me.TabPage1.TabIndex = 5
        Me.TabPage1.Text = "MSSanté"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(5, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(697, 353)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.ListView1)
        Me.GroupBox2.Controls.Add(Me.cbMSSanté)
        Me.GroupBox2.Controls.Add(Me.btRecupMails)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(681, 285)
        Me.GroupBox2.TabIndex = 59
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Boites Emails Compatibles MSSanté"
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Email})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HoverSelection = True
        Me.ListView1.Location = New System.Drawing.Point(95, 68)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(455, 188)
        Me.ListView1.TabIndex = 68
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'cbMSSanté
        '
        Me.cbMSSanté.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMSSanté.Location = New System.Drawing.Point(13, 17)
        Me.cbMSSanté.Name = "cbMSSanté"
        Me.cbMSSanté.Size = New System.Drawing.Size(537, 48)
        Me.cbMSSanté.TabIndex = 67
        Me.cbMSSanté.Text = "Activer la récupération des messages sur les boites MSSanté"
        Me.cbMSSanté.UseVisualStyleBackColor = True
        '
        'btRecupMails
        '
        Me.btRecupMails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRecupMails.Location = New System.Drawing.Point(556, 98)
        Me.btRecupMails.Name = "btRecupMails"
        Me.btRecupMails.Size = New System.Drawing.Size(116, 81)
        Me.btRecupMails.TabIndex = 66
        Me.btRecupMails.Text = "Récupérer les Emails associés à la carte CPS"
        '
        'TextBox4
        '
        Me.TextBox4.AcceptsReturn = True
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox4.Location = New System.Drawing.Point(450, 256)
        Me.TextBox4.MaxLength = 50
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox4.Size = New System.Drawing.Size(100, 26)
        Me.TextBox4.TabIndex = 2
        Me.TextBox4.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(9, 68)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(72, 20)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = "E Mails  :"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(41, 262)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(403, 16)
        Me.Label14.TabIndex = 61
        Me.Label14.Text = "idUtilisateur (numéro en dessous du nom affiché sur la carte CPS) : "
        Me.Label14.Visible = False
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(578, 307)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(111, 33)
        Me.Button1.TabIndex = 65
        Me.Button1.Text = "Enregistrer"
        '
        'frmParametres
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(764, 525)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.Name = "frmParametres"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Paramètres"
        Me.SSPanel1.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.FrameAjoutModif.ResumeLayout(False)
        Me.FrameAjoutModif.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.SSFrameNumTel.ResumeLayout(False)
        Me.SSFrameNumTel.PerformLayout()
        Me.SSFrameDirHPRIM.ResumeLayout(False)
        Me.SSFrameDirHPRIM.PerformLayout()
        Me.SSFrameDirBioServ.ResumeLayout(False)
        Me.SSFrameDirBioServ.PerformLayout()
        Me.SSFrame1.ResumeLayout(False)
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.SSFrameCodeBioServ.ResumeLayout(False)
        Me.SSFrameCodeBioServ.PerformLayout()
        Me.SSFrameCodeHPRIM.ResumeLayout(False)
        Me.SSFrameCodeHPRIM.PerformLayout()
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents SSFrameCodeBioServ As System.Windows.Forms.GroupBox
    Public WithEvents code_saisi_bioserv As System.Windows.Forms.TextBox
    Public WithEvents boutonValiderBioServ As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents SSFrameCodeHPRIM As System.Windows.Forms.GroupBox
    Public WithEvents code_saisi_hprim As System.Windows.Forms.TextBox
    Public WithEvents boutonValiderHPRIM As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents TextBox4 As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents btRecupMails As System.Windows.Forms.Button
    Friend WithEvents cbMSSanté As System.Windows.Forms.CheckBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Email As System.Windows.Forms.ColumnHeader
#End Region
End Class
