// HL7 v3 data types (urn:hl7-org:v3, XML ITS) used by the shared-record messages: the members the
// services set or read, mapped for XmlSerializer.
namespace DMPLibrary.SoapService
{
    using System.Xml.Serialization;

    /// <summary>
    /// Abstract root of the data types; each listed subclass can be written with xsi:type where ANY
    /// is declared.
    /// </summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(BL))]
    [XmlInclude(typeof(II))]
    [XmlInclude(typeof(TS))]
    [XmlInclude(typeof(INT))]
    [XmlInclude(typeof(ED))]
    [XmlInclude(typeof(CD))]
    [XmlInclude(typeof(TEL))]
    [XmlInclude(typeof(EN))]
    [XmlInclude(typeof(AD))]
    public abstract class ANY
    {
        /// <summary>
        /// Set instead of a value when the data is missing or unknown.
        /// </summary>
        [XmlAttribute]
        public string nullFlavor;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class BL : ANY
    {
        /// <summary>
        /// value is written only when valueSpecified is true; XmlSerializer sets valueSpecified on
        /// reading when the attribute is present, so false means absent, not false.
        /// </summary>
        [XmlAttribute]
        public bool value;

        [XmlIgnore]
        public bool valueSpecified;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class II : ANY
    {
        /// <summary>
        /// root holds the OID of the identifier's family and extension the identifier within it.
        /// </summary>
        [XmlAttribute]
        public string root;

        [XmlAttribute]
        public string extension;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(SXCM_TS))]
    public class TS : ANY
    {
        /// <summary>
        /// Kept as the raw string; no date parsing is done here.
        /// </summary>
        [XmlAttribute]
        public string value;
    }

    /// <summary>
    /// Adds no members; exists so the IVL_TS subtype can be declared through it.
    /// </summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(IVL_TS))]
    public class SXCM_TS : TS
    {
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class IVL_TS : SXCM_TS
    {
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class INT : ANY
    {
        /// <summary>
        /// Kept as a string, so no integer range check happens on reading.
        /// </summary>
        [XmlAttribute]
        public string value;
    }

    /// <summary>Encoded data; its text is the element's content.</summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(ST))]
    public class ED : ANY
    {
        /// <summary>
        /// XmlText on a string array collects each text run of the element.
        /// </summary>
        [XmlText]
        public string[] Text;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(SC))]
    [XmlInclude(typeof(ENXP))]
    [XmlInclude(typeof(ADXP))]
    public class ST : ED
    {
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class SC : ST
    {
        [XmlAttribute]
        public string code;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(CE))]
    public class CD : ANY
    {
        /// <summary>
        /// Written as an originalText child element; the other members are attributes.
        /// </summary>
        public ED originalText;

        [XmlAttribute]
        public string code;

        [XmlAttribute]
        public string codeSystem;

        [XmlAttribute]
        public string codeSystemName;

        [XmlAttribute]
        public string displayName;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class CO : CV
    {
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class PQR : CV
    {
        [XmlAttribute]
        public string value;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class EIVLevent : CE
    {
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class HXIT_CE : CE
    {
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class TEL : ANY
    {
        /// <summary>
        /// An enum array as an attribute is written as one space-separated list.
        /// </summary>
        [XmlAttribute]
        public TelecommunicationAddressUse[] use;

        [XmlAttribute]
        public string value;
    }

    /// <summary>An entity name: its parts (family, given, prefix …) and free text.</summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(PN))]
    [XmlInclude(typeof(ON))]
    public class EN : ANY
    {
        /// <summary>
        /// The element name picks the part's class on reading and the class picks it on writing;
        /// parts keep their document order.
        /// </summary>
        [XmlElement("delimiter", typeof(endelimiter))]
        [XmlElement("family", typeof(enfamily))]
        [XmlElement("given", typeof(engiven))]
        [XmlElement("prefix", typeof(enprefix))]
        [XmlElement("suffix", typeof(ensuffix))]
        public ENXP[] Items;

        /// <summary>
        /// Free text between parts, e.g. a name given with no family or given elements.
        /// </summary>
        [XmlText]
        public string[] Text;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class PN : EN
    {
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class ON : EN
    {
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(endelimiter))]
    [XmlInclude(typeof(enfamily))]
    [XmlInclude(typeof(engiven))]
    [XmlInclude(typeof(enprefix))]
    [XmlInclude(typeof(ensuffix))]
    public class ENXP : ST
    {
        /// <summary>
        /// Written as one space-separated attribute list.
        /// </summary>
        [XmlAttribute]
        public EntityNamePartQualifier[] qualifier;
    }

    /// <summary>
    /// TypeName maps this class to the schema type en.delimiter; the four classes below do the same
    /// for family, given, prefix and suffix.
    /// </summary>
    [XmlType(TypeName = "en.delimiter", Namespace = "urn:hl7-org:v3")]
    public class endelimiter : ENXP
    {
    }

    [XmlType(TypeName = "en.family", Namespace = "urn:hl7-org:v3")]
    public class enfamily : ENXP
    {
    }

    [XmlType(TypeName = "en.given", Namespace = "urn:hl7-org:v3")]
    public class engiven : ENXP
    {
    }

    [XmlType(TypeName = "en.prefix", Namespace = "urn:hl7-org:v3")]
    public class enprefix : ENXP
    {
    }

    [XmlType(TypeName = "en.suffix", Namespace = "urn:hl7-org:v3")]
    public class ensuffix : ENXP
    {
    }

    /// <summary>A postal address: its parts and free text.</summary>
    [XmlType(Namespace = "urn:hl7-org:v3")]
    public class AD : ANY
    {
        /// <summary>
        /// Same mapping as EN.Items: the element name picks the part class and the order is kept.
        /// </summary>
        [XmlElement("streetAddressLine", typeof(adxpstreetAddressLine))]
        [XmlElement("postalCode", typeof(adxppostalCode))]
        [XmlElement("city", typeof(adxpcity))]
        [XmlElement("country", typeof(adxpcountry))]
        public ADXP[] Items;

        [XmlText]
        public string[] Text;
    }

    [XmlType(Namespace = "urn:hl7-org:v3")]
    [XmlInclude(typeof(adxpstreetAddressLine))]
    [XmlInclude(typeof(adxppostalCode))]
    [XmlInclude(typeof(adxpcity))]
    [XmlInclude(typeof(adxpcountry))]
    public class ADXP : ST
    {
    }

    /// <summary>
    /// TypeName maps this class to the schema type adxp.streetAddressLine; the three classes below
    /// do the same for postalCode, city and country.
    /// </summary>
    [XmlType(TypeName = "adxp.streetAddressLine", Namespace = "urn:hl7-org:v3")]
    public class adxpstreetAddressLine : ADXP
    {
    }

    [XmlType(TypeName = "adxp.postalCode", Namespace = "urn:hl7-org:v3")]
    public class adxppostalCode : ADXP
    {
    }

    [XmlType(TypeName = "adxp.city", Namespace = "urn:hl7-org:v3")]
    public class adxpcity : ADXP
    {
    }

    [XmlType(TypeName = "adxp.country", Namespace = "urn:hl7-org:v3")]
    public class adxpcountry : ADXP
    {
    }

    /// <summary>
    /// The patient's status code, typed to the schema name PRPA_MT201302UV02.Patient.statusCode.
    /// </summary>
    [XmlType(TypeName = "PRPA_MT201302UV02.Patient.statusCode", Namespace = "urn:hl7-org:v3")]
    public class PRPA_MT201302UV02PatientstatusCode : CS
    {
    }
}
