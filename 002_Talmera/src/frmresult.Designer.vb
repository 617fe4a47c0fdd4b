<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmResult
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents SSCheckTraite As System.Windows.Forms.CheckBox
    Public DialSaveFichSave As System.Windows.Forms.SaveFileDialog
    Public DialSaveFichPrint As System.Windows.Forms.PrintDialog
    Public WithEvents boutonRetour As System.Windows.Forms.Button
    Public WithEvents _SSChoixSauve_0 As System.Windows.Forms.CheckBox
    Public WithEvents _SSChoixSauve_1 As System.Windows.Forms.CheckBox
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents boutonFermer As System.Windows.Forms.Button
    Public WithEvents boutonSuiv As System.Windows.Forms.Button
    Public WithEvents boutonPrec As System.Windows.Forms.Button
    Public WithEvents boutonContinue As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents boutonImprimer As System.Windows.Forms.Button
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents boutonVueTexte As System.Windows.Forms.Button
    Public WithEvents LabelNumPr As System.Windows.Forms.Label
    Public WithEvents labelInfo As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents SSPanel1 As System.Windows.Forms.Panel
    'NOTE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResult))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSPanel1 = New System.Windows.Forms.Panel()
        Me.SSCheckTraite = New System.Windows.Forms.CheckBox()
        Me.boutonRetour = New System.Windows.Forms.Button()
        Me.SSFrame1 = New System.Windows.Forms.GroupBox()
        Me._SSChoixSauve_0 = New System.Windows.Forms.CheckBox()
        Me._SSChoixSauve_1 = New System.Windows.Forms.CheckBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.boutonFermer = New System.Windows.Forms.Button()
        Me.boutonSuiv = New System.Windows.Forms.Button()
        Me.boutonPrec = New System.Windows.Forms.Button()
        Me.boutonContinue = New System.Windows.Forms.Button()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.boutonImprimer = New System.Windows.Forms.Button()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.boutonVueTexte = New System.Windows.Forms.Button()
        Me.LabelNumPr = New System.Windows.Forms.Label()
        Me.labelInfo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DialSaveFichSave = New System.Windows.Forms.SaveFileDialog()
        Me.DialSaveFichPrint = New System.Windows.Forms.PrintDialog()
        Me.SSPanel1.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.Controls.Add(Me.SSCheckTraite)
        Me.SSPanel1.Controls.Add(Me.boutonRetour)
        Me.SSPanel1.Controls.Add(Me.SSFrame1)
        Me.SSPanel1.Controls.Add(Me.Text2)
        Me.SSPanel1.Controls.Add(Me.Text3)
        Me.SSPanel1.Controls.Add(Me.Text4)
        Me.SSPanel1.Controls.Add(Me.Text5)
        Me.SSPanel1.Controls.Add(Me.Text6)
        Me.SSPanel1.Controls.Add(Me.Text7)
        Me.SSPanel1.Controls.Add(Me.Text8)
        Me.SSPanel1.Controls.Add(Me.Text10)
        Me.SSPanel1.Controls.Add(Me.Text11)
        Me.SSPanel1.Controls.Add(Me.Text12)
        Me.SSPanel1.Controls.Add(Me.Text13)
        Me.SSPanel1.Controls.Add(Me.Text14)
        Me.SSPanel1.Controls.Add(Me.boutonFermer)
        Me.SSPanel1.Controls.Add(Me.boutonSuiv)
        Me.SSPanel1.Controls.Add(Me.boutonPrec)
        Me.SSPanel1.Controls.Add(Me.boutonContinue)
        Me.SSPanel1.Controls.Add(Me.Text1)
        Me.SSPanel1.Controls.Add(Me.Text9)
        Me.SSPanel1.Controls.Add(Me.boutonImprimer)
        Me.SSPanel1.Controls.Add(Me.Combo1)
        Me.SSPanel1.Controls.Add(Me.boutonVueTexte)
        Me.SSPanel1.Controls.Add(Me.LabelNumPr)
        Me.SSPanel1.Controls.Add(Me.labelInfo)
        Me.SSPanel1.Controls.Add(Me.Label2)
        Me.SSPanel1.Controls.Add(Me.Label3)
        Me.SSPanel1.Controls.Add(Me.Label4)
        Me.SSPanel1.Controls.Add(Me.Label5)
        Me.SSPanel1.Controls.Add(Me.Label6)
        Me.SSPanel1.Controls.Add(Me.Label7)
        Me.SSPanel1.Controls.Add(Me.Label8)
        Me.SSPanel1.Controls.Add(Me.Label10)
        Me.SSPanel1.Controls.Add(Me.Label11)
        Me.SSPanel1.Controls.Add(Me.Label12)
        Me.SSPanel1.Controls.Add(Me.Label13)
        Me.SSPanel1.Controls.Add(Me.Label14)
        Me.SSPanel1.Controls.Add(Me.Label1)
        Me.SSPanel1.Controls.Add(Me.Label9)
        Me.SSPanel1.Location = New System.Drawing.Point(0, 0)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(625, 478)
        Me.SSPanel1.TabIndex = 0
        '
        'SSCheckTraite
        '
        Me.SSCheckTraite.Location = New System.Drawing.Point(32, 425)
        Me.SSCheckTraite.Name = "SSCheckTraite"
        Me.SSCheckTraite.Size = New System.Drawing.Size(91, 17)
        Me.SSCheckTraite.TabIndex = 41
        Me.SSCheckTraite.Text = "Traité"
        '
        'boutonRetour
        '
        Me.boutonRetour.Location = New System.Drawing.Point(480, 416)
        Me.boutonRetour.Name = "boutonRetour"
        Me.boutonRetour.Size = New System.Drawing.Size(121, 33)
        Me.boutonRetour.TabIndex = 38
        Me.boutonRetour.Text = "Retour"
        '
        'SSFrame1
        '
        Me.SSFrame1.Controls.Add(Me._SSChoixSauve_0)
        Me.SSFrame1.Controls.Add(Me._SSChoixSauve_1)
        Me.SSFrame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SSFrame1.Location = New System.Drawing.Point(24, 344)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(377, 57)
        Me.SSFrame1.TabIndex = 35
        Me.SSFrame1.TabStop = False
        Me.SSFrame1.Text = "Type de sauvegarde"
        '
        '_SSChoixSauve_0
        '
        Me._SSChoixSauve_0.ForeColor = System.Drawing.Color.Black
        Me._SSChoixSauve_0.Location = New System.Drawing.Point(32, 24)
        Me._SSChoixSauve_0.Name = "_SSChoixSauve_0"
        Me._SSChoixSauve_0.Size = New System.Drawing.Size(137, 17)
        Me._SSChoixSauve_0.TabIndex = 36
        Me._SSChoixSauve_0.Text = "Fichier resultat .."
        '
        '_SSChoixSauve_1
        '
        Me._SSChoixSauve_1.ForeColor = System.Drawing.Color.Black
        Me._SSChoixSauve_1.Location = New System.Drawing.Point(200, 24)
        Me._SSChoixSauve_1.Name = "_SSChoixSauve_1"
        Me._SSChoixSauve_1.Size = New System.Drawing.Size(145, 17)
        Me._SSChoixSauve_1.TabIndex = 37
        Me._SSChoixSauve_1.Text = "Base de données"
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Enabled = False
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(24, 72)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(177, 20)
        Me.Text2.TabIndex = 17
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Enabled = False
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(24, 216)
        Me.Text3.MaxLength = 0
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(177, 20)
        Me.Text3.TabIndex = 16
        Me.Text3.Visible = False
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Enabled = False
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(24, 296)
        Me.Text4.MaxLength = 0
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(177, 20)
        Me.Text4.TabIndex = 15
        Me.Text4.Visible = False
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Enabled = False
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(224, 72)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(177, 20)
        Me.Text5.TabIndex = 14
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.Enabled = False
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(224, 144)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(177, 20)
        Me.Text6.TabIndex = 13
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Enabled = False
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(224, 216)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(177, 20)
        Me.Text7.TabIndex = 12
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Enabled = False
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(224, 296)
        Me.Text8.MaxLength = 0
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(177, 20)
        Me.Text8.TabIndex = 11
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Enabled = False
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(224, 360)
        Me.Text10.MaxLength = 0
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(177, 20)
        Me.Text10.TabIndex = 9
        Me.Text10.Visible = False
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Enabled = False
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(424, 72)
        Me.Text11.MaxLength = 0
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(177, 20)
        Me.Text11.TabIndex = 8
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Enabled = False
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(424, 144)
        Me.Text12.MaxLength = 0
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(177, 20)
        Me.Text12.TabIndex = 7
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Enabled = False
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(424, 216)
        Me.Text13.MaxLength = 0
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(177, 20)
        Me.Text13.TabIndex = 6
        '
        'Text14
        '
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.Enabled = False
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(424, 296)
        Me.Text14.MaxLength = 0
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(177, 20)
        Me.Text14.TabIndex = 5
        '
        'boutonFermer
        '
        Me.boutonFermer.Location = New System.Drawing.Point(480, 416)
        Me.boutonFermer.Name = "boutonFermer"
        Me.boutonFermer.Size = New System.Drawing.Size(121, 33)
        Me.boutonFermer.TabIndex = 1
        '
        'boutonSuiv
        '
        Me.boutonSuiv.Location = New System.Drawing.Point(112, 104)
        Me.boutonSuiv.Name = "boutonSuiv"
        Me.boutonSuiv.Size = New System.Drawing.Size(89, 33)
        Me.boutonSuiv.TabIndex = 2
        Me.boutonSuiv.Text = "Suiv >>"
        '
        'boutonPrec
        '
        Me.boutonPrec.Location = New System.Drawing.Point(24, 104)
        Me.boutonPrec.Name = "boutonPrec"
        Me.boutonPrec.Size = New System.Drawing.Size(81, 33)
        Me.boutonPrec.TabIndex = 3
        Me.boutonPrec.Text = "<< Prec."
        '
        'boutonContinue
        '
        Me.boutonContinue.Location = New System.Drawing.Point(312, 416)
        Me.boutonContinue.Name = "boutonContinue"
        Me.boutonContinue.Size = New System.Drawing.Size(121, 33)
        Me.boutonContinue.TabIndex = 33
        Me.boutonContinue.Text = "Continuer"
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Enabled = False
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(24, 360)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(177, 20)
        Me.Text1.TabIndex = 18
        Me.Text1.Visible = False
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Enabled = False
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(24, 144)
        Me.Text9.MaxLength = 0
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(177, 20)
        Me.Text9.TabIndex = 10
        Me.Text9.Visible = False
        '
        'boutonImprimer
        '
        Me.boutonImprimer.Location = New System.Drawing.Point(144, 416)
        Me.boutonImprimer.Name = "boutonImprimer"
        Me.boutonImprimer.Size = New System.Drawing.Size(121, 33)
        Me.boutonImprimer.TabIndex = 39
        Me.boutonImprimer.Text = "Imprimer"
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(304, 416)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(105, 21)
        Me.Combo1.TabIndex = 4
        Me.Combo1.Text = "Combo1"
        Me.Combo1.Visible = False
        '
        'boutonVueTexte
        '
        Me.boutonVueTexte.Location = New System.Drawing.Point(480, 360)
        Me.boutonVueTexte.Name = "boutonVueTexte"
        Me.boutonVueTexte.Size = New System.Drawing.Size(81, 33)
        Me.boutonVueTexte.TabIndex = 42
        Me.boutonVueTexte.Text = "Vue Texte"
        '
        'LabelNumPr
        '
        Me.LabelNumPr.BackColor = System.Drawing.Color.Transparent
        Me.LabelNumPr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelNumPr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelNumPr.Location = New System.Drawing.Point(560, 16)
        Me.LabelNumPr.Name = "LabelNumPr"
        Me.LabelNumPr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelNumPr.Size = New System.Drawing.Size(51, 17)
        Me.LabelNumPr.TabIndex = 40
        Me.LabelNumPr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelInfo
        '
        Me.labelInfo.BackColor = System.Drawing.Color.Transparent
        Me.labelInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.labelInfo.Location = New System.Drawing.Point(24, 16)
        Me.labelInfo.Name = "labelInfo"
        Me.labelInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelInfo.Size = New System.Drawing.Size(533, 17)
        Me.labelInfo.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(24, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(169, 17)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Libellé de l'analyse"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(24, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(169, 17)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Code de l'analyse"
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(24, 272)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(169, 17)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Type de résultat"
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(224, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(169, 17)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Résultat 1"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(224, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(177, 17)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Unité 1"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(224, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(177, 17)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Valeur normale inférieure 1"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(224, 272)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(177, 17)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Valeur normale supérieure 1"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(224, 336)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(177, 17)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Statut du résultat"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(424, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(177, 17)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Résultat 2"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(424, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(177, 17)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Unité 2"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(424, 192)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(177, 17)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "Valeur normale inférieure 2"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(424, 272)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(177, 17)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Valeur normale supérieure 2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(24, 336)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(177, 17)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Type de segment"
        Me.Label1.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(24, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(177, 17)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Indicateur d'anormalité"
        Me.Label9.Visible = False
        '
        'DialSaveFichSave
        '
        Me.DialSaveFichSave.Filter = "Fichiers HPRIM Médecins non brouillés (*.hpm)|*.hpm|Fichiers HPRIM  Médecins bro" &
    "uillés (*.hpb)|*.hpb"
        '
        'frmResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(626, 479)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(11, 30)
        Me.Name = "frmResult"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Résultats"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SSPanel1.ResumeLayout(False)
        Me.SSPanel1.PerformLayout()
        Me.SSFrame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
