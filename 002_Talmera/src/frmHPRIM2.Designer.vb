Partial Friend Class frmHPRIM2
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

	Public WithEvents ListPatTeltarex As System.Windows.Forms.ListBox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents ListPatLabo As System.Windows.Forms.ListBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents annule_pat As System.Windows.Forms.Button
	Public WithEvents enr_pat As System.Windows.Forms.Button
	Public WithEvents supprime_pat As System.Windows.Forms.Button
	Public WithEvents modif_pat As System.Windows.Forms.Button
	Public WithEvents SSFrame4 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTabHPRIM_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents ListMedLabo As System.Windows.Forms.ListBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents ListMed As System.Windows.Forms.ListBox
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents annule_med As System.Windows.Forms.Button
	Public WithEvents enr_med As System.Windows.Forms.Button
	Public WithEvents supprime_med As System.Windows.Forms.Button
	Public WithEvents modif_med As System.Windows.Forms.Button
	Public WithEvents SSFrame2 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTabHPRIM_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents checkHPRIM As System.Windows.Forms.CheckBox
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents Ch_SupprAllResults As System.Windows.Forms.CheckBox
	Public WithEvents dateMax As System.Windows.Forms.DateTimePicker
	Public WithEvents boutonSuppRes As System.Windows.Forms.Button
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents SSFrame3 As System.Windows.Forms.GroupBox
	Public WithEvents cheminDossierHPRIM As System.Windows.Forms.TextBox
	Public WithEvents boutonModifDirHPRIM As System.Windows.Forms.Button
	Public WithEvents SSFrameDirHPRIM As System.Windows.Forms.GroupBox
	Public WithEvents cheminDossierBioServ As System.Windows.Forms.TextBox
	Public WithEvents boutonModifDirBioServ As System.Windows.Forms.Button
	Public WithEvents SSFrameDirBioServ As System.Windows.Forms.GroupBox
	Public WithEvents SSFrameParam As System.Windows.Forms.GroupBox
	Public WithEvents _SSTabHPRIM_TabPage4 As System.Windows.Forms.TabPage
	Public WithEvents SSTabHPRIM As System.Windows.Forms.TabControl
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents SSPanel1 As System.Windows.Forms.GroupBox
#End Region 
End Class
