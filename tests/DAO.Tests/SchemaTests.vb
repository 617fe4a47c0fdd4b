' These tests check that DAO schema objects read and change the database's structure. They cover
' custom table properties, tables built with CreateTableDef/CreateField/CreateIndex, and
' CompactDatabase. Changes are checked after a Close and a fresh OpenDatabase, or after
' TableDefs.Refresh, so that they come from the file. Expected failures are read as Err.Number
' through ErrNumber.
Imports System.IO
Imports DAO

Public Class SchemaTests
    Private ReadOnly engine As New DBEngineClass()

    <Fact>
    Public Sub Custom_table_properties_are_read_through_a_recordset_and_kept_in_the_file()
        Dim file = Fresh("basecom")
        Dim db = engine.OpenDatabase(file)
        Dim rs = db.OpenRecordset("bio_base", RecordsetTypeEnum.dbOpenTable)
        ' sep_demo and delete_demo already exist as custom properties on bio_base in the basecom
        ' script, and a table recordset reads them too.
        Assert.Equal(0, rs.Properties("sep_demo").Value)
        Assert.Equal(True, rs.Properties.Item("delete_demo").Value)
        ' Setting a property that doesn't exist raises 3270; it is not created on the fly.
        Assert.Equal(3270, ErrNumber(Sub() rs.Properties("absente").Value = 1))
        ' A property's type is replaced by deleting it and appending a new one made with
        ' CreateProperty, here as a dbLong with value 50.
        db.TableDefs("bio_base").Properties.Delete("max_demo")
        db.TableDefs("bio_base").Properties.Append(db.TableDefs("bio_base").CreateProperty("max_demo", DataTypeEnum.dbLong, 50))
        db.TableDefs.Item("bio_base").Properties.Item("sep_demo").Value = 1000
        ' Closing and reopening proves that both the replaced property and the new sep_demo value
        ' were written to the file.
        db.Close()
        db = engine.OpenDatabase(file)
        Assert.Equal(50, db.TableDefs("bio_base").Properties("max_demo").Value)
        Assert.Equal(1000, db.OpenRecordset("bio_base").Properties("sep_demo").Value)
        db.Close()
    End Sub

    <Fact>
    Public Sub A_table_made_with_CreateTableDef_has_its_AutoNumber_its_indexes_and_a_new_column()
        Dim db = engine.OpenDatabase(Fresh("hprim"))
        Dim table = db.CreateTableDef("essai")
        table.Fields.Append(table.CreateField("num", DataTypeEnum.dbLong))
        Dim index = table.CreateIndex()
        index.Name = "num"
        index.Fields.Append(index.CreateField("num"))
        index.Primary = True
        table.Indexes.Append(index)
        ' 17 includes the dbAutoIncrField bit that is checked after Refresh. It is set while the
        ' table exists only in memory, before TableDefs.Append creates it.
        table.Fields("num").Attributes = 17
        table.Fields.Append(table.CreateField("nom", DataTypeEnum.dbText, 50))
        db.TableDefs.Append(table)
        ' This column is added to a table that already exists in the file, not to the in-memory
        ' definition.
        db.TableDefs("essai").Fields.Append(db.TableDefs("essai").CreateField("cabinet", DataTypeEnum.dbText, 50))
        ' num is left out, so the AutoNumber gives the first row the value 1, which the Seek below
        ' finds.
        db.Execute("INSERT INTO essai (nom, cabinet) VALUES ('x', 'y')")
        db.TableDefs.Refresh()
        Dim t = db.TableDefs("essai")
        Assert.Equal(FieldAttributeEnum.dbAutoIncrField, t.Fields("num").Attributes And FieldAttributeEnum.dbAutoIncrField)
        Assert.Equal(50, t.Fields("cabinet").Size)
        Assert.True(t.Indexes("num").Primary)
        Dim rs = db.OpenRecordset("essai", RecordsetTypeEnum.dbOpenTable)
        rs.Index = "num"
        rs.Seek("=", 1)
        Assert.Equal("y", rs("cabinet").Value)
        ' The table already has the primary index num, so appending a second primary index raises
        ' 3283.
        Assert.Equal(3283, ErrNumber(Sub()
                                         Dim i2 = t.CreateIndex("autre")
                                         i2.Fields.Append(i2.CreateField("nom"))
                                         i2.Primary = True
                                         t.Indexes.Append(i2)
                                     End Sub))
        db.Close()
    End Sub

    <Fact>
    Public Sub CompactDatabase_copies_the_data_to_a_new_file_and_refuses_an_existing_one()
        Dim file = Fresh("hprim")
        Dim db = engine.OpenDatabase(file)
        db.Execute("UPDATE tableCode SET nom = 'MARTIN' WHERE num = 1")
        ' The source database is closed before CompactDatabase copies it.
        db.Close()
        Dim copy = Path.ChangeExtension(file, "tmp")
        ' The copy must carry the row changed above; dbDecrypt is passed as the options argument.
        engine.CompactDatabase(file, copy, , DatabaseTypeEnum.dbDecrypt)
        Assert.Equal("MARTIN", engine.OpenDatabase(copy).OpenRecordset("SELECT nom FROM tableCode").Fields("nom").Value)
        ' The copy already exists from the call above, so a second compact to the same name raises
        ' 3204.
        Assert.Equal(3204, ErrNumber(Sub() engine.CompactDatabase(file, copy)))
        Assert.Equal(3024, ErrNumber(Sub() engine.OpenDatabase(Path.Combine(Path.GetDirectoryName(file), "absente.mdb"))))
    End Sub
End Class
