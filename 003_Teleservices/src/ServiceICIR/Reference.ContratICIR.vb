' Declares the client-side WCF contract for two lookup operations, rechercherInsAvecCarteVitale
' and rechercherInsAvecTraitsIdentite, each offered as a blocking call and as a Task-returning
' call that share one SOAP action. A channel built from ICIRService writes the request object with
' XmlSerializer and sends it under that action. A fault whose detail is an Erreur element in
' urn:siram comes back typed as type_erreur. ItemsChoiceType2 lists element names used inside an
' xmldsig choice.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports Teleservices.ServiceICIR


Namespace ServiceICIR
    
    ''' <summary>
    ''' ConfigurationName is the value an endpoint's contract setting in configuration must equal;
    ''' here it is the bare ICIRService with no namespace prefix, so a setting of
    ''' ServiceICIR.ICIRService would not find this contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.cnamts.fr/webservice", ConfigurationName:="ICIRService")>  _
    Public Interface ICIRService
        
        ''' <summary>
        ''' A fault reply whose detail element is Erreur in urn:siram is read into type_erreur and
        ''' raised as FaultException(Of type_erreur); any other fault arrives untyped. ReplyAction
        ''' "*" accepts a reply whatever its action header holds.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", Name:="Erreur", [Namespace]:="urn:siram"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function rechercherInsAvecCarteVitale(ByVal request As Teleservices.ServiceICIR.rechercherInsAvecCarteVitale) As Teleservices.ServiceICIR.rechercherInsAvecCarteVitaleResponse
        
        ''' <summary>
        ''' WCF merges a method and its Async twin into one operation, so this Action must stay
        ''' identical to the blocking member's or the contract fails to load.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", ReplyAction:="*")>  _
        Function rechercherInsAvecCarteVitaleAsync(ByVal request As Teleservices.ServiceICIR.rechercherInsAvecCarteVitale) As System.Threading.Tasks.Task(Of Teleservices.ServiceICIR.rechercherInsAvecCarteVitaleResponse)
        
        ''' <summary>
        ''' Same fault mapping as the first lookup, under its own action string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", Name:="Erreur", [Namespace]:="urn:siram"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function rechercherInsAvecTraitsIdentite(ByVal request As Teleservices.ServiceICIR.rechercherInsAvecTraitsIdentite) As Teleservices.ServiceICIR.rechercherInsAvecTraitsIdentiteResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", ReplyAction:="*")>  _
        Function rechercherInsAvecTraitsIdentiteAsync(ByVal request As Teleservices.ServiceICIR.rechercherInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of Teleservices.ServiceICIR.rechercherInsAvecTraitsIdentiteResponse)
        
    End Interface
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType2
        
        ''' <summary>
        ''' XmlEnumAttribute "##any:" is the XmlSerializer form for an element from any namespace,
        ''' so Item covers an element not listed by name; the other members are written as their own
        ''' names.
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
    
End Namespace
