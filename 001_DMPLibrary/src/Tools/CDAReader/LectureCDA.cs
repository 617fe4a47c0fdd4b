/*
 * Parses an HL7 CDA R2 clinical document into a CDAFile. A static entry point loads or takes the
 * XmlDocument, checks its root, then fills the identifiers, patient, prescriber, collection date
 * and the content of every section of the structured body. Every XPath query goes through the
 * namespace manager that binds the prefix "h", so that manager must be set before anything else is
 * read. Each section is sorted by its code or title. Lab results become variables with one entry
 * per unit. Summary parts (problems, history, allergies, treatments, free lines) all go into one
 * pathologies object, created the first time one is needed. The helpers turn missing elements into
 * null and missing attributes into empty strings, so most absent parts give empty fields.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Xml;

namespace DMPLibrary.Tools.CDAReader
{
    /// <summary>
    /// Reading of a CDA R2 document (urn:hl7-org:v3): lab result report or medical summary.
    /// </summary>
    public partial class CDAFile
    {
        /// <summary>
        /// Every CDA element must be in this namespace; it is bound to the prefix "h" in the
        /// namespace manager.
        /// </summary>
        const string nsHL7 = "urn:hl7-org:v3";
        /// <summary>
        /// Used only to read xsi:type on a result's value.
        /// </summary>
        const string nsXsi = "http://www.w3.org/2001/XMLSchema-instance";
        /// <summary>The INS family of identifiers (NIR, NIA and their test roots).</summary>
        const string racineOidINS = "1.2.250.1.213.1.4.";
        /// <summary>LOINC code of the specimen collection act.</summary>
        const string codePrelevement = "33882-2";

        /// <summary>
        /// Built per document in lireCDA from that document's name table; el and every SelectNodes
        /// call here resolve "h:" through it.
        /// </summary>
        XmlNamespaceManager ns;

        /// <summary>
        /// The whole stream is loaded into a DOM; malformed XML throws from Load before any CDA
        /// check runs.
        /// </summary>
        public static CDAFile lireCDA(Stream flux)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(flux);
            return lireCDA(doc);
        }

        public static CDAFile lireCDA(XmlDocument doc)
        {
            CDAFile cda = new CDAFile();
            cda.ns = new XmlNamespaceManager(doc.NameTable);
            cda.ns.AddNamespace("h", nsHL7);
            XmlElement racine = doc.DocumentElement;
            // An empty document or any other root throws FormatException before anything is read.
            if (racine == null || racine.LocalName != "ClinicalDocument" || racine.NamespaceURI != nsHL7)
                throw new FormatException("Le document n'est pas un document CDA R2");

            // First id of the root; with no id, both root and extension are empty strings.
            XmlElement id = cda.el(racine, "h:id");
            cda.idCDARoot = attr(id, "root");
            cda.idCDAExtension = attr(id, "extension");

            // patientRole may be absent; lirePatient then returns without setting the patient.
            cda.lirePatient(cda.el(racine, "h:recordTarget/h:patientRole"));

            // A referring participant (typeCode REF) takes precedence over the author. When
            // present, it is read even without associatedPerson, which gives a person with only
            // its id.
            XmlElement prescripteur = cda.el(racine, "h:participant[@typeCode='REF']/h:associatedEntity");
            if (prescripteur != null)
                cda.prescripteur = cda.lirePersonne(prescripteur, cda.el(prescripteur, "h:associatedPerson"));
            else
            {
                // Falls back to the first author, but only when it names a person, so an author
                // with no assignedPerson leaves the prescriber unset.
                XmlElement auteur = cda.el(racine, "h:author/h:assignedAuthor");
                if (auteur != null && cda.el(auteur, "h:assignedPerson") != null)
                    cda.prescripteur = cda.lirePersonne(auteur, cda.el(auteur, "h:assignedPerson"));
            }

            // The specimen collection act gives the collection date and the collector; without it the
            // date of the first result, then that of the service event, stand for the collection date.
            XmlElement prelevement = cda.el(racine, ".//h:procedure[h:code/@code='" + codePrelevement + "']");
            if (prelevement != null)
            {
                // Empty when the procedure has neither an effectiveTime value nor a low bound, so
                // the fallbacks below also cover an undated collection act.
                cda.datePrelevement = cda.date(prelevement);
                XmlElement preleveur = cda.el(prelevement, "h:performer/h:assignedEntity");
                if (preleveur != null)
                    cda.personnePrelevement = cda.lirePersonne(preleveur, cda.el(preleveur, "h:assignedPerson"));
            }
            if (string.IsNullOrEmpty(cda.datePrelevement))
                cda.datePrelevement = cda.date(cda.el(racine, ".//h:entry//h:observation[h:effectiveTime]"));
            if (string.IsNullOrEmpty(cda.datePrelevement))
                cda.datePrelevement = cda.date(cda.el(racine, "h:documentationOf/h:serviceEvent"));

            // Sections are matched at any depth, so a nested section is read on its own as well as
            // its parent; each one reads only its own entries.
            foreach (XmlElement section in racine.SelectNodes("h:component/h:structuredBody//h:section", cda.ns))
                cda.lireSection(section);
            return cda;
        }

        void lirePatient(XmlElement role)
        {
            if (role == null) return;
            // The first id whose root is in the INS family and that has an extension gives the
            // NIR; ids of other families are skipped.
            foreach (XmlElement id in role.SelectNodes("h:id", ns))
                if (attr(id, "root").StartsWith(racineOidINS) && attr(id, "extension").Length > 0)
                {
                    nirPatient = attr(id, "extension");
                    break;
                }
            XmlElement personne = el(role, "h:patient");
            patient = lirePersonne(role, personne);
            // Overwrites the id lirePersonne took from the role's first id; nirPatient keeps its
            // prior value when no INS id matched.
            patient.id = nirPatient;
            string naissance = attr(el(personne, "h:birthTime"), "value");
            // Only the first eight characters (yyyyMMdd) are used, so time and zone are dropped:
            // "19760414103000+0200" gives 14/04/1976. A value of eight or more characters that is
            // not a valid date makes ParseExact throw FormatException; a shorter value leaves the
            // birth date unset.
            if (naissance.Length >= 8)
            {
                patient.dateNaissance = DateTime.ParseExact(naissance.Substring(0, 8), "yyyyMMdd", CultureInfo.InvariantCulture);
                dateNaissancePatient = patient.dateNaissance.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture);
            }
            nomPatient = patient.nomUtilise;
            prenomPatient = patient.prenom;
        }

        /// <summary>
        /// A person from its role (id: the extension of the first id) and its name: family with
        /// qualifier BR is the birth name, SP or CL the used name; a name with no qualifier is both.
        /// </summary>
        unePersonne lirePersonne(XmlElement role, XmlElement personne)
        {
            unePersonne p = new unePersonne();
            // Extension of the role's first id; an empty string when there is none.
            p.id = attr(el(role, "h:id"), "extension");
            XmlElement nom = el(personne, "h:name");
            // With no person or no name, only the id is filled.
            if (nom == null) return p;
            // SP or CL sets the used name, and the last such family wins. Any other family,
            // qualified or not, becomes the birth name only if none has been set yet.
            foreach (XmlElement famille in nom.SelectNodes("h:family", ns))
            {
                string qualifier = attr(famille, "qualifier");
                string texte = famille.InnerText.Trim();
                if (qualifier == "SP" || qualifier == "CL") p.nomUtilise = texte;
                else if (p.nom == null) p.nom = texte;
            }
            // Each name fills the other when it is missing. A lone used name "B" gives nom "B"; a
            // lone unqualified "A" gives "A" for both; BR "A" with SP "B" gives nom "A" and
            // nomUtilise "B".
            if (p.nom == null) p.nom = p.nomUtilise;
            if (p.nomUtilise == null) p.nomUtilise = p.nom;
            // A given name qualified CL is preferred; otherwise the first given name is used.
            XmlElement prenom = el(nom, "h:given[@qualifier='CL']") ?? el(nom, "h:given");
            if (prenom != null) p.prenom = prenom.InnerText.Trim();
            return p;
        }

        // ----- sections -----

        enum TypeSection { Resultats, Pathologies, AntecedentsMedicaux, AntecedentsChirurgicaux, AntecedentsFamiliaux, Allergies, Traitements, ModeDeVie, Professionnels, Vigilance }

        /// <summary>
        /// The listed codes decide regardless of the title. Only when no code matches is the
        /// lower-cased title searched, in this order, so a title containing both "vigilance" and
        /// "professionn" gives Vigilance. Anything unmatched, including a section with no code and
        /// no title, is read as lab results.
        /// </summary>
        static TypeSection typeSection(string code, string titre)
        {
            switch (code)
            {
                case "11450-4": return TypeSection.Pathologies;
                case "11348-0": return TypeSection.AntecedentsMedicaux;
                case "47519-4": return TypeSection.AntecedentsChirurgicaux;
                case "10157-6": return TypeSection.AntecedentsFamiliaux;
                case "48765-2": return TypeSection.Allergies;
                case "10160-0": return TypeSection.Traitements;
                case "29762-2": return TypeSection.ModeDeVie;
            }
            titre = titre.ToLowerInvariant();
            if (titre.Contains("vigilance")) return TypeSection.Vigilance;
            if (titre.Contains("professionn")) return TypeSection.Professionnels;
            if (titre.Contains("mode de vie")) return TypeSection.ModeDeVie;
            return TypeSection.Resultats;
        }

        void lireSection(XmlElement section)
        {
            TypeSection type = typeSection(attr(el(section, "h:code"), "code"), texte(el(section, "h:title")));
            // Result sections never create the pathologies object, so a document with results only
            // leaves it null.
            if (type == TypeSection.Resultats)
            {
                // Only observations that carry a value, at any depth under the section's own
                // entries.
                foreach (XmlElement observation in section.SelectNodes("h:entry//h:observation[h:value]", ns))
                    lireResultat(observation);
                return;
            }
            // Created once and shared: a later section of the same type appends to the same lists.
            if (pathologies == null) pathologies = new clPathologies();
            XmlNodeList entrees = section.SelectNodes("h:entry", ns);
            switch (type)
            {
                case TypeSection.Pathologies: lirePathologies(entrees, pathologies.pathologies); break;
                case TypeSection.AntecedentsMedicaux: lirePathologies(entrees, pathologies.antecedantsMedicaux); break;
                case TypeSection.AntecedentsChirurgicaux: lirePathologies(entrees, pathologies.antecedantsChirurgicaux); break;
                case TypeSection.AntecedentsFamiliaux: lirePathologies(entrees, pathologies.antecedantsFamiliaux); break;
                case TypeSection.Allergies:
                    // One allergy per direct entry of the section.
                    foreach (XmlElement entree in entrees) lireAllergie(entree);
                    break;
                case TypeSection.Traitements:
                    // Every substanceAdministration at any depth under the entries becomes a
                    // treatment.
                    foreach (XmlElement traitement in section.SelectNodes("h:entry//h:substanceAdministration", ns)) lireTraitement(traitement);
                    break;
                case TypeSection.ModeDeVie: lireTextes(section, pathologies.facteursDeRisqueModeDeVie); break;
                case TypeSection.Professionnels: lireTextes(section, pathologies.facteursDeRisqueProfessionnels); break;
                case TypeSection.Vigilance: lireTextes(section, pathologies.pointsDeVigilance); break;
            }
        }

        /// <summary>
        /// A lab result: one variable per code, one unit entry per unit of that code. The value is
        /// a quantity (value, unit), a coded value (its label) or a text.
        /// </summary>
        void lireResultat(XmlElement observation)
        {
            XmlElement code = el(observation, "h:code");
            string codeVariable = attr(code, "code");
            // An observation without a code is dropped.
            if (codeVariable.Length == 0) return;
            // Never null here, because lireSection passes only observations that have a value.
            XmlElement valeur = el(observation, "h:value");
            string typeValeur = valeur.GetAttribute("type", nsXsi);
            // A prefixed xsi:type keeps only the part after the colon, so "v3:PQ" becomes "PQ";
            // the prefix is not resolved to a namespace.
            if (typeValeur.Contains(":")) typeValeur = typeValeur.Substring(typeValeur.IndexOf(':') + 1);

            uneUniteVariable resultat = new uneUniteVariable();
            // An empty unit, for types without one, is still used as the unit key below.
            resultat.uniteVariable = attr(valeur, "unit");
            switch (typeValeur)
            {
                // Quantity, integer, real and boolean keep the raw value attribute as a string,
                // e.g. PQ with value "5.2" and unit "mmol/L".
                case "PQ": case "INT": case "REAL": case "BL":
                    resultat.valeurVariable = attr(valeur, "value");
                    break;
                case "CD": case "CE": case "CV": case "CO":
                    resultat.valeurVariable = libelle(valeur);
                    break;
                // Any other type, such as a string, takes the element's trimmed text.
                default:
                    resultat.valeurVariable = valeur.InnerText.Trim();
                    break;
            }
            // The reference bounds are empty strings when there is no range.
            XmlElement intervalle = el(observation, "h:referenceRange/h:observationRange/h:value");
            resultat.lowRef = attr(el(intervalle, "h:low"), "value");
            resultat.highRef = attr(el(intervalle, "h:high"), "value");

            // Results are grouped by code across all sections; the label comes from the first
            // observation seen with that code.
            uneVariable variable = variables.Find(v => v.codeVariable == codeVariable);
            if (variable == null)
            {
                variable = new uneVariable();
                variable.codeVariable = codeVariable;
                variable.libelleVariable = libelle(code);
                variables.Add(variable);
            }
            // Keeps one entry per unit string. A later result with the same code and unit is not
            // added, so the first one read stays: two results of one code in mmol/L and one in g/L
            // give one variable with two units.
            if (!variable.uniteVariable.Exists(u => u.uniteVariable == resultat.uniteVariable))
                variable.uniteVariable.Add(resultat);
        }

        /// <summary>
        /// A problem or history entry (an observation, or a procedure for surgical history): the
        /// coded value, else the act's code (code, label), and its start date.
        /// </summary>
        void lirePathologies(XmlNodeList entrees, List<clUnePathologie> liste)
        {
            foreach (XmlElement entree in entrees)
            {
                // The first observation or procedure in document order, at any depth of the entry;
                // an entry with neither adds nothing.
                XmlElement observation = el(entree, "(.//h:observation | .//h:procedure)[1]");
                if (observation == null) continue;
                // A value element is preferred; without one, the act's own code is used, so a
                // procedure's code names the surgery.
                XmlElement valeur = el(observation, "h:value") ?? el(observation, "h:code");
                clUnePathologie patho = new clUnePathologie();
                patho.codePatho = attr(valeur, "code");
                patho.nomPatho = libelle(valeur);
                // Without a label, the act's narrative text is used.
                if (patho.nomPatho.Length == 0) patho.nomPatho = texte(el(observation, "h:text"));
                // Start date is the effectiveTime value, else its low bound, passed through
                // OutilsDatesCDA.
                patho.datePatho = OutilsDatesCDA.convertDateCDAToDateStr(date(observation));
                liste.Add(patho);
            }
        }

        /// <summary>An allergy: the agent (code, label) from the consumable participant, the manifestation from the MFST relationship.</summary>
        void lireAllergie(XmlElement entree)
        {
            // The first observation at any depth of the entry; an entry without one is skipped.
            XmlElement observation = el(entree, ".//h:observation");
            if (observation == null) return;
            clUneAllergie allergie = new clUneAllergie();
            XmlElement agent = el(observation, "h:participant/h:participantRole/h:playingEntity");
            XmlElement codeAgent = el(agent, "h:code");
            allergie.codeCis = attr(codeAgent, "code");
            allergie.agent = libelle(codeAgent);
            // The agent's label falls back from the code's label to the entity's name, then to the
            // label of the observation's value.
            if (allergie.agent.Length == 0) allergie.agent = texte(el(agent, "h:name"));
            if (allergie.agent.Length == 0) allergie.agent = libelle(el(observation, "h:value"));
            // Empty when there is no MFST relationship.
            allergie.manifestation = libelle(el(observation, "h:entryRelationship[@typeCode='MFST']/h:observation/h:value"));
            allergie.dateDebut = OutilsDatesCDA.convertDateCDAToDateStr(date(observation));
            pathologies.allergies.Add(allergie);
        }

        /// <summary>
        /// A long-term treatment: the product (code, name), the dosage text, start and end, the
        /// period (PIVL_TS, unit d → "J", mo → "M"), the dose quantity and the route.
        /// </summary>
        void lireTraitement(XmlElement administration)
        {
            clTraitementAuLongCours traitement = new clTraitementAuLongCours();
            XmlElement produit = el(administration, "h:consumable/h:manufacturedProduct/h:manufacturedMaterial");
            XmlElement codeProduit = el(produit, "h:code");
            traitement.code = attr(codeProduit, "code");
            traitement.medicament = texte(el(produit, "h:name"));
            // The product's name is preferred to its code's label.
            if (traitement.medicament.Length == 0) traitement.medicament = libelle(codeProduit);
            traitement.posologie = texte(el(administration, "h:text"));
            // Without the administration's own text, the text of a related act is used.
            if (traitement.posologie.Length == 0)
                traitement.posologie = texte(el(administration, "h:entryRelationship/h:act/h:text"));
            // Each effectiveTime is classed by whether it has a period child: with one it sets the
            // frequency, otherwise the bounds. If several elements of the same kind appear, the
            // last one read wins.
            foreach (XmlElement temps in administration.SelectNodes("h:effectiveTime", ns))
            {
                XmlElement periode = el(temps, "h:period");
                if (periode != null)
                {
                    // nombre gives 0 for an empty or unparseable value.
                    traitement.period = nombre(attr(periode, "value"));
                    string unite = attr(periode, "unit");
                    // Only "d" and "mo" are mapped: value "1" with unit "d" gives 1 and "J", while
                    // value "8" with unit "h" stays 8 and "h".
                    traitement.periodUnit = unite == "mo" ? "M" : unite == "d" ? "J" : unite;
                }
                else
                {
                    traitement.dateDebut = OutilsDatesCDA.convertDateCDAToDateStr(attr(el(temps, "h:low"), "value"));
                    traitement.dateFin = OutilsDatesCDA.convertDateCDAToDateStr(attr(el(temps, "h:high"), "value"));
                }
            }
            // A missing doseQuantity reads as 0.
            traitement.quantite = nombre(attr(el(administration, "h:doseQuantity"), "value"));
            traitement.route = libelle(el(administration, "h:routeCode"));
            pathologies.traitementAuLongCours.Add(traitement);
        }

        /// <summary>Free lines of a section: one per entry (its value's label or text), else one per item or paragraph of the narrative.</summary>
        void lireTextes(XmlElement section, List<string> liste)
        {
            // One line per observation under the entries: its value's label, else the value's
            // text, else the observation's text; empty lines are skipped.
            foreach (XmlElement observation in section.SelectNodes("h:entry//h:observation", ns))
            {
                XmlElement valeur = el(observation, "h:value");
                string ligne = libelle(valeur);
                if (ligne.Length == 0) ligne = texte(valeur);
                if (ligne.Length == 0) ligne = texte(el(observation, "h:text"));
                if (ligne.Length > 0) liste.Add(ligne);
            }
            // The narrative is used only when the list is still empty, and the count includes
            // lines that earlier sections of the same type put in it.
            if (liste.Count > 0) return;
            // Items and paragraphs at any depth of the section's narrative; empty ones are
            // skipped.
            foreach (XmlElement ligne in section.SelectNodes("h:text//h:item | h:text//h:paragraph", ns))
                if (texte(ligne).Length > 0) liste.Add(texte(ligne));
        }

        // ----- helpers -----

        XmlElement el(XmlElement parent, string chemin)
        {
            // A null parent gives null, so calls chain safely along missing paths; a match that is
            // not an element, such as an attribute, also gives null.
            return parent == null ? null : parent.SelectSingleNode(chemin, ns) as XmlElement;
        }

        static string attr(XmlElement e, string nom)
        {
            // GetAttribute returns an empty string for a missing attribute, so this never returns
            // null.
            return e == null ? "" : e.GetAttribute(nom);
        }

        static string texte(XmlElement e)
        {
            // InnerText joins the text of all descendants before trimming.
            return e == null ? "" : e.InnerText.Trim();
        }

        /// <summary>A code's label: displayName, else its original text.</summary>
        string libelle(XmlElement code)
        {
            string s = attr(code, "displayName");
            // Empty when there is neither a displayName nor an originalText.
            return s.Length > 0 ? s : texte(el(code, "h:originalText"));
        }

        /// <summary>The date of an act: effectiveTime's value, else its low bound.</summary>
        string date(XmlElement acte)
        {
            XmlElement temps = el(acte, "h:effectiveTime");
            string s = attr(temps, "value");
            // Empty when there is no effectiveTime, or when it has neither a value nor a low
            // bound.
            return s.Length > 0 ? s : attr(el(temps, "h:low"), "value");
        }

        static double nombre(string s)
        {
            double d;
            // Invariant culture: "0.5" parses, while "0,5" fails and gives 0.
            return double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out d) ? d : 0;
        }
    }
}
