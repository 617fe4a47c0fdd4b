// HL7 v3 messages (urn:hl7-org:v3, XML ITS) of the shared-record patient services: record
// existence (PRPA_IN201307UV02 → 308), creation (311 → 312/313), search (305 → 306), and the
// parts they hold, with the members the services set or read, mapped for XmlSerializer.
namespace DMPLibrary.SoapService
{
    using System.Xml.Serialization;

    // ----- transmission wrappers -----

    /// <summary>The header of every request: ids, processing codes, sender and receivers.</summary>
    [XmlType(TypeName = "MCCI_MT000100UV01.Message", Namespace = "urn:hl7-org:v3")]
    public abstract class MCCI_MT000100UV01Message
    {
        /// <summary>
        /// A field with no XmlElement attribute becomes one element named after the field.
        /// XmlSerializer writes these base fields before any derived field, in declaration order,
        /// so id through attentionLine precede acknowledgement and controlActProcess; reordering
        /// fields reorders the XML.
        /// </summary>
        public II id;
        public TS creationTime;
        /// <summary>
        /// interactionId names the message type, processingCode and processingModeCode how it is
        /// processed, and acceptAckCode whether an acknowledgement is asked for.
        /// </summary>
        public II interactionId;
        public CS processingCode;
        public CS processingModeCode;
        public CS acceptAckCode;
        /// <summary>
        /// XmlElement on an array writes one receiver element per item with no wrapper element; a
        /// null array writes none.
        /// </summary>
        [XmlElement("receiver")]
        public MCCI_MT000100UV01Receiver[] receiver;
        public MCCI_MT000100UV01Sender sender;
        [XmlElement("attentionLine")]
        public MCCI_MT000100UV01AttentionLine[] attentionLine;
        /// <summary>
        /// Initialised to XML_1.0, so every message built in code carries this attribute unless
        /// changed; on reading, a present attribute overwrites it.
        /// </summary>
        [XmlAttribute]
        public string ITSVersion = "XML_1.0";
    }

    /// <summary>The header of every reply: the request's header and the acknowledgements.</summary>
    [XmlType(TypeName = "MCCI_MT000300UV01.Message", Namespace = "urn:hl7-org:v3")]
    public abstract class MCCI_MT000300UV01Message : MCCI_MT000100UV01Message
    {
        /// <summary>
        /// Declared in the reply header, so these elements follow the inherited attentionLine and
        /// come before the derived controlActProcess.
        /// </summary>
        [XmlElement("acknowledgement")]
        public MCCI_MT000300UV01Acknowledgement[] acknowledgement;
    }

    [XmlType(TypeName = "MCCI_MT000100UV01.Sender", Namespace = "urn:hl7-org:v3")]
    public class MCCI_MT000100UV01Sender
    {
        public MCCI_MT000100UV01Device device;
        /// <summary>
        /// A non-nullable enum attribute is always written: left unassigned it holds RSP, the
        /// enum's first member, so a sender built without setting it goes out as RSP.
        /// </summary>
        [XmlAttribute]
        public CommunicationFunctionType typeCode;
    }

    [XmlType(TypeName = "MCCI_MT000100UV01.Receiver", Namespace = "urn:hl7-org:v3")]
    public class MCCI_MT000100UV01Receiver
    {
        public MCCI_MT000100UV01Device device;
        /// <summary>
        /// Same default as the sender's typeCode: RSP unless assigned.
        /// </summary>
        [XmlAttribute]
        public CommunicationFunctionType typeCode;
    }

    [XmlType(TypeName = "MCCI_MT000100UV01.RespondTo", Namespace = "urn:hl7-org:v3")]
    public class MCCI_MT000100UV01RespondTo
    {
        [XmlElement("telecom")]
        public TEL[] telecom;
        [XmlAttribute]
        public CommunicationFunctionType typeCode;
    }

    [XmlType(TypeName = "MCCI_MT000100UV01.Device", Namespace = "urn:hl7-org:v3")]
    public class MCCI_MT000100UV01Device
    {
        /// <summary>
        /// A device may carry several ids; softwareName follows them in the written XML.
        /// </summary>
        [XmlElement("id")]
        public II[] id;
        public SC softwareName;
        /// <summary>
        /// Both attributes use single-member enums, so every device is written with classCode DEV
        /// and determinerCode INSTANCE.
        /// </summary>
        [XmlAttribute]
        public EntityClassDevice classCode;
        [XmlAttribute]
        public EntityDeterminerSpecific determinerCode;
    }

    /// <summary>A keyword and its value (e.g. AUTORISATION → CV, STATUT_MT → BL).</summary>
    [XmlType(TypeName = "MCCI_MT000100UV01.AttentionLine", Namespace = "urn:hl7-org:v3")]
    public class MCCI_MT000100UV01AttentionLine
    {
        public CD keyWordText;
        /// <summary>
        /// Typed as the base ANY. On reading, the element's xsi:type decides the runtime type of
        /// the object, so readers test its type before casting.
        /// </summary>
        public ANY value;
    }

    [XmlType(TypeName = "MCCI_MT000300UV01.Acknowledgement", Namespace = "urn:hl7-org:v3")]
    public class MCCI_MT000300UV01Acknowledgement
    {
        [XmlElement("acknowledgementDetail")]
        public MCCI_MT000300UV01AcknowledgementDetail[] acknowledgementDetail;
        /// <summary>
        /// Always written; an acknowledgement built without assigning it goes out as AA.
        /// </summary>
        [XmlAttribute]
        public AcknowledgementType typeCode;
    }

    [XmlType(TypeName = "MCCI_MT000300UV01.AcknowledgementDetail", Namespace = "urn:hl7-org:v3")]
    public class MCCI_MT000300UV01AcknowledgementDetail
    {
        public CE code;
        public ED text;
    }

    [XmlType(TypeName = "MFMI_MT700711UV01.QueryAck", Namespace = "urn:hl7-org:v3")]
    public class MFMI_MT700711UV01QueryAck
    {
        public II queryId;
        public CS queryResponseCode;
    }

    // ----- PRPA_IN201305UV02: patient search by name, and its reply PRPA_IN201306UV02 -----

    [XmlType(TypeName = "PRPA_IN201305UV02.MCCI_MT000100UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201305UV02MCCI_MT000100UV01Message : MCCI_MT000100UV01Message
    {
        /// <summary>
        /// The request's act follows the inherited header elements, after attentionLine.
        /// </summary>
        public PRPA_IN201305UV02QUQI_MT021001UV01ControlActProcess controlActProcess;
    }

    /// <summary>
    /// XmlRoot without ElementName names the root element after the class, PRPA_IN201305UV02. All
    /// content is inherited; the class only supplies that root name.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201305UV02 : PRPA_IN201305UV02MCCI_MT000100UV01Message
    {
    }

    /// <summary>
    /// The search request's act: classCode is always CACT, and moodCode holds EVN unless assigned.
    /// </summary>
    [XmlType(TypeName = "PRPA_IN201305UV02.QUQI_MT021001UV01.ControlActProcess", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201305UV02QUQI_MT021001UV01ControlActProcess
    {
        public CD code;
        public PRPA_MT201306UV02QueryByParameter queryByParameter;
        [XmlAttribute]
        public ActClassControlAct classCode;
        [XmlAttribute]
        public x_ActMoodIntentEvent moodCode;
    }

    [XmlType(TypeName = "PRPA_MT201306UV02.QueryByParameter", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201306UV02QueryByParameter
    {
        /// <summary>
        /// queryId and statusCode precede the parameter list. The only criteria mapped in this list
        /// are living subject names.
        /// </summary>
        public II queryId;
        public CS statusCode;
        public PRPA_MT201306UV02ParameterList parameterList;
    }

    [XmlType(TypeName = "PRPA_MT201306UV02.ParameterList", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201306UV02ParameterList
    {
        /// <summary>
        /// One livingSubjectName element per item; each one holds one or more name values.
        /// </summary>
        [XmlElement("livingSubjectName")]
        public PRPA_MT201306UV02LivingSubjectName[] livingSubjectName;
    }

    [XmlType(TypeName = "PRPA_MT201306UV02.LivingSubjectName", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201306UV02LivingSubjectName
    {
        [XmlElement("value")]
        public EN[] value;
        public ST semanticsText;
    }

    [XmlType(TypeName = "PRPA_IN201306UV02.MCCI_MT000300UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201306UV02MCCI_MT000300UV01Message : MCCI_MT000300UV01Message
    {
        public PRPA_IN201306UV02MFMI_MT700711UV01ControlActProcess controlActProcess;
    }

    /// <summary>
    /// Root element PRPA_IN201306UV02 of the search reply; the proxy's
    /// PatientFind_PRPA_IN201305UV02 returns this type.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201306UV02 : PRPA_IN201306UV02MCCI_MT000300UV01Message
    {
    }

    [XmlType(TypeName = "PRPA_IN201306UV02.MFMI_MT700711UV01.ControlActProcess", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201306UV02MFMI_MT700711UV01ControlActProcess
    {
        /// <summary>
        /// One subject per patient found. Each person is reached through subject,
        /// registrationEvent, subject1 and patient, then Item cast to PRPA_MT201310UV02Person.
        /// </summary>
        [XmlElement("subject")]
        public PRPA_IN201306UV02MFMI_MT700711UV01Subject1[] subject;
        /// <summary>
        /// queryAck is written after every subject element; its queryResponseCode reports the
        /// outcome of the query as a whole.
        /// </summary>
        public MFMI_MT700711UV01QueryAck queryAck;
        [XmlAttribute]
        public ActClassControlAct classCode;
        [XmlAttribute]
        public x_ActMoodIntentEvent moodCode;
    }

    [XmlType(TypeName = "PRPA_IN201306UV02.MFMI_MT700711UV01.Subject1", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201306UV02MFMI_MT700711UV01Subject1
    {
        public PRPA_IN201306UV02MFMI_MT700711UV01RegistrationEvent registrationEvent;
    }

    [XmlType(TypeName = "PRPA_IN201306UV02.MFMI_MT700711UV01.RegistrationEvent", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201306UV02MFMI_MT700711UV01RegistrationEvent
    {
        /// <summary>
        /// The XML element is named subject1 after the field, though the field's type is Subject2.
        /// </summary>
        public PRPA_IN201306UV02MFMI_MT700711UV01Subject2 subject1;
    }

    [XmlType(TypeName = "PRPA_IN201306UV02.MFMI_MT700711UV01.Subject2", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201306UV02MFMI_MT700711UV01Subject2
    {
        public PRPA_MT201310UV02Patient patient;
    }

    [XmlType(TypeName = "PRPA_MT201310UV02.Patient", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201310UV02Patient
    {
        [XmlElement("id")]
        public II[] id;
        public CS statusCode;
        /// <summary>
        /// The patientPerson element is read into Item as a PRPA_MT201310UV02Person; assigning any
        /// other type to Item makes serialization throw.
        /// </summary>
        [XmlElement("patientPerson", typeof(PRPA_MT201310UV02Person))]
        public object Item;
    }

    [XmlType(TypeName = "PRPA_MT201310UV02.Person", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201310UV02Person
    {
        [XmlElement("name")]
        public PN[] name;
        public CE administrativeGenderCode;
        public TS birthTime;
        [XmlElement("addr")]
        public AD[] addr;
    }

    // ----- PRPA_IN201307UV02: record existence query, and its reply PRPA_IN201308UV02 -----

    [XmlType(TypeName = "PRPA_IN201307UV02.MCCI_MT000100UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201307UV02MCCI_MT000100UV01Message : MCCI_MT000100UV01Message
    {
        public PRPA_IN201307UV02QUQI_MT021001UV01ControlActProcess controlActProcess;
    }

    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201307UV02 : PRPA_IN201307UV02MCCI_MT000100UV01Message
    {
    }

    [XmlType(TypeName = "PRPA_IN201307UV02.QUQI_MT021001UV01.ControlActProcess", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201307UV02QUQI_MT021001UV01ControlActProcess
    {
        /// <summary>
        /// Zero or more reasonCode elements, written before queryByParameter in field order.
        /// </summary>
        [XmlElement("reasonCode")]
        public CE[] reasonCode;
        public PRPA_MT201307UV02QueryByParameter queryByParameter;
        [XmlAttribute]
        public ActClassControlAct classCode;
        [XmlAttribute]
        public x_ActMoodIntentEvent moodCode;
    }

    [XmlType(TypeName = "PRPA_MT201307UV02.QueryByParameter", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201307UV02QueryByParameter
    {
        public II queryId;
        public CS statusCode;
        public PRPA_MT201307UV02ParameterList parameterList;
    }

    [XmlType(TypeName = "PRPA_MT201307UV02.ParameterList", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201307UV02ParameterList
    {
        /// <summary>
        /// Each patientIdentifier carries, in value, the ids of the record to look up;
        /// semanticsText labels the parameter.
        /// </summary>
        [XmlElement("patientIdentifier")]
        public PRPA_MT201307UV02PatientIdentifier[] patientIdentifier;
    }

    [XmlType(TypeName = "PRPA_MT201307UV02.PatientIdentifier", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201307UV02PatientIdentifier
    {
        [XmlElement("value")]
        public II[] value;
        public ST semanticsText;
    }

    [XmlType(TypeName = "PRPA_IN201308UV02.MCCI_MT000300UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201308UV02MCCI_MT000300UV01Message : MCCI_MT000300UV01Message
    {
        public PRPA_IN201308UV02MFMI_MT700711UV01ControlActProcess controlActProcess;
    }

    /// <summary>
    /// Root element PRPA_IN201308UV02 of the existence reply.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201308UV02 : PRPA_IN201308UV02MCCI_MT000300UV01Message
    {
    }

    [XmlType(TypeName = "PRPA_IN201308UV02.MFMI_MT700711UV01.ControlActProcess", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201308UV02MFMI_MT700711UV01ControlActProcess
    {
        /// <summary>
        /// Path to the record: subject, then registrationEvent (whose effectiveTime dates a
        /// closure), then subject1 and patient for its ids and statusCode.
        /// </summary>
        [XmlElement("subject")]
        public PRPA_IN201308UV02MFMI_MT700711UV01Subject1[] subject;
        /// <summary>
        /// One reasonOf per reason given; each one wraps a detectedIssueEvent holding a code and a
        /// text.
        /// </summary>
        [XmlElement("reasonOf")]
        public PRPA_IN201308UV02MFMI_MT700711UV01Reason[] reasonOf;
        public MFMI_MT700711UV01QueryAck queryAck;
        [XmlAttribute]
        public ActClassControlAct classCode;
        [XmlAttribute]
        public x_ActMoodIntentEvent moodCode;
    }

    [XmlType(TypeName = "PRPA_IN201308UV02.MFMI_MT700711UV01.Subject1", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201308UV02MFMI_MT700711UV01Subject1
    {
        public PRPA_IN201308UV02MFMI_MT700711UV01RegistrationEvent registrationEvent;
    }

    [XmlType(TypeName = "PRPA_IN201308UV02.MFMI_MT700711UV01.RegistrationEvent", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201308UV02MFMI_MT700711UV01RegistrationEvent
    {
        /// <summary>For a closed record, the closing date.</summary>
        public IVL_TS effectiveTime;
        public PRPA_IN201308UV02MFMI_MT700711UV01Subject2 subject1;
    }

    [XmlType(TypeName = "PRPA_IN201308UV02.MFMI_MT700711UV01.Subject2", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201308UV02MFMI_MT700711UV01Subject2
    {
        public PRPA_MT201303UV02Patient patient;
    }

    /// <summary>The record's patient: its ids and its status (active / terminated).</summary>
    [XmlType(TypeName = "PRPA_MT201303UV02.Patient", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201303UV02Patient
    {
        [XmlElement("id")]
        public II[] id;
        public CS statusCode;
    }

    /// <summary>Why a record was closed.</summary>
    [XmlType(TypeName = "PRPA_IN201308UV02.MFMI_MT700711UV01.Reason", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201308UV02MFMI_MT700711UV01Reason
    {
        public MCAI_MT900001UV01DetectedIssueEvent detectedIssueEvent;
        /// <summary>
        /// Single-member enum: always written as RSON.
        /// </summary>
        [XmlAttribute]
        public ActRelationshipReason typeCode;
    }

    [XmlType(TypeName = "MCAI_MT900001UV01.DetectedIssueEvent", Namespace = "urn:hl7-org:v3")]
    public class MCAI_MT900001UV01DetectedIssueEvent
    {
        public CD code;
        public ED text;
    }

    // ----- PRPA_IN201311UV02: record creation, and its replies PRPA_IN201312UV02 (done) / 313 (refused) -----

    [XmlType(TypeName = "PRPA_IN201311UV02.MCCI_MT000100UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201311UV02MCCI_MT000100UV01Message : MCCI_MT000100UV01Message
    {
        public PRPA_IN201311UV02MFMI_MT700721UV01ControlActProcess controlActProcess;
    }

    /// <summary>
    /// Root element PRPA_IN201311UV02 of the creation request; its replies come wrapped in
    /// PRPA_IN201311UV02_ResponseType.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201311UV02 : PRPA_IN201311UV02MCCI_MT000100UV01Message
    {
    }

    [XmlType(TypeName = "PRPA_IN201311UV02.MFMI_MT700721UV01.ControlActProcess", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201311UV02MFMI_MT700721UV01ControlActProcess
    {
        [XmlElement("reasonCode")]
        public CE[] reasonCode;
        /// <summary>
        /// A single subject rather than an array, so one registration request per message.
        /// </summary>
        public PRPA_IN201311UV02MFMI_MT700721UV01Subject1 subject;
        [XmlAttribute]
        public ActClassControlAct classCode;
        [XmlAttribute]
        public x_ActMoodIntentEvent moodCode;
    }

    [XmlType(TypeName = "PRPA_IN201311UV02.MFMI_MT700721UV01.Subject1", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201311UV02MFMI_MT700721UV01Subject1
    {
        public PRPA_IN201311UV02MFMI_MT700721UV01RegistrationRequest registrationRequest;
        [XmlAttribute]
        public ActRelationshipHasSubject typeCode;
        /// <summary>
        /// A bool attribute is always written; left unassigned it is written as false.
        /// </summary>
        [XmlAttribute]
        public bool contextConductionInd;
    }

    [XmlType(TypeName = "PRPA_IN201311UV02.MFMI_MT700721UV01.RegistrationRequest", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201311UV02MFMI_MT700721UV01RegistrationRequest
    {
        /// <summary>
        /// The request's status, followed in the written XML by the patient (subject1) and then its
        /// author.
        /// </summary>
        public CS statusCode;
        public PRPA_IN201311UV02MFMI_MT700721UV01Subject2 subject1;
        public MFMI_MT700721UV01Author2 author;
        [XmlAttribute]
        public ActClassRegistration classCode;
        /// <summary>
        /// classCode REG and moodCode RQO each come from single-member enums, so both are always
        /// written with those codes.
        /// </summary>
        [XmlAttribute]
        public ActMoodRequest moodCode;
    }

    [XmlType(TypeName = "PRPA_IN201311UV02.MFMI_MT700721UV01.Subject2", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201311UV02MFMI_MT700721UV01Subject2
    {
        /// <summary>
        /// The patient to create; typeCode is always SBJ.
        /// </summary>
        public PRPA_MT201301UV02Patient patient;
        [XmlAttribute]
        public ParticipationTargetSubject typeCode;
    }

    [XmlType(TypeName = "MFMI_MT700721UV01.Author2", Namespace = "urn:hl7-org:v3")]
    public class MFMI_MT700721UV01Author2
    {
        /// <summary>
        /// assignedEntity describes who requests the creation; typeCode is always AUT.
        /// </summary>
        public COCT_MT090003UV01AssignedEntity assignedEntity;
        [XmlAttribute]
        public ParticipationAuthorOriginator typeCode;
    }

    [XmlType(TypeName = "PRPA_MT201301UV02.Patient", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201301UV02Patient
    {
        [XmlElement("id")]
        public II[] id;
        public CS statusCode;
        /// <summary>
        /// The patientPerson element maps to Item as a PRPA_MT201301UV02Person; any other type in
        /// Item makes serialization throw.
        /// </summary>
        [XmlElement("patientPerson", typeof(PRPA_MT201301UV02Person))]
        public object Item;
        public COCT_MT150003UV03Organization providerOrganization;
        /// <summary>
        /// The XML name is subjectOf1 although the field is subjectOf; each item wraps one consent
        /// or opposition observation.
        /// </summary>
        [XmlElement("subjectOf1")]
        public PRPA_MT201301UV02Subject4[] subjectOf;
        [XmlAttribute]
        public RoleClassPatient classCode;
    }

    [XmlType(TypeName = "PRPA_MT201301UV02.Person", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201301UV02Person
    {
        [XmlElement("name")]
        public PN[] name;
        /// <summary>
        /// Elements are written in declared order: name, telecom, administrativeGenderCode,
        /// birthTime, addr, contactParty.
        /// </summary>
        [XmlElement("telecom")]
        public TEL[] telecom;
        public CE administrativeGenderCode;
        public TS birthTime;
        [XmlElement("addr")]
        public AD[] addr;
        [XmlElement("contactParty")]
        public PRPA_MT201301UV02ContactParty[] contactParty;
        /// <summary>
        /// classCode PSN and determinerCode INSTANCE are always written, since each enum has one
        /// member.
        /// </summary>
        [XmlAttribute]
        public EntityClass classCode;
        [XmlAttribute]
        public EntityDeterminer determinerCode;
    }

    [XmlType(TypeName = "PRPA_MT201301UV02.ContactParty", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201301UV02ContactParty
    {
        /// <summary>
        /// contactPerson maps to Item as a COCT_MT030207UV07Person, the only type accepted.
        /// </summary>
        [XmlElement("contactPerson", typeof(COCT_MT030207UV07Person))]
        public object Item;
        [XmlAttribute]
        public RoleClassContact classCode;
    }

    [XmlType(TypeName = "COCT_MT030207UV07.Person", Namespace = "urn:hl7-org:v3")]
    public class COCT_MT030207UV07Person
    {
        [XmlElement("name")]
        public PN[] name;
        public TS birthTime;
    }

    [XmlType(TypeName = "PRPA_MT201301UV02.Subject4", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201301UV02Subject4
    {
        public PRPA_MT201301UV02AdministrativeObservation administrativeObservation;
        [XmlAttribute]
        public ParticipationTargetSubject typeCode;
    }

    /// <summary>A consent or opposition of the patient (code) and its value (BL).</summary>
    [XmlType(TypeName = "PRPA_MT201301UV02.AdministrativeObservation", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201301UV02AdministrativeObservation
    {
        public CD code;
        [XmlElement("effectiveTime")]
        public SXCM_TS[] effectiveTime;
        /// <summary>
        /// Declared as the base ANY, like the attention line's value, so a reader tests the runtime
        /// type before casting.
        /// </summary>
        public ANY value;
        [XmlAttribute]
        public ActClassObservation classCode;
        /// <summary>
        /// A moodCode left unassigned holds EVN, the first member of ActMood.
        /// </summary>
        [XmlAttribute]
        public ActMood moodCode;
    }

    [XmlType(TypeName = "COCT_MT090003UV01.AssignedEntity", Namespace = "urn:hl7-org:v3")]
    public class COCT_MT090003UV01AssignedEntity
    {
        [XmlElement("id")]
        public II[] id;
        public CE code;
        /// <summary>
        /// assignedPerson maps to Item as a COCT_MT090003UV01Person, whose names are EN rather than
        /// PN as for the patient.
        /// </summary>
        [XmlElement("assignedPerson", typeof(COCT_MT090003UV01Person))]
        public object Item;
        /// <summary>
        /// Uses the same Organization type as the patient's providerOrganization.
        /// </summary>
        public COCT_MT150003UV03Organization representedOrganization;
        [XmlAttribute]
        public RoleClassAssignedEntity classCode;
    }

    [XmlType(TypeName = "COCT_MT090003UV01.Person", Namespace = "urn:hl7-org:v3")]
    public class COCT_MT090003UV01Person
    {
        [XmlElement("name")]
        public EN[] name;
        [XmlAttribute]
        public EntityClassPerson classCode;
        [XmlAttribute]
        public EntityDeterminerSpecific determinerCode;
    }

    [XmlType(TypeName = "COCT_MT150003UV03.Organization", Namespace = "urn:hl7-org:v3")]
    public class COCT_MT150003UV03Organization
    {
        /// <summary>
        /// Ids, names (ON) and contact parties are written in that order, with classCode ORG and
        /// determinerCode INSTANCE always present.
        /// </summary>
        [XmlElement("id")]
        public II[] id;
        [XmlElement("name")]
        public ON[] name;
        /// <summary>
        /// Each contactParty names a contact person of the organization; its classCode is always
        /// CON.
        /// </summary>
        [XmlElement("contactParty")]
        public COCT_MT150003UV03ContactParty[] contactParty;
        [XmlAttribute]
        public EntityClassOrganization classCode;
        [XmlAttribute]
        public EntityDeterminerSpecific determinerCode;
    }

    [XmlType(TypeName = "COCT_MT150003UV03.ContactParty", Namespace = "urn:hl7-org:v3")]
    public class COCT_MT150003UV03ContactParty
    {
        public COCT_MT150003UV03Person contactPerson;
        [XmlAttribute]
        public RoleClassContact classCode;
    }

    [XmlType(TypeName = "COCT_MT150003UV03.Person", Namespace = "urn:hl7-org:v3")]
    public class COCT_MT150003UV03Person
    {
        [XmlElement("name")]
        public PN[] name;
    }

    /// <summary>
    /// The creation-done reply holds only the inherited header and acknowledgements, with no
    /// control act.
    /// </summary>
    [XmlType(TypeName = "PRPA_IN201312UV02.MCCI_MT000300UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201312UV02MCCI_MT000300UV01Message : MCCI_MT000300UV01Message
    {
    }

    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201312UV02 : PRPA_IN201312UV02MCCI_MT000300UV01Message
    {
    }

    /// <summary>
    /// The refusal reply has the same shape; only the root element name, PRPA_IN201313UV02, tells
    /// it apart.
    /// </summary>
    [XmlType(TypeName = "PRPA_IN201313UV02.MCCI_MT000300UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201313UV02MCCI_MT000300UV01Message : MCCI_MT000300UV01Message
    {
    }

    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201313UV02 : PRPA_IN201313UV02MCCI_MT000300UV01Message
    {
    }

    /// <summary>The creation reply: a PRPA_IN201312UV02 (done) or a PRPA_IN201313UV02 (refused).</summary>
    [XmlType(TypeName = "PRPA_IN201311UV02_ResponseType", Namespace = "asip:ci-sis:gdp:2010")]
    public class PRPA_IN201311UV02_ResponseType
    {
        /// <summary>
        /// Two XmlElement attributes make a choice: on writing, the runtime type of Item picks the
        /// element name; on reading, the element name picks the type, so callers test Item for
        /// PRPA_IN201312UV02 or PRPA_IN201313UV02. The wrapper type lives in asip:ci-sis:gdp:2010
        /// while both elements stay in urn:hl7-org:v3.
        /// </summary>
        [XmlElement("PRPA_IN201312UV02", typeof(PRPA_IN201312UV02), Namespace = "urn:hl7-org:v3")]
        [XmlElement("PRPA_IN201313UV02", typeof(PRPA_IN201313UV02), Namespace = "urn:hl7-org:v3")]
        public object Item;
    }

    // ----- PRPA_IN201314UV02: patient revision, and its replies PRPA_IN201315UV02 / 316 -----

    [XmlType(TypeName = "PRPA_IN201314UV02.MFMI_MT700721UV01.ControlActProcess", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201314UV02MFMI_MT700721UV01ControlActProcess
    {
        /// <summary>
        /// For the revision act, only reasonCode and the act attributes are mapped; classCode is
        /// always CACT.
        /// </summary>
        [XmlElement("reasonCode")]
        public CE[] reasonCode;
        [XmlAttribute]
        public ActClassControlAct classCode;
        [XmlAttribute]
        public x_ActMoodIntentEvent moodCode;
    }

    [XmlType(TypeName = "PRPA_IN201315UV02.MCCI_MT000300UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201315UV02MCCI_MT000300UV01Message : MCCI_MT000300UV01Message
    {
    }

    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201315UV02 : PRPA_IN201315UV02MCCI_MT000300UV01Message
    {
    }

    [XmlType(TypeName = "PRPA_IN201316UV02.MCCI_MT000300UV01.Message", Namespace = "urn:hl7-org:v3")]
    public class PRPA_IN201316UV02MCCI_MT000300UV01Message : MCCI_MT000300UV01Message
    {
    }

    [XmlType(AnonymousType = true, Namespace = "urn:hl7-org:v3")]
    [XmlRoot(Namespace = "urn:hl7-org:v3", IsNullable = false)]
    public class PRPA_IN201316UV02 : PRPA_IN201316UV02MCCI_MT000300UV01Message
    {
    }

    /// <summary>The revision reply: a PRPA_IN201315UV02 (done) or a PRPA_IN201316UV02 (refused).</summary>
    [XmlType(TypeName = "PRPA_IN201314UV02_ResponseType", Namespace = "asip:ci-sis:gdp:2010")]
    public class PRPA_IN201314UV02_ResponseType
    {
        /// <summary>
        /// Same element-name-to-type choice as the creation wrapper; an element with any other name
        /// is not mapped, and Item stays null.
        /// </summary>
        [XmlElement("PRPA_IN201315UV02", typeof(PRPA_IN201315UV02), Namespace = "urn:hl7-org:v3")]
        [XmlElement("PRPA_IN201316UV02", typeof(PRPA_IN201316UV02), Namespace = "urn:hl7-org:v3")]
        public object Item;
    }
}
