/*
 * Builds and sends patient-record requests to a remote health-record service over SOAP: creating
 * patient access, listing patients with documents deposited since a date, querying a record's
 * status, and registering a new patient. Every operation follows the same order of inherited
 * calls: loadCertificates(useCPS) first, then getVIHF, then a SOAP client built from
 * authCertificate, with signatureCertificate and a flag that is always the negation of useCPS. The
 * query and the registration send HL7 V3 message objects assembled here from inherited values such
 * as lps_oid, oidNIR and patientIns. Three operations write the raw response to an XML file in the
 * working directory before reading it. Results come back as a Boolean, a tInfosDMP struct, or
 * console and trace output only.
 */
using System;
using System.IO;
using System.Xml.Serialization;
using System.Windows.Forms;
using System.ServiceModel.Channels;
using System.Diagnostics;

using DMPLibrary.Tools;
using DMPLibrary.VIHF;
using DMPLibrary.Authentication;
using DMPLibrary.SoapService;
using DMPLibrary.PatientsSpecificService;

namespace DMPLibrary.ServicesDMP
{
    /// <summary>
    /// The methods here assign no fields of their own. They read BaseService members such as
    /// authCertificate, signatureCertificate, lps_oid and debugMode, and call its helpers, so the
    /// order of calls inside each method matters.
    /// </summary>
    public class CreationPatient : BaseService
    {
        /// <summary>
        /// Record status reported by getInfosPatient. ACTIF is 0, so a freshly created tInfosDMP
        /// reads as ACTIF until a response branch sets another value.
        /// </summary>
        public enum tStatutDMP { ACTIF = 0, SUPPRIME, NON_EXISTE }
        /// <summary>
        /// Authorization status taken from the AUTORISATION attention line. VALIDE is 0, so it is
        /// also what remains when no such line arrives or its code matches none of the four names.
        /// </summary>
        public enum tStatutAutorisation { VALIDE = 0, EXPIRE, INTERDIT, NON_EXISTE }
        /// <summary>
        /// Closure details, filled only when the record's status code is "terminated".
        /// detailRaisonFermeture stays null when the response carries no text.
        /// </summary>
        public struct tFermeture
        {
            public string dateFermeture;
            public string raisonFermeture;
            public string detailRaisonFermeture;
        }

        

        /// <summary>
        /// Result of getInfosPatient. erreur.CodeErreur is "DMPOk" on a normal answer, the
        /// acknowledgement type name when one is not AA, or "DMPSystemError" for unknown codes and
        /// exceptions. Read the status fields only together with that code, since error paths leave
        /// them at their zero defaults.
        /// </summary>
        public struct tInfosDMP
        {
            public tErreursDMP erreur;
            public tStatutDMP statutDMP;
            public tFermeture infosFermeture;
            public tStatutAutorisation statutAutorisation;
            /// <summary>
            /// True only when a STATUT_MT attention line carries a true boolean; false in every
            /// other case, including when the line is absent.
            /// </summary>
            public bool autorisationMedecinTraitant;
        }

        /// <summary>
        /// Maps a record status to a French display string. The empty default is reached only by
        /// values cast from integers outside 0 to 2.
        /// </summary>
        public static string getTextFromStatut(tStatutDMP statutDmp)
        {
            switch (statutDmp)
            {
                case tStatutDMP.ACTIF:
                    return "DMP Patient actif";
                case tStatutDMP.SUPPRIME:
                    return "DMP Patient fermé";
                case tStatutDMP.NON_EXISTE:
                    return "Le DMP n'existe pas";
                default:
                    return "";
            }
        }

        /// <summary>
        /// Maps an authorization status to a French display string. The empty default is reached
        /// only by values cast from integers outside 0 to 3.
        /// </summary>
        public static string getAutorisationText(tStatutAutorisation statutAutorisation)
        {
            switch (statutAutorisation)
            {
                case tStatutAutorisation.VALIDE:
                    return "Autorisation Valide";
                case tStatutAutorisation.NON_EXISTE:
                    return "Pas d'Autorisation existante";
                case tStatutAutorisation.INTERDIT:
                    return "Blocage d'Accès (PS uniquement)";
                case tStatutAutorisation.EXPIRE:
                    return "Autorisation Ayant Pris Fin";
                default:
                    return "";
            }
        }

        /// <summary>
        /// Asks the service to create a patient access over the given OTP channel type and channel
        /// value, and returns whether the access is considered to exist afterwards. Every
        /// exception, from certificate loading to the SOAP call and file write, is caught, shown in
        /// a message box and turned into false, so false covers both a refusal and a failure.
        /// </summary>
        public Boolean creerAccesPatient(Boolean useCPS, DMPLibrary.PatientsSpecificService.otpChannelTypeEnum channel, string canal)
        {
            tInfosDMP result = new tInfosDMP();
            result.erreur = new tErreursDMP();
            // The certificate flag sent with the request is the inverse of useCPS: true when no
            // CPS card is used, false when one is.
            Boolean isCertifNeeded = !useCPS;
            try
            {
                // Runs first, ahead of the reads of authCertificate and signatureCertificate
                // below; the same order holds in every operation of this class.
                loadCertificates(useCPS);
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Creation de l'object VIHF");
                VIHF.VIHF vihf = getVIHF();
                Console.WriteLine("VIHF cree");
                PatientSpecificSoapService client = new PatientSpecificSoapService(authCertificate);
                Console.WriteLine("Service Patient cree");

                // channel and canal are passed through unchanged, together with the signature
                // certificate, the VIHF object and both flags.
                PatientAccessResponse response = client.createPatientAccess(channel, canal, signatureCertificate, vihf, isCertifNeeded, useCPS);

                XmlSerializer serializer = new XmlSerializer(typeof(PatientAccessResponse));
                // StreamWriter with a path truncates an existing file, so each call replaces the
                // previous copy of the response in the working directory. A write failure here is
                // caught below and returns false even if the service call succeeded.
                using (StreamWriter writer = new StreamWriter("reponseCreatePatientAccess.xml"))
                {
                    serializer.Serialize(writer, response);
                }

                // Two statuses are shown in a message. A success status returns true, any other
                // status false, with no message.
                if (response.status == "DMPPatientNotFound")
                {
                    MessageBox.Show(response.context);
                    return false;                    
                }
                else if (response.status == "DMPPatientAccessAlreadyExists")
                {
                    MessageBox.Show(response.context);
                    // An access that already exists counts as success: the message is shown and
                    // true is returned.
                    return true;
                }
                else
                {
                    // Any status other than the three named ones, including null, compares unequal
                    // to "DMPOk" and yields false without a message.
                    return response.status == "DMPOk";
                }
            }
            catch(Exception e)
            {
                // Only the exception's own message is shown; its inner exception is not.
                MessageBox.Show(e.Message);
                return false;
            }
        }

        /// <summary>
        /// Fetches the list of patients with documents deposited since datedebut, sent to the
        /// service as given, and hands the array back through patientList. Status handling matches
        /// creerAccesPatient, with "DMPOk" also returning true; other statuses return false.
        /// </summary>
        public Boolean getListePatientDocDeposeDepuisDateDate(Boolean useCPS,string datedebut, ref PatientListData[] patientList)
        {
            tInfosDMP result = new tInfosDMP();
            result.erreur = new tErreursDMP();
            Boolean isCertifNeeded = !useCPS;
            try
            {
                loadCertificates(useCPS);
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Creation de l'object VIHF");
                VIHF.VIHF vihf = getVIHF();
                Console.WriteLine("VIHF cree");
                PatientSpecificSoapService client = new PatientSpecificSoapService(authCertificate);
                Console.WriteLine("Service Patient cree");

                // The date string is forwarded without parsing or validation, so its format is
                // whatever the service accepts.
                PatientListDataResponse response = client.patientListF(datedebut,signatureCertificate, vihf, isCertifNeeded, useCPS);

                XmlSerializer serializer = new XmlSerializer(typeof(PatientListDataResponse));
                // Uses the same file name as creerAccesPatient, so whichever of the two ran last
                // leaves its response in that file.
                using (StreamWriter writer = new StreamWriter("reponseCreatePatientAccess.xml"))
                {
                    serializer.Serialize(writer, response);
                }

                // patientList is assigned before the status is checked, so the caller receives
                // whatever array the response carries, possibly null, even when false is returned.
                // If an exception occurs earlier, patientList keeps the value the caller passed
                // in.
                patientList = response.patientlistData;
                if (response.status == "DMPPatientNotFound")
                {
                    MessageBox.Show(response.context);
                    return false;
                }
                else if (response.status == "DMPPatientAccessAlreadyExists")
                {
                    MessageBox.Show(response.context);
                    return true;
                }
                else  if (response.status == "DMPOk")
                {                   
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception e)
            {
                // As in creerAccesPatient, the exception is shown and reported as false.
                MessageBox.Show(e.Message);
                return false;
            }
        }

        /// <summary>
        /// Queries whether the patient's record exists and, if it does, reads its status,
        /// authorization and closure details. No message box is shown: every outcome, exceptions
        /// included, is reported through the returned tInfosDMP, with progress written to the
        /// console.
        /// </summary>
        public tInfosDMP getInfosPatient(Boolean useCPS)
        {
            tInfosDMP result = new tInfosDMP();
            result.erreur = new tErreursDMP();
            Boolean isCertifNeeded = !useCPS;
            try
            {
                loadCertificates(useCPS);       

                Program.ts.TraceEvent(TraceEventType.Information, 0, "Creation de l'object VIHF");               
                VIHF.VIHF vihf = getVIHF();
                Console.WriteLine("VIHF cree");
                // The query message is built by getInfoDMP_Hl7V3Message, which identifies the
                // patient through the inherited patientIns under oidNIR.
                PRPA_IN201307UV02 dmpMessage = getInfoDMP_Hl7V3Message(sexePatient, nom_Usuel);
                PatientSoapService client = new PatientSoapService(authCertificate);
                Console.WriteLine("Service Patient cree");
                // Uses PatientSoapService rather than the patient-specific service of the two
                // methods above.
                PRPA_IN201308UV02 response = client.getInfosDMP(dmpMessage, vihf, signatureCertificate, isCertifNeeded, useCPS);
                XmlSerializer serializer = new XmlSerializer(typeof(PRPA_IN201308UV02));
                using (StreamWriter writer = new StreamWriter("reponseGetInfos.xml"))
                {
                    serializer.Serialize(writer, response);
                }

                // Starts from success; the acknowledgement loop and the branches below overwrite
                // it only when something is not right.
                result.erreur.CodeErreur = "DMPOk";

                // The first acknowledgement whose type is not AA ends the call at once: CodeErreur
                // takes the enum name and LibelleErreur collects the first text of each detail,
                // each preceded by a newline. With two details "A" and "B" it becomes "\nA\nB". A
                // null acknowledgement or detail array throws and is reported by the catch as
                // DMPSystemError.
                for (int i = 0; i < response.acknowledgement.Length; i++)
                {                    
                    if (response.acknowledgement[i].typeCode != AcknowledgementType.AA)
                    {
                        result.erreur.CodeErreur = response.acknowledgement[i].typeCode.ToString();
                        result.erreur.LibelleErreur = "";
                        for (int j = 0; j < response.acknowledgement[i].acknowledgementDetail.Length; j++)
                        {
                            result.erreur.LibelleErreur += "\n"+response.acknowledgement[i].acknowledgementDetail[j].text.Text[0];
                        }
                        return result;
                    }
                }                

                // When the query response code is absent, the error is only written to the
                // console; the result keeps CodeErreur "DMPOk" and the default statuses ACTIF and
                // VALIDE.
                if (response.controlActProcess.queryAck.queryResponseCode == null)
                {
                    Console.WriteLine("Erreur de retour du service");
                    Console.WriteLine("Erreur DMP : "+ response.acknowledgement[0].acknowledgementDetail[0].code.code);
                    Console.WriteLine(response.acknowledgement[0].acknowledgementDetail[0].text.Text[0]);
                }
                else if (response.controlActProcess.queryAck.queryResponseCode.code == "OK")
                {
                    
                    Console.WriteLine("DMP existe");
                    // Only the first subject of the control act is read, through its registration
                    // event down to the patient.
                    PRPA_MT201303UV02Patient patient = response.controlActProcess.subject[0].registrationEvent.subject1.patient;
                    String id = patient.id[0].extension;

                    // Status code "active" maps to ACTIF and triggers the attention-line scan;
                    // "terminated" maps to SUPPRIME with closure details; any other code becomes
                    // DMPSystemError with the code in the label.
                    if (patient.statusCode.code == "active")
                    {
                        result.statutDMP = tStatutDMP.ACTIF;
                        Console.WriteLine(getTextFromStatut(result.statutDMP));
                        // Lines are read in order, so if a keyword appears twice the later line
                        // wins. Keywords other than AUTORISATION and STATUT_MT are skipped.
                        for (int i = 0; i < response.attentionLine.Length; i++)
                        {
                            if (response.attentionLine[i].keyWordText.code == "AUTORISATION")
                            {
                                // The value is cast to the type its keyword implies; a value of
                                // another type throws InvalidCastException, which the catch turns
                                // into DMPSystemError.
                                CV value = (CV)response.attentionLine[i].value;
                                if (value.code == "VALIDE")
                                {
                                    result.statutAutorisation = tStatutAutorisation.VALIDE;
                                }
                                else if (value.code == "EXPIRE")
                                {
                                    result.statutAutorisation = tStatutAutorisation.EXPIRE;
                                }
                                else if (value.code == "INTERDIT")
                                {
                                    result.statutAutorisation = tStatutAutorisation.INTERDIT;
                                }
                                else if (value.code == "NON_EXISTE")
                                {
                                    result.statutAutorisation = tStatutAutorisation.NON_EXISTE;
                                }
                                // The text is printed even when the code matched no branch, in
                                // which case it shows the previous or default status.
                                Console.WriteLine(getAutorisationText(result.statutAutorisation));
                            }
                            else if (response.attentionLine[i].keyWordText.code == "STATUT_MT")
                            {
                                // Same rule as above: a STATUT_MT value that is not BL throws and
                                // ends in the catch.
                                BL value = (BL)response.attentionLine[i].value;
                                if (value.value == true)
                                {
                                    result.autorisationMedecinTraitant = true;
                                    Console.WriteLine("Autorisation de type MT");
                                }
                                else
                                {
                                    result.autorisationMedecinTraitant = false;
                                    Console.WriteLine("Autorisation Simple");
                                }                                
                            }
                        }
                    }
                    else if (patient.statusCode.code == "terminated")
                    {
                        result.statutDMP = tStatutDMP.SUPPRIME;
                        Console.WriteLine(getTextFromStatut(result.statutDMP));
                        result.infosFermeture = new tFermeture();
                        // The closure date comes from the registration event's effectiveTime and
                        // the reason code from the first reasonOf entry; an empty reasonOf array
                        // throws.
                        result.infosFermeture.dateFermeture = response.controlActProcess.subject[0].registrationEvent.effectiveTime.value;
                        result.infosFermeture.raisonFermeture = response.controlActProcess.reasonOf[0].detectedIssueEvent.code.code;
                        // When the text array is null, detailRaisonFermeture stays null and its
                        // console line is skipped; otherwise only the first text is kept.
                        if (response.controlActProcess.reasonOf[0].detectedIssueEvent.text.Text != null)
                        {
                            result.infosFermeture.detailRaisonFermeture = response.controlActProcess.reasonOf[0].detectedIssueEvent.text.Text[0];
                        }
                        Console.WriteLine("Fermé le " + result.infosFermeture.dateFermeture);
                        Console.WriteLine("Raison de la fermeture " + result.infosFermeture.raisonFermeture);
                        if (result.infosFermeture.detailRaisonFermeture != null)
                        {
                            Console.WriteLine("Detail de la fermeture " + result.infosFermeture.detailRaisonFermeture);
                        }
                    }
                    else
                    {
                        result.erreur.CodeErreur = "DMPSystemError";
                        // statutDMP keeps its default ACTIF here, so callers must check CodeErreur
                        // before trusting it.
                        result.erreur.LibelleErreur = "code statut DMP inconnu : " + patient.statusCode.code;
                        Console.WriteLine("code statut DMP inconnu : " + patient.statusCode.code);
                    }
                }
                else if (response.controlActProcess.queryAck.queryResponseCode.code == "NF")
                {
                    // "NF" means no record: statutDMP becomes NON_EXISTE while CodeErreur stays
                    // "DMPOk", so a missing record is a normal answer, not an error.
                    result.statutDMP = tStatutDMP.NON_EXISTE;
                    Console.WriteLine(getTextFromStatut(result.statutDMP));
                }
                else
                {
                    // Any response code other than "OK" and "NF" is reported as DMPSystemError
                    // with the code appended to the label.
                    result.erreur.CodeErreur = "DMPSystemError";
                    result.erreur.LibelleErreur = "code inconnu : " + response.controlActProcess.queryAck.queryResponseCode.code;
                    Console.WriteLine("code inconnu : " + response.controlActProcess.queryAck.queryResponseCode.code);
                }
            }
            catch (Exception e)
            {
                // Exceptions from any step, including certificate loading, null navigation and bad
                // casts, become DMPSystemError. When an inner exception exists, both messages are
                // joined with " : ", so an outer "X" and inner "Y" give "X : Y".
                result.erreur.CodeErreur = "DMPSystemError";
                if (e.InnerException!=null)
                {
                    result.erreur.LibelleErreur = e.Message + " : " + e.InnerException.Message;
                }
                else
                {
                    result.erreur.LibelleErreur = e.Message;
                }                
                return result;
            }
            return result;                    
        }

        /// <summary>
        /// Registers a new patient with the message built by createPatientHl7V3Message and reports
        /// the outcome on the console and the trace source. Nothing is caught, so any exception,
        /// including a failed certificate load, reaches the caller; there is no return value.
        /// </summary>
        public void launchExample(Boolean useCPS)
        {
            System.Console.WriteLine("\nDebut exemple de creation de patient");
            Program.ts.TraceEvent(TraceEventType.Information, 0, "Debut exemple de creation de patient");

            
            Boolean isCertifNeeded = !useCPS;                        
            loadCertificates(useCPS); 

            // Load_XML is called after the certificates and before the inherited values
            // NIR_Assure, sexePatient and nom_Usuel are read for the message.
            Load_XML();            

            Program.ts.TraceEvent(TraceEventType.Information, 0, "Creation de l'object VIHF");
            VIHF.VIHF vihf = getVIHF();
            Console.WriteLine("VIHF cree");
            PRPA_IN201311UV02 dmpMessage = createPatientHl7V3Message(NIR_Assure, sexePatient, nom_Usuel);
            PatientSoapService client = new PatientSoapService(authCertificate);
            Console.WriteLine("Service Patient cree");

            PRPA_IN201311UV02_ResponseType response = client.addPatient(dmpMessage, vihf, signatureCertificate, isCertifNeeded, useCPS);


            // The response Item is dispatched on its exact runtime type: PRPA_IN201312UV02 means
            // success, PRPA_IN201313UV02 failure, and any other type produces no output. A null
            // Item throws on GetType.
            if (response.Item.GetType() == typeof(PRPA_IN201312UV02))
            {
                Console.WriteLine("création réussie");
                Program.ts.TraceEvent(TraceEventType.Information, 0, "création réussie");
            }
            else if (response.Item.GetType() == typeof(PRPA_IN201313UV02))
            {
                PRPA_IN201313UV02 r = (PRPA_IN201313UV02)response.Item;
                Console.WriteLine("création non réussie");
                // Only the first detail of the first acknowledgement is reported, identically on
                // the console and the trace source; an empty array throws.
                Console.WriteLine("Code Erreur: " + r.acknowledgement[0].acknowledgementDetail[0].code.code);
                Console.WriteLine("Message Erreur: " + r.acknowledgement[0].acknowledgementDetail[0].text.Text[0]);
                Program.ts.TraceEvent(TraceEventType.Error, 0, "création non réussie");
                Program.ts.TraceEvent(TraceEventType.Error, 0, "Code Erreur: " + r.acknowledgement[0].acknowledgementDetail[0].code.code);
                Program.ts.TraceEvent(TraceEventType.Error, 0, "Message Erreur: " + r.acknowledgement[0].acknowledgementDetail[0].text.Text[0]);

            }
        }
        

        /// <summary>
        /// Builds the HL7 V3 existence query PRPA_IN201307UV02 with reason TEST_EXST. The patient
        /// is identified by the inherited patientIns under oidNIR, and sender values come from
        /// lps_oid and lps_nom.
        /// </summary>
        public PRPA_IN201307UV02 getInfoDMP_Hl7V3Message(string sexePatient, string nom_Usuel)
        {
            PRPA_IN201307UV02 message = new PRPA_IN201307UV02();

            message.ITSVersion = "XML_1.0";

            II messageId = new II();
            // The message id root is lps_oid with ".3" appended and the extension is a fresh
            // random UUID, so every call yields a new id.
            messageId.root = lps_oid + ".3";
            messageId.extension = UUID.randomUUID().getValue();
            message.id = messageId;

            TS creationTime = new TS();
            // Local time to the second, 14 digits; the registration message below uses an 8-digit
            // date only.
            creationTime.value = DateTime.Now.ToString("yyyyMMddHHmmss");
            message.creationTime = creationTime;

            II interactionId = new II();
            interactionId.root = "2.16.840.1.113883.1.6";
            interactionId.extension = "PRPA_IN201307UV02";
            message.interactionId = interactionId;

            CS processingCode = new CS();
            // debugMode selects processing code "D"; otherwise "P" is sent.
            if (debugMode)
            {
                processingCode.code = "D";
            }
            else
            {
                processingCode.code = "P";
            }
            message.processingCode = processingCode;

            CS processingModeCode = new CS();
            // Processing mode "T" and acknowledgement code "AL" are fixed, with the same values as
            // in the registration message.
            processingModeCode.code = "T";
            message.processingModeCode = processingModeCode;

            CS acceptAckCode = new CS();
            acceptAckCode.code = "AL";
            message.acceptAckCode = acceptAckCode;

            //---------------------------------------------SENDER---------------------------------------------

            MCCI_MT000100UV01Sender sender = new MCCI_MT000100UV01Sender();
            // The sender device carries lps_oid as its single id and lps_nom as its software name;
            // the receiver built next has a fixed id and the software name "DMP".
            sender.typeCode = CommunicationFunctionType.SND;

            MCCI_MT000100UV01Device senderDevice = new MCCI_MT000100UV01Device();

            senderDevice.classCode = EntityClassDevice.DEV;
            senderDevice.determinerCode = EntityDeterminerSpecific.INSTANCE;

            II senderId = new II();
            senderId.root = lps_oid;
            senderDevice.id = new II[] { senderId };

            SC senderSoftwareName = new SC();
            senderSoftwareName.Text = new string[] { lps_nom };
            senderDevice.softwareName = senderSoftwareName;

            sender.device = senderDevice;

            message.sender = sender;


            //---------------------------------------------RECEIVER---------------------------------------------

            MCCI_MT000100UV01Receiver receiver = new MCCI_MT000100UV01Receiver();
            receiver.typeCode = CommunicationFunctionType.RCV;

            MCCI_MT000100UV01Device receiverDevice = new MCCI_MT000100UV01Device();

            receiverDevice.classCode = EntityClassDevice.DEV;
            receiverDevice.determinerCode = EntityDeterminerSpecific.INSTANCE;

            II receiverId = new II();
            receiverId.root = "1.2.250.1.213.4.1.1.1";
            receiverDevice.id = new II[] { receiverId };

            SC receiverSoftwareName = new SC();
            receiverSoftwareName.Text = new string[] { "DMP" };
            receiverDevice.softwareName = receiverSoftwareName;

            receiver.device = receiverDevice;

            // The receiver is wrapped in a one-element array, as the message holds a list of
            // receivers.
            message.receiver = new MCCI_MT000100UV01Receiver[] { receiver };




            //--------------------------------------------CONTROL ACT PROCESS
            PRPA_IN201307UV02QUQI_MT021001UV01ControlActProcess controlActProcess = new PRPA_IN201307UV02QUQI_MT021001UV01ControlActProcess();
            // The control act is an event (CACT, EVN) carrying the TEST_EXST reason and a query by
            // parameter.
            controlActProcess.classCode = ActClassControlAct.CACT;
            controlActProcess.moodCode = x_ActMoodIntentEvent.EVN;

            //---------------------------------------------
            CE reasonCode = new CE();
            reasonCode.code = "TEST_EXST";
            reasonCode.codeSystem = "1.2.250.1.213.1.1.4.11";
            reasonCode.displayName = "Test d'existence de dossier";
            controlActProcess.reasonCode = new CE[] { reasonCode};
            //---------------------------------------------

            PRPA_IN201311UV02MFMI_MT700721UV01Subject1 subject1 = new PRPA_IN201311UV02MFMI_MT700721UV01Subject1();
            subject1.typeCode = ActRelationshipHasSubject.SUBJ;
            subject1.contextConductionInd = false;


            //----------------------------------------
            controlActProcess.queryByParameter = new PRPA_MT201307UV02QueryByParameter();

            // The query id has root lps_oid, without ".3", and its own random UUID, so it differs
            // from the message id.
            controlActProcess.queryByParameter.queryId = new II();
            controlActProcess.queryByParameter.queryId.root = lps_oid;
            controlActProcess.queryByParameter.queryId.extension = UUID.randomUUID().getValue();

            controlActProcess.queryByParameter.statusCode = new CS();
            controlActProcess.queryByParameter.statusCode.code = "new";

            controlActProcess.queryByParameter.parameterList = new PRPA_MT201307UV02ParameterList();
            // Exactly one patient identifier with one value is sent; semanticsText labels it
            // "Patient.id".
            controlActProcess.queryByParameter.parameterList.patientIdentifier = new PRPA_MT201307UV02PatientIdentifier[1];
            controlActProcess.queryByParameter.parameterList.patientIdentifier[0] = new PRPA_MT201307UV02PatientIdentifier();

            controlActProcess.queryByParameter.parameterList.patientIdentifier[0].value = new II[1];
            controlActProcess.queryByParameter.parameterList.patientIdentifier[0].value[0] = new II();
            controlActProcess.queryByParameter.parameterList.patientIdentifier[0].value[0].root = oidNIR;
            controlActProcess.queryByParameter.parameterList.patientIdentifier[0].value[0].extension = patientIns;

            controlActProcess.queryByParameter.parameterList.patientIdentifier[0].semanticsText = new ST();
            controlActProcess.queryByParameter.parameterList.patientIdentifier[0].semanticsText.Text = new String[1] { "Patient.id" };
            //----------------------------------------


            message.controlActProcess = controlActProcess;

            // The caller sends the returned object through PatientSoapService.getInfosDMP.
            return message;
            
        }


        /// <summary>
        /// Builds the HL7 V3 registration request PRPA_IN201311UV02 with reason CREA_RD. Only the
        /// patient identifier, gender code and usual name come from the arguments; the other
        /// person, contact, author and organization values are literals in this method, and oidNIR
        /// and oidOrganisation come from the inherited base.
        /// </summary>
        public PRPA_IN201311UV02 createPatientHl7V3Message(string patientNir, string sexePatient, string nom_Usuel)
        {
            PRPA_IN201311UV02 message = new PRPA_IN201311UV02();

            message.ITSVersion = "XML_1.0";

            II messageId = new II();
            messageId.root = lps_oid + ".3";
            messageId.extension = UUID.randomUUID().getValue();
            message.id = messageId;

            TS creationTime = new TS();
            // Date only, 8 digits, in local time; the consent observation below is dated in UTC.
            creationTime.value = DateTime.Now.ToString("yyyyMMdd");
            message.creationTime = creationTime;

            II interactionId = new II();
            interactionId.root = "2.16.840.1.113883.1.6";
            interactionId.extension = "PRPA_IN201311UV02";
            message.interactionId = interactionId;

            CS processingCode = new CS();
            // Processing code is "P" here; debugMode is not consulted in this builder.
            processingCode.code = "P";
            message.processingCode = processingCode;

            CS processingModeCode = new CS();
            processingModeCode.code = "T";
            message.processingModeCode = processingModeCode;

            CS acceptAckCode = new CS();
            acceptAckCode.code = "AL";
            message.acceptAckCode = acceptAckCode;

            //---------------------------------------------SENDER------------------------

            MCCI_MT000100UV01Sender sender = new MCCI_MT000100UV01Sender();
            sender.typeCode = CommunicationFunctionType.SND;

            MCCI_MT000100UV01Device senderDevice = new MCCI_MT000100UV01Device();

            senderDevice.classCode = EntityClassDevice.DEV;
            senderDevice.determinerCode = EntityDeterminerSpecific.INSTANCE;

            II senderId = new II();
            senderId.root = lps_oid;
            senderDevice.id = new II[] { senderId };

            SC senderSoftwareName = new SC();
            senderSoftwareName.Text = new string[] { lps_nom };
            senderDevice.softwareName = senderSoftwareName;

            sender.device = senderDevice;

            message.sender = sender;


            //---------------------------------------------RECEIVER-----------------

            MCCI_MT000100UV01Receiver receiver = new MCCI_MT000100UV01Receiver();
            receiver.typeCode = CommunicationFunctionType.RCV;

            MCCI_MT000100UV01Device receiverDevice = new MCCI_MT000100UV01Device();

            receiverDevice.classCode = EntityClassDevice.DEV;
            receiverDevice.determinerCode = EntityDeterminerSpecific.INSTANCE;

            II receiverId = new II();                    
            receiverId.root = "1.2.250.1.213.4.1.1.1";
            receiverDevice.id = new II[] { receiverId };

            SC receiverSoftwareName = new SC();
            receiverSoftwareName.Text = new string[] { "DMP" };
            receiverDevice.softwareName = receiverSoftwareName;

            receiver.device = receiverDevice;

            message.receiver = new MCCI_MT000100UV01Receiver[] { receiver };




            //--------------------CONTROL ACT PROCESS
            PRPA_IN201311UV02MFMI_MT700721UV01ControlActProcess controlActProcess = new PRPA_IN201311UV02MFMI_MT700721UV01ControlActProcess();
            controlActProcess.classCode = ActClassControlAct.CACT;
            controlActProcess.moodCode = x_ActMoodIntentEvent.EVN;

            //---------------------------------------------
            CE reasonCode = new CE();
            // Reason CREA_RD under the same code system as the TEST_EXST query.
            reasonCode.code = "CREA_RD";
            reasonCode.codeSystem = "1.2.250.1.213.1.1.4.11";
            reasonCode.displayName = "Création de dossier";
            controlActProcess.reasonCode = new CE[] { reasonCode };

            // --------------------------------------------
            PRPA_IN201311UV02MFMI_MT700721UV01Subject1 subject1 = new PRPA_IN201311UV02MFMI_MT700721UV01Subject1();
            subject1.typeCode = ActRelationshipHasSubject.SUBJ;
            // subject1 later receives the registration request and becomes the control act's
            // subject.
            subject1.contextConductionInd = false;

            //-----------------subject1
            PRPA_IN201311UV02MFMI_MT700721UV01RegistrationRequest registrationRequest = new PRPA_IN201311UV02MFMI_MT700721UV01RegistrationRequest();
            registrationRequest.classCode = ActClassRegistration.REG;
            // A registration request (REG, RQO) whose status object is also given to the patient
            // below.
            registrationRequest.moodCode = ActMoodRequest.RQO;

            CS statusCode = new CS();
            statusCode.code = "active";
            registrationRequest.statusCode = statusCode;
            //-----------------subject1 registration request

            PRPA_IN201311UV02MFMI_MT700721UV01Subject2 subject2 = new PRPA_IN201311UV02MFMI_MT700721UV01Subject2();
            subject2.typeCode = ParticipationTargetSubject.SBJ;

            // -----------------subject2
            PRPA_MT201301UV02Patient patient = new PRPA_MT201301UV02Patient();
            // patient identifier  (INS)
            II patientId = new II();
            patientId.root = oidNIR;
            // patientNir becomes the identifier extension under oidNIR; it is the only identifier
            // sent.
            patientId.extension = patientNir;
            patient.id = new II[] { patientId };

            patient.classCode = RoleClassPatient.PAT;
            // Assigns the same CS instance as the registration request, so both serialize "active"
            // and a change to one shows in the other.
            patient.statusCode = statusCode;

            // -----------------patient
            PRPA_MT201301UV02Person person = new PRPA_MT201301UV02Person();
            person.classCode = EntityClass.PSN;
            person.determinerCode = EntityDeterminer.INSTANCE;
            // administrativeGenderCode
            CE administrativeGenderCode = new CE();

            // The gender code is passed through unchanged, with no code system and no check of its
            // value.
            administrativeGenderCode.code = sexePatient;
            person.administrativeGenderCode = administrativeGenderCode;


            //--------person name

            PN name = new PN();

            // prefixe
            enprefix patientPrefix = new enprefix();
            patientPrefix.Text = new String[] { "Mlle" };


            // Nom Usuel (DMP)
            enfamily familyNameLogo = new enfamily();
            familyNameLogo.Text = new String[] { nom_Usuel };
            familyNameLogo.qualifier = new EntityNamePartQualifier[1] { EntityNamePartQualifier.BR };

            // Nom de Naissance (1er NIR)
            enfamily familyName = new enfamily();
            familyName.Text = new String[] { "MARTINQUARANTESIX" };
            familyName.qualifier = new EntityNamePartQualifier[1] { EntityNamePartQualifier.SP };
            
            // prénom de naissance
            engiven givenName = new engiven();
            givenName.Text = new String[] { "Mariequasix" };

            // Name parts are serialized in array order: prefix, family name with qualifier BR,
            // family name with qualifier SP, then given name.
            name.Items = new ENXP[4] { patientPrefix, familyNameLogo, familyName, givenName };

            person.name = new PN[] { name };

            //--------person telecom
            TEL personTelecom = new TEL();
            // A single telecom entry with use HP.
            personTelecom.use = new TelecommunicationAddressUse[1] { TelecommunicationAddressUse.HP};
            personTelecom.value = "tel:0102030405";

            person.telecom = new TEL[1] { personTelecom };

            //--------person birthTime
            TS birthTime = new TS();
            // Birth time as an 8-digit date string.
            birthTime.value = "19760414";

            person.birthTime = birthTime;

            //--------person address
            AD address = new AD();

            // streetAddressLine
            adxpstreetAddressLine streetAddressLine = new adxpstreetAddressLine();
            streetAddressLine.Text = new String[] { "1, rue du Chat qui Peche" };

            // postalCode
            adxppostalCode postalCode = new adxppostalCode();
            postalCode.Text = new String[] { "75005" };

            // city
            adxpcity city = new adxpcity();
            city.Text = new String[] { "Paris" };

            // country
            adxpcountry country = new adxpcountry();
            country.Text = new String[] { "France" };

            // Address parts are serialized in order: street line, postal code, city, country.
            address.Items = new ADXP[4] { streetAddressLine, postalCode, city, country };
            person.addr = new AD[] { address };



            //------------personm contact party
            PRPA_MT201301UV02ContactParty contactParty = new PRPA_MT201301UV02ContactParty();
            contactParty.classCode = RoleClassContact.CON;

            CE principe_actif = new CE();
            principe_actif.code = "CARTE_SESAM_VITALE";
            principe_actif.codeSystem = "1.2.250.1.213.4.1.2.5";

            // person details


            var contactPerson = new COCT_MT030207UV07Person();

            PN name2 = new PN();


            enfamily familyNamecontact = new enfamily();
            familyNamecontact.Text = new String[] { "DURAND" };
            familyNamecontact.qualifier = new EntityNamePartQualifier[] { EntityNamePartQualifier.BR };


            enfamily familyNamecontact1 = new enfamily();
            familyNamecontact1.Text = new String[] { "MARTINQUARANTESIX" };
            familyNamecontact1.qualifier = new EntityNamePartQualifier[] { EntityNamePartQualifier.SP };
            

            engiven givenNamecontact = new engiven();
            givenNamecontact.Text = new String[] { "Mariequasix" };


            // The contact person's name has three parts and no prefix.
            name2.Items = new ENXP[3] { familyNamecontact, familyNamecontact1, givenNamecontact };

            contactPerson.name = new PN[] { name2 };

            TS birthTime2 = new TS();
            birthTime2.value = "780801";

            contactPerson.birthTime = birthTime2;

            // The contact party holds this person as its Item, and the person's list holds this
            // single contact party.
            contactParty.Item = contactPerson;

            PRPA_MT201301UV02ContactParty[] ContactPar = new PRPA_MT201301UV02ContactParty[] { contactParty  };
            person.contactParty = ContactPar;

            patient.Item = person;


            // The provider organization carries only its class and determiner codes, with no id or
            // name.
            var providerOrganization = new COCT_MT150003UV03Organization();
            providerOrganization.classCode = EntityClassOrganization.ORG;
            providerOrganization.determinerCode = EntityDeterminerSpecific.INSTANCE;


            patient.providerOrganization = providerOrganization;

            PRPA_MT201301UV02Subject4 subjectOf1 = new PRPA_MT201301UV02Subject4();
            subjectOf1.typeCode = ParticipationTargetSubject.SBJ;


            var administrativeObservation1 = new PRPA_MT201301UV02AdministrativeObservation();
            administrativeObservation1.classCode = ActClassObservation.OBS;
            administrativeObservation1.moodCode = ActMood.EVN;

            CD code1 = new CD();
            // First observation records consent to opening the record, with value true.
            code1.code = "CONSENTEMENT_OUVERTURE_DMP";
            code1.codeSystem = "1.2.250.1.213.4.1.2.3";
            code1.displayName = "Consentement a l'ouverture du DMP";
            administrativeObservation1.code = code1;

            BL value1 = new BL();
            value1.value = true;
            // valueSpecified must be true for XmlSerializer to write the boolean; without it the
            // value would be left out of the XML even when set.
            value1.valueSpecified = true;
            administrativeObservation1.value = value1;


            SXCM_TS effectiveTime = new SXCM_TS();
            // UTC date; near midnight it can differ by one day from the local creationTime set
            // above.
            effectiveTime.value = System.DateTime.UtcNow.ToString("yyyyMMdd");

            administrativeObservation1.effectiveTime = new SXCM_TS[] { effectiveTime };

            subjectOf1.administrativeObservation = administrativeObservation1;

            PRPA_MT201301UV02Subject4 subjectOf2 = new PRPA_MT201301UV02Subject4();
            subjectOf2.typeCode = ParticipationTargetSubject.SBJ;


            var administrativeObservation2 = new PRPA_MT201301UV02AdministrativeObservation();
            administrativeObservation2.classCode = ActClassObservation.OBS;
            administrativeObservation2.moodCode = ActMood.EVN;

            CD code2 = new CD();
            // Second observation records the OPPOSITION_BRIS_DE_GLACE flag as false, with no
            // effective time.
            code2.code = "OPPOSITION_BRIS_DE_GLACE";
            code2.codeSystem = "1.2.250.1.213.4.1.2.3";
            code2.displayName = "opposition au mode bris de glace";
            administrativeObservation2.code = code2;

            BL value2 = new BL();
            value2.value = false;
            value2.valueSpecified = true;
            administrativeObservation2.value = value2;

            subjectOf2.administrativeObservation = administrativeObservation2;



            PRPA_MT201301UV02Subject4 subjectOf3 = new PRPA_MT201301UV02Subject4();
            subjectOf3.typeCode = ParticipationTargetSubject.SBJ;


            var administrativeObservation3 = new PRPA_MT201301UV02AdministrativeObservation();
            administrativeObservation3.classCode = ActClassObservation.OBS;
            administrativeObservation3.moodCode = ActMood.EVN;

            CD code3 = new CD();
            // Third observation records the OPPOSITION_ACCES_URGENCE flag as false, also without
            // an effective time.
            code3.code = "OPPOSITION_ACCES_URGENCE";
            code3.codeSystem = "1.2.250.1.213.4.1.2.3";
            code3.displayName = "opposition à l'accès au mode Urgence";
            administrativeObservation3.code = code3;

            BL value3 = new BL();
            value3.value = false;
            value3.valueSpecified = true;
            administrativeObservation3.value = value3;

            subjectOf3.administrativeObservation = administrativeObservation3;


            // The three observations are attached in order: consent, OPPOSITION_BRIS_DE_GLACE,
            // OPPOSITION_ACCES_URGENCE.
            patient.subjectOf = new PRPA_MT201301UV02Subject4[3] { subjectOf1, subjectOf2, subjectOf3 };

            subject2.patient = patient;

            registrationRequest.subject1 = subject2;



            // --------------------------------------------

            MFMI_MT700721UV01Author2 author = new MFMI_MT700721UV01Author2();
            // The author is an assigned entity with a fixed identifier and specialty code, a
            // three-part name and a represented organization whose id root is the inherited
            // oidOrganisation.
            author.typeCode = ParticipationAuthorOriginator.AUT;


            var assignedEntity = new COCT_MT090003UV01AssignedEntity();
            assignedEntity.classCode = RoleClassAssignedEntity.ASSIGNED;

            // assigned entity identifier
            II authorId = new II();
            authorId.root = "1.2.250.1.71.4.2.1";
            authorId.extension = "00B1022322";
            assignedEntity.id = new II[] { authorId };

            // specialty
            CE specialitiesCode1 = new CE();
            specialitiesCode1.code = "G15_10/SM04";            
            specialitiesCode1.displayName = "Cardiologie et maladies vasculaires (SM)";

            assignedEntity.code = specialitiesCode1;

            // assigned entity Person
            var AuthorPerson = new COCT_MT090003UV01Person();
            AuthorPerson.determinerCode = EntityDeterminerSpecific.INSTANCE;
            AuthorPerson.classCode = EntityClassPerson.PSN;

            PN name3 = new PN();

            enprefix namePrefix = new enprefix();
            namePrefix.Text = new String[] { "Dr." };


            enfamily AuthorfamilyName = new enfamily();
            AuthorfamilyName.Text = new String[] { "CARDIO-CH2232" };


            engiven AuthorgivenName = new engiven();
            AuthorgivenName.Text = new String[] { "FELIX" };



            name3.Items = new ENXP[3] { namePrefix, AuthorfamilyName, AuthorgivenName};

            // The author's name is stored as an EN array, while the patient and contact names
            // above use PN arrays.
            AuthorPerson.name = new EN[] { name3 };

            assignedEntity.Item = AuthorPerson;

            // representedOrganization
            var representedOrganization = new COCT_MT150003UV03Organization();
            representedOrganization.classCode = EntityClassOrganization.ORG;
            representedOrganization.determinerCode = EntityDeterminerSpecific.INSTANCE;

            
            // organisation identifier
            II organizationId = new II();
            organizationId.root = oidOrganisation;
            organizationId.extension = "00B102232200";
            representedOrganization.id = new II[] { organizationId };

            // organisation name
            ON organizationName = new ON();
            organizationName.Text = new String[] { "Cabinet Dr. CARDIO-CH2232" };

            representedOrganization.name = new ON[] { organizationName };
                        
            // contactParty
            var organizationContactParty = new COCT_MT150003UV03ContactParty();
            organizationContactParty.classCode = RoleClassContact.CON;
            // The organization's contact party is created with an explicit null contact person.
            organizationContactParty.contactPerson = null;

            representedOrganization.contactParty = new COCT_MT150003UV03ContactParty[] { organizationContactParty};

            assignedEntity.representedOrganization = representedOrganization;


            author.assignedEntity = assignedEntity;



            // Assembly runs inside out: patient into subject2, subject2 and author into
            // registrationRequest, that into subject1, subject1 into the control act, and the
            // control act into the message.
            registrationRequest.author = author;

            subject1.registrationRequest = registrationRequest;

            controlActProcess.subject = subject1;

            message.controlActProcess = controlActProcess;

            // The caller sends the returned object through PatientSoapService.addPatient.
            return message;
        }
    }
}
