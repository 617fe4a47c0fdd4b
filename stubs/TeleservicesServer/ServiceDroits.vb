' Stand-in for the rights service (contract ADRServicePortType): answers the rights kept in it for the insured
' person's NIR. CodeduDiagnostic 00: rights found, 01: unknown person.
Public Module ServiceDroits
    Public Function acquerir(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim assure As Assure_SE_REQ_ADR = ServeurTeleservices.lire(Of Assure_SE_REQ_ADR)(requete.Corps)
        Dim nir As String = If(assure.NIRassure Is Nothing, "", assure.NIRassure.Num)
        Dim droits As XElement = donnees.Elements("droits").FirstOrDefault(Function(d) CStr(d.Attribute("nir")) = nir)
        Dim reponse As New Reponse_SE_INFO_ADR With {.DatedelaReponse = Today, .DatedeReference = Today, .CompteRendu = New CompteRendu_SE_INFO_ADR}
        If droits Is Nothing Then
            reponse.CompteRendu.CodeduDiagnostic = "01" : reponse.CompteRendu.LibelleduDiagnostic = "Bénéficiaire inconnu"
        Else
            reponse.CompteRendu.CodeduDiagnostic = "00" : reponse.CompteRendu.LibelleduDiagnostic = "Droits ouverts"
            Dim dejaDeclare As Boolean = donnees.Elements("declaration").Any(Function(d) CStr(d.Attribute("nir")) = nir)
            reponse.BeneficiaireDeSoins = New BeneficiaireDeSoins_SE_INFO_ADR With {
                .NomUsuel = CStr(droits.Attribute("nom")), .NomdeFamille = CStr(droits.Attribute("nom")), .Prenom = CStr(droits.Attribute("prenom")),
                .NIRcertifie = New Matricule_SE_INFO_ADR With {.Num = nir, .Cle = CStr(droits.Attribute("cle"))},
                .DatedeNaissance = CStr(droits.Attribute("dateNaissance")),
                .SituationAdministrativeAMO = New SituationAdministrativeAMO_SE_INFO_ADR With {.RangDeNaissance = CStr(droits.Attribute("rang")),
                    .CodeQualite = CStr(droits.Attribute("qualite")), .CodeExistenceDeclarationdeMTt = If(dejaDeclare, "1", "0")}}
        End If
        Return ServeurTeleservices.ecrire(reponse, XName.Get("SE_INFO_ADR", "urn:ir:se_info_adr"))
    End Function
End Module
