' Declares a WCF client contract with three attachment operations, each offered as a blocking call
' and as a Task. It follows the same empty-action, two-fault layout as the folder and directory
' contracts. However, every type it names lives in the ServiceAttachment namespace, so same-named
' message or fault classes from those other namespaces cannot stand in for these.
Option Strict On
Option Explicit On


Namespace ServiceAttachment
    
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="http://services.msg.mss.asip.fr/", ConfigurationName:="ServiceAttachment.AttachmentService")>  _
Public Interface AttachmentService
    
    ''' <summary>
    ''' Both FaultContracts use an empty Action, like the operation itself. The client surfaces them
    ''' as FaultException(Of ErreurFonctionnelle) or FaultException(Of ErreurTechnique), and any
    ''' other fault as a plain FaultException.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAttachment.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAttachment.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function removeAttachment(ByVal request As Teleservices.ServiceAttachment.removeAttachment) As Teleservices.ServiceAttachment.removeAttachmentResponse
    
    ''' <summary>
    ''' Task form of removeAttachment. Awaiting it raises the same typed faults as the blocking
    ''' call.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function removeAttachmentAsync(ByVal request As Teleservices.ServiceAttachment.removeAttachment) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.removeAttachmentResponse)
    
    ''' <summary>
    ''' Because the SOAP action is empty for all three operations, the root element of the request
    ''' body is what tells upload apart from remove and download. The request class must keep its
    ''' element name.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAttachment.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAttachment.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function uploadAttachment(ByVal request As Teleservices.ServiceAttachment.uploadAttachment) As Teleservices.ServiceAttachment.uploadAttachmentResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function uploadAttachmentAsync(ByVal request As Teleservices.ServiceAttachment.uploadAttachment) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.uploadAttachmentResponse)
    
    ''' <summary>
    ''' SupportFaults true makes the XmlSerializer, rather than the default serializer, read the
    ''' fault details. This matches the XML-shaped fault classes declared above.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAttachment.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAttachment.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function downloadAttachment(ByVal request As Teleservices.ServiceAttachment.downloadAttachment) As Teleservices.ServiceAttachment.downloadAttachmentResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function downloadAttachmentAsync(ByVal request As Teleservices.ServiceAttachment.downloadAttachment) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.downloadAttachmentResponse)
End Interface

End Namespace
