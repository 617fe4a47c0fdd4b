' Runs a batch pass over the received results list, keeps a local correspondence table in step
' with the shared databases, fills the doctor and patient pick lists, and saves two insertion
' options to the ini file. The batch handler walks ListViewResult in order and selects each row
' through the same handler a user click uses. It then either marks the row abandoned when
' hprim.annuleTraitementGlobal is set, or runs the single-result processing on it.
' hprim.traitementGlobal stays raised for the whole pass, and both flags are reset afterwards. The
' list fillers read DAO recordsets and add items that carry the record number as item data, while
' three owner-drawn lists share one drawing routine.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmHPRIM2
    Inherits System.Windows.Forms.Form

    Private Const LVM_SETCOLUMNWIDTH As Decimal = 4126

	''' <summary>
	''' Walks rows 1 to Items.Count with a 1-based counter that is turned into a 0-based index, so i
	''' = 3 addresses Items(2); when hprim.nbTotalMess is 0 it only shows a message.
	''' </summary>
	Private Sub traiteResultGlob_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles traiteResultGlob.Click
		
		Dim i As Double
		
		
		If hprim.nbTotalMess = 0 Then
			MsgBox("Aucun résultat à traiter.", MsgBoxStyle.Information)
		Else
		
			' DoEvents lets the form repaint and lets a cancel request set
			' hprim.annuleTraitementGlobal between rows.
			System.Windows.Forms.Application.DoEvents()
			
			hprim.traitementGlobal = True
			
			For i = 1 To ListViewResult.Items.Count
				
                If hprim.annuleTraitementGlobal = False Then affichageNumResult(i)

                ' Selects the row through the same routine a user click runs, so the processing
                ' below works on that row's state.
                ListViewResult_ItemClick(ListViewResult.Items.Item(CInt(i) - 1))


                System.Windows.Forms.Application.DoEvents()

                ' The cancel flag is not cleared inside the loop, so after a cancel each remaining
                ' row gets "Abandonné" and image 3 at the index taken from hprim.resulSelect.
                If hprim.annuleTraitementGlobal = True Then
                    ListViewResult.Items(CInt(hprim.resulSelect) - 1).Text = "Abandonné"
                    ListViewResult.Items(CInt(hprim.resulSelect) - 1).ImageIndex = 3
                Else
                    ' Rows already showing "Traité" are not processed again, so rerunning the
                    ' batch only handles pending rows.
                    If ListViewResult.Items.Item(CInt(i) - 1).Text <> "Traité" Then
                        traiteResult_Click(traiteResult, New System.EventArgs())
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    frmNumResult.Close()
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next 
		End If
		
        ' Clears both flags so a later single action is not treated as part of a batch or as
        ' cancelled.
        hprim.traitementGlobal = False
        hprim.annuleTraitementGlobal = False
		
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
    Private Sub traiteResultGlob_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles traiteResultGlob.KeyDown
        ' F5 on the batch button starts a reception, the same as clicking recepHPRIM.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            recepHPRIM_Click(recepHPRIM, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Deletes each correspondence row whose numBioBase has no non-cancelled bio_base record, with
    ''' one lookup query per row; for example, a row pointing to num 12 is removed when bio_base num
    ''' 12 is cancelled or absent.
    ''' </summary>
    Private Sub MAJ_Variables_Talmera()
        Dim rsBase As DAO.Recordset
        Dim rs As DAO.Recordset = Nothing


        REM Mise à jour de la table hprim_corresp si les patient ou les medecin sont annules

        On Error GoTo vbErrorHandler

        rsBase = baseHPRIM.OpenRecordset("select * from " + nomTableHPRIMCORRESP)

        ' Skips MoveFirst on an empty table, where DAO would raise an error.
        If rsBase.RecordCount > 0 Then

            rsBase.MoveFirst()

            Do While Not rsBase.EOF

                rs = base_com.OpenRecordset("select * from bio_base where num = " & CLng(rsBase.Fields("numBioBase").Value) & " and annule = false")

                If rs.RecordCount = 0 Then
                    rsBase.Delete()
                End If

                rs.Close()
                ' Setting rs to Nothing after each close keeps the error handler from closing it a
                ' second time.
                rs = Nothing

                rsBase.MoveNext()
            Loop
        End If

        rsBase.Close()
        Exit Sub
' Closes whichever recordsets are open, then reports the error through Traite_Erreur with the
' routine's name.
vbErrorHandler:
        If Not rs Is Nothing Then rs.Close()
        If Not rsBase Is Nothing Then rsBase.Close()
        Call Traite_Erreur("MAJ_Variables_Talmera")
    End Sub
	
    Private Sub affiche_medecin_labo()
		
		Dim rsBase As DAO.Recordset
		
		
		ListMedLabo.Items.Clear()
		' Items are sorted by lab doctor name, and each one carries its num as item data for later
		' lookups.
		rsBase = baseHPRIM.OpenRecordset("select num, nom_med_labo from " & NomTableMedCorresp & " order by nom_med_labo")
		If rsBase.RecordCount > 0 Then
			rsBase.MoveFirst()
			Do While Not (rsBase.EOF)
                ListMedLabo.Items.Add(New VB6.ListBoxItem(rsBase.Fields("nom_med_labo").Value, CInt(rsBase.Fields("num").Value)))
				rsBase.MoveNext()
			Loop 
		End If
		rsBase.Close()
		
	End Sub
	
    Private Sub affiche_medecin_teltarex()
		
		Dim rsBase As DAO.Recordset
		Dim i As Integer
		
		ListMed.Items.Clear()
		' Rebuilds medecins together with ListMed; with no doctors the array keeps one empty slot
		' while nb_medecins stays 0.
		ReDim medecins(0)
		rsBase = base_com.OpenRecordset("SELECT num, nom, prenom FROM medecin_base WHERE annule = false order by nom")
		
		nb_medecins = 0
		If rsBase.RecordCount > 0 Then
			
			rsBase.MoveFirst()
			Do While Not (rsBase.EOF)
				
				' Grows the array by one entry per row, so pos equals the entry's own index and
				' the order of ListMed.
				ReDim Preserve medecins(nb_medecins)
				medecins(nb_medecins).nom_med = rsBase.Fields("nom").Value
				medecins(nb_medecins).prenom_med = rsBase.Fields("prenom").Value
				medecins(nb_medecins).pos = nb_medecins
				i = ListMed.Items.Add(medecins(nb_medecins).nom_med & " " & medecins(nb_medecins).prenom_med)
                ' The list position returned by Add receives the doctor's num as item data.
                VB6.SetItemData(ListMed, i, CInt(rsBase.Fields("num").Value))
				
				nb_medecins = nb_medecins + 1
				rsBase.MoveNext()
			Loop 
			
		End If
		rsBase.Close()
		
	End Sub
	
    Private Sub affiche_patient_labo()
		
		Dim rsBase As DAO.Recordset
		
		ListPatLabo.Items.Clear()
		rsBase = baseHPRIM.OpenRecordset("select num, nom_pat_labo from " & NomTablePatCorresp & " order by nom_pat_labo")
		If rsBase.RecordCount > 0 Then
			rsBase.MoveFirst()
			Do While Not (rsBase.EOF)
                ListPatLabo.Items.Add(New VB6.ListBoxItem(rsBase.Fields("nom_pat_labo").Value, CInt(rsBase.Fields("num").Value)))
				rsBase.MoveNext()
			Loop 
		End If
		rsBase.Close()
		
	End Sub
	
    Private Sub affiche_patient_teltarex()

        Dim rsBase As DAO.Recordset

        ' Loads only when the list is empty, so later calls keep the existing items; num > 1
        ' leaves out the lowest record numbers.
        If ListPatTeltarex.Items.Count = 0 Then


            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ListPatTeltarex.Items.Clear()

            rsBase = base_pat.OpenRecordset("SELECT num, nom, prenom, date_nais FROM patient_data WHERE annule = false and num > 1 order by nom")

            If rsBase.RecordCount > 0 Then

                rsBase.MoveFirst()

                Do While Not (rsBase.EOF)
                    ' Item text is name, first name and birth date joined by spaces.
                    ListPatTeltarex.Items.Add(New VB6.ListBoxItem(rsBase.Fields("nom").Value & " " & rsBase.Fields("prenom").Value & " " & rsBase.Fields("date_nais").Value, CInt(rsBase.Fields("num").Value)))
                    rsBase.MoveNext()
                Loop

            End If

            rsBase.Close()

            Me.Cursor = System.Windows.Forms.Cursors.Default

        End If
		
	End Sub
	
    Private Sub frmHPRIM2_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown


    End Sub

    Private Sub ListViewResult_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewResult.SelectedIndexChanged
        ' A selection change can leave nothing selected, and that case is ignored; otherwise the
        ' first selected item is forwarded.
        If sender.selecteditems.count = 0 Then Exit Sub
        ListViewResult_ItemClick(sender.selecteditems(0))
    End Sub

    Private Sub Panellegende_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panellegende.Click
        On Error GoTo vbErrorHandler
        Panellegende.Tag = 1

        ' Tag is set before the modal legend opens; any error resumes at the next line, so a
        ' failure here does not stop the form.
        frmLegende.ShowDialog()
        frmLegende = Nothing
        Exit Sub
vbErrorHandler:
        Resume Next

    End Sub

    Private Sub cbNonStructure_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cbNonStructure.CheckedChanged
        ' Stores 0 or 1 in the Options section of Talmera.ini before updating the in-memory flag.
        ' Setting Checked from code also triggers this write.
        WritePrivateProfileString("Options", "insert_non_structure", Convert.ToInt32(cbNonStructure.Checked), chemin + "\Talmera.ini")
        stockageNonStructure = cbNonStructure.Checked
    End Sub

    Private Sub cbNomParDefaut_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cbNomParDefaut.CheckedChanged
        ' Works like the other option box, writing 0 or 1 under insert_nom_par_defaut and then
        ' updating stockageNomParDefaut.
        WritePrivateProfileString("Options", "insert_nom_par_defaut", Convert.ToInt32(cbNomParDefaut.Checked), chemin + "\Talmera.ini")
        stockageNomParDefaut = cbNomParDefaut.Checked
    End Sub

    Private Sub listDrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        ' An index below 0 occurs when there is no item to paint, and then only the background is
        ' drawn.
        If e.Index < 0 Then Exit Sub
        ' The selected item is drawn in white with the event's font; other items use the form's
        ' ftLoc font and brLoc brush.
        If e.Index = sender.SelectedIndex Then
            e.Graphics.DrawString(sender.Items(e.Index).ToString(), e.Font, Brushes.White, e.Bounds, StringFormat.GenericDefault)
        Else
            e.Graphics.DrawString(sender.Items(e.Index).ToString(), Me.ftLoc, Me.brLoc, e.Bounds, StringFormat.GenericDefault)
        End If
        e.DrawFocusRectangle()
    End Sub

    Private Sub ListPatTeltarex_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListPatTeltarex.DrawItem
        listDrawItem(sender, e)
    End Sub

    Private Sub ListVarTeltarex_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListVarTeltarex.DrawItem
        listDrawItem(sender, e)
    End Sub

    Private Sub ListMed_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListMed.DrawItem
        listDrawItem(sender, e)
    End Sub

    Private Sub ListPatTeltarex_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListPatTeltarex.SelectedIndexChanged
        ' Drawing depends on SelectedIndex, so a full repaint is needed for the old selection to
        ' lose its white text.
        sender.Invalidate()
    End Sub

    Private Sub ListMed_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListMed.SelectedIndexChanged
        sender.Invalidate()
    End Sub

    Private Structure struct_pat
        Dim nom As String
        Dim prenom As String
        Dim date_n As String
    End Structure
    '
    Public Structure hprStr
        Dim numMess As Integer
        Dim nomChampTraite As String
        Dim messTraites As String
        Dim prop As String
        Dim consulte As String
        Dim patConnu As String
        Dim nomExtension As String
        Dim cheminFichier As String
        Dim contenu As String
    End Structure


End Class
