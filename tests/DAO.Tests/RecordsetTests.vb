' Each test opens a fresh copy of a shipped database through the DAO engine, changes it with
' recordsets or SQL, and checks the result, often after closing and reopening the file so that
' only what reached disk counts. Fresh and ErrNumber come from the Bases module; ErrNumber turns a
' raised error into the Err.Number value that VB code would read. Every test closes its Database
' at the end.
Imports DAO

Public Class RecordsetTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own engine and
    ''' its own transaction state.
    ''' </summary>
    Private ReadOnly engine As New DBEngineClass()

    ''' <summary>
    ''' Fields are set between AddNew and Update; the row is written only when Update runs.
    ''' </summary>
    Private Sub AddBio(ByVal rs As Recordset, ByVal num As Integer, ByVal patient As Integer, ByVal preleve As Date)
        rs.AddNew()
        rs.Fields("num").Value = num
        rs.Fields("num_patient").Value = patient
        rs.Fields("date_preleve").Value = preleve
        rs.Update()
    End Sub

    <Fact>
    Public Sub Seek_on_a_two_field_index_finds_equal_and_following_keys_and_sets_NoMatch()
        Dim db = engine.OpenDatabase(Fresh("basepat"))
        ' Emptying the table first means the index holds only the three rows added below.
        db.Execute("DELETE FROM bio_data")
        Dim rs = db.OpenRecordset("bio_data", RecordsetTypeEnum.dbOpenTable)
        AddBio(rs, 1, 7, #3/1/2024#)
        AddBio(rs, 2, 5, #1/1/2024#)
        AddBio(rs, 3, 7, #1/15/2024#)
        ' In key order the rows are (5, 1 Jan) num 2, (7, 15 Jan) num 3 and (7, 1 Mar) num 1; each
        ' Seek below is traced against that order.
        rs.Index = "num_patient-date_preleve"
        rs.Seek("=", 7, #3/1/2024#)
        Assert.False(rs.NoMatch)
        Assert.Equal(1, rs.Fields("num").Value)
        ' With only the first key field given, ">= 7" lands on the first key whose patient is 7,
        ' which is num 3; MoveNext then reaches num 1 and then EOF.
        rs.Seek(">=", 7)
        Assert.Equal(3, rs("num").Value)
        rs.MoveNext()
        Assert.Equal(1, rs("num").Value)
        rs.MoveNext()
        Assert.True(rs.EOF)
        ' "< 7" looks for the last key below 7, and (5, 1 Jan) is the only one.
        rs.Seek("<", 7)
        Assert.Equal(2, rs("num").Value)
        ' No patient 6 exists, so NoMatch is set.
        rs.Seek("=", 6)
        Assert.True(rs.NoMatch)
        db.Close()
    End Sub

    <Fact>
    Public Sub AddNew_Edit_and_Delete_reach_the_file_and_an_AutoNumber_is_known_before_Update()
        Dim file = Fresh("hprim")
        Dim db = engine.OpenDatabase(file)
        Dim rs = db.OpenRecordset("hprim")
        rs.AddNew()
        ' The AutoNumber is read before Update; after the file is reopened it must still hold this
        ' same value.
        Dim numMess = rs.Fields("numMess").Value
        rs.Fields("contenu").Value = "H|^~\&|"
        rs.Fields("dateEnvoi").Value = #4/14/2002#
        rs.Fields("traite").Value = False
        rs.Update()
        ' The clone reads the same records, so after MoveFirst it sits on the row just added, and
        ' RecordCount being 1 shows the fresh table started empty.
        Dim clone = rs.Clone()
        clone.MoveFirst()
        Assert.Equal(1, rs.RecordCount)
        clone.Edit()
        clone.Fields("traite").Value = True
        ' The arguments are DAO's UpdateType (1, dbUpdateRegular) and Force set to False.
        clone.Update(1, False)
        db.Close()

        db = engine.OpenDatabase(file)
        rs = db.OpenRecordset("SELECT * FROM hprim", RecordsetTypeEnum.dbOpenDynaset)
        Assert.Equal(numMess, rs("numMess").Value)
        Assert.Equal(New Date(2002, 4, 14), rs("dateEnvoi").Value)
        Assert.Equal(True, rs("traite").Value)
        ' After Delete there is no current row; MoveNext goes past the only row, and Edit on that
        ' position raises 3021.
        rs.Delete()
        rs.MoveNext()
        Assert.True(rs.EOF)
        Assert.Equal(3021, ErrNumber(Sub() rs.Edit()))
        Assert.Equal(0, db.OpenRecordset("hprim").RecordCount)
        db.Close()
    End Sub

    <Fact>
    Public Sub Jet_SQL_with_Like_booleans_dates_parameters_and_concatenation_runs_on_SQLite()
        Dim db = engine.OpenDatabase(Fresh("hprim"))
        ' The statements use Jet syntax: double-quoted strings, #month/day/year# dates and
        ' TRUE/FALSE. That syntax must run on the SQLite file.
        db.Execute("INSERT INTO [hprim] (contenu, dateEnvoi, traite, messTraites2) VALUES (""a"", #04/14/2002#, FALSE, ""NON"")")
        db.Execute("INSERT INTO [hprim] (contenu, dateEnvoi, traite, messTraites2) VALUES (""b"", #01/02/2030#, FALSE, ""OUI"")")
        db.Execute("INSERT INTO [hprim] (contenu, dateEnvoi, traite, messTraites2) VALUES (""c"", #04/14/2002#, TRUE, ""OUI"")")
        ' Jet's LIKE wildcard "*" is used here. Row a passes all three filters (NON contains O).
        ' Row b fails on its 2030 date and row c fails on traite TRUE, which is why RecordCount is
        ' 1.
        Dim rs = db.OpenRecordset("SELECT contenu & ""-"" & extension AS x, * FROM [hprim] WHERE [messTraites2] LIKE ""*O*"" AND [traite] = FALSE AND [dateEnvoi] <= #12/31/2002#;")
        Assert.Equal(1, rs.RecordCount)
        Assert.Equal("a", rs.Fields("contenu").Value)
        ' Row a never set extension, and the test expects the whole concatenation to come back as
        ' DBNull.
        Assert.Equal(DBNull.Value, rs.Fields("x").Value)
        ' An empty name makes a QueryDef that is not saved in the database; its PARAMETERS clause
        ' declares pCabinet.
        Dim q = db.CreateQueryDef("", "PARAMETERS pCabinet Text ( 255 ); UPDATE [tableCode] SET cabinet = pCabinet WHERE num = 1;")
        ' The value holds both a single and a double quote, so it only round-trips if it is bound
        ' as a parameter rather than pasted into the SQL text.
        q.Parameters("pCabinet").Value = "Cabinet d'O""Brien"
        q.Execute()
        Assert.Equal("Cabinet d'O""Brien", db.OpenRecordset("SELECT cabinet FROM tableCode WHERE verrouTalmera = TRUE").Fields(0).Value)
        ' With dbFailOnError, the malformed UPDATE has to surface as error 3075 and not be
        ' ignored.
        Assert.Equal(3075, ErrNumber(Sub() db.Execute("UPDATE [hprim] SET WHERE", RecordsetOptionEnum.dbFailOnError)))
        db.Close()
    End Sub

    <Fact>
    Public Sub A_rolled_back_transaction_leaves_the_table_and_its_open_recordsets_as_they_were()
        Dim db = engine.OpenDatabase(Fresh("hprim"))
        ' This table recordset is opened before the transaction begins; the assertions check that
        ' it still follows the row through both the change and the rollback.
        Dim code = db.OpenRecordset("tableCode", RecordsetTypeEnum.dbOpenTable)
        engine.BeginTrans()
        db.Execute("UPDATE [tableCode] SET verrouTalmera = FALSE WHERE num = 1;", RecordsetOptionEnum.dbFailOnError)
        Assert.Equal(False, code("verrouTalmera").Value)
        engine.Rollback()
        Assert.Equal(True, code("verrouTalmera").Value)
        Assert.Equal(1, db.OpenRecordset("SELECT * FROM tableCode WHERE verrouTalmera = TRUE").RecordCount)
        ' After Rollback no transaction is open, so CommitTrans raises 3034.
        Assert.Equal(3034, ErrNumber(Sub() engine.CommitTrans()))
        db.Close()
    End Sub
End Class
