' Defines the request and response shapes for one SOAP operation, together with a WCF client that
' sends it. A caller puts a Matricule and an OID string into an IdentifiantNationalSante, pairs
' that with a TraitsDIdentite inside an Individu, and wraps the Individu in a Requete. The Requete
' and four header values then go to DIRServiceClient, which packs them into a
' verifierInsAvecTraitsIdentite message object and sends it through the ClientBase channel. The
' synchronous call returns only the Resultat body of the reply, while the asynchronous call
' returns the whole response object. The data classes raise PropertyChanged on every set, and the
' two message classes expose plain public fields.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Diagnostics
Imports System.ServiceModel


Namespace ServiceIDIR
    
    ''' <summary>
    ''' IdentifiantNationalSante, Matricule and TraitsDIdentite share this XML namespace, while
    ''' Individu and Requete use another, so a single request mixes element namespaces, and a type
    ''' moved between groups changes its qualified element names.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/MRA/INSSansDates")>  _
    Public Class IdentifiantNationalSante
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds a reference to a nested object that is Nothing until assigned; XmlSerializer
        ''' writes no IdIndividu element when it is Nothing.
        ''' </summary>
        Private idIndividuField As Matricule
        
        Private oIDField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdIndividu() As Matricule
            Get
                Return Me.idIndividuField
            End Get
            Set
                ' The reference is stored as given: replacing the Matricule raises IdIndividu
                ' here, but editing a field of the Matricule already held raises PropertyChanged
                ' only on that Matricule.
                Me.idIndividuField = value
                Me.RaisePropertyChanged("IdIndividu")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property OID() As String
            Get
                Return Me.oIDField
            End Get
            Set
                Me.oIDField = value
                Me.RaisePropertyChanged("OID")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so filling in a request before any
        ''' binding exists raises no error.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/MRA/INSSansDates")>  _
    Public Class Matricule
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' All three parts are strings with no length or digit check, so NumIdentifiant and Cle are
        ''' sent exactly as set, leading zeros included.
        ''' </summary>
        Private numIdentifiantField As String
        
        Private cleField As String
        
        Private typeMatriculeField As String
        
        ''' <summary>
        ''' Order 0 to 2 fixes the element sequence NumIdentifiant, Cle, TypeMatricule in the XML
        ''' whatever order the properties are set in.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NumIdentifiant() As String
            Get
                Return Me.numIdentifiantField
            End Get
            Set
                Me.numIdentifiantField = value
                Me.RaisePropertyChanged("NumIdentifiant")
            End Set
        End Property
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property TypeMatricule() As String
            Get
                Return Me.typeMatriculeField
            End Get
            Set
                Me.typeMatriculeField = value
                Me.RaisePropertyChanged("TypeMatricule")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/MRA/INSSansDates")>  _
    Public Class TraitsDIdentite
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The six identity traits are strings, and any trait left as Nothing is omitted from the
        ''' XML rather than sent empty.
        ''' </summary>
        Private nomNaissanceField As String
        
        Private prenomField As String
        
        Private listePrenomField As String
        
        Private sexeField As String
        
        Private dateNaissanceField As String
        
        Private lieuNaissanceField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NomNaissance() As String
            Get
                Return Me.nomNaissanceField
            End Get
            Set
                Me.nomNaissanceField = value
                Me.RaisePropertyChanged("NomNaissance")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Prenom() As String
            Get
                Return Me.prenomField
            End Get
            Set
                Me.prenomField = value
                Me.RaisePropertyChanged("Prenom")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ListePrenom() As String
            Get
                Return Me.listePrenomField
            End Get
            Set
                Me.listePrenomField = value
                Me.RaisePropertyChanged("ListePrenom")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Sexe() As String
            Get
                Return Me.sexeField
            End Get
            Set
                Me.sexeField = value
                Me.RaisePropertyChanged("Sexe")
            End Set
        End Property
        
        ''' <summary>
        ''' DateNaissance is a String, so no date parsing or format check happens here; whatever
        ''' text is assigned is written unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DateNaissance() As String
            Get
                Return Me.dateNaissanceField
            End Get
            Set
                Me.dateNaissanceField = value
                Me.RaisePropertyChanged("DateNaissance")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property LieuNaissance() As String
            Get
                Return Me.lieuNaissanceField
            End Get
            Set
                Me.lieuNaissanceField = value
                Me.RaisePropertyChanged("LieuNaissance")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire")>  _
    Public Class Individu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' An Individu combines the identifier and the identity traits; either may be Nothing, in
        ''' which case its element is left out.
        ''' </summary>
        Private iNSFourniField As IdentifiantNationalSante
        
        Private traitsIdentiteIndividuField As TraitsDIdentite
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property INSFourni() As IdentifiantNationalSante
            Get
                Return Me.iNSFourniField
            End Get
            Set
                Me.iNSFourniField = value
                Me.RaisePropertyChanged("INSFourni")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property TraitsIdentiteIndividu() As TraitsDIdentite
            Get
                Return Me.traitsIdentiteIndividuField
            End Get
            Set
                Me.traitsIdentiteIndividuField = value
                Me.RaisePropertyChanged("TraitsIdentiteIndividu")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire")>  _
    Public Class Requete
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Requete holds exactly one Individu, and that is the single object the operation sends in
        ''' its body.
        ''' </summary>
        Private individuVerifieField As Individu
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IndividuVerifie() As Individu
            Get
                Return Me.individuVerifieField
            End Get
            Set
                Me.individuVerifieField = value
                Me.RaisePropertyChanged("IndividuVerifie")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' IsWrapped false puts the body member directly into the SOAP body, with no wrapper element
    ''' named after the operation, while each MessageHeader field becomes a separate SOAP header in
    ''' its own namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class verifierInsAvecTraitsIdentite
        
        ''' <summary>
        ''' The namespace literal is joined across a line continuation with the &amp; operator, so
        ''' the two halves make one string and must stay joined; each array entry is written as an
        ''' Assertion element inside the Security header.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xs"& _
            "d"),  _
         System.Xml.Serialization.XmlArrayItemAttribute("Assertion", [Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion", IsNullable:=false)>  _
        Public Security() As AssertionType
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
        Public ContexteLPS As ContexteLPS
        
        ''' <summary>
        ''' MessageID is sent as a WS-Addressing header of type AttributedURIType.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
        Public MessageID As AttributedURIType
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
        Public ContexteBAM As ContexteBAM
        
        ''' <summary>
        ''' RequeteUnitaire is the only body member, so the Order value 0 does not change the body
        ''' layout.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire", Order:=0)>  _
        Public RequeteUnitaire As Requete
        
        ''' <summary>
        ''' Leaves every header and body field Nothing, so the caller assigns each one afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Copies the five references as given, with no checks, so Nothing is accepted for any of
        ''' them.
        ''' </summary>
        Public Sub New(ByVal Security() As AssertionType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal RequeteUnitaire As Requete)
            MyBase.New
            Me.Security = Security
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.ContexteBAM = ContexteBAM
            Me.RequeteUnitaire = RequeteUnitaire
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class verifierInsAvecTraitsIdentiteResponse
        
        ''' <summary>
        ''' The reply carries no header members; its body element is read from a namespace different
        ''' from the request's.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REPUnitaire", Order:=0)>  _
        Public ResultatUnitaire As Resultat
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal ResultatUnitaire As Resultat)
            MyBase.New
            Me.ResultatUnitaire = ResultatUnitaire
        End Sub
    End Class
    
    ''' <summary>
    ''' ClientBase creates the inner channel on the first access to Channel; after a fault, the
    ''' instance has to be aborted and a new client created, because a faulted channel accepts no
    ''' further calls.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DIRServiceClient
        Inherits System.ServiceModel.ClientBase(Of Teleservices.ServiceIDIR.IDIRService)
        Implements Teleservices.ServiceIDIR.IDIRService
        
        ''' <summary>
        ''' Reads the single endpoint configured for IDIRService and throws
        ''' InvalidOperationException when the configuration has none or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint from configuration when more than one is defined for the
        ''' contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding from the named endpoint but sends to the address given here.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration entry, since binding and address are both supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' This is the interface implementation that the other synchronous overload calls, and it
        ''' passes the message object to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function verifierInsAvecTraitsIdentite(ByVal request As Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentite) As Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentiteResponse Implements Teleservices.ServiceIDIR.IDIRService.verifierInsAvecTraitsIdentite
            Return MyBase.Channel.verifierInsAvecTraitsIdentite(request)
        End Function
        
        ''' <summary>
        ''' Builds the message object from the separate values, sends it, and returns only its
        ''' Resultat, so a caller never handles the message classes directly.
        ''' </summary>
        Public Function verifierInsAvecTraitsIdentite(ByVal Security() As AssertionType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal RequeteUnitaire As Requete) As Resultat
            Dim inValue As New Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentite()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.ContexteBAM = ContexteBAM
            inValue.RequeteUnitaire = RequeteUnitaire
            ' The cast routes the call through the interface implementation above, so both
            ' synchronous overloads send through one point.
            Dim retVal As Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentiteResponse = CType(Me,Teleservices.ServiceIDIR.IDIRService).verifierInsAvecTraitsIdentite(inValue)
            Return retVal.ResultatUnitaire
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function verifierInsAvecTraitsIdentiteAsync(ByVal request As Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentiteResponse) Implements Teleservices.ServiceIDIR.IDIRService.verifierInsAvecTraitsIdentiteAsync
            ' Returns the channel's task directly, so the request is sent through the same channel
            ' state as the synchronous path.
            Return MyBase.Channel.verifierInsAvecTraitsIdentiteAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous overload, this returns the whole response, so the caller must
        ''' read ResultatUnitaire after awaiting the task.
        ''' </summary>
        Public Function verifierInsAvecTraitsIdentiteAsync(ByVal Security() As AssertionType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal RequeteUnitaire As Requete) As System.Threading.Tasks.Task(Of verifierInsAvecTraitsIdentiteResponse)
            Dim inValue As New Teleservices.ServiceIDIR.verifierInsAvecTraitsIdentite()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.ContexteBAM = ContexteBAM
            inValue.RequeteUnitaire = RequeteUnitaire
            Return CType(Me,Teleservices.ServiceIDIR.IDIRService).verifierInsAvecTraitsIdentiteAsync(inValue)
        End Function
    End Class
End Namespace
