<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DMTinterface
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DMTinterface))
        Me.btnTransmettre = New System.Windows.Forms.Button()
        Me.btnAnnuler = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Check_Info = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtNIRBeneficiaire = New System.Windows.Forms.TextBox()
        Me.TxtPrenomBeneficiaire = New System.Windows.Forms.TextBox()
        Me.TxtNomBeneficiaire = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtNIRAssure = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtPrenomAssure = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtNomAssure = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Check_Confirm = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TxtNIRMedecin = New System.Windows.Forms.TextBox()
        Me.TxtPrenomMedecin = New System.Windows.Forms.TextBox()
        Me.TxtNomMedecin = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FichierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RapportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AProposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnTransmettre
        '
        Me.btnTransmettre.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnTransmettre.CausesValidation = False
        Me.btnTransmettre.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnTransmettre.Enabled = False
        Me.btnTransmettre.Location = New System.Drawing.Point(416, 564)
        Me.btnTransmettre.Name = "btnTransmettre"
        Me.btnTransmettre.Size = New System.Drawing.Size(127, 33)
        Me.btnTransmettre.TabIndex = 3
        Me.btnTransmettre.Text = "Transmettre"
        Me.btnTransmettre.UseVisualStyleBackColor = True
        '
        'btnAnnuler
        '
        Me.btnAnnuler.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnAnnuler.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnAnnuler.Location = New System.Drawing.Point(286, 564)
        Me.btnAnnuler.Name = "btnAnnuler"
        Me.btnAnnuler.Size = New System.Drawing.Size(124, 32)
        Me.btnAnnuler.TabIndex = 4
        Me.btnAnnuler.Text = "Annuler"
        Me.btnAnnuler.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(21, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(838, 203)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Important"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox1.Location = New System.Drawing.Point(0, 19)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(826, 178)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'Check_Info
        '
        Me.Check_Info.AutoSize = True
        Me.Check_Info.Location = New System.Drawing.Point(14, 490)
        Me.Check_Info.Name = "Check_Info"
        Me.Check_Info.Size = New System.Drawing.Size(15, 14)
        Me.Check_Info.TabIndex = 2
        Me.Check_Info.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtNIRBeneficiaire)
        Me.GroupBox2.Controls.Add(Me.TxtPrenomBeneficiaire)
        Me.GroupBox2.Controls.Add(Me.TxtNomBeneficiaire)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TxtNIRAssure)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TxtPrenomAssure)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TxtNomAssure)
        Me.GroupBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(20, 253)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(838, 118)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Identification de l'assuré(e) et du bénéficiaire"
        '
        'TxtNIRBeneficiaire
        '
        Me.TxtNIRBeneficiaire.Location = New System.Drawing.Point(239, 85)
        Me.TxtNIRBeneficiaire.Name = "TxtNIRBeneficiaire"
        Me.TxtNIRBeneficiaire.ReadOnly = True
        Me.TxtNIRBeneficiaire.Size = New System.Drawing.Size(165, 20)
        Me.TxtNIRBeneficiaire.TabIndex = 16
        Me.TxtNIRBeneficiaire.TabStop = False
        '
        'TxtPrenomBeneficiaire
        '
        Me.TxtPrenomBeneficiaire.Location = New System.Drawing.Point(239, 51)
        Me.TxtPrenomBeneficiaire.Name = "TxtPrenomBeneficiaire"
        Me.TxtPrenomBeneficiaire.ReadOnly = True
        Me.TxtPrenomBeneficiaire.Size = New System.Drawing.Size(165, 20)
        Me.TxtPrenomBeneficiaire.TabIndex = 15
        Me.TxtPrenomBeneficiaire.TabStop = False
        '
        'TxtNomBeneficiaire
        '
        Me.TxtNomBeneficiaire.Location = New System.Drawing.Point(239, 22)
        Me.TxtNomBeneficiaire.Name = "TxtNomBeneficiaire"
        Me.TxtNomBeneficiaire.ReadOnly = True
        Me.TxtNomBeneficiaire.Size = New System.Drawing.Size(165, 20)
        Me.TxtNomBeneficiaire.TabIndex = 14
        Me.TxtNomBeneficiaire.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(145, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "NIR"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(145, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Prénom"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(145, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Nom"
        '
        'TxtNIRAssure
        '
        Me.TxtNIRAssure.Location = New System.Drawing.Point(637, 85)
        Me.TxtNIRAssure.Name = "TxtNIRAssure"
        Me.TxtNIRAssure.ReadOnly = True
        Me.TxtNIRAssure.Size = New System.Drawing.Size(165, 20)
        Me.TxtNIRAssure.TabIndex = 10
        Me.TxtNIRAssure.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = ". Le bénéficiaire"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(541, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Nom"
        '
        'TxtPrenomAssure
        '
        Me.TxtPrenomAssure.Location = New System.Drawing.Point(635, 51)
        Me.TxtPrenomAssure.Name = "TxtPrenomAssure"
        Me.TxtPrenomAssure.ReadOnly = True
        Me.TxtPrenomAssure.Size = New System.Drawing.Size(165, 20)
        Me.TxtPrenomAssure.TabIndex = 9
        Me.TxtPrenomAssure.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(446, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = ". L'assuré(e)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(541, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Prénom"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(541, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "NIR"
        '
        'TxtNomAssure
        '
        Me.TxtNomAssure.Location = New System.Drawing.Point(635, 22)
        Me.TxtNomAssure.Name = "TxtNomAssure"
        Me.TxtNomAssure.ReadOnly = True
        Me.TxtNomAssure.Size = New System.Drawing.Size(165, 20)
        Me.TxtNomAssure.TabIndex = 8
        Me.TxtNomAssure.TabStop = False
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox9.Location = New System.Drawing.Point(41, 523)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(761, 19)
        Me.TextBox9.TabIndex = 2
        Me.TextBox9.TabStop = False
        Me.TextBox9.Text = "J'ai informé mon patient de la réalisation de la présente déclaration par mes soi" &
    "ns et il est averti qu'il peut modifier son choix à tout moment."
        '
        'TextBox10
        '
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox10.Location = New System.Drawing.Point(41, 481)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(761, 54)
        Me.TextBox10.TabIndex = 1
        Me.TextBox10.TabStop = False
        Me.TextBox10.Text = resources.GetString("TextBox10.Text")
        '
        'Check_Confirm
        '
        Me.Check_Confirm.AutoSize = True
        Me.Check_Confirm.Location = New System.Drawing.Point(14, 521)
        Me.Check_Confirm.Name = "Check_Confirm"
        Me.Check_Confirm.Size = New System.Drawing.Size(15, 14)
        Me.Check_Confirm.TabIndex = 1
        Me.Check_Confirm.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxtNIRMedecin)
        Me.GroupBox3.Controls.Add(Me.TxtPrenomMedecin)
        Me.GroupBox3.Controls.Add(Me.TxtNomMedecin)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(14, 379)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(838, 96)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Identification du médecin traitant"
        '
        'TxtNIRMedecin
        '
        Me.TxtNIRMedecin.Location = New System.Drawing.Point(231, 47)
        Me.TxtNIRMedecin.Name = "TxtNIRMedecin"
        Me.TxtNIRMedecin.ReadOnly = True
        Me.TxtNIRMedecin.Size = New System.Drawing.Size(167, 20)
        Me.TxtNIRMedecin.TabIndex = 5
        Me.TxtNIRMedecin.TabStop = False
        '
        'TxtPrenomMedecin
        '
        Me.TxtPrenomMedecin.Location = New System.Drawing.Point(478, 22)
        Me.TxtPrenomMedecin.Name = "TxtPrenomMedecin"
        Me.TxtPrenomMedecin.ReadOnly = True
        Me.TxtPrenomMedecin.Size = New System.Drawing.Size(167, 20)
        Me.TxtPrenomMedecin.TabIndex = 4
        Me.TxtPrenomMedecin.TabStop = False
        '
        'TxtNomMedecin
        '
        Me.TxtNomMedecin.Location = New System.Drawing.Point(231, 22)
        Me.TxtNomMedecin.Name = "TxtNomMedecin"
        Me.TxtNomMedecin.ReadOnly = True
        Me.TxtNomMedecin.Size = New System.Drawing.Size(167, 20)
        Me.TxtNomMedecin.TabIndex = 3
        Me.TxtNomMedecin.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(37, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(143, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Numéro d'assurance maladie"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(416, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Prénom"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(37, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Nom"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FichierToolStripMenuItem, Me.EditionToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(869, 24)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FichierToolStripMenuItem
        '
        Me.FichierToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuitterToolStripMenuItem})
        Me.FichierToolStripMenuItem.Name = "FichierToolStripMenuItem"
        Me.FichierToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.FichierToolStripMenuItem.Text = "Fichier"
        '
        'QuitterToolStripMenuItem
        '
        Me.QuitterToolStripMenuItem.Name = "QuitterToolStripMenuItem"
        Me.QuitterToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.QuitterToolStripMenuItem.Text = "Quitter"
        '
        'EditionToolStripMenuItem
        '
        Me.EditionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RapportToolStripMenuItem})
        Me.EditionToolStripMenuItem.Name = "EditionToolStripMenuItem"
        Me.EditionToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.EditionToolStripMenuItem.Text = "Edition"
        '
        'RapportToolStripMenuItem
        '
        Me.RapportToolStripMenuItem.Name = "RapportToolStripMenuItem"
        Me.RapportToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.RapportToolStripMenuItem.Text = "rapport"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AProposToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'AProposToolStripMenuItem
        '
        Me.AProposToolStripMenuItem.Name = "AProposToolStripMenuItem"
        Me.AProposToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.AProposToolStripMenuItem.Text = "A propos"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 581)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 1
        '
        'DMTinterface
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(869, 604)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Check_Info)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnAnnuler)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnTransmettre)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Check_Confirm)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "DMTinterface"
        Me.Text = " "
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnTransmettre As Button
    Friend WithEvents btnAnnuler As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Check_Info As CheckBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Check_Confirm As CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtNIRAssure As TextBox
    Friend WithEvents TxtPrenomAssure As TextBox
    Friend WithEvents TxtNomAssure As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents TxtNIRMedecin As TextBox
    Friend WithEvents TxtPrenomMedecin As TextBox
    Friend WithEvents TxtNomMedecin As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FichierToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QuitterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents AProposToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RapportToolStripMenuItem As ToolStripMenuItem

    Friend WithEvents TxtNIRBeneficiaire As TextBox
    Friend WithEvents TxtPrenomBeneficiaire As TextBox
    Friend WithEvents TxtNomBeneficiaire As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label1 As Label
End Class
