' Stand-in for the e-prescription service (contract ServiceAccueilEPrescriptionPortType): keeps the
' prescriptions created in it and their executions, and answers search, consult and execute from them with the
' error codes the library reads (ER-AMTF-21 number already used, ER-AMTF-22 unknown prescription, ER-AM06-03
' nothing found).
Imports System.Xml
Imports Teleservices.ePrescriptionService

Public Module ServiceEPrescription
    Private ReadOnly NS_CREE As XNamespace = "urn:ir:creerepresc"
    Private ReadOnly NS_EXEC As XNamespace = "urn:ir:execeprescr"

    Private Function horodatage() As String
        Return XmlConvert.ToString(Now, XmlDateTimeSerializationMode.Local)
    End Function

    Private Function trouver(donnees As Magasin, numero As String) As XElement
        Return donnees.Elements("prescription").FirstOrDefault(Function(p) CStr(p.Attribute("numero")) = numero)
    End Function

    Private Function chiffres(texte As String) As String
        Return New String(If(texte, "").Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

    Public Function creer(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim ns As XNamespace = "urn:ir:ar_creereprescr"
        Dim reponse As New XElement(XName.Get("SE_ARCREEREPRESCR", "urn:ir:se_ar_creereprescr"))
        For Each prescription As XElement In requete.Corps.Elements(NS_CREE + "PRESCRIPTION")
            Dim presc As PRESCRIPTION_SE_CREEREPRESCR = ServeurTeleservices.lire(Of PRESCRIPTION_SE_CREEREPRESCR)(prescription)
            Dim ar As New ARCREEREPRESCR_SE_ARCREEREPRESCR With {.Horodatage = Now,
                .PRESCRIPTION = New PRESCRIPTION_AR_CREEREPRESCR With {.Numero = presc.Numero, .Type = presc.Type}}
            If String.IsNullOrEmpty(presc.Numero) OrElse trouver(donnees, presc.Numero) IsNot Nothing Then
                ar.ERREUR = {New ERREUR_AR_CREEREPRESCR With {.Code = "ER-AMTF-21", .Severite = "E", .Libelle = "Numéro de prescription déjà attribué"}}
            Else
                ar.EmpreinteAR = Convert.ToBase64String(Security.Cryptography.SHA256.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(prescription.ToString())))
                donnees.Ajouter(New XElement("prescription",
                    New XAttribute("numero", presc.Numero), New XAttribute("type", If(presc.Type, "")),
                    New XAttribute("sousType", If(presc.SousType, "")), New XAttribute("date", If(presc.DateSpecified, presc.Date, Now)),
                    New XAttribute("prescripteur", requete.Ps),
                    prescription, requete.Corps.Element(NS_CREE + "PATIENT"), requete.Corps.Element(NS_CREE + "PRESCRIPTEUR")))
            End If
            reponse.Add(ServeurTeleservices.ecrire(ar, ns + "ARCREEREPRESCR"))
        Next
        Return reponse
    End Function

    Public Function rechercher(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim ns As XNamespace = "urn:ir:ar_recheprescr"
        Dim se As SE_RECHEPRESCR_SE_RECHEPRESCR = ServeurTeleservices.lire(Of SE_RECHEPRESCR_SE_RECHEPRESCR)(requete.Corps)
        Dim dansPeriode = Function(d As Date, specifie As Boolean, debut As Date, fin As Date) Not specifie OrElse (d.Date >= debut.Date And d.Date <= fin.Date)
        Dim trouvees As New List(Of XElement)
        For Each p As XElement In donnees.Elements("prescription")
            If Not String.IsNullOrEmpty(se.TypePrescription) AndAlso CStr(p.Attribute("type")) <> se.TypePrescription Then Continue For
            If Not String.IsNullOrEmpty(se.SousType) AndAlso CStr(p.Attribute("sousType")) <> se.SousType Then Continue For
            If se.PRESCRIPTEUR IsNot Nothing AndAlso Not String.IsNullOrEmpty(se.PRESCRIPTEUR.IdentifiantRPPS) AndAlso
               Not CStr(p.Attribute("prescripteur")).EndsWith(se.PRESCRIPTEUR.IdentifiantRPPS) Then Continue For
            If Not String.IsNullOrEmpty(se.DateNai) AndAlso chiffres(CStr(p.Element(NS_CREE + "PATIENT")?.Element(NS_CREE + "DateNai"))) <> chiffres(se.DateNai) Then Continue For
            Dim dateModif As Date = CDate(p.Attribute("date"))
            If Not dansPeriode(CDate(p.Attribute("date")), se.DatePrescriptionDebutSpecified, se.DatePrescriptionDebut, se.DatePrescriptionFin) Then Continue For
            If se.DateExecutionDebutSpecified AndAlso Not p.Elements("execution").Any(Function(e) dansPeriode(CDate(e.Attribute("date")), True, se.DateExecutionDebut, se.DateExecutionFin)) Then Continue For
            For Each e As XElement In p.Elements("execution")
                If CDate(e.Attribute("date")) > dateModif Then dateModif = CDate(e.Attribute("date"))
            Next
            If Not dansPeriode(dateModif, se.DateModificationDebutSpecified, se.DateModificationDebut, se.DateModificationFin) Then Continue For
            trouvees.Add(p)
        Next
        Dim reponse As New XElement(XName.Get("SE_ARRECHEPRESCR", "urn:ir:se_ar_recheprescr"), New XElement(ns + "Horodatage", horodatage()))
        If trouvees.Count = 0 Then
            reponse.Add(ServeurTeleservices.ecrire(New ERREUR_SE_ARRECHEPRESCR With {.Code = "ER-AM06-03", .Severite = "I", .Libelle = "Aucune prescription trouvée"}, ns + "ERREUR"))
        End If
        For Each p As XElement In trouvees
            Dim ar As New ARRECHEPRESCR With {
                .PRESCRIPTION = New PRESCRIPTION_SE_ARRECHEPRESCR With {.Numero = CStr(p.Attribute("numero")), .Type = CStr(p.Attribute("type")), .SousType = CStr(p.Attribute("sousType"))},
                .PATIENT = New PATIENT_SE_ARRECHEPRESCR With {.NumNIR = se.NumNIR, .NumNIROD = se.NumNIROD, .Rang = se.Rang,
                                                             .DateNai = CStr(p.Element(NS_CREE + "PATIENT")?.Element(NS_CREE + "DateNai"))}}
            If ar.PRESCRIPTION.SousType = "" Then ar.PRESCRIPTION.SousType = Nothing
            reponse.Add(ServeurTeleservices.ecrire(ar, ns + "ARRECHEPRESCR"))
        Next
        Return reponse
    End Function

    Public Function consulter(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim ns As XNamespace = "urn:ir:ar_conseprescr"
        Dim inf As XNamespace = "urn:ir:e_prescr_inf"
        Dim infExec As XNamespace = "urn:ir:e_prescr_inf_exec"
        Dim se As SE_CONSEPRESCR_SE_CONSEPRESCR = ServeurTeleservices.lire(Of SE_CONSEPRESCR_SE_CONSEPRESCR)(requete.Corps)
        Dim reponse As New XElement(XName.Get("SE_ARCONSEPRESCR", "urn:ir:se_ar_conseprescr"), New XElement(ns + "Horodatage", horodatage()))
        Dim p As XElement = If(se.PRESCRIPTION Is Nothing, Nothing, trouver(donnees, se.PRESCRIPTION.Numero))
        If p Is Nothing Then
            reponse.Add(ServeurTeleservices.ecrire(New ERREUR_SE_ARCONSEPRESCR With {.Code = "ER-AMTF-22", .Severite = "E", .Libelle = "Prescription inconnue"}, ns + "ERREUR"))
            Return reponse
        End If
        Dim prescription As XElement = ServeurTeleservices.traduire(p.Element(NS_CREE + "PRESCRIPTION"), inf)
        For Each idMvn As XElement In prescription.Descendants(inf + "IdMVN").ToList()
            idMvn.Name = inf + "IDMVN"
        Next
        Dim ps As String = CStr(p.Attribute("prescripteur"))
        Dim prescripteur As New XElement(inf + "PRESCRIPTEUR", New XElement(inf + "IdentifiantRPPS", If(ps.Length > 1, ps.Substring(1), ps)))
        Dim specialite As String = CStr(p.Element(NS_CREE + "PRESCRIPTEUR")?.Element(NS_CREE + "Specialite"))
        If specialite IsNot Nothing Then prescripteur.Add(New XElement(inf + "Specialite", specialite))
        Dim info As New XElement(ns + "INFOPRESCRIPTION", New XElement(inf + "VersionNorme", "03.00"), prescription, prescripteur)
        If p.Element(NS_CREE + "PATIENT") IsNot Nothing Then info.Add(ServeurTeleservices.traduire(p.Element(NS_CREE + "PATIENT"), inf))
        reponse.Add(info)
        For Each e As XElement In p.Elements("execution")
            Dim infoExec As New XElement(ns + "INFOEXECUTION", New XElement(infExec + "VersionNorme", "03.00"),
                                         ServeurTeleservices.traduire(e.Elements().First(Function(x) x.Name.LocalName = "EXECUTION"), infExec))
            Dim executant As XElement = e.Elements().FirstOrDefault(Function(x) x.Name.LocalName = "EXECUTANT")
            If executant IsNot Nothing Then infoExec.Add(ServeurTeleservices.traduire(executant, infExec))
            reponse.Add(infoExec)
        Next
        Return reponse
    End Function

    Public Function executer(donnees As Magasin, requete As RequeteSoap) As XElement
        Dim ns As XNamespace = "urn:ir:ar_execeprescr"
        Dim reponse As New XElement(XName.Get("SE_AREXECEPRESCR", "urn:ir:se_ar_execeprescr"))
        Dim executant As XElement = requete.Corps.Element(NS_EXEC + "EXECUTANT")
        For Each envoi As XElement In requete.Corps.Elements(NS_EXEC + "ENVOI")
            Dim numero As String = CStr(envoi.Element(NS_EXEC + "PRESCRIPTION")?.Element(NS_EXEC + "Numero"))
            Dim ar As New AREXECEPRESCR With {.Horodatage = Now, .PRESCRIPTION = New PRESCRIPTION_SE_AREXECEPRESCR With {.Numero = numero}}
            Dim p As XElement = trouver(donnees, numero)
            Dim execution As XElement = envoi.Element(NS_EXEC + "EXECUTION")
            If p Is Nothing Then
                ar.ERREUR = {New ERREUR_SE_AREXECEPRESCR With {.Code = "ER-AMTF-22", .Severite = "E", .Libelle = "Prescription inconnue"}}
            ElseIf execution Is Nothing Then
                ar.ERREUR = {New ERREUR_SE_AREXECEPRESCR With {.Code = "ER-AMTF-23", .Severite = "E", .Libelle = "Exécution absente"}}
            Else
                Dim dateExec As String = CStr(execution.Elements().FirstOrDefault(Function(x) x.Name.LocalName = "Date"))
                p.Add(New XElement("execution", New XAttribute("date", If(dateExec, XmlConvert.ToString(Now, XmlDateTimeSerializationMode.Local))),
                                   New XAttribute("executant", requete.Ps), execution, executant))
                donnees.Enregistrer()
            End If
            reponse.Add(ServeurTeleservices.ecrire(ar, ns + "AREXECEPRESCR"))
        Next
        Return reponse
    End Function
End Module
