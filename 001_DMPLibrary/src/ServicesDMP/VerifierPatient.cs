/*
 * Queries patient-identity services in two ways and turns each reply into a bool.
 * rechercherPatient builds an HL7 V3 PRPA_IN201305UV02 name query through
 * rechercherPatientHl7V3Message, sends it and prints any matches to the console. verifierPatient
 * sends a NIR, birth date and rank to a certification service and passes the returned NIR back
 * through a ref parameter. Both run the same sequence: load certificates, build the VIHF header,
 * create the service with authCertificate, call it, serialize the reply to a fixed XML file, then
 * map the status to a result. Any exception gives false.
 */
using System;
using System.Web.Services.Protocols;
using DMPLibrary.VIHF;
using System.Windows.Forms;
using System.IO;
using System.Xml.Serialization;
using System.Diagnostics;
using DMPLibrary.Tools;
using DMPLibrary.SoapService;


namespace DMPLibrary.ServicesDMP
{
    public class VerifierPatient : BaseService
    {

        /// <summary>
        /// Returns true only when the query acknowledgement code is "OK". It returns false for a
        /// null request, an error acknowledgement, any other code or any exception.
        /// </summary>
        public bool rechercherPatient(bool useCPS)
        {

            /* Cette clef est a renseigner si vous n'utilisez pas une carte CPS ou si vous ne voulez pas que le systeme demande le code porteur. */
            Boolean carteASN1 = (!useCPS);
            try
            {
                // Runs first because the service is built with authCertificate and the call is
                // given signatureCertificate.
                loadCertificates(useCPS);

                /* Creation de l'entete VIHF */
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Creation de l'object VIHF");
                VIHF.VIHF vihf = getVIHF();
                System.Console.WriteLine("VIHF cree");

                /* Creation du service */
                RecherchePatientService recherche = new RecherchePatientService(authCertificate);

                System.Console.WriteLine("Service Rechercher Patient cree");


                // Creation XML
                SoapService.PRPA_IN201305UV02 rpp = rechercherPatientHl7V3Message();
                // A null request means both name parts were empty, so nothing is sent.
                if (rpp == null) return false;

                /* Execution de la requete */
                SoapService.PRPA_IN201306UV02 response = recherche.recherchePatient(rpp, signatureCertificate, vihf, carteASN1, useCPS);

                XmlSerializer serial = new XmlSerializer(typeof(SoapService.PRPA_IN201306UV02));
                // The path is relative to the working directory, and the file is overwritten on
                // every call.
                using (StreamWriter writeStream = new StreamWriter(@"reponseRechercherPatient.xml"))
                {
                    serial.Serialize(writeStream, response);
                }
                // A missing response code is treated as an error acknowledgement: the first
                // detail's code and text are printed and false is returned. If the acknowledgement
                // entries are absent, the indexing throws, and the catch also returns false.
                if (response.controlActProcess.queryAck.queryResponseCode == null)
                {
                    /* Affichage du detail de l'erreur : Ici PAT001 un acquittement est recu avec
                     * detail de code detail='NIR non reconnu'. Le test des
                     * codes est a faire dans la definition du WSDL pour connaître les erreurs possibles */
                    System.Console.WriteLine("Erreur de retour du service");
                    System.Console.WriteLine("Erreur DMP : " + response.acknowledgement[0].acknowledgementDetail[0].code.code);
                    System.Console.WriteLine(response.acknowledgement[0].acknowledgementDetail[0].text.Text[0]);
                    return false;
                }

                if (response.controlActProcess.queryAck.queryResponseCode.code == "OK")
                {
                    System.Console.WriteLine("existe");
                    // Données sur le patient rapatrié par la requete rechercherPatient

                    for (int i = 0; i < response.controlActProcess.subject.Length; i++)
                    {
                        SoapService.PRPA_MT201310UV02Patient p = response.controlActProcess.subject[i].registrationEvent.subject1.patient;

                        PRPA_MT201310UV02Person pp = new PRPA_MT201310UV02Person();
                        // Only subjects whose Item is a PRPA_MT201310UV02Person are printed; other
                        // item types are skipped without output.
                        if (p.Item.GetType() == pp.GetType() )
                        {
                            pp = (PRPA_MT201310UV02Person)p.Item;
                            if ( pp.addr != null)
                            {
                                // The city is read purely by position, as the first text of the
                                // first item of the first address.
                                string txt = pp.addr[0].Items[0].Text[0];
                                System.Console.WriteLine("Ville patient = " + txt);
                            }

                            if (pp.name != null)
                            {
                                // Name parts are read by position: item 1 is printed as the first
                                // name and item 2 as the last name. Fewer than three items throws,
                                // and the method then returns false.
                                string txt = pp.name[0].Items[1].Text[0];
                                System.Console.WriteLine("Prenom patient = " + txt);
                                txt = pp.name[0].Items[2].Text[0];
                                System.Console.WriteLine("Nom patient = " + txt);

                            }

                            string vDate = pp.birthTime.value;
                            // Reorders a value that starts with yyyyMMdd into dd/MM/yyyy; for
                            // example, "19800512" becomes "12/05/1980". A value shorter than eight
                            // characters throws.
                            vDate = vDate.Substring(6, 2) + "/" + vDate.Substring(4, 2) + "/" + vDate.Substring(0, 4);
                            System.Console.WriteLine("Date de naissance patient = " + vDate);

                        }
                    }

                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception e)
            {
                return false;
            }
        }
        /// <summary>
        /// Builds the query from instance values: lps_oid, lps_nom, instanceLogiciel, nom_Usuel and
        /// prenom_Beneficiaire. It returns null when both name fields are empty.
        /// </summary>
        public PRPA_IN201305UV02 rechercherPatientHl7V3Message()
        {
            PRPA_IN201305UV02 rpp = new PRPA_IN201305UV02();
            rpp.ITSVersion = "XML_1.0";

            II idAttr = new II();
            // The message id has lps_oid plus ".3" as its root and a fresh random UUID as its
            // extension, so each built message carries a distinct id.
            idAttr.root = lps_oid + ".3";
            UUID u = DMPLibrary.Tools.UUID.randomUUID();
            idAttr.extension = u.getValue();
            rpp.id = idAttr;

            TS ts = new TS();
            // Only the date is sent, with no time of day.
            ts.value = DateTime.Now.ToString("yyyyMMdd");
            rpp.creationTime = ts;

            II ii = new II();
            ii.root = "2.16.840.1.113883.1.6";
            ii.extension = "PRPA_IN201305UV02";
            rpp.interactionId = ii;

            CS cs = new CS();
            cs.code = "P";
            rpp.processingCode = cs;

            CS cs2 = new CS();
            cs2.code = "T";
            rpp.processingModeCode = cs2;

            CS cs3 = new CS();
            cs3.code = "AL";
            rpp.acceptAckCode = cs3;

            //SENDER
            MCCI_MT000100UV01Sender mcci = new MCCI_MT000100UV01Sender();
            mcci.typeCode = CommunicationFunctionType.SND;

            MCCI_MT000100UV01Device device = new MCCI_MT000100UV01Device();
            device.classCode = EntityClassDevice.DEV;
            device.determinerCode = EntityDeterminerSpecific.INSTANCE;

            II ii2 = new II();
            ii2.root = lps_oid;

            device.id = new II[] { ii2 };

            SC sc = new SC();
            sc.Text = new String[] { lps_nom };
            device.softwareName = sc;

            mcci.device = device;
            rpp.sender = mcci;

            //RECEIVER
            MCCI_MT000100UV01Receiver mcci2 = new MCCI_MT000100UV01Receiver();
            mcci2.typeCode = CommunicationFunctionType.RCV;

            MCCI_MT000100UV01Device device2 = new MCCI_MT000100UV01Device();
            device2.classCode = EntityClassDevice.DEV;
            device2.determinerCode = EntityDeterminerSpecific.INSTANCE;

            II ii3 = new II();
            ii3.root = "1.2.250.1.213.4.1.1.1";

            device2.id = new II[] { ii3 };

            SC sc2 = new SC();
            sc2.Text = new String[] { "DMP" };
            device2.softwareName = sc2;

            mcci2.device = device2;
            rpp.receiver = new MCCI_MT000100UV01Receiver[] { mcci2 };

            PRPA_IN201305UV02QUQI_MT021001UV01ControlActProcess controlActProcess = new PRPA_IN201305UV02QUQI_MT021001UV01ControlActProcess();
            controlActProcess.classCode = ActClassControlAct.CACT;
            controlActProcess.moodCode = x_ActMoodIntentEvent.EVN;

            CD cd = new CD();
            cd.code = "PRPA_TE201305UV02";
            cd.codeSystem = "2.16.840.1.113883.1.6";
            controlActProcess.code = cd;

            PRPA_MT201306UV02QueryByParameter rbp = new PRPA_MT201306UV02QueryByParameter();

            SoapService.II idQA = new II();
            idQA.root = lps_oid;
            // The query id uses lps_oid as root and instanceLogiciel as extension, so it stays the
            // same across calls on one instance, unlike the message id.
            idQA.extension = instanceLogiciel;

            rbp.queryId = idQA;
            rbp.statusCode = new SoapService.CS();
            rbp.statusCode.code = "new";


            PRPA_MT201306UV02ParameterList pmp = new PRPA_MT201306UV02ParameterList();
            pmp.livingSubjectName = new PRPA_MT201306UV02LivingSubjectName[1];
            pmp.livingSubjectName[0] = new PRPA_MT201306UV02LivingSubjectName();

            pmp.livingSubjectName[0].value = new EN[1];
            pmp.livingSubjectName[0].value[0] = new EN();
            pmp.livingSubjectName[0].semanticsText = new ST();
            pmp.livingSubjectName[0].semanticsText.Text = new string[1];
            pmp.livingSubjectName[0].semanticsText.Text[0] = "LivingSubject.name";

            
            // Counts the non-empty name parts so the Items array has no null slots. For example,
            // nom_Usuel "X" with an empty first name gives one slot, which holds the family part.
            int vNbName = 0;
            if( nom_Usuel.Length > 0)
                vNbName++;             
            if (prenom_Beneficiaire.Length > 0)
                vNbName++;


            if( vNbName == 0 )
                return null;

            // k is the next free slot, so when both parts are present the family name is placed at
            // index 0 before the given name at index 1.
            pmp.livingSubjectName[0].value[0].Items = new ENXP[vNbName];
            int k = 0;

            if (nom_Usuel.Length > 0)
            {
                SoapService.enfamily en = new SoapService.enfamily();
                en.Text = new String[] { nom_Usuel };
                pmp.livingSubjectName[0].value[0].Items[k] = en;
                k++;
            }

            if (prenom_Beneficiaire.Length > 0)
            {
                SoapService.engiven gi = new SoapService.engiven();
                gi.Text = new String[] { prenom_Beneficiaire };
                pmp.livingSubjectName[0].value[0].Items[k] = gi;
                k++;
            }
            rbp.parameterList = pmp;
            controlActProcess.queryByParameter = rbp;

            rpp.controlActProcess = controlActProcess;

            return rpp;
        }


        /// <summary>
        /// Returns true and sets insc to the returned NIR only when the status is "DMPOk"; in every
        /// other case insc keeps its incoming value.
        /// </summary>
        public bool verifierPatient(bool useCPS, ref string insc, string nirPatient, string nirRetourne)
        {

            /* Cette clef est a renseigner si vous n'utilisez pas une carte CPS ou si vous ne voulez pas que le systeme demande le code porteur. */
            Boolean carteASN1 = (!useCPS);
            try
            {
                loadCertificates(useCPS);

                /* Creation de l'entete VIHF */
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Creation de l'object VIHF");
                VIHF.VIHF vihf = getVIHF();
                System.Console.WriteLine("VIHF cree");

                /* Creation du service */
                PatientCertifSoapService patient = new PatientCertifSoapService(authCertificate);

                System.Console.WriteLine("Service Patient cree");

                int rangp = 1;
                // rang must parse as an integer; otherwise false is returned before any request is
                // sent.
                if (!int.TryParse(rang, out rangp))
                {
                    return false;
                }


                // nirPatient and nirRetourne are passed through as given, while the birth date and
                // the parsed rank come from instance state.
                DMPLibrary.PatientCertifService.PatientCertificationResponse response = patient.findNIR(nirPatient, date_Naissance, rangp, nirRetourne, signatureCertificate, vihf, carteASN1, useCPS);


                // The reply is written to a file whatever its status; like the search reply, the
                // file is overwritten on each call.
                XmlSerializer serial = new XmlSerializer(typeof(DMPLibrary.PatientCertifService.PatientCertificationResponse));
                using (StreamWriter writeStream = new StreamWriter(@"reponseVerifierPatient.xml"))
                {
                    serial.Serialize(writeStream, response);
                }


                if (response.status == "DMPOk")
                {
                    System.Console.WriteLine("Nir individu = " + response.nirIndividu);
                    insc = response.nirIndividu;
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception e)
            {
                // The exception is not logged or shown here, so the caller sees only false.
                return false;
            }
        }
    }
}
