' Fills this form from one patient identity record: name, sex, birth date and place, the active
' identifier with its key and status, and one grid row for each historical identifier.
Imports Teleservices.structures_publiques_services


Public Class ResultINS
    Public Sub New(patient As Structures_publiques_services.INDIVIDU_INS)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.lblNom.Text = patient.nom_naissance
        Me.lblPrenoms.Text = patient.prenoms
        ' Only "F" sets this label; any other value leaves the text set in the designer.
        If patient.sexe = "F" Then
            Me.lblSexe.Text = "Femme"
        End If
        ' CDate throws if DateNaissance cannot be read as a date.
        Me.lblDateNaissance.Text = CDate(patient.DateNaissance).ToString("dd/MM/yyyy")
        Me.lblLieuNaissance.Text = structures_publiques_generales.getVilleFromCode(patient.LieuNaissance)
        ' An empty lookup result falls back to the raw birthplace code.
        If Me.lblLieuNaissance.Text = "" Then
            Me.lblLieuNaissance.Text = patient.LieuNaissance
        End If

        Me.lblOID.Text = patient.ins_actif.OID
        ' The NIA label shows only when the OID ends in "9".
        If patient.ins_actif.OID.Last = "9" Then
            Me.lblNIA.Visible = True
        Else
            Me.lblNIA.Visible = False
        End If
        Me.lblNIR.Text = patient.ins_actif.num_identifiant
        Me.lblCle.Text = patient.ins_actif.cle

        Me.lbl_status.Text = patient.code & "-" & patient.libelle


        ' Each history entry adds a row of OID, identifier and key, in that column order.
        For Each elt In patient.ins_histo
            Me.GridINS.Rows.Add(elt.OID, elt.num_identifiant, elt.cle)
        Next
    End Sub

    Private Sub ResultINS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
