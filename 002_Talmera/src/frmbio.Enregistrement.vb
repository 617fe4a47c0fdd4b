' Loads, displays and saves a patient's biology results through the DAO recordset bio and the exam
' catalogue tables. init_combo lists the patient's results, and maj_ecran loads the selected one
' into the date, comment and input fields. maj_enr writes the form back: it picks or creates the
' record, stores the composition through sauvegardeComposition, and then records the followed
' variables. The flag flg_maj_ecran is raised only while maj_ecran fills the controls. A value of
' 1 in n_data marks a new record rather than an existing num.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmbio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes two passes over the patient's results in num_patient-date_preleve index order. Dated
    ''' results go in first and undated ones second. Each item is inserted at position 0, so the
    ''' undated results end up at the top and each group appears in reverse index order. The item
    ''' data holds the record num.
    ''' </summary>
    Private Sub init_combo()

        cnom.Items.Clear()
        index_enr(bio, "num_patient-date_preleve")
        bio.Seek(">=", num_patient, "")

        ' The seek starts at the first record of the patient, so the first differing num_patient
        ' ends the patient's block.
        Do While Not (bio.EOF Or bio.NoMatch)
            If bio.Fields!num_patient.Value <> num_patient Then
                Exit Do
            Else
                ' When preference 30 is set, results whose titular doctor differs from the current
                ' titular doctor are left out.
                If Not (bpref(30) And calcul_num_medecin_titulaire(bio.Fields!num_medecin.Value) <> num_medecin_titulaire) Then
                    If reduc(bio.Fields!date_preleve.Value) <> "" Then
                        cnom.Items.Insert(0, New VB6.ListBoxItem(item_combo(cnom), bio.Fields!num.Value))
                    End If
                End If
            End If
            bio.MoveNext()
        Loop

        ' The index is set and the seek repeated because the first pass left the cursor past the
        ' patient's block.
        index_enr(bio, "num_patient-date_preleve")
        bio.Seek(">=", num_patient, "")

        Do While Not (bio.EOF Or bio.NoMatch)
            If bio.Fields!num_patient.Value <> num_patient Then
                Exit Do
            Else
                If Not (bpref(30) And calcul_num_medecin_titulaire(bio.Fields!num_medecin.Value) <> num_medecin_titulaire) Then
                    If reduc(bio.Fields!date_preleve.Value) = "" Then
                        cnom.Items.Insert(0, New VB6.ListBoxItem(item_combo(cnom), bio.Fields!num.Value))
                    End If
                End If
            End If
            bio.MoveNext()
        Loop

    End Sub

    Public Sub maj_ecran()

        If n_data <= 0 Then
            sp_arret()
        End If

        ' flg_maj_ecran stays True while the controls are filled programmatically, and is lowered
        ' once they are filled and before maj_bouton.
        flg_maj_ecran = True
        selenr(n_data, bio)
        cvariable.Items.Clear()
        date_preleve.Text = VB6.Format(bio.Fields!date_preleve.Value, "dd/mm/yyyy")
        bio_com.Text = reduc(bio.Fields!bio_com.Value)

        ' decomp must run before maj_saisie, because the input fields are initialised from ts.
        decomp("composition")
        maj_saisie()

        commun_maj_protection(bio, Me)

        ' A result not attached to any consultation starts unprotected whenever protection is
        ' available.
        If bio.Fields!num_consult.Value = 0 And protection.Enabled Then protection.Checked = False
        flg_maj_ecran = False

        maj_bouton()

    End Sub

    Public Sub enr_var_bio(ByRef n_data As Integer)

        Dim bio_base As DAO.Recordset
        Dim ib, i, nb_digital As Short
        Dim nd, nb_var As Integer
        Dim var As String
        Dim res As String

        bio_base = db_com.OpenRecordset("bio_base", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)

        res = bio.Fields!composition.Value

        ' A leading "|" marks compositions whose variable numbers have 4 digits; otherwise they
        ' have 3.
        If Mid(res, 1, 1) = "|" Then
            nb_digital = 4
        Else
            nb_digital = 3
        End If

        ib = 0
        nb_var = ExtrNum(res, ib)

        For i = 1 To nb_var

            ' ib is reset before each extraction, so every Extr call starts from the beginning of
            ' res.
            ib = 0
            var = Extr(res, ib)

            ' The variable number occupies positions 3 to 2+nb_digital and the value starts at
            ' nb_digital+4. For example, with 3 digits the number is read from positions 3–5 and
            ' the value from position 7 onward.
            nd = Val(Mid(var, 3, nb_digital))
            selenr(nd, bio_base)

            If bio_base.Fields!type.Value = 2 Then
                ' Type 2 values are numeric, so their decimal separator is normalised.
                var = verif_sep_deci(Mid(var, nb_digital + 4))
            Else
                var = Mid(var, nb_digital + 4)
            End If

            If bio_base.Fields!suivie.Value Then
                Dim nv As Integer
                Dim ndoc As Integer
                nv = calcul_num_var_ext(4, nd)
                ndoc = calcul_num_doc_ext(frmChoixUtil.IdClasseDocBio, n_data)
                ' CDate raises an error if the sampling date field is empty or not a valid date.
                enr_variable(nv, ndoc, CShort(bio_base.Fields!unique.Value), CDate(date_preleve.Text), var)
            End If
        Next

        bio_base.Close()
        bio_base = Nothing

    End Sub

    ''' <summary>
    ''' The composition is kept in the composition field unless the BioLigneExamen table exists and
    ''' the result is not new (n_data &lt;&gt; 1). In that case, existing exam lines or newCompo
    ''' clear the field and save ts line by line instead.
    ''' </summary>
    Public Sub sauvegardeComposition(ByRef bio As DAO.Recordset, n_data As Long, Optional newCompo As Boolean = False)
        If Not BaseUtil.TestPresenceTable(db_pat, "BioLigneExamen") Then
            bio.Fields("composition").Value = comp("composition")
        Else
            If n_data = 1 Then
                bio.Fields("composition").Value = comp("composition")
            Else
                Dim tmp = db_pat.OpenRecordset("SELECT * FROM BioLigneExamen WHERE id_exam = " & n_data)
                ' An existing result with no saved lines keeps the field format unless newCompo
                ' forces the line format.
                If tmp.EOF And (Not newCompo) Then
                    bio.Fields("composition").Value = comp("composition")
                Else
                    bio.Fields("composition").Value = ""
                    Teleservices.CommunBiologie.sauvegardeBiologie(db_pat, ts, nb_var_total, n_data)
                End If
                tmp.Close()
            End If
        End If

    End Sub

    Public Sub maj_enr()

        Dim i As Short
        Dim curseur As Cursor

        Try
            Dim id_consult As Integer
            Dim nv As Integer

            If n_data <= 0 Then
                sp_arret()
            End If

            curseur = Cursor.Current
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'prescription 
            If Not ObjOptions.GetSansPrescription Then
                ' Prescriptions not yet entered (saisie = 0) are offered for selection, and the
                ' chosen num replaces n_data.
                tb_bio = base_pat.OpenRecordset("SELECT num, [date], nom FROM bio_data WHERE num_patient = " & num_patient & " AND saisie = 0")
                If tb_bio.RecordCount > 0 Then
                    Cursor.Current = System.Windows.Forms.Cursors.Arrow
                    frmSelPrescription.ShowDialog()
                    n_data = frmSelPrescription.n_data
                    frmSelPrescription = Nothing
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                End If
                tb_bio.Close()
                tb_bio = Nothing
            End If

            If n_data = 1 Then
                ' addnew_enr returns the new record's num, so n_data stops being the sentinel 1
                ' before sauvegardeComposition sees it.
                n_data = addnew_enr(bio)
                bio.Fields!num_patient.Value = num_patient
                bio.Fields!num_medecin.Value = num_medecin
                bio.Fields!DATE.Value = CDate(date_jour)
                bio.Fields!num_document.Value = 0
                ' The header is a "¤"-delimited string holding the doctor's name, four empty
                ' fields and the current date.
                bio.Fields("entete").Value = "¤" + medecin.Fields!nom.Value + "¤" + "¤" + "¤" + "¤" + "¤" + date_jour + "¤"
                id_consult = num_consult
            Else
                selenr(n_data, bio)
                edit_enr(bio, n_data)
                id_consult = bio.Fields!num_consult.Value
            End If

            ' A record without a consultation falls back to the current consultation.
            If id_consult = 0 Then id_consult = num_consult

            ' With preference 17, a result about to go to consultation 1 can be moved to the
            ' latest consultation when one after it exists.
            If bpref(17) And id_consult = 1 And num_derniere_consult > 1 Then
                If MsgBox("Confirmez vous l'enregistrement de ce résultat dans la dernière consultation ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Enregistrement d'un document") = MsgBoxResult.Yes Then id_consult = num_derniere_consult
            End If

            bio.Fields!num_consult.Value = id_consult
            bio.Fields!saisie.Value = True
            bio.Fields!nom.Value = Me.comp("nom")

            If date_preleve.Text = "" Then
                bio.Fields!date_preleve.Value = DBNull.Value
            Else
                bio.Fields!date_preleve.Value = date_preleve.Text
            End If

            bio.Fields!bio_com.Value = bio_com.Text


            ' The composition is written before update_enr so that it is saved within the same
            ' edit.
            sauvegardeComposition(bio, n_data)

            update_enr(bio)

            i = 0
            Do
                If i >= ts.Count Then Exit Do
                ' Only entries with an external variable number, an exam type and a form number
                ' above 1 are recorded, and entries in state "R" are skipped. Scanning stops at
                ' ts.Count or after index 98.
                If ts(i).num_var_ext > 0 And ts(i).IdExType > 0 And ts(i).variable.uniteVariable(ts(i).indexParcoursLie).numForme > 1 And ts(i).Etat <> "R" Then
                    selenr(ts(i).IdExType, bio_var)
                    If bio_var.Fields("suivie").Value Then
                        nv = ts(i).num_var_ext
                        Dim ndoc As Integer
                        ndoc = calcul_num_doc_ext(frmChoixUtil.IdClasseDocBio, n_data)
                        Dim uniqueBioVar As Short = bio_var.Fields("unique").Value
                        enr_variable(nv, ndoc, uniqueBioVar, CDate(date_preleve.Text), ts(i).variable.uniteVariable(ts(i).indexParcoursLie).valeurVariable)
                    End If
                End If
                i += 1
            Loop While i <= 98
        Catch ex As Exception
            ' Any error, including an invalid sampling date, is shown with its stack trace, and
            ' the cursor is still restored afterwards.
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Cursor.Current = curseur
    End Sub

    Private Sub maj_masque()

        ' The screen has 33 input fields, numbered 0 to 32.
        For i As Short = 0 To 32
            maj_masque_champ(i)
        Next i

        If num_page > 0 Then
            bouton_page_precedente.Enabled = True
        Else
            bouton_page_precedente.Enabled = False
        End If

        bouton_page_debut.Enabled = bouton_page_precedente.Enabled

        ' Forward navigation depends only on num_page being below 2, whatever nb_page_util holds.
        If num_page < 2 Then
            bouton_page_suivante.Enabled = True
        Else
            bouton_page_suivante.Enabled = False
        End If

        bouton_page_fin.Enabled = bouton_page_suivante.Enabled
        ' Pages are shown 1-based; for example, num_page = 1 with nb_page_util = 2 gives
        ' "Résultats 2/3".
        x_resultats.Text = "Résultats " & VB6.Format(num_page + 1, "0") & "/" & VB6.Format(nb_page_util + 1, "0")
        label_page.Text = (VB6.Format(num_page + 1, "#") & "/ " & VB6.Format(nb_page_util + 1, "#"))
    End Sub

    Private Sub maj_saisie()
        For i As Short = 0 To 32
            ' calcul_index maps a screen slot to a ts position, and slots beyond ts are left
            ' untouched.
            Dim index As Short = calcul_index(i)
            If (index < ts.Count) Then CommunBiologie.init_saisie(saisie(i), ts(index))
        Next
    End Sub

    Private Sub protection_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles protection.Click
        maj_bouton()
    End Sub

    Private Sub message_bio()
        ' An enabled but unchecked protection is treated as a missing sampling date, so focus
        ' returns to date_preleve.
        If protection.Enabled And (Not protection.Checked) Then
            sp_beep()
            MsgBox("Saisir la date de prélèvement", MsgBoxStyle.Critical)
            date_preleve.Focus()
        Else
            message_frm()
            annule.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Fills c with the catalogue variables in name order, starting at s, or at the beginning when
    ''' s is "*". Each item's data holds the variable num.
    ''' </summary>
    Private Sub rbionom(ByRef s As String, ByRef c As ComboBox)

        c.Items.Clear()

        index_enr(bio_var, "nom")

        If s = "*" Then
            bio_var.Seek(">=", "")
        Else
            bio_var.Seek(">=", s)
        End If

        ' If no name sorts at or after s, the combo stays empty.
        If bio_var.NoMatch Then Exit Sub

        ' The listing stops at end of table or, unless s is "*", once longcombo_bio items have
        ' been added. Cancelled variables are skipped and do not count toward that limit.
        Do While Not (c.Items.Count = longcombo_bio And s <> "*" Or bio_var.EOF)
            'Si pas annule
            If bio_var.Fields!annule.Value = False Then
                Dim nb_result As Integer
                If bio_var.Fields!num_forme.Value = 1 Then
                    nb_result = c.Items.Add(bio_var.Fields!nom.Value + ("   (liste)"))
                Else
                    nb_result = c.Items.Add(bio_var.Fields!nom.Value)
                End If
                'On stocke le numero du champ dans la combobox
                VB6.SetItemData(c, nb_result, bio_var.Fields!num.Value)
            End If
            bio_var.MoveNext()
        Loop

    End Sub

End Class
