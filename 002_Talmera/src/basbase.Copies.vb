' Copies single records and whole tables between DAO databases opened through the shared workspace
' zzzWork. Destination fields are matched to source fields by name, and copy_champ moves each
' value, putting a type default in place of a null. copy_enr and copy_table report problems by
' appending to the shared warning text and returning a code. delete_enr_complet instead rethrows
' errors raised after its table is open. init_work must run first because it creates zzzWork, and
' every other routine uses it to open databases or scan the open ones.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Teleservices.BaseUtil
Partial Module basbase
	''' <summary>
	''' Opens table t in database b, positions on record n with selenr and deletes it through
	''' delete_enr, returning that call's result. If the record is absent, a message is shown and
	''' the result stays 0. A failure while opening the database or table ends the whole
	''' application, while later failures close both handles and are rethrown to the caller.
	''' </summary>
	Function delete_enr_complet(ByRef n As Integer, ByRef b As String, ByRef t As String, Optional ByRef test As Object = Nothing, Optional ByRef n_new As Object = Nothing) As Short
		Dim db As DAO.Database
        Dim tb As DAO.Recordset
        Dim S As String
        S = "Sp: delete_enr_complet - Base: " & b & " Table: " & t
        On Error GoTo error_

        db = zzzWork.OpenDatabase(b)
		tb = db.OpenRecordset(t, DAO.RecordsetTypeEnum.dbOpenTable)
        ' From here on, errors come from selenr or delete_enr, and they are handed back to the
        ' caller instead of stopping the program.
        On Error GoTo error_appelant

        If selenr(n, tb, 2) Then
            delete_enr_complet = delete_enr(tb, n, test, n_new, Nothing)

        Else
            msg_defaut("l' enregistrement n =" & Str(n) & " n'existe pas ", S, Nothing, Nothing)

        End If

        GoTo Exit_Renamed
error_: 
        num_err = Err.Number
        description_err = Err.Description

        msg_defaut(erreur() & vbCrLf & "Arrêt du programme Teltarex", S, Nothing, Nothing)

        End

error_appelant:
        ' The exception is captured before Resume, because Resume clears Err and its exception.
        Dim ex_appelant As Exception = Err.GetException()
        Resume Fin_appelant
Fin_appelant:
        On Error Resume Next
        tb.Close()
        db.Close()
        ' Error handling is switched off so that the Throw below leaves the function instead of
        ' re-entering a handler.
        On Error GoTo 0
        Throw ex_appelant

Exit_Renamed: 
        On Error Resume Next
        tb.Close()
        db.Close()
    End Function

    ''' <summary>
    ''' Copies record n1 from table t1 of s1 into table t2 of s2, overwriting the destination record
    ''' with the same num or adding one when none exists. Returns 0 on success, -1 when n1 is
    ''' missing from the source, or num_err after any other error. test is passed to update_enr and
    ''' defaults to -1.
    ''' </summary>
    Function copy_enr(ByRef n1 As Integer, ByRef s1 As String, ByRef t1 As String, ByRef s2 As String, ByRef t2 As String, Optional ByRef test As Object = Nothing) As Short
		Dim i As Short
        Dim j As Short
        Dim no As Integer
        Dim b As DAO.Database
        Dim c As DAO.Recordset
        Dim D As DAO.Database
        Dim e As DAO.Recordset
        Dim flg As Short
        ' For each destination field position, this holds the matching source field position or -1
        ' when there is none. Indices run from 0 to 100.
        Dim tabindex(100) As Object

        On Error GoTo error_

        If IsNothing(test) Then
            flg = -1
        Else
            flg = test
        End If

        b = zzzWork.OpenDatabase(s1)
        D = zzzWork.OpenDatabase(s2)

        c = b.OpenRecordset(t1, DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
        e = D.OpenRecordset(t2, DAO.RecordsetTypeEnum.dbOpenTable)

        If Not selenr(n1, c, 2) Then

            warning = warning & baserreur.s_err_frm(56) & "L'enregistrement: " & CStr(n1) & " n'existe pas dans la table:" & t1 & vbCrLf
            copy_enr = -1
        Else

            ' Matching uses field names, and under Option Compare Text the comparison ignores
            ' case, so a destination field "Nom" takes its value from a source field "nom".
            For j = 0 To e.Fields.Count - 1
                tabindex(j) = -1
                For i = 0 To c.Fields.Count - 1
                    If CStr(e.Fields.Item(j).Name) = CStr(c.Fields.Item(i).Name) Then
                        tabindex(j) = i
                        Exit For
                    End If
                Next i
            Next j

            ' The destination is indexed on num, so Seek finds any existing copy of record n1.
            index_enr(e, "num")
            e.Seek("=", n1)

            If e.NoMatch Then
                ' Both branches leave e in an edit buffer, so the field assignments below land in
                ' it and update_enr commits them.
                no = addnew_enr(e, -1, True)

            Else

                edit_enr(e, Nothing)
            End If
            For j = 0 To e.Fields.Count - 1
                'UPGRADE_WARNING: Couldn't resolve default property of object tabindex(j). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If tabindex(j) >= 0 Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object tabindex(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    copy_champ(c.Fields.Item(tabindex(j)), e.Fields.Item(j))
                End If
            Next j

            update_enr(e, flg)
        End If

        GoTo Exit_Renamed
error_: 
        ' When err_dao returns True, Resume retries the statement that failed.
        Dim e_dao As Boolean = err_dao(Err.Number, Err.Description, True)

		If e_dao Then
			Resume
		End If

        warning = warning & baserreur.s_err_frm(56) & "Erreur pendant la copie de l'enregistrement: " & CStr(n1) & " dans la table:" & t1 & vbCrLf & erreur() & vbCrLf
        copy_enr = num_err
        Resume Exit_Renamed

Exit_Renamed: 
        On Error Resume Next
        c.Close()
        b.Close()
        e.Close()
        D.Close()
    End Function

    ''' <summary>
    ''' Copies every row of t1 into t2 in num order. flg selects the mode. With 0, only rows missing
    ''' from the destination are added. With 1, all rows are added or overwritten except num 0, num
    ''' 1 and the sep_demo value. With 3, those same rows only have their annule field copied onto
    ''' existing records. With 2, every row is copied. Rows whose num is below n1 are skipped.
    ''' Returns 0 normally, 1 if at least one row was lost, or num_err on a fatal error.
    ''' </summary>
    Function copy_table(ByRef s1 As String, ByRef t1 As String, ByRef s2 As String, ByRef t2 As String, Optional ByRef flg As Object = Nothing, Optional ByRef n1 As Object = Nothing) As Short
		Dim i, j As Short
        Dim no, k As Integer
        Dim b As DAO.Database
        Dim c As DAO.Recordset
        Dim D As DAO.Database
        Dim e As DAO.Recordset
        Dim a1 As Short
        Dim a As Integer
        Dim flg_rapport As Boolean
        Dim tabindex(100) As Object

        If IsNothing(flg) Then
            a1 = 0
        Else
            a1 = flg
        End If

        If a1 = -1 Then
            If flg_debug Then
                sp_arret(Nothing, Nothing)
            End If
        End If

        If IsNothing(n1) Then
            a = 0
        Else
            a = n1
        End If
        flg_rapport = False

        ' Any error while reading the current child form leaves flg_rapport False, which turns off
        ' the progress display.
        On Error Resume Next
        If frm_child_courante.Name = "frmreparation" Then
            flg_rapport = True
        End If

        On Error GoTo error_
        b = zzzWork.OpenDatabase(s1, False, DAO.RecordsetOptionEnum.dbReadOnly)
        D = zzzWork.OpenDatabase(s2)

        ' If the source table cannot be opened, error_tab_bloquee exits quietly on error 3011 or
        ' when flg_nouvelle_version is set. Any other error falls through to error_.
        On Error GoTo error_tab_bloquee
        c = b.OpenRecordset(t1, DAO.RecordsetTypeEnum.dbOpenTable)
        On Error GoTo error_
        e = D.OpenRecordset(t2, DAO.RecordsetTypeEnum.dbOpenTable)

        index_enr(c, "num")

        If Not (c.EOF And c.BOF) Then
            ' The last row in num order holds the highest num, so it serves as the progress
            ' maximum.
            c.MoveLast()
            If flg_rapport Then
                On Error Resume Next

                frm_child_courante.compteur_max = c.Fields("num").Value
                frm_child_courante.t_table = e.Properties.Item("nom").Value
                frm_child_courante.Refresh()
                On Error GoTo error_
            End If

        End If

        ' no is the destination table's sep_demo property, a num that modes 1 and 3 leave
        ' untouched.
        no = e.Properties.Item("sep_demo").Value
        For i = 0 To e.Fields.Count - 1
            tabindex(i) = -1
            For j = 0 To c.Fields.Count - 1
                If CStr(e.Fields.Item(i).Name) = CStr(c.Fields.Item(j).Name) Then
                    tabindex(i) = j
                    Exit For
                End If
            Next j
        Next i

        index_enr(c, "num")

        index_enr(e, "num")
        'UPGRADE_WARNING: Couldn't resolve default property of object tabindex(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Do While Not (c.EOF Or c.NoMatch)

            ' A null num becomes -1, so with n1 at 0 or above the row fails the k >= a test and is
            ' skipped.
            If IsDBNull(c.Fields.Item("num").Value) Then
                k = -1
            Else
                k = Val(reduc(c.Fields.Item("num").Value, Nothing))
            End If
            If k >= a Then
                e.Seek("=", k)

                ' And binds tighter than Or, so the test reads (NoMatch and mode 0) or (num not 0,
                ' 1 or sep_demo and mode 1 or 3) or mode 2. For example, with mode 1 and sep_demo
                ' 1000, k = 5 is copied and k = 1 is skipped.
                If e.NoMatch And a1 = 0 Or k <> 0 And k <> 1 And k <> no And (a1 = 1 Or a1 = 3) Or a1 = 2 Then
                    If a1 = 3 Then
                        If Not e.NoMatch Then
                            edit_enr(e, k)

                            e.Fields.Item("annule").Value = c.Fields.Item("annule").Value

                            ' A failed commit goes to error_enr, which records the row as lost,
                            ' sets the result to 1 and continues with the next statement, so the
                            ' rest of the table is still copied.
                            On Error GoTo error_enr
                            update_enr(e, False)
                            On Error GoTo error_
                        End If

                    Else
                        If e.NoMatch Then
                            addnew_enr(e, -1, True)
                        Else
                            edit_enr(e, k)
                        End If

                        For i = 0 To e.Fields.Count - 1
                            'UPGRADE_WARNING: Couldn't resolve default property of object tabindex(i). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            If tabindex(i) >= 0 Then
                                'UPGRADE_WARNING: Couldn't resolve default property of object tabindex(i). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                copy_champ(c.Fields.Item(tabindex(i)), e.Fields.Item(i))
                            End If
                        Next i

                        On Error GoTo error_enr
                        update_enr(e, False)
                        On Error GoTo error_
                    End If


                    ' Errors while updating the progress form are ignored, so they never interrupt
                    ' the copy.
                    On Error Resume Next
                    If flg_rapport Then
                        frm_child_courante.compteur = e.Fields.Item("num").Value

                        frm_child_courante.Refresh()

                        If flg_debug Then
                            Call System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                    On Error GoTo error_

                End If

            End If

            c.MoveNext()
        Loop

        GoTo Exit_Renamed

error_enr: 
        Dim e_dao As Boolean = err_dao(Err.Number, Err.Description, True)
        If e_dao Then
                Resume
        End If

        'Résume next: cas ou sorter les tables par ordre descendant provoque une table bloquée exclusivement
        warning = warning & baserreur.s_err_frm(50) & "Erreur pendant la copie de l'enregistrement " & CStr(c.Fields.Item("num").Value) & " de la table: " & t2 & vbCrLf & s_tab1 & erreur() & vbCrLf
        warning = warning & s_tab1 & "ATTENTION : Cet enregistrement est perdu ! ! ! !" & vbCrLf & vbCrLf
        copy_table = 1
        Resume Next

error_tab_bloquee: 
        If Err.Number = 3011 Or flg_nouvelle_version Then
            Resume Exit_Renamed
        End If

error_: 
        Dim e_dao_b = err_dao(Err.Number, Err.Description, True)

		If e_dao_b Then
			Resume
		End If

        warning = warning & baserreur.s_err_frm(51) & "Erreur fatale pendant la copie de la table: " & t2 & vbCrLf & s_tab1 & erreur() & vbCrLf
        warning = warning & s_tab1 & "ATTENTION : la nouvelle base n'est pas complete  ! ! ! !" & vbCrLf & vbCrLf
        copy_table = num_err
        Resume Exit_Renamed
        Resume


Exit_Renamed: 
        On Error Resume Next
        c.Close()
        e.Close()
        b.Close()
        D.Close()
    End Function
    'UPGRADE_NOTE: init_work obtient une nouvelle dimension. Cliquez ici pour plus d'aide 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Sub init_work(ByRef chemin_ini As String)
        On Error GoTo nouv_access
        DAODBEngine_definst.DefaultUser = "utilisateur_dao"
        DAODBEngine_definst.DefaultPassword = "<DAO_PASSWORD>"
        DAODBEngine_definst.SystemDB = chemin_nom_mda
        zzzWork = DAODBEngine_definst.CreateWorkspace("teltarex", "utilisateur_dao", "<DAO_PASSWORD>")
        Exit Sub
nouv_access: 
        ' Answering No stops the application. Otherwise the chosen folder is saved to Talmera.ini
        ' and the application stops, so the new path is used only on the next start.
        If MsgBox("Impossible d'accéder au groupe de travail d'teltarex, voulez-vous paramétrer à nouveau le dossier TELTAREX ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Talmera erreur") = MsgBoxResult.No Then
            End
        End If

        Dim OpenFileDialog1 As New System.Windows.Forms.FolderBrowserDialog
        OpenFileDialog1.Description = "Détermination du dossier d'Teltarex"

        OpenFileDialog1.ShowNewFolderButton = False
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The chosen folder is written to the Options section of the ini file stored in the
            ' folder chemin.
            AddToINI("Options", "chemin_teltarex", OpenFileDialog1.SelectedPath, chemin & "\Talmera.ini")
        End If

        MsgBox("Veuillez relancer Talmera pour confirmer ce nouveau paramétrage", MsgBoxStyle.Exclamation)
        End
    End Sub
    ''' <summary>
    ''' Copies f1 into f2, sending long binary destinations through ole_champ_champ. A null source,
    ''' a null result or any error falls into error_msg, which writes a default value. Dates get
    ''' 1/1/1900, except date_preleve, which is left unchanged. Text and memo get a single space,
    ''' numeric and boolean fields get 0, and long binary gets null. Any other type is passed to
    ''' gestion_arret.
    ''' </summary>
    Sub copy_champ(ByRef f1 As DAO.Field, ByRef f2 As DAO.Field)
        On Error GoTo error_msg
        If IsDBNull(f1.Value) Then
            GoTo error_msg
        End If
        Select Case f2.Type
            Case DAO.DataTypeEnum.dbLongBinary
                ole_champ_champ(f1, f2)
            Case Else
                f2.Value = f1.Value

        End Select
        ' This also catches values that the assignment left null in the destination.
        If IsDBNull(f2.Value) Then
            GoTo error_msg
        Else
            Exit Sub
        End If
error_msg: 
        Select Case f2.Type
            Case DAO.DataTypeEnum.dbDate
                If f2.Name <> "date_preleve" Then
                    f2.Value = CDate("1/1/1900")
                End If

            Case DAO.DataTypeEnum.dbText, DAO.DataTypeEnum.dbMemo
                f2.Value = " "

            Case DAO.DataTypeEnum.dbBoolean, DAO.DataTypeEnum.dbByte, DAO.DataTypeEnum.dbInteger, DAO.DataTypeEnum.dbLong, DAO.DataTypeEnum.dbSingle, DAO.DataTypeEnum.dbDouble
                f2.Value = 0

            Case DAO.DataTypeEnum.dbLongBinary
                f2.Value = System.DBNull.Value

            Case Else
            	gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "copy_champ", f2.Type)
        End Select
        ' No warning is logged for date_preleve, date_cession or long binary fields.
        If f2.Name <> "date_preleve" And f2.Name <> "date_cession" And f2.Type <> DAO.DataTypeEnum.dbLongBinary Then
            warning = warning & baserreur.s_err_frm(55) & "Valeur null dans le champ: " & f2.Name & " de la table: " & f2.SourceTable & vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' Gives each destination field the value of the origin field with the same name. Errors are
    ''' ignored, so a field with no namesake, or one whose assignment fails, keeps its current
    ''' value. Assignments take effect only if tbDestination is already in edit or add mode.
    ''' </summary>
    Sub CopieChamps(ByRef tbOrigine As DAO.Recordset, ByRef tbDestination As DAO.Recordset)
        Dim i As Short
        On Error Resume Next
        For i = 0 To tbDestination.Fields.Count - 1
            tbDestination.Fields.Item(i).Value = tbOrigine.Fields.Item(tbDestination.Fields.Item(i).Name).Value
        Next 
    End Sub

    ''' <summary>
    ''' Returns the name of the open database whose name contains the table's "base" property and
    ''' does not contain "etalon". If that property cannot be read, it falls back to the first open
    ''' database whose TableDefs include a table named tb.Name. If nothing matches, the result is an
    ''' empty string.
    ''' </summary>
    Function recherche_nom_base(ByRef tb As DAO.Recordset) As String
		Dim i, j As Short

        On Error GoTo error_


        Dim s_nom_table As String = CStr(tb.Properties.Item("base").Value)
        ' Errors during the name scan now reach the caller instead of the TableDefs fallback.
        On Error GoTo 0
        For i = 0 To zzzWork.Databases.Count - 1
            If InStr(zzzWork.Databases.Item(i).Name, s_nom_table, CompareMethod.Text) > 0 And InStr(zzzWork.Databases.Item(i).Name, "etalon", CompareMethod.Text) = 0 Then
                Exit For
            End If
        Next i
        ' The loop leaves i equal to Count only when no database matched.
        If i < zzzWork.Databases.Count Then
            Return zzzWork.Databases.Item(i).Name
        Else
            Return vbNullString
        End If

error_:

        For i = 0 To zzzWork.Databases.Count - 1
            For j = 0 To zzzWork.Databases.Item(i).TableDefs.Count - 1
                If tb.Name = zzzWork.Databases.Item(i).TableDefs.Item(j).Name Then
                    recherche_nom_base = zzzWork.Databases.Item(i).Name
                    ' Exit For leaves only the inner loop, so the check below is what stops the
                    ' outer scan once a name is found.
                    Exit For
                End If
            Next j
			If recherche_nom_base <> "" Then
                Return recherche_nom_base
			End If
		Next i

	End Function
	''' <summary>
	''' Returns the index in zzzWork.Databases of the first database holding a table named S,
	''' compared without regard to case. If none holds it, the function shows a message and returns
	''' -1.
	''' </summary>
	Function recherche_table(ByRef S As String) As Short
		Dim i As Short
		Dim j As Short

		For j = 0 To zzzWork.Databases.Count - 1
			For i = 0 To zzzWork.Databases.Item(j).TableDefs.Count - 1
                If S = zzzWork.Databases.Item(j).TableDefs.Item(i).Name Then
                    Exit For
                End If
			Next i
			' i stops short of Count only when the inner loop exited on a match.
			If i < zzzWork.Databases.Item(j).TableDefs.Count Then
				Exit For
			End If
		Next j
		If j = zzzWork.Databases.Count Then
			j = -1
            msg_defaut("Impossible de trouver une table" & vbCrLf & "Table : " & S, Nothing, "recherche d'une table", Nothing)
        End If
        Return j
    End Function
    ''' <summary>
    ''' Closes every recordset still open in every database of the workspace, but leaves the
    ''' databases open. The loops run backwards because closing a recordset removes it from its
    ''' Recordsets collection, which shifts the indices that follow.
    ''' </summary>
    Sub ferme_tables()
        Dim i As Short
        Dim j As Short

        For j = zzzWork.Databases.Count - 1 To 0 Step -1
            For i = zzzWork.Databases.Item(j).Recordsets.Count - 1 To 0 Step -1
                zzzWork.Databases.Item(j).Recordsets.Item(i).Close()
            Next 
        Next 


    End Sub

End Module
