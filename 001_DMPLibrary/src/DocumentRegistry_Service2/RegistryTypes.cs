// ebXML Registry 3.0 types (rim, rs, lcm, query) of the XDS.b registry calls: the update of a
// document set (SubmitObjectsRequest → RegistryResponse) and the stored query (AdhocQueryRequest →
// AdhocQueryResponse), with the members the calls need, mapped for XmlSerializer.
namespace DMPLibrary.DocumentRegistry_Service2
{
    using System.ComponentModel;
    using System.Xml.Serialization;

    /// <summary>
    /// Level of detail a stored query asks the registry to return; in ebXML, ObjectRef asks for
    /// references only and LeafClass for the full objects.
    /// </summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:query:3.0")]
    public enum ResponseOptionTypeReturnType { ObjectRef, RegistryObject, LeafClass, LeafClassWithRepositoryItem }

    /// <summary>
    /// Common base of SubmitObjectsRequest and AdhocQueryRequest; the XmlInclude attributes let
    /// XmlSerializer accept those subclasses wherever this type is declared, writing them with
    /// xsi:type.
    /// </summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rs:3.0")]
    [XmlInclude(typeof(SubmitObjectsRequest))]
    [XmlInclude(typeof(AdhocQueryRequest))]
    public class RegistryRequestType
    {
        /// <summary>
        /// Written as a RequestSlotList element in the rs namespace whose Slot children are in the
        /// rim namespace; with IsNullable false, null entries are left out rather than written as
        /// nil elements.
        /// </summary>
        [XmlArray(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rs:3.0")]
        [XmlArrayItem("Slot", Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0", IsNullable = false)]
        public SlotType1[] RequestSlotList;

        /// <summary>
        /// anyURI only sets the schema type; the value stays a plain string and XmlSerializer does
        /// not check it.
        /// </summary>
        [XmlAttribute(DataType = "anyURI")]
        public string id;

        [XmlAttribute]
        public string comment;
    }

    /// <summary>The objects to submit: documents, submission sets and their associations.</summary>
    [XmlType(AnonymousType = true, Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:lcm:3.0")]
    [XmlRoot(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:lcm:3.0", IsNullable = false)]
    public class SubmitObjectsRequest : RegistryRequestType
    {
        /// <summary>
        /// The element name of each child picks its class on reading (ExtrinsicObject gives
        /// ExtrinsicObjectType, Association gives AssociationType1 …), and the class picks the name
        /// on writing, so documents, packages, associations and references can be mixed in one
        /// array in any order.
        /// </summary>
        [XmlArray(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
        [XmlArrayItem("ExtrinsicObject", typeof(ExtrinsicObjectType), IsNullable = false)]
        [XmlArrayItem("RegistryPackage", typeof(RegistryPackageType), IsNullable = false)]
        [XmlArrayItem("Association", typeof(AssociationType1), IsNullable = false)]
        [XmlArrayItem("ObjectRef", typeof(ObjectRefType), IsNullable = false)]
        public IdentifiableType[] RegistryObjectList;
    }

    /// <summary>Success or failure of a request (status URN) and its errors.</summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rs:3.0")]
    [XmlRoot("RegistryResponse", Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rs:3.0", IsNullable = false)]
    [XmlInclude(typeof(AdhocQueryResponse))]
    public class RegistryResponseType
    {
        /// <summary>
        /// No namespace is given here, so the RegistryErrorList wrapper and its RegistryError
        /// children take the rs namespace of this type.
        /// </summary>
        [XmlArray]
        [XmlArrayItem("RegistryError", IsNullable = false)]
        public RegistryError[] RegistryErrorList;

        [XmlAttribute(DataType = "anyURI")]
        public string status;

        [XmlAttribute(DataType = "anyURI")]
        public string requestId;
    }

    /// <summary>
    /// Each field maps the attribute of the same name; all stay strings, severity included, so
    /// callers compare the raw values.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rs:3.0")]
    public class RegistryError
    {
        [XmlAttribute]
        public string codeContext;

        [XmlAttribute]
        public string errorCode;

        [XmlAttribute]
        public string severity;

        [XmlAttribute]
        public string location;
    }

    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class SlotType1
    {
        /// <summary>
        /// The values sit in a ValueList wrapper as repeated Value elements, e.g. two values a and
        /// b give ValueList containing Value a then Value b.
        /// </summary>
        [XmlArray]
        [XmlArrayItem("Value", IsNullable = false)]
        public string[] ValueList;

        [XmlAttribute]
        public string name;

        [XmlAttribute]
        public string slotType;
    }

    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class InternationalStringType
    {
        /// <summary>
        /// No wrapper: each LocalizedString element is a direct child of the Name or Description
        /// element.
        /// </summary>
        [XmlElement("LocalizedString")]
        public LocalizedStringType[] LocalizedString;
    }

    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class LocalizedStringType
    {
        [XmlAttribute]
        public string value;
    }

    /// <summary>Any registry object: its id and its slots.</summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    [XmlInclude(typeof(RegistryObjectType))]
    [XmlInclude(typeof(ObjectRefType))]
    public class IdentifiableType
    {
        /// <summary>
        /// XmlElement on an array writes each Slot directly under the object, with no enclosing
        /// list element.
        /// </summary>
        [XmlElement("Slot")]
        public SlotType1[] Slot;

        [XmlAttribute(DataType = "anyURI")]
        public string id;

        [XmlAttribute(DataType = "anyURI")]
        public string home;
    }

    /// <summary>
    /// Points at an object by its id only; it adds no members to IdentifiableType.
    /// </summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class ObjectRefType : IdentifiableType
    {
    }

    /// <summary>
    /// Each concrete object class is listed here so XmlSerializer can handle it where
    /// RegistryObjectType is declared; a subclass left out of this list cannot be serialized
    /// through the base type.
    /// </summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    [XmlInclude(typeof(AdhocQueryType))]
    [XmlInclude(typeof(ExtrinsicObjectType))]
    [XmlInclude(typeof(RegistryPackageType))]
    [XmlInclude(typeof(AssociationType1))]
    [XmlInclude(typeof(ExternalIdentifierType))]
    public class RegistryObjectType : IdentifiableType
    {
        public InternationalStringType Name;

        public InternationalStringType Description;

        /// <summary>
        /// Repeated ExternalIdentifier children, unwrapped; each names the object it belongs to in
        /// its registryObject attribute.
        /// </summary>
        [XmlElement("ExternalIdentifier")]
        public ExternalIdentifierType[] ExternalIdentifier;

        [XmlAttribute(DataType = "anyURI")]
        public string lid;

        [XmlAttribute(DataType = "anyURI")]
        public string objectType;

        [XmlAttribute(DataType = "anyURI")]
        public string status;
    }

    /// <summary>A stored query: its id (the query's UUID) and its parameters as slots.</summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class AdhocQueryType : RegistryObjectType
    {
    }

    /// <summary>A document's metadata.</summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class ExtrinsicObjectType : RegistryObjectType
    {
        /// <summary>
        /// The initializer and DefaultValue match: XmlSerializer omits the attribute when it holds
        /// this value, and an object read without the attribute keeps it.
        /// </summary>
        [XmlAttribute]
        [DefaultValue("application/octet-stream")]
        public string mimeType = "application/octet-stream";
    }

    /// <summary>
    /// A registry package such as a submission set; it adds no members.
    /// </summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class RegistryPackageType : RegistryObjectType
    {
    }

    /// <summary>
    /// The XML type name is set explicitly to AssociationType1, the same as the class name.
    /// </summary>
    [XmlType("AssociationType1", Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class AssociationType1 : RegistryObjectType
    {
        [XmlAttribute(DataType = "anyURI")]
        public string associationType;

        /// <summary>
        /// sourceObject and targetObject hold the ids of the two linked objects, e.g. a submission
        /// set and a document it contains.
        /// </summary>
        [XmlAttribute(DataType = "anyURI")]
        public string sourceObject;

        [XmlAttribute(DataType = "anyURI")]
        public string targetObject;
    }

    /// <summary>An identifier of a registry object (e.g. the document's unique id, the patient id).</summary>
    [XmlType(Namespace = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0")]
    public class ExternalIdentifierType : RegistryObjectType
    {
        [XmlAttribute(DataType = "anyURI")]
        public string registryObject;

        /// <summary>
        /// Tells which identifier value is, e.g. the document's unique id or the patient id.
        /// </summary>
        [XmlAttribute(DataType = "anyURI")]
        public string identificationScheme;

        [XmlAttribute]
        public string value;
    }

    /// <summary>
    /// Signature of handlers for the completion of the asynchronous update call: the sender and the
    /// completion arguments.
    /// </summary>
    public delegate void DocumentRegistry_UpdateDocumentSetCompletedEventHandler(object sender, DocumentRegistry_UpdateDocumentSetCompletedEventArgs e);

    /// <summary>
    /// Same shape for the completion of the asynchronous stored query.
    /// </summary>
    public delegate void DocumentRegistry_RegistryStoredQueryCompletedEventHandler(object sender, DocumentRegistry_RegistryStoredQueryCompletedEventArgs e);
}
