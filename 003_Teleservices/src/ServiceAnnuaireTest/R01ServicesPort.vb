' Declares a WCF client contract with a single search operation in blocking and Task forms. Its
' endpoint configuration entry must name ServiceAnnuaireTest.R01ServicesPort.
Option Strict On
Option Explicit On


Namespace ServiceAnnuaireTest
    
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="https://ws.test.annuaireamc.fr/", ConfigurationName:="ServiceAnnuaireTest.R01ServicesPort")>  _
Public Interface R01ServicesPort
    
    ''' <summary>
    ''' No FaultContract is declared, so a SOAP fault from this operation reaches the caller as an
    ''' untyped FaultException.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="https://ws.test.annuaireamc.fr/#search", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function search(ByVal request As Teleservices.ServiceAnnuaireTest.searchRequest) As Teleservices.ServiceAnnuaireTest.searchResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="https://ws.test.annuaireamc.fr/#search", ReplyAction:="*")>  _
    Function searchAsync(ByVal request As Teleservices.ServiceAnnuaireTest.searchRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceAnnuaireTest.searchResponse)
End Interface

End Namespace
