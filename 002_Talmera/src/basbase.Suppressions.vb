' Maintenance helpers for DAO databases: removing fields, tables and recordset rows, checking an
' index's shape, auditing table definitions, and reading and writing custom properties on each
' table. The public routines delegate to private zzz versions, which first build a context message
' (base, table, arguments) so their error handlers only have to append LibelleErr and pass the
' whole text to MssgErreur. The property routines form a chain: modifie_properties calls
' insert_properties for every non-system table, which calls insert_property once per property, and
' edit_properties reads the same nine properties back. With Option Compare Text, string
' comparisons and InStr in this module ignore case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Teleservices.BaseUtil
Partial Module basbase

    ''' <summary>
    ''' Finds the index by name, ignoring case, and returns True only if it exists and every
    ''' supplied check matches: FlgPrimary against Idx.Primary, and s3 to s8 against the field names
    ''' at positions 0 to 5. An omitted argument skips its check, so an index on (a, b) with s3 =
    ''' "a" and s4 omitted gives True.
    ''' </summary>
    Private Function zzzTestPresenceIndex(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomIndex As String, Optional ByRef FlgPrimary As Object = Nothing, Optional ByRef s3 As Object = Nothing, Optional ByRef s4 As Object = Nothing, Optional ByRef s5 As Object = Nothing, Optional ByRef s6 As Object = Nothing, Optional ByRef s7 As Object = Nothing, Optional ByRef s8 As Object = Nothing) As Boolean
        'Retourne True si l'index existe, avec les champs de l'index dans l'ordre (paramétré de 1 à 8)
        On Error GoTo GestError

        Dim str1 As String
        Dim TD As DAO.TableDef
        Dim f As Short
        Dim Idx As DAO.Index
        Dim Sortie As Boolean
        Dim i As Short

        Sortie = False

        ' The message is built before any DAO access so that every error path can report the
        ' arguments it received.
        str1 = "Erreur zzzTestPresenceIndex: " & vbCrLf
        str1 = str1 & " - Base: " & db.Name & vbCrLf
        str1 = str1 & " - Table: " & NomTable & vbCrLf
        str1 = str1 & " - Index: " & NomIndex & vbCrLf
        If Not IsNothing(FlgPrimary) Then str1 = str1 & " - FlgPrimary: " & CStr(FlgPrimary) & vbCrLf
        If Not IsNothing(s3) Then str1 = str1 & " - s3: " & CStr(s3) & vbCrLf
        If Not IsNothing(s4) Then str1 = str1 & " - s4: " & CStr(s4) & vbCrLf
        If Not IsNothing(s5) Then str1 = str1 & " - s5: " & CStr(s5) & vbCrLf
        If Not IsNothing(s6) Then str1 = str1 & " - s6: " & CStr(s6) & vbCrLf
        If Not IsNothing(s7) Then str1 = str1 & " - s7: " & CStr(s7) & vbCrLf
        If Not IsNothing(s8) Then str1 = str1 & " - s8: " & CStr(s8) & vbCrLf
        str1 = str1 & vbCrLf

        ' A missing table jumps past LibelleErr, because there is no runtime error text to add,
        ' and the function returns False.
        If TestPresenceTable(db, NomTable) = False Then
            str1 = str1 & "   " & "La table n'existe pas"
            GoTo GestError_1
        End If

        TD = db.TableDefs.Item(NomTable)

        ' When no name matches, the loop leaves f equal to Indexes.Count, which is what the next
        ' test relies on.
        For f = 0 To TD.Indexes.Count - 1
            If LCase(TD.Indexes.Item(f).Name) = LCase(NomIndex) Then Exit For
        Next f

        If f < TD.Indexes.Count Then

            Sortie = True
            Idx = TD.Indexes.Item(f)

            If IsNothing(FlgPrimary) = False Then
                If Idx.Primary <> CBool(FlgPrimary) Then
                    Sortie = False
                End If
            End If

            ' A mismatch does not leave the loop, and Sortie can only go from True to False, so a
            ' later match never undoes an earlier failure.
            For i = 0 To Idx.Fields.Count - 1

                Select Case i
                    Case 0
                        If Not IsNothing(s3) Then
                            If Idx.Fields.Item(i).name <> s3 Then Sortie = False
                        End If
                    Case 1
                        If Not IsNothing(s4) Then
                            If Idx.Fields.Item(i).name <> s4 Then Sortie = False
                        End If
                    Case 2
                        If Not IsNothing(s5) Then
                            If Idx.Fields.Item(i).name <> s5 Then Sortie = False
                        End If
                    Case 3
                        If Not IsNothing(s6) Then
                            If Idx.Fields.Item(i).name <> s6 Then Sortie = False
                        End If
                    Case 4
                        If Not IsNothing(s7) Then
                            If Idx.Fields.Item(i).name <> s7 Then Sortie = False
                        End If
                    Case 5
                        If Not IsNothing(s8) Then
                            If Idx.Fields.Item(i).name <> s8 Then Sortie = False
                        End If
                    ' An index with more than six fields shows this message once for each extra
                    ' field and leaves the result unchanged.
                    Case Else
                        MsgDefaut("TestpresenceIndex: .Fields.Count = " & CStr(Idx.Fields.Count), "", "Erreur TestPresenceIndex", True, True, True, True)
                End Select

            Next i

            Idx = Nothing
        End If

        TD = Nothing

        zzzTestPresenceIndex = Sortie
        Exit Function

GestError:
        str1 = str1 & LibelleErr()
GestError_1:
        MssgErreur(str1, True, True, True)
        ' After a runtime error the function returns Sortie as it stood at that moment.
        zzzTestPresenceIndex = Sortie

    End Function

    ''' <summary>
    ''' ByVal gives the private routine its own copies, so its ByRef parameters cannot reassign the
    ''' caller's variables.
    ''' </summary>
    Public Sub SupprimeChamp(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String)
        zzzSupprimeChamp(db, NomTable, NomChamp)
    End Sub

    Private Sub zzzSupprimeChamp(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomChamp As String)

        On Error GoTo GestError

        Dim str1 As String

        str1 = "Erreur zzzSupprimeChamp: " & vbCrLf
        str1 = str1 & " - Base: " & db.Name & vbCrLf
        str1 = str1 & " - Table: " & NomTable & vbCrLf
        str1 = str1 & " - Champ: " & NomChamp & vbCrLf
        str1 = str1 & vbCrLf

        If TestPresenceTable(db, NomTable) = False Then
            str1 = str1 & "   " & "La table n'existe pas"
            GoTo GestError_1
        End If

        ' The field is deleted only when zzzTestPresenceChamp reports it, so asking to delete a
        ' missing field does nothing.
        If zzzTestPresenceChamp(db, NomTable, NomChamp, Nothing, Nothing) Then
            db.TableDefs.Item(NomTable).Fields.Delete(NomChamp)
        End If

        Exit Sub

GestError:
        str1 = str1 & LibelleErr()
GestError_1:
        MssgErreur(str1, True, True, True)

    End Sub

    ''' <summary>
    ''' Any error raised while deleting goes to GestError, which reports the context together with
    ''' LibelleErr.
    ''' </summary>
    Private Sub zzzSupprimeTable(ByRef db As DAO.Database, ByRef NomTable As String)
        'Permet de supprimer une table - Ne renvoie pas d'erreur si la table n'existe pas

        On Error GoTo GestError

        Dim str1 As String

        str1 = "Erreur zzzSupprimeTable: " & vbCrLf
        str1 = str1 & " - Base: " & db.Name & vbCrLf
        str1 = str1 & " - Table: " & NomTable & vbCrLf
        str1 = str1 & vbCrLf

        If TestPresenceTable(db, NomTable) Then
            db.TableDefs.Delete(NomTable)
        End If

        Exit Sub

GestError:
        str1 = str1 & LibelleErr()
        MssgErreur(str1, True, True, True)

    End Sub

    Public Sub SupprimeTable(ByRef db As DAO.Database, ByVal NomTable As String)
        zzzSupprimeTable(db, NomTable)
    End Sub

    ''' <summary>
    ''' Opens the database by name, deletes the table and closes it again, so the caller needs no
    ''' open Database object.
    ''' </summary>
    Public Sub SupprimeTable_NomBase(ByRef NomBase As String, ByRef NomTable As String)

        Dim db As DAO.Database
        db = Nothing

        OuvertureBase(db, NomBase, False, False, False, "")
        SupprimeTable(db, NomTable)
        db.Close()
        db = Nothing

    End Sub

    Public Sub DeleteEnr(ByRef tb As DAO.Recordset, Optional ByVal NumDelete As Object = Nothing, Optional ByVal NumApresDelete As Object = Nothing)
        zzzDeleteEnr(tb, NumDelete, NumApresDelete)
    End Sub

    ''' <summary>
    ''' Deletes the current record of tb. NumDelete, if given, must equal the record's "num" field.
    ''' NumApresDelete, if given, is the "num" of the record to move to afterwards.
    ''' </summary>
    Private Sub zzzDeleteEnr(ByRef tb As DAO.Recordset, Optional ByVal NumDelete As Object = Nothing, Optional ByVal NumApresDelete As Object = Nothing)

        'Delete d'un recordset en mode dao

        On Error GoTo GestError

        Dim str1 As String
        Dim str2 As String

        str1 = "Erreur zzzDeleteEnr: " & vbCrLf
        str1 = str1 & "   - Table = " & tb.Name & vbCrLf
        If Not IsNothing(NumDelete) Then str1 = str1 & "   - NumDelete = " & CStr(NumDelete) & vbCrLf
        If Not IsNothing(NumApresDelete) Then str1 = str1 & "   - NumApresDelete = " & CStr(NumApresDelete) & vbCrLf
        str1 = str1 & vbCrLf

        ' On a mismatch nothing is deleted, and the message shows both the expected and the actual
        ' num.
        If IsNothing(NumDelete) = False Then
            If tb.Fields.Item("num").Value <> NumDelete Then
                str1 = str1 & "différence entre NumDelete et Tb('num') ( " & CStr(NumDelete) & " <> =" & CStr(tb.Fields.Item("num").Value) & " )"
                GoTo GestError_1
            End If
        End If

        ' Only the Delete call runs under GestError1. CptErrDao is reset first, so each delete
        ' starts from a count of zero.
        On Error GoTo GestError1
        CptErrDao = 0
        tb.Delete()

        ' The general handler is restored, so errors in the repositioning step are reported but
        ' not retried.
        On Error GoTo GestError

        If IsNothing(NumApresDelete) = False Then

            ' If the target record cannot be selected, StopDev receives the message and the cursor
            ' moves off the deleted row: forward, or backward when already at EOF.
            If SelEnrTb(CInt(NumApresDelete), tb, 3, "") = False Then
                str2 = str1 & "   NumApresDelete n'existe pas "
                StopDev(str2)
                If tb.EOF = False Then
                    tb.MoveNext()
                Else
                    If tb.BOF = False Then
                        tb.MovePrevious()
                    End If
                End If
            End If

        End If

        Exit Sub

GestError1:

        ' When ErrDaoNew returns True, Resume runs tb.Delete again; otherwise the error is
        ' reported.
        If ErrDaoNew(str1, False) Then Resume
        GoTo GestError_1

GestError:
        str1 = str1 & LibelleErr()
GestError_1:
        MssgErreur(str1, True, True, True)

    End Sub


    ''' <summary>
    ''' Puts tb into edit mode and returns True. When n is supplied and differs from the current
    ''' "num", a message is shown, Edit is skipped and the result stays False.
    ''' </summary>
    Public Function edit_enr(ByRef tb As DAO.Recordset, Optional ByRef n As Object = Nothing) As Boolean

        On Error GoTo err_

        ' Jumps over the handler block, which passes every error to err_dao and then retries the
        ' failing statement with Resume.
        GoTo suite

err_:
        err_dao(Err.Number, Err.Description, Nothing)
        Resume

suite:
        Dim s_nom As String
        s_nom = "Sp: edit_enr - Table: " & tb.Name
        ouverture_base_xdb(tb, False)

        Dim s As String

        If IsNothing(n) = False Then
            If tb.Fields.Item("num").Value <> n Then
                s = "Sp: edit_enr" + vbCrLf
                s = s + "différence entre n =" + Str(n) + " et tb(num) =" + Str(tb.Fields.Item("num").Value) + vbCrLf
                s = s + "Arret du programme Teltarex"
                msg_defaut(s, s_nom, Nothing, Nothing)
                GoTo GestError
            End If
        End If
        tb.Edit()
        edit_enr = True

GestError:
        ' Both the success path and the mismatch path end here. In multi-user mode, DBEngine.Idle
        ' with dbRefreshCache refreshes the engine's read cache.
        If flg_multi_utilisateur Then
            DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
        End If

    End Function

    ''' <summary>
    ''' Opens the database by name and checks each non-system table, adding a report line for each
    ''' rule broken: text or memo fields that allow Null or forbid empty strings, non-counter
    ''' numeric fields that allow Null, counter fields in tables whose name lacks "_b_", and a
    ''' missing "num" field or "num" index. Returns "" when nothing is found; otherwise the report
    ''' is prefixed with the base name. Finally closes the database even if the scan throws.
    ''' </summary>
    Public Function controle_base(ByRef nom As String) As String

        Dim db As DAO.Database
        Dim td As DAO.TableDef
        Dim fd As DAO.Field
        Dim id As DAO.Index
        Dim i, j As Short
        Dim str0, str As String
        Dim flg As Short

        str0 = ""
        str = ""
        db = zzzWork.OpenDatabase(nom)
        Try
        For i = 0 To db.TableDefs.Count - 1
            If (db.TableDefs.Item(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = False Then
                td = db.TableDefs.Item(i)
                ' flg is a Short, so True stores -1 and the later test against False checks for 0.
                flg = 0
                For j = 0 To td.Fields.Count - 1
                    fd = td.Fields.Item(j)
                    If fd.Name = "num" Then flg = True
                    Select Case fd.Type
                        Case DAO.DataTypeEnum.dbText
                            If fd.Required = False Then str = str & td.Name & " - " & fd.Name & " :   Null autorisé" & vbCrLf
                            If fd.AllowZeroLength = False Then str = str & td.Name & " - " & fd.Name & " :   chaine vide interdite" & vbCrLf
                        Case DAO.DataTypeEnum.dbMemo
                            If fd.Required = False Then str = str & td.Name & " - " & fd.Name & " :   Null autorisé" & vbCrLf
                            If fd.AllowZeroLength = False Then str = str & td.Name & " - " & fd.Name & " :   chaine vide interdite" & vbCrLf
                        Case DAO.DataTypeEnum.dbDate, DAO.DataTypeEnum.dbLongBinary
                        ' In DAO this range runs from dbBoolean (1) to dbDouble (7), covering
                        ' Boolean, Byte, Integer, Long, Currency, Single and Double.
                        Case DAO.DataTypeEnum.dbBoolean To DAO.DataTypeEnum.dbDouble
                            If (fd.Attributes And DAO.FieldAttributeEnum.dbAutoIncrField) Then
                                ' Because InStr follows Option Compare Text, a table name
                                ' containing "_B_" also allows a counter field.
                                If InStr(db.TableDefs.Item(i).Name, "_b_") = 0 Then
                                    str = str & td.Name & " - " & fd.Name & " :   Compteur non autorisé dans ce champ" & vbCrLf
                                End If
                            Else
                                If fd.Required = False Then str = str & td.Name & " - " & fd.Name & " :   Null autorisé" & vbCrLf
                            End If
                        Case Else
                            ' dbDate and dbLongBinary are accepted without checks; any other field
                            ' type goes to gestion_arret with its type code.
                            gestion_arret(Form.ActiveForm.Name, "controle_base", (fd.Type))
                    End Select
                Next j
                If flg = False Then str = str & " Pas de champ num dans la table " & td.Name & vbCrLf
                ' If no index is named "num", the loop ends with j equal to Indexes.Count, which
                ' the next test catches.
                For j = 0 To td.Indexes.Count - 1
                    id = td.Indexes.Item(j)
                    If id.Name = "num" Then Exit For
                Next j
                If j >= td.Indexes.Count Then
                    str = str & " Pas d'index num dans la table " & td.Name & vbCrLf
                End If
            End If
        Next i
        If str <> "" Then str0 = "Base : " & nom & vbCrLf & str & vbCrLf
        Finally
            db.Close()
        End Try
        controle_base = str0

    End Function

    ''' <summary>
    ''' The "reparation" property of each non-system table gives the index into S where that table's
    ''' line is appended. S must therefore cover every value in use, and a table without any of
    ''' these properties raises an error to the caller, since there is no handler here.
    ''' </summary>
    Public Sub edit_properties(ByRef db As DAO.Database, ByRef S() As String)

        Dim i, ii As Short

        'cette fonction récupère les propriétés des tables d'une base
        For i = 0 To db.TableDefs.Count - 1
            If (db.TableDefs.Item(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = False Then
                'lecture des propriétés d'une table
                ii = db.TableDefs.Item(i).Properties.Item("reparation").Value
                S(ii) = S(ii) & db.TableDefs.Item(i).Name & "  -  "
                S(ii) = S(ii) & "  -  sep_demo: " & db.TableDefs.Item(i).Properties.Item("sep_demo").Value
                S(ii) = S(ii) & "  -  max_demo: " & db.TableDefs.Item(i).Properties.Item("max_demo").Value
                S(ii) = S(ii) & "  -  " & db.TableDefs.Item(i).Properties.Item("rw_demo").Value
                S(ii) = S(ii) & "  -  " & db.TableDefs.Item(i).Properties.Item("delete_demo").Value
                S(ii) = S(ii) & "  -  " & db.TableDefs.Item(i).Properties.Item("rw").Value
                S(ii) = S(ii) & "  -  " & db.TableDefs.Item(i).Properties.Item("delete").Value
                S(ii) = S(ii) & "  -  nom :" & db.TableDefs.Item(i).Properties.Item("nom").Value
                S(ii) = S(ii) & "  -  base :" & db.TableDefs.Item(i).Properties.Item("base").Value
                S(ii) = S(ii) & vbCrLf
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the nine custom properties on table nom. Types 4, 3 and 12 are DAO dbLong, dbInteger
    ''' and dbMemo. The "nom" property takes nn8, or the table name when nn8 is omitted.
    ''' </summary>
    Public Sub insert_properties(ByRef db As DAO.Database, ByRef nom_base As String, ByRef nom As String, ByRef n1 As Integer, ByRef n2 As Integer, ByRef n3 As Short, ByRef n4 As Short, ByRef n5 As Short, ByRef n6 As Short, ByRef n7 As Short, Optional ByRef nn8 As Object = Nothing)

        Dim vv8 As Object

        'cette fonction insére les propriétés d'une base
        If IsNothing(nn8) Then
            vv8 = nom
        Else
            vv8 = nn8
        End If
        Call insert_property(db, nom, "sep_demo", 4, n1, True)
        Call insert_property(db, nom, "max_demo", 4, n2, True)
        Call insert_property(db, nom, "rw_demo", 3, n3, True)
        Call insert_property(db, nom, "delete_demo", 3, n4, True)
        Call insert_property(db, nom, "rw", 3, n5, True)
        Call insert_property(db, nom, "delete", 3, n6, True)
        Call insert_property(db, nom, "reparation", 3, n7, True)
        Call insert_property(db, nom, "nom", 12, vv8, True)
        Call insert_property(db, nom, "base", 12, nom_base, True)
    End Sub

    ''' <summary>
    ''' Deleting first means an existing property is replaced rather than duplicated.
    ''' </summary>
    Public Sub insert_property(ByRef db As DAO.Database, ByRef nom1 As String, ByRef nom As String, ByRef typ As Short, ByRef valeur As Object, ByRef flg As Short)
        'cette fonction insére une propriété 
        Dim p1 As DAO.Property
        p1 = db.TableDefs.Item(nom1).CreateProperty(nom, typ, valeur, flg)

        ' Delete fails when the property does not exist yet; Resume Next lets a first-time
        ' insertion carry on.
        On Error Resume Next
        db.TableDefs.Item(nom1).Properties.Delete(nom)
        db.TableDefs.Item(nom1).Properties.Append(p1)

        ' Error handling is back to normal here, so a value that cannot be stored raises an error
        ' to the caller.
        On Error GoTo 0
        db.TableDefs.Item(nom1).Properties.Item(nom).Value = valeur
    End Sub

    ''' <summary>
    ''' Gives every non-system table the same seven numeric values and nom_base, with its "nom"
    ''' property set to its own table name.
    ''' </summary>
    Public Sub modifie_properties(ByRef db As DAO.Database, ByRef nom_base As String, ByRef n1 As Integer, ByRef n2 As Integer, ByRef n3 As Short, ByRef n4 As Short, ByRef n5 As Short, ByRef n6 As Short, ByRef n7 As Short)
        'cette fonction modifie ou insére les propriétés d'une base
        Dim i As Short
        For i = 0 To db.TableDefs.Count - 1
            If (db.TableDefs.Item(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = False Then
                'modification ou création des propriétés d'une table
                Call insert_properties(db, nom_base, (db.TableDefs.Item(i).Name), n1, n2, n3, n4, n5, n6, n7, db.TableDefs.Item(i).Name)
            End If
        Next
    End Sub

End Module
