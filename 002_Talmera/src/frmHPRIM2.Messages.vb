' Part of the frmHPRIM2 form that handles per-message results. affichageNumResult shows a
' maximized progress window and blocks until it signals readiness, and two routines copy
' destination folders from the INI file into text boxes. creerDonneesMessage grows several
' parallel arrays by one slot at index nbTotalMess. creerViewItem then fills the list view row at
' nbTotalMess - 1 from values in the hprim module, so nbTotalMess must be set, and the row added,
' before either is called. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text
Imports bascommun
Imports hprim
Imports moduleCommun
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmHPRIM2
    Inherits System.Windows.Forms.Form

    Public WithEvents cbNomParDefaut As System.Windows.Forms.CheckBox
    Public WithEvents cbNonStructure As System.Windows.Forms.CheckBox

    Sub AdjustColListView(ByRef lvwListView As System.Windows.Forms.ListView, ByRef frmAppel As System.Windows.Forms.Form)
    End Sub

    Private Sub affichageNumResult(ByRef valeur As Double)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The message reads, for example, "Résultat N° 3 sur 10..." when valeur is 3 and
        ' nbTotalMessGlob is 10.
        frmNumResult.t_message.Text = "Résultat N° " & valeur & " sur " & nbTotMessGlob & "..."
        ' Centering converts sizes to twips, halves the difference and converts back to pixels. A
        ' form 800 pixels wide with a 200-pixel label puts the label at x = 300. Only X and Y
        ' change, so the zero width and height are ignored.
        frmNumResult.lmessage.Visible = True
        ' marge au milieu
        frmNumResult.lmessage.SetBounds(_TwipsToPixelsX((_PixelsToTwipsX(frmNumResult.Width) - _PixelsToTwipsX(frmNumResult.lmessage.Width)) / 2),
                                        _TwipsToPixelsY((_PixelsToTwipsY(frmNumResult.Height) - _PixelsToTwipsY(frmNumResult.lmessage.Height)) / 2),
                                        0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        frmNumResult.WindowState = System.Windows.Forms.FormWindowState.Maximized
        frmNumResult.Show()
        Application.DoEvents()

        ' attend que la fenetre apparraise
        Do While frmNumResult.possibleContinue = False
            ' DoEvents keeps the window painting and processing messages while possibleContinue
            ' stays False; nothing in this method sets it to True.
            Application.DoEvents()
        Loop
        ' Resetting the flag and stopping Timer1 makes the next call wait again instead of passing
        ' through on a stale True.
        frmNumResult.possibleContinue = False
        frmNumResult.Timer1.Enabled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

#Region "affiche_direction"
    Public Sub afficheDossierBioServ()
        ' Reads the Options section of Talmera.ini in the folder held by chemin.
        cheminDossierBioServ.Text = GetIni("Options", "chemin_dest_BioServ", chemin + "\Talmera.ini")
    End Sub
#End Region

#Region "affiche_direction"
    Public Sub afficheDossierHPRIM()
        ' Reads chemin_dest_HPRIM from the Options section of Talmera.ini in the folder held by
        ' chemin.
        cheminDossierHPRIM.Text = GetIni("Options", "chemin_dest_HPRIM", chemin + "\Talmera.ini")
    End Sub
#End Region

#Region "getValeurChampHprim"
    Public Function getValeurChampHprim(ByVal nomChampProp As String, ByVal valeurDefaut As String, ByVal prefix As String) As String
        Try
            ' The result is valeurDefaut whenever this assignment succeeds.
            getValeurChampHprim = valeurDefaut
        Catch ex As Exception

            If Err.Number = 94 Then
                ' On error 94, prefix is appended once per message in the send. With
                ' leNbMessDansEnvoi = 3 and prefix "X", a field holding "A" becomes "AXXX" and is
                ' returned.
                tableHPRIM.Edit()
                For i As Short = 1 To leNbMessDansEnvoi
                    tableHPRIM.Fields(nomChampProp).Value = tableHPRIM.Fields(nomChampProp).Value & prefix
                Next i
                tableHPRIM.Update()
                getValeurChampHprim = tableHPRIM.Fields(nomChampProp).Value

            ElseIf Err.Number = 5 Then

            Else

                ' Any other error shows the message, plus the inner exception's message, with the
                ' stack trace, and returns an empty string.
                Dim messageException As String = ex.Message

                If (ex.InnerException IsNot Nothing) Then
                    messageException &= vbNewLine & ex.InnerException.Message
                End If

                MsgBox("Erreur " & messageException & " : " & ex.StackTrace, , "afficheResultHPRIM_teltarex")
                getValeurChampHprim = ""
            End If

        End Try
    End Function

#End Region

    '==============================================
    '----------------------------------------------
    Sub creerDonneesMessage(ByRef hp As hprStr, noFichierCourant As Integer, _pasMedDansBase As Boolean, nonDecrypt As Boolean)
        ' ReDim Preserve keeps existing entries and makes nbTotalMess the upper bound. All the
        ' arrays below are grown to the same bound, so one index refers to the same message in
        ' each of them.
        ReDim Preserve listeMess(nbTotalMess)
        listeMess(nbTotalMess).numMess = hp.numMess
        ReDim Preserve pasMedDansBase(nbTotalMess)
        pasMedDansBase(nbTotalMess) = _pasMedDansBase
        ReDim Preserve res_donnees(nbTotalMess)
        res_donnees(nbTotalMess).messConsult = False
        res_donnees(nbTotalMess).messTraites = False
        ' impossDecrypt comes from the hprim module, not from the nonDecrypt argument.
        res_donnees(nbTotalMess).impossDecrypt = hprim.impossDecrypt
        res_donnees(nbTotalMess).noFichier = noFichierCourant
        res_donnees(nbTotalMess).nomFichier = hp.cheminFichier
        res_donnees(nbTotalMess).contenuFichier = hp.contenu
        res_donnees(nbTotalMess).extension = hp.nomExtension

        ReDim Preserve liste_des_medecins(nbTotalMess)
        ReDim Preserve liste_des_patients(nbTotalMess)

        ReDim Preserve messB(nbTotalMess)

        ' An undecrypted message is always flagged in messB and gets blank doctor and patient
        ' fields. ligneFichier and place_dans_fich are left unset for it.
        If nonDecrypt Then
            messB(nbTotalMess) = True
            liste_des_medecins(nbTotalMess) = ""
            liste_des_patients(nbTotalMess).nom = ""
            liste_des_patients(nbTotalMess).prenom = ""
            liste_des_patients(nbTotalMess).date_n = ""
        Else
            ' Because of Option Compare Text, an extension of "HPM" or "hpm" both give False here.
            messB(nbTotalMess) = hp.nomExtension <> "hpm"
            liste_des_medecins(nbTotalMess) = medecinHPRIM
            liste_des_patients(nbTotalMess).nom = nomPatient
            liste_des_patients(nbTotalMess).prenom = prenomPatient
            liste_des_patients(nbTotalMess).date_n = dateNaissPatient

            ' The file line is taken from the result list of message nombre_total_de_messages at
            ' position compteurGlobal, and that same position is stored as place_dans_fich.
            listeMess(nbTotalMess).ligneFichier = liste_str_mess(nombre_total_de_messages).finResult(compteurGlobal)

            res_donnees(nbTotalMess).place_dans_fich = compteurGlobal
        End If
    End Sub
    '--------------------------------------------------


    Sub creerViewItem(ByVal extensionFichier As String)

        Dim i As Integer
        ' Items(nbTotalMess - 1) maps the 1-based message counter to the 0-based list view row,
        ' which must already exist. The loop adds one empty subitem per column.
        For i = 1 To ListViewResult.Columns.Count
            'pour initialiser les sous-items
            ListViewResult.Items(nbTotalMess - 1).SubItems.Add("")
        Next i

        '-----------------------------------------------------------------------
        If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns.Item("nom_patient").Index Then
            ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("nom_patient").Index).Text = hprim.nomPatient & " " & hprim.prenomPatient
        Else
            ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns.Item("nom_patient").Index, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hprim.nomPatient & " " & hprim.prenomPatient))
        End If
        If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns.Item("nom_labo").Index Then
            ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("nom_labo").Index).Text = hprim.laboHPRIM
        Else
            ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns.Item("nom_labo").Index, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, hprim.laboHPRIM))
        End If
        If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns.Item("date_naiss_patient").Index Then
            ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("date_naiss_patient").Index).Text = Formattage_Date_Naiss(hprim.dateNaissPatient)
        Else
            ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns.Item("date_naiss_patient").Index, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, Formattage_Date_Naiss(hprim.dateNaissPatient)))
        End If

        ' A valid date is shown with the VB6 pattern dd/mm/yyyy, where mm means month. Anything
        ' IsDate rejects shows "Format non valide" instead.
        If IsDate(datePreleve) Then
            If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns.Item("date_prescription").Index Then
                ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("date_prescription").Index).Text = VB6.Format(CDate(datePreleve), "dd/mm/yyyy")
            Else
                ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns.Item("date_prescription").Index, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, VB6.Format(CDate(datePreleve), "dd/mm/yyyy")))
            End If
        Else
            If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns.Item("date_prescription").Index Then
                ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("date_prescription").Index).Text = "Format non valide"
            Else
                ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns.Item("date_prescription").Index, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Format non valide"))
            End If
        End If
        If ListViewResult.Items(nbTotalMess - 1).SubItems.Count > ListViewResult.Columns.Item("nom_prescripteur").Index Then
            ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("nom_prescripteur").Index).Text = medecinHPRIM
        Else
            ListViewResult.Items(nbTotalMess - 1).SubItems.Insert(ListViewResult.Columns.Item("nom_prescripteur").Index, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, medecinHPRIM))
        End If
        ' There is no length check here; this line relies on the padding loop having created a
        ' subitem at the type_document index.
        ListViewResult.Items(nbTotalMess - 1).SubItems.Item(ListViewResult.Columns.Item("type_document").Index).Text = extensionFichier
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
