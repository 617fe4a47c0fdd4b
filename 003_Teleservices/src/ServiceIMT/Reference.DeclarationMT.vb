' Defines the XML data classes for a declaration request and a WCF client that sends them to a
' remote service. A type_teledeclarerMT holds a type_donnees_vitale and a type_donnees_CPS, each
' serialized in its own XML namespace. The type_donnees_vitale carries card, contract and
' beneficiary elements plus a niveau attribute. DMTServiceClient exposes TeledeclarerMT and
' LireMT, each in a blocking form and a Task form. The public overloads pack the header objects
' and the body into a request message, call the interface member through a cast of Me, and that
' member forwards to the ClientBase channel.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.ServiceModel

Namespace ServiceIMT
    
    ''' <summary>
    ''' The Order values 0 to 2 fix the element sequence carte, contratAMO, beneficiaire when
    ''' XmlSerializer writes the object, whatever order the properties are assigned in.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Class type_donnees_vitale
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private carteField As type_support_carte
        
        Private contratAMOField As type_contratAMO
        
        Private beneficiaireField As type_beneficiaire
        
        ''' <summary>
        ''' A new instance already carries "01.00", so the niveau attribute is written without the
        ''' caller setting it. Assigning Nothing makes XmlSerializer leave the attribute out.
        ''' </summary>
        Private niveauField As String = "01.00"
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property carte() As type_support_carte
            Get
                Return Me.carteField
            End Get
            Set
                ' The field is stored before the event is raised, so a handler that reads carte
                ' sees the new value. The event is raised even when the value is unchanged.
                Me.carteField = value
                Me.RaisePropertyChanged("carte")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property contratAMO() As type_contratAMO
            Get
                Return Me.contratAMOField
            End Get
            Set
                Me.contratAMOField = value
                Me.RaisePropertyChanged("contratAMO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property beneficiaire() As type_beneficiaire
            Get
                Return Me.beneficiaireField
            End Get
            Set
                Me.beneficiaireField = value
                Me.RaisePropertyChanged("beneficiaire")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAttributeAttribute writes niveau as an attribute of the enclosing element, not as a
        ''' child element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property niveau() As String
            Get
                Return Me.niveauField
            End Get
            Set
                Me.niveauField = value
                Me.RaisePropertyChanged("niveau")
            End Set
        End Property
        
        Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so no null check is needed. Every
        ''' setter in the class goes through this method.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
    Public Class type_teledeclarerMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private donneesVitaleField As type_donnees_vitale
        
        Private donneesCPSField As type_donnees_CPS
        
        ''' <summary>
        ''' The element namespace overrides the namespace of type_teledeclarerMT, so donneesVitale
        ''' is emitted in a different namespace from its parent. Changing this string would stop the
        ''' receiver from matching the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Namespace:="http://www.sesam-vitale.fr/XMLschemas/Vitale", Order:=0)>  _
        Public Property donneesVitale() As type_donnees_vitale
            Get
                Return Me.donneesVitaleField
            End Get
            Set
                Me.donneesVitaleField = value
                Me.RaisePropertyChanged("donneesVitale")
            End Set
        End Property
        
        ''' <summary>
        ''' This element uses a third namespace and comes after donneesVitale because of Order 1.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Namespace:="http://www.sesam-vitale.fr/XMLschemas/CPS", Order:=1)>  _
        Public Property donneesCPS() As type_donnees_CPS
            Get
                Return Me.donneesCPSField
            End Get
            Set
                Me.donneesCPSField = value
                Me.RaisePropertyChanged("donneesCPS")
            End Set
        End Property
        
        Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' ClientBase creates and owns the channel. The endpoint is chosen by the constructor used, and
    ''' every operation below ends in MyBase.Channel.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DMTServiceClient
        Inherits System.ServiceModel.ClientBase(Of Teleservices.ServiceIMT.DMTService)
        Implements Teleservices.ServiceIMT.DMTService
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Looks up a named endpoint in the application configuration and takes its binding and
        ''' address from there.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the configured endpoint's binding but replaces its address with remoteAddress.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration entry, because the caller supplies both the binding and the
        ''' address.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' This is the interface implementation. EditorBrowsable Advanced hides it from normal
        ''' IntelliSense, so callers see the unwrapped overload below instead.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TeledeclarerMT(ByVal request As Teleservices.ServiceIMT.TeledeclarerMTRequest) As Teleservices.ServiceIMT.TeledeclarerMTResponse Implements Teleservices.ServiceIMT.DMTService.TeledeclarerMT
            Return MyBase.Channel.TeledeclarerMT(request)
        End Function
        
        ''' <summary>
        ''' The body parameter is named TeledeclarerMT1 because, inside a Function, the function's
        ''' own name stands for its return variable and would clash with a parameter of the same
        ''' name.
        ''' </summary>
        Public Function TeledeclarerMT(ByVal ContexteLPS As Teleservices.ServiceIMT.ContexteLPS, ByVal ContexteBAM As Teleservices.ServiceIMT.ContexteBAM, ByVal Security As Teleservices.ServiceIMT.SecurityHeaderType, ByVal MessageID As Teleservices.ServiceIMT.AttributedURIType, ByVal TeledeclarerMT1 As Teleservices.ServiceIMT.type_teledeclarerMT) As Teleservices.ServiceIMT.type_teledeclarerMTResponse
            Dim inValue As Teleservices.ServiceIMT.TeledeclarerMTRequest = New Teleservices.ServiceIMT.TeledeclarerMTRequest()
            inValue.ContexteLPS = ContexteLPS
            inValue.ContexteBAM = ContexteBAM
            inValue.Security = Security
            inValue.MessageID = MessageID
            inValue.TeledeclarerMT = TeledeclarerMT1
            ' The cast to DMTService dispatches to the interface member above, which sends the
            ' message over the channel. Faults and communication errors from the call propagate to
            ' the caller.
            Dim retVal As Teleservices.ServiceIMT.TeledeclarerMTResponse = CType(Me,Teleservices.ServiceIMT.DMTService).TeledeclarerMT(inValue)
            ' Only the response body is returned, so any header values in the response message are
            ' dropped.
            Return retVal.TeledeclarerMTResponse1
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TeledeclarerMTAsync(ByVal request As Teleservices.ServiceIMT.TeledeclarerMTRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceIMT.TeledeclarerMTResponse) Implements Teleservices.ServiceIMT.DMTService.TeledeclarerMTAsync
            Return MyBase.Channel.TeledeclarerMTAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the blocking overload, this returns the whole response message. After awaiting
        ''' it, the caller reads TeledeclarerMTResponse1 itself.
        ''' </summary>
        Public Function TeledeclarerMTAsync(ByVal ContexteLPS As Teleservices.ServiceIMT.ContexteLPS, ByVal ContexteBAM As Teleservices.ServiceIMT.ContexteBAM, ByVal Security As Teleservices.ServiceIMT.SecurityHeaderType, ByVal MessageID As Teleservices.ServiceIMT.AttributedURIType, ByVal TeledeclarerMT As Teleservices.ServiceIMT.type_teledeclarerMT) As System.Threading.Tasks.Task(Of Teleservices.ServiceIMT.TeledeclarerMTResponse)
            Dim inValue As Teleservices.ServiceIMT.TeledeclarerMTRequest = New Teleservices.ServiceIMT.TeledeclarerMTRequest()
            inValue.ContexteLPS = ContexteLPS
            inValue.ContexteBAM = ContexteBAM
            inValue.Security = Security
            inValue.MessageID = MessageID
            inValue.TeledeclarerMT = TeledeclarerMT
            Return CType(Me,Teleservices.ServiceIMT.DMTService).TeledeclarerMTAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function LireMT(ByVal request As Teleservices.ServiceIMT.InfoMTRequest) As Teleservices.ServiceIMT.InfoMTResponse Implements Teleservices.ServiceIMT.DMTService.LireMT
            Return MyBase.Channel.LireMT(request)
        End Function
        
        ''' <summary>
        ''' The parameter order here is ContexteLPS, Security, ContexteBAM, which differs from
        ''' TeledeclarerMT, where ContexteBAM comes before Security. Positional callers must not
        ''' copy one call shape to the other.
        ''' </summary>
        Public Function LireMT(ByVal ContexteLPS As Teleservices.ServiceIMT.ContexteLPS, ByVal Security As Teleservices.ServiceIMT.SecurityHeaderType, ByVal ContexteBAM As Teleservices.ServiceIMT.ContexteBAM, ByVal MessageID As Teleservices.ServiceIMT.AttributedURIType, ByVal SI_REQMT As Teleservices.ServiceIMT.SI_REQMT_SI_REQMT) As Teleservices.ServiceIMT.SI_INFOMT_SI_INFOMT
            Dim inValue As Teleservices.ServiceIMT.InfoMTRequest = New Teleservices.ServiceIMT.InfoMTRequest()
            inValue.ContexteLPS = ContexteLPS
            inValue.Security = Security
            inValue.ContexteBAM = ContexteBAM
            inValue.MessageID = MessageID
            inValue.SI_REQMT = SI_REQMT
            Dim retVal As Teleservices.ServiceIMT.InfoMTResponse = CType(Me,Teleservices.ServiceIMT.DMTService).LireMT(inValue)
            ' Returns just the SI_INFOMT body of the reply and discards the rest of the message.
            Return retVal.SI_INFOMT
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function LireMTAsync(ByVal request As Teleservices.ServiceIMT.InfoMTRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceIMT.InfoMTResponse) Implements Teleservices.ServiceIMT.DMTService.LireMTAsync
            Return MyBase.Channel.LireMTAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the full InfoMTResponse, so the awaiting caller must read SI_INFOMT
        ''' from the result.
        ''' </summary>
        Public Function LireMTAsync(ByVal ContexteLPS As Teleservices.ServiceIMT.ContexteLPS, ByVal Security As Teleservices.ServiceIMT.SecurityHeaderType, ByVal ContexteBAM As Teleservices.ServiceIMT.ContexteBAM, ByVal MessageID As Teleservices.ServiceIMT.AttributedURIType, ByVal SI_REQMT As Teleservices.ServiceIMT.SI_REQMT_SI_REQMT) As System.Threading.Tasks.Task(Of Teleservices.ServiceIMT.InfoMTResponse)
            Dim inValue As Teleservices.ServiceIMT.InfoMTRequest = New Teleservices.ServiceIMT.InfoMTRequest()
            inValue.ContexteLPS = ContexteLPS
            inValue.Security = Security
            inValue.ContexteBAM = ContexteBAM
            inValue.MessageID = MessageID
            inValue.SI_REQMT = SI_REQMT
            Return CType(Me,Teleservices.ServiceIMT.DMTService).LireMTAsync(inValue)
        End Function
    End Class
End Namespace
