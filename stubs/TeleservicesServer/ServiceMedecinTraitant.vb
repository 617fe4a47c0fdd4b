' Stand-in for the attending-doctor service (contract DMTService): keeps the declarations made in it, one per
' patient NIR, and answers the look-up from them. MESSAGE Code 00: a doctor is declared, 01: none.
Public Module ServiceMedecinTraitant
    Public Function lire(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim req As SI_REQMT_SI_REQMT = ServeurTeleservices.lire(Of SI_REQMT_SI_REQMT)(requete.Corps)
        Dim nir As String = ""
        If req.BENEFICIAIRE IsNot Nothing Then
            If req.BENEFICIAIRE.Nir IsNot Nothing Then nir = req.BENEFICIAIRE.Nir.Num
            If String.IsNullOrEmpty(nir) AndAlso req.BENEFICIAIRE.NirOD IsNot Nothing Then nir = req.BENEFICIAIRE.NirOD.Num
        End If
        If String.IsNullOrEmpty(nir) Then nir = ServeurTeleservices.nirDuContexte(requete)
        Dim declaration As XElement = donnees.Elements("declaration").FirstOrDefault(Function(d) CStr(d.Attribute("nir")) = nir)
        Dim info As New SI_INFOMT_SI_INFOMT With {.Temps = Now, .MESSAGE = New Message_SI_INFOMT,
            .BENEFICIAIRE = New Beneficiaire_SI_INFOMT With {.Nir = New Matricule_SI_INFOMT With {.Num = nir}}}
        If req.BENEFICIAIRE IsNot Nothing Then
            info.BENEFICIAIRE.DateNai = req.BENEFICIAIRE.DateNai
            info.BENEFICIAIRE.RangNai = req.BENEFICIAIRE.RangNai
        End If
        If declaration Is Nothing Then
            info.MESSAGE.Code = "01" : info.MESSAGE.Libelle = "Aucun médecin traitant déclaré"
        Else
            info.MESSAGE.Code = "00" : info.MESSAGE.Libelle = "Médecin traitant déclaré le " & CDate(declaration.Attribute("date")).ToString("dd/MM/yyyy")
            info.BENEFICIAIRE.IMT = New MedecinTraitant_SI_INFOMT With {
                .Identifiant = {New IdentiteStringRef_SI_INFOMT With {.R = "PS", .Value = CStr(declaration.Attribute("medecin"))}},
                .NomUsage = CStr(declaration.Attribute("nom")), .Prenom = CStr(declaration.Attribute("prenom"))}
        End If
        Return ServeurTeleservices.ecrire(info, XName.Get("SI_INFOMT", "urn:ir:si_infomt"))
    End Function

    Public Function declarer(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim decl As type_teledeclarerMT = ServeurTeleservices.lire(Of type_teledeclarerMT)(requete.Corps)
        Dim nir As String = ""
        If decl.donneesVitale IsNot Nothing AndAlso decl.donneesVitale.beneficiaire IsNot Nothing AndAlso decl.donneesVitale.beneficiaire.identite IsNot Nothing AndAlso
           decl.donneesVitale.beneficiaire.identite.NIRcertifie IsNot Nothing Then nir = decl.donneesVitale.beneficiaire.identite.NIRcertifie.Value
        If String.IsNullOrEmpty(nir) Then nir = ServeurTeleservices.nirDuContexte(requete)
        If String.IsNullOrEmpty(nir) Then Throw New FauteSoap("DonneesInvalides", "NIR du bénéficiaire absent")
        Dim nom As String = "", prenom As String = ""
        If decl.donneesCPS IsNot Nothing AndAlso decl.donneesCPS.porteur IsNot Nothing Then
            nom = decl.donneesCPS.porteur.nomPatronymique : prenom = decl.donneesCPS.porteur.prenomUsuel
        End If
        donnees.Elements("declaration").Where(Function(d) CStr(d.Attribute("nir")) = nir).Remove()
        Dim numero As String = Now.ToString("yyyyMMddHHmmssfff")
        donnees.Ajouter(New XElement("declaration", New XAttribute("nir", nir), New XAttribute("medecin", requete.Ps),
                                     New XAttribute("nom", If(nom, "")), New XAttribute("prenom", If(prenom, "")),
                                     New XAttribute("date", Now), New XAttribute("numero", numero)))
        Dim reponse As New type_teledeclarerMTResponse With {.REPMTRAIT = New REPMTRAIT With {.Identification = Guid.NewGuid().ToString(),
            .Temps = Now, .Nature = "REPMTRAIT", .Version = "01_00",
            .DECLARATION = New Declaration With {.Numero = numero, .ORGANISME = New Organisme With {.GrandRegime = "01"}}}}
        Return ServeurTeleservices.ecrire(reponse, XName.Get("TeledeclarerMTResponse", "http://www.InterRegimes.fr/DeclarationMedecinTraitant"))
    End Function
End Module
