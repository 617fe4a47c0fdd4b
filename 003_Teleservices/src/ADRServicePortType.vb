' Declares a WCF client contract with one operation, offered both as a blocking call and as a
' Task. Channels built on it exchange SOAP messages formatted by the XmlSerializer.
Option Strict On
Option Explicit On


    
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="urn:service.web.WD.cnamts.fr", ConfigurationName:="ServiceADR.ADRServicePortType")>  _
Public Interface ADRServicePortType
    
    <System.ServiceModel.OperationContractAttribute(Action:="urn:adr:1.1.0:acquerirLesDroits", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function acquerirLesDroits(ByVal request As Teleservices.acquerirLesDroitsRequest) As Teleservices.acquerirLesDroitsResponse
    
    ''' <summary>
    ''' This uses the same Action as the blocking method, so WCF treats the two methods as one
    ''' operation. The two Action strings must always change together.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:adr:1.1.0:acquerirLesDroits", ReplyAction:="*")>  _
    Function acquerirLesDroitsAsync(ByVal request As Teleservices.acquerirLesDroitsRequest) As System.Threading.Tasks.Task(Of Teleservices.acquerirLesDroitsResponse)
End Interface
