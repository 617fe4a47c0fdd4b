' More of the root copy of the INSi services (INSCALL.vb, IDIRService.vb, Reference.ContratICIR.vb: the copy
' whose headers ServiceCommon builds): the messages of IDIRService and ICIRService, their bodies and
' known types, and the two clients. Beneficiaire1, Requete and NotUnderstoodType are taken from the
' ServiceICIR, ServiceIDIR and ServiceIDR copies, which stay out of the build.

''' <summary>
''' Both registration numbers use Matricule and are written in the order shown. The birth name,
''' birth date and RangNaissance are kept as plain strings.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="Beneficiaire", [Namespace]:="http://www.cnamts.fr/INSiRecVit")>  _
Public Class Beneficiaire1
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Backing field for MatriculeIndividu. It stays Nothing until the property is set, and
    ''' XmlSerializer leaves out an element whose reference value is Nothing, so an unset number is
    ''' absent from the message rather than written as empty.
    ''' </summary>
    Private matriculeIndividuField As Matricule
    
    ''' <summary>
    ''' Backing field for MatriculeOD. It has the same Matricule type as the first number, so both
    ''' elements are written with the same child layout and differ only by element name and
    ''' position.
    ''' </summary>
    Private matriculeODField As Matricule
    
    ''' <summary>
    ''' Backing field for NomNaissance. No trimming or case change is applied anywhere in this
    ''' class, so the name goes out exactly as assigned.
    ''' </summary>
    Private nomNaissanceField As String
    
    Private dateNaissanceField As String
    
    Private rangNaissanceField As String
    
    ''' <summary>
    ''' The Order values 0 to 4 fix the element sequence in the XML. XmlSerializer refuses a type
    ''' where some elements carry Order and others do not, so adding a member here means giving it
    ''' an Order too and renumbering if it goes in the middle.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property MatriculeIndividu() As Matricule
        Get
            Return Me.matriculeIndividuField
        End Get
        Set
            ' The field is written before the event is raised, so a PropertyChanged listener that
            ' reads the property back sees the new value. There is no equality test, so assigning
            ' the same value again still raises the event.
            Me.matriculeIndividuField = value
            Me.RaisePropertyChanged("MatriculeIndividu")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property MatriculeOD() As Matricule
        Get
            Return Me.matriculeODField
        End Get
        Set
            ' Same pattern as MatriculeIndividu: store first, then notify under the literal
            ' property name. That string must match the property name exactly, or binding
            ' listeners will not match it.
            Me.matriculeODField = value
            Me.RaisePropertyChanged("MatriculeOD")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property NomNaissance() As String
        Get
            Return Me.nomNaissanceField
        End Get
        Set
            Me.nomNaissanceField = value
            Me.RaisePropertyChanged("NomNaissance")
        End Set
    End Property
    
    ''' <summary>
    ''' The birth date is kept as a String, not a Date, so it passes through unparsed. No date
    ''' format is checked or converted here.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property DateNaissance() As String
        Get
            Return Me.dateNaissanceField
        End Get
        Set
            ' The value is stored as given. An empty string and Nothing are kept apart: an empty
            ' string is written as an empty element, while Nothing omits the element.
            Me.dateNaissanceField = value
            Me.RaisePropertyChanged("DateNaissance")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property RangNaissance() As String
        Get
            Return Me.rangNaissanceField
        End Get
        Set
            ' RangNaissance follows the same store-then-notify order as the other setters. As a
            ' string it can carry leading zeros unchanged.
            Me.rangNaissanceField = value
            Me.RaisePropertyChanged("RangNaissance")
        End Set
    End Property
    
    ''' <summary>
    ''' In Visual Basic this event gets a hidden delegate field named PropertyChangedEvent, which
    ''' RaisePropertyChanged below reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The delegate is copied to a local before the test, so a handler removed between the test
        ' and the call cannot leave a Nothing delegate to be invoked.
        Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscriber, a setter only stores its value and nothing else happens.
        If (Not (handler) Is Nothing) Then
            handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Root of the request body; it holds the one Individu being checked.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire")>  _
Public Class Requete
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Single child of the request body. Left as Nothing, the request carries no IndividuVerifie
    ''' element.
    ''' </summary>
    Private individuVerifieField As Individu
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property IndividuVerifie() As Individu
        Get
            Return Me.individuVerifieField
        End Get
        Set
            ' Same store-then-notify order as in Beneficiaire1, so listeners read the new
            ' Individu.
            Me.individuVerifieField = value
            Me.RaisePropertyChanged("IndividuVerifie")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so this form needs no explicit
        ' Nothing test.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Same shape as SupportedEnvType, in the same SOAP 1.2 envelope namespace. It has a single
''' qname attribute and no content.
''' </summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
Public Class NotUnderstoodType
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds a qualified name, meaning a namespace plus a local name. When it is Nothing, the
    ''' attribute is left out of the element.
    ''' </summary>
    Private qnameField As System.Xml.XmlQualifiedName
    
    ''' <summary>
    ''' The attribute has no explicit name, so XmlSerializer names it after the property, qname, and
    ''' gives it no namespace prefix of its own.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property qname() As System.Xml.XmlQualifiedName
        Get
            Return Me.qnameField
        End Get
        Set
            Me.qnameField = value
            Me.RaisePropertyChanged("qname")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>Known type of the INSi contracts; no member of it is read or written here.</summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2")>  _
Public Class LotDemandes
End Class

''' <summary>Known type of the INSi contracts (XML signature); no member of it is read or written here.</summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#")>  _
Public Class SignaturePropertiesType
End Class

''' <summary>Known type of the INSi contracts (XML signature); no member of it is read or written here.</summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#")>  _
Public Class ManifestType
End Class

''' <summary>Known type of the INSi contracts (SOAP envelope); no member of it is read or written here.</summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.xmlsoap.org/soap/envelope/")>  _
Public Class Envelope
End Class

''' <summary>Known type of the INSi contracts (XML encryption); no member of it is read or written here.</summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2001/04/xmlenc#")>  _
Public Class AgreementMethodType
End Class

''' <summary>Known type of the INSi contracts (XML encryption); no member of it is read or written here.</summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2001/04/xmlenc#")>  _
Public Class EncryptedType
End Class

''' <summary>
''' With IsWrapped False, the single body member is written straight under the SOAP Body with no
''' wrapper element named after this class. Each field marked MessageHeader becomes its own SOAP
''' header in the namespace given. The same four headers, Security, ContexteLPS, MessageID and
''' ContexteBAM, recur in both rechercher requests below, so whatever fills them can serve all three
''' operations.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class verifierInsAvecTraitsIdentite
    
    ''' <summary>
    ''' Carries the security header in the security-extension namespace. Its content is built by the
    ''' caller before the call, not here.
    ''' </summary>
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
    Public Security As SecurityHeaderType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public ContexteLPS As ContexteLPS
    
    ''' <summary>
    ''' Addressing MessageID header typed AttributedURIType. It is filled per request by the caller.
    ''' </summary>
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Public MessageID As AttributedURIType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public ContexteBAM As ContexteBAM
    
    ''' <summary>
    ''' No element name is given, so the body element is named after the field, RequeteUnitaire.
    ''' Both attributes give the same namespace, so the element gets that namespace whichever
    ''' serializer formats the body.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire")>  _
    Public RequeteUnitaire As Requete
End Class

''' <summary>
''' The answer to verifierInsAvecTraitsIdentite declares no headers, only one body element,
''' ResultatUnitaire of type Resultat.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class verifierInsAvecTraitsIdentiteResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REPUnitaire", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REPUnitaire")>  _
    Public ResultatUnitaire As Resultat
End Class

''' <summary>
''' Carte Vitale lookup request: the same four headers as the verification request, with a
''' Beneficiaire1 as the body.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class rechercherInsAvecCarteVitale
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
    Public Security As SecurityHeaderType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public ContexteLPS As ContexteLPS
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Public MessageID As AttributedURIType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public ContexteBAM As ContexteBAM
    
    ''' <summary>
    ''' The element is named RECVITALE after the field. Its content type is Beneficiaire1, whose
    ''' XmlType renames it to Beneficiaire in its namespace.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiRecVit", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/INSiRecVit")>  _
    Public RECVITALE As Beneficiaire1
End Class

''' <summary>
''' Answer to the Carte Vitale lookup: one body element, RESULTAT.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class rechercherInsAvecCarteVitaleResponse
    
    ''' <summary>
    ''' This body member uses the same Resultat type and namespace as the answer to
    ''' rechercherInsAvecTraitsIdentite. Code that reads a Resultat can therefore serve both
    ''' ICIRService operations.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
    Public RESULTAT As Resultat
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class rechercherInsAvecTraitsIdentite
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
    Public Security As SecurityHeaderType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public ContexteLPS As ContexteLPS
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Public MessageID As AttributedURIType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public ContexteBAM As ContexteBAM
    
    ''' <summary>
    ''' The identity-traits lookup sends its search data as a TraitsDIdentite under the element name
    ''' RECSANSVITALE.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiRecSans", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/INSiRecSans")>  _
    Public RECSANSVITALE As TraitsDIdentite
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class rechercherInsAvecTraitsIdentiteResponse
    
    ''' <summary>
    ''' Same element name, namespace and type as the Carte Vitale answer.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
    Public RESULTAT As Resultat
End Class

''' <summary>Client of IDIRService, as the generated clients of the other copies; the caller sets the endpoint.</summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DIRServiceClient
    Inherits System.ServiceModel.ClientBase(Of IDIRService)
    Implements IDIRService
    
    ''' <summary>
    ''' The parameterless form makes ClientBase look up the endpoint for IDIRService in the
    ''' application configuration. It throws if that configuration has no endpoint, or more than
    ''' one, for the contract.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' This form takes the binding and address directly, so no configuration file is read. The
    ''' caller chooses transport and security through the binding passed in.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    Public Function verifierInsAvecTraitsIdentite(ByVal request As verifierInsAvecTraitsIdentite) As verifierInsAvecTraitsIdentiteResponse Implements IDIRService.verifierInsAvecTraitsIdentite
        ' Each call goes through the ClientBase channel, which is opened on first use. After a
        ' communication fault the channel is faulted and later calls on this client fail, so a new
        ' client must be made.
        Return MyBase.Channel.verifierInsAvecTraitsIdentite(request)
    End Function
    
    Public Function verifierInsAvecTraitsIdentiteAsync(ByVal request As verifierInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of verifierInsAvecTraitsIdentiteResponse) Implements IDIRService.verifierInsAvecTraitsIdentiteAsync
        ' Returns the channel's task without awaiting it. Transport or SOAP faults therefore
        ' surface only when the caller awaits or reads the task.
        Return MyBase.Channel.verifierInsAvecTraitsIdentiteAsync(request)
    End Function
End Class

''' <summary>Client of ICIRService, as the generated clients of the other copies; the caller sets the endpoint.</summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class CIRServiceClient
    Inherits System.ServiceModel.ClientBase(Of ICIRService)
    Implements ICIRService
    
    ''' <summary>
    ''' Reads the ICIRService endpoint from configuration, with the same one-endpoint rule as
    ''' DIRServiceClient.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Explicit binding and address, with no configuration lookup.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Synchronous Carte Vitale lookup. It blocks until the reply is read or the binding's send
    ''' timeout ends.
    ''' </summary>
    Public Function rechercherInsAvecCarteVitale(ByVal request As rechercherInsAvecCarteVitale) As rechercherInsAvecCarteVitaleResponse Implements ICIRService.rechercherInsAvecCarteVitale
        Return MyBase.Channel.rechercherInsAvecCarteVitale(request)
    End Function
    
    ''' <summary>
    ''' Asynchronous form of the same lookup. Errors come back through the task.
    ''' </summary>
    Public Function rechercherInsAvecCarteVitaleAsync(ByVal request As rechercherInsAvecCarteVitale) As System.Threading.Tasks.Task(Of rechercherInsAvecCarteVitaleResponse) Implements ICIRService.rechercherInsAvecCarteVitaleAsync
        Return MyBase.Channel.rechercherInsAvecCarteVitaleAsync(request)
    End Function
    
    ''' <summary>
    ''' Synchronous identity-traits lookup on the same channel as the Carte Vitale lookup. A fault
    ''' in either operation affects both, because they share that channel.
    ''' </summary>
    Public Function rechercherInsAvecTraitsIdentite(ByVal request As rechercherInsAvecTraitsIdentite) As rechercherInsAvecTraitsIdentiteResponse Implements ICIRService.rechercherInsAvecTraitsIdentite
        Return MyBase.Channel.rechercherInsAvecTraitsIdentite(request)
    End Function
    
    ''' <summary>
    ''' Asynchronous identity-traits lookup. Its result arrives in the same Resultat layout as the
    ''' synchronous form.
    ''' </summary>
    Public Function rechercherInsAvecTraitsIdentiteAsync(ByVal request As rechercherInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of rechercherInsAvecTraitsIdentiteResponse) Implements ICIRService.rechercherInsAvecTraitsIdentiteAsync
        Return MyBase.Channel.rechercherInsAvecTraitsIdentiteAsync(request)
    End Function
End Class
