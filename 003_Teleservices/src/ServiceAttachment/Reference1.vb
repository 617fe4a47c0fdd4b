' Client-side proxy and message types for a SOAP attachment service that removes, uploads and
' downloads attachments. A caller builds an input object and passes it to the matching public
' method on AttachmentServiceClient. That method wraps the input in a message-contract class and
' calls itself through the AttachmentService interface. The interface member forwards the message
' to the channel that ClientBase manages, and the sync methods unwrap the response body. The data
' classes raise PropertyChanged from every setter, so UI bindings see each assignment.
Option Strict On
Option Explicit On


Namespace ServiceAttachment
    
    ''' <summary>
    ''' Request body for a download: three values that XmlSerializer writes as child elements in the
    ''' order given by each property's Order, inside the type namespace set here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class downloadAttachmentInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' A Nothing email is left out of the XML rather than sent as an empty element, because the
        ''' element is not marked nullable.
        ''' </summary>
        Private emailField As String
        
        ''' <summary>
        ''' Integer defaults to 0 and has no way to be marked absent, so a request built without
        ''' setting messageId sends 0.
        ''' </summary>
        Private messageIdField As Integer
        
        ''' <summary>
        ''' Like messageId, part is always serialized; an unset value goes out as 0.
        ''' </summary>
        Private partField As Integer
        
        ''' <summary>
        ''' Unqualified means the child element carries no namespace even though the type has one.
        ''' Order 0 to 2 fixes the sequence email, messageId, part, which the receiver's schema
        ''' relies on.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                ' The field is assigned before the event is raised, so a handler that reads the
                ' property sees the new value. The event fires on every set, even when the value
                ' is unchanged.
                Me.emailField = value
                Me.RaisePropertyChanged("email")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property messageId() As Integer
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
                Me.RaisePropertyChanged("messageId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property part() As Integer
            Get
                Return Me.partField
            End Get
            Set
                Me.partField = value
                Me.RaisePropertyChanged("part")
            End Set
        End Property
        
        ''' <summary>
        ''' Declared to satisfy INotifyPropertyChanged; subscribers are typically data bindings that
        ''' refresh when a named property changes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached. The name passed must match the
        ''' property name exactly, or bound controls will not refresh.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class downloadAttachmentOutput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the whole downloaded attachment in memory as one array.
        ''' </summary>
        Private fileField() As Byte
        
        ''' <summary>
        ''' base64Binary makes the serializer turn the bytes into base64 text on the wire and decode
        ''' them back on read. A 3-byte file becomes 4 characters.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", Order:=0)>  _
        Public Property file() As Byte()
            Get
                Return Me.fileField
            End Get
            Set
                ' Assigning an array stores the reference, not a copy, so later changes to the
                ' caller's array show through this property.
                Me.fileField = value
                Me.RaisePropertyChanged("file")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Message contract for the download request. IsWrapped false means no extra operation wrapper
    ''' element is added, so the SOAP body holds just the single element named below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class downloadAttachment
        
        ''' <summary>
        ''' IsNullable true writes a Nothing input as an element marked nil instead of leaving the
        ''' body empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="downloadAttachment", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public downloadAttachment1 As downloadAttachmentInput
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Lets the client build the message in one step around an existing input object.
        ''' </summary>
        Public Sub New(ByVal downloadAttachment1 As downloadAttachmentInput)
            MyBase.New
            Me.downloadAttachment1 = downloadAttachment1
        End Sub
    End Class
    
    ''' <summary>
    ''' Response message; the body holds one element whose content becomes downloadAttachmentOutput.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class downloadAttachmentResponse
        
        ''' <summary>
        ''' If the reply carries a nil element, this field is left Nothing, and the sync download
        ''' method then returns Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="downloadAttachmentResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public downloadAttachmentResponse1 As downloadAttachmentOutput
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal downloadAttachmentResponse1 As downloadAttachmentOutput)
            MyBase.New
            Me.downloadAttachmentResponse1 = downloadAttachmentResponse1
        End Sub
    End Class
    
    ''' <summary>
    ''' Typed proxy: ClientBase handles channel creation, opening and closing, and this class adds
    ''' one pair of methods per operation and per call style.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class AttachmentServiceClient
        Inherits System.ServiceModel.ClientBase(Of Teleservices.ServiceAttachment.AttachmentService)
        Implements Teleservices.ServiceAttachment.AttachmentService
        
        ''' <summary>
        ''' Reads binding and address from the application configuration for the AttachmentService
        ''' contract; construction fails if the configuration does not define a usable endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named configuration entry for the binding but replaces its address with
        ''' remoteAddress.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the endpoint entirely from code, so no configuration file entry is needed.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Interface implementation under a prefixed name so the public removeAttachment can take
        ''' the bare input type; it passes the message to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceAttachment_AttachmentService_removeAttachment(ByVal request As Teleservices.ServiceAttachment.removeAttachment) As Teleservices.ServiceAttachment.removeAttachmentResponse Implements Teleservices.ServiceAttachment.AttachmentService.removeAttachment
            Return MyBase.Channel.removeAttachment(request)
        End Function
        
        ''' <summary>
        ''' Wraps the input in a message and sends it. The response is received but not returned, so
        ''' the caller learns only that no exception was thrown. Service faults and transport errors
        ''' surface as exceptions.
        ''' </summary>
        Public Sub removeAttachment(ByVal removeAttachment1 As Teleservices.ServiceAttachment.removeAttachmentInput)
            Dim inValue As Teleservices.ServiceAttachment.removeAttachment = New Teleservices.ServiceAttachment.removeAttachment()
            inValue.removeAttachment1 = removeAttachment1
            ' The cast routes the call through the interface, which reaches the prefixed
            ' implementation above and from there the channel.
            Dim retVal As Teleservices.ServiceAttachment.removeAttachmentResponse = CType(Me, Teleservices.ServiceAttachment.AttachmentService).removeAttachment(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceAttachment_AttachmentService_removeAttachmentAsync(ByVal request As Teleservices.ServiceAttachment.removeAttachment) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.removeAttachmentResponse) Implements Teleservices.ServiceAttachment.AttachmentService.removeAttachmentAsync
            Return MyBase.Channel.removeAttachmentAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the sync method, this returns the whole response message, not its body.
        ''' </summary>
        Public Function removeAttachmentAsync(ByVal removeAttachment1 As Teleservices.ServiceAttachment.removeAttachmentInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.removeAttachmentResponse)
            Dim inValue As Teleservices.ServiceAttachment.removeAttachment = New Teleservices.ServiceAttachment.removeAttachment()
            inValue.removeAttachment1 = removeAttachment1
            Return CType(Me, Teleservices.ServiceAttachment.AttachmentService).removeAttachmentAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceAttachment_AttachmentService_uploadAttachment(ByVal request As Teleservices.ServiceAttachment.uploadAttachment) As Teleservices.ServiceAttachment.uploadAttachmentResponse Implements Teleservices.ServiceAttachment.AttachmentService.uploadAttachment
            Return MyBase.Channel.uploadAttachment(request)
        End Function
        
        ''' <summary>
        ''' Same wrapping as removeAttachment, but the body of the response message is handed back
        ''' to the caller.
        ''' </summary>
        Public Function uploadAttachment(ByVal uploadAttachment1 As Teleservices.ServiceAttachment.uploadAttachmentInput) As Teleservices.ServiceAttachment.uploadAttachmentOutput
            Dim inValue As Teleservices.ServiceAttachment.uploadAttachment = New Teleservices.ServiceAttachment.uploadAttachment()
            inValue.uploadAttachment1 = uploadAttachment1
            Dim retVal As Teleservices.ServiceAttachment.uploadAttachmentResponse = CType(Me, Teleservices.ServiceAttachment.AttachmentService).uploadAttachment(inValue)
            ' Returns Nothing when the reply body is nil.
            Return retVal.uploadAttachmentResponse1
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceAttachment_AttachmentService_uploadAttachmentAsync(ByVal request As Teleservices.ServiceAttachment.uploadAttachment) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.uploadAttachmentResponse) Implements Teleservices.ServiceAttachment.AttachmentService.uploadAttachmentAsync
            Return MyBase.Channel.uploadAttachmentAsync(request)
        End Function
        
        ''' <summary>
        ''' The task yields the response message, so awaiting callers must read
        ''' uploadAttachmentResponse1 themselves.
        ''' </summary>
        Public Function uploadAttachmentAsync(ByVal uploadAttachment1 As Teleservices.ServiceAttachment.uploadAttachmentInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.uploadAttachmentResponse)
            Dim inValue As Teleservices.ServiceAttachment.uploadAttachment = New Teleservices.ServiceAttachment.uploadAttachment()
            inValue.uploadAttachment1 = uploadAttachment1
            Return CType(Me, Teleservices.ServiceAttachment.AttachmentService).uploadAttachmentAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceAttachment_AttachmentService_downloadAttachment(ByVal request As Teleservices.ServiceAttachment.downloadAttachment) As Teleservices.ServiceAttachment.downloadAttachmentResponse Implements Teleservices.ServiceAttachment.AttachmentService.downloadAttachment
            ' Sends the request through the channel ClientBase created for the contract.
            Return MyBase.Channel.downloadAttachment(request)
        End Function
        
        ''' <summary>
        ''' Traced: an input with email, messageId 5 and part 1 is placed in downloadAttachment1,
        ''' sent, and the reply's downloadAttachmentOutput is returned. Its file property holds the
        ''' decoded bytes.
        ''' </summary>
        Public Function downloadAttachment(ByVal downloadAttachment1 As Teleservices.ServiceAttachment.downloadAttachmentInput) As Teleservices.ServiceAttachment.downloadAttachmentOutput
            Dim inValue As Teleservices.ServiceAttachment.downloadAttachment = New Teleservices.ServiceAttachment.downloadAttachment()
            inValue.downloadAttachment1 = downloadAttachment1
            Dim retVal As Teleservices.ServiceAttachment.downloadAttachmentResponse = CType(Me, Teleservices.ServiceAttachment.AttachmentService).downloadAttachment(inValue)
            Return retVal.downloadAttachmentResponse1
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceAttachment_AttachmentService_downloadAttachmentAsync(ByVal request As Teleservices.ServiceAttachment.downloadAttachment) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.downloadAttachmentResponse) Implements Teleservices.ServiceAttachment.AttachmentService.downloadAttachmentAsync
            Return MyBase.Channel.downloadAttachmentAsync(request)
        End Function
        
        ''' <summary>
        ''' The task yields downloadAttachmentResponse; the bytes are at
        ''' downloadAttachmentResponse1.file once the task finishes.
        ''' </summary>
        Public Function downloadAttachmentAsync(ByVal downloadAttachment1 As Teleservices.ServiceAttachment.downloadAttachmentInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceAttachment.downloadAttachmentResponse)
            Dim inValue As Teleservices.ServiceAttachment.downloadAttachment = New Teleservices.ServiceAttachment.downloadAttachment()
            inValue.downloadAttachment1 = downloadAttachment1
            Return CType(Me, Teleservices.ServiceAttachment.AttachmentService).downloadAttachmentAsync(inValue)
        End Function
    End Class
End Namespace
