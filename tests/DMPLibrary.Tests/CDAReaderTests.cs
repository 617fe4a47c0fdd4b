/*
 * Checks the CDA reader against sample documents copied beside the test assembly. Each test loads
 * a file from the Data folder through lire, parses it with CDAFile.lireCDA and asserts the parsed
 * fields. A laboratory report is expected to fill variables and leave pathologies null, while a
 * medical summary fills pathologies and leaves variables empty. A root element in another
 * namespace must be refused, and the date helper is checked on its own.
 */
using System;
using System.IO;
using System.Xml;
using DMPLibrary.Tools.CDAReader;
using Xunit;

namespace DMPLibrary.Tests
{
    public class CDAReaderTests
    {
        /// <summary>
        /// Resolves the name against the application base directory rather than the working
        /// directory, so the files are found whatever folder the runner starts in. The using block
        /// disposes the stream as soon as lireCDA returns, so parsing has to be finished by then.
        /// </summary>
        static CDAFile lire(string nom)
        {
            using (FileStream flux = File.OpenRead(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", nom)))
                return CDAFile.lireCDA(flux);
        }

        [Fact]
        public void CompteRenduDeBiologie_LuDansCDAFile()
        {
            CDAFile cda = lire("cr-bio.xml");

            Assert.Equal("1.2.250.1.999.1", cda.idCDARoot);
            Assert.Equal("CRBIO-42", cda.idCDAExtension);
            Assert.Equal("2760414750123", cda.nirPatient);
            Assert.Equal("DURAND", cda.patient.nom);
            Assert.Equal("MARTIN", cda.patient.nomUtilise);
            // nomPatient is expected to give the used name from patient.nomUtilise, not the birth
            // name in patient.nom.
            Assert.Equal("MARTIN", cda.nomPatient);
            Assert.Equal("Marie", cda.prenomPatient);
            Assert.Equal(new DateTime(1976, 4, 14), cda.patient.dateNaissance);
            // The same birth date is exposed twice: as a DateTime and as a day/month/year string.
            Assert.Equal("14/04/1976", cda.dateNaissancePatient);
            Assert.Equal("CARDIO", cda.prescripteur.nom);
            Assert.Equal("Felix", cda.prescripteur.prenom);
            Assert.Equal("PRELEVE", cda.personnePrelevement.nom);
            Assert.Equal("810000000099", cda.personnePrelevement.id);
            // Unlike the birth date, the sampling date stays in raw CDA form, here 2 March 2024 at
            // 08:15:00.
            Assert.Equal("20240302081500", cda.datePrelevement);
            // A laboratory report leaves pathologies null rather than creating an empty object.
            Assert.Null(cda.pathologies);

            // One variable per code, one entry per unit of that code.
            Assert.Equal(2, cda.variables.Count);
            uneVariable glucose = cda.variables[0];
            Assert.Equal("2345-7", glucose.codeVariable);
            Assert.Equal("Glucose", glucose.libelleVariable);
            Assert.Equal(2, glucose.uniteVariable.Count);
            Assert.Equal("mmol/L", glucose.uniteVariable[0].uniteVariable);
            Assert.Equal("5.2", glucose.uniteVariable[0].valeurVariable);
            Assert.Equal("3.9", glucose.uniteVariable[0].lowRef);
            Assert.Equal("5.8", glucose.uniteVariable[0].highRef);
            Assert.Equal("0.94", glucose.uniteVariable[1].valeurVariable);
            // A missing reference bound comes back as an empty string, not null.
            Assert.Equal("", glucose.uniteVariable[1].lowRef);
            // A non-numeric result keeps its text value and gets an empty unit.
            Assert.Equal("A positif", cda.variables[1].uniteVariable[0].valeurVariable);
            Assert.Equal("", cda.variables[1].uniteVariable[0].uniteVariable);
        }

        [Fact]
        public void SyntheseMedicale_LueDansLesPathologies()
        {
            CDAFile cda = lire("vsm.xml");

            Assert.Equal("LEBLANC", cda.patient.nom);
            // When the document gives no separate used name, nomUtilise is expected to equal nom.
            Assert.Equal("LEBLANC", cda.patient.nomUtilise);
            Assert.Equal("Jean", cda.patient.prenom);
            Assert.Equal("CARDIO", cda.prescripteur.nom);
            // Variables is an empty list here, not null, unlike pathologies in the laboratory
            // report.
            Assert.Empty(cda.variables);

            clPathologies p = cda.pathologies;
            Assert.Equal("E11", p.pathologies[0].codePatho);
            Assert.Equal("Diabète de type 2", p.pathologies[0].nomPatho);
            // Pathology dates are converted from CDA form to day/month/year.
            Assert.Equal("01/03/2019", p.pathologies[0].datePatho);
            Assert.Equal("Infarctus", p.antecedantsMedicaux[0].nomPatho);
            Assert.Equal(2, p.antecedantsChirurgicaux.Count);
            Assert.Equal("HMFC004", p.antecedantsChirurgicaux[0].codePatho);
            Assert.Equal("10/09/2015", p.antecedantsChirurgicaux[0].datePatho);
            Assert.Equal("Appendicectomie", p.antecedantsChirurgicaux[1].nomPatho);
            // A category with no entries gives an empty list, not null.
            Assert.Empty(p.antecedantsFamiliaux);

            // Assert.Single fails unless there is exactly one allergy, and returns it.
            clUneAllergie allergie = Assert.Single(p.allergies);
            Assert.Equal("60234100", allergie.codeCis);
            Assert.Equal("AMOXICILLINE", allergie.agent);
            Assert.Equal("Urticaire", allergie.manifestation);
            Assert.Equal("15/06/2010", allergie.dateDebut);

            clTraitementAuLongCours t = Assert.Single(p.traitementAuLongCours);
            Assert.Equal("METFORMINE 500 mg cp", t.medicament);
            Assert.Equal("61266250", t.code);
            Assert.Equal("1 comprimé matin et soir", t.posologie);
            Assert.Equal("05/03/2019", t.dateDebut);
            Assert.Equal("05/03/2025", t.dateFin);
            // Period and quantity are read as numbers, while the unit stays as text.
            Assert.Equal(30, t.period);
            Assert.Equal("J", t.periodUnit);
            Assert.Equal(2, t.quantite);
            Assert.Equal("Voie orale", t.route);

            // Risk factors and vigilance points are plain strings, kept in document order.
            Assert.Equal(new[] { "Tabac : 20 paquets-années", "Sédentarité" }, p.facteursDeRisqueModeDeVie);
            Assert.Equal(new[] { "Exposition à l'amiante" }, p.facteursDeRisqueProfessionnels);
            Assert.Equal(new[] { "Anticoagulant : surveiller l'INR" }, p.pointsDeVigilance);
        }

        [Fact]
        public void DocumentQuiNestPasUnCDA_Refuse()
        {
            XmlDocument doc = new XmlDocument();
            doc.LoadXml("<ClinicalDocument xmlns=\"urn:autre\"/>");
            // The element name alone is not enough: the CDA namespace must match, otherwise
            // lireCDA throws FormatException.
            Assert.Throws<FormatException>(() => CDAFile.lireCDA(doc));
        }

        [Fact]
        public void DateCDA_EnJourMoisAnnee_DateIncompleteInchangee()
        {
            // Only the date part is kept: 20240302 gives 02/03/2024, and the time and offset are
            // dropped. A value too short to hold a full date is returned unchanged, and null gives
            // an empty string.
            Assert.Equal("02/03/2024", OutilsDatesCDA.convertDateCDAToDateStr("20240302081500+0100"));
            Assert.Equal("2024", OutilsDatesCDA.convertDateCDAToDateStr("2024"));
            Assert.Equal("", OutilsDatesCDA.convertDateCDAToDateStr(null));
        }
    }
}
