// HL7 v3 vocabulary (urn:hl7-org:v3) used by the shared-record messages: the codes the services
// send or read.
namespace DMPLibrary.SoapService
{
    using System.Xml.Serialization;

    /// <summary>
    /// XmlSerializer writes and reads each member by its exact name, so the member names are the
    /// wire codes; a reply carrying a code not listed here makes deserialization throw. A field of
    /// this type that is never assigned holds AA, the first member.
    /// </summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum AcknowledgementType { AA, AE, AR, CA, CE, CR }

    /// <summary>
    /// With a single member, every classCode field of this type holds CACT even when never
    /// assigned, and it is always written.
    /// </summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ActClassControlAct { CACT }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ActClassObservation { OBS }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ActClassRegistration { REG }

    /// <summary>
    /// Types AdministrativeObservation.moodCode; a field left unassigned holds EVN.
    /// </summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ActMood { EVN, INT, RQO }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ActMoodRequest { RQO }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ActRelationshipHasSubject { SUBJ }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ActRelationshipReason { RSON }

    /// <summary>
    /// RSP is the first member, so a sender or receiver typeCode left unassigned is written as RSP.
    /// </summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum CommunicationFunctionType { RSP, RCV, SND }

    /// <summary>
    /// Same single code as EntityClassPerson; this type is used by
    /// PRPA_MT201301UV02Person.classCode, the other by COCT_MT090003UV01Person.classCode.
    /// </summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum EntityClass { PSN }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum EntityClassDevice { DEV }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum EntityClassOrganization { ORG }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum EntityClassPerson { PSN }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum EntityDeterminer { INSTANCE }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum EntityDeterminerSpecific { INSTANCE }

    /// <summary>BR birth name, SP spouse (used) name, CL call-me name, IN initial, TITLE title.</summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum EntityNamePartQualifier { BR, SP, CL, IN, TITLE }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ParticipationAuthorOriginator { AUT }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum ParticipationTargetSubject { SBJ }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum RoleClassAssignedEntity { ASSIGNED }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum RoleClassContact { CON }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum RoleClassPatient { PAT }

    /// <summary>H home, HP primary home, WP work place, MC mobile contact, EC emergency contact.</summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum TelecommunicationAddressUse { H, HP, HV, WP, MC, EC, TMP }

    /// <summary>
    /// Types the moodCode of every control act process in the messages; a field left unassigned
    /// holds EVN.
    /// </summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public enum x_ActMoodIntentEvent { EVN, INT }
}
