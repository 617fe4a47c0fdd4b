' Holds the serializable result records and the WCF client for a search operation. A caller builds
' an InputData and passes it to R01ServicesPortClient.search. That method wraps it in a
' searchRequest message, sends it through the ClientBase channel, and returns the OutputData
' unwrapped from the searchResponse. searchAsync does the same wrapping but returns a task that
' still holds the wrapped response. OutputData carries reponse, etat_demande and a resultats
' array, while Typage and Adressage are further string-only records; all of them notify
' PropertyChanged after each assignment.
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace ServiceAnnuaireTest
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class OutputData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' No member in this namespace sets Order. XmlSerializer requires either all or none of a
        ''' type's serialized members to set it, so a property added here must also go without
        ''' Order, or every existing member must gain one.
        ''' </summary>
        Private reponseField As Reponse
        
        ''' <summary>
        ''' Both reponse and etat_demande are nillable, so a Nothing value is written as an element
        ''' marked xsi:nil rather than left out.
        ''' </summary>
        Private etat_demandeField As EtatDemande
        
        ''' <summary>
        ''' XmlArray and XmlArrayItem make this serialize as a resultats wrapper element whose
        ''' children are each named item. The wrapper itself may be nil, but entries are not marked
        ''' nullable, so a Nothing entry is not written as a nil item.
        ''' </summary>
        Private resultatsField() As Resultat
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property reponse() As Reponse
            Get
                Return Me.reponseField
            End Get
            Set
                Me.reponseField = value
                Me.RaisePropertyChanged("reponse")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property etat_demande() As EtatDemande
            Get
                Return Me.etat_demandeField
            End Get
            Set
                Me.etat_demandeField = value
                Me.RaisePropertyChanged("etat_demande")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property resultats() As Resultat()
            Get
                Return Me.resultatsField
            End Get
            Set
                Me.resultatsField = value
                Me.RaisePropertyChanged("resultats")
            End Set
        End Property
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class Typage
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Uses the same layout as resultats in OutputData: a nillable type_adresse wrapper holding
        ''' plain string children, each named item.
        ''' </summary>
        Private type_adresseField() As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property type_adresse() As String()
            Get
                Return Me.type_adresseField
            End Get
            Set
                Me.type_adresseField = value
                Me.RaisePropertyChanged("type_adresse")
            End Set
        End Property
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class Adressage
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' All seven fields are plain strings without IsNullable. A Nothing value is simply omitted
        ''' from the XML, and on reading, a missing element leaves its field Nothing.
        ''' </summary>
        Private numero_amcField As String
        
        Private code_type_conventionField As String
        
        Private code_csrField As String
        
        Private domaine_conventionnelField As String
        
        Private code_serviceField As String
        
        Private code_norme_serviceField As String
        
        Private version_norme_serviceField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property numero_amc() As String
            Get
                Return Me.numero_amcField
            End Get
            Set
                Me.numero_amcField = value
                Me.RaisePropertyChanged("numero_amc")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_type_convention() As String
            Get
                Return Me.code_type_conventionField
            End Get
            Set
                Me.code_type_conventionField = value
                Me.RaisePropertyChanged("code_type_convention")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_csr() As String
            Get
                Return Me.code_csrField
            End Get
            Set
                Me.code_csrField = value
                Me.RaisePropertyChanged("code_csr")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property domaine_conventionnel() As String
            Get
                Return Me.domaine_conventionnelField
            End Get
            Set
                Me.domaine_conventionnelField = value
                Me.RaisePropertyChanged("domaine_conventionnel")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_service() As String
            Get
                Return Me.code_serviceField
            End Get
            Set
                Me.code_serviceField = value
                Me.RaisePropertyChanged("code_service")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_norme_service() As String
            Get
                Return Me.code_norme_serviceField
            End Get
            Set
                Me.code_norme_serviceField = value
                Me.RaisePropertyChanged("code_norme_service")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property version_norme_service() As String
            Get
                Return Me.version_norme_serviceField
            End Get
            Set
                Me.version_norme_serviceField = value
                Me.RaisePropertyChanged("version_norme_service")
            End Set
        End Property
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="search", WrapperNamespace:="https://ws.test.annuaireamc.fr/", IsWrapped:=true)>  _
    Public Class searchRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="https://ws.test.annuaireamc.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public paramsObj As InputData
        
        '''<remarks/>
        Public Sub New()
            ' Because IsWrapped is set, the message body is a single search element in the service
            ' namespace, with paramsObj as its unqualified child. This constructor leaves
            ' paramsObj Nothing; search and searchAsync use it and assign paramsObj immediately
            ' afterwards.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal paramsObj As InputData)
            MyBase.New
            ' Stores the caller's InputData reference without copying it, so changes made to that
            ' object before the send are what gets serialized.
            Me.paramsObj = paramsObj
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="searchResponse", WrapperNamespace:="https://ws.test.annuaireamc.fr/", IsWrapped:=true)>  _
    Public Class searchResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="https://ws.test.annuaireamc.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public searchResult As OutputData
        
        '''<remarks/>
        Public Sub New()
            ' Mirrors searchRequest: the reply body is read from a searchResponse wrapper element,
            ' and its searchResult child becomes the OutputData. If that child is absent,
            ' searchResult stays Nothing.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal searchResult As OutputData)
            MyBase.New
            Me.searchResult = searchResult
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class R01ServicesPortClient
        Inherits System.ServiceModel.ClientBase(Of Teleservices.ServiceAnnuaireTest.R01ServicesPort)
        Implements Teleservices.ServiceAnnuaireTest.R01ServicesPort
        
        '''<remarks/>
        Public Sub New()
            ' Takes the endpoint for this contract from the application configuration. ClientBase
            ' throws if the configuration holds no endpoint for the contract, or more than one.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal endpointConfigurationName As String)
            ' Selects one named endpoint element from the configuration, which lets several
            ' endpoints for the same contract exist side by side.
            MyBase.New(endpointConfigurationName)
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            ' Uses the named configuration but sends to remoteAddress instead of the configured
            ' address. The string must parse as an absolute URI, or construction fails.
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' Reads nothing from the configuration file: both the binding and the address come
            ' from the caller.
            MyBase.New(binding, remoteAddress)
        End Sub
        
        '''<remarks/>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceAnnuaireTest_R01ServicesPort_search(ByVal request As searchRequest) As searchResponse Implements Teleservices.ServiceAnnuaireTest.R01ServicesPort.search
            ' Explicit implementation of the contract's search, hidden from ordinary IntelliSense
            ' by EditorBrowsable Advanced. It passes the wrapped request to the channel that
            ' ClientBase builds for the chosen endpoint, which serializes the request, sends it
            ' and deserializes the reply. Communication failures and SOAP faults surface as
            ' exceptions from this call and are not caught here.
            Return MyBase.Channel.search(request)
        End Function
        
        '''<remarks/>
        Public Function search(ByVal paramsObj As InputData) As OutputData
            ' Builds the message wrapper here, because callers work with InputData and OutputData
            ' while the channel accepts only the message types.
            Dim inValue As searchRequest = New searchRequest
            inValue.paramsObj = paramsObj
            ' Casting to R01ServicesPort routes the call through the interface implementation
            ' above. On this class, the public name search belongs to the unwrapped overload.
            Dim retVal As searchResponse = CType(Me,Teleservices.ServiceAnnuaireTest.R01ServicesPort).search(inValue)
            ' Unwraps the payload. When the reply lacked its searchResult element, this returns
            ' Nothing, so check it before reading reponse or resultats.
            Return retVal.searchResult
        End Function
        
        '''<remarks/>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceAnnuaireTest_R01ServicesPort_searchAsync(ByVal request As searchRequest) As System.Threading.Tasks.Task(Of searchResponse) Implements Teleservices.ServiceAnnuaireTest.R01ServicesPort.searchAsync
            ' Returns the channel's task directly. The task completes with the wrapped response,
            ' or faults with the communication or SOAP exception.
            Return MyBase.Channel.searchAsync(request)
        End Function
        
        '''<remarks/>
        Public Function searchAsync(ByVal paramsObj As InputData) As System.Threading.Tasks.Task(Of searchResponse)
            Dim inValue As searchRequest = New searchRequest
            inValue.paramsObj = paramsObj
            ' Unlike search, this does not unwrap the result: awaiting the task gives a
            ' searchResponse, and its searchResult field holds the OutputData.
            Return CType(Me,Teleservices.ServiceAnnuaireTest.R01ServicesPort).searchAsync(inValue)
        End Function
    End Class
End Namespace
