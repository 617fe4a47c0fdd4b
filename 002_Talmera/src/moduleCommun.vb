Option Compare Text

Module moduleCommun

    ''' <summary>
    ''' Upgrades the HPRIM database in place. Each step checks for its column or table first, so the
    ''' routine can be run again on a base that is already upgraded. The base is compacted at the
    ''' end.
    ''' </summary>
    Public Sub maj_base_hprim()

        Dim table As DAO.TableDef
        Dim i, j As Short

        Dim index As DAO.Index

        Dim ReplTable As DAO.TableDef
        Dim TableIn, pos_table_hprim As Short
        Dim replbase As DAO.Database

        Dim k As Short
        Dim TrouveTableHPRIM, TrouveChampHprim As Boolean

        Dim rsTemp As DAO.Recordset

        On Error GoTo erreur

        '' ouverture de la base HPRIM
        replbase = DAODBEngine_definst.OpenDatabase(cheminHPRIM + "\" + nomBaseHPRIM)

        ' recherche de la position de la table hprim_corresp
        For TableIn = 0 To replbase.TableDefs.Count - 1

            ' pos_table_hprim is reused for three tables in turn. Each search loop sets it for the
            ' field loop that follows.
            If replbase.TableDefs(TableIn).Name = nomTableHPRIMCORRESP Then
                pos_table_hprim = TableIn
                Exit For
            End If
        Next TableIn

        ' Look for field in Table.
        For k = 0 To replbase.TableDefs(pos_table_hprim).Fields.Count - 1

            If replbase.TableDefs(pos_table_hprim).Fields(k).Name = "unite" Then
                ' Lets the unite column of the corresp table store empty strings as well as Null.
                If Not replbase.TableDefs(pos_table_hprim).Fields(k).AllowZeroLength Then
                    replbase.TableDefs(pos_table_hprim).Fields(k).AllowZeroLength = True
                End If
            End If


        Next k


        ' recherche de la position de la table hprim
        For TableIn = 0 To replbase.TableDefs.Count - 1

            If replbase.TableDefs(TableIn).Name = nomTableHPRIM Then
                pos_table_hprim = TableIn
                Exit For
            End If
        Next TableIn

        ' Look for field in Table.
        TrouveChampHprim = False

        For k = 0 To replbase.TableDefs(pos_table_hprim).Fields.Count - 1
            ' If any one of the four new names is present, all four are taken as present and the
            ' copy below is skipped unless the old columns are still there.
            If replbase.TableDefs(pos_table_hprim).Fields(k).Name = nomChampMessTraites Or replbase.TableDefs(pos_table_hprim).Fields(k).Name = nomChampProp Or replbase.TableDefs(pos_table_hprim).Fields(k).Name = nomChampConsulte Or replbase.TableDefs(pos_table_hprim).Fields(k).Name = nomChampPatConnu Then
                TrouveChampHprim = True
                Exit For
            End If
        Next k

        If Not TrouveChampHprim Or Champ_Existe(replbase.TableDefs(pos_table_hprim), "messTraites") Then
            ReplTable = replbase.TableDefs(pos_table_hprim)

            ' Each new column copies AllowZeroLength and Required from the old column it replaces,
            ' so the moved data meets the same rules.
            If Not Champ_Existe(ReplTable, nomChampMessTraites) Then ReplTable.Fields.Append(ReplTable.CreateField(nomChampMessTraites, DAO.DataTypeEnum.dbText, 255))
            ReplTable.Fields(nomChampMessTraites).AllowZeroLength = ReplTable.Fields("messTraites").AllowZeroLength
            ReplTable.Fields(nomChampMessTraites).Required = ReplTable.Fields("messTraites").Required

            If Not Champ_Existe(ReplTable, nomChampConsulte) Then ReplTable.Fields.Append(ReplTable.CreateField(nomChampConsulte, DAO.DataTypeEnum.dbText, 255))
            ReplTable.Fields(nomChampConsulte).AllowZeroLength = ReplTable.Fields("consulte").AllowZeroLength
            ReplTable.Fields(nomChampConsulte).Required = ReplTable.Fields("consulte").Required

            If Not Champ_Existe(ReplTable, nomChampProp) Then ReplTable.Fields.Append(ReplTable.CreateField(nomChampProp, DAO.DataTypeEnum.dbText, 255))
            ReplTable.Fields(nomChampProp).AllowZeroLength = ReplTable.Fields("prop").AllowZeroLength
            ReplTable.Fields(nomChampProp).Required = ReplTable.Fields("prop").Required

            If Not Champ_Existe(ReplTable, nomChampPatConnu) Then ReplTable.Fields.Append(ReplTable.CreateField(nomChampPatConnu, DAO.DataTypeEnum.dbText, 255))
            ReplTable.Fields(nomChampPatConnu).AllowZeroLength = ReplTable.Fields("pat_connu").AllowZeroLength
            ReplTable.Fields(nomChampPatConnu).Required = ReplTable.Fields("pat_connu").Required

            rsTemp = replbase.OpenRecordset(ReplTable.Name, DAO.RecordsetTypeEnum.dbOpenTable)

            ' A table-type recordset gives an exact RecordCount. On an empty table MoveFirst is
            ' skipped, since it would raise an error.
            If rsTemp.RecordCount > 0 Then

                '' MAJ du champ commentaire
                rsTemp.MoveFirst()

                Do While rsTemp.EOF = False

                    rsTemp.Edit()
                    ' Every row is copied into the new columns before the old columns are deleted
                    ' below. Reversing this order would lose the data.
                    rsTemp.Fields(nomChampMessTraites).Value = rsTemp.Fields("MessTraites").Value
                    rsTemp.Fields(nomChampConsulte).Value = rsTemp.Fields("consulte").Value
                    rsTemp.Fields(nomChampProp).Value = rsTemp.Fields("prop").Value
                    rsTemp.Fields(nomChampPatConnu).Value = rsTemp.Fields("pat_connu").Value
                    rsTemp.Update(DAO.UpdateCriteriaEnum.dbCriteriaKey, False)
                    rsTemp.MoveNext()
                Loop

            End If
            rsTemp.Close()
            rsTemp = Nothing
            ReplTable = Nothing
        End If

        'suppression des champs messTraites, consulte, prop, pat_connu dans la table hprim
        Delete_Field(replbase, nomTableHPRIM, "messTraites")
        ' Delete_Field does nothing when the column is already gone, so these calls are harmless
        ' on later runs.
        Delete_Field(replbase, nomTableHPRIM, "consulte")
        Delete_Field(replbase, nomTableHPRIM, "prop")
        Delete_Field(replbase, nomTableHPRIM, "pat_connu")

        '' ajout du champ cabinet dans la table code
        ' recherche de la position de la table code
        For TableIn = 0 To replbase.TableDefs.Count - 1

            If replbase.TableDefs(TableIn).Name = nomTableCode Then
                pos_table_hprim = TableIn
                Exit For
            End If
        Next TableIn

        ' Look for field in Table.
        TrouveChampHprim = False

        For TableIn = 0 To replbase.TableDefs(pos_table_hprim).Fields.Count - 1
            If replbase.TableDefs(pos_table_hprim).Fields(TableIn).Name = "cabinet" Then
                TrouveChampHprim = True
                Exit For
            End If
        Next TableIn

        ' creation du champ cabinet
        If Not TrouveChampHprim Then
            ReplTable = replbase.TableDefs(pos_table_hprim)

            ReplTable.Fields.Append(ReplTable.CreateField("cabinet", DAO.DataTypeEnum.dbText, 50))

            ' Existing rows get Null in cabinet. Only the row with num = 1 is then filled from the
            ' ini file.
            ReplTable.Fields("cabinet").AllowZeroLength = True
            ReplTable = Nothing

            '' update de la table code
            replbase.Execute("UPDATE [" & nomTableCode & "] SET cabinet = """ & Replace(CStr(GetIni("Cabinet", "cabinet", chemin & "\Talmera.ini")), """", """""") & """ WHERE num = 1;")
        End If

        '' creation de la table médecin proposé
        Dim TrouveTable As Boolean

        ' Look for the proposed doctor table
        TrouveTable = False

        For TableIn = 0 To replbase.TableDefs.Count - 1

            If replbase.TableDefs(TableIn).Name = NomTableMedCorresp Then
                TrouveTable = True
                Exit For
            End If
        Next

        ' If the table doesn't exist, create it.
        If Not TrouveTable Then

            ' Create new table.
            table = replbase.CreateTableDef(NomTableMedCorresp)

            With table
                ' Create fields and append them to the new TableDef object.
                .Fields.Append(.CreateField("num", DAO.DataTypeEnum.dbLong))

                ' Create and set properties for the index.

                index = .CreateIndex

                With index
                    .Name = "num"
                    .Fields.Append(.CreateField("num"))
                    .Primary = True

                End With

                ' Append newly created index to table.
                .Indexes.Append(index)
                ' dbFixedField plus dbAutoIncrField makes num an AutoNumber. It is set before the
                ' TableDef is appended, because Attributes cannot be changed after that.
                .Fields("num").Attributes = DAO.FieldAttributeEnum.dbFixedField Or DAO.FieldAttributeEnum.dbAutoIncrField

                ' Create new field and index on it.
                .Fields.Append(.CreateField("nom_med_labo", DAO.DataTypeEnum.dbText, 50))

                index = .CreateIndex

                With index
                    .Name = "nom_med_labo"
                    .Fields.Append(.CreateField("nom_med_labo"))

                End With

                .Indexes.Append(index)

                ' Create new field.
                .Fields.Append(.CreateField("num_med_teltarex", DAO.DataTypeEnum.dbLong))
            End With

            ' Nothing defined above is saved until the TableDef is appended here.
            replbase.TableDefs.Append(table)

        End If

        '' creation de la table patient proposé
        ' Look for the proposed patient table
        TrouveTable = False

        For TableIn = 0 To replbase.TableDefs.Count - 1

            If replbase.TableDefs(TableIn).Name = NomTablePatCorresp Then
                TrouveTable = True
                Exit For
            End If
        Next

        ' If the table doesn't exist, create it.
        If Not TrouveTable Then

            ' Create new table.
            table = replbase.CreateTableDef(NomTablePatCorresp)

            With table
                ' Create fields and append them to the new TableDef object.
                .Fields.Append(.CreateField("num", DAO.DataTypeEnum.dbLong))

                ' Create and set properties for the index.

                index = .CreateIndex

                With index
                    .Name = "num"
                    .Fields.Append(.CreateField("num"))
                    .Primary = True

                End With

                ' Append newly created index to table.
                .Indexes.Append(index)
                .Fields("num").Attributes = DAO.FieldAttributeEnum.dbFixedField Or DAO.FieldAttributeEnum.dbAutoIncrField

                ' Create new field and index on it.
                .Fields.Append(.CreateField("nom_pat_labo", DAO.DataTypeEnum.dbText, 100))

                index = .CreateIndex

                With index
                    .Name = "nom_med_labo"
                    .Fields.Append(.CreateField("nom_pat_labo"))

                End With

                .Indexes.Append(index)

                ' Create new field.
                .Fields.Append(.CreateField("num_pat_teltarex", DAO.DataTypeEnum.dbLong))
            End With

            replbase.TableDefs.Append(table)

        End If

        ' The base is closed first so the file is not held open while it is compacted.
        replbase.Close()
        replbase = Nothing
        ''compactage de la base de donnees HPRIM
        compacte_base(cheminHPRIM & "\" & nomBaseHPRIM)

fin:
        Exit Sub

erreur:
        ' Error 3283 resumes at the next statement so the rest of the upgrade still runs. Error
        ' 3356 ends the routine without compacting. Any other error shows a message.
        If Err.Number = 3283 Then
            Resume Next
        End If
        If Err.Number = 3356 Then
            Resume fin
        End If
        MsgBox("Erreur " & Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation)
        If Not replbase Is Nothing Then
            replbase.Close()
        End If
    End Sub

    ''' <summary>
    ''' Removes s_delfield from s_tablename only if it exists. Errors are shown and then swallowed,
    ''' so the caller carries on.
    ''' </summary>
    Private Sub Delete_Field(ByRef db1 As DAO.Database, ByRef s_tablename As String, ByRef s_delfield As String)

        Dim i, j As Short

        On Error GoTo erreur
        ' Loop until the field is found in the collection.

        For i = 0 To db1.TableDefs.Count - 1

            ' When the table is found, look for the field.
            If db1.TableDefs(i).Name = s_tablename Then
                For j = 0 To db1.TableDefs(i).Fields.Count - 1
                    ' When field is found, delete it.
                    If db1.TableDefs(i).Fields(j).Name = s_delfield Then
                        db1.TableDefs(i).Fields.Delete(s_delfield)
                        Exit For
                    End If
                Next j
            End If
        Next i
        Exit Sub

erreur:
        MsgBox(Err.Number & " : " & Err.Description)
    End Sub

    Private Function Champ_Existe(ByRef td As DAO.TableDef, ByRef s_champ As String) As Boolean
        Dim f As DAO.Field
        For Each f In td.Fields
            If f.Name = s_champ Then
                Return True
            End If
        Next f
        Return False
    End Function

    Public Sub Traite_Erreur(ByRef s_ProcName As String)


        ' Reads the current Err object, so it must be called from an error handler before Err is
        ' cleared.
        MsgBox("Erreur n°" & Err.Number & " : " & Err.Description, MsgBoxStyle.OkOnly, s_ProcName)

    End Sub

    Public Function Formattage_Date_Naiss(ByRef s_dateIn As String) As String
        On Error GoTo Erreur

        Dim s_date As String
        Dim s_annee, ss_annee As String

        ' Only 8-character dates such as dd/mm/yy are rewritten. Every other value is returned
        ' unchanged.
        If Len(s_dateIn) = 8 And IsDate(s_dateIn) Then
            ss_annee = Mid(s_dateIn, 7, 2)
            'annee sur deux chiffres
            s_date = Mid(s_dateIn, 1, 6) + "20" + ss_annee
            ' The birth year is placed in the last hundred years. For example, 12/05/47 first
            ' becomes 12/05/2047, which is in the future, so 12/05/1947 is used. 12/05/15 stays
            ' 12/05/2015.
            If CDate(s_date) > Today Then
                s_date = Mid(s_dateIn, 1, 6) + "19" + ss_annee
                'pb pour les patients de plus de 100 ans
            End If
            Formattage_Date_Naiss = s_date
        Else
            'date de naissance non standard (hors modeles ), on ne change rien
            Formattage_Date_Naiss = s_dateIn
        End If
        Exit Function

Erreur:
        Traite_Erreur("Formattage_Date_Naiss")
        ' The message is shown first, then this marker is returned instead of a date.
        Formattage_Date_Naiss = "date non conforme"
    End Function

    Public Function sql_str(ByRef sInput As String) As String
        ' Doubles single quotes for use inside a '...' SQL literal. For example, O'Neil becomes
        ' O''Neil. The surrounding quotes are not added.
        sql_str = Replace(sInput, "'", "''", 1, -1, CompareMethod.Text)
    End Function

End Module
