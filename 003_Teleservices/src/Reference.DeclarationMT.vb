' Defines XML-serializable data classes for a card, a contract and a declaration body, plus a
' service client that sends TeledeclarerMT and LireMT requests. A caller fills a
' type_donnees_vitale with carte, contratAMO and beneficiaire, places it with donneesCPS in a
' type_teledeclarerMT, and passes that and the header objects to a DMTServiceClient overload. The
' overload packs everything into a request object and calls the contract method, which forwards to
' the channel. Every data class raises PropertyChanged on each property assignment, and the Order
' attributes fix the sequence of child elements on the wire.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.ServiceModel

''' <summary>
''' Serialized in the type's XML namespace, with matriculeAssure always written before organismeAMO
''' because of the Order values 0 and 1; both are object references and start as Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Class type_contratAMO
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Backing field for matriculeAssure; only the property setter changes it, so every change goes
    ''' through the notification below.
    ''' </summary>
    Private matriculeAssureField As type_NIR_cle_required

    Private organismeAMOField As type_organisme

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property matriculeAssure() As type_NIR_cle_required
        Get
            Return Me.matriculeAssureField
        End Get
        Set
            Me.matriculeAssureField = value
            ' Raised on every assignment, even when the new value equals the old one, so listeners
            ' may see repeated notifications for the same value.
            Me.RaisePropertyChanged("matriculeAssure")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property organismeAMO() As type_organisme
        Get
            Return Me.organismeAMOField
        End Get
        Set
            Me.organismeAMOField = value
            Me.RaisePropertyChanged("organismeAMO")
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until a handler subscribes; VB RaiseEvent checks for that, so setters work on
    ''' an instance that nobody listens to.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name is passed as a literal string, so renaming a property without changing its string
    ''' in the setter makes listeners hear a name that no longer exists.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Class type_identification_externe
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Written as an XML attribute rather than an element; when the string is Nothing,
    ''' XmlSerializer leaves the attribute out.
    ''' </summary>
    Private numSerieField As String

    ''' <summary>
    ''' Independent of numSerie: neither setter reads or checks the other field, so any mix of set
    ''' and unset values is accepted.
    ''' </summary>
    Private numSerieCarteARemplacerField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerie() As String
        Get
            Return Me.numSerieField
        End Get
        Set
            Me.numSerieField = value
            Me.RaisePropertyChanged("numSerie")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerieCarteARemplacer() As String
        Get
            Return Me.numSerieCarteARemplacerField
        End Get
        Set
            Me.numSerieCarteARemplacerField = value
            Me.RaisePropertyChanged("numSerieCarteARemplacer")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Class type_identification_interne
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' All four values of this class are XML attributes, so the attributes' order in the output
    ''' carries no meaning and no Order is given.
    ''' </summary>
    Private numSerieInterneField As String

    Private numFabricantField As String

    Private numApplicationField As String

    ''' <summary>
    ''' Because versionMasque is a value-type attribute, it cannot be left out by being Nothing, and
    ''' the companion flag below controls whether it is written.
    ''' </summary>
    Private versionMasqueField As type_version_masque

    ''' <summary>
    ''' XmlSerializer writes versionMasque only when this flag is True and sets it to True when it
    ''' reads the attribute; it starts False, so a fresh instance omits the attribute.
    ''' </summary>
    Private versionMasqueFieldSpecified As Boolean

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerieInterne() As String
        Get
            Return Me.numSerieInterneField
        End Get
        Set
            Me.numSerieInterneField = value
            Me.RaisePropertyChanged("numSerieInterne")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numFabricant() As String
        Get
            Return Me.numFabricantField
        End Get
        Set
            Me.numFabricantField = value
            Me.RaisePropertyChanged("numFabricant")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numApplication() As String
        Get
            Return Me.numApplicationField
        End Get
        Set
            Me.numApplicationField = value
            Me.RaisePropertyChanged("numApplication")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property versionMasque() As type_version_masque
        Get
            Return Me.versionMasqueField
        End Get
        Set
            ' Assigning a value here does not set versionMasqueSpecified; a caller that sets
            ' versionMasque and leaves the flag False gets output with no versionMasque attribute.
            Me.versionMasqueField = value
            Me.RaisePropertyChanged("versionMasque")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property versionMasqueSpecified() As Boolean
        Get
            ' Marked XmlIgnore, so the flag itself never shows up in the XML; it only steers
            ' whether versionMasque is written.
            Return Me.versionMasqueFieldSpecified
        End Get
        Set
            Me.versionMasqueFieldSpecified = value
            Me.RaisePropertyChanged("versionMasqueSpecified")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Class type_support_carte
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The two identification parts become child elements, interne first (Order 0) and externe
    ''' second (Order 1); the other three values are attributes on the carte element.
    ''' </summary>
    Private identificationInterneField As type_identification_interne

    Private identificationExterneField As type_identification_externe

    Private natureField As type_nature

    ''' <summary>
    ''' type and modeUseSecure each have a Specified flag, so each is written only when its flag is
    ''' True; nature has no flag and is written without that check.
    ''' </summary>
    Private typeField As type_type_carte

    Private typeFieldSpecified As Boolean

    Private modeUseSecureField As type_modeUseSecure

    Private modeUseSecureFieldSpecified As Boolean

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property identificationInterne() As type_identification_interne
        Get
            Return Me.identificationInterneField
        End Get
        Set
            Me.identificationInterneField = value
            Me.RaisePropertyChanged("identificationInterne")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property identificationExterne() As type_identification_externe
        Get
            Return Me.identificationExterneField
        End Get
        Set
            Me.identificationExterneField = value
            Me.RaisePropertyChanged("identificationExterne")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nature() As type_nature
        Get
            Return Me.natureField
        End Get
        Set
            Me.natureField = value
            Me.RaisePropertyChanged("nature")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property [type]() As type_type_carte
        Get
            ' The property is bracketed because Type is a VB keyword; the XML attribute name is
            ' still "type", and the notification string matches it.
            Return Me.typeField
        End Get
        Set
            ' As with versionMasque, this setter leaves typeSpecified alone, so callers must set
            ' both for the attribute to be written.
            Me.typeField = value
            Me.RaisePropertyChanged("type")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property typeSpecified() As Boolean
        Get
            Return Me.typeFieldSpecified
        End Get
        Set
            Me.typeFieldSpecified = value
            Me.RaisePropertyChanged("typeSpecified")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property modeUseSecure() As type_modeUseSecure
        Get
            Return Me.modeUseSecureField
        End Get
        Set
            ' Same rule as type: set modeUseSecureSpecified to True as well, or this value is
            ' dropped from the XML.
            Me.modeUseSecureField = value
            Me.RaisePropertyChanged("modeUseSecure")
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property modeUseSecureSpecified() As Boolean
        Get
            ' XmlIgnore keeps the flag out of the XML; on reading, it becomes True only when a
            ' modeUseSecure attribute was present.
            Return Me.modeUseSecureFieldSpecified
        End Get
        Set
            Me.modeUseSecureFieldSpecified = value
            Me.RaisePropertyChanged("modeUseSecureSpecified")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Class type_donnees_vitale
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Root payload of the card data: carte, contratAMO and beneficiaire are written as elements in
    ''' that order (Order 0 to 2), and niveau is written as an attribute.
    ''' </summary>
    Private carteField As type_support_carte

    Private contratAMOField As type_contratAMO

    Private beneficiaireField As type_beneficiaire

    ''' <summary>
    ''' Every new instance starts with this string, so niveau is written even when the caller never
    ''' sets it; on reading, a niveau attribute in the input replaces it.
    ''' </summary>
    Private niveauField As String = "01.00"

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property carte() As type_support_carte
        Get
            Return Me.carteField
        End Get
        Set
            Me.carteField = value
            Me.RaisePropertyChanged("carte")
        End Set
    End Property

    '''<remarks/>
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

    '''<remarks/>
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

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property niveau() As String
        Get
            Return Me.niveauField
        End Get
        Set
            ' Any string is accepted, including Nothing; with Nothing, XmlSerializer omits the
            ' niveau attribute instead of writing the default.
            Me.niveauField = value
            Me.RaisePropertyChanged("niveau")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
Public Class type_teledeclarerMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The class sits in its own namespace, but each child element names a different namespace in
    ''' its XmlElement attribute, so donneesVitale and donneesCPS are qualified differently from
    ''' their parent.
    ''' </summary>
    Private donneesVitaleField As type_donnees_vitale

    ''' <summary>
    ''' Written after donneesVitale because of Order 1; when left as Nothing, the element is absent
    ''' from the message.
    ''' </summary>
    Private donneesCPSField As type_donnees_CPS

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale", Order:=0)>  _
    Public Property donneesVitale() As type_donnees_vitale
        Get
            Return Me.donneesVitaleField
        End Get
        Set
            Me.donneesVitaleField = value
            Me.RaisePropertyChanged("donneesVitale")
        End Set
    End Property

    '''<remarks/>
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
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Typed client for the DMTService contract built on ClientBase, which owns the channel; the caller
''' is responsible for Close or Abort after use, and one instance is meant for sequential use.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class DMTServiceClient
    Inherits System.ServiceModel.ClientBase(Of DMTService)
    Implements DMTService

    ''' <summary>
    ''' Reads the endpoint for the DMTService contract from the application configuration;
    ''' construction fails if that configuration cannot be resolved.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Selects a named endpoint from configuration when several are declared for the same contract.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' Uses the named configuration for binding and behaviour, but sends to the given address
    ''' instead of the configured one.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Needs no configuration file: the binding and address given here fully define the endpoint.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' Hidden from IntelliSense by EditorBrowsable Advanced; it takes and returns the full message
    ''' objects, so headers and body stay under the caller's control.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function TeledeclarerMT(ByVal request As TeledeclarerMTRequest) As TeledeclarerMTResponse Implements DMTService.TeledeclarerMT
        ' Channel is created lazily by ClientBase on first use, so opening and connection errors
        ' show up on the first call rather than in the constructor.
        Return MyBase.Channel.TeledeclarerMT(request)
    End Function

    ''' <summary>
    ''' Convenience overload that takes the header pieces and the body separately; its last
    ''' parameter is named TeledeclarerMT1 so it does not clash with the method name.
    ''' </summary>
    Public Function TeledeclarerMT(ByVal ContexteLPS As ContexteLPS, ByVal ContexteBAM As ContexteBAM, ByVal Security As SecurityHeaderType, ByVal MessageID As AttributedURIType, ByVal TeledeclarerMT1 As type_teledeclarerMT) As type_teledeclarerMTResponse
        Dim inValue As TeledeclarerMTRequest = New TeledeclarerMTRequest
        inValue.ContexteLPS = ContexteLPS
        inValue.ContexteBAM = ContexteBAM
        inValue.Security = Security
        inValue.MessageID = MessageID
        inValue.TeledeclarerMT = TeledeclarerMT1
        ' The cast to DMTService sends the call through the interface method above, so both
        ' overloads reach the channel by the same path.
        Dim retVal As TeledeclarerMTResponse = CType(Me, DMTService).TeledeclarerMT(inValue)
        ' Only the response body is returned; any header values in TeledeclarerMTResponse are
        ' dropped here, so callers who need them must use the request-object overload.
        Return retVal.TeledeclarerMTResponse1
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function TeledeclarerMTAsync(ByVal request As TeledeclarerMTRequest) As System.Threading.Tasks.Task(Of TeledeclarerMTResponse) Implements DMTService.TeledeclarerMTAsync
        Return MyBase.Channel.TeledeclarerMTAsync(request)
    End Function

    ''' <summary>
    ''' Unlike the synchronous overload, this one returns the task of the whole response message, so
    ''' the caller reads TeledeclarerMTResponse1 after awaiting.
    ''' </summary>
    Public Function TeledeclarerMTAsync(ByVal ContexteLPS As ContexteLPS, ByVal ContexteBAM As ContexteBAM, ByVal Security As SecurityHeaderType, ByVal MessageID As AttributedURIType, ByVal TeledeclarerMT As type_teledeclarerMT) As System.Threading.Tasks.Task(Of TeledeclarerMTResponse)
        Dim inValue As TeledeclarerMTRequest = New TeledeclarerMTRequest
        inValue.ContexteLPS = ContexteLPS
        inValue.ContexteBAM = ContexteBAM
        inValue.Security = Security
        inValue.MessageID = MessageID
        inValue.TeledeclarerMT = TeledeclarerMT
        ' Builds the request at once but sends it asynchronously; transport faults surface when
        ' the returned task is awaited, not when this method returns.
        Return CType(Me, DMTService).TeledeclarerMTAsync(inValue)
    End Function

    ''' <summary>
    ''' Hidden from IntelliSense like the other message-level methods; it sends an InfoMTRequest and
    ''' returns the whole InfoMTResponse.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function LireMT(ByVal request As InfoMTRequest) As InfoMTResponse Implements DMTService.LireMT
        Return MyBase.Channel.LireMT(request)
    End Function

    ''' <summary>
    ''' The parameter order differs from TeledeclarerMT: Security comes before ContexteBAM here, so
    ''' positional calls copied from the other method will bind the wrong arguments and fail to
    ''' compile, because the types differ.
    ''' </summary>
    Public Function LireMT(ByVal ContexteLPS As ContexteLPS, ByVal Security As SecurityHeaderType, ByVal ContexteBAM As ContexteBAM, ByVal MessageID As AttributedURIType, ByVal SI_REQMT As SI_REQMT_SI_REQMT) As SI_INFOMT_SI_INFOMT
        Dim inValue As InfoMTRequest = New InfoMTRequest()
        inValue.ContexteLPS = ContexteLPS
        inValue.Security = Security
        inValue.ContexteBAM = ContexteBAM
        inValue.MessageID = MessageID
        inValue.SI_REQMT = SI_REQMT
        Dim retVal As InfoMTResponse = CType(Me, DMTService).LireMT(inValue)
        ' Returns only the SI_INFOMT body of the response; other parts of InfoMTResponse are not
        ' passed back.
        Return retVal.SI_INFOMT
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function LireMTAsync(ByVal request As InfoMTRequest) As System.Threading.Tasks.Task(Of InfoMTResponse) Implements DMTService.LireMTAsync
        Return MyBase.Channel.LireMTAsync(request)
    End Function

    ''' <summary>
    ''' Keeps the same Security-before-ContexteBAM order as LireMT, but returns the task of the full
    ''' InfoMTResponse rather than the unwrapped SI_INFOMT.
    ''' </summary>
    Public Function LireMTAsync(ByVal ContexteLPS As ContexteLPS, ByVal Security As SecurityHeaderType, ByVal ContexteBAM As ContexteBAM, ByVal MessageID As AttributedURIType, ByVal SI_REQMT As SI_REQMT_SI_REQMT) As System.Threading.Tasks.Task(Of InfoMTResponse)
        Dim inValue As InfoMTRequest = New InfoMTRequest()
        inValue.ContexteLPS = ContexteLPS
        inValue.Security = Security
        inValue.ContexteBAM = ContexteBAM
        inValue.MessageID = MessageID
        inValue.SI_REQMT = SI_REQMT
        ' Goes through the interface cast like the synchronous path, so any change to the
        ' interface method changes both overloads.
        Return CType(Me, DMTService).LireMTAsync(inValue)
    End Function
End Class
