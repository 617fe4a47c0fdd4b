<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestEPrescription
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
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
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 38)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(255, 34)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Rechercher les ePrescriptions du Patient"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(283, 181)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(142, 60)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Consulter ePrescription"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ListePrescriptions
        '
        Me.ListePrescriptions.Location = New System.Drawing.Point(12, 84)
        Me.ListePrescriptions.Name = "ListePrescriptions"
        Me.ListePrescriptions.Size = New System.Drawing.Size(255, 157)
        Me.ListePrescriptions.TabIndex = 3
        Me.ListePrescriptions.UseCompatibleStateImageBehavior = False
        '
        'btQrCode
        '
        Me.btQrCode.Location = New System.Drawing.Point(283, 12)
        Me.btQrCode.Name = "btQrCode"
        Me.btQrCode.Size = New System.Drawing.Size(142, 34)
        Me.btQrCode.TabIndex = 4
        Me.btQrCode.Text = "Lecture QRCode"
        Me.btQrCode.UseVisualStyleBackColor = True
        '
        'tbEpresc
        '
        Me.tbEpresc.Location = New System.Drawing.Point(283, 84)
        Me.tbEpresc.Name = "tbEpresc"
        Me.tbEpresc.Size = New System.Drawing.Size(142, 20)
        Me.tbEpresc.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(280, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Identifiant ePrescription : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(280, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Date ePrescription : "
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(280, 150)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(109, 13)
        Me.lblDate.TabIndex = 8
        Me.lblDate.Text = "                                  "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(155, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Fin"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Debut"
        '
        'DateFin
        '
        Me.DateFin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateFin.CustomFormat = "dd/MM/yyyy"
        Me.DateFin.Location = New System.Drawing.Point(182, 12)
        Me.DateFin.Name = "DateFin"
        Me.DateFin.Size = New System.Drawing.Size(85, 20)
        Me.DateFin.TabIndex = 14
        '
        'DateDebut
        '
        Me.DateDebut.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateDebut.CustomFormat = "dd/MM/yyyy"
        Me.DateDebut.Location = New System.Drawing.Point(53, 12)
        Me.DateDebut.Name = "DateDebut"
        Me.DateDebut.Size = New System.Drawing.Size(85, 20)
        Me.DateDebut.TabIndex = 13
        '
        'frmTestEPrescription
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 258)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DateFin)
        Me.Controls.Add(Me.DateDebut)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbEpresc)
        Me.Controls.Add(Me.btQrCode)
        Me.Controls.Add(Me.ListePrescriptions)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "frmTestEPrescription"
        Me.Text = "ePrescriptions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents ListePrescriptions As ListView
    Friend WithEvents btQrCode As Button
    Friend WithEvents tbEpresc As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblDate As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents DateFin As DateTimePicker
    Friend WithEvents DateDebut As DateTimePicker
End Class
