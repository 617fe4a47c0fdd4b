' Holds two independent pieces. The first is the choice enum the XmlSerializer uses for the
' key-information elements of the XML Signature standard. The second is a WCF client contract with
' two search operations, each in blocking and Task forms, that can return a typed SOAP fault.
Option Strict On
Option Explicit On


''' <summary>
''' IncludeInSchema false keeps this enum out of exported schemas. It serves as a choice identifier:
''' for each entry of a polymorphic items array, it records which element name was read or must be
''' written. Member names must therefore match the element local names exactly.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", IncludeInSchema:=false)>  _
Public Enum ItemsChoiceType2
    
    ''' <summary>
    ''' Maps to the wildcard "##any:", which stands for an element not named by the other members.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("##any:")>  _
    Item
    
    KeyName
    
    KeyValue
    
    MgmtData
    
    PGPData
    
    RetrievalMethod
    
    SPKIData
    
    X509Data
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.cnamts.fr/webservice", ConfigurationName:="ICIRService")>  _
Public Interface ICIRService
    
    ''' <summary>
    ''' Declares a typed fault. When the service replies with an Erreur fault, the client raises
    ''' FaultException(Of type_erreur), whose Detail holds the parsed error. Callers can catch it
    ''' apart from other communication errors.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", Name:="Erreur", [Namespace]:="urn:siram"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function rechercherInsAvecCarteVitale(ByVal request As Teleservices.rechercherInsAvecCarteVitale) As Teleservices.rechercherInsAvecCarteVitaleResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", ReplyAction:="*")>  _
    Function rechercherInsAvecCarteVitaleAsync(ByVal request As Teleservices.rechercherInsAvecCarteVitale) As System.Threading.Tasks.Task(Of Teleservices.rechercherInsAvecCarteVitaleResponse)
    
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", Name:="Erreur", [Namespace]:="urn:siram"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function rechercherInsAvecTraitsIdentite(ByVal request As Teleservices.rechercherInsAvecTraitsIdentite) As Teleservices.rechercherInsAvecTraitsIdentiteResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", ReplyAction:="*")>  _
    Function rechercherInsAvecTraitsIdentiteAsync(ByVal request As Teleservices.rechercherInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of Teleservices.rechercherInsAvecTraitsIdentiteResponse)
End Interface
