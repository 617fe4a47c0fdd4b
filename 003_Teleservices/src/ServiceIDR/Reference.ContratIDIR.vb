' Declares the same verifierInsAvecTraitsIdentite contract as the ServiceIDIR namespace, blocking
' and Task-returning under one action, with nine known types for XmlSerializer and no declared
' faults. Both interfaces are named IDIRService but live in different namespaces. Their
' ConfigurationName values also differ, so each needs its own endpoint entry in configuration.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports Teleservices.ServiceIDR


Namespace ServiceIDR
    
    ''' <summary>
    ''' ConfigurationName ServiceIDR.IDIRService is the exact string an endpoint's contract setting
    ''' must use to bind this interface rather than the ServiceIDIR one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.cnamts.fr/webservice", ConfigurationName:="ServiceIDR.IDIRService")>  _
    Public Interface IDIRService
        
        ''' <summary>
        ''' Known types let XmlSerializer handle derived types such as Envelope or EncryptedType
        ''' wherever the message declares a base type. Because no fault contract is declared, the
        ''' caller sees an untyped FaultException.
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
        Function verifierInsAvecTraitsIdentite(ByVal request As Teleservices.ServiceIDR.verifierInsAvecTraitsIdentite) As Teleservices.ServiceIDR.verifierInsAvecTraitsIdentiteResponse
        
        ''' <summary>
        ''' Must keep the same Action as the blocking member; WCF merges the pair into one operation
        ''' and rejects mismatched actions.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceVerificationIdentiteCertifiee:1.0.0:verifierInsAvecTraitsIdentite", ReplyAction:="*")>  _
        Function verifierInsAvecTraitsIdentiteAsync(ByVal request As Teleservices.ServiceIDR.verifierInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of Teleservices.ServiceIDR.verifierInsAvecTraitsIdentiteResponse)
        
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
