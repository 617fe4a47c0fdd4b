' Defines an XML-serialized payload that holds two card-data groups, plus a WCF client that sends
' declaration and read requests. Callers can pass a prebuilt request object to the Advanced-marked
' methods, which hand it straight to the channel. They can also pass header parts and a body to
' the convenience overloads, which pack them into a request object and route it back through the
' interface implementation. Only the synchronous overloads unwrap the body of the reply. The
' client keeps no state of its own beyond ClientBase, so the constructor chosen decides the
' endpoint and binding.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.CodeDom.Compiler
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Xml.Serialization
Imports System.ServiceModel
Imports System.Threading.Tasks


Namespace ServiceDMT
    
    ''' <summary>
    ''' Body of a declaration request: XmlSerializer writes donneesVitale first and donneesCPS
    ''' second, each in its own namespace rather than the type's, and expects that same order when
    ''' reading.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
    Public Class type_teledeclarerMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Stays Nothing until assigned; a Nothing value makes XmlSerializer omit the element,
        ''' because IsNullable is not set.
        ''' </summary>
        Private donneesVitaleField As type_donnees_vitale
        
        Private donneesCPSField As type_donnees_CPS
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale", Order:=0)>  _
        Public Property donneesVitale() As type_donnees_vitale
            Get
                Return Me.donneesVitaleField
            End Get
            Set
                ' The event fires on every assignment, even when the new value equals the old one,
                ' so listeners must tolerate repeated notifications.
                Me.donneesVitaleField = value
                Me.RaisePropertyChanged("donneesVitale")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS", Order:=1)>  _
        Public Property donneesCPS() As type_donnees_CPS
            Get
                Return Me.donneesCPSField
            End Get
            Set
                Me.donneesCPSField = value
                Me.RaisePropertyChanged("donneesCPS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no Nothing check is needed;
            ' handlers run synchronously before the setter returns.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Implements the service contract by forwarding to ClientBase's channel, so an instance can be
    ''' used wherever DMTService is expected.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DMTServiceClient
        Inherits System.ServiceModel.ClientBase(Of Teleservices.ServiceDMT.DMTService)
        Implements Teleservices.ServiceDMT.DMTService
        
        ''' <summary>
        ''' Uses the endpoint configured for this contract in the application configuration;
        ''' ClientBase throws if none matches or if several do without a name.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects one named endpoint element from configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviours from the named endpoint but sends to remoteAddress instead
        ''' of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Bypasses configuration entirely, so the binding and the address both come from the
        ''' caller.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function TeledeclarerMT(ByVal request As Teleservices.ServiceDMT.TeledeclarerMTRequest) As Teleservices.ServiceDMT.TeledeclarerMTResponse Implements Teleservices.ServiceDMT.DMTService.TeledeclarerMT
            Return MyBase.Channel.TeledeclarerMT(request)
        End Function
        
        ''' <summary>
        ''' The body parameter is named TeledeclarerMT1 because VB forbids a parameter from sharing
        ''' the name of its own function.
        ''' </summary>
        Public Function TeledeclarerMT(ByVal ContexteLPS As Teleservices.ServiceDMT.ContexteLPS, ByVal ContexteBAM As Teleservices.ServiceDMT.ContexteBAM, ByVal Security As Teleservices.ServiceDMT.SecurityHeaderType, ByVal MessageID As Teleservices.ServiceDMT.AttributedURIType, ByVal TeledeclarerMT1 As Teleservices.ServiceDMT.type_teledeclarerMT) As Teleservices.ServiceDMT.type_teledeclarerMTResponse
            Dim inValue As Teleservices.ServiceDMT.TeledeclarerMTRequest = New Teleservices.ServiceDMT.TeledeclarerMTRequest()
            inValue.ContexteLPS = ContexteLPS
            inValue.ContexteBAM = ContexteBAM
            inValue.Security = Security
            inValue.MessageID = MessageID
            inValue.TeledeclarerMT = TeledeclarerMT1
            ' Casting Me to the interface calls the Implements method above, so both overloads end
            ' in the same channel call.
            Dim retVal As Teleservices.ServiceDMT.TeledeclarerMTResponse = CType(Me,Teleservices.ServiceDMT.DMTService).TeledeclarerMT(inValue)
            ' Only the TeledeclarerMTResponse1 part of the reply reaches the caller.
            Return retVal.TeledeclarerMTResponse1
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function TeledeclarerMTAsync(ByVal request As Teleservices.ServiceDMT.TeledeclarerMTRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceDMT.TeledeclarerMTResponse) Implements Teleservices.ServiceDMT.DMTService.TeledeclarerMTAsync
            Return MyBase.Channel.TeledeclarerMTAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous overload, this returns the whole response object, so callers
        ''' unwrap TeledeclarerMTResponse1 themselves after awaiting.
        ''' </summary>
        Public Function TeledeclarerMTAsync(ByVal ContexteLPS As Teleservices.ServiceDMT.ContexteLPS, ByVal ContexteBAM As Teleservices.ServiceDMT.ContexteBAM, ByVal Security As Teleservices.ServiceDMT.SecurityHeaderType, ByVal MessageID As Teleservices.ServiceDMT.AttributedURIType, ByVal TeledeclarerMT As Teleservices.ServiceDMT.type_teledeclarerMT) As System.Threading.Tasks.Task(Of Teleservices.ServiceDMT.TeledeclarerMTResponse)
            Dim inValue As Teleservices.ServiceDMT.TeledeclarerMTRequest = New Teleservices.ServiceDMT.TeledeclarerMTRequest()
            inValue.ContexteLPS = ContexteLPS
            inValue.ContexteBAM = ContexteBAM
            inValue.Security = Security
            inValue.MessageID = MessageID
            inValue.TeledeclarerMT = TeledeclarerMT
            Return CType(Me,Teleservices.ServiceDMT.DMTService).TeledeclarerMTAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LireMT(ByVal request As Teleservices.ServiceDMT.InfoMTRequest) As Teleservices.ServiceDMT.InfoMTResponse Implements Teleservices.ServiceDMT.DMTService.LireMT
            Return MyBase.Channel.LireMT(request)
        End Function
        
        ''' <summary>
        ''' Security comes before ContexteBAM here, the reverse of TeledeclarerMT, so positional
        ''' arguments cannot be copied between the two calls unchanged.
        ''' </summary>
        Public Function LireMT(ByVal ContexteLPS As Teleservices.ServiceDMT.ContexteLPS, ByVal Security As Teleservices.ServiceDMT.SecurityHeaderType, ByVal ContexteBAM As Teleservices.ServiceDMT.ContexteBAM, ByVal MessageID As Teleservices.ServiceDMT.AttributedURIType, ByVal SI_REQMT As Teleservices.ServiceDMT.SI_REQMT_SI_REQMT) As Teleservices.ServiceDMT.SI_INFOMT_SI_INFOMT
            Dim inValue As Teleservices.ServiceDMT.InfoMTRequest = New Teleservices.ServiceDMT.InfoMTRequest()
            inValue.ContexteLPS = ContexteLPS
            inValue.Security = Security
            inValue.ContexteBAM = ContexteBAM
            inValue.MessageID = MessageID
            inValue.SI_REQMT = SI_REQMT
            Dim retVal As Teleservices.ServiceDMT.InfoMTResponse = CType(Me,Teleservices.ServiceDMT.DMTService).LireMT(inValue)
            ' Only SI_INFOMT is returned to the caller.
            Return retVal.SI_INFOMT
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LireMTAsync(ByVal request As Teleservices.ServiceDMT.InfoMTRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceDMT.InfoMTResponse) Implements Teleservices.ServiceDMT.DMTService.LireMTAsync
            Return MyBase.Channel.LireMTAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the whole InfoMTResponse task rather than SI_INFOMT, matching
        ''' TeledeclarerMTAsync rather than the synchronous LireMT.
        ''' </summary>
        Public Function LireMTAsync(ByVal ContexteLPS As Teleservices.ServiceDMT.ContexteLPS, ByVal Security As Teleservices.ServiceDMT.SecurityHeaderType, ByVal ContexteBAM As Teleservices.ServiceDMT.ContexteBAM, ByVal MessageID As Teleservices.ServiceDMT.AttributedURIType, ByVal SI_REQMT As Teleservices.ServiceDMT.SI_REQMT_SI_REQMT) As System.Threading.Tasks.Task(Of Teleservices.ServiceDMT.InfoMTResponse)
            Dim inValue As Teleservices.ServiceDMT.InfoMTRequest = New Teleservices.ServiceDMT.InfoMTRequest()
            inValue.ContexteLPS = ContexteLPS
            inValue.Security = Security
            inValue.ContexteBAM = ContexteBAM
            inValue.MessageID = MessageID
            inValue.SI_REQMT = SI_REQMT
            Return CType(Me,Teleservices.ServiceDMT.DMTService).LireMTAsync(inValue)
        End Function
    End Class
End Namespace
