' Declares the client-side WCF contract for four operations, creerEPrescription,
' executerEPrescription, consulterEPrescription and rechercherEPrescription. Each is offered as a
' blocking call and as a Task-returning call that share one SOAP action. A channel built from this
' interface writes each request object with XmlSerializer and sends it under that operation's
' action, accepting any reply action. No fault contract is declared, so every server fault reaches
' the caller as an untyped FaultException.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports Teleservices.ePrescriptionService


Namespace ePrescriptionService
    
    ''' <summary>
    ''' ConfigurationName repeats the namespace and interface name,
    ''' ePrescriptionService.ServiceAccueilEPrescriptionPortType; an endpoint's contract setting in
    ''' configuration must use that exact string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.cnamts.fr/webservice", ConfigurationName:="ePrescriptionService.ServiceAccueilEPrescriptionPortType")>  _
    Public Interface ServiceAccueilEPrescriptionPortType
        
        ''' <summary>
        ''' XmlSerializerFormat with SupportFaults sits on the blocking member only. Without a
        ''' FaultContractAttribute, a fault detail cannot be read as a typed object and must be
        ''' handled as FaultException.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:serviceaccueileprescription:1.2.1:creerEPrescription", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function creerEPrescription(ByVal request As Teleservices.ePrescriptionService.creerEPrescriptionRequest) As Teleservices.ePrescriptionService.creerEPrescriptionResponse
        
        ''' <summary>
        ''' WCF joins this method to creerEPrescription because of the Async suffix and the equal
        ''' action; the two action strings must stay identical or the contract fails to load.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:serviceaccueileprescription:1.2.1:creerEPrescription", ReplyAction:="*")>  _
        Function creerEPrescriptionAsync(ByVal request As Teleservices.ePrescriptionService.creerEPrescriptionRequest) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.creerEPrescriptionResponse)
        
        ''' <summary>
        ''' Same shape as creerEPrescription, with its own action string and request/response types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:serviceaccueileprescription:1.2.1:executerEPrescription", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function executerEPrescription(ByVal request As Teleservices.ePrescriptionService.executerEPrescriptionRequest) As Teleservices.ePrescriptionService.executerEPrescriptionResponse
        
        ''' <summary>
        ''' Shares executerEPrescription's action, which forms the pair.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:serviceaccueileprescription:1.2.1:executerEPrescription", ReplyAction:="*")>  _
        Function executerEPrescriptionAsync(ByVal request As Teleservices.ePrescriptionService.executerEPrescriptionRequest) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.executerEPrescriptionResponse)
        
        ''' <summary>
        ''' Same shape as the other operations, again without declared faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:serviceaccueileprescription:1.2.1:consulterEPrescription", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function consulterEPrescription(ByVal request As Teleservices.ePrescriptionService.consulterEPrescriptionRequest) As Teleservices.ePrescriptionService.consulterEPrescriptionResponse
        
        ''' <summary>
        ''' Paired with consulterEPrescription through the matching action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:serviceaccueileprescription:1.2.1:consulterEPrescription", ReplyAction:="*")>  _
        Function consulterEPrescriptionAsync(ByVal request As Teleservices.ePrescriptionService.consulterEPrescriptionRequest) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.consulterEPrescriptionResponse)
        
        ''' <summary>
        ''' Same shape as the other operations; its action is the only header that tells the service
        ''' which operation is called.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:serviceaccueileprescription:1.2.1:rechercherEPrescription", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function rechercherEPrescription(ByVal request As Teleservices.ePrescriptionService.rechercherEPrescriptionRequest) As Teleservices.ePrescriptionService.rechercherEPrescriptionResponse
        
        ''' <summary>
        ''' Shares rechercherEPrescription's action; a mismatch would stop the contract from
        ''' loading.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:serviceaccueileprescription:1.2.1:rechercherEPrescription", ReplyAction:="*")>  _
        Function rechercherEPrescriptionAsync(ByVal request As Teleservices.ePrescriptionService.rechercherEPrescriptionRequest) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.rechercherEPrescriptionResponse)
        
    End Interface
    
End Namespace
