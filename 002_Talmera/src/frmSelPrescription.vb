' Lets the user pick which prescription a result belongs to and hands the choice back through
' n_data. Load sets n_data to 1 and fills the list from frmbio.tb_bio. Saving copies the selected
' item's data into n_data before closing, and the caller reads n_data afterwards.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmSelPrescription
    Inherits System.Windows.Forms.Form
    Public n_data As Integer

	Private Sub boutonEnr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonEnr.Click
		' With no selection, n_data keeps its earlier value.
		If cPrescription.SelectedIndex > - 1 Then
			n_data = VB6.GetItemData(cPrescription, cPrescription.SelectedIndex)
		End If
		form_fermeture()
	End Sub
	
	Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
		form_fermeture()
	End Sub
	
	Private Sub form_fermeture()
		Me.Close()
	End Sub
	
	Private Sub frmSelPrescription_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim i As Integer
        Dim s As String
		
		' Rewinds the shared recordset so that every row is listed; its cursor is left at EOF
		' afterwards.
		frmbio.tb_bio.MoveFirst()
		cPrescription.Items.Clear()
		' This entry's item data is 1, the same value Load sets, so picking it or pressing Retour
		' gives the same n_data.
		cPrescription.Items.Add(New VB6.ListBoxItem("Aucune prescription ne correspond à ce résultat", 1))
		
		Do Until frmbio.tb_bio.EOF
            s = frmbio.tb_bio.Fields("date").Value & " : " & frmbio.tb_bio.Fields("nom").Value
            i = CInt(frmbio.tb_bio.Fields("num").Value)
            cPrescription.Items.Add(New VB6.ListBoxItem(s, i))
            frmbio.tb_bio.MoveNext()
        Loop
        cPrescription.SelectedIndex = 0
	End Sub
	
	Private Sub frmSelPrescription_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		n_data = 1
		frmSelPrescription_Activate(Me, New System.EventArgs())
	End Sub
End Class
