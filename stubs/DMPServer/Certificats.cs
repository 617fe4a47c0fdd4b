// Stand-in for the health-sector certificate authority of the shared-record service: makes, for a
// test run, a root and an elementary authority, the server's TLS certificate and the professional's
// software certificate (PKCS#12 with its chain, plus the authorities as PEM), with BouncyCastle.
using System;
using System.IO;
using System.Linq;
using System.Text;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;

namespace DMPServer
{
    public static class Certificats
    {
        public const string FichierServeur = "serveur.p12";
        public const string FichierProfessionnel = "certificat.p12";
        public const string FichierAutorites = "autorites.pem";

        static readonly SecureRandom aleas = new SecureRandom();

        /// <summary>
        /// Makes the chain in the folder unless its three files are already there: AC Racine DMP Test
        /// signs AC Elementaire DMP Test, which signs the server (CN=127.0.0.1) and the professional.
        /// </summary>
        public static void fabriquer(string dossier, string professionnel)
        {
            if (File.Exists(Path.Combine(dossier, FichierServeur)) && File.Exists(Path.Combine(dossier, FichierProfessionnel))
                && File.Exists(Path.Combine(dossier, FichierAutorites)))
                return;
            Directory.CreateDirectory(dossier);
            AsymmetricCipherKeyPair cleRacine = cle(), cleAC = cle(), cleServeur = cle(), clePS = cle();
            X509Certificate racine = certificat("AC Racine DMP Test", cleRacine.Public, "AC Racine DMP Test", cleRacine.Private, true);
            X509Certificate ac = certificat("AC Elementaire DMP Test", cleAC.Public, "AC Racine DMP Test", cleRacine.Private, true);
            X509Certificate serveur = certificat("127.0.0.1", cleServeur.Public, "AC Elementaire DMP Test", cleAC.Private, false);
            X509Certificate ps = certificat(professionnel, clePS.Public, "AC Elementaire DMP Test", cleAC.Private, false);
            pkcs12(Path.Combine(dossier, FichierServeur), serveur, cleServeur, ac, racine);
            pkcs12(Path.Combine(dossier, FichierProfessionnel), ps, clePS, ac, racine);
            File.WriteAllText(Path.Combine(dossier, FichierAutorites), pem(racine) + pem(ac));
        }

        /// <summary>The certificates of a PEM file, in file order.</summary>
        public static X509Certificate[] lirePem(string chemin)
        {
            return new X509CertificateParser().ReadCertificates(File.ReadAllBytes(chemin)).ToArray();
        }

        static AsymmetricCipherKeyPair cle()
        {
            RsaKeyPairGenerator generateur = new RsaKeyPairGenerator();
            generateur.Init(new KeyGenerationParameters(aleas, 2048));
            return generateur.GenerateKeyPair();
        }

        static X509Certificate certificat(string nom, AsymmetricKeyParameter clePublique, string emetteur, AsymmetricKeyParameter cleEmetteur, bool autorite)
        {
            X509V3CertificateGenerator generateur = new X509V3CertificateGenerator();
            generateur.SetSerialNumber(BigInteger.ProbablePrime(64, aleas));
            generateur.SetSubjectDN(new X509Name("CN=" + nom));
            generateur.SetIssuerDN(new X509Name("CN=" + emetteur));
            generateur.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            generateur.SetNotAfter(DateTime.UtcNow.AddYears(3));
            generateur.SetPublicKey(clePublique);
            // Each certificate carries only a CN and critical basic constraints; certificates from
            // a real health-sector authority also carry key usage and other extensions.
            generateur.AddExtension(X509Extensions.BasicConstraints, true, new BasicConstraints(autorite));
            return generateur.Generate(new Asn1SignatureFactory("SHA256WITHRSA", cleEmetteur, aleas));
        }

        static void pkcs12(string chemin, X509Certificate certificat, AsymmetricCipherKeyPair cle, params X509Certificate[] chaine)
        {
            Pkcs12Store magasin = new Pkcs12StoreBuilder().Build();
            X509CertificateEntry[] entrees = new X509CertificateEntry[chaine.Length + 1];
            entrees[0] = new X509CertificateEntry(certificat);
            for (int i = 0; i < chaine.Length; i++)
                entrees[i + 1] = new X509CertificateEntry(chaine[i]);
            magasin.SetKeyEntry("cle", new AsymmetricKeyEntry(cle.Private), entrees);
            using (FileStream fichier = File.Create(chemin))
                magasin.Save(fichier, new char[0], aleas);
        }

        static string pem(X509Certificate certificat)
        {
            StringBuilder texte = new StringBuilder("-----BEGIN CERTIFICATE-----\n");
            texte.Append(Convert.ToBase64String(certificat.GetEncoded(), Base64FormattingOptions.InsertLineBreaks));
            return texte.Append("\n-----END CERTIFICATE-----\n").ToString();
        }
    }
}
