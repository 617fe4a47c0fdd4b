Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DAO
Imports Teleservices
Imports Teleservices.BaseUtil

Partial Module basbase
	
	' routine qui ferme toutes les bases de la workspace
	' (appelee a la fin des programmes) (bas)
	Public Sub ferme_bases()
		Dim i, j As Short ' compteurs
		
		' Errors are ignored so that one failed close does not leave the remaining bases open.
		On Error Resume Next ' ferme toutes les tables
		
		' d'abord toutes les tables
		For j = zzzWork.Databases.Count - 1 To 0 Step -1 ' toutes les bases ouvertes
			' Loops run from the last index down, because closing an item removes it from its
			' collection and would shift the items still to be visited.
			For i = zzzWork.Databases.Item(j).Recordsets.Count - 1 To 0 Step -1 ' toutes les tables ouvertes
				zzzWork.Databases.Item(j).Recordsets.Item(i).Close()
			Next 
			zzzWork.Databases.Item(j).Close()
		Next 
	End Sub
	
	
	' fonction qui duplique une base et qui fait ressortir toutes
	' les erreurs (bas)
	Public Function duplic_base(ByRef s1 As String, ByRef s2 As String, Optional ByRef f As Object = Nothing) As Short
		Dim r, rr As Database ' bases de donnees
		Dim rs As Recordset ' recordset
		Dim i, flg_type_dupli As Short
		Dim ir As Short
		
		On Error GoTo err_dup ' traitement des erreurs
		If IsNothing(f) Then
			flg_type_dupli = 0
		Else
			flg_type_dupli = f
		End If
		' on compacte la base courante dans le fichier s2
		UpgradeSupport.DAODBEngine_definst.CompactDatabase(s1, s2)
		' Refreshes the engine cache so the copy opened below reflects the compacted file.
		UpgradeSupport.DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		' on ouvre les fichiers
		r = zzzWork.OpenDatabase(s1)
		rr = zzzWork.OpenDatabase(s2)
		' on vide les tables de la base duplicata
		For i = rr.TableDefs.Count - 1 To 0 Step -1
			If (rr.TableDefs.Item(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				' Flag -1 drops each user table. 0 empties every table. 1 keeps records whose num
				' is 1 or less or equals sep_demo. 2 keeps records whose num is at most sep_demo.
				' 3 or more leaves the data as it is.
				If flg_type_dupli = -1 Then
					rr.TableDefs.Delete((i))
				Else
					' pour chaque table de la nouvelle base
					If flg_type_dupli < 3 Then
						rs = rr.OpenRecordset((rr.TableDefs.Item(i).Name), DAO.RecordsetTypeEnum.dbOpenTable)
						' Each user table must carry the sep_demo property. If it is missing, the
						' duplication ends through err_dup.
						ir = rs.Properties("sep_demo").Value
						While Not rs.EOF
							If flg_type_dupli = 0 Or (flg_type_dupli = 1 And rs.Fields("num").Value > 1 And rs.Fields("num").Value <> ir) Or (flg_type_dupli = 2 And rs.Fields("num").Value > ir) Then
								delete_enr(rs, Nothing, False, Nothing, True)
							End If
							rs.MoveNext()
						End While
						
						rs.Close()
					End If
				End If
			End If
		Next 
		
		' on ferme tout
		GoTo sortie
err_dup: 
		num_err = Err.Number ' erreur pendant la duplication
		description_err = Err.Description
		warning = warning & s_err_frm(52) & "Erreur pendant la duplication de la base: " & s1 & vbCrLf & erreur() & vbCrLf
		' This is the only place a value is returned, so success gives 0.
		duplic_base = num_err
		Resume sortie
sortie: 
		' Errors are ignored because rs may never have been opened.
		On Error Resume Next
		rs.Close()
		r.Close()
		rr.Close()
	End Function
	
	
	' fonction qui copie les donnees d'une base dans une autre (copie s2 dans s1)
	' (bas)
	Public Function copy_base(ByRef s1 As String, ByRef s2 As String, Optional ByRef f As Object = Nothing) As Integer
		Dim r, rr As Database ' bases de donnees
		Dim j, flg_type_copy As Short
		If IsNothing(f) Then
			flg_type_copy = 0
		Else
			flg_type_copy = f
		End If
		' si flg_debug alors
		If flg_type_copy = -1 Then
			If flg_debug Then
				sp_arret()
			End If
		End If
		
		On Error GoTo err_copy ' traitement des erreurs
		' on ouvre les fichiers
		r = zzzWork.OpenDatabase(s1)
		rr = zzzWork.OpenDatabase(s2)
		' pour chaque table de la nouvelle base
		For j = 0 To rr.TableDefs.Count - 1
			If (rr.TableDefs.Item(j).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				On Error Resume Next
				' si la table existe dans les deux base
				If BaseUtil.TestPresenceTable(r, rr.TableDefs.Item(j).Name) Then
					' The handler is restored before copying so that copy_table failures reach
					' err_copy.
					On Error GoTo err_copy
					copy_table(s1, rr.TableDefs.Item(j).Name, s2, rr.TableDefs.Item(j).Name, flg_type_copy)
				End If
				On Error GoTo err_copy
			End If
		Next 
		
		' on ferme tout
		GoTo sortie
err_copy: 
		num_err = Err.Number ' erreur fatale = ceci ne peut PAS arriver
		description_err = Err.Description
		' The report names s2, the source being copied.
		warning = warning & s_err_frm(51) & "Erreur fatale pendant la copie de la base: " & s2 & vbCrLf & s_tab1 & erreur() & vbCrLf
		warning = warning & s_tab1 & "ATTENTION : la nouvelle base n'est pas complete  ! ! ! !" & vbCrLf & vbCrLf
		copy_base = num_err
		Resume sortie
sortie: 
		On Error Resume Next
		r.Close()
		rr.Close()
	End Function
	
	
	' procedure qui rajoute ou remplace un index (bas)
	Public Sub ajout_index_base(ByRef db As Database, ByRef nom_table As String, ByRef nom_index As String, ByRef flg_primary As Short, Optional ByRef s3 As Object = Nothing, Optional ByRef s4 As Object = Nothing, Optional ByRef s5 As Object = Nothing, Optional ByRef s6 As Object = Nothing, Optional ByRef s7 As Object = Nothing, Optional ByRef s8 As Object = Nothing)
		Dim idx As Index ' index
		Dim f As Field ' champs
		
		On Error GoTo err_aij ' traitement des erreurs
		
		On Error Resume Next
		' Any index with this name is removed first, ignoring the error if there is none, so the
		' index can be created again.
		db.TableDefs.Item(nom_table).Indexes.Delete(nom_index)
		On Error GoTo err_aij
		idx = db.TableDefs.Item(nom_table).CreateIndex(nom_index)
		' cree les champs
		If Not IsNothing(s3) Then
			f = idx.CreateField(s3)
			idx.Fields.Append(f)
			If Not IsNothing(s4) Then
				f = idx.CreateField(s4)
				idx.Fields.Append(f)
			End If
			If Not IsNothing(s5) Then
				f = idx.CreateField(s5)
				idx.Fields.Append(f)
			End If
			If Not IsNothing(s6) Then
				f = idx.CreateField(s6)
				idx.Fields.Append(f)
			End If
			If Not IsNothing(s7) Then
				f = idx.CreateField(s7)
				idx.Fields.Append(f)
			End If
			If Not IsNothing(s8) Then
				f = idx.CreateField(s8)
				idx.Fields.Append(f)
			End If
		Else
			f = idx.CreateField(nom_index)
			idx.Fields.Append(f)
		End If
		' il est primaire ou non
		idx.Primary = flg_primary
		' on ajoute l'index a la table
		db.TableDefs.Item(nom_table).Indexes.Append(idx)
		Exit Sub
		
		' traitement des erreurs
err_aij: 
		err_dao(Err.Number, Err.Description)
		' After err_dao runs, the failing statement is executed again.
		Resume
	End Sub
	
	Public Sub AjoutePropriete(ByRef db As Database, ByRef NomTable As String, ByRef NomPropriete As String, ByRef TypePropriete As Short, ByRef ValeurPropriete As Object)
		zzzAjoutePropriete(db, NomTable, NomPropriete, TypePropriete, ValeurPropriete)
	End Sub
	
	Private Sub zzzAjoutePropriete(ByRef db As Database, ByRef NomTable As String, ByRef NomPropriete As String, ByRef TypePropriete As Short, ByRef ValeurPropriete As Object)
		
		Dim NewProp As DAO.Property
		
		Dim MessErreur As String = ""
		
		' traitement des erreurs
		On Error GoTo err_AjoutePropriete
		
		' The message is built before any change so that every failure path can report the full
		' context.
		MessErreur = MessErreur & "Erreur zzzAjoutePropriete: " & vbCrLf
		MessErreur = MessErreur & "   - Base" & db.Name & vbCrLf
		MessErreur = MessErreur & "   - NomTable: " & NomTable & vbCrLf
		MessErreur = MessErreur & "   - NomPropriete: " & NomPropriete & vbCrLf
		MessErreur = MessErreur & "   - TypePropriete: " & CStr(TypePropriete) & vbCrLf
		MessErreur = MessErreur & "   - ValeurPropriete: " & CStr(ValeurPropriete) & vbCrLf
		MessErreur = MessErreur & vbCrLf
		
		
		' si la table n'existe pas
		If Not BaseUtil.TestPresenceTable(db, NomTable) Then
			MessErreur = MessErreur & "   La table n'existe pas"
			' This skips LibelleErr, because no error was raised.
			GoTo err_AjoutePropriete2
		End If
		
		' The old property, if any, is removed before the new one is appended, so Append does not
		' meet a duplicate name.
		If Not zzzTestPresencePropriete(db, NomTable, NomPropriete, TypePropriete) Then
			zzzSupprimePropriete(db, NomTable, NomPropriete)
			NewProp = db.TableDefs.Item(NomTable).CreateProperty(NomPropriete, TypePropriete, ValeurPropriete)
			db.TableDefs.Item(NomTable).Properties.Append(NewProp)
		End If
		
		Exit Sub
		
		' traitement des erreurs
err_AjoutePropriete: 
		
		' Falls through to the shared display below.
		MessErreur = MessErreur & LibelleErr
		
err_AjoutePropriete2: 
		
		MssgErreur(MessErreur, True, True, True)
	End Sub
	
	
	' Procedure qui rajoute un index
	' INPUT :
	'          db        : base de donnees
	'          NomTable  : nom de la table
	'          NomIndex  : nom de l'index
	'          FlgPrimary : True si index primaire
	'          s3 -> s8  : les champs
	Public Sub AjouteIndex(ByRef db As Database, ByVal NomTable As String, ByVal NomIndex As String, Optional ByVal FlgPrimary As Boolean = False, Optional ByVal s3 As Object = Nothing, Optional ByVal s4 As Object = Nothing, Optional ByVal s5 As Object = Nothing, Optional ByVal s6 As Object = Nothing, Optional ByVal s7 As Object = Nothing, Optional ByVal s8 As Object = Nothing)
		' rajoute un index
		zzzAjouteIndex(db, NomTable, NomIndex, FlgPrimary, s3, s4, s5, s6, s7, s8)
	End Sub
End Module
