using System;
using System.Collections.Generic;

namespace DMPLibrary.Tools.CDAReader
{
    /// <summary>
    /// A CDA R2 document (lab result or medical summary) read into the fields the callers use.
    /// Fields never found in the document stay Nothing, except the lists, which start empty.
    /// </summary>
    public partial class CDAFile
    {
        public unePersonne patient;
        public string nirPatient;
        public string nomPatient;
        public string prenomPatient;
        /// <summary>dd/MM/yyyy, or "" when the document gives no birth date.</summary>
        public string dateNaissancePatient = "";
        public unePersonne prescripteur;
        public unePersonne personnePrelevement;
        /// <summary>The HL7 date of the specimen collection (yyyyMMdd[HHmm[ss]]).</summary>
        public string datePrelevement;
        public string idCDARoot;
        public string idCDAExtension;
        public List<uneVariable> variables = new List<uneVariable>();
        /// <summary>Nothing when the document holds no summary section.</summary>
        public clPathologies pathologies;
    }

    /// <summary>A person named in the document: the patient, the prescriber or the specimen collector.</summary>
    public class unePersonne
    {
        /// <summary>Birth name (or the only family name given).</summary>
        public string nom;
        /// <summary>Used name; the birth name when the document gives no other.</summary>
        public string nomUtilise;
        public string prenom;
        public DateTime dateNaissance;
        /// <summary>Identifier (RPPS for a health professional).</summary>
        public string id;
    }

    /// <summary>A lab variable: its LOINC code, its label and its results, one per unit.</summary>
    public class uneVariable
    {
        public string codeVariable;
        public string libelleVariable;
        public List<uneUniteVariable> uniteVariable = new List<uneUniteVariable>();
    }

    public class uneUniteVariable
    {
        public string uniteVariable;
        public string valeurVariable;
        public string lowRef;
        public string highRef;
        public int numForme;
    }

    /// <summary>The medical summary: history, problems, allergies, long-term treatments, risk factors.</summary>
    public class clPathologies
    {
        public List<string> pointsDeVigilance = new List<string>();
        public List<string> facteursDeRisqueModeDeVie = new List<string>();
        public List<string> facteursDeRisqueProfessionnels = new List<string>();
        public List<clUnePathologie> pathologies = new List<clUnePathologie>();
        public List<clUnePathologie> antecedantsMedicaux = new List<clUnePathologie>();
        public List<clUnePathologie> antecedantsChirurgicaux = new List<clUnePathologie>();
        public List<clUnePathologie> antecedantsFamiliaux = new List<clUnePathologie>();
        public List<clUneAllergie> allergies = new List<clUneAllergie>();
        public List<clTraitementAuLongCours> traitementAuLongCours = new List<clTraitementAuLongCours>();
    }

    public class clUnePathologie
    {
        public string codePatho = "";
        public string nomPatho = "";
        public string datePatho = "";
    }

    public class clUneAllergie
    {
        public string codeCis = "";
        public string agent = "";
        public string manifestation = "";
        public string dateDebut = "";
    }

    public class clTraitementAuLongCours
    {
        public string medicament = "";
        public string code = "";
        public string posologie = "";
        public string dateDebut = "";
        public string dateFin = "";
        /// <summary>Duration of the treatment, in periodUnit.</summary>
        public double period;
        /// <summary>"J" (days) or "M" (months).</summary>
        public string periodUnit = "J";
        public double quantite;
        public string route = "";
    }

    /// <summary>An entry of the health professionals' directory.</summary>
    public class annuaireSante
    {
        public string raisonSociale;
        public string nom;
        public string prenom;
        public string adresse;
        public string tel;
        public string tel2;
        public string telecopie;
        public string mail;
        public string mailMsSante;
        public string IdentificationNationalePP;
    }

    /// <summary>Shared helpers, callable bare from VB (a module).</summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class OutilsDatesCDA
    {
        /// <summary>
        /// An HL7 date (yyyyMMdd, optionally followed by time and zone) as dd/MM/yyyy; a value
        /// shorter than a full date is returned unchanged.
        /// </summary>
        public static string convertDateCDAToDateStr(string dateCDA)
        {
            if (dateCDA == null || dateCDA.Length < 8) return dateCDA ?? "";
            return dateCDA.Substring(6, 2) + "/" + dateCDA.Substring(4, 2) + "/" + dateCDA.Substring(0, 4);
        }
    }
}
