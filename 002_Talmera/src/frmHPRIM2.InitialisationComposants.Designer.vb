Partial Class frmHPRIM2
#Region "Code généré par le Concepteur Windows Form "
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHPRIM2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.menu0 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuInfos = New System.Windows.Forms.ToolStripMenuItem
        Me.lmessage = New System.Windows.Forms.GroupBox
        Me.SSPb = New System.Windows.Forms.ProgressBar
        Me.t_message = New System.Windows.Forms.Label
        Me.ImageSortList = New System.Windows.Forms.ImageList(components)
        Me.SSPanel1 = New System.Windows.Forms.GroupBox
        Me.SSP2 = New System.Windows.Forms.Button
        Me.SSP = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.modifHPRIM = New System.Windows.Forms.Button
        Me.recepHPRIM = New System.Windows.Forms.Button
        Me.SSTabHPRIM = New System.Windows.Forms.TabControl
        Me._SSTabHPRIM_TabPage0 = New System.Windows.Forms.TabPage
        Me.SSFrameListResult = New System.Windows.Forms.GroupBox
        Me.Panellegende = New System.Windows.Forms.Button
        Me._SSResulSelect_0 = New System.Windows.Forms.RadioButton
        Me.SSPanelInfoResul = New System.Windows.Forms.GroupBox
        Me.ListViewResult = New System.Windows.Forms.ListView
        Me.traiteResult = New System.Windows.Forms.Button
        Me.traiteResultGlob = New System.Windows.Forms.Button
        Me._SSResulSelect_1 = New System.Windows.Forms.RadioButton
        Me._SSResulSelect_2 = New System.Windows.Forms.RadioButton
        Me._SSResulSelect_3 = New System.Windows.Forms.RadioButton
        Me._SSResulSelect_4 = New System.Windows.Forms.RadioButton
        Me._SSResulSelect_5 = New System.Windows.Forms.RadioButton
        Me._SSResulSelect_6 = New System.Windows.Forms.RadioButton
        Me.boutonConsult = New System.Windows.Forms.Button
        Me.boutonEffacer = New System.Windows.Forms.Button
        Me._SSTabHPRIM_TabPage1 = New System.Windows.Forms.TabPage
        Me.SSFrameListVarHPRIM = New System.Windows.Forms.GroupBox
        Me.SSFrame5 = New System.Windows.Forms.GroupBox
        Me.ListVarLabo = New System.Windows.Forms.ListBox
        Me.SSPanelUniteVarHPRIM = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.SSFramevaraltyse = New System.Windows.Forms.GroupBox
        Me.ListVarTeltarex = New System.Windows.Forms.ListBox
        Me.SSPanelUniteVarTeltarex = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.annule_var = New System.Windows.Forms.Button
        Me.supprime_var = New System.Windows.Forms.Button
        Me.modif_var = New System.Windows.Forms.Button
        Me.enr_var = New System.Windows.Forms.Button
        Me._SSTabHPRIM_TabPage2 = New System.Windows.Forms.TabPage
        Me.SSFrame4 = New System.Windows.Forms.GroupBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.ListPatTeltarex = New System.Windows.Forms.ListBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.ListPatLabo = New System.Windows.Forms.ListBox
        Me.annule_pat = New System.Windows.Forms.Button
        Me.enr_pat = New System.Windows.Forms.Button
        Me.supprime_pat = New System.Windows.Forms.Button
        Me.modif_pat = New System.Windows.Forms.Button
        Me._SSTabHPRIM_TabPage3 = New System.Windows.Forms.TabPage
        Me.SSFrame2 = New System.Windows.Forms.GroupBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.ListMedLabo = New System.Windows.Forms.ListBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.ListMed = New System.Windows.Forms.ListBox
        Me.annule_med = New System.Windows.Forms.Button
        Me.enr_med = New System.Windows.Forms.Button
        Me.supprime_med = New System.Windows.Forms.Button
        Me.modif_med = New System.Windows.Forms.Button
        Me._SSTabHPRIM_TabPage4 = New System.Windows.Forms.TabPage
        Me.SSFrameParam = New System.Windows.Forms.GroupBox
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.cbNomParDefaut = New System.Windows.Forms.CheckBox
        Me.cbNonStructure = New System.Windows.Forms.CheckBox
        Me.checkHPRIM = New System.Windows.Forms.CheckBox
        Me.SSFrame3 = New System.Windows.Forms.GroupBox
        Me.Ch_SupprAllResults = New System.Windows.Forms.CheckBox
        Me.dateMax = New System.Windows.Forms.DateTimePicker
        Me.boutonSuppRes = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.SSFrameDirHPRIM = New System.Windows.Forms.GroupBox
        Me.cheminDossierHPRIM = New System.Windows.Forms.TextBox
        Me.boutonModifDirHPRIM = New System.Windows.Forms.Button
        Me.SSFrameDirBioServ = New System.Windows.Forms.GroupBox
        Me.cheminDossierBioServ = New System.Windows.Forms.TextBox
        Me.boutonModifDirBioServ = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.timer_attente = New System.Windows.Forms.Timer(Me.components)
        Me.TimerHPRIM = New System.Windows.Forms.Timer(Me.components)
        Me.ImListeSmIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ImListeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.DialDirHPRIMOpen = New System.Windows.Forms.OpenFileDialog
        Me.DialDirHPRIMSave = New System.Windows.Forms.SaveFileDialog
        Me.DialDirHPRIMFont = New System.Windows.Forms.FontDialog
        Me.DialDirHPRIMColor = New System.Windows.Forms.ColorDialog
        Me.DialDirHPRIMPrint = New System.Windows.Forms.PrintDialog
        Me.DialSaveFichSave = New System.Windows.Forms.SaveFileDialog
        Me.DialSaveFichPrint = New System.Windows.Forms.PrintDialog
        Me.im_attente = New System.Windows.Forms.PictureBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me._pict_timer_1 = New System.Windows.Forms.PictureBox
        Me._pict_timer_0 = New System.Windows.Forms.PictureBox
        Me._PictureSort_1 = New System.Windows.Forms.PictureBox
        Me._PictureSort_0 = New System.Windows.Forms.PictureBox
        Me._Picture1_7 = New System.Windows.Forms.PictureBox
        Me._Picture1_6 = New System.Windows.Forms.PictureBox
        Me._Picture1_5 = New System.Windows.Forms.PictureBox
        Me._Picture1_4 = New System.Windows.Forms.PictureBox
        Me._Picture1_3 = New System.Windows.Forms.PictureBox
        Me._Picture1_2 = New System.Windows.Forms.PictureBox
        Me._Picture1_1 = New System.Windows.Forms.PictureBox
        Me._Picture1_0 = New System.Windows.Forms.PictureBox
        Me.MainMenu1.SuspendLayout()
        Me.lmessage.SuspendLayout()
        Me.SSPanel1.SuspendLayout()
        Me.SSTabHPRIM.SuspendLayout()
        Me._SSTabHPRIM_TabPage0.SuspendLayout()
        Me.SSFrameListResult.SuspendLayout()
        Me._SSTabHPRIM_TabPage1.SuspendLayout()
        Me.SSFrameListVarHPRIM.SuspendLayout()
        Me.SSFrame5.SuspendLayout()
        Me.SSFramevaraltyse.SuspendLayout()
        Me._SSTabHPRIM_TabPage2.SuspendLayout()
        Me.SSFrame4.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTabHPRIM_TabPage3.SuspendLayout()
        Me.SSFrame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me._SSTabHPRIM_TabPage4.SuspendLayout()
        Me.SSFrameParam.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.SSFrame3.SuspendLayout()
        Me.SSFrameDirHPRIM.SuspendLayout()
        Me.SSFrameDirBioServ.SuspendLayout()
        CType(Me.im_attente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pict_timer_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pict_timer_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PictureSort_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PictureSort_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu0})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1008, 24)
        Me.MainMenu1.TabIndex = 63
        '
        'menu0
        '
        Me.menu0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuInfos})
        Me.menu0.Name = "menu0"
        Me.menu0.Size = New System.Drawing.Size(109, 20)
        Me.menu0.Text = "menu contextuel"
        Me.menu0.Visible = False
        '
        'menuInfos
        '
        Me.menuInfos.Name = "menuInfos"
        Me.menuInfos.Size = New System.Drawing.Size(132, 22)
        Me.menuInfos.Text = "consulter..."
        '
        'lmessage
        '
        Me.lmessage.Controls.Add(Me.SSPb)
        Me.lmessage.Controls.Add(Me.im_attente)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.Controls.Add(Me.t_message)
        Me.lmessage.Location = New System.Drawing.Point(417, 657)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(563, 71)
        Me.lmessage.TabIndex = 62
        Me.lmessage.TabStop = False
        '
        'SSPb
        '
        Me.SSPb.Location = New System.Drawing.Point(11, 16)
        Me.SSPb.Name = "SSPb"
        Me.SSPb.Size = New System.Drawing.Size(479, 35)
        Me.SSPb.TabIndex = 77
        '
        't_message
        '
        Me.t_message.BackColor = System.Drawing.SystemColors.Control
        Me.t_message.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_message.ForeColor = System.Drawing.SystemColors.ControlText
        Me.t_message.Location = New System.Drawing.Point(72, 26)
        Me.t_message.Name = "t_message"
        Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_message.Size = New System.Drawing.Size(471, 17)
        Me.t_message.TabIndex = 63
        Me.t_message.Text = "Mise à jour d'Teltarex avec une nouvelle version . . . ."
        '
        'ImageSortList
        '
        Me.ImageSortList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageSortList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageSortList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'SSPanel1
        '
        Me.SSPanel1.Controls.Add(Me.SSP2)
        Me.SSPanel1.Controls.Add(Me.SSP)
        Me.SSPanel1.Controls.Add(Me.retour)
        Me.SSPanel1.Controls.Add(Me.modifHPRIM)
        Me.SSPanel1.Controls.Add(Me.recepHPRIM)
        Me.SSPanel1.Controls.Add(Me.SSTabHPRIM)
        Me.SSPanel1.Controls.Add(Me.Label1)
        Me.SSPanel1.Location = New System.Drawing.Point(0, 24)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(987, 656)
        Me.SSPanel1.TabIndex = 0
        Me.SSPanel1.TabStop = False
        '
        'SSP2
        '
        Me.SSP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSP2.ForeColor = System.Drawing.Color.Maroon
        Me.SSP2.Location = New System.Drawing.Point(386, 617)
        Me.SSP2.Name = "SSP2"
        Me.SSP2.Size = New System.Drawing.Size(201, 33)
        Me.SSP2.TabIndex = 26
        Me.SSP2.TabStop = False
        Me.SSP2.Text = "Résultats déjà traités"
        '
        'SSP
        '
        Me.SSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSP.ForeColor = System.Drawing.Color.Maroon
        Me.SSP.Location = New System.Drawing.Point(168, 617)
        Me.SSP.Name = "SSP"
        Me.SSP.Size = New System.Drawing.Size(201, 33)
        Me.SSP.TabIndex = 1
        Me.SSP.TabStop = False
        Me.SSP.Text = "Résultats non traités"
        '
        'retour
        '
        Me.retour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.retour.ForeColor = System.Drawing.Color.Purple
        Me.retour.Location = New System.Drawing.Point(706, 617)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(137, 33)
        Me.retour.TabIndex = 2
        Me.retour.Text = "Retour"
        '
        'modifHPRIM
        '
        Me.modifHPRIM.Location = New System.Drawing.Point(548, 617)
        Me.modifHPRIM.Name = "modifHPRIM"
        Me.modifHPRIM.Size = New System.Drawing.Size(137, 33)
        Me.modifHPRIM.TabIndex = 3
        Me.modifHPRIM.Visible = False
        '
        'recepHPRIM
        '
        Me.recepHPRIM.Location = New System.Drawing.Point(388, 617)
        Me.recepHPRIM.Name = "recepHPRIM"
        Me.recepHPRIM.Size = New System.Drawing.Size(137, 33)
        Me.recepHPRIM.TabIndex = 4
        Me.recepHPRIM.Visible = False
        '
        'SSTabHPRIM
        '
        Me.SSTabHPRIM.Controls.Add(Me._SSTabHPRIM_TabPage0)
        Me.SSTabHPRIM.Controls.Add(Me._SSTabHPRIM_TabPage1)
        Me.SSTabHPRIM.Controls.Add(Me._SSTabHPRIM_TabPage2)
        Me.SSTabHPRIM.Controls.Add(Me._SSTabHPRIM_TabPage3)
        Me.SSTabHPRIM.Controls.Add(Me._SSTabHPRIM_TabPage4)
        Me.SSTabHPRIM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabHPRIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SSTabHPRIM.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTabHPRIM.Location = New System.Drawing.Point(12, 16)
        Me.SSTabHPRIM.Name = "SSTabHPRIM"
        Me.SSTabHPRIM.SelectedIndex = 0
        Me.SSTabHPRIM.Size = New System.Drawing.Size(969, 595)
        Me.SSTabHPRIM.TabIndex = 5
        '
        '_SSTabHPRIM_TabPage0
        '
        Me._SSTabHPRIM_TabPage0.Controls.Add(Me.SSFrameListResult)
        Me._SSTabHPRIM_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSTabHPRIM_TabPage0.ForeColor = System.Drawing.Color.Purple
        Me._SSTabHPRIM_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTabHPRIM_TabPage0.Name = "_SSTabHPRIM_TabPage0"
        Me._SSTabHPRIM_TabPage0.Size = New System.Drawing.Size(961, 569)
        Me._SSTabHPRIM_TabPage0.TabIndex = 0
        Me._SSTabHPRIM_TabPage0.Text = "Liste des résultats"
        '
        'SSFrameListResult
        '
        Me.SSFrameListResult.Controls.Add(Me.Panellegende)
        Me.SSFrameListResult.Controls.Add(Me._SSResulSelect_0)
        Me.SSFrameListResult.Controls.Add(Me.SSPanelInfoResul)
        Me.SSFrameListResult.Controls.Add(Me.ListViewResult)
        Me.SSFrameListResult.Controls.Add(Me.traiteResult)
        Me.SSFrameListResult.Controls.Add(Me.traiteResultGlob)
        Me.SSFrameListResult.Controls.Add(Me._SSResulSelect_1)
        Me.SSFrameListResult.Controls.Add(Me._SSResulSelect_2)
        Me.SSFrameListResult.Controls.Add(Me._SSResulSelect_3)
        Me.SSFrameListResult.Controls.Add(Me._SSResulSelect_4)
        Me.SSFrameListResult.Controls.Add(Me._SSResulSelect_5)
        Me.SSFrameListResult.Controls.Add(Me._SSResulSelect_6)
        Me.SSFrameListResult.Controls.Add(Me.boutonConsult)
        Me.SSFrameListResult.Controls.Add(Me.boutonEffacer)
        Me.SSFrameListResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSFrameListResult.ForeColor = System.Drawing.Color.Maroon
        Me.SSFrameListResult.Location = New System.Drawing.Point(-8, 6)
        Me.SSFrameListResult.Name = "SSFrameListResult"
        Me.SSFrameListResult.Size = New System.Drawing.Size(957, 567)
        Me.SSFrameListResult.TabIndex = 11
        Me.SSFrameListResult.TabStop = False
        Me.SSFrameListResult.Text = "Liste des Résultats"
        '
        'Panellegende
        '
        Me.Panellegende.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panellegende.Location = New System.Drawing.Point(160, 543)
        Me.Panellegende.Name = "Panellegende"
        Me.Panellegende.Size = New System.Drawing.Size(188, 20)
        Me.Panellegende.TabIndex = 83
        Me.Panellegende.Text = "Légende des icônes utilisées"
        Me.Panellegende.UseVisualStyleBackColor = True
        '
        '_SSResulSelect_0
        '
        Me._SSResulSelect_0.Location = New System.Drawing.Point(8, 50)
        Me._SSResulSelect_0.Name = "_SSResulSelect_0"
        Me._SSResulSelect_0.Size = New System.Drawing.Size(13, 13)
        Me._SSResulSelect_0.TabIndex = 13
        Me._SSResulSelect_0.Visible = False
        '
        'SSPanelInfoResul
        '
        Me.SSPanelInfoResul.Location = New System.Drawing.Point(160, 515)
        Me.SSPanelInfoResul.Name = "SSPanelInfoResul"
        Me.SSPanelInfoResul.Size = New System.Drawing.Size(188, 24)
        Me.SSPanelInfoResul.TabIndex = 14
        Me.SSPanelInfoResul.TabStop = False
        '
        'ListViewResult
        '
        Me.ListViewResult.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ListViewResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListViewResult.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListViewResult.FullRowSelect = True
        Me.ListViewResult.Location = New System.Drawing.Point(26, 24)
        Me.ListViewResult.Name = "ListViewResult"
        Me.ListViewResult.Size = New System.Drawing.Size(916, 494)
        Me.ListViewResult.TabIndex = 15
        Me.ListViewResult.UseCompatibleStateImageBehavior = False
        '
        'traiteResult
        '
        Me.traiteResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.traiteResult.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.traiteResult.Location = New System.Drawing.Point(600, 524)
        Me.traiteResult.Name = "traiteResult"
        Me.traiteResult.Size = New System.Drawing.Size(105, 33)
        Me.traiteResult.TabIndex = 16
        Me.traiteResult.Text = "Traiter"
        '
        'traiteResultGlob
        '
        Me.traiteResultGlob.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.traiteResultGlob.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.traiteResultGlob.Location = New System.Drawing.Point(712, 524)
        Me.traiteResultGlob.Name = "traiteResultGlob"
        Me.traiteResultGlob.Size = New System.Drawing.Size(105, 33)
        Me.traiteResultGlob.TabIndex = 17
        Me.traiteResultGlob.Text = "Tout traiter"
        '
        '_SSResulSelect_1
        '
        Me._SSResulSelect_1.Location = New System.Drawing.Point(8, 92)
        Me._SSResulSelect_1.Name = "_SSResulSelect_1"
        Me._SSResulSelect_1.Size = New System.Drawing.Size(11, 13)
        Me._SSResulSelect_1.TabIndex = 18
        Me._SSResulSelect_1.Visible = False
        '
        '_SSResulSelect_2
        '
        Me._SSResulSelect_2.Location = New System.Drawing.Point(6, 128)
        Me._SSResulSelect_2.Name = "_SSResulSelect_2"
        Me._SSResulSelect_2.Size = New System.Drawing.Size(13, 13)
        Me._SSResulSelect_2.TabIndex = 19
        Me._SSResulSelect_2.Visible = False
        '
        '_SSResulSelect_3
        '
        Me._SSResulSelect_3.Location = New System.Drawing.Point(6, 166)
        Me._SSResulSelect_3.Name = "_SSResulSelect_3"
        Me._SSResulSelect_3.Size = New System.Drawing.Size(13, 13)
        Me._SSResulSelect_3.TabIndex = 20
        Me._SSResulSelect_3.Visible = False
        '
        '_SSResulSelect_4
        '
        Me._SSResulSelect_4.Location = New System.Drawing.Point(6, 202)
        Me._SSResulSelect_4.Name = "_SSResulSelect_4"
        Me._SSResulSelect_4.Size = New System.Drawing.Size(13, 13)
        Me._SSResulSelect_4.TabIndex = 21
        Me._SSResulSelect_4.Visible = False
        '
        '_SSResulSelect_5
        '
        Me._SSResulSelect_5.Location = New System.Drawing.Point(8, 236)
        Me._SSResulSelect_5.Name = "_SSResulSelect_5"
        Me._SSResulSelect_5.Size = New System.Drawing.Size(13, 13)
        Me._SSResulSelect_5.TabIndex = 22
        Me._SSResulSelect_5.Visible = False
        '
        '_SSResulSelect_6
        '
        Me._SSResulSelect_6.Location = New System.Drawing.Point(8, 270)
        Me._SSResulSelect_6.Name = "_SSResulSelect_6"
        Me._SSResulSelect_6.Size = New System.Drawing.Size(13, 13)
        Me._SSResulSelect_6.TabIndex = 23
        Me._SSResulSelect_6.Visible = False
        '
        'boutonConsult
        '
        Me.boutonConsult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonConsult.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.boutonConsult.Location = New System.Drawing.Point(480, 524)
        Me.boutonConsult.Name = "boutonConsult"
        Me.boutonConsult.Size = New System.Drawing.Size(105, 33)
        Me.boutonConsult.TabIndex = 24
        Me.boutonConsult.Text = "Consulter"
        '
        'boutonEffacer
        '
        Me.boutonEffacer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boutonEffacer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.boutonEffacer.Location = New System.Drawing.Point(360, 524)
        Me.boutonEffacer.Name = "boutonEffacer"
        Me.boutonEffacer.Size = New System.Drawing.Size(105, 33)
        Me.boutonEffacer.TabIndex = 82
        Me.boutonEffacer.Text = "Effacer"
        '
        '_SSTabHPRIM_TabPage1
        '
        Me._SSTabHPRIM_TabPage1.Controls.Add(Me.SSFrameListVarHPRIM)
        Me._SSTabHPRIM_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTabHPRIM_TabPage1.Name = "_SSTabHPRIM_TabPage1"
        Me._SSTabHPRIM_TabPage1.Size = New System.Drawing.Size(961, 569)
        Me._SSTabHPRIM_TabPage1.TabIndex = 1
        Me._SSTabHPRIM_TabPage1.Text = "Associations variables"
        '
        'SSFrameListVarHPRIM
        '
        Me.SSFrameListVarHPRIM.Controls.Add(Me.SSFrame5)
        Me.SSFrameListVarHPRIM.Controls.Add(Me.SSFramevaraltyse)
        Me.SSFrameListVarHPRIM.Controls.Add(Me.annule_var)
        Me.SSFrameListVarHPRIM.Controls.Add(Me.supprime_var)
        Me.SSFrameListVarHPRIM.Controls.Add(Me.modif_var)
        Me.SSFrameListVarHPRIM.Controls.Add(Me.enr_var)
        Me.SSFrameListVarHPRIM.Location = New System.Drawing.Point(5, 3)
        Me.SSFrameListVarHPRIM.Name = "SSFrameListVarHPRIM"
        Me.SSFrameListVarHPRIM.Size = New System.Drawing.Size(953, 566)
        Me.SSFrameListVarHPRIM.TabIndex = 6
        Me.SSFrameListVarHPRIM.TabStop = False
        '
        'SSFrame5
        '
        Me.SSFrame5.Controls.Add(Me.ListVarLabo)
        Me.SSFrame5.Controls.Add(Me.SSPanelUniteVarHPRIM)
        Me.SSFrame5.Controls.Add(Me.Label5)
        Me.SSFrame5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame5.Location = New System.Drawing.Point(8, 9)
        Me.SSFrame5.Name = "SSFrame5"
        Me.SSFrame5.Size = New System.Drawing.Size(457, 512)
        Me.SSFrame5.TabIndex = 73
        Me.SSFrame5.TabStop = False
        Me.SSFrame5.Text = "Liste des variables reçues par les laboratoires"
        '
        'ListVarLabo
        '
        Me.ListVarLabo.BackColor = System.Drawing.SystemColors.Window
        Me.ListVarLabo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListVarLabo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListVarLabo.ItemHeight = 16
        Me.ListVarLabo.Location = New System.Drawing.Point(8, 24)
        Me.ListVarLabo.Name = "ListVarLabo"
        Me.ListVarLabo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListVarLabo.Size = New System.Drawing.Size(440, 452)
        Me.ListVarLabo.TabIndex = 74
        '
        'SSPanelUniteVarHPRIM
        '
        Me.SSPanelUniteVarHPRIM.Location = New System.Drawing.Point(38, 478)
        Me.SSPanelUniteVarHPRIM.Name = "SSPanelUniteVarHPRIM"
        Me.SSPanelUniteVarHPRIM.Size = New System.Drawing.Size(410, 25)
        Me.SSPanelUniteVarHPRIM.TabIndex = 75
        Me.SSPanelUniteVarHPRIM.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(6, 483)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(33, 17)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "unité : "
        '
        'SSFramevaraltyse
        '
        Me.SSFramevaraltyse.Controls.Add(Me.ListVarTeltarex)
        Me.SSFramevaraltyse.Controls.Add(Me.SSPanelUniteVarTeltarex)
        Me.SSFramevaraltyse.Controls.Add(Me.Label4)
        Me.SSFramevaraltyse.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFramevaraltyse.Location = New System.Drawing.Point(482, 9)
        Me.SSFramevaraltyse.Name = "SSFramevaraltyse"
        Me.SSFramevaraltyse.Size = New System.Drawing.Size(457, 512)
        Me.SSFramevaraltyse.TabIndex = 7
        Me.SSFramevaraltyse.TabStop = False
        Me.SSFramevaraltyse.Text = "Liste des variables dans Teltarex"
        '
        'ListVarTeltarex
        '
        Me.ListVarTeltarex.BackColor = System.Drawing.SystemColors.Window
        Me.ListVarTeltarex.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListVarTeltarex.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListVarTeltarex.Enabled = False
        Me.ListVarTeltarex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListVarTeltarex.IntegralHeight = False
        Me.ListVarTeltarex.Location = New System.Drawing.Point(8, 24)
        Me.ListVarTeltarex.Name = "ListVarTeltarex"
        Me.ListVarTeltarex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListVarTeltarex.Size = New System.Drawing.Size(440, 452)
        Me.ListVarTeltarex.TabIndex = 8
        '
        'SSPanelUniteVarTeltarex
        '
        Me.SSPanelUniteVarTeltarex.Location = New System.Drawing.Point(42, 478)
        Me.SSPanelUniteVarTeltarex.Name = "SSPanelUniteVarTeltarex"
        Me.SSPanelUniteVarTeltarex.Size = New System.Drawing.Size(406, 25)
        Me.SSPanelUniteVarTeltarex.TabIndex = 9
        Me.SSPanelUniteVarTeltarex.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(10, 486)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(33, 17)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "unité : "
        '
        'annule_var
        '
        Me.annule_var.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annule_var.Location = New System.Drawing.Point(679, 527)
        Me.annule_var.Name = "annule_var"
        Me.annule_var.Size = New System.Drawing.Size(137, 33)
        Me.annule_var.TabIndex = 78
        Me.annule_var.Text = "Annuler"
        '
        'supprime_var
        '
        Me.supprime_var.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.supprime_var.Location = New System.Drawing.Point(319, 527)
        Me.supprime_var.Name = "supprime_var"
        Me.supprime_var.Size = New System.Drawing.Size(137, 33)
        Me.supprime_var.TabIndex = 79
        Me.supprime_var.Text = "Supprimer"
        '
        'modif_var
        '
        Me.modif_var.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.modif_var.Location = New System.Drawing.Point(151, 527)
        Me.modif_var.Name = "modif_var"
        Me.modif_var.Size = New System.Drawing.Size(137, 33)
        Me.modif_var.TabIndex = 80
        Me.modif_var.Text = "Modifier"
        '
        'enr_var
        '
        Me.enr_var.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enr_var.Location = New System.Drawing.Point(495, 527)
        Me.enr_var.Name = "enr_var"
        Me.enr_var.Size = New System.Drawing.Size(137, 33)
        Me.enr_var.TabIndex = 81
        Me.enr_var.Text = "Enregistrer"
        '
        '_SSTabHPRIM_TabPage2
        '
        Me._SSTabHPRIM_TabPage2.Controls.Add(Me.SSFrame4)
        Me._SSTabHPRIM_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTabHPRIM_TabPage2.Name = "_SSTabHPRIM_TabPage2"
        Me._SSTabHPRIM_TabPage2.Size = New System.Drawing.Size(961, 569)
        Me._SSTabHPRIM_TabPage2.TabIndex = 2
        Me._SSTabHPRIM_TabPage2.Text = "Association patients"
        '
        'SSFrame4
        '
        Me.SSFrame4.Controls.Add(Me.Frame4)
        Me.SSFrame4.Controls.Add(Me.Frame2)
        Me.SSFrame4.Controls.Add(Me.annule_pat)
        Me.SSFrame4.Controls.Add(Me.enr_pat)
        Me.SSFrame4.Controls.Add(Me.supprime_pat)
        Me.SSFrame4.Controls.Add(Me.modif_pat)
        Me.SSFrame4.Location = New System.Drawing.Point(5, 3)
        Me.SSFrame4.Name = "SSFrame4"
        Me.SSFrame4.Size = New System.Drawing.Size(953, 560)
        Me.SSFrame4.TabIndex = 64
        Me.SSFrame4.TabStop = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.ListPatTeltarex)
        Me.Frame4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame4.Location = New System.Drawing.Point(482, 9)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(457, 507)
        Me.Frame4.TabIndex = 67
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Liste des patients dans Teltarex"
        '
        'ListPatTeltarex
        '
        Me.ListPatTeltarex.BackColor = System.Drawing.SystemColors.Window
        Me.ListPatTeltarex.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListPatTeltarex.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListPatTeltarex.Enabled = False
        Me.ListPatTeltarex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListPatTeltarex.IntegralHeight = False
        Me.ListPatTeltarex.Location = New System.Drawing.Point(8, 24)
        Me.ListPatTeltarex.Name = "ListPatTeltarex"
        Me.ListPatTeltarex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListPatTeltarex.Size = New System.Drawing.Size(440, 468)
        Me.ListPatTeltarex.TabIndex = 68
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.ListPatLabo)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(8, 9)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(457, 507)
        Me.Frame2.TabIndex = 65
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Liste des patients reçu par les laboratoires"
        '
        'ListPatLabo
        '
        Me.ListPatLabo.BackColor = System.Drawing.SystemColors.Window
        Me.ListPatLabo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListPatLabo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListPatLabo.ItemHeight = 16
        Me.ListPatLabo.Location = New System.Drawing.Point(8, 24)
        Me.ListPatLabo.Name = "ListPatLabo"
        Me.ListPatLabo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListPatLabo.Size = New System.Drawing.Size(440, 468)
        Me.ListPatLabo.TabIndex = 66
        '
        'annule_pat
        '
        Me.annule_pat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annule_pat.Location = New System.Drawing.Point(680, 521)
        Me.annule_pat.Name = "annule_pat"
        Me.annule_pat.Size = New System.Drawing.Size(137, 33)
        Me.annule_pat.TabIndex = 69
        Me.annule_pat.Text = "Annuler"
        '
        'enr_pat
        '
        Me.enr_pat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enr_pat.Location = New System.Drawing.Point(520, 521)
        Me.enr_pat.Name = "enr_pat"
        Me.enr_pat.Size = New System.Drawing.Size(137, 33)
        Me.enr_pat.TabIndex = 70
        Me.enr_pat.Text = "Enregistrer"
        '
        'supprime_pat
        '
        Me.supprime_pat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.supprime_pat.Location = New System.Drawing.Point(328, 521)
        Me.supprime_pat.Name = "supprime_pat"
        Me.supprime_pat.Size = New System.Drawing.Size(137, 33)
        Me.supprime_pat.TabIndex = 71
        Me.supprime_pat.Text = "Supprimer"
        '
        'modif_pat
        '
        Me.modif_pat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.modif_pat.Location = New System.Drawing.Point(168, 521)
        Me.modif_pat.Name = "modif_pat"
        Me.modif_pat.Size = New System.Drawing.Size(137, 33)
        Me.modif_pat.TabIndex = 72
        Me.modif_pat.Text = "Modifier"
        '
        '_SSTabHPRIM_TabPage3
        '
        Me._SSTabHPRIM_TabPage3.Controls.Add(Me.SSFrame2)
        Me._SSTabHPRIM_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTabHPRIM_TabPage3.Name = "_SSTabHPRIM_TabPage3"
        Me._SSTabHPRIM_TabPage3.Size = New System.Drawing.Size(961, 569)
        Me._SSTabHPRIM_TabPage3.TabIndex = 3
        Me._SSTabHPRIM_TabPage3.Text = "Association médecins"
        '
        'SSFrame2
        '
        Me.SSFrame2.Controls.Add(Me.Frame1)
        Me.SSFrame2.Controls.Add(Me.Frame3)
        Me.SSFrame2.Controls.Add(Me.annule_med)
        Me.SSFrame2.Controls.Add(Me.enr_med)
        Me.SSFrame2.Controls.Add(Me.supprime_med)
        Me.SSFrame2.Controls.Add(Me.modif_med)
        Me.SSFrame2.Location = New System.Drawing.Point(5, 3)
        Me.SSFrame2.Name = "SSFrame2"
        Me.SSFrame2.Size = New System.Drawing.Size(956, 563)
        Me.SSFrame2.TabIndex = 48
        Me.SSFrame2.TabStop = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.ListMedLabo)
        Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(8, 9)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(457, 507)
        Me.Frame1.TabIndex = 56
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Liste des médecins reçus par les laboratoires"
        '
        'ListMedLabo
        '
        Me.ListMedLabo.BackColor = System.Drawing.SystemColors.Window
        Me.ListMedLabo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListMedLabo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListMedLabo.ItemHeight = 16
        Me.ListMedLabo.Location = New System.Drawing.Point(8, 24)
        Me.ListMedLabo.Name = "ListMedLabo"
        Me.ListMedLabo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListMedLabo.Size = New System.Drawing.Size(440, 468)
        Me.ListMedLabo.TabIndex = 57
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.ListMed)
        Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame3.Location = New System.Drawing.Point(482, 9)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(457, 510)
        Me.Frame3.TabIndex = 49
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Liste des médecins dans Teltarex"
        '
        'ListMed
        '
        Me.ListMed.BackColor = System.Drawing.SystemColors.Window
        Me.ListMed.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListMed.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListMed.Enabled = False
        Me.ListMed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListMed.Location = New System.Drawing.Point(8, 24)
        Me.ListMed.Name = "ListMed"
        Me.ListMed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListMed.Size = New System.Drawing.Size(440, 472)
        Me.ListMed.TabIndex = 50
        '
        'annule_med
        '
        Me.annule_med.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annule_med.Location = New System.Drawing.Point(683, 524)
        Me.annule_med.Name = "annule_med"
        Me.annule_med.Size = New System.Drawing.Size(137, 33)
        Me.annule_med.TabIndex = 58
        Me.annule_med.Text = "Annuler"
        '
        'enr_med
        '
        Me.enr_med.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enr_med.Location = New System.Drawing.Point(523, 524)
        Me.enr_med.Name = "enr_med"
        Me.enr_med.Size = New System.Drawing.Size(137, 33)
        Me.enr_med.TabIndex = 59
        Me.enr_med.Text = "Enregistrer"
        '
        'supprime_med
        '
        Me.supprime_med.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.supprime_med.Location = New System.Drawing.Point(331, 524)
        Me.supprime_med.Name = "supprime_med"
        Me.supprime_med.Size = New System.Drawing.Size(137, 33)
        Me.supprime_med.TabIndex = 60
        Me.supprime_med.Text = "Supprimer"
        '
        'modif_med
        '
        Me.modif_med.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.modif_med.Location = New System.Drawing.Point(171, 524)
        Me.modif_med.Name = "modif_med"
        Me.modif_med.Size = New System.Drawing.Size(137, 33)
        Me.modif_med.TabIndex = 61
        Me.modif_med.Text = "Modifier"
        '
        '_SSTabHPRIM_TabPage4
        '
        Me._SSTabHPRIM_TabPage4.Controls.Add(Me.SSFrameParam)
        Me._SSTabHPRIM_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._SSTabHPRIM_TabPage4.Name = "_SSTabHPRIM_TabPage4"
        Me._SSTabHPRIM_TabPage4.Size = New System.Drawing.Size(961, 569)
        Me._SSTabHPRIM_TabPage4.TabIndex = 4
        Me._SSTabHPRIM_TabPage4.Text = "Paramètres"
        '
        'SSFrameParam
        '
        Me.SSFrameParam.Controls.Add(Me.Frame5)
        Me.SSFrameParam.Controls.Add(Me.SSFrame3)
        Me.SSFrameParam.Controls.Add(Me.SSFrameDirHPRIM)
        Me.SSFrameParam.Controls.Add(Me.SSFrameDirBioServ)
        Me.SSFrameParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSFrameParam.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrameParam.Location = New System.Drawing.Point(2, 0)
        Me.SSFrameParam.Name = "SSFrameParam"
        Me.SSFrameParam.Size = New System.Drawing.Size(956, 566)
        Me.SSFrameParam.TabIndex = 35
        Me.SSFrameParam.TabStop = False
        Me.SSFrameParam.Text = "Paramètres Divers"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.cbNomParDefaut)
        Me.Frame5.Controls.Add(Me.cbNonStructure)
        Me.Frame5.Controls.Add(Me.checkHPRIM)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(129, 260)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(671, 71)
        Me.Frame5.TabIndex = 40
        Me.Frame5.TabStop = False
        '
        'cbNomParDefaut
        '
        Me.cbNomParDefaut.BackColor = System.Drawing.SystemColors.Control
        Me.cbNomParDefaut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNomParDefaut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbNomParDefaut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbNomParDefaut.Location = New System.Drawing.Point(295, 18)
        Me.cbNomParDefaut.Name = "cbNomParDefaut"
        Me.cbNomParDefaut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbNomParDefaut.Size = New System.Drawing.Size(288, 19)
        Me.cbNomParDefaut.TabIndex = 43
        Me.cbNomParDefaut.Text = "Garder le nom de document par défaut"
        Me.cbNomParDefaut.UseVisualStyleBackColor = False
        '
        'cbNonStructure
        '
        Me.cbNonStructure.BackColor = System.Drawing.SystemColors.Control
        Me.cbNonStructure.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNonStructure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbNonStructure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbNonStructure.Location = New System.Drawing.Point(31, 18)
        Me.cbNonStructure.Name = "cbNonStructure"
        Me.cbNonStructure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbNonStructure.Size = New System.Drawing.Size(258, 19)
        Me.cbNonStructure.TabIndex = 42
        Me.cbNonStructure.Text = "insertion sous forme non structurée"
        Me.cbNonStructure.UseVisualStyleBackColor = False
        '
        'checkHPRIM
        '
        Me.checkHPRIM.BackColor = System.Drawing.SystemColors.Control
        Me.checkHPRIM.Checked = True
        Me.checkHPRIM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkHPRIM.Cursor = System.Windows.Forms.Cursors.Default
        Me.checkHPRIM.Enabled = False
        Me.checkHPRIM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkHPRIM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.checkHPRIM.Location = New System.Drawing.Point(31, 43)
        Me.checkHPRIM.Name = "checkHPRIM"
        Me.checkHPRIM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.checkHPRIM.Size = New System.Drawing.Size(253, 19)
        Me.checkHPRIM.TabIndex = 41
        Me.checkHPRIM.Text = "insertion automatique dans la base"
        Me.checkHPRIM.UseVisualStyleBackColor = False
        Me.checkHPRIM.Visible = False
        '
        'SSFrame3
        '
        Me.SSFrame3.Controls.Add(Me.Ch_SupprAllResults)
        Me.SSFrame3.Controls.Add(Me.dateMax)
        Me.SSFrame3.Controls.Add(Me.boutonSuppRes)
        Me.SSFrame3.Controls.Add(Me.Label8)
        Me.SSFrame3.Location = New System.Drawing.Point(131, 334)
        Me.SSFrame3.Name = "SSFrame3"
        Me.SSFrame3.Size = New System.Drawing.Size(669, 81)
        Me.SSFrame3.TabIndex = 36
        Me.SSFrame3.TabStop = False
        '
        'Ch_SupprAllResults
        '
        Me.Ch_SupprAllResults.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_SupprAllResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_SupprAllResults.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Ch_SupprAllResults.Location = New System.Drawing.Point(20, 56)
        Me.Ch_SupprAllResults.Name = "Ch_SupprAllResults"
        Me.Ch_SupprAllResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_SupprAllResults.Size = New System.Drawing.Size(221, 19)
        Me.Ch_SupprAllResults.TabIndex = 55
        Me.Ch_SupprAllResults.Text = "Supprimer tous les résultats"
        Me.Ch_SupprAllResults.UseVisualStyleBackColor = False
        '
        'dateMax
        '
        Me.dateMax.Location = New System.Drawing.Point(344, 32)
        Me.dateMax.Name = "dateMax"
        Me.dateMax.Size = New System.Drawing.Size(198, 22)
        Me.dateMax.TabIndex = 37
        '
        'boutonSuppRes
        '
        Me.boutonSuppRes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.boutonSuppRes.Location = New System.Drawing.Point(548, 30)
        Me.boutonSuppRes.Name = "boutonSuppRes"
        Me.boutonSuppRes.Size = New System.Drawing.Size(103, 27)
        Me.boutonSuppRes.TabIndex = 38
        Me.boutonSuppRes.Text = "Supprimer"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(20, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(317, 21)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Date des derniers résultats déjà traités à supprimer :"
        '
        'SSFrameDirHPRIM
        '
        Me.SSFrameDirHPRIM.Controls.Add(Me.cheminDossierHPRIM)
        Me.SSFrameDirHPRIM.Controls.Add(Me.boutonModifDirHPRIM)
        Me.SSFrameDirHPRIM.ForeColor = System.Drawing.Color.Black
        Me.SSFrameDirHPRIM.Location = New System.Drawing.Point(131, 104)
        Me.SSFrameDirHPRIM.Name = "SSFrameDirHPRIM"
        Me.SSFrameDirHPRIM.Size = New System.Drawing.Size(671, 63)
        Me.SSFrameDirHPRIM.TabIndex = 42
        Me.SSFrameDirHPRIM.TabStop = False
        Me.SSFrameDirHPRIM.Text = "Emplacement sur le disque des fichiers reçus en mode ""point à point"""
        '
        'cheminDossierHPRIM
        '
        Me.cheminDossierHPRIM.AcceptsReturn = True
        Me.cheminDossierHPRIM.BackColor = System.Drawing.Color.White
        Me.cheminDossierHPRIM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cheminDossierHPRIM.Enabled = False
        Me.cheminDossierHPRIM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cheminDossierHPRIM.Location = New System.Drawing.Point(14, 24)
        Me.cheminDossierHPRIM.MaxLength = 0
        Me.cheminDossierHPRIM.Name = "cheminDossierHPRIM"
        Me.cheminDossierHPRIM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cheminDossierHPRIM.Size = New System.Drawing.Size(539, 22)
        Me.cheminDossierHPRIM.TabIndex = 43
        '
        'boutonModifDirHPRIM
        '
        Me.boutonModifDirHPRIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.boutonModifDirHPRIM.Location = New System.Drawing.Point(568, 24)
        Me.boutonModifDirHPRIM.Name = "boutonModifDirHPRIM"
        Me.boutonModifDirHPRIM.Size = New System.Drawing.Size(89, 25)
        Me.boutonModifDirHPRIM.TabIndex = 44
        Me.boutonModifDirHPRIM.Text = "Modifier"
        '
        'SSFrameDirBioServ
        '
        Me.SSFrameDirBioServ.Controls.Add(Me.cheminDossierBioServ)
        Me.SSFrameDirBioServ.Controls.Add(Me.boutonModifDirBioServ)
        Me.SSFrameDirBioServ.ForeColor = System.Drawing.Color.Black
        Me.SSFrameDirBioServ.Location = New System.Drawing.Point(129, 180)
        Me.SSFrameDirBioServ.Name = "SSFrameDirBioServ"
        Me.SSFrameDirBioServ.Size = New System.Drawing.Size(671, 63)
        Me.SSFrameDirBioServ.TabIndex = 45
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
        Me.cheminDossierBioServ.Location = New System.Drawing.Point(16, 24)
        Me.cheminDossierBioServ.MaxLength = 0
        Me.cheminDossierBioServ.Name = "cheminDossierBioServ"
        Me.cheminDossierBioServ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cheminDossierBioServ.Size = New System.Drawing.Size(539, 22)
        Me.cheminDossierBioServ.TabIndex = 46
        '
        'boutonModifDirBioServ
        '
        Me.boutonModifDirBioServ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.boutonModifDirBioServ.Location = New System.Drawing.Point(568, 24)
        Me.boutonModifDirBioServ.Name = "boutonModifDirBioServ"
        Me.boutonModifDirBioServ.Size = New System.Drawing.Size(89, 25)
        Me.boutonModifDirBioServ.TabIndex = 47
        Me.boutonModifDirBioServ.Text = "Modifier"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(48, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(209, 25)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Liste des résultats"
        Me.Label1.Visible = False
        '
        'timer_attente
        '
        Me.timer_attente.Enabled = True
        Me.timer_attente.Interval = 500
        '
        'TimerHPRIM
        '
        Me.TimerHPRIM.Enabled = True
        Me.TimerHPRIM.Interval = 2000
        '
        'ImListeSmIcons
        '
        Me.ImListeSmIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImListeSmIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImListeSmIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'ImListeIcons
        '
        Me.ImListeIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImListeIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImListeIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'DialSaveFichSave
        '
        Me.DialSaveFichSave.Filter = "Fichiers HPRIM Médecins non brouillés (*.hpm)|*.hpm|Fichiers HPRIM  Médecins brou" & _
                                     "illés (*.hpb)|*.hpb"
        '
        'im_attente
        '
        Me.im_attente.Cursor = System.Windows.Forms.Cursors.Default
        Me.im_attente.Location = New System.Drawing.Point(506, 16)
        Me.im_attente.Name = "im_attente"
        Me.im_attente.Size = New System.Drawing.Size(39, 39)
        Me.im_attente.TabIndex = 78
        Me.im_attente.TabStop = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(24, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 79
        Me.Image1.TabStop = False
        '
        '_pict_timer_1
        '
        Me._pict_timer_1.BackColor = System.Drawing.SystemColors.Control
        Me._pict_timer_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._pict_timer_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._pict_timer_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._pict_timer_1.Image = CType(resources.GetObject("_pict_timer_1.Image"), System.Drawing.Image)
        Me._pict_timer_1.Location = New System.Drawing.Point(107, 699)
        Me._pict_timer_1.Name = "_pict_timer_1"
        Me._pict_timer_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pict_timer_1.Size = New System.Drawing.Size(27, 29)
        Me._pict_timer_1.TabIndex = 54
        Me._pict_timer_1.TabStop = False
        Me._pict_timer_1.Visible = False
        '
        '_pict_timer_0
        '
        Me._pict_timer_0.BackColor = System.Drawing.SystemColors.Control
        Me._pict_timer_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._pict_timer_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._pict_timer_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._pict_timer_0.Image = CType(resources.GetObject("_pict_timer_0.Image"), System.Drawing.Image)
        Me._pict_timer_0.Location = New System.Drawing.Point(59, 701)
        Me._pict_timer_0.Name = "_pict_timer_0"
        Me._pict_timer_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pict_timer_0.Size = New System.Drawing.Size(27, 27)
        Me._pict_timer_0.TabIndex = 53
        Me._pict_timer_0.TabStop = False
        Me._pict_timer_0.Visible = False
        '
        '_PictureSort_1
        '
        Me._PictureSort_1.BackColor = System.Drawing.SystemColors.Control
        Me._PictureSort_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._PictureSort_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._PictureSort_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._PictureSort_1.Image = CType(resources.GetObject("_PictureSort_1.Image"), System.Drawing.Image)
        Me._PictureSort_1.Location = New System.Drawing.Point(667, 673)
        Me._PictureSort_1.Name = "_PictureSort_1"
        Me._PictureSort_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PictureSort_1.Size = New System.Drawing.Size(53, 53)
        Me._PictureSort_1.TabIndex = 52
        Me._PictureSort_1.TabStop = False
        Me._PictureSort_1.Visible = False
        '
        '_PictureSort_0
        '
        Me._PictureSort_0.BackColor = System.Drawing.SystemColors.Control
        Me._PictureSort_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._PictureSort_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._PictureSort_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._PictureSort_0.Image = CType(resources.GetObject("_PictureSort_0.Image"), System.Drawing.Image)
        Me._PictureSort_0.Location = New System.Drawing.Point(613, 673)
        Me._PictureSort_0.Name = "_PictureSort_0"
        Me._PictureSort_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PictureSort_0.Size = New System.Drawing.Size(53, 53)
        Me._PictureSort_0.TabIndex = 51
        Me._PictureSort_0.TabStop = False
        Me._PictureSort_0.Visible = False
        '
        '_Picture1_7
        '
        Me._Picture1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_7.Image = CType(resources.GetObject("_Picture1_7.Image"), System.Drawing.Image)
        Me._Picture1_7.Location = New System.Drawing.Point(537, 673)
        Me._Picture1_7.Name = "_Picture1_7"
        Me._Picture1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_7.Size = New System.Drawing.Size(53, 53)
        Me._Picture1_7.TabIndex = 34
        Me._Picture1_7.TabStop = False
        Me._Picture1_7.Visible = False
        '
        '_Picture1_6
        '
        Me._Picture1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_6.Image = CType(resources.GetObject("_Picture1_6.Image"), System.Drawing.Image)
        Me._Picture1_6.Location = New System.Drawing.Point(483, 673)
        Me._Picture1_6.Name = "_Picture1_6"
        Me._Picture1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_6.Size = New System.Drawing.Size(53, 53)
        Me._Picture1_6.TabIndex = 33
        Me._Picture1_6.TabStop = False
        Me._Picture1_6.Visible = False
        '
        '_Picture1_5
        '
        Me._Picture1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_5.Image = CType(resources.GetObject("_Picture1_5.Image"), System.Drawing.Image)
        Me._Picture1_5.Location = New System.Drawing.Point(429, 673)
        Me._Picture1_5.Name = "_Picture1_5"
        Me._Picture1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_5.Size = New System.Drawing.Size(53, 53)
        Me._Picture1_5.TabIndex = 32
        Me._Picture1_5.TabStop = False
        Me._Picture1_5.Visible = False
        '
        '_Picture1_4
        '
        Me._Picture1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_4.Image = CType(resources.GetObject("_Picture1_4.Image"), System.Drawing.Image)
        Me._Picture1_4.Location = New System.Drawing.Point(329, 673)
        Me._Picture1_4.Name = "_Picture1_4"
        Me._Picture1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_4.Size = New System.Drawing.Size(53, 53)
        Me._Picture1_4.TabIndex = 31
        Me._Picture1_4.TabStop = False
        Me._Picture1_4.Visible = False
        '
        '_Picture1_3
        '
        Me._Picture1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_3.Image = CType(resources.GetObject("_Picture1_3.Image"), System.Drawing.Image)
        Me._Picture1_3.Location = New System.Drawing.Point(385, 673)
        Me._Picture1_3.Name = "_Picture1_3"
        Me._Picture1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_3.Size = New System.Drawing.Size(53, 53)
        Me._Picture1_3.TabIndex = 30
        Me._Picture1_3.TabStop = False
        Me._Picture1_3.Visible = False
        '
        '_Picture1_2
        '
        Me._Picture1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_2.Image = CType(resources.GetObject("_Picture1_2.Image"), System.Drawing.Image)
        Me._Picture1_2.Location = New System.Drawing.Point(217, 673)
        Me._Picture1_2.Name = "_Picture1_2"
        Me._Picture1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_2.Size = New System.Drawing.Size(53, 53)
        Me._Picture1_2.TabIndex = 29
        Me._Picture1_2.TabStop = False
        Me._Picture1_2.Visible = False
        '
        '_Picture1_1
        '
        Me._Picture1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_1.Image = CType(resources.GetObject("_Picture1_1.Image"), System.Drawing.Image)
        Me._Picture1_1.Location = New System.Drawing.Point(273, 673)
        Me._Picture1_1.Name = "_Picture1_1"
        Me._Picture1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_1.Size = New System.Drawing.Size(53, 53)
        Me._Picture1_1.TabIndex = 28
        Me._Picture1_1.TabStop = False
        Me._Picture1_1.Visible = False
        '
        '_Picture1_0
        '
        Me._Picture1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Picture1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Picture1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Picture1_0.Image = CType(resources.GetObject("_Picture1_0.Image"), System.Drawing.Image)
        Me._Picture1_0.Location = New System.Drawing.Point(159, 673)
        Me._Picture1_0.Name = "_Picture1_0"
        Me._Picture1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_0.Size = New System.Drawing.Size(53, 53)
        Me._Picture1_0.TabIndex = 27
        Me._Picture1_0.TabStop = False
        Me._Picture1_0.Visible = False
        '
        'frmHPRIM2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me._pict_timer_1)
        Me.Controls.Add(Me._pict_timer_0)
        Me.Controls.Add(Me._PictureSort_1)
        Me.Controls.Add(Me._PictureSort_0)
        Me.Controls.Add(Me._Picture1_7)
        Me.Controls.Add(Me._Picture1_6)
        Me.Controls.Add(Me._Picture1_5)
        Me.Controls.Add(Me._Picture1_4)
        Me.Controls.Add(Me._Picture1_3)
        Me.Controls.Add(Me._Picture1_2)
        Me.Controls.Add(Me._Picture1_1)
        Me.Controls.Add(Me._Picture1_0)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmHPRIM2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestion HPRIM"
        Me.TopMost = True
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.lmessage.ResumeLayout(False)
        Me.SSPanel1.ResumeLayout(False)
        Me.SSTabHPRIM.ResumeLayout(False)
        Me._SSTabHPRIM_TabPage0.ResumeLayout(False)
        Me.SSFrameListResult.ResumeLayout(False)
        Me._SSTabHPRIM_TabPage1.ResumeLayout(False)
        Me.SSFrameListVarHPRIM.ResumeLayout(False)
        Me.SSFrame5.ResumeLayout(False)
        Me.SSFramevaraltyse.ResumeLayout(False)
        Me._SSTabHPRIM_TabPage2.ResumeLayout(False)
        Me.SSFrame4.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me._SSTabHPRIM_TabPage3.ResumeLayout(False)
        Me.SSFrame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me._SSTabHPRIM_TabPage4.ResumeLayout(False)
        Me.SSFrameParam.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.SSFrame3.ResumeLayout(False)
        Me.SSFrameDirHPRIM.ResumeLayout(False)
        Me.SSFrameDirHPRIM.PerformLayout()
        Me.SSFrameDirBioServ.ResumeLayout(False)
        Me.SSFrameDirBioServ.PerformLayout()
        CType(Me.im_attente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pict_timer_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pict_timer_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PictureSort_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PictureSort_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture1_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region 
End Class
