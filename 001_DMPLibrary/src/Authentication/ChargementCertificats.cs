using System;
using System.IO;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;

namespace DMPLibrary.Authentication
{
    /// <summary>
    /// Finds the professional's certificate: from the card (exposed in the user's certificate
    /// store by its middleware; the card itself is a device) or from a PKCS#12 file.
    /// </summary>
    public static class ChargementCertificats
    {
        /// <summary>The first certificate with a private key in the user's personal store.</summary>
        public static X509Certificate2 certificatCarte(X509Certificate2Collection autorites)
        {
            X509Store magasin = new X509Store(StoreName.My, StoreLocation.CurrentUser);
            magasin.Open(OpenFlags.ReadOnly);
            try
            {
                foreach (X509Certificate2 certificat in magasin.Certificates)
                    if (certificat.HasPrivateKey)
                    {
                        X509Store ac = new X509Store(StoreName.CertificateAuthority, StoreLocation.CurrentUser);
                        ac.Open(OpenFlags.ReadOnly);
                        autorites.AddRange(ac.Certificates);
                        ac.Close();
                        return certificat;
                    }
            }
            finally
            {
                magasin.Close();
            }
            throw new CryptographicException("Aucune carte CPS lue : aucun certificat avec clé privée dans le magasin de l'utilisateur");
        }

        /// <summary>The certificate with a private key of a PKCS#12 file; the file's other certificates go to autorites.</summary>
        public static X509Certificate2 certificatFichier(string chemin, string motDePasse, X509Certificate2Collection autorites)
        {
            X509Certificate2Collection contenu = new X509Certificate2Collection();
            contenu.Import(chemin, motDePasse, X509KeyStorageFlags.Exportable);
            X509Certificate2 trouve = null;
            foreach (X509Certificate2 certificat in contenu)
            {
                if (trouve == null && certificat.HasPrivateKey) trouve = certificat;
                else autorites.Add(certificat);
            }
            if (trouve == null)
                throw new CryptographicException("Aucun certificat avec clé privée dans " + chemin);
            return trouve;
        }

        /// <summary>Adds the certificates of a PEM file, when it exists, to autorites.</summary>
        public static void autoritesFichier(string chemin, X509Certificate2Collection autorites)
        {
            if (!File.Exists(chemin)) return;
            const string debut = "-----BEGIN CERTIFICATE-----", fin = "-----END CERTIFICATE-----";
            string texte = File.ReadAllText(chemin);
            for (int i = texte.IndexOf(debut); i >= 0; i = texte.IndexOf(debut, i + 1))
            {
                int j = texte.IndexOf(fin, i);
                autorites.Add(new X509Certificate2(Convert.FromBase64String(texte.Substring(i + debut.Length, j - i - debut.Length))));
            }
        }

        /// <summary>The certificate of autorites that issued the given one, or null.</summary>
        public static X509Certificate2 emetteur(X509Certificate2 certificat, X509Certificate2Collection autorites)
        {
            if (certificat == null) return null;
            foreach (X509Certificate2 ac in autorites)
                if (ac.Subject == certificat.Issuer && ac.Thumbprint != certificat.Thumbprint) return ac;
            return null;
        }
    }
}
