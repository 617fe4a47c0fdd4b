' Defines the data shapes and the client proxy for a single SOAP operation,
' verifierInsAvecTraitsIdentite, called through WCF. A caller fills a Requete holding an Individu,
' which pairs an IdentifiantNationalSante (built on a Matricule) with a TraitsDIdentite. It passes
' that Requete, with four header values, to DIRServiceClient. The client wraps everything in a
' verifierInsAvecTraitsIdentite message, sends it over the ClientBase channel and reads back a
' verifierInsAvecTraitsIdentiteResponse whose Resultat carries a timestamp, a CompteRendu, a Fault
' and an identifier. Every data class keeps its values in private fields and raises
' PropertyChanged on each set, and XmlSerializer attributes fix its XML element order and
' namespace.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace ServiceIDR
    
    ''' <summary>
    ''' Report block inside a Resultat: a string type, a CrExec body and an optional time estimate,
    ''' serialized in that order under its own XML namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/MRA/CommunLot")>  _
    Public Class CompteRendu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private typeCRField As String
        
        Private crField As CrExec
        
        ''' <summary>
        ''' Date is a value type and can never be Nothing; an unset estimate reads as Date.MinValue,
        ''' so presence has to be tracked separately in estimDelaiFieldSpecified.
        ''' </summary>
        Private estimDelaiField As Date
        
        Private estimDelaiFieldSpecified As Boolean
        
        ''' <summary>
        ''' Order values set the XML element sequence; XmlSerializer writes and expects TypeCR, then
        ''' CR, then EstimDelai, so renumbering changes the wire format.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property TypeCR() As String
            Get
                Return Me.typeCRField
            End Get
            Set
                Me.typeCRField = value
                Me.RaisePropertyChanged("TypeCR")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CR() As CrExec
            Get
                Return Me.crField
            End Get
            Set
                Me.crField = value
                Me.RaisePropertyChanged("CR")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType "time" makes XmlSerializer write only the time-of-day part of the Date; any
        ''' date part set here is not carried in the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="time", Order:=2)>  _
        Public Property EstimDelai() As Date
            Get
                Return Me.estimDelaiField
            End Get
            Set
                Me.estimDelaiField = value
                Me.RaisePropertyChanged("EstimDelai")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer's Specified convention: EstimDelai is written only when this is True, and
        ''' it is set to True on read when the element is present. Setting EstimDelai alone does not
        ''' flip it, so a caller who forgets it sends no estimate at all.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstimDelaiSpecified() As Boolean
            Get
                Return Me.estimDelaiFieldSpecified
            End Get
            Set
                Me.estimDelaiFieldSpecified = value
                Me.RaisePropertyChanged("EstimDelaiSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every property setter in this class; with no handlers attached, VB's
        ''' RaiseEvent does nothing, so setters never fail for lack of listeners.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Fires on every assignment without comparing old and new values. Setting TypeCR to the
        ''' same string twice raises two events, so handlers must tolerate repeats. Protected so a
        ''' derived class can raise it for its own members.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Per-request outcome returned in the response body: an optional timestamp, a CompteRendu, a
    ''' Fault and an IdentifiantNationalSante, in that XML order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REPUnitaire")>  _
    Public Class Resultat
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private horodatageRepField As Date
        
        Private horodatageRepFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nothing here makes CrUnitaire and SiSoapFaultUnitaire exclusive or required. Either may
        ''' be Nothing after deserialization, so callers must test both.
        ''' </summary>
        Private crUnitaireField As CompteRendu
        
        Private siSoapFaultUnitaireField As Fault
        
        ''' <summary>
        ''' The same IdentifiantNationalSante type used for Individu.INSFourni on the request side,
        ''' so one identifier object can be compared or reused across request and response.
        ''' </summary>
        Private individuReqField As IdentifiantNationalSante
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property HorodatageRep() As Date
            Get
                Return Me.horodatageRepField
            End Get
            Set
                Me.horodatageRepField = value
                Me.RaisePropertyChanged("HorodatageRep")
            End Set
        End Property
        
        ''' <summary>
        ''' Same convention as EstimDelaiSpecified: HorodatageRep reaches the XML only when this
        ''' flag is True, and reading a message that contains the element sets it.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HorodatageRepSpecified() As Boolean
            Get
                Return Me.horodatageRepFieldSpecified
            End Get
            Set
                Me.horodatageRepFieldSpecified = value
                Me.RaisePropertyChanged("HorodatageRepSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CrUnitaire() As CompteRendu
            Get
                Return Me.crUnitaireField
            End Get
            Set
                Me.crUnitaireField = value
                Me.RaisePropertyChanged("CrUnitaire")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property SiSoapFaultUnitaire() As Fault
            Get
                Return Me.siSoapFaultUnitaireField
            End Get
            Set
                Me.siSoapFaultUnitaireField = value
                Me.RaisePropertyChanged("SiSoapFaultUnitaire")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property IndividuReq() As IdentifiantNationalSante
            Get
                Return Me.individuReqField
            End Get
            Set
                Me.individuReqField = value
                Me.RaisePropertyChanged("IndividuReq")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Identifier made of a Matricule and an OID string. Both are optional reference members,
    ''' written in that order when not Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/MRA/INSSansDates")>  _
    Public Class IdentifiantNationalSante
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idIndividuField As Matricule
        
        Private oIDField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdIndividu() As Matricule
            Get
                Return Me.idIndividuField
            End Get
            Set
                Me.idIndividuField = value
                Me.RaisePropertyChanged("IdIndividu")
            End Set
        End Property
        
        ''' <summary>
        ''' OID is held as a plain string; no format check happens here, and whatever the caller
        ''' assigns is serialized verbatim.
        ''' </summary>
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Three plain strings written in order. NumIdentifiant, Cle and TypeMatricule are not
    ''' validated or cross-checked here, so any consistency between them is the caller's or the
    ''' service's job.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/MRA/INSSansDates")>  _
    Public Class Matricule
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numIdentifiantField As String
        
        Private cleField As String
        
        Private typeMatriculeField As String
        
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
    
    ''' <summary>
    ''' Identity traits sent alongside an identifier; all six members are strings serialized in
    ''' declaration order, and any that are Nothing are left out of the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/MRA/INSSansDates")>  _
    Public Class TraitsDIdentite
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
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
        ''' Kept as a String rather than a Date, so no date parsing or formatting happens in this
        ''' class; the text assigned is exactly what goes on the wire.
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
    
    ''' <summary>
    ''' Person under check: an IdentifiantNationalSante plus a TraitsDIdentite. Both are optional in
    ''' this class, and nothing forces them to describe the same person.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire")>  _
    Public Class Individu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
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
    
    ''' <summary>
    ''' Request body root holding one Individu. Its XML namespace must match the namespace on
    ''' verifierInsAvecTraitsIdentite.RequeteUnitaire for the body to serialize under the expected
    ''' element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire")>  _
    Public Class Requete
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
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
    ''' WCF message contract for the outgoing call. IsWrapped false puts RequeteUnitaire straight
    ''' into the SOAP body with no operation wrapper element, and the four header fields become
    ''' separate SOAP headers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class verifierInsAvecTraitsIdentite
        
        ''' <summary>
        ''' Sent as one Security header whose children are Assertion elements, one per array entry,
        ''' under the namespace given on XmlArrayItem.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.x"& _ 
            "sd"),  _
         System.Xml.Serialization.XmlArrayItemAttribute("Assertion", [Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion", IsNullable:=false)>  _
        Public Security() As AssertionType
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
        Public ContexteLPS As ContexteLPS
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
        Public MessageID As AttributedURIType
        
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
        Public ContexteBAM As ContexteBAM
        
        ''' <summary>
        ''' The only body member, so the SOAP body carries just the serialized Requete.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiLot2/REQueteUnitaire", Order:=0)>  _
        Public RequeteUnitaire As Requete
        
        ''' <summary>
        ''' Leaves every field Nothing, so a caller can fill the headers and body one by one before
        ''' sending.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns each argument to its public field; nothing is checked, so Nothing arguments
        ''' simply leave that header or body part empty.
        ''' </summary>
        Public Sub New( _
                    ByVal Security() As AssertionType,  _
                    ByVal ContexteLPS As ContexteLPS,  _
                    ByVal MessageID As AttributedURIType,  _
                    ByVal ContexteBAM As ContexteBAM,  _
                    ByVal RequeteUnitaire As Requete)
            MyBase.New
            Me.Security = Security
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.ContexteBAM = ContexteBAM
            Me.RequeteUnitaire = RequeteUnitaire
        End Sub
    End Class
    
    ''' <summary>
    ''' Unwrapped response contract: the SOAP body is read directly into ResultatUnitaire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class verifierInsAvecTraitsIdentiteResponse
        
        ''' <summary>
        ''' Namespace must match the response body element; if it differs, deserialization leaves
        ''' ResultatUnitaire as Nothing rather than failing.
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
    ''' WCF proxy for IDIRService. Each call goes through ClientBase's Channel, and the connection
    ''' rules come from the binding and endpoint chosen in the constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DIRServiceClient
        Inherits System.ServiceModel.ClientBase(Of IDIRService)
        Implements IDIRService
        
        ''' <summary>
        ''' Uses the single client endpoint in the application configuration that targets
        ''' IDIRService.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks a named endpoint from configuration, for when more than one is defined for this
        ''' contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviors from the named configuration entry but sends to
        ''' remoteAddress instead of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client with no configuration file entry, entirely from the given binding and
        ''' address.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Message-contract form: the caller supplies the fully built request and receives the
        ''' whole response object.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function verifierInsAvecTraitsIdentite(ByVal request As verifierInsAvecTraitsIdentite) As verifierInsAvecTraitsIdentiteResponse Implements IDIRService.verifierInsAvecTraitsIdentite
            ' ClientBase.Channel hands back the proxy channel, which opens on first use if the
            ' client has not been opened explicitly.
            Return MyBase.Channel.verifierInsAvecTraitsIdentite(request)
        End Function
        
        ''' <summary>
        ''' Convenience form that spreads the message fields into parameters and returns only the
        ''' Resultat, hiding the message contract types from the caller.
        ''' </summary>
        Public Function verifierInsAvecTraitsIdentite(ByVal Security() As AssertionType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal RequeteUnitaire As Requete) As Resultat
            ' A fresh message per call, so header values from one call never carry over to the
            ' next.
            Dim inValue As verifierInsAvecTraitsIdentite = New verifierInsAvecTraitsIdentite()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.ContexteBAM = ContexteBAM
            inValue.RequeteUnitaire = RequeteUnitaire
            ' Casting Me to IDIRService routes the call to the interface implementation above, so
            ' both overloads share the same channel path.
            Dim retVal As verifierInsAvecTraitsIdentiteResponse = CType(Me,IDIRService).verifierInsAvecTraitsIdentite(inValue)
            ' Returned as is; if the response body did not map to a Resultat this is Nothing, and
            ' callers must check before reading it.
            Return retVal.ResultatUnitaire
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function verifierInsAvecTraitsIdentiteAsync(ByVal request As verifierInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of verifierInsAvecTraitsIdentiteResponse) Implements IDIRService.verifierInsAvecTraitsIdentiteAsync
            Return MyBase.Channel.verifierInsAvecTraitsIdentiteAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous convenience overload, this returns a task of the full response,
        ''' so callers read ResultatUnitaire themselves after awaiting.
        ''' </summary>
        Public Function verifierInsAvecTraitsIdentiteAsync(ByVal Security() As AssertionType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal RequeteUnitaire As Requete) As System.Threading.Tasks.Task(Of verifierInsAvecTraitsIdentiteResponse)
            ' Built exactly like the synchronous path, so the same header and body values reach
            ' the service either way.
            Dim inValue As verifierInsAvecTraitsIdentite = New verifierInsAvecTraitsIdentite()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.ContexteBAM = ContexteBAM
            inValue.RequeteUnitaire = RequeteUnitaire
            ' Returns the channel's task without awaiting, so faults and communication errors
            ' surface when the caller awaits it rather than here.
            Return CType(Me,IDIRService).verifierInsAvecTraitsIdentiteAsync(inValue)
        End Function
    End Class
End Namespace
