' Stand-in for the INSi service (contract ICIRService): looks the identities kept in it up by the patient's
' identity traits or by the Vitale card's data, and answers the INS (active and history, with its OID) and the
' reference traits. CodeCR 00: one identity, 01: none, 02: several.
Public Module ServiceINSi
    Private Function pareil(a As String, b As String) As Boolean
        Return String.Equals(If(a, "").Trim(), If(b, "").Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function matricule(nir As String, cle As String) As Matricule1
        Return New Matricule1 With {.NumIdentifiant = nir, .Cle = cle, .TypeMatricule = "NIR"}
    End Function

    Private Function ins(e As XElement) As IdentifiantNationalSante
        Dim resultat As New IdentifiantNationalSante With {.IdIndividu = matricule(CStr(e.Attribute("nir")), CStr(e.Attribute("cle"))), .OID = CStr(e.Attribute("oid"))}
        If e.Attribute("debut") IsNot Nothing Then
            resultat.DateDeb = CDate(e.Attribute("debut"))
            resultat.DateDebSpecified = True
        End If
        If e.Attribute("fin") IsNot Nothing Then
            resultat.DateFin = CDate(e.Attribute("fin"))
            resultat.DateFinSpecified = True
        End If
        Return resultat
    End Function

    Private Function resultat(trouvees As List(Of XElement)) As Resultat
        Dim r As New Resultat With {.CR = New CompteRendu}
        Select Case trouvees.Count
            Case 0
                r.CR.CodeCR = "01" : r.CR.LibelleCR = "Aucune identité trouvée"
            Case 1
                Dim e As XElement = trouvees(0)
                r.CR.CodeCR = "00" : r.CR.LibelleCR = "OK"
                Dim prenoms As String = CStr(e.Attribute("prenoms"))
                r.INDIVIDU = New Individu With {.INSACTIF = ins(e),
                    .INSHISTO = e.Elements("histo").Select(Function(h) ins(h)).ToArray(),
                    .TIQ = New TraitsDIdentite With {.NomNaissance = CStr(e.Attribute("nomNaissance")), .Prenom = prenoms.Split(" "c)(0),
                        .ListePrenom = prenoms, .Sexe = CStr(e.Attribute("sexe")), .DateNaissance = CStr(e.Attribute("dateNaissance")),
                        .LieuNaissance = CStr(e.Attribute("lieuNaissance"))}}
                If r.INDIVIDU.INSHISTO.Length = 0 Then r.INDIVIDU.INSHISTO = Nothing
            Case Else
                r.CR.CodeCR = "02" : r.CR.LibelleCR = "Plusieurs identités trouvées"
        End Select
        Return r
    End Function

    Public Function rechercherParTraits(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim traits As TraitsDIdentite = ServeurTeleservices.lire(Of TraitsDIdentite)(requete.Corps)
        Dim trouvees As New List(Of XElement)
        For Each e As XElement In donnees.Elements("identite")
            If pareil(CStr(e.Attribute("nomNaissance")), traits.NomNaissance) And
               CStr(e.Attribute("prenoms")).Split(" "c).Any(Function(p) pareil(p, traits.Prenom)) And
               pareil(CStr(e.Attribute("sexe")), traits.Sexe) And
               pareil(CStr(e.Attribute("dateNaissance")), traits.DateNaissance) And
               (String.IsNullOrEmpty(traits.LieuNaissance) OrElse pareil(CStr(e.Attribute("lieuNaissance")), traits.LieuNaissance)) Then trouvees.Add(e)
        Next
        Return ServeurTeleservices.ecrire(resultat(trouvees), XName.Get("RESULTAT", "http://www.cnamts.fr/INSiResultat"))
    End Function

    Public Function rechercherParCarteVitale(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim benef As Beneficiaire1 = ServeurTeleservices.lire(Of Beneficiaire1)(requete.Corps)
        Dim nirs As New List(Of String)
        If benef.MatriculeIndividu IsNot Nothing Then nirs.Add(benef.MatriculeIndividu.NumIdentifiant)
        If benef.MatriculeOD IsNot Nothing Then nirs.Add(benef.MatriculeOD.NumIdentifiant)
        Dim trouvees As New List(Of XElement)
        For Each e As XElement In donnees.Elements("identite")
            If nirs.Contains(CStr(e.Attribute("nir"))) And pareil(CStr(e.Attribute("dateNaissance")), benef.DateNaissance) And
               (String.IsNullOrEmpty(benef.NomNaissance) OrElse pareil(CStr(e.Attribute("nomNaissance")), benef.NomNaissance)) Then trouvees.Add(e)
        Next
        Return ServeurTeleservices.ecrire(resultat(trouvees), XName.Get("RESULTAT", "http://www.cnamts.fr/INSiResultat"))
    End Function
End Module
