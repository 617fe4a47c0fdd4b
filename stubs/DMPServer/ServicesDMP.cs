// Stand-in for the shared-record (DMP) services' logic: patient records (HL7 v3 PRPA messages),
// identity certification, patient web access and list, authorisations and the XDS.b document
// registry, all answered from the Magasin.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace DMPServer
{
    public class ServicesDMP
    {
        static readonly XNamespace hl7 = "urn:hl7-org:v3", xsi = "http://www.w3.org/2001/XMLSchema-instance";
        static readonly XNamespace gdp = "asip:ci-sis:gdp:2010", patients = "urn:si-dmp-patients", habilitation = "urn:si-dmp-habilitation";
        static readonly XNamespace rim = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0", rs = "urn:oasis:names:tc:ebxml-regrep:xsd:rs:3.0",
            query = "urn:oasis:names:tc:ebxml-regrep:xsd:query:3.0";
        const string statutApprouve = "urn:oasis:names:tc:ebxml-regrep:StatusType:Approved";
        const string statutDeprecie = "urn:oasis:names:tc:ebxml-regrep:StatusType:Deprecated";
        const string schemaUniqueId = "urn:uuid:2e82c1f6-a085-4c72-9da3-8640a32e42ab";
        const string schemaPatientId = "urn:uuid:58a6f841-87b3-4a3e-92fd-a8ffeff98427";
        const string requeteFindDocuments = "urn:uuid:14d4debf-8f97-4251-9a74-a90016b0af0d";
        const string requeteGetDocuments = "urn:uuid:5c4f972b-d56b-40ac-a5fc-c8ca9b40b9d4";

        readonly Magasin magasin;

        public ServicesDMP(Magasin magasin)
        {
            this.magasin = magasin;
        }

        public XElement traiter(string service, XElement message, Appelant appelant)
        {
            switch (service + "/" + message.Name.LocalName)
            {
                case "patients/PRPA_IN201307UV02": return infosDossier(message, appelant);
                case "patients/PRPA_IN201311UV02": return creerDossier(message);
                case "patients/PRPA_IN201305UV02": return rechercherPatients(message);
                case "patientCertif/identityCertification": return certifierIdentite(message);
                case "patientSpecific/createPatientAccess": return creerAcces(message, appelant);
                case "patientSpecific/patientList": return listePatients(message, appelant);
                case "habilitation/setAuthorization": return autoriser(message, appelant);
                case "registry/SubmitObjectsRequest": return mettreAJourDocuments(message);
                case "registry/AdhocQueryRequest": return rechercherDocuments(message);
            }
            throw new Refus("Opération inconnue : " + service + " " + message.Name.LocalName);
        }

        // ----- HL7 v3 (patients) -----

        /// <summary>The common part of a reply, with its acknowledgement (AA, or AE and its detail).</summary>
        static XElement reponseHL7(string interaction, XElement demande, string erreur, string libelle)
        {
            XElement ack = new XElement(hl7 + "acknowledgement", new XAttribute("typeCode", erreur == null ? "AA" : "AE"));
            if (erreur != null)
                ack.Add(new XElement(hl7 + "acknowledgementDetail", new XElement(hl7 + "code", new XAttribute("code", erreur)),
                    new XElement(hl7 + "text", libelle)));
            return new XElement(hl7 + interaction, new XAttribute("ITSVersion", "XML_1.0"), new XAttribute(XNamespace.Xmlns + "xsi", xsi),
                new XElement(hl7 + "id", new XAttribute("root", "1.2.250.1.213.4.1.1.1"), new XAttribute("extension", Guid.NewGuid())),
                new XElement(hl7 + "creationTime", new XAttribute("value", DateTime.Now.ToString("yyyyMMddHHmmss"))),
                new XElement(hl7 + "interactionId", new XAttribute("root", "2.16.840.1.113883.1.6"), new XAttribute("extension", interaction)),
                new XElement(hl7 + "processingCode", new XAttribute("code", "P")),
                new XElement(hl7 + "processingModeCode", new XAttribute("code", "T")),
                new XElement(hl7 + "acceptAckCode", new XAttribute("code", "NE")),
                demande.Element(hl7 + "sender") == null ? null : new XElement(hl7 + "receiver", new XAttribute("typeCode", "RCV"), demande.Element(hl7 + "sender").Element(hl7 + "device")),
                ack);
        }

        /// <summary>Test of a record's existence (TEST_EXST): its status and the caller's authorisation.</summary>
        XElement infosDossier(XElement message, Appelant appelant)
        {
            XElement id = message.Descendants(hl7 + "patientIdentifier").Elements(hl7 + "value").FirstOrDefault();
            string ins = (string)id?.Attribute("extension");
            Dossier dossier;
            XElement reponse = reponseHL7("PRPA_IN201308UV02", message, null, null);
            XElement controle = new XElement(hl7 + "controlActProcess", new XAttribute("classCode", "CACT"), new XAttribute("moodCode", "EVN"));
            if (ins == null || !magasin.dossiers.TryGetValue(ins, out dossier))
            {
                controle.Add(ackRequete("NF", message));
                reponse.Add(controle);
                return reponse;
            }
            bool medecinTraitant;
            bool autorise = magasin.autorisations.TryGetValue(Magasin.cleAutorisation(ins, appelant.professionnel), out medecinTraitant);
            reponse.Element(hl7 + "acknowledgement").AddBeforeSelf(
                new XElement(hl7 + "attentionLine", new XElement(hl7 + "keyWordText", new XAttribute("code", "AUTORISATION")),
                    new XElement(hl7 + "value", new XAttribute(xsi + "type", "CV"), new XAttribute("code", autorise ? "VALIDE" : "NON_EXISTE"))),
                new XElement(hl7 + "attentionLine", new XElement(hl7 + "keyWordText", new XAttribute("code", "STATUT_MT")),
                    new XElement(hl7 + "value", new XAttribute(xsi + "type", "BL"), new XAttribute("value", autorise && medecinTraitant ? "true" : "false"))));
            controle.Add(new XElement(hl7 + "subject", new XElement(hl7 + "registrationEvent",
                new XElement(hl7 + "subject1", new XElement(hl7 + "patient",
                    new XElement(hl7 + "id", new XAttribute("root", dossier.oid ?? ""), new XAttribute("extension", dossier.ins)),
                    new XElement(hl7 + "statusCode", new XAttribute("code", dossier.statut)))))));
            controle.Add(ackRequete("OK", message));
            reponse.Add(controle);
            return reponse;
        }

        static XElement ackRequete(string code, XElement message)
        {
            return new XElement(hl7 + "queryAck", message.Descendants(hl7 + "queryId").Select(q => new XElement(hl7 + "queryId", q.Attributes())),
                new XElement(hl7 + "queryResponseCode", new XAttribute("code", code)));
        }

        /// <summary>
        /// Record creation (CREA_RD): needs a well-formed NIR, the patient's consent, and no record
        /// already there. Answers PRPA_IN201312UV02, or PRPA_IN201313UV02 with the reason.
        /// </summary>
        XElement creerDossier(XElement message)
        {
            XElement patient = message.Descendants(hl7 + "patient").First();
            XElement personne = patient.Element(hl7 + "patientPerson");
            Dossier dossier = new Dossier();
            dossier.ins = (string)patient.Element(hl7 + "id")?.Attribute("extension") ?? "";
            dossier.oid = (string)patient.Element(hl7 + "id")?.Attribute("root");
            XElement nom = personne?.Element(hl7 + "name");
            if (nom != null)
                foreach (XElement partie in nom.Elements())
                {
                    if (partie.Name == hl7 + "given") dossier.prenom = partie.Value;
                    else if (partie.Name == hl7 + "family" && (string)partie.Attribute("qualifier") == "SP") dossier.nomUsuel = partie.Value;
                    else if (partie.Name == hl7 + "family") dossier.nomNaissance = partie.Value;
                }
            dossier.sexe = (string)personne?.Element(hl7 + "administrativeGenderCode")?.Attribute("code");
            dossier.dateNaissance = (string)personne?.Element(hl7 + "birthTime")?.Attribute("value");
            dossier.ville = (string)personne?.Descendants(hl7 + "city").FirstOrDefault();
            dossier.codePostal = (string)personne?.Descendants(hl7 + "postalCode").FirstOrDefault();
            bool consentement = patient.Descendants(hl7 + "administrativeObservation").Any(o =>
                (string)o.Element(hl7 + "code")?.Attribute("code") == "CONSENTEMENT_OUVERTURE_DMP" && (string)o.Element(hl7 + "value")?.Attribute("value") == "true");

            string erreur = null, libelle = null;
            if (!nirValide(dossier.ins)) { erreur = "DMPInvalidData"; libelle = "NIR invalide : " + dossier.ins; }
            else if (!consentement) { erreur = "DMPConsentRequired"; libelle = "Consentement du patient à l'ouverture absent"; }
            else if (magasin.dossiers.ContainsKey(dossier.ins)) { erreur = "DMPAlreadyExists"; libelle = "Un DMP existe déjà pour ce patient"; }
            else magasin.dossiers[dossier.ins] = dossier;
            return new XElement(gdp + "PRPA_IN201311UV02_Response",
                reponseHL7(erreur == null ? "PRPA_IN201312UV02" : "PRPA_IN201313UV02", message, erreur, libelle));
        }

        /// <summary>13 digits (2A/2B for Corsica), with its 2-digit key when 15 are given.</summary>
        static bool nirValide(string nir)
        {
            if (nir == null || (nir.Length != 13 && nir.Length != 15)) return false;
            string chiffres = nir.Substring(0, 13).Replace("2A", "19").Replace("2B", "18");
            long valeur;
            if (!long.TryParse(chiffres, NumberStyles.None, CultureInfo.InvariantCulture, out valeur)) return false;
            return nir.Length == 13 || nir.Substring(13) == (97 - valeur % 97).ToString("00");
        }

        /// <summary>Search by name (PDQ): the records whose birth or used name and given name match.</summary>
        XElement rechercherPatients(XElement message)
        {
            // Only the family and given name are read; other PDQ query parameters, such as birth
            // time or administrative gender, are ignored here.
            XElement nom = message.Descendants(hl7 + "livingSubjectName").Elements(hl7 + "value").FirstOrDefault();
            string famille = (string)nom?.Element(hl7 + "family"), prenom = (string)nom?.Element(hl7 + "given");
            List<Dossier> trouves = magasin.dossiers.Values.Where(d =>
                (famille == null || pareil(famille, d.nomUsuel) || pareil(famille, d.nomNaissance)) && (prenom == null || pareil(prenom, d.prenom))).ToList();
            XElement controle = new XElement(hl7 + "controlActProcess", new XAttribute("classCode", "CACT"), new XAttribute("moodCode", "EVN"));
            foreach (Dossier d in trouves)
                controle.Add(new XElement(hl7 + "subject", new XElement(hl7 + "registrationEvent", new XElement(hl7 + "subject1",
                    new XElement(hl7 + "patient",
                        new XElement(hl7 + "id", new XAttribute("root", d.oid ?? ""), new XAttribute("extension", d.ins)),
                        new XElement(hl7 + "statusCode", new XAttribute("code", d.statut)),
                        new XElement(hl7 + "patientPerson",
                            new XElement(hl7 + "name", partie("family", d.nomNaissance, "BR"), partie("given", d.prenom, null), partie("family", d.nomUsuel, "SP")),
                            d.sexe == null ? null : new XElement(hl7 + "administrativeGenderCode", new XAttribute("code", d.sexe)),
                            d.dateNaissance == null ? null : new XElement(hl7 + "birthTime", new XAttribute("value", d.dateNaissance)),
                            d.ville == null && d.codePostal == null ? null : new XElement(hl7 + "addr", partie("city", d.ville, null), partie("postalCode", d.codePostal, null))))))));
            controle.Add(ackRequete(trouves.Count > 0 ? "OK" : "NF", message));
            XElement reponse = reponseHL7("PRPA_IN201306UV02", message, null, null);
            reponse.Add(controle);
            return reponse;
        }

        /// <summary>A name or address part, left out when empty.</summary>
        static XElement partie(string nom, string valeur, string qualificatif)
        {
            return string.IsNullOrEmpty(valeur) ? null : new XElement(hl7 + nom, qualificatif == null ? null : new XAttribute("qualifier", qualificatif), valeur);
        }

        static bool pareil(string a, string b)
        {
            return b != null && string.Equals(a.Trim(), b.Trim(), StringComparison.OrdinalIgnoreCase);
        }

        // ----- document-style services (patientCertif, patientSpecific, habilitation) -----

        static XElement reponseService(XNamespace ns, XElement message, string statut, string contexte, params object[] champs)
        {
            return new XElement(ns + (message.Name.LocalName + "Response"),
                new XElement(ns + "output", new XElement(ns + "status", statut), new XElement(ns + "context", contexte), champs));
        }

        static string parametre(XElement message, string nom)
        {
            return (string)message.Elements().FirstOrDefault(e => e.Name.LocalName == nom);
        }

        /// <summary>
        /// Certifies an insured's NIR: the record with that NIR, birth date (yyyyMMdd or dd/MM/yyyy) and
        /// birth rank 1 gives the individual's NIR and identity.
        /// </summary>
        XElement certifierIdentite(XElement message)
        {
            string nir = parametre(message, "nirOD") ?? "", date = new string((parametre(message, "dateNaissance") ?? "").Where(char.IsDigit).ToArray());
            if (date.Length == 8 && parametre(message, "dateNaissance").Contains("/"))
                date = date.Substring(4) + date.Substring(2, 2) + date.Substring(0, 2);
            if (!nirValide(nir))
                return reponseService(patients, message, "DMPInvalidData", "NIR invalide : " + nir);
            Dossier d;
            // Only birth rank 1 ever matches, and the NIR given back is always the one asked for,
            // since records are looked up by their own NIR; the real service also certifies other
            // ranks and can give an individual's NIR different from the one asked for.
            if (!magasin.dossiers.TryGetValue(nir, out d) || d.dateNaissance != date || parametre(message, "rangNaissance") != "1")
                return reponseService(patients, message, "DMPPatientNotFound", "Aucun assuré avec ce NIR, cette date et ce rang de naissance");
            return reponseService(patients, message, "DMPOk", "", new XElement(patients + "nirIndividu", d.ins), new XElement(patients + "prenom", d.prenom),
                new XElement(patients + "nomUsuel", d.nomUsuel), new XElement(patients + "nomPatronymique", d.nomNaissance),
                new XElement(patients + "dateNaissance", d.dateNaissance));
        }

        /// <summary>The patient of the VIHF's record, or a reply saying it is not found.</summary>
        Dossier dossierDuVIHF(Appelant appelant)
        {
            Dossier d;
            return appelant.ins != null && magasin.dossiers.TryGetValue(appelant.ins, out d) ? d : null;
        }

        /// <summary>Creates the patient's web access once; the one-time password goes by the channel given.</summary>
        XElement creerAcces(XElement message, Appelant appelant)
        {
            Dossier d = dossierDuVIHF(appelant);
            string canal = parametre(message, "otpChannelType"), adresse = parametre(message, "otpChannelValue");
            if (d == null)
                return reponseService(patients, message, "DMPPatientNotFound", "Aucun DMP pour le patient " + appelant.ins);
            Acces acces;
            if (magasin.acces.TryGetValue(d.ins, out acces))
                return reponseService(patients, message, "DMPPatientAccessAlreadyExists", "Le patient a déjà un accès web (" + acces.canal + " " + acces.adresse + ")");
            if (string.IsNullOrEmpty(adresse) || (canal == "MAIL") != adresse.Contains("@"))
                return reponseService(patients, message, "DMPInvalidData", "Adresse " + canal + " invalide : " + adresse);
            // The password is only kept in the store and nothing is sent here, unlike the real
            // service, which sends it to the patient by the channel given.
            acces = new Acces { canal = canal, adresse = adresse, motDePasse = new Random().Next(10000000, 99999999).ToString() };
            magasin.acces[d.ins] = acces;
            return reponseService(patients, message, "DMPOk", "Accès créé, mot de passe à usage unique envoyé par " + canal + " à " + adresse);
        }

        /// <summary>The patients the caller is authorised on who have documents deposited since the date (yyyyMMdd…).</summary>
        XElement listePatients(XElement message, Appelant appelant)
        {
            string texte = parametre(message, "dateDebut") ?? "";
            DateTime debut;
            if (texte.Length < 8 || !DateTime.TryParseExact(texte.Substring(0, 8), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, out debut))
                return reponseService(patients, message, "DMPInvalidData", "Date invalide : " + texte);
            IEnumerable<XElement> liste = magasin.documents.Where(doc => doc.approuve && doc.depot >= debut && magasin.dossiers.ContainsKey(doc.ins)
                    && magasin.autorisations.ContainsKey(Magasin.cleAutorisation(doc.ins, appelant.professionnel)))
                .Select(doc => magasin.dossiers[doc.ins]).Distinct()
                .Select(d => new XElement(patients + "patientlistData", new XElement(patients + "ins", d.ins),
                    new XElement(patients + "nom", d.nomUsuel ?? d.nomNaissance), new XElement(patients + "prenom", d.prenom)));
            return reponseService(patients, message, "DMPOk", "", liste.ToArray());
        }

        /// <summary>Grants (AJOUT) or revokes (SUPPRESSION) the caller's authorisation on the VIHF's patient.</summary>
        XElement autoriser(XElement message, Appelant appelant)
        {
            Dossier d = dossierDuVIHF(appelant);
            if (d == null)
                return reponseService(habilitation, message, "DMPPatientNotFound", "Aucun DMP pour le patient " + appelant.ins);
            string cle = Magasin.cleAutorisation(d.ins, appelant.professionnel);
            if (parametre(message, "action") == "AJOUT")
            {
                magasin.autorisations[cle] = parametre(message, "medecinTraitant") == "true";
                return reponseService(habilitation, message, "DMPOk", "Autorisation ajoutée");
            }
            if (!magasin.autorisations.Remove(cle))
                return reponseService(habilitation, message, "DMPAuthorizationNotFound", "Aucune autorisation à supprimer");
            return reponseService(habilitation, message, "DMPOk", "Autorisation supprimée");
        }

        // ----- XDS.b registry -----

        static string[] valeurs(XElement parent, string slot)
        {
            XElement s = parent.Elements(rim + "Slot").FirstOrDefault(e => (string)e.Attribute("name") == slot);
            return s == null ? new string[0] : s.Descendants(rim + "Value")
                .SelectMany(v => v.Value.Trim().TrimStart('(').TrimEnd(')').Split(','))
                .Select(v => v.Trim().Trim('\'')).ToArray();
        }

        static XElement reponseRegistre(XName nom, List<string[]> erreurs, params object[] contenu)
        {
            XElement reponse = new XElement(nom, new XAttribute("status", "urn:oasis:names:tc:ebxml-regrep:ResponseStatusType:" + (erreurs.Count == 0 ? "Success" : "Failure")));
            if (erreurs.Count > 0)
                reponse.Add(new XElement(rs + "RegistryErrorList", erreurs.Select(e => new XElement(rs + "RegistryError",
                    new XAttribute("errorCode", e[0]), new XAttribute("codeContext", e[1]), new XAttribute("severity", "urn:oasis:names:tc:ebxml-regrep:ErrorSeverityType:Error")))));
            else
                reponse.Add(contenu);
            return reponse;
        }

        /// <summary>
        /// Update Document Set: each document entry given is a new version of the approved entry of
        /// the same lid (which becomes deprecated); its PreviousVersion and patient must match.
        /// </summary>
        XElement mettreAJourDocuments(XElement message)
        {
            List<string[]> erreurs = new List<string[]>();
            List<Document> nouvelles = new List<Document>();
            // Every entry here must update an approved entry; a new document entry, which a
            // registry accepts in a Register Document Set-b request, gets an
            // XDSMetadataUpdateError instead.
            foreach (XElement entree in message.Descendants(rim + "ExtrinsicObject"))
            {
                string lid = (string)entree.Attribute("lid"), id = (string)entree.Attribute("id");
                Document actuelle = magasin.documents.FirstOrDefault(d => d.approuve && d.lid == lid);
                XElement association = message.Descendants(rim + "Association").FirstOrDefault(a => (string)a.Attribute("targetObject") == id);
                string[] precedente = association == null ? new string[0] : valeurs(association, "PreviousVersion");
                string patient = identifiant(entree, schemaPatientId);
                if (actuelle == null)
                    erreurs.Add(new[] { "XDSMetadataUpdateError", "Aucun document approuvé de lid " + lid });
                else if (precedente.Length != 1 || precedente[0] != actuelle.version.ToString())
                    erreurs.Add(new[] { "XDSMetadataVersionError", "Version précédente " + string.Join(",", precedente) + " au lieu de " + actuelle.version });
                else if (patient != null && patient.Split('^')[0] != actuelle.ins)
                    erreurs.Add(new[] { "XDSPatientIdDoesNotMatch", "Patient " + patient + " différent de celui du document" });
                else
                {
                    Document nouvelle = new Document { id = id, lid = lid, ins = actuelle.ins, uniqueId = identifiant(entree, schemaUniqueId) ?? actuelle.uniqueId,
                        titre = (string)entree.Element(rim + "Name")?.Element(rim + "LocalizedString")?.Attribute("value") ?? actuelle.titre,
                        mimeType = (string)entree.Attribute("mimeType") ?? actuelle.mimeType, version = actuelle.version + 1, depot = actuelle.depot,
                        slots = new Dictionary<string, string[]>(actuelle.slots) };
                    foreach (XElement slot in entree.Elements(rim + "Slot"))
                        nouvelle.slots[(string)slot.Attribute("name")] = slot.Descendants(rim + "Value").Select(v => v.Value).ToArray();
                    nouvelles.Add(nouvelle);
                }
            }
            if (erreurs.Count == 0)
                foreach (Document nouvelle in nouvelles)
                {
                    magasin.documents.First(d => d.approuve && d.lid == nouvelle.lid).approuve = false;
                    magasin.documents.Add(nouvelle);
                }
            return reponseRegistre(rs + "RegistryResponse", erreurs);
        }

        static string identifiant(XElement entree, string schema)
        {
            return (string)entree.Elements(rim + "ExternalIdentifier").FirstOrDefault(e => (string)e.Attribute("identificationScheme") == schema)?.Attribute("value");
        }

        /// <summary>Stored queries FindDocuments (patient, statuses) and GetDocuments (unique ids or entry UUIDs).</summary>
        XElement rechercherDocuments(XElement message)
        {
            XElement requete = message.Element(rim + "AdhocQuery");
            string idRequete = (string)requete?.Attribute("id");
            IEnumerable<Document> trouves;
            if (idRequete == requeteFindDocuments)
            {
                // Only the patient and status parameters are read, and the other FindDocuments
                // filters (class code, type code, creation time and the like) are ignored; an
                // absent status list matches every status here, whereas XDS requires that
                // parameter.
                string[] patient = valeurs(requete, "$XDSDocumentEntryPatientId"), statuts = valeurs(requete, "$XDSDocumentEntryStatus");
                if (patient.Length != 1)
                    return reponseRegistre(query + "AdhocQueryResponse", new List<string[]> { new[] { "XDSRegistryError", "$XDSDocumentEntryPatientId manquant" } });
                trouves = magasin.documents.Where(d => d.ins == patient[0].Split('^')[0]
                    && (statuts.Length == 0 || statuts.Contains(d.approuve ? statutApprouve : statutDeprecie)));
            }
            else if (idRequete == requeteGetDocuments)
            {
                string[] uniques = valeurs(requete, "$XDSDocumentEntryUniqueId"), uuids = valeurs(requete, "$XDSDocumentEntryEntryUUID");
                trouves = magasin.documents.Where(d => (uniques.Contains(d.uniqueId) && d.approuve) || uuids.Contains(d.id));
            }
            else
                return reponseRegistre(query + "AdhocQueryResponse", new List<string[]> { new[] { "XDSRegistryError", "Requête stockée inconnue : " + idRequete } });
            bool references = (string)message.Element(query + "ResponseOption")?.Attribute("returnType") == "ObjectRef";
            return reponseRegistre(query + "AdhocQueryResponse", new List<string[]>(),
                new XElement(rim + "RegistryObjectList", trouves.Select(d => references
                    ? new XElement(rim + "ObjectRef", new XAttribute("id", d.id)) : entreeDocument(d))));
        }

        XElement entreeDocument(Document d)
        {
            Dossier dossier;
            string oid = magasin.dossiers.TryGetValue(d.ins, out dossier) ? dossier.oid : "";
            // The entry carries only its slots, name, version and two external identifiers; a
            // registry's LeafClass reply also carries the entry's classifications, such as class,
            // type and format codes.
            return new XElement(rim + "ExtrinsicObject", new XAttribute("id", d.id), new XAttribute("lid", d.lid),
                new XAttribute("status", d.approuve ? statutApprouve : statutDeprecie), new XAttribute("mimeType", d.mimeType),
                new XAttribute("objectType", "urn:uuid:7edca82f-054d-47f2-a032-9b2a5b5186c1"),
                d.slots.Select(s => new XElement(rim + "Slot", new XAttribute("name", s.Key), new XElement(rim + "ValueList", s.Value.Select(v => new XElement(rim + "Value", v))))),
                new XElement(rim + "Name", new XElement(rim + "LocalizedString", new XAttribute("value", d.titre ?? ""))),
                new XElement(rim + "VersionInfo", new XAttribute("versionName", d.version)),
                new XElement(rim + "ExternalIdentifier", new XAttribute("id", "urn:uuid:" + Guid.NewGuid()), new XAttribute("registryObject", d.id),
                    new XAttribute("identificationScheme", schemaUniqueId), new XAttribute("value", d.uniqueId ?? "")),
                new XElement(rim + "ExternalIdentifier", new XAttribute("id", "urn:uuid:" + Guid.NewGuid()), new XAttribute("registryObject", d.id),
                    new XAttribute("identificationScheme", schemaPatientId), new XAttribute("value", d.ins + "^^^&" + oid + "&ISO")));
        }
    }
}
