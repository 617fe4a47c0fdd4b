' Declares the client-side WCF contract for a single operation, verifierInsAvecTraitsIdentite,
' offered as a blocking call and as a Task-returning call under one SOAP action. Requests and
' replies go through XmlSerializer. Nine known types are registered so the serializer can read or
' write those derived types where a base type is declared. No fault type is declared, so server
' faults reach the caller untyped.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports Teleservices.ServiceIDIR


Namespace ServiceIDIR
    
    ''' <summary>
    ''' ConfigurationName is the bare IDIRService; an endpoint in configuration must use exactly
    ''' that string, which differs from the ServiceIDR.IDIRService name used by the interface of the
    ''' same name in ServiceIDR.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.cnamts.fr/webservice", ConfigurationName:="IDIRService")>  _
    Public Interface IDIRService
        
        ''' <summary>
        ''' Each ServiceKnownTypeAttribute adds a type the XmlSerializer must be able to meet in
        ''' this operation's messages; removing one makes a message carrying that type fail to
        ''' serialize or deserialize. With no FaultContractAttribute, a fault arrives as a plain
        ''' FaultException.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceVerificationIdentiteCertifiee:1.0.0:verifierInsAvecTraitsIdentite", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NotUnderstoodType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Envelope)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AgreementMethodType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LotDemandes)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(SignaturePropertiesType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ManifestType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProblemActionType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EndpointReferenceType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EncryptedType))>  _
        Function verifierInsAvecTraitsIdentite(ByVal request As Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentite) As Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentiteResponse
        
        ''' <summary>
        ''' Shares the blocking member's Action; WCF treats the two as one operation and refuses to
        ''' load the contract if the actions differ.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceVerificationIdentiteCertifiee:1.0.0:verifierInsAvecTraitsIdentite", ReplyAction:="*")>  _
        Function verifierInsAvecTraitsIdentiteAsync(ByVal request As Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentiteResponse)
        
    End Interface
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType2
        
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
    
End Namespace
