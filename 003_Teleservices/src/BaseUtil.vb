Imports DAO

''' <summary>
''' DAO helpers shared with the host program: the workspace every base is opened in, opening a
''' base or a table, editing and writing a record, choosing the order, testing for a table.
''' </summary>
Public Module BaseUtil

    ''' <summary>
    ''' Set by the host at start (DAODBEngine_definst.CreateWorkspace).
    ''' </summary>
    Public zzzWork As Workspace

    ''' <summary>
    ''' Opens NomBase in zzzWork. An error reaches the caller, unless FgRetourSiErreur asks for
    ''' False instead.
    ''' </summary>
    Public Function OuvertureBase(ByRef db As Database, ByVal NomBase As String, Optional ByVal exclusif As Boolean = False, Optional ByVal lectureSeule As Boolean = False, Optional ByVal FgRetourSiErreur As Boolean = False, Optional ByVal connect As String = "") As Boolean
        Try
            db = zzzWork.OpenDatabase(NomBase, exclusif, lectureSeule, connect)
        Catch ex As Exception
            Log("OuvertureBase " & NomBase & " : " & ex.Message)
            If FgRetourSiErreur Then Return False
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Opens NomTable of db as a table-type recordset, so that Index and Seek work, with the
    ''' OpenRecordset options given (0 for none, 4 for read only). NomIndex, when given, orders it
    ''' as IndexEnr does.
    ''' </summary>
    Public Function OuvertureTable(ByRef db As Database, ByRef rs As Recordset, ByVal NomTable As String, Optional ByVal Options As Integer = 0, Optional ByVal FgRetourSiErreur As Boolean = False, Optional ByVal NomIndex As String = "") As Boolean
        Try
            rs = db.OpenRecordset(NomTable, RecordsetTypeEnum.dbOpenTable, Options)
            If NomIndex <> "" Then IndexEnr(rs, NomIndex)
        Catch ex As Exception
            Log("OuvertureTable " & NomTable & " : " & ex.Message)
            If FgRetourSiErreur Then Return False
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Puts the current record in edit mode. When n is given and differs from the record's num,
    ''' the record is left alone and False is returned.
    ''' </summary>
    Public Function EditEnr(ByRef tb As Recordset, Optional ByVal n As Object = Nothing) As Boolean
        If Not IsNothing(n) Then
            If tb.Fields("num").Value <> n Then
                Log("EditEnr - Table: " & tb.Name & " : différence entre n =" & Str(n) & " et tb(num) =" & Str(tb.Fields("num").Value))
                Return False
            End If
        End If
        tb.Edit()
        Return True
    End Function

    ''' <summary>
    ''' Writes the record being edited or added. On failure the change is cancelled, the open
    ''' transaction rolled back when FlgRollback is set, and the error reaches the caller.
    ''' </summary>
    Public Function UpdateEnr(ByRef tb As Recordset, Optional ByVal FlgRollback As Boolean = False) As Boolean
        Try
            tb.Update()
        Catch ex As Exception
            Log("UpdateEnr - Table: " & tb.Name & " : " & ex.Message)
            tb.CancelUpdate()
            If FlgRollback Then DAODBEngine_definst.Rollback()
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Orders tb by nom (its index for a table-type recordset, its sort otherwise) and moves to
    ''' the first record.
    ''' </summary>
    Public Sub IndexEnr(ByRef tb As Recordset, ByVal nom As String)
        If tb.Type = RecordsetTypeEnum.dbOpenTable Then
            tb.Index = nom
        Else
            tb.Sort = nom
        End If
        If Not tb.BOF Then tb.MoveFirst()
    End Sub

    ''' <summary>
    ''' True when db holds a table of that name (Jet names ignore case).
    ''' </summary>
    Public Function TestPresenceTable(ByRef db As Database, ByVal NomTable As String) As Boolean
        For i As Integer = 0 To db.TableDefs.Count - 1
            If String.Compare(db.TableDefs(i).Name, NomTable, True) = 0 Then Return True
        Next
        Return False
    End Function

End Module
