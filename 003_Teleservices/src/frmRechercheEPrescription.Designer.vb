<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRechercheEPrescription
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
        Me.btRechercherPrescription = New System.Windows.Forms.Button()
        Me.btConsulterPrescription = New System.Windows.Forms.Button()
        Me.ListePrescriptions = New System.Windows.Forms.ListView()
        Me.btQrCode = New System.Windows.Forms.Button()
        Me.tbEpresc = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateFin = New System.Windows.Forms.DateTimePicker()
        Me.DateDebut = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbTypePresc = New System.Windows.Forms.ComboBox()
        Me.cbSousTypePrescription = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbBeneficiaire = New System.Windows.Forms.TextBox()
        Me.tbOuvrantDroit = New System.Windows.Forms.TextBox()
        Me.tbRang = New System.Windows.Forms.TextBox()
        Me.tbDateNaissance = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbTypeDate = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btRechercherPrescription
        '
        Me.btRechercherPrescription.Location = New System.Drawing.Point(12, 125)
        Me.btRechercherPrescription.Name = "btRechercherPrescription"
        Me.btRechercherPrescription.Size = New System.Drawing.Size(255, 34)
        Me.btRechercherPrescription.TabIndex = 0
        Me.btRechercherPrescription.Text = "Rechercher les ePrescriptions"
        Me.btRechercherPrescription.UseVisualStyleBackColor = True
        '
        'btConsulterPrescription
        '
        Me.btConsulterPrescription.Location = New System.Drawing.Point(287, 331)
        Me.btConsulterPrescription.Name = "btConsulterPrescription"
        Me.btConsulterPrescription.Size = New System.Drawing.Size(123, 60)
        Me.btConsulterPrescription.TabIndex = 1
        Me.btConsulterPrescription.Text = "Consulter ePrescription"
        Me.btConsulterPrescription.UseVisualStyleBackColor = True
        '
        'ListePrescriptions
        '
        Me.ListePrescriptions.Location = New System.Drawing.Point(12, 171)
        Me.ListePrescriptions.Name = "ListePrescriptions"
        Me.ListePrescriptions.Size = New System.Drawing.Size(255, 225)
        Me.ListePrescriptions.TabIndex = 3
        Me.ListePrescriptions.UseCompatibleStateImageBehavior = False
        '
        'btQrCode
        '
        Me.btQrCode.Location = New System.Drawing.Point(287, 162)
        Me.btQrCode.Name = "btQrCode"
        Me.btQrCode.Size = New System.Drawing.Size(122, 34)
        Me.btQrCode.TabIndex = 4
        Me.btQrCode.Text = "Lecture QRCode"
        Me.btQrCode.UseVisualStyleBackColor = True
        '
        'tbEpresc
        '
        Me.tbEpresc.Location = New System.Drawing.Point(287, 234)
        Me.tbEpresc.Name = "tbEpresc"
        Me.tbEpresc.Size = New System.Drawing.Size(122, 20)
        Me.tbEpresc.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(284, 209)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Identifiant ePrescription : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(284, 274)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Date ePrescription : "
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(284, 300)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(109, 13)
        Me.lblDate.TabIndex = 8
        Me.lblDate.Text = "                                  "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(136, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Fin"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Debut"
        '
        'DateFin
        '
        Me.DateFin.CustomFormat = "dd/MM/yyyy"
        Me.DateFin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateFin.Location = New System.Drawing.Point(164, 30)
        Me.DateFin.Name = "DateFin"
        Me.DateFin.Size = New System.Drawing.Size(85, 20)
        Me.DateFin.TabIndex = 14
        Me.DateFin.Value = New Date(2021, 1, 1, 0, 0, 0, 0)
        '
        'DateDebut
        '
        Me.DateDebut.CustomFormat = "dd/MM/yyyy"
        Me.DateDebut.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateDebut.Location = New System.Drawing.Point(45, 30)
        Me.DateDebut.Name = "DateDebut"
        Me.DateDebut.Size = New System.Drawing.Size(85, 20)
        Me.DateDebut.TabIndex = 13
        Me.DateDebut.Value = New Date(2021, 1, 1, 0, 0, 0, 0)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Type ePrescription"
        '
        'cbTypePresc
        '
        Me.cbTypePresc.FormattingEnabled = True
        Me.cbTypePresc.Items.AddRange(New Object() {"TOUTES PRESCRIPTIONS", "PRODUITS_SANTE", "BIO", "KINE", "INFIRMIER", "PEDICURE", "ORTHOPHONISTE", "ORTHOPTISTE"})
        Me.cbTypePresc.Location = New System.Drawing.Point(13, 88)
        Me.cbTypePresc.Name = "cbTypePresc"
        Me.cbTypePresc.Size = New System.Drawing.Size(122, 21)
        Me.cbTypePresc.TabIndex = 18
        Me.cbTypePresc.Text = "PRODUITS_SANTE"
        '
        'cbSousTypePrescription
        '
        Me.cbSousTypePrescription.FormattingEnabled = True
        Me.cbSousTypePrescription.Items.AddRange(New Object() {"BZN", "MEX", "OSC"})
        Me.cbSousTypePrescription.Location = New System.Drawing.Point(148, 88)
        Me.cbSousTypePrescription.Name = "cbSousTypePrescription"
        Me.cbSousTypePrescription.Size = New System.Drawing.Size(116, 21)
        Me.cbSousTypePrescription.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(145, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(122, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Sous Type ePrescription"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(2, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Nir Ouvrant Droit"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Nir Bénéficaire Seul"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(2, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Date de Naissance"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 139)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Rang"
        '
        'tbBeneficiaire
        '
        Me.tbBeneficiaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbBeneficiaire.Location = New System.Drawing.Point(5, 78)
        Me.tbBeneficiaire.MaxLength = 0
        Me.tbBeneficiaire.Name = "tbBeneficiaire"
        Me.tbBeneficiaire.Size = New System.Drawing.Size(119, 20)
        Me.tbBeneficiaire.TabIndex = 25
        '
        'tbOuvrantDroit
        '
        Me.tbOuvrantDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOuvrantDroit.Location = New System.Drawing.Point(6, 42)
        Me.tbOuvrantDroit.MaxLength = 0
        Me.tbOuvrantDroit.Name = "tbOuvrantDroit"
        Me.tbOuvrantDroit.Size = New System.Drawing.Size(119, 20)
        Me.tbOuvrantDroit.TabIndex = 26
        '
        'tbRang
        '
        Me.tbRang.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbRang.Location = New System.Drawing.Point(42, 136)
        Me.tbRang.Name = "tbRang"
        Me.tbRang.Size = New System.Drawing.Size(23, 20)
        Me.tbRang.TabIndex = 28
        Me.tbRang.Text = "1"
        Me.tbRang.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbDateNaissance
        '
        Me.tbDateNaissance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDateNaissance.Location = New System.Drawing.Point(5, 116)
        Me.tbDateNaissance.MaxLength = 0
        Me.tbDateNaissance.Name = "tbDateNaissance"
        Me.tbDateNaissance.Size = New System.Drawing.Size(119, 20)
        Me.tbDateNaissance.TabIndex = 29
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(127, 15)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Date de Reference"
        '
        'cbTypeDate
        '
        Me.cbTypeDate.FormattingEnabled = True
        Me.cbTypeDate.Items.AddRange(New Object() {"CREATION", "MODIFICATION", "EXECUTION"})
        Me.cbTypeDate.Location = New System.Drawing.Point(133, 3)
        Me.cbTypeDate.Name = "cbTypeDate"
        Me.cbTypeDate.Size = New System.Drawing.Size(116, 21)
        Me.cbTypeDate.TabIndex = 31
        Me.cbTypeDate.Text = "CREATION"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.tbDateNaissance)
        Me.GroupBox1.Controls.Add(Me.tbRang)
        Me.GroupBox1.Controls.Add(Me.tbOuvrantDroit)
        Me.GroupBox1.Controls.Add(Me.tbBeneficiaire)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(285, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(135, 157)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Patient"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbTypeDate)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.DateFin)
        Me.GroupBox2.Controls.Add(Me.DateDebut)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(255, 62)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(106, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(29, 34)
        Me.Button1.TabIndex = 30
        Me.Button1.Text = "T"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmRechercheEPrescription
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(427, 408)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cbSousTypePrescription)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbTypePresc)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbEpresc)
        Me.Controls.Add(Me.btQrCode)
        Me.Controls.Add(Me.ListePrescriptions)
        Me.Controls.Add(Me.btConsulterPrescription)
        Me.Controls.Add(Me.btRechercherPrescription)
        Me.Name = "frmRechercheEPrescription"
        Me.Text = "Recherche de ePrescriptions"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btRechercherPrescription As System.Windows.Forms.Button
    Friend WithEvents btConsulterPrescription As System.Windows.Forms.Button
    Friend WithEvents ListePrescriptions As System.Windows.Forms.ListView
    Friend WithEvents btQrCode As System.Windows.Forms.Button
    Friend WithEvents tbEpresc As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateDebut As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbTypePresc As System.Windows.Forms.ComboBox
    Friend WithEvents cbSousTypePrescription As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbBeneficiaire As System.Windows.Forms.TextBox
    Friend WithEvents tbOuvrantDroit As System.Windows.Forms.TextBox
    Friend WithEvents tbRang As System.Windows.Forms.TextBox
    Friend WithEvents tbDateNaissance As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbTypeDate As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Button1 As Button
End Class
