' Defines the WCF message contracts for four e-prescription operations: creating, executing,
' consulting and searching prescriptions each have a request class, and creating and executing
' also have a response class. Every request here is unwrapped, so its single body member becomes
' the direct child of the SOAP body. Every request carries the same three headers in the same
' namespaces: the WS-Security header, the LPS context and the WS-Addressing MessageID. A caller
' fills the three headers and the body object, and the proxy client takes them as separate
' arguments. For the two responses, the proxy returns the array that each one carries inside its
' named wrapper element.
Option Strict On
Option Explicit On

' Request and response messages of the e-prescription service (the ones ServiceAccueilEPrescriptionPortType
' names and no other file holds), written like the generated consulter/rechercher responses beside them.
' The headers are the library's own (Global.Teleservices), which ePrescription.vb builds and passes.
Namespace ePrescriptionService
    
    ''' <summary>
    ''' IsWrapped False puts the creation element itself in the body with no operation wrapper
    ''' around it, so the element name and namespace come only from the body member below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class creerEPrescriptionRequest
        
        ''' <summary>
        ''' The header object is sent in the WS-Security namespace; Taches passes a new, empty
        ''' SecurityHeaderType here for its own calls.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
        Public Security As Global.Teleservices.SecurityHeaderType
        
        ''' <summary>
        ''' The LPS context header. Taches builds a new one for each call through createContexteLPS.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
        Public ContexteLPS As Global.Teleservices.ContexteLPS
        
        ''' <summary>
        ''' The message id for WS-Addressing. Each call gets a fresh one from createMessageID.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
        Public MessageID As Global.Teleservices.AttributedURIType
        
        ''' <summary>
        ''' Order 0 on the only body member. The XmlElement namespace must stay equal to the body
        ''' member's, so that the serialized element and the contract agree.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:creerepresc", Order:=0)>  _
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:creerepresc")>  _
        Public SE_CREEREPRESCR As SE_CREEREPRESCR_SE_CREEREPRESCR
    End Class
    
    ''' <summary>
    ''' Wrapped response: the body holds a SE_ARCREEREPRESCR element in urn:ir:se_ar_creereprescr,
    ''' and the acknowledgments sit inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SE_ARCREEREPRESCR", WrapperNamespace:="urn:ir:se_ar_creereprescr", IsWrapped:=true)>  _
    Public Class creerEPrescriptionResponse
        
        ''' <summary>
        ''' An array with a named XmlElement serializes as repeated sibling ARCREEREPRESCR elements
        ''' with no container element, so one acknowledgment gives a one-item array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_creereprescr", Order:=0)>  _
        <System.Xml.Serialization.XmlElementAttribute("ARCREEREPRESCR", [Namespace]:="urn:ir:ar_creereprescr")>  _
        Public ARCREEREPRESCR() As ARCREEREPRESCR_SE_ARCREEREPRESCR
    End Class
    
    ''' <summary>
    ''' Same layout as the creation request: three headers, then the execution element as the only
    ''' body member.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class executerEPrescriptionRequest
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
        Public Security As Global.Teleservices.SecurityHeaderType
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
        Public ContexteLPS As Global.Teleservices.ContexteLPS
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
        Public MessageID As Global.Teleservices.AttributedURIType
        
        ''' <summary>
        ''' Execution body in urn:ir:execeprescr. Taches fills it with the prescription number, the
        ''' execution date and the executant before sending.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:execeprescr", Order:=0)>  _
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:execeprescr")>  _
        Public SE_EXECEPRESCR As SE_EXECEPRESCR_SE_EXECEPRESCR
    End Class
    
    ''' <summary>
    ''' Wrapped like the creation response, under SE_AREXECEPRESCR. Taches treats exactly one item
    ''' with no ERREUR as a success.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SE_AREXECEPRESCR", WrapperNamespace:="urn:ir:se_ar_execeprescr", IsWrapped:=true)>  _
    Public Class executerEPrescriptionResponse
        
        ''' <summary>
        ''' Repeated AREXECEPRESCR elements. Callers check the array for Nothing and for its length
        ''' before reading its items.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_execeprescr", Order:=0)>  _
        <System.Xml.Serialization.XmlElementAttribute("AREXECEPRESCR", [Namespace]:="urn:ir:ar_execeprescr")>  _
        Public AREXECEPRESCR() As AREXECEPRESCR
    End Class
    
    ''' <summary>
    ''' Consultation request: the usual three headers, then the consultation element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class consulterEPrescriptionRequest
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
        Public Security As Global.Teleservices.SecurityHeaderType
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
        Public ContexteLPS As Global.Teleservices.ContexteLPS
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
        Public MessageID As Global.Teleservices.AttributedURIType
        
        ''' <summary>
        ''' Only body member of the consultation request, in urn:ir:conseprescr.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:conseprescr", Order:=0)>  _
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:conseprescr")>  _
        Public SE_CONSEPRESCR As SE_CONSEPRESCR_SE_CONSEPRESCR
    End Class
    
    ''' <summary>
    ''' Search request with the same three headers as the others.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class rechercherEPrescriptionRequest
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
        Public Security As Global.Teleservices.SecurityHeaderType
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
        Public ContexteLPS As Global.Teleservices.ContexteLPS
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
        Public MessageID As Global.Teleservices.AttributedURIType
        
        ''' <summary>
        ''' Only body member of the search request, in urn:ir:recheprescr.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:recheprescr", Order:=0)>  _
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:recheprescr")>  _
        Public SE_RECHEPRESCR As SE_RECHEPRESCR_SE_RECHEPRESCR
    End Class
End Namespace
