' Tests the library's jobs against real data: the NIR key, the DAO helpers that open bases and
' edit records, the lab-result fields read from bio_base, and the text describing a CDA document.
' Each database test starts from BaseNeuve, which builds a throwaway SQLite file from a shipped
' schema script. The DAO tests then reopen that file through DAODBEngine_definst.
Imports System.Windows.Forms
Imports DAO
Imports DMPLibrary.Tools.CDAReader
Imports Mono.Data.Sqlite
Imports Teleservices

' The rules the library's jobs rest on: the NIR key, the DAO helpers the host opens its bases
' with, the lab-result fields, and the description of a CDA document sent with a message.
Public Class TeleservicesTests

    ''' <summary>A fresh base made from the shipped schema script 002_Talmera/data/nom.sql in a temp folder.</summary>
    Private Shared Function BaseNeuve(ByVal nom As String, ByVal ParamArray inserts As String()) As String
        ' Walks up from the test binaries, one folder at a time, until it finds the
        ' 002_Talmera/data folder that holds the schema scripts.
        Dim dir As String = AppContext.BaseDirectory
        While Not Directory.Exists(Path.Combine(dir, "002_Talmera", "data"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        End While
        ' The random part keeps parallel or repeated runs from sharing a file. The .mdb extension
        ' is the one the DAO helpers are given, although the file is written by SQLite.
        Dim fichier As String = Path.Combine(Path.GetTempPath(), "tls_" & Path.GetRandomFileName() & "_" & nom & ".mdb")
        Using c As New SqliteConnection("Data Source=" & fichier)
            c.Open()
            Using cmd As SqliteCommand = c.CreateCommand()
                ' The schema script and the extra statements run as one batch. The inserts are
                ' joined with semicolons, so each entry in inserts is one statement.
                cmd.CommandText = File.ReadAllText(Path.Combine(dir, "002_Talmera", "data", nom & ".sql")) & String.Join(";", inserts)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return fichier
    End Function

    <Fact>
    Public Sub LaCleNirVaut97MoinsLeNirModulo97EtCompteLaCorseEn19Et18()
        ' The key is 97 minus the NIR modulo 97, so the expected 46 means 1841276451089 leaves a
        ' remainder of 51. An 11-digit NIR is too short and gets an empty key.
        Assert.Equal("46", accesAdr.getCleNir("1841276451089"))
        ' For Corsica, 2A is counted as 19 and 2B as 18. The lower-case b below shows the letter
        ' is matched in either case.
        Assert.Equal("82", accesAdr.getCleNir("185022A123456"))
        Assert.Equal("12", accesAdr.getCleNir("185022b123456"))
        Assert.Equal("", accesAdr.getCleNir("18412764510"))
        Assert.True(accesAdr.isNirEtCleValide("1841276451089", "46"))
        Assert.False(accesAdr.isNirEtCleValide("1841276451089", "47"))
        ' Spaces are removed and the letter is upper-cased, so "1 85 02 2a 123 456 8" becomes
        ' "185022A1234568".
        Assert.Equal("185022A1234568", interface_generale.trtNIRChange("1 85 02 2a 123 456 8"))
    End Sub

    <Fact>
    Public Sub BaseUtilOuvreCherchePuisEcritUnEnregistrement()
        Dim nom As String = BaseNeuve("basecom", "insert into medecin_base (num, nom) values (1, 'MARTIN'), (2, 'DURAND'), (3, 'PETIT')")
        ' The DAO helpers below are called after zzzWork is set to this workspace.
        zzzWork = DAODBEngine_definst.CreateWorkspace("teltarex", "utilisateur_dao", "")
        Dim base As Database = Nothing
        Dim rs As Recordset = Nothing
        Assert.True(BaseUtil.OuvertureBase(base, nom, False, False, False, ""))
        Assert.True(BaseUtil.TestPresenceTable(base, "MEDECIN_BASE"))
        ' The table is looked up in any letter case, so MEDECIN_BASE matches medecin_base, but a
        ' different name does not.
        Assert.False(BaseUtil.TestPresenceTable(base, "med_base"))
        Assert.True(BaseUtil.OuvertureTable(base, rs, "medecin_base", 0, False, ""))
        ' Seek needs an index on a table-type recordset, so IndexEnr is called before the first
        ' Seek.
        BaseUtil.IndexEnr(rs, "num")
        rs.Seek("=", 2)
        Assert.False(rs.NoMatch)
        ' EditEnr is given record 3 and returns False, while record 2, the one just found, returns
        ' True and opens the edit.
        Assert.False(BaseUtil.EditEnr(rs, 3))
        Assert.True(BaseUtil.EditEnr(rs, 2))
        rs.Fields("nom").Value = "DURAND-VIAL"
        BaseUtil.UpdateEnr(rs, False)
        rs.Close()
        base.Close()

        ' The base is reopened so the check reads the value from the file, not from the recordset
        ' that wrote it.
        Assert.True(BaseUtil.OuvertureBase(base, nom))
        ' Here the index is passed as the last argument, so no separate IndexEnr call is needed.
        Assert.True(BaseUtil.OuvertureTable(base, rs, "medecin_base", RecordsetOptionEnum.dbReadOnly, False, "num"))
        rs.Seek("=", 2)
        Assert.Equal("DURAND-VIAL", rs.Fields("nom").Value)
        rs.Close()
        base.Close()
        ' A missing file makes OuvertureBase return False.
        Assert.False(BaseUtil.OuvertureBase(base, Path.Combine(Path.GetTempPath(), "absente.mdb"), False, False, True, ""))
    End Sub

    <Fact>
    Public Sub UnChampDeBiologiePrendSesNormesEtSesChoixDansBioBaseEtSEnregistreEnLignes()
        Dim com As String = BaseNeuve("basecom", "delete from bio_base",
            "insert into bio_base (num, nom, libelle_ordo, unite, num_forme, param1) values (1, 'Glycémie', '2Glycémie', 'g/L', 2, '¤30,7¤11,1¤')",
            "insert into bio_base (num, nom, libelle_ordo, unite, num_forme, param1) values (2, 'Aspect', '0Aspect', '', 4, '¤2¤0clair¤1trouble¤')")
        Dim pat As String = BaseNeuve("basepat", "insert into BioLigneExamen (id_exam, num_var, valeur) values (7, 9, 'ancienne')")
        Dim bio_var As Recordset = DAODBEngine_definst.OpenDatabase(com).OpenRecordset("bio_base", RecordsetTypeEnum.dbOpenTable)
        bio_var.Index = "num"
        Dim ts As New List(Of CommunBiologie.type_biologie)
        For num As Integer = 1 To 2
            Dim champ As New CommunBiologie.type_biologie
            champ.Initialize()
            champ.variable.uniteVariable.Add(New uneUniteVariable)
            champ.IdExType = num
            bio_var.Seek("=", num)
            Assert.True(CommunBiologie.maj_var_interne(champ, bio_var))
            ts.Add(champ)
        Next
        ' A param1 of ¤30,7¤11,1¤ is split on ¤, which gives items 1 and 2.
        Assert.Equal("30,7", ts(0).Item(1))
        Assert.Equal("11,1", ts(0).Item(2))
        ' For the choice field, the leading 2 in param1 is the number of choices, and each choice
        ' after it starts with its digit.
        Assert.Equal(2, ts(1).nbitem)

        Dim libelle As New Label, saisie As New TextBox, unite As New Label
        ' iIndex 2 selects the second choice, trouble, and couleur "1" paints the entry text. In
        ' ColorTranslator.ToOle values, 255 is pure red.
        ts(1).iIndex = 2
        ts(1).couleur = "1"
        CommunBiologie.maj_masque_champ_interne(libelle, saisie, unite, ts(1))
        Assert.Equal("Aspect", libelle.Text)
        Assert.Equal("trouble", saisie.Text)
        Assert.Equal(255, ColorTranslator.ToOle(saisie.ForeColor))
        CommunBiologie.maj_masque_champ_interne(libelle, saisie, unite, ts(0))
        Assert.Equal("g/L", unite.Text)
        ' For ts(0), the label colour 65280 is pure green as an OLE colour.
        Assert.Equal(65280, ColorTranslator.ToOle(libelle.ForeColor))

        ts(0).variable.uniteVariable(0).valeurVariable = "1,05"
        Dim db As Database = DAODBEngine_definst.OpenDatabase(pat)
        CommunBiologie.sauvegardeBiologie(db, ts, 99, 7)
        Dim lignes As Recordset = db.OpenRecordset("select num_var, valeur, unite from BioLigneExamen where id_exam = 7 order by num_var")
        Assert.Equal(1, CInt(lignes.Fields("num_var").Value))
        Assert.Equal("1,05", lignes.Fields("valeur").Value)
        Assert.Equal("g/L", lignes.Fields("unite").Value)
        lignes.MoveNext()
        Assert.Equal(2, CInt(lignes.Fields("num_var").Value))
        lignes.MoveNext()
        Assert.True(lignes.EOF)
        db.Close()
    End Sub

    <Fact>
    Public Sub LeContenuDUnCDADecritLeDocumentLePrescripteurEtLesResultats()
        Dim cda As New CDAFile
        cda.idCDARoot = "1.2.250.1.213"
        cda.idCDAExtension = "42"
        cda.patient = New unePersonne With {.nom = "MARTIN", .prenom = "Léa", .id = "2690299341042"}
        cda.dateNaissancePatient = "01/02/1969"
        cda.prescripteur = New unePersonne With {.nom = "Durand", .prenom = "Paul", .id = "10001234567"}
        ' The date is in yyyyMMddHHmmss form and appears below as dd/MM/yyyy, with the time
        ' dropped.
        cda.datePrelevement = "20240315083000"
        Dim glycemie As New uneVariable With {.codeVariable = "2345-7", .libelleVariable = "Glucose"}
        glycemie.uniteVariable.Add(New uneUniteVariable With {.valeurVariable = "1,05", .uniteVariable = "g/L"})
        cda.variables.Add(glycemie)

        Dim details As String = accesMSSante.getgetStrDetailsMessageDeContenu(accesMSSante.creerContenuDeCDA(cda))

        ' Each line has the form "label : value". The document id is root.extension, the
        ' prescriber's surname is upper-cased and followed by the id, and each result shows its
        ' value and unit.
        Assert.Equal("Document : 1.2.250.1.213.42" & vbCrLf &
                     "Prescripteur : DURAND Paul (10001234567)" & vbCrLf &
                     "Date de prélèvement : 15/03/2024" & vbCrLf &
                     "Glucose : 1,05 g/L" & vbCrLf, details)
        ' Content that is not a CDA description gives an empty string.
        Assert.Equal("", accesMSSante.getgetStrDetailsMessageDeContenu("texte libre"))
    End Sub

End Class
