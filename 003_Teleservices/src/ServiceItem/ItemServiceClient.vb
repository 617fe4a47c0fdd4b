' Client-side proxy for a remote message service: three data classes carry request fields for
' full-text searching, moving and updating messages, and ItemServiceClient sends each request over
' a WCF channel. Every operation comes in a sync and an async form, and each form has two layers.
' A public method takes the plain input object, puts it into a request envelope and calls through
' the ItemService interface. An interface implementation then hands that envelope to the channel
' that ClientBase provides. Sync methods unwrap the reply envelope before returning, while async
' methods return the Task of the envelope unchanged; the data classes are shaped for XmlSerializer
' and report every property set through PropertyChanged.
Namespace ServiceItem
''' <summary>
''' Request body for a full-text search, holding an email and a searchCriteriaFullText object; the
''' client's fullTextSearchMessages methods place an instance of it inside their request envelope.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
Public Class fullTextSearchMessagesInput
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Sent as the first element; if left as Nothing, XmlSerializer omits the element, because the
    ''' attribute does not mark it as nillable.
    ''' </summary>
    Private emailField As String
    
    Private searchCriteriaField As searchCriteriaFullText
    
    ''' <summary>
    ''' The Order values fix the element sequence on the wire, so email always precedes
    ''' searchCriteria whatever order the members are declared in; changing them changes the XML the
    ''' service receives.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
    Public Property email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
            ' The event fires after the store, so a handler that reads the property sees the new
            ' value; it fires on every set, even when the value is unchanged.
            Me.RaisePropertyChanged("email")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
    Public Property searchCriteria() As searchCriteriaFullText
        Get
            Return Me.searchCriteriaField
        End Get
        Set
            Me.searchCriteriaField = value
            Me.RaisePropertyChanged("searchCriteria")
        End Set
    End Property
    
    ''' <summary>
    ''' Raised by each property setter of this class with the name written as a string in that
    ''' setter, so renaming a property also needs the string changed, or listeners receive the old
    ''' name.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' With no subscribers RaiseEvent does nothing, so properties can be set before anyone listens;
    ''' the sender passed on is always this instance.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Request body for moving messages: the target folder id, the mailbox email and the ids of the
''' messages to move, serialized in that sequence because of the Order values 0, 1 and 2.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
Public Class moveMessagesInput
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Integer cannot be Nothing, so a destinationFolderId that was never set still goes out as 0
    ''' rather than being left out of the XML.
    ''' </summary>
    Private destinationFolderIdField As Integer
    
    Private emailField As String
    
    ''' <summary>
    ''' An array of nullable integers, so a single id inside it can be absent, and the array itself
    ''' may also be Nothing.
    ''' </summary>
    Private messageIdsField() As System.Nullable(Of Integer)
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
    Public Property destinationFolderId() As Integer
        Get
            Return Me.destinationFolderIdField
        End Get
        Set
            Me.destinationFolderIdField = value
            Me.RaisePropertyChanged("destinationFolderId")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
    Public Property email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
            Me.RaisePropertyChanged("email")
        End Set
    End Property
    
    ''' <summary>
    ''' XmlElement on an array with no XmlArray wrapper writes each id as its own repeated
    ''' messageIds element. For example, ids {4, Nothing, 9} become three messageIds elements, the
    ''' middle one marked xsi:nil because IsNullable is true; a Nothing array writes no element at
    ''' all.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("messageIds", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=2)>  _
    Public Property messageIds() As System.Nullable(Of Integer)()
        Get
            Return Me.messageIdsField
        End Get
        Set
            ' The array reference is stored as given, so later edits the caller makes to its
            ' elements show up in the request without raising PropertyChanged.
            Me.messageIdsField = value
            Me.RaisePropertyChanged("messageIds")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Request body for updating messages: the mailbox email, the message ids and an operation string,
''' serialized in that sequence.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
Public Class updateMessagesInput
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private emailField As String
    
    Private messageIdsField() As System.Nullable(Of Integer)
    
    ''' <summary>
    ''' The operation text is sent exactly as set; nothing in this class checks it against a list of
    ''' allowed values.
    ''' </summary>
    Private operationField As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
    Public Property email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
            Me.RaisePropertyChanged("email")
        End Set
    End Property
    
    ''' <summary>
    ''' The ids use the same repeated-element layout as in moveMessagesInput, but here they come
    ''' second, because email has Order 0 in this class.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("messageIds", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=1)>  _
    Public Property messageIds() As System.Nullable(Of Integer)()
        Get
            Return Me.messageIdsField
        End Get
        Set
            Me.messageIdsField = value
            Me.RaisePropertyChanged("messageIds")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
    Public Property operation() As String
        Get
            Return Me.operationField
        End Get
        Set
            Me.operationField = value
            Me.RaisePropertyChanged("operation")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Typed WCF client for the ItemService contract. ClientBase owns the channel, opens it on first
''' use and keeps it for the lifetime of the instance, so each public method here is a thin step on
''' top of that channel.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class ItemServiceClient
    Inherits System.ServiceModel.ClientBase(Of Teleservices.ServiceItem.ItemService)
    Implements Teleservices.ServiceItem.ItemService

    ''' <summary>
    ''' Uses the endpoint for this contract found in the application configuration; ClientBase fails
    ''' if that configuration has no matching endpoint or has several.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Picks the named endpoint entry from configuration and takes both binding and address from
    ''' it.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' Same as the named-endpoint constructor, but the given address string replaces the address
    ''' held in configuration.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Reads no configuration: the binding and the address passed in are used directly.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' The interface member is implemented under this distinct name and marked Advanced so editors
    ''' hide it. It takes and returns envelopes and is where the sync call actually reaches the
    ''' channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_syncMessages(ByVal request As Teleservices.ServiceItem.syncMessages) As Teleservices.ServiceItem.syncMessagesResponse Implements Teleservices.ServiceItem.ItemService.syncMessages
        ' MyBase.Channel is the proxy ClientBase builds for the contract; the call blocks until
        ' the reply arrives, and any fault or transport failure comes back as an exception, since
        ' nothing here catches it.
        Return MyBase.Channel.syncMessages(request)
    End Function

    ''' <summary>
    ''' For an input x, x goes into a new syncMessages envelope as syncMessages1; the envelope
    ''' passes through the interface implementation above; and the reply's syncMessagesResponse1
    ''' member is returned to the caller.
    ''' </summary>
    Public Function syncMessages(ByVal syncMessages1 As Teleservices.ServiceItem.syncMessagesInput) As Teleservices.ServiceItem.syncMessagesOutput
        Dim inValue As Teleservices.ServiceItem.syncMessages = New Teleservices.ServiceItem.syncMessages()
        inValue.syncMessages1 = syncMessages1
        ' The interface member is implemented under another name, so casting Me to ItemService is
        ' how this method reaches it by the operation's name with the envelope as argument.
        Dim retVal As Teleservices.ServiceItem.syncMessagesResponse = CType(Me, Teleservices.ServiceItem.ItemService).syncMessages(inValue)
        ' Whatever the reply envelope holds in syncMessagesResponse1, including Nothing, is
        ' returned as is.
        Return retVal.syncMessagesResponse1
    End Function

    ''' <summary>
    ''' Async counterpart of the implementation above; it passes the channel's Task back without
    ''' awaiting it.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_syncMessagesAsync(ByVal request As Teleservices.ServiceItem.syncMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.syncMessagesResponse) Implements Teleservices.ServiceItem.ItemService.syncMessagesAsync
        Return MyBase.Channel.syncMessagesAsync(request)
    End Function

    ''' <summary>
    ''' Unlike syncMessages, this returns a Task of the envelope, so after awaiting it the caller
    ''' reads syncMessagesResponse1 itself.
    ''' </summary>
    Public Function syncMessagesAsync(ByVal syncMessages1 As Teleservices.ServiceItem.syncMessagesInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.syncMessagesResponse)
        Dim inValue As Teleservices.ServiceItem.syncMessages = New Teleservices.ServiceItem.syncMessages()
        inValue.syncMessages1 = syncMessages1
        Return CType(Me, Teleservices.ServiceItem.ItemService).syncMessagesAsync(inValue)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_searchMessages(ByVal request As Teleservices.ServiceItem.searchMessages) As Teleservices.ServiceItem.searchMessagesResponse Implements Teleservices.ServiceItem.ItemService.searchMessages
        Return MyBase.Channel.searchMessages(request)
    End Function

    ''' <summary>
    ''' Takes the same envelope steps as syncMessages, but the unwrapped result is the message array
    ''' held in searchMessagesResponse1.
    ''' </summary>
    Public Function searchMessages(ByVal searchMessages1 As Teleservices.ServiceItem.searchMessagesInput) As Teleservices.ServiceItem.message()
        Dim inValue As Teleservices.ServiceItem.searchMessages = New Teleservices.ServiceItem.searchMessages()
        inValue.searchMessages1 = searchMessages1
        Dim retVal As Teleservices.ServiceItem.searchMessagesResponse = CType(Me, Teleservices.ServiceItem.ItemService).searchMessages(inValue)
        Return retVal.searchMessagesResponse1
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_searchMessagesAsync(ByVal request As Teleservices.ServiceItem.searchMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.searchMessagesResponse) Implements Teleservices.ServiceItem.ItemService.searchMessagesAsync
        Return MyBase.Channel.searchMessagesAsync(request)
    End Function

    ''' <summary>
    ''' Returns the Task of the searchMessagesResponse envelope, not the message array; callers take
    ''' searchMessagesResponse1 from it after awaiting.
    ''' </summary>
    Public Function searchMessagesAsync(ByVal searchMessages1 As Teleservices.ServiceItem.searchMessagesInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.searchMessagesResponse)
        Dim inValue As Teleservices.ServiceItem.searchMessages = New Teleservices.ServiceItem.searchMessages()
        inValue.searchMessages1 = searchMessages1
        Return CType(Me, Teleservices.ServiceItem.ItemService).searchMessagesAsync(inValue)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_sendMessage(ByVal request As Teleservices.ServiceItem.sendMessage) As Teleservices.ServiceItem.sendMessageResponse Implements Teleservices.ServiceItem.ItemService.sendMessage
        Return MyBase.Channel.sendMessage(request)
    End Function

    ''' <summary>
    ''' Wraps a sendMessageInput in a sendMessage envelope and returns the sendMessageOutput held in
    ''' sendMessageResponse1 of the reply.
    ''' </summary>
    Public Function sendMessage(ByVal sendMessage1 As Teleservices.ServiceItem.sendMessageInput) As Teleservices.ServiceItem.sendMessageOutput
        Dim inValue As Teleservices.ServiceItem.sendMessage = New Teleservices.ServiceItem.sendMessage()
        inValue.sendMessage1 = sendMessage1
        Dim retVal As Teleservices.ServiceItem.sendMessageResponse = CType(Me, Teleservices.ServiceItem.ItemService).sendMessage(inValue)
        Return retVal.sendMessageResponse1
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_sendMessageAsync(ByVal request As Teleservices.ServiceItem.sendMessage) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.sendMessageResponse) Implements Teleservices.ServiceItem.ItemService.sendMessageAsync
        Return MyBase.Channel.sendMessageAsync(request)
    End Function

    Public Function sendMessageAsync(ByVal sendMessage1 As Teleservices.ServiceItem.sendMessageInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.sendMessageResponse)
        Dim inValue As Teleservices.ServiceItem.sendMessage = New Teleservices.ServiceItem.sendMessage()
        inValue.sendMessage1 = sendMessage1
        Return CType(Me, Teleservices.ServiceItem.ItemService).sendMessageAsync(inValue)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_fullTextSearchMessages(ByVal request As Teleservices.ServiceItem.fullTextSearchMessages) As Teleservices.ServiceItem.fullTextSearchMessagesResponse Implements Teleservices.ServiceItem.ItemService.fullTextSearchMessages
        Return MyBase.Channel.fullTextSearchMessages(request)
    End Function

    ''' <summary>
    ''' Wraps a fullTextSearchMessagesInput, the first class in this namespace, and returns the
    ''' message array from the reply, which is the same result type as searchMessages.
    ''' </summary>
    Public Function fullTextSearchMessages(ByVal fullTextSearchMessages1 As Teleservices.ServiceItem.fullTextSearchMessagesInput) As Teleservices.ServiceItem.message()
        Dim inValue As Teleservices.ServiceItem.fullTextSearchMessages = New Teleservices.ServiceItem.fullTextSearchMessages()
        inValue.fullTextSearchMessages1 = fullTextSearchMessages1
        Dim retVal As Teleservices.ServiceItem.fullTextSearchMessagesResponse = CType(Me, Teleservices.ServiceItem.ItemService).fullTextSearchMessages(inValue)
        Return retVal.fullTextSearchMessagesResponse1
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_fullTextSearchMessagesAsync(ByVal request As Teleservices.ServiceItem.fullTextSearchMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.fullTextSearchMessagesResponse) Implements Teleservices.ServiceItem.ItemService.fullTextSearchMessagesAsync
        Return MyBase.Channel.fullTextSearchMessagesAsync(request)
    End Function

    ''' <summary>
    ''' As with the other async wrappers, the caller receives the response envelope and must unwrap
    ''' fullTextSearchMessagesResponse1 itself.
    ''' </summary>
    Public Function fullTextSearchMessagesAsync(ByVal fullTextSearchMessages1 As Teleservices.ServiceItem.fullTextSearchMessagesInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.fullTextSearchMessagesResponse)
        Dim inValue As Teleservices.ServiceItem.fullTextSearchMessages = New Teleservices.ServiceItem.fullTextSearchMessages()
        inValue.fullTextSearchMessages1 = fullTextSearchMessages1
        Return CType(Me, Teleservices.ServiceItem.ItemService).fullTextSearchMessagesAsync(inValue)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_moveMessages(ByVal request As Teleservices.ServiceItem.moveMessages) As Teleservices.ServiceItem.moveMessagesResponse Implements Teleservices.ServiceItem.ItemService.moveMessages
        Return MyBase.Channel.moveMessages(request)
    End Function

    ''' <summary>
    ''' Returns nothing to the caller: the call completes only after the service answers, and a
    ''' failure reaches the caller only as an exception.
    ''' </summary>
    Public Sub moveMessages(ByVal moveMessages1 As Teleservices.ServiceItem.moveMessagesInput)
        Dim inValue As Teleservices.ServiceItem.moveMessages = New Teleservices.ServiceItem.moveMessages()
        inValue.moveMessages1 = moveMessages1
        Dim retVal As Teleservices.ServiceItem.moveMessagesResponse = CType(Me, Teleservices.ServiceItem.ItemService).moveMessages(inValue)
    End Sub

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_moveMessagesAsync(ByVal request As Teleservices.ServiceItem.moveMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.moveMessagesResponse) Implements Teleservices.ServiceItem.ItemService.moveMessagesAsync
        Return MyBase.Channel.moveMessagesAsync(request)
    End Function

    ''' <summary>
    ''' The Task of moveMessagesResponse is handed back, so awaiting it is how an async caller
    ''' learns that the move has finished.
    ''' </summary>
    Public Function moveMessagesAsync(ByVal moveMessages1 As Teleservices.ServiceItem.moveMessagesInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.moveMessagesResponse)
        Dim inValue As Teleservices.ServiceItem.moveMessages = New Teleservices.ServiceItem.moveMessages()
        inValue.moveMessages1 = moveMessages1
        Return CType(Me, Teleservices.ServiceItem.ItemService).moveMessagesAsync(inValue)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_updateMessages(ByVal request As Teleservices.ServiceItem.updateMessages) As Teleservices.ServiceItem.updateMessagesResponse Implements Teleservices.ServiceItem.ItemService.updateMessages
        Return MyBase.Channel.updateMessages(request)
    End Function

    ''' <summary>
    ''' Works like moveMessages for an updateMessagesInput: the operation is sent, and only an
    ''' exception signals failure.
    ''' </summary>
    Public Sub updateMessages(ByVal updateMessages1 As Teleservices.ServiceItem.updateMessagesInput)
        Dim inValue As Teleservices.ServiceItem.updateMessages = New Teleservices.ServiceItem.updateMessages()
        inValue.updateMessages1 = updateMessages1
        Dim retVal As Teleservices.ServiceItem.updateMessagesResponse = CType(Me, Teleservices.ServiceItem.ItemService).updateMessages(inValue)
    End Sub

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_updateMessagesAsync(ByVal request As Teleservices.ServiceItem.updateMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.updateMessagesResponse) Implements Teleservices.ServiceItem.ItemService.updateMessagesAsync
        Return MyBase.Channel.updateMessagesAsync(request)
    End Function

    ''' <summary>
    ''' Gives back the channel's Task of updateMessagesResponse; the caller awaits it to learn when
    ''' the update is done.
    ''' </summary>
    Public Function updateMessagesAsync(ByVal updateMessages1 As Teleservices.ServiceItem.updateMessagesInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.updateMessagesResponse)
        Dim inValue As Teleservices.ServiceItem.updateMessages = New Teleservices.ServiceItem.updateMessages()
        inValue.updateMessages1 = updateMessages1
        Return CType(Me, Teleservices.ServiceItem.ItemService).updateMessagesAsync(inValue)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_draftMessage(ByVal request As Teleservices.ServiceItem.draftMessage) As Teleservices.ServiceItem.draftMessageResponse Implements Teleservices.ServiceItem.ItemService.draftMessage
        Return MyBase.Channel.draftMessage(request)
    End Function

    ''' <summary>
    ''' Wraps a draftMessageInput and returns the draftMessageOutput held in draftMessageResponse1
    ''' of the reply.
    ''' </summary>
    Public Function draftMessage(ByVal draftMessage1 As Teleservices.ServiceItem.draftMessageInput) As Teleservices.ServiceItem.draftMessageOutput
        Dim inValue As Teleservices.ServiceItem.draftMessage = New Teleservices.ServiceItem.draftMessage()
        inValue.draftMessage1 = draftMessage1
        Dim retVal As Teleservices.ServiceItem.draftMessageResponse = CType(Me, Teleservices.ServiceItem.ItemService).draftMessage(inValue)
        Return retVal.draftMessageResponse1
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function ServiceItem_ItemService_draftMessageAsync(ByVal request As Teleservices.ServiceItem.draftMessage) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.draftMessageResponse) Implements Teleservices.ServiceItem.ItemService.draftMessageAsync
        Return MyBase.Channel.draftMessageAsync(request)
    End Function

    ''' <summary>
    ''' Returns the Task of the draftMessageResponse envelope; the draftMessageOutput is read from
    ''' draftMessageResponse1 after awaiting.
    ''' </summary>
    Public Function draftMessageAsync(ByVal draftMessage1 As Teleservices.ServiceItem.draftMessageInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.draftMessageResponse)
        Dim inValue As Teleservices.ServiceItem.draftMessage = New Teleservices.ServiceItem.draftMessage()
        inValue.draftMessage1 = draftMessage1
        Return CType(Me, Teleservices.ServiceItem.ItemService).draftMessageAsync(inValue)
    End Function

    ''' <summary>
    ''' Unlike the other implementations, this one keeps the plain name noOp. It exists alongside
    ''' the public parameterless noOp because the two take different argument lists, and VB picks
    ''' between them by those arguments.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function noOp(ByVal request As Teleservices.ServiceItem.noOp) As Teleservices.ServiceItem.noOpResponse Implements Teleservices.ServiceItem.ItemService.noOp
        Return MyBase.Channel.noOp(request)
    End Function

    ''' <summary>
    ''' Takes no input: a new noOp envelope with no fields set here is sent, so the call is a round
    ''' trip whose only outcome is returning normally or throwing.
    ''' </summary>
    Public Sub noOp()
        Dim inValue As Teleservices.ServiceItem.noOp = New Teleservices.ServiceItem.noOp()
        Dim retVal As Teleservices.ServiceItem.noOpResponse = CType(Me, Teleservices.ServiceItem.ItemService).noOp(inValue)
    End Sub

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Function noOpAsync(ByVal request As Teleservices.ServiceItem.noOp) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.noOpResponse) Implements Teleservices.ServiceItem.ItemService.noOpAsync
        Return MyBase.Channel.noOpAsync(request)
    End Function

    ''' <summary>
    ''' Builds the same noOp envelope and returns the channel's Task of noOpResponse directly, so
    ''' the caller awaits it to confirm that the service answered.
    ''' </summary>
    Public Function noOpAsync() As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.noOpResponse)
        Dim inValue As Teleservices.ServiceItem.noOp = New Teleservices.ServiceItem.noOp()
        Return CType(Me, Teleservices.ServiceItem.ItemService).noOpAsync(inValue)
    End Function
End Class
End Namespace
