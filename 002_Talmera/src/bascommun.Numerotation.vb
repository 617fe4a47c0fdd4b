Option Compare Text

Imports DAO
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Partial Module bascommun
    '   variables globales
    Public KeyCode As Short 'traitment des touches pr ok
    '   numero version du soft a mettre à jour à chaque mise à jour !!
    Public version_soft As Short
    Public sous_version_soft As Short

    Public color_carnet As Integer
    Public color_confidentiel As Integer

    'Nom des differentes bases de donnees
    Public nom_base_loc As String

    ' répertoire local (sert si la station de travaille est un portable)
    Public num_patient, num_consult As Integer
    Public impaye, bio, docu, dessin, b_image, feuillet As DAO.Recordset

    '**************************************************************
    'Procedure d'initialisation des combo 2 fontes et tailles  *
    '**************************************************************
    Public Sub init_combo_police(ByRef police As System.Windows.Forms.ComboBox, ByRef Taille As System.Windows.Forms.ComboBox)
        Dim c_curseur As Cursor
        Dim i As Short
        Dim Printer As Printer

        Printer = New Printer()

        ' The cursor in place on entry is saved so it can be put back once both lists are filled.
        c_curseur = System.Windows.Forms.Cursor.Current

        ' Mise a jour du curseur
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Initialisation de la fonte du volet
        police.Items.Clear()
        Taille.Items.Clear()
        ' Initialisation des polices de caracteres
        For i = 0 To Printer.FontCount - 1
            police.Items.Add(New VB6.ListBoxItem(Printer.Fonts(i), i))
        Next i
        On Error GoTo 0

        'rempli combo2

        For i = 6 To 48 Step 2
            Taille.Items.Add(New VB6.ListBoxItem(VB6.Format(i, "#0"), i))
        Next i

        ' Recuperation du curseur
        System.Windows.Forms.Cursor.Current = c_curseur

    End Sub

    '*************************************************
    ' raz des valeurs incorrectes dans une zone saisie *
    '*************************************************
    Public Function cnt_saisie(ByRef S As String) As String
        ' An empty entry or a lone minus sign is kept as typed, so a negative number can still be
        ' started; anything else goes through Val, e.g. "12abc" gives "12" and "abc" gives "0".
        If S = "" Or S = "-" Then
            cnt_saisie = S
        Else
            cnt_saisie = Val(S)
        End If
    End Function

    '*******************************************************************
    '* Gestion des différentes touches de fin de saisie pour une fiche *
    '*******************************************************************
    Public Sub gestion_clavier(ByRef KeyCode As Short, ByRef f As System.Windows.Forms.Form)
        ' Only Escape is handled; other keys are left to the caller.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' A screen inside the MDI parent is not closed here: the empty screen is shown
            ' instead, without asking.
            If f.MdiParent IsNot Nothing Then
                frmvide.Show()
            Else
                ' DefaultButton2 makes "No" the default, so pressing Enter keeps the screen open.
                If MsgBox("Confirmez-vous la fermeture de cet ecran SANS ENREGISTRER LES MODIFICATIONS ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Touche Echap") = MsgBoxResult.Yes Then
                    f.Close()
                End If
            End If
            ' KeyCode is passed ByRef, so setting it to 0 tells the caller the key has been
            ' consumed.
            KeyCode = 0

        End If
    End Sub

    '***************************************************************************
    '* Retourne le montant de l'impaye personnel pour le patient en cours      *
    '***************************************************************************
    Public Function calcul_impaye_perso() As Integer
        Dim imp As Recordset
        ' A clone is searched so the shared impaye recordset keeps its own index and current
        ' record.
        imp = impaye.Clone
        index_enr(imp, "num_patient")
        imp.Seek("=", num_patient)
        ' The index keeps one patient's rows together, so the loop stops at the first row of
        ' another patient; with no match the result stays 0.
        Do While Not imp.EOF And Not imp.NoMatch
            If imp.Fields("num_patient").Value <> num_patient Then
                ' pas sur , mais evite l'exploration totale
                Exit Do
            End If
            ' Only rows without a receipt number (num_recette = 0) count as unpaid.
            If imp.Fields("num_recette").Value = 0 Then
                calcul_impaye_perso = calcul_impaye_perso + imp.Fields("montant").Value
            End If
            imp.MoveNext()
        Loop
        imp.Close()
    End Function

    '***************************************************************************
    '* Retourne la variable de classe pour les tables globales dans type v=369  *
    '***************************************************************************
    Public Function calcul_classe_var(ByRef num As Integer) As Short
        ' The number is padded to at least three digits and its first digit is the class: 369
        ' gives 3, 45 ("045") gives 0.
        calcul_classe_var = Val(Mid(VB6.Format(num, "#000"), 1, 1))
    End Function

    '***************************************************************************
    '* Retourne le num de  doc pour les tables globales dans type cccxx=009901 *
    '***************************************************************************
    Public Function calcul_num_doc(ByRef num As Integer) As Integer
        ' The number is padded to at least four digits and its first two digits are dropped: 9901
        ' gives 1, 120345 gives 345.
        calcul_num_doc = Val(Mid(VB6.Format(num, "#0000"), 3))
    End Function
    '***************************************************************************
    '* Retourne le num de  doc pour les tables globales dans num de classe (cc) *
    '*  plus n° double (nn) sous forme ccnn = 1201 pour classe 12 et no_doc 1  *
    '*              en entree cxx et cc                                         *
    ' ************************************************************************* *
    Public Function calcul_num_doc_ext(ByRef num_classe As Short, ByRef num_doc As Integer) As Integer
        ' Class on two digits followed by the document on at least two: class 12 and document 1
        ' give 1201, document 105 gives 12105.
        calcul_num_doc_ext = Val(VB6.Format(num_classe, "00") & VB6.Format(num_doc, "#00"))
    End Function
    '***************************************************************************
    '* Retourne le num de la variable pour les tables globales dans type v=369 *
    '***************************************************************************
    Public Function calcul_num_var(ByRef num As Integer) As Integer
        ' Drops the class digit of the three-digit form: 369 gives 69, 5 ("005") gives 5.
        calcul_num_var = Val(Mid(VB6.Format(num, "#000"), 2))
    End Function

    '***************************************************************************
    '* MAJ du numéro de serie et de la version dans la base db                 *
    '***************************************************************************
    Public Sub maj_num_serie_version(ByRef db As Database)
        Dim t As Recordset
        On Error GoTo err_dao

        t = db.OpenRecordset("version", RecordsetTypeEnum.dbOpenTable)
        index_enr(t, "num")
        ' The first row in "num" order holds the serial number and the main version; the last row
        ' holds the sub-version.
        t.MoveFirst()
        edit_enr(t)
        t.Fields("commentaire").Value = num_serie
        t.Fields("version").Value = version_soft
        update_enr(t, False)
        If Not t.EOF Then
            ' With a single row, first and last are the same row, so its version ends up holding
            ' sous_version_soft.
            t.MoveLast()
            edit_enr(t)
            t.Fields("version").Value = sous_version_soft
            update_enr(t, False)
        End If
        t.Close()
        Exit Sub
err_dao:
        err_dao(Err.Number, Err.Description)
        Resume
    End Sub

    '***************************************************************************
    '* MAJ du numéro de serie et à jour la version dans toutes les bases    *
    '***************************************************************************
    Public Sub maj_num_serie()
        Dim d As Database
        Dim t As Recordset
        Dim nom As String
        On Error GoTo err_dao

        ' la base partagee
        d = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base_com)
        ' Every doctor row in the shared base has num_patient and num_patient_double reset to 0.
        t = d.OpenRecordset("medecin_base")
        t.MoveFirst()
        Do While Not t.EOF
            edit_enr(t)
            t.Fields("num_patient").Value = 0
            t.Fields("num_patient_double").Value = 0
            update_enr(t, False)
            t.MoveNext()
        Loop
        t.Close()
        d.Close()

        d = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base_com)
        maj_num_serie_version(d)
        d.Close()

        d = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base_pat)
        maj_num_serie_version(d)
        d.Close()

        ' The local base is only stamped when a local path has been set.
        If nom_base_loc <> "" Then
            d = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base_loc)
            maj_num_serie_version(d)
            d.Close()
        End If

        d = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base_med)
        maj_num_serie_version(d)

        'les bases de paramétres
        On Error Resume Next
        nom = chemin_local & "basemedi.mdb"
        If FileLen(nom) > 0 Then
            d = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom)
            maj_num_serie_version(d)
        End If

        nom = chemin_local & "basered.mdb"
        If FileLen(nom) > 0 Then
            d = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom)
            maj_num_serie_version(d)
        End If

        On Error Resume Next
        t.Close()
        d.Close()

        Exit Sub
err_dao:
        err_dao(Err.Number, Err.Description)
        Resume
    End Sub
    '***************************************************************************
    '* MAJ le champ confidentiel dans doe attribut ligne en fct du champ S     *
    '***************************************************************************
    Public Function maj_confidentiel(ByRef S As String) As Short
        If S <> "" Then
            maj_confidentiel = 1
            color_confidentiel = &HFF0000
        Else
            maj_confidentiel = -1
            color_confidentiel = &H0
        End If
    End Function

    '***************************************************************************
    '* MAJ le champ carnet dans doe attribut ligne en fct du champ S           *
    '* retourne le code couleur associé                                        *
    '***************************************************************************
    Public Function maj_carnet(ByRef S As String) As Integer
        Dim stemp As String
        Dim Date_examen As String
        Dim s_cour As String
        Dim num As Short

        num = 0
        stemp = S

        s_cour = baschaine.Extr(stemp, 0)
        s_cour = baschaine.Extr(stemp, 0)
        s_cour = baschaine.Extr(stemp, 0)
        s_cour = baschaine.Extr(stemp, 0)
        Date_examen = baschaine.Extr(stemp, 0)
        s_cour = baschaine.Extr(stemp, 0)
        s_cour = baschaine.Extr(stemp, 0)
        s_cour = baschaine.Extr(stemp, 0)
        s_cour = baschaine.Extr(stemp, 0)

        ' The fifth value read is the exam date; the ninth, when not empty, replaces it.
        If s_cour <> "" Then Date_examen = s_cour
        ' num is -1 (blue) when the chosen date is a valid date, otherwise it stays 0 (black).
        If IsDate(Date_examen) Then num = -1

        Select Case num
            Case -2 'avertissement et date lointaine
                color_carnet = &HFF00FF
                'couleur mauve
            Case -1 'avertissement
                color_carnet = &HFF0000
                'couleur bleu
            Case 0 'normal
                color_carnet = &H0
                'noir
            Case 1 'warning
                color_carnet = &HFF
            Case Else
                If flg_debug Then
                    sp_arret()
                End If
        End Select

        maj_carnet = num
    End Function
    '***************************************************************************
    '* modifie le num_consult dans la table   t pour le num pat   Npat=n1      *
    '* avec un numero de consultation  initial 1 qui devient n2                *
    '***************************************************************************
    Private Sub maj_num_consult_tb(ByRef n1 As Integer, ByRef n2 As Integer, ByRef t As Recordset)
        Dim t_tempo As Recordset
        Dim x As String
        On Error GoTo err_dao

        ' A clone is used so the caller's recordset keeps its index and position.
        t_tempo = t.Clone
        index_enr(t_tempo, "num_patient")
        t_tempo.Seek("=", n1)
        Do While Not t_tempo.EOF And Not t_tempo.NoMatch
            If t_tempo.Fields("num_patient").Value <> n1 Then
                ' pas sur , mais evite l'exploration totale
                Exit Do
            End If
            ' First pass: patient n1's documents still on consultation 1 are moved to n2.
            If t_tempo.Fields("num_consult").Value = 1 Then
                edit_enr(t_tempo)
                t_tempo.Fields("num_consult").Value = n2
                update_enr(t_tempo)
            End If
            t_tempo.MoveNext()
        Loop
        ' Second pass: any document on n2 that belongs to another patient is logged and put back
        ' to 1, so n2 ends up holding only patient n1's documents.
        index_enr(t_tempo, "num_consult")
        t_tempo.Seek("=", n2)
        Do While Not t_tempo.EOF And Not t_tempo.NoMatch
            If t_tempo.Fields("num_consult").Value <> n2 Then
                ' pas sur , mais evite l'exploration totale
                Exit Do
            ElseIf t_tempo.Fields("num_patient").Value <> n1 Then
                x = "maj_num_consult_tb : document modifié dans : " & t_tempo.Name & " - " & Str(t_tempo.Fields("num").Value) & " - " & Str(t_tempo.Fields("num_patient").Value) & " - " & Str(t_tempo.Fields("num_consult").Value)
                ecr_journal(x)
                edit_enr(t_tempo)
                t_tempo.Fields("num_consult").Value = 1
                update_enr(t_tempo)
                t_tempo.Seek("=", n2)
                Continue Do
            End If
            t_tempo.MoveNext()
        Loop
        t_tempo.Close()
        Exit Sub
err_dao:
        err_dao(Err.Number, Err.Description)
        Resume
    End Sub

    '*****************************************************************************************
    '*remet à n2 le num de consult des documents du patient n1 dont le num de consult est à 1
    '* pour les tables des journee  .50                                                      *
    '*****************************************************************************************
    Public Sub maj_num_consult_jour(ByRef n1 As Integer, ByRef n2 As Integer)
        ' Numbers of 1 or less are refused, so consultation 1 is never the target of the
        ' renumbering.
        If n1 <= 1 Or n2 <= 1 Then
            Exit Sub
        End If

        ' The same renumbering is applied to each of the five daily tables; each must be open as a
        ' table-type recordset with num_patient and num_consult indexes for Seek to work.
        maj_num_consult_tb(n1, n2, bio)
        maj_num_consult_tb(n1, n2, dessin)
        maj_num_consult_tb(n1, n2, docu)
        maj_num_consult_tb(n1, n2, feuillet)
        maj_num_consult_tb(n1, n2, b_image)

    End Sub
End Module
