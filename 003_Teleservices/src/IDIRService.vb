' Declares a WCF client contract with one operation in blocking and Task forms. It uses the same
' XML namespace as the ICIRService contract. Its ConfigurationName is the bare interface name, so
' the endpoint entry in configuration must use exactly that name.
Option Strict On
Option Explicit On


<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.cnamts.fr/webservice", ConfigurationName:="IDIRService")>  _
Public Interface IDIRService
    
    ''' <summary>
    ''' The ServiceKnownType list hands these types to the serializer up front. Request or response
    ''' members declared with a base or loosely typed element can then carry them. Dropping one
    ''' makes such content fail to serialize or deserialize.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceVerificationIdentiteCertifiee:1.0.0:verifierInsAvecTraitsIdentite", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(LotDemandes)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SignaturePropertiesType)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ManifestType)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(NotUnderstoodType)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(Envelope)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(AgreementMethodType)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProblemActionType)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(EndpointReferenceType)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(EncryptedType))>  _
    Function verifierInsAvecTraitsIdentite(ByVal request As Teleservices.verifierInsAvecTraitsIdentite) As Teleservices.verifierInsAvecTraitsIdentiteResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceVerificationIdentiteCertifiee:1.0.0:verifierInsAvecTraitsIdentite", ReplyAction:="*")>  _
    Function verifierInsAvecTraitsIdentiteAsync(ByVal request As Teleservices.verifierInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of Teleservices.verifierInsAvecTraitsIdentiteResponse)
End Interface
