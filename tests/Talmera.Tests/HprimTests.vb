' Exercises the shared hprim module by calling one parsing or file routine and then reading the
' public fields it fills, so each assertion depends on the call just before it in the same test.
' The sample send Envoi holds two messages, and only the first has a coded part. The tests cover
' message boundaries, header fields, coded results, sends with no coded part, encrypted sends, the
' search for received files, and the printed page.
Imports Talmera

''' <summary>
''' Lecture d'un envoi HPRIM (module hprim) : messages et leurs bornes, en-tête d'un message,
''' résultats codés, envoi en texte seul, envoi chiffré.
''' </summary>
Public Class HprimTests

    ' Deux messages : le premier avec une partie codée, le second en texte seul.
    Private Shared ReadOnly Envoi As String = String.Join(vbCrLf, {
        "PAT001", "DUPONT", "Jean", "12 rue des Lilas", "", "75012 PARIS", "01/02/1960", "1 60 02 75 123 456", "REF123",
        "15/03/2024", "LABO CENTRAL", "MARTIN Paul",
        "Glycémie à jeun normale.",
        "****LAB****",
        "RES|Glycémie|GLY|N|1.05|g/l|0.70|1.10|||5.8|mmol/l|3.9|6.1",
        "****FIN****",
        "PAT002", "DURAND", "Marie", "3 place du Marché", "Bâtiment B", "69001 LYON", "05/06/1975", "275066912345678", "REF124",
        "16/03/2024", "LABO CENTRAL", "MARTIN Paul",
        "Numération sans particularité.",
        "****FIN****",
        "****FINFICHIER****"})

    <Fact>
    Public Sub LesMessagesDUnEnvoiEtLeursBornes()
        Assert.Equal(2, hprim.NbMessDansEnvoi(Envoi))
        ' The expected indices are zero-based lines of Envoi: 14 is the RES line after
        ' ****LAB****, and 16 and 30 follow each ****FIN****. Slot 0 holds 0, so cmptDC counts 3
        ' entries in debutCodage.
        Assert.Equal({0, 16, 30}, hprim.finResult)
        Assert.Equal({0, 14, 16, 30}, hprim.debutCodage)
        Assert.Equal(3, hprim.cmptDC)
        Assert.False(hprim.isHPRIM1(Envoi))
    End Sub

    <Fact>
    Public Sub LEnTeteDuSecondMessage()
        hprim.infosPatient(Envoi, 2)
        Assert.Equal("DURAND", hprim.nomPatient)
        Assert.Equal("Marie", hprim.prenomPatient)
        ' The two address lines are joined with one space, and "69001 LYON" is split into postcode
        ' and city.
        Assert.Equal("3 place du Marché Bâtiment B", hprim.adrPatient)
        Assert.Equal("69001", hprim.CPPatient)
        Assert.Equal("LYON", hprim.VillePatient)
        Assert.Equal("05/06/1975", hprim.dateNaissPatient)
        Assert.Equal("16/03/2024", hprim.datePreleve)
        Assert.Equal("LABO CENTRAL", hprim.laboHPRIM)
        Assert.Equal("MARTIN Paul", hprim.medecinHPRIM)
    End Sub

    <Fact>
    Public Sub LesResultatsCodesDUnMessageEtLeurAbsence()
        ' Message 1 has one RES line, which gives two value sets: the g/l value with its bounds,
        ' then the mmol/l value.
        hprim.lectureResultats(Envoi, 1)
        Assert.Equal(1, hprim.nbChamps)
        Assert.False(hprim.pasStruct)
        With hprim.resultats(1)
            Assert.Equal("Glycémie", .libelleAnalyse)
            Assert.Equal("GLY", .codeAnalyse)
            Assert.Equal("1.05", .valeurs(0).result)
            Assert.Equal("g/l", .valeurs(0).unite)
            Assert.Equal("0.70", .valeurs(0).valNormInf)
            Assert.Equal("1.10", .valeurs(0).valNormSup)
            Assert.Equal("5.8", .valeurs(1).result)
            Assert.Equal("mmol/l", .valeurs(1).unite)
        End With
        ' Message 2 has no ****LAB**** part, so there are no fields and pasStruct is set.
        hprim.lectureResultats(Envoi, 2)
        Assert.Equal(0, hprim.nbChamps)
        Assert.True(hprim.pasStruct)
    End Sub

    <Fact>
    Public Sub UnEnvoiEnTexteSeulFiniParFinFichier()
        ' The lines are joined with LF. ****FINFICHIER**** sits at index 13, so the single message
        ' ends at 14.
        Dim texte As String = String.Join(vbLf, {"PAT003", "LEROY", "Anne", "", "", "", "", "", "", "", "", "", "Compte rendu.", "****FINFICHIER****"})
        Assert.True(hprim.isHPRIM1(texte))
        Assert.Equal(1, hprim.NbMessDansEnvoi(texte))
        Assert.Equal({0, 14}, hprim.finResult)
    End Sub

    <Fact>
    Public Sub UnEnvoiChiffreNEstPasLu()
        ' Only the first line is taken as the laboratory name. The bytes after it cannot be
        ' decrypted, yet the send still counts as one message.
        hprim.champDansFichierTemp(-1, "LABO SUD" & vbCrLf & Chr(1) & Chr(200) & Chr(3), "hpm")
        Assert.True(hprim.impossDecrypt)
        Assert.Equal("LABO SUD", hprim.nomLabo)
        Assert.Equal(1, hprim.leNbMessDansEnvoi)
    End Sub

    <Fact>
    Public Sub LesFichiersRecusSontTrouvesQuelleQueSoitLaCasseEtUnFichierVideEstRefuse()
        ' A unique folder keeps runs apart, and the Finally block removes it even when an
        ' assertion fails.
        Dim dossier As String = Path.Combine(Path.GetTempPath(), "hprim-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        Try
            File.WriteAllText(Path.Combine(dossier, "RESUTEXT01.HPM"), Envoi)
            File.WriteAllText(Path.Combine(dossier, "resutext02.hpr"), Envoi)
            File.WriteAllText(Path.Combine(dossier, "autre.hpm"), Envoi)
            ' The search ignores case, so both RESUTEXT files match and autre.hpm does not. The
            ' list is 1-based.
            Assert.Equal(2, hprim.recherche_fichiers(dossier & "\RESUTEXT*.*"))
            Assert.Equal("resutext02.hpr", Path.GetFileName(hprim.liste_fichiers(2).nom))
            hprim.cheminDirHPRIM = dossier
            Assert.True(hprim.Verif_File_Format())
            ' Adding one empty received file is enough to make the whole folder check fail.
            File.WriteAllText(Path.Combine(dossier, "RESUTEXT03.hpm"), "")
            Assert.False(hprim.Verif_File_Format())
        Finally
            Directory.Delete(dossier, True)
        End Try
    End Sub

    <Fact>
    Public Sub LaPageImprimeeASixLignesDEnTeteEtLeTexteSansLaPartieCodee()
        Dim fichier As String = Path.GetTempFileName()
        hprim.contenuFichierTemporaire = Envoi
        hprim.resulSelect = 1
        ' A one-entry, 1-based selection that points at message 1, so fichierImpression prints the
        ' first message.
        ReDim hprim.res_donnees(1)
        hprim.res_donnees(1).place_dans_fich = 1
        hprim.infosPatient(Envoi, 1)
        hprim.fichierImpression(fichier)
        Assert.Equal({"Laboratoire : LABO CENTRAL", "Patient : DUPONT Jean", "Né(e) le : 01/02/1960", "Adresse : 12 rue des Lilas 75012 PARIS",
                      "Prélèvement du : 15/03/2024", "Prescripteur : MARTIN Paul", "Glycémie à jeun normale."}, File.ReadAllLines(fichier, Text.Encoding.Default))
        File.Delete(fichier)
    End Sub

End Class
