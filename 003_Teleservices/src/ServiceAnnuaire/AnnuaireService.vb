' Declares a WCF client contract inside the ServiceAnnuaire namespace, with two operations in
' blocking and Task forms. Both operations can fail with either of two typed faults,
' ErreurFonctionnelle and ErreurTechnique, whose detail classes come from this same namespace.
Option Strict On
Option Explicit On


Namespace ServiceAnnuaire
    
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="http://services.msg.mss.asip.fr/", ConfigurationName:="ServiceAnnuaire.AnnuaireService")>  _
Public Interface AnnuaireService
    
    ''' <summary>
    ''' The Action is empty, so every operation of this contract sends an empty SOAP action, and
    ''' only the body element names the operation on the wire. Each FaultContract makes the client
    ''' raise FaultException(Of that type), so callers can catch the two fault kinds separately.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAnnuaire.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAnnuaire.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function searchRecipient(ByVal request As Teleservices.ServiceAnnuaire.searchRecipient) As Teleservices.ServiceAnnuaire.searchRecipientResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function searchRecipientAsync(ByVal request As Teleservices.ServiceAnnuaire.searchRecipient) As System.Threading.Tasks.Task(Of Teleservices.ServiceAnnuaire.searchRecipientResponse)
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAnnuaire.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceAnnuaire.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function listEmails(ByVal request As Teleservices.ServiceAnnuaire.listEmails) As Teleservices.ServiceAnnuaire.listEmailsResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function listEmailsAsync(ByVal request As Teleservices.ServiceAnnuaire.listEmails) As System.Threading.Tasks.Task(Of Teleservices.ServiceAnnuaire.listEmailsResponse)
End Interface

End Namespace
