// Stand-in for the shared-record service's data: the records, the patients' web accesses, the
// professionals' authorisations and the documents' metadata, kept in memory while the server runs.
using System;
using System.Collections.Generic;

namespace DMPServer
{
    /// <summary>A patient's record, keyed by its INS.</summary>
    public class Dossier
    {
        public string ins;
        public string oid;
        public string statut = "active";
        public string nomNaissance;
        public string nomUsuel;
        public string prenom;
        public string sexe;
        public string dateNaissance;
        public string ville;
        public string codePostal;
    }

    /// <summary>The patient's web access: where the one-time password went.</summary>
    public class Acces
    {
        public string canal;
        public string adresse;
        public string motDePasse;
    }

    /// <summary>One version of a document's metadata (an XDS document entry).</summary>
    public class Document
    {
        public string id;
        public string lid;
        public string uniqueId;
        public string ins;
        public string titre;
        public string mimeType = "text/xml";
        public int version = 1;
        public bool approuve = true;
        public DateTime depot;
        /// <summary>The entry's other slots (creationTime, confidentiality …), name → values.</summary>
        public Dictionary<string, string[]> slots = new Dictionary<string, string[]>();
    }

    public class Magasin
    {
        public Dictionary<string, Dossier> dossiers = new Dictionary<string, Dossier>();
        public Dictionary<string, Acces> acces = new Dictionary<string, Acces>();
        /// <summary>Key: INS and professional; value: treating-doctor authorisation.</summary>
        public Dictionary<string, bool> autorisations = new Dictionary<string, bool>();
        public List<Document> documents = new List<Document>();

        public static string cleAutorisation(string ins, string professionnel)
        {
            return ins + "|" + professionnel;
        }

        /// <summary>
        /// Puts a document deposited in the record by another way than these services (a
        /// repository's Provide and Register), as its first version.
        /// </summary>
        public Document deposerDocument(string ins, string uniqueId, string titre, DateTime depot)
        {
            Document document = new Document();
            document.id = "urn:uuid:" + Guid.NewGuid();
            document.lid = document.id;
            document.uniqueId = uniqueId;
            document.ins = ins;
            document.titre = titre;
            document.depot = depot;
            document.slots["creationTime"] = new[] { depot.ToUniversalTime().ToString("yyyyMMddHHmmss") };
            lock (this) documents.Add(document);
            return document;
        }
    }
}
