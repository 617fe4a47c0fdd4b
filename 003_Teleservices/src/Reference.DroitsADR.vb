' More of the rights service (ADR) beside Reference.vb and ADRServicePortType.vb: the request NIR
' (the same shape as Matricule_SE_INFO_ADR in the request's namespace), the parts of the answer that
' Reference.vb names, and the two messages, written like the generated ones of the other services.

'''<remarks/>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_req_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class Matricule_SE_REQ_ADR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Number and key are strings, so leading zeros and any non-digit characters pass through
    ''' unchanged. Convert them only where arithmetic is truly needed.
    ''' </summary>
    Private numField As String
    
    Private cleField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Num() As String
        Get
            Return Me.numField
        End Get
        Set
            Me.numField = value
            Me.RaisePropertyChanged("Num")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Cle() As String
        Get
            Return Me.cleField
        End Get
        Set
            Me.cleField = value
            Me.RaisePropertyChanged("Cle")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>Part of the rights answer that no code here reads: only its place in Reference.vb's types is kept.</summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class ServiceAMOFamille_SE_INFO_ADR
End Class

''' <summary>Part of the rights answer that no code here reads: only its place in Reference.vb's types is kept.</summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class OrganismeAMO_SE_INFO_ADR
End Class

''' <summary>Part of the rights answer that no code here reads: only its place in Reference.vb's types is kept.</summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class SituationParticuliere_SE_INFO_ADR
End Class

''' <summary>Part of the rights answer that no code here reads: only its place in Reference.vb's types is kept.</summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class PeriodesDroitsAMO_SE_INFO_ADR
End Class

''' <summary>Part of the rights answer that no code here reads: only its place in Reference.vb's types is kept.</summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class PeriodesDeDroitsCouverture_SE_INFO_ADR
End Class

''' <summary>Part of the rights answer that no code here reads: only its place in Reference.vb's types is kept.</summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class AccidentDeTravailDeclare_SE_INFO_ADR
End Class

''' <summary>Part of the rights answer that no code here reads: only its place in Reference.vb's types is kept.</summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class OrganismeComplementaire_SE_INFO_ADR
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class acquerirLesDroitsRequest
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
    Public Security As SecurityHeaderType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public ContexteLPS As ContexteLPS
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Public MessageID As AttributedURIType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public ContexteBAM As ContexteBAM
    
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="SE_REQ_ADR", [Namespace]:="urn:ir:se_req_adr", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute("SE_REQ_ADR", [Namespace]:="urn:ir:se_req_adr")>  _
    Public ASSURE As Assure_SE_REQ_ADR
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class acquerirLesDroitsResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="SE_INFO_ADR", [Namespace]:="urn:ir:se_info_adr", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute("SE_INFO_ADR", [Namespace]:="urn:ir:se_info_adr")>  _
    Public REPONSE As Reponse_SE_INFO_ADR
End Class
