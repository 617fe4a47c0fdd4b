' Adds records and fields through DAO. addnew_enr and zzzAddNewEnr start a new record, prefill it
' from an existing record found by its num field, then set num, leaving the caller's recordset in
' add mode. ajout_champ opens a database and hands it to ajout_champ_base, which adds a field,
' creating the table when missing, and can write a value into every row. The public routines send
' errors to err_dao and then Resume, which re-runs the failing statement.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Module basbase

    ''' <summary>
    ''' The error text is built first so every handler can show the table and source number; only
    ''' AddNew runs under Erreur_FctDao, where ErrDaoNew decides whether to retry it.
    ''' </summary>
    Private Sub zzzAddNewEnr(ByRef tb As DAO.Recordset, Optional ByVal NumEnrCopie As Integer = 0)
        Dim db As DAO.Recordset
		Dim mesg_err As String
		
		On Error GoTo Trt_Erreur
		
		mesg_err = ""
        mesg_err = mesg_err & "Erreur zzzAddNewEnr: " & vbCrLf
        mesg_err = mesg_err & "   - Table: = " & tb.Name & vbCrLf
        mesg_err = mesg_err & "   - NumEnrCopie: = " & CStr(NumEnrCopie) & vbCrLf
        mesg_err = mesg_err & vbCrLf
		
		On Error GoTo Erreur_FctDao
		CptErrDao = 0
		
		tb.AddNew()
		
        On Error GoTo Trt_Erreur
        If Not (tb.EOF And tb.BOF) And tb.RecordCount <> 0 Then

            ' A clone is searched so tb's pending new record is untouched; setting the index may
            ' fail, and the check below catches that.
            db = tb.Clone
            db.MoveFirst()
            On Error Resume Next
            db.Index = "num"
            On Error GoTo Trt_Erreur
            If db.Index <> "num" Then
                mesg_err = mesg_err & "Impossible de copier l'enregistrement n° " & CStr(NumEnrCopie) & " - Index 'Num' n'existe pas dans la table" & vbCrLf
                StopDev(mesg_err)
            Else
                db.Seek("=", NumEnrCopie)
                If db.NoMatch Then
                    mesg_err = mesg_err & "Impossible de copier l'enregistrement n° " & CStr(NumEnrCopie) & " - l'enregistrement n'existe pas dans la table" & vbCrLf
                    StopDev(mesg_err)
                Else
                    CopieChamps(db, tb)
                End If
            End If
            db.Close()
            db = Nothing
        Else
            mesg_err = mesg_err & "Impossible de copier l'enregistrement n° " & CStr(NumEnrCopie) & " - la table est vide" & vbCrLf
        End If

        On Error Resume Next
        ' num is cleared after the copy, and any failure here is ignored.
        tb.Fields.Item("num").Value = System.DBNull.Value

        On Error GoTo Trt_Erreur
        Exit Sub

Erreur_FctDao: 
        If ErrDaoNew(mesg_err, False) Then Resume 

        GoTo Aff_Erreur

Trt_Erreur: 
		mesg_err = mesg_err & LibelleErr()
		
Aff_Erreur:
        MssgErreur(mesg_err, True, True, True)
		
	End Sub
	
	''' <summary>
	''' n is the num of the record to copy, -1 when omitted; the result is the num given to the new
	''' record, which the caller still has to save with Update.
	''' </summary>
	Public Function addnew_enr(ByRef t As DAO.Recordset, Optional ByRef n As Object = Nothing, Optional ByRef f_xdb As Object = Nothing) As Integer
		Dim num_enr As Integer
		Dim tb As DAO.Recordset
		Dim n_enr As Integer
		Dim n_champ As Short
		Dim mesgsup As String
		Dim ancien_curseur As System.Windows.Forms.Cursor
		
		On Error GoTo err_
		
		ancien_curseur = System.Windows.Forms.Cursor.Current
		
		If IsNothing(n) Then
			n_enr =  - 1
		Else
			n_enr = n
		End If
		
		mesgsup = "Sp: addnew_enr - Table: " & t.Name
		
		ouverture_base_xdb(t, f_xdb)
		tb = t.Clone
		index_enr(tb, "num")
		
		' An empty table gets num 1 and a blank record.
		If tb.BOF And tb.EOF Then
			If n_enr > -1 Then msg_defaut("Erreur: table vide - pas d'enr n =" & Str(n_enr), mesgsup, Nothing, Nothing)
			num_enr = 1
			t.AddNew()
		Else
			
			' In demo mode the record just below the sep_demo separator sets the new number: with
			' sep_demo 100 and a previous record 57 the new num is 58, while a previous 99 counts
			' as full and falls back to the last record.
			If flg_demo And tb.Properties.Item("sep_demo").Value > 0 Then
				tb.Seek("=", tb.Properties.Item("sep_demo").Value)
				If tb.NoMatch Then
					msg_defaut("Erreur: Pas de sep_demo - n_sep_demo =" & Str(tb.Properties.Item("sep_demo").Value), mesgsup, Nothing, Nothing)
					tb.MoveLast()
				Else
					If tb.BOF Then
						msg_defaut("Erreur: Pas de zone démo - n_sep_demo =" & Str(tb.Properties.Item("sep_demo").Value), mesgsup, Nothing, Nothing)
						tb.MoveLast()
					Else
						tb.MovePrevious()
						If tb.BOF Then tb.MoveNext()
						If tb.Fields.Item("num").Value + 1 >= tb.Properties.Item("sep_demo").Value Then
							msg_defaut("Erreur: Zone démo pleine - n_sep_demo =" & Str(tb.Properties.Item("sep_demo").Value), mesgsup, Nothing, Nothing)
							tb.MoveLast()
						End If
					End If
				End If
			Else
				tb.MoveLast()
			End If
			
			' Outside demo mode this is the last num plus one, because the clone follows the num
			' index.
			num_enr = tb.Fields.Item("num").Value + 1
			If n_enr > -1 Then '--- utilisation du paramètre facultatif
				
				' The template is record n when selenr finds it, otherwise the first record; with
				' no n the first record is used.
				If Not selenr(n_enr, tb, 2) Then
					msg_defaut("Erreur: Pas d'enr pour la copie - n_copy =" & Str(n_enr), mesgsup, Nothing, Nothing)
					tb.MoveFirst()
				End If
			Else
				tb.MoveFirst()
			End If
			
			t.AddNew()
			
			' Fields are copied by position, num included; num is overwritten just after.
			For n_champ = 0 To tb.Fields.Count - 1
				t.Fields.Item(n_champ).Value = tb.Fields.Item(n_champ).Value
			Next 
			
		End If
		t.Fields.Item("num").Value = num_enr
		If flg_multi_utilisateur Then
			DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		End If
		
		tb.Close()
		tb = Nothing
        System.Windows.Forms.Cursor.Current = ancien_curseur
        addnew_enr = num_enr
        Exit Function

err_: 
		err_dao(Err.Number, Err.Description, Nothing)
		Resume
	End Function
	
	''' <summary>
	''' t gives the field size (0 when omitted) and v an optional fill value; table names match
	''' case-insensitively, and n_obj ends past the last index when none matches.
	''' </summary>
	Public Sub ajout_champ_base(ByRef db As DAO.Database, ByRef nom_table As String, ByRef nom_champ As String, ByRef type_champ As Short, Optional ByRef t As Object = Nothing, Optional ByRef v As Object = Nothing)
		Dim tbl As DAO.TableDef
		Dim fld As DAO.Field
		Dim n_obj As Short
		Dim n_champ As Short
		Dim tl As Short
		Dim tb As DAO.Recordset
		
		On Error GoTo err_
		tb = Nothing
		
        If IsNothing(t) Then
            tl = 0
        Else
            tl = t
        End If
        For n_obj = 0 To db.TableDefs.Count - 1
            If LCase(db.TableDefs.Item(n_obj).Name) = LCase(nom_table) Then Exit For
        Next n_obj
        If n_obj > db.TableDefs.Count - 1 Then
            tbl = db.CreateTableDef(nom_table)
            fld = tbl.CreateField(nom_champ)
            fld.Type = type_champ
            fld.Size = tl
            ' Under Resume Next, a field type that rejects AllowZeroLength does not stop the
            ' addition.
            On Error Resume Next
            fld.AllowZeroLength = True
			
            On Error GoTo err_
            fld.Required = True
			
            tbl.Fields.Append(fld)
            db.TableDefs.Append(tbl)
            db.TableDefs.Refresh()
        Else
            tbl = db.TableDefs.Item(n_obj)
            For n_champ = 0 To db.TableDefs(nom_table).Fields.Count - 1
                ' An existing field skips both creation and fill.
                If LCase(db.TableDefs(nom_table).Fields.Item(n_champ).Name) = LCase(nom_champ) Then GoTo champexist
            Next 
            fld = tbl.CreateField(nom_champ)
            fld.Type = type_champ
            fld.Size = tl
            On Error Resume Next
            fld.AllowZeroLength = True

            On Error GoTo err_
            fld.Required = True

            tbl.Fields.Append(fld)
            tbl.Fields.Refresh()
        End If
		
        '----- Copie de l'attribut entrer dans les champs vides
        If Not IsNothing(v) Then
            tb = db.OpenRecordset(nom_table, DAO.RecordsetTypeEnum.dbOpenTable)
            ' v is written into every row, not only empty ones.
            Do Until tb.EOF
                edit_enr(tb, Nothing)
                tb.Fields.Item(nom_champ).Value = v
                update_enr(tb, False)
                tb.MoveNext()
            Loop 
        End If
champexist: 
		
		' tb is still Nothing when no fill ran, so Close may fail here.
		On Error Resume Next
		tb.Close()
		Exit Sub
		
err_: 
		err_dao(Err.Number, Err.Description, Nothing)
		Resume

    End Sub
	
	''' <summary>
	''' Reads through a late-bound value() call and turns a database Null into an empty string.
	''' </summary>
	Public Function videsinull(ByVal entree As Object) As String
		If IsDBNull(entree.value()) Then
			videsinull = ""
		Else
			videsinull = entree.value()
		End If
		
	End Function
	
	Public Sub ajout_champ(ByRef nom_base As String, ByRef nom_table As String, ByRef nom_champ As String, ByRef type_champ As Short, Optional ByRef t As Object = Nothing, Optional ByRef v As Object = Nothing)
		Dim db As DAO.Database
		
		On Error GoTo err_
		
		db = Teleservices.BaseUtil.zzzWork.OpenDatabase(nom_base)
		ajout_champ_base(db, nom_table, nom_champ, type_champ, t, v)
		db.Close()
		Exit Sub
		
err_: 
		err_dao(Err.Number, Err.Description, Nothing)
		Resume
		
	End Sub
	
End Module
