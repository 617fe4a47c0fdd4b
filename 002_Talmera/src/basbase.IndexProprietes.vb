' Changes the structure of DAO databases by creating and dropping table indexes and table
' properties, and deletes the current record of a DAO recordset under permission rules. Public
' routines that take a database path open it through zzzWork, hand the open Database to a worker
' routine, then close it. The private zzz routines check that the table exists, then test for the
' index or property before dropping or rebuilding it, and build a diagnostic text that MssgErreur
' shows if the table is missing or a runtime error occurs. The public routines instead send errors
' to err_dao and Resume, which runs the failing statement again. Option Strict Off allows late
' binding, so the Object-typed optional arguments can be compared directly with strings, and
' Option Compare Text makes those comparisons case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports DMPLibrary.ModuleDMP
Imports Teleservices.BaseUtil
Imports Teleservices.BaseErreur
Imports Teleservices.BaseDate

Partial Module basbase
    '
    Private Sub zzzAjouteIndex(ByRef db As DAO.Database _
     , ByVal NomTable As String _
     , ByVal NomIndex As String _
     , Optional ByVal FlgPrimary As Boolean = False, Optional ByVal s3 As Object = Nothing, Optional ByVal s4 As Object = Nothing, Optional ByVal s5 As Object = Nothing, Optional ByVal s6 As Object = Nothing, Optional ByVal s7 As Object = Nothing, Optional ByVal s8 As Object = Nothing)
        ' créer un index
        Dim chErreur As String ' description de l'erreur
        ' Builds or rebuilds index NomIndex on NomTable from up to six field names, s3 to s8. The
        ' fields are read in order, and the first argument left as Nothing ends the list. An empty
        ' string skips that field but does not end the list.
        Dim IndexCree As DAO.Index
        '
        On Error GoTo basbase_AjouteIndex_Error
        ' If no field is given, the index uses a single field with the same name as the index. For
        ' example, NomIndex "num" with no s3 gives an index on field "num".
        If IsNothing(s3) = True Then
            s3 = NomIndex
            '
        ElseIf s3 = "" Then
            s3 = NomIndex
        End If
        '
        ' descriptif de l'erreur
        chErreur = "Erreur zzzAjouteIndex: " & vbCrLf
        chErreur = chErreur & "   - Base = " & db.Name & vbCrLf
        chErreur = chErreur & "   - Table = " & NomTable & vbCrLf
        chErreur = chErreur & "   - FlgPrimary = " & CStr(FlgPrimary) & vbCrLf
        '
        If IsNothing(s3) = False Then
            ' The error text lists the fields using the same nesting as the index build below, so
            ' it names exactly the fields that will be appended.
            If s3 <> "" Then
                chErreur = chErreur & "   - s3 = " & CStr(s3) & vbCrLf
            End If
            If IsNothing(s4) = False Then
                If s4 <> "" Then
                    chErreur = chErreur & "   - s4 = " & CStr(s4) & vbCrLf
                End If
                If IsNothing(s5) = False Then
                    If s5 <> "" Then
                        chErreur = chErreur & "   - s5 = " & CStr(s5) & vbCrLf
                    End If
                    If IsNothing(s6) = False Then
                        If s6 <> "" Then
                            chErreur = chErreur & "   - s6 = " & CStr(s6) & vbCrLf
                        End If
                        If IsNothing(s7) = False Then
                            If s7 <> "" Then
                                chErreur = chErreur & "   - s7 = " & CStr(s7) & vbCrLf
                            End If
                            If IsNothing(s8) = False Then
                                If s8 <> "" Then
                                    chErreur = chErreur & "   - s8 = " & CStr(s8) & vbCrLf
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' test de la présence de la table
        If TestPresenceTable(db, NomTable) = False Then
            ' A missing table is not raised as an error. The code jumps straight to the exit
            ' label, so the message appears but nothing is changed.
            chErreur = chErreur & "   La table n'existe pas"
            GoTo basbase_AjouteIndex_Exit
        End If
        ' test de la présence de l'index
        If zzzTestPresenceIndex(db, NomTable, NomIndex, FlgPrimary, s3, s4, s5, s6, s7, s8) = False Then
            ' suppression de l'index
            zzzSupprimeIndex(db, NomTable, NomIndex)
            ' création de l'index
            IndexCree = db.TableDefs(NomTable).CreateIndex(NomIndex)
            ' This block runs only when zzzTestPresenceIndex, given the full definition, reports
            ' no match. Any index with the same name is dropped first, because DAO refuses to
            ' append a second index with a name already in use.
            With IndexCree
                If IsNothing(s3) = False Then
                    If s3 <> "" Then
                        .Fields.Append(.CreateField(s3))
                    End If
                    If IsNothing(s4) = False Then
                        If s4 <> "" Then
                            .Fields.Append(.CreateField(s4))
                        End If
                        If IsNothing(s5) = False Then
                            If s5 <> "" Then
                                .Fields.Append(.CreateField(s5))
                            End If
                            If IsNothing(s6) = False Then
                                If s6 <> "" Then
                                    .Fields.Append(.CreateField(s6))
                                End If
                                If IsNothing(s7) = False Then
                                    If s7 <> "" Then
                                        .Fields.Append(.CreateField(s7))
                                    End If
                                    If IsNothing(s8) = False Then
                                        If s8 <> "" Then
                                            .Fields.Append(.CreateField(s8))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    .Fields.Append(.CreateField(NomIndex))
                End If
                .Primary = FlgPrimary
            End With
            ' The index is saved only when it is appended to the TableDefs Indexes collection. If
            ' an earlier Append failed, the handler runs and the index is never added.
            db.TableDefs(NomTable).Indexes.Append(IndexCree)
        End If
        '
        Exit Sub
        ' gestion des erreurs
basbase_AjouteIndex_Error:
        ' On a runtime error, the DAO error text is added, and execution then falls through into
        ' the exit label. Both the error path and the missing-table path end in the same
        ' MssgErreur call.
        chErreur = chErreur & LibelleErr()
basbase_AjouteIndex_Exit:
        MssgErreur(chErreur, True, True, True)
        '
    End Sub
    ''' <summary>
    ''' Opens the database file, adds the index through ajout_index_base, and closes the file. The
    ''' error handler comes before the main body and is skipped over with GoTo.
    ''' </summary>
    Public Sub ajout_index(ByRef nom_base As String _
       , ByRef nom_table As String _
       , ByRef nom_index As String _
       , ByRef flg_primary As Short _
       , Optional ByRef s3 As Object = Nothing, Optional ByRef s4 As Object = Nothing, Optional ByRef s5 As Object = Nothing, Optional ByRef s6 As Object = Nothing, Optional ByRef s7 As Object = Nothing, Optional ByRef s8 As Object = Nothing)
        ' base détail
        Dim DBasehd As DAO.Database ' detail majeure
        '
        On Error GoTo ajout_index_err
        GoTo ajout_index_suite
ajout_index_err:
        err_dao(Err.Number, Err.Description)
        ' Resume runs the failing statement again after err_dao has reported it. If the error
        ' persists and err_dao does not stop the program, the routine keeps retrying.
        Resume
ajout_index_suite:
        DBasehd = zzzWork.OpenDatabase(nom_base)
        ajout_index_base(DBasehd, nom_table, nom_index, flg_primary, s3, s4, s5, s6, s7, s8)
        DBasehd.Close()
    End Sub
    '
    Public Sub ajout_propriete_base(ByRef db As Object _
        , ByRef nom_table As String _
        , ByRef nom_pr As String _
        , ByRef type_pr As Short _
        , ByRef value_pr As Object)
        '----------------------------------------------
        ' Ajoute une propriété à une base
        '----------------------------------------------
        Dim la_propriete As DAO.Property
        '
        On Error GoTo ajout_propriete_base_err
        ' Replaces property nom_pr on table nom_table of an already open database (db is late
        ' bound). Errors after the delete step go to err_dao and are retried by Resume.
        GoTo ajout_propriete_base_suite
ajout_propriete_base_err:
        err_dao(Err.Number, Err.Description)
        Resume
ajout_propriete_base_suite:
        ' supprimer la propriété si elle existe deja
        On Error Resume Next
        ' The delete is wrapped in Resume Next so that a missing property is ignored. Removing any
        ' old copy first lets CreateProperty and Append succeed even when the property already
        ' exists, although its type may change.
        db.TableDefs(nom_table).Properties.Delete(nom_pr)
        '
        On Error GoTo ajout_propriete_base_err
        la_propriete = db.TableDefs(nom_table).CreateProperty(nom_pr, type_pr, value_pr)
        db.TableDefs(nom_table).Properties.Append(la_propriete)
    End Sub

    ''' <summary>
    ''' Opens the database at nom_base, replaces one table property through ajout_propriete_base,
    ''' and closes the database again.
    ''' </summary>
    Public Sub ajout_propriete(ByRef nom_base As String _
        , ByRef nom_table As String _
        , ByRef nom_pr As String _
        , ByRef type_pr As Short _
        , ByRef value_pr As Object)
        '-----------------------------------------------------------------------
        ' Ajoute une propriété à une base
        '-----------------------------------------------------------------------
        Dim db As DAO.Database
        '
        ' open
        On Error GoTo ajout_propriete_err
        GoTo ajout_propriete_suite
ajout_propriete_err:
        err_dao(Err.Number, Err.Description)
        Resume
ajout_propriete_suite:
        db = zzzWork.OpenDatabase(nom_base)
        ajout_propriete_base(db, nom_table, nom_pr, type_pr, value_pr)
        db.Close()
    End Sub
    ''' <summary>
    ''' Deletes the current record of tb and returns True only if the deletion happened. Any other
    ''' position in tb is ignored. When n is given, it must match the current record's num field.
    ''' </summary>
    Public Function delete_enr(ByRef tb As DAO.Recordset, Optional ByRef n As Object = Nothing, Optional ByRef test As Object = Nothing, Optional ByRef n_new As Object = Nothing, Optional ByRef f_xdb As Object = Nothing) As Boolean
        'efface un enregistrement dans la base <base_commun.nom_base_commun>
        'entree: - tb = table à effacer
        '         - n = num de l'enregistrement à effacer
        '         - test  : tester ou non si l'enregistrement peut etre effacé ?
        'sortie: - retour vrai si l'enregistrement est effacé
        '        - retour faux si l'enregistrement est non effacé
        '        - si test  = Faux alors il n'y a pas de test
        ' tester si l'enregistrement peut etre effacé
        Dim flg_test As Boolean
        '
        On Error GoTo delete_enr_err
        GoTo delete_enr_suite
delete_enr_err:
        err_dao(Err.Number, Err.Description)
        Resume
delete_enr_suite:
        Dim Old_cursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        '
        ' tester si l'utilisateur a demandé un test
        If IsNothing(test) = True Then ' pas de test
            ' When test is omitted, the permission checks are applied. Only an explicit False
            ' skips them, and then the record is always deleted.
            flg_test = True
        Else
            flg_test = test
        End If
        '
        Dim ch As String
        ch = "Sp: delete_enr - Table: " & tb.Name
        ' The xdb table and base opened here are closed at the end of the function, with errors
        ' ignored.
        Call ouverture_base_xdb(tb, f_xdb)
        '
        ' tester n (num)
        If IsNothing(n) = False Then ' n doit etre le même que le record en cours
            ' A mismatch between n and the current record is treated as fatal: End stops the whole
            ' application immediately.
            If tb.Fields("num").Value <> n Then
                Call msg_defaut("Sp: delete_enr" _
                 & vbCrLf _
                 & "différence entre n =" _
                 & Str(n) _
                 & " et tb(num) =" _
                 & Str(tb.Fields("num").Value) _
                 & vbCrLf _
                 & "Arret du programme Teltarex", ch)
                End
            End If
        End If
        '
        delete_enr = True
        If flg_test = True Then
            '
            ' test 1 : l'enregistrement peut etre effacer ?
            If tb.Fields("num").Value <= 1 _
             Or tb.Fields("num").Value = tb.Properties("sep_demo").Value Then
                ' The table property sep_demo divides the records into two groups. For example,
                ' with sep_demo 100: num 1 or 100 is never deleted, num 150 follows the "delete"
                ' property, and num 50 follows "delete_demo".
                delete_enr = False
            ElseIf tb.Fields("num").Value > tb.Properties("sep_demo").Value Then
                ' flag delete
                delete_enr = tb.Properties("delete").Value
            Else
                ' flag delete en location demo
                delete_enr = tb.Properties("delete_demo").Value
            End If
            '
            If flg_sherpa Then
                ' When flg_sherpa is set, every permission result is replaced by True, so any
                ' record tested here is deleted.
                delete_enr = True
            End If
        End If
        '
        ' 2) effacer l'enregistrement
        If delete_enr = True Then
            tb.Delete()
            ' positionnement sur le nouvel enregistrement
            If IsNothing(n_new) = False Then
                ' n_new set to -1 moves to the record after the deleted one. If there is none, it
                ' steps back so the recordset ends on the last record, unless the recordset is now
                ' empty.
                If n_new = -1 Then ' recorde after
                    tb.MoveNext()
                    If tb.EOF = True Then
                        If tb.BOF = False Then
                            tb.MovePrevious()
                        End If
                    End If
                Else
                    ' Any other n_new is searched for with selenr using mode 2. If it is not
                    ' found, only a message is shown and the function still returns True.
                    If selenr(n_new, tb, 2) = False Then
                        Call msg_defaut("le nouvel enregistrement n =" _
                         & Str(n_new) _
                         & " n'existe pas " _
                         , ch)
                    End If
                End If
            End If
        Else
            ' impossible
            Call msg_defaut("Impossible d'effacer l'enregistrement" _
             & vbCrLf _
             & "Enregistrement :" _
             & Str(tb.Fields("num").Value) _
             , ch)
        End If
        '
        If flg_multi_utilisateur = True Then
            ' In multi-user mode, the DAO cache is refreshed so other users' changes become
            ' visible after the delete.
            DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
        End If
        System.Windows.Forms.Cursor.Current = Old_cursor 'Sablier
        flg_addnew = False
        ' Both xdb objects are closed with errors ignored, so a missing or already closed object
        ' does not stop the return.
        On Error Resume Next
        table_xdb.Close()
        base_xdb.Close()
    End Function
    Private Sub zzzSupprimePropriete(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomPropriete As String)
        ' supprimer une propriété
        Dim chErreur As String ' description de l'erreur
        '
        On Error GoTo basbase_SupprimePropriete_Error
        ' descriptif de l'erreur
        chErreur = "Erreur zzzSupprimePropriete: " & vbCrLf
        ' The header that names the database, table and property is built before any check, so
        ' every message path includes it.
        chErreur = chErreur & " - Base: " & db.Name & vbCrLf
        chErreur = chErreur & " - Table: " & NomTable & vbCrLf
        chErreur = chErreur & " - Propriete: " & NomPropriete & vbCrLf
        chErreur = chErreur & vbCrLf
        '
        ' test de la présence de la table
        If TestPresenceTable(db, NomTable) = False Then
            chErreur = chErreur & "   La table n'existe pas"
            GoTo basbase_SupprimePropriete_Exit
        End If
        '
        If zzzTestPresencePropriete(db, NomTable, NomPropriete) = True Then
            ' The property is deleted only if zzzTestPresencePropriete finds it, so removing a
            ' property that is not there does nothing.
            db.TableDefs(NomTable).Properties.Delete(NomPropriete)
        End If
        '
        Exit Sub
        ' gestion des erreurs
basbase_SupprimePropriete_Error:
        chErreur = chErreur & LibelleErr()
basbase_SupprimePropriete_Exit:
        MssgErreur(chErreur, True, True, True)
    End Sub
    ' Supprimer un index
    Public Sub SupprimeIndex(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomIndex As String)
        ' Gives other modules access to the private index-dropping routine without the
        ' index-definition checks used by zzzAjouteIndex.
        zzzSupprimeIndex(db, NomTable, NomIndex)
    End Sub
    '
    Private Sub zzzSupprimeIndex(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomIndex As String)
        '
        ' supprimer un index
        Dim chErreur As String ' description de l'erreur
        '
        On Error GoTo basbase_SupprimeIndex_Error
        ' descriptif de l'erreur
        chErreur = "Erreur zzzSupprimeIndex: " & vbCrLf
        ' Drops index NomIndex if it exists. This routine is called just before an index is
        ' rebuilt, and a missing index is skipped silently.
        chErreur = chErreur & "   - Base: " & db.Name & vbCrLf
        chErreur = chErreur & "   - Table: " & NomTable & vbCrLf
        chErreur = chErreur & "   - Index: " & NomIndex & vbCrLf
        chErreur = chErreur & vbCrLf
        '
        ' test de la présence de la table
        If TestPresenceTable(db, NomTable) = False Then
            ' A missing table still shows the message but changes nothing, the same behaviour as
            ' in zzzAjouteIndex.
            chErreur = chErreur & "   La table n'existe pas"
            GoTo basbase_SupprimeIndex_Exit
        End If
        ' test de la présence de l'index
        If zzzTestPresenceIndex(db, NomTable, NomIndex) = True Then
            ' suppression de l'index
            db.TableDefs(NomTable).Indexes.Delete(NomIndex)
        End If
        '
        Exit Sub
        ' gestion des erreurs
basbase_SupprimeIndex_Error:
        ' Runtime errors from the existence test or the delete have the DAO error text added and
        ' are shown through the same exit path.
        chErreur = chErreur & LibelleErr()
basbase_SupprimeIndex_Exit:
        MssgErreur(chErreur, True, True, True)
        '
    End Sub
End Module
