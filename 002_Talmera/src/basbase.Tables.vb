' Wraps DAO table work used by the rest of the module: indexed seeks with error reporting, opening
' or closing the .xdb companion database for multi-user mode, and changes to whole tables such as
' deleting fields or tables, duplicating a table definition with optional row copying, and
' clearing rows. Each table-level routine opens its own database through zzzWork from a file path
' and closes it before returning. Row selection in duplic_table and clear_table relies on a
' numeric "num" field and a "sep_demo" table property, which both routines use as a separator
' value.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.BaseUtil

Partial Module basbase

    ''' <summary>
    ''' Performs a DAO Seek on the current index of tb and returns True when a matching record was
    ''' found. A diagnostic text naming the table, index, comparator and keys is built first so that
    ''' any failure report carries it. Errors are shown through MssgErreur rather than thrown to the
    ''' caller, and the result is then False unless ErrDaoNew handled them.
    ''' </summary>
    Private Function zzzSeekEnr(ByRef tb As DAO.Recordset, ByVal Scomparator As String, _
                                ByVal Value1 As Object, Optional ByVal Value2 As Object = Nothing, Optional ByVal Value3 As Object = Nothing, Optional ByVal Value4 As Object = Nothing, Optional ByVal Value5 As Object = Nothing) As Boolean

        Dim blnSeek As Boolean
        Dim msg As String = ""
        Dim flg_err As Boolean = False

        Try
            blnSeek = False
            Err.Clear()
            msg &= "zzzSeekEnr: " & vbCrLf
            msg &= "   - Table = " & tb.Name & vbCrLf
            msg &= "   - Index = " & tb.Index & vbCrLf
            msg &= "   - Scomparator = " & Scomparator & vbCrLf
            msg &= "   - Value1 = " & CStr(Value1) & vbCrLf
            If IsNothing(Value2) = False Then msg &= "   - Value2 = " & CStr(Value2) & vbCrLf
            If IsNothing(Value3) = False Then msg &= "   - Value3 = " & CStr(Value3) & vbCrLf
            If IsNothing(Value4) = False Then msg &= "   - Value4 = " & CStr(Value4) & vbCrLf
            If IsNothing(Value5) = False Then msg &= "   - Value5 = " & CStr(Value5) & vbCrLf
            msg &= vbCrLf

            Try

                CptErrDao = 0
                ' The number of keys passed to Seek is set by the first optional value that is
                ' Nothing, so keys must be supplied without gaps: a Nothing Value2 followed by a
                ' Value3 still seeks on Value1 alone.
                If Value2 Is Nothing Then
                    tb.Seek(Scomparator, Value1)
                ElseIf Value3 Is Nothing Then
                    tb.Seek(Scomparator, Value1, Value2)
                ElseIf Value4 Is Nothing Then
                    tb.Seek(Scomparator, Value1, Value2, Value3)
                ElseIf Value5 Is Nothing Then
                    tb.Seek(Scomparator, Value1, Value2, Value3, Value4)
                Else
                    tb.Seek(Scomparator, Value1, Value2, Value3, Value4, Value5)
                End If
                blnSeek = Not tb.NoMatch


            Catch ex As Exception
                Dim NumErr As String = Err.Number
                ' ErrDaoNew receives the diagnostic text. When it returns True the error counts as
                ' handled and the result is read from NoMatch; otherwise the error is reported
                ' after the Try blocks.
                If ErrDaoNew(msg, False) Then
                    blnSeek = Not tb.NoMatch
                Else
                    flg_err = True
                End If
            End Try


        Catch ex As Exception
            ' Failures while building the diagnostic itself, such as a CStr that cannot convert a
            ' value, land here with the stack trace appended.
            msg &= LibelleErr() & vbCrLf
            msg &= ex.Message & vbCrLf
            msg &= ex.StackTrace
            flg_err = True
        End Try

        If flg_err Then MssgErreur(msg, True, True, True)

        Return blnSeek

    End Function

    ''' <summary>
    ''' Public entry point that forwards every argument unchanged to zzzSeekEnr.
    ''' </summary>
    Public Function SeekEnr(ByRef tb As DAO.Recordset, ByVal Scomparator As String, _
                            ByVal Value1 As Object, Optional ByVal Value2 As Object = Nothing, Optional ByVal Value3 As Object = Nothing, Optional ByVal Value4 As Object = Nothing, Optional ByVal Value5 As Object = Nothing) As Boolean

        Return zzzSeekEnr(tb, Scomparator, Value1, Value2, Value3, Value4, Value5)

    End Function


    ''' <summary>
    ''' Opens base_xdb and its "tables" table into table_xdb when multi-user mode is on and f is
    ''' absent or true, and sets flg_addnew to True. Otherwise it sets flg_addnew to False and
    ''' closes and releases both shared objects. The file name is the one returned by
    ''' recherche_nom_base for tb, with its last three characters replaced, so "C:\data\compta.mdb"
    ''' becomes "C:\data\compta.xdb".
    ''' </summary>
    Public Sub ouverture_base_xdb(ByRef tb As DAO.Recordset, Optional ByRef f As Object = Nothing)

        ' routine permettant d'etre multi-utilisateur

        Dim fichier As String = ""
        Dim fl As Boolean

        If IsNothing(f) Then
            fl = True
        Else
            fl = CBool(f)
        End If

        cpt_err = 0

        If (flg_multi_utilisateur And fl) Then
            fichier = recherche_nom_base(tb)
        End If

        If (flg_multi_utilisateur And fl) And fichier <> "" Then

            fichier = Left(fichier, Len(fichier) - 3) & "xdb"

            ' A True result from ouverture_base leads to creating the file and reopening it. A
            ' True on the reopening, or on opening the table, ends the whole application with End
            ' rather than returning.
            If ouverture_base(base_xdb, fichier, CBool(0), CBool(1)) Then
                creation_base_xdb(fichier)
                If ouverture_base(base_xdb, fichier, CBool(1), CBool(1)) Then End
            End If
            If ouverture_table(base_xdb, table_xdb, "tables", CBool(1)) Then End

            flg_addnew = True

        Else

            flg_addnew = False
            ' Errors while closing are ignored, so both objects are still set to Nothing.
            On Error Resume Next
            If IsNothing(table_xdb) = False Then
                table_xdb.Close()
                table_xdb = Nothing
            End If
            If IsNothing(base_xdb) = False Then
                base_xdb.Close()
                base_xdb = Nothing
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns S up to and including its last "/" by moving i from one slash to the next while j
    ''' keeps the previous position. For "a/b/c.mdb" the slashes found are at 2 and then 4, then
    ''' none, which gives "a/b/". A string without "/" gives an empty result, and backslashes are
    ''' not searched for.
    ''' </summary>
    Public Function recherche_chemin(ByRef S As String) As String

        Dim i As Short
        Dim j As Short

        Do

            j = i
            i = 0
            If j < Len(S) Then i = InStr(j + 1, S, "/", CompareMethod.Text)
            If i = 0 Then Exit Do

        Loop

        Return Left(S, j)

    End Function

    ''' <summary>
    ''' Deletes field s3 from table s2 in database file s1. A missing table or field is ignored
    ''' because errors are suppressed around the deletion.
    ''' </summary>
    Public Sub supprime_champ(ByRef s1 As String, ByRef s2 As String, ByRef s3 As String)

        Dim db As DAO.Database

        db = zzzWork.OpenDatabase(s1)
        On Error Resume Next
        db.TableDefs(s2).Fields.Delete(s3)
        On Error GoTo 0
        db.Close()

    End Sub

    ''' <summary>
    ''' Deletes table s_tb from database s_db. Errors stay suppressed through Close, so a missing
    ''' table reports nothing.
    ''' </summary>
    Public Sub supprime_table(ByRef s_db As String, ByRef s_tb As String)

        Dim db As DAO.Database

        db = zzzWork.OpenDatabase(s_db)
        On Error Resume Next
        db.TableDefs.Delete(s_tb)
        db.Close()

    End Sub

    ''' <summary>
    ''' Creates table t2 in database s2 with the fields, indexes and properties of t1 in database
    ''' s1. When flg_copy is greater than zero it also copies rows. Returns 0 on success, and
    ''' num_err after a fatal error, with a warning about the incomplete new base appended to
    ''' warning.
    ''' </summary>
    Public Function duplic_table(ByRef s1 As String, ByRef t1 As String, ByRef s2 As String, ByRef t2 As String, Optional ByRef flg_copy As Object = Nothing) As Integer

        ' ouvrir la table source s1/t1
        ' ouvrir la base cible s2
        ' creer la table s2/t2 en recopiant
        ' indexes / properties / champs
        ' copier les enregistrements

        On Error GoTo L2

        Dim db_s1 As DAO.Database ' base source
        Dim db_s2 As DAO.Database ' base cible

        Dim tb1 As DAO.TableDef
        ' table a recopier 

        Dim tb2 As DAO.TableDef

        Dim fld1, fld2 As DAO.Field
        Dim idx1, idx2 As DAO.Index
        Dim prop1, prop2 As DAO.Property

        Dim i, j As Short

        db_s1 = zzzWork.OpenDatabase(s1)
        db_s2 = zzzWork.OpenDatabase(s2)


        Dim rec_in As DAO.Recordset
        Dim rec_out As DAO.Recordset
        Dim sep As Short
        Dim netsend As Short

        If IsNothing(flg_copy) Then
            netsend = 0
        Else
            netsend = CShort(flg_copy)
        End If

        ' Only the lookup of the source table uses L1. Error 3011 there, or any error while
        ' flg_nouvelle_version is set, skips the copy and returns 0 without a warning.
        On Error GoTo L1

        tb1 = db_s1.TableDefs(t1)

        On Error GoTo L2

        tb2 = db_s2.CreateTableDef(t2, tb1.Attributes, tb1.SourceTableName, tb1.Connect)

        ' recopier les champs

        For i = 0 To tb1.Fields.Count - 1


            fld1 = tb1.Fields(i)
            fld2 = tb2.CreateField(fld1.Name, fld1.Type, fld1.Size)
            fld2.Attributes = fld1.Attributes
            fld2.OrdinalPosition = fld1.OrdinalPosition
            If fld2.AllowZeroLength <> fld1.AllowZeroLength Then
                fld2.AllowZeroLength = fld1.AllowZeroLength
            End If
            fld2.Required = fld1.Required

            tb2.Fields.Append(fld2)

        Next

        db_s2.TableDefs.Append(tb2)

        ' recopier les index

        For i = 0 To tb1.Indexes.Count - 1

            idx1 = tb1.Indexes(i)
            idx2 = tb2.CreateIndex(idx1.Name)

            idx2.Primary = idx1.Primary
            idx2.Unique = idx1.Unique

            For j = 0 To idx1.Fields.Count - 1
                fld1 = idx1.Fields(j)
                fld2 = idx2.CreateField(fld1.Name)
                idx2.Fields.Append(fld2)
            Next

            tb2.Indexes.Append(idx2)

        Next

        ' recopier les proprietes

        For i = 0 To tb1.Properties.Count - 1

            prop1 = tb1.Properties(i)
            prop2 = tb2.CreateProperty(prop1.Name)
            prop2.Type = prop1.Type
            ' Each property is copied under Resume Next, so a property that cannot be created, set
            ' or appended is skipped silently and the loop goes on.
            On Error Resume Next
            prop2.Value = prop1.Value
            tb2.Properties.Append(prop2)
            On Error GoTo L2

        Next

        If netsend > 0 Then

            rec_in = db_s1.OpenRecordset(tb1.Name, DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
            rec_out = db_s2.OpenRecordset(tb2.Name, DAO.RecordsetTypeEnum.dbOpenTable)

            ' sep comes from the "sep_demo" property of the new table, which the properties loop
            ' above copied from the source.
            sep = rec_out.Properties("sep_demo").Value

            ' The RecordCount test ends the loop at once on an empty source table.
            Do Until rec_in.EOF Or rec_in.RecordCount = 0

                ' Row filter on "num": 3 copies every row, 2 copies rows with num up to sep, and 1
                ' copies rows with num equal to sep or at most 1. With sep = 5, mode 2 copies nums
                ' 1 to 5 and mode 1 copies nums 1 and 5.
                If flg_copy = 3 _
                Or (flg_copy = 2 And rec_in.Fields("num").Value <= sep) _
                Or (flg_copy = 1 And (rec_in.Fields("num").Value = sep Or rec_in.Fields("num").Value <= 1)) _
                Then
                    addnew_enr(rec_out, Nothing, True)
                    CopieChamps(rec_in, rec_out)
                    update_enr(rec_out, False)
                End If

                rec_in.MoveNext()

            Loop

        End If

        GoTo L5

L1:
        If Err.Number = 3011 Or flg_nouvelle_version Then Resume L5
L2:
        ' When err_dao returns True the failing statement is retried with Resume. Otherwise the
        ' error is recorded as fatal and control goes to the cleanup.
        If err_dao(Err.Number, Err.Description, True) Then Resume
        warning = warning & s_err_frm(54) & "Erreur fatale pendant la copie de la table: " & t2 & vbCrLf
        warning = warning & s_tab1 & "Err: " & erreur() & vbCrLf
        warning = warning & s_tab1 & "ATTENTION : la nouvelle base n'est pas complete  ! ! ! !" & vbCrLf & vbCrLf
        duplic_table = num_err
        Resume L5

' Both databases are closed with errors ignored, which also covers the early exit taken through
' L1.
L5:     On Error Resume Next
        db_s1.Close()
        db_s2.Close()

        Return duplic_table

    End Function

    ''' <summary>
    ''' Deletes rows from table t1 of database s1. It deletes every row when flg is nonzero.
    ''' Otherwise it deletes only rows whose num is greater than numdebut (default 1) and differs
    ''' from the table's "sep_demo" property. With numdebut 1 and sep_demo 5, rows 1 and 5 are kept
    ''' and rows 2, 3, 4 and 6 onward are deleted.
    ''' </summary>
    Public Sub clear_table(ByRef s1 As String, ByRef t1 As String, ByRef flg As Short, Optional ByRef numdebut As Object = Nothing)

        ' RAZ du contenu la base s1 et de la table t1

        Dim db As DAO.Database
        Dim rec As DAO.Recordset
        Dim debut As Short

        If IsNothing(numdebut) Then
            debut = 1
        Else
            debut = CShort(numdebut)
        End If

        db = zzzWork.OpenDatabase(s1)

        ' If the table cannot be opened, control jumps to L0, so the database is still closed and
        ' no error reaches the caller.
        On Error GoTo L0

        rec = db.OpenRecordset(t1, DAO.RecordsetTypeEnum.dbOpenTable)

        On Error GoTo 0

        Do Until rec.EOF
            If flg Or (rec.Fields("num").Value > debut And rec.Fields("num").Value <> rec.Properties("sep_demo").Value) Then
                delete_enr(rec, Nothing, Nothing, Nothing, Nothing)
            End If
            rec.MoveNext()
        Loop

        rec.Close()
L0:     db.Close()

    End Sub

End Module
