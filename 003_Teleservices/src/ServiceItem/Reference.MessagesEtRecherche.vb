' Defines the XML-serializable request and response shapes for two message operations of a SOAP
' service: syncing a mailbox folder and searching messages. A caller fills a syncMessagesInput,
' wraps it in the syncMessages message contract, and reads back a syncMessagesResponse whose
' syncMessagesOutput lists deleted ids, changed message records and a token. For searching, a
' searchMessagesInput holds an email and a searchCriteria, which in turn holds a query of filters
' and an optional sort. Each data class keeps values in private fields and raises PropertyChanged
' from every setter, so bound views follow changes. Value-type elements are paired with
' XmlIgnore'd Specified flags that decide whether the element is written and record whether it was
' read.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceItem
    
    ''' <summary>
    ''' One mail record as exchanged with the service, used as the item type of
    ''' syncMessagesOutput.modifiedMessages. Element order on the wire follows the Order values 0 to
    ''' 11. XmlSerializer rejects a type where some serialized members carry Order and others do
    ''' not, so any added property needs its own distinct Order value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class message
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The backing fields hold the raw values, and only the public setters raise change
        ''' notifications, so code inside the class that writes a field directly bypasses
        ''' PropertyChanged.
        ''' </summary>
        Private addressesField() As address
        
        Private attachmentsField() As attachment
        
        Private bodyField As String
        
        Private dateField As String
        
        ''' <summary>
        ''' Entries are nullable so that a nil flags element can come through as Nothing instead of
        ''' a default flags value; reading Value on such an entry throws InvalidOperationException.
        ''' </summary>
        Private flagsField() As Nullable(Of flags)
        
        Private folderIdField As Integer
        
        ''' <summary>
        ''' Companion flag for folderIdField under XmlSerializer's Specified convention: it stays
        ''' False until set, so a new message carries no folderId element.
        ''' </summary>
        Private folderIdFieldSpecified As Boolean
        
        Private fragmentField As String
        
        Private isBodyLargerField As Boolean
        
        Private isBodyLargerFieldSpecified As Boolean
        
        Private messageIdField As Integer
        
        Private messageIdFieldSpecified As Boolean
        
        Private origIdField As Integer
        
        Private origIdFieldSpecified As Boolean
        
        Private sizeField As Long
        
        Private sizeFieldSpecified As Boolean
        
        Private subjectField As String
        
        ''' <summary>
        ''' Mapped with XmlElementAttribute rather than XmlArray, so the array is written as
        ''' repeated addresses elements with no enclosing wrapper. Because IsNullable is true, a
        ''' Nothing item inside the array becomes a nil element rather than being skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("addresses", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)>  _
        Public Property addresses() As address()
            Get
                Return Me.addressesField
            End Get
            Set
                Me.addressesField = value
                ' Raised after the store and without comparing old and new values, so assigning
                ' the same array again still notifies every listener.
                Me.RaisePropertyChanged("addresses")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("attachments", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=1)>  _
        Public Property attachments() As attachment()
            Get
                Return Me.attachmentsField
            End Get
            Set
                Me.attachmentsField = value
                Me.RaisePropertyChanged("attachments")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property body() As String
            Get
                Return Me.bodyField
            End Get
            Set
                Me.bodyField = value
                Me.RaisePropertyChanged("body")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property [date]() As String
            Get
                Return Me.dateField
            End Get
            Set
                Me.dateField = value
                Me.RaisePropertyChanged("date")
            End Set
        End Property
        
        ''' <summary>
        ''' Same flattened, nil-capable mapping as addresses: one flags element per entry, with a
        ''' Nothing entry written as nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("flags", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=4)>  _
        Public Property flags() As Nullable(Of flags)()
            Get
                Return Me.flagsField
            End Get
            Set
                Me.flagsField = value
                Me.RaisePropertyChanged("flags")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property folderId() As Integer
            Get
                Return Me.folderIdField
            End Get
            Set
                Me.folderIdField = value
                Me.RaisePropertyChanged("folderId")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML, but XmlSerializer consults it: folderId is
        ''' written only when this is True, and on reading it is set to True when the element was
        ''' present. Example: folderId = 7 with this flag False produces no folderId element at all;
        ''' setting it True yields a folderId element holding 7.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property folderIdSpecified() As Boolean
            Get
                Return Me.folderIdFieldSpecified
            End Get
            Set
                Me.folderIdFieldSpecified = value
                Me.RaisePropertyChanged("folderIdSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property fragment() As String
            Get
                Return Me.fragmentField
            End Get
            Set
                Me.fragmentField = value
                Me.RaisePropertyChanged("fragment")
            End Set
        End Property
        
        ''' <summary>
        ''' When isBodyLargerSpecified is False, a value of False here cannot be told apart from an
        ''' absent element, so check the flag first.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property isBodyLarger() As Boolean
            Get
                Return Me.isBodyLargerField
            End Get
            Set
                Me.isBodyLargerField = value
                Me.RaisePropertyChanged("isBodyLarger")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isBodyLargerSpecified() As Boolean
            Get
                Return Me.isBodyLargerFieldSpecified
            End Get
            Set
                Me.isBodyLargerFieldSpecified = value
                Me.RaisePropertyChanged("isBodyLargerSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' After deserialization, a messageId of 0 with messageIdSpecified False means the element
        ''' was missing, not that the id is 0; test the flag before using the value as an id.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property messageId() As Integer
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
                Me.RaisePropertyChanged("messageId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property messageIdSpecified() As Boolean
            Get
                Return Me.messageIdFieldSpecified
            End Get
            Set
                Me.messageIdFieldSpecified = value
                Me.RaisePropertyChanged("messageIdSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Same Specified pairing as messageId: a value here is meaningful only when
        ''' origIdSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property origId() As Integer
            Get
                Return Me.origIdField
            End Get
            Set
                Me.origIdField = value
                Me.RaisePropertyChanged("origId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property origIdSpecified() As Boolean
            Get
                Return Me.origIdFieldSpecified
            End Get
            Set
                Me.origIdFieldSpecified = value
                Me.RaisePropertyChanged("origIdSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as Long, unlike the Integer larger and smaller filters in query, so a message
        ''' size can exceed 2,147,483,647, the largest threshold those filters can hold.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property size() As Long
            Get
                Return Me.sizeField
            End Get
            Set
                Me.sizeField = value
                Me.RaisePropertyChanged("size")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sizeSpecified() As Boolean
            Get
                Return Me.sizeFieldSpecified
            End Get
            Set
                Me.sizeFieldSpecified = value
                Me.RaisePropertyChanged("sizeSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("subject")
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers receive this instance as sender and the property name as a string literal taken
        ''' from each setter, so renaming a property means updating that literal too, or listeners
        ''' keyed on the old name stop matching.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived types can notify. RaiseEvent does nothing when no handler is
        ''' attached, so setters work the same before any binding exists.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Payload of a sync reply: the ids of removed messages, full records of changed ones, and a
    ''' token string. It uses the same field, setter and PropertyChanged pattern as message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class syncMessagesOutput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nullable entries let a nil deletedMessageIds element arrive as Nothing rather than 0.
        ''' Code looping over the array has to skip Nothing entries, because reading Value on one
        ''' throws InvalidOperationException.
        ''' </summary>
        Private deletedMessageIdsField() As Nullable(Of Integer)
        
        Private modifiedMessagesField() As message
        
        Private tokenField As String
        
        ''' <summary>
        ''' Written as repeated deletedMessageIds elements with no wrapper element around them.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("deletedMessageIds", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)>  _
        Public Property deletedMessageIds() As Nullable(Of Integer)()
            Get
                Return Me.deletedMessageIdsField
            End Get
            Set
                Me.deletedMessageIdsField = value
                Me.RaisePropertyChanged("deletedMessageIds")
            End Set
        End Property
        
        ''' <summary>
        ''' Each entry is a complete message object with its own Specified flags, so the rules
        ''' described on message apply to every item here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("modifiedMessages", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=1)>  _
        Public Property modifiedMessages() As message()
            Get
                Return Me.modifiedMessagesField
            End Get
            Set
                Me.modifiedMessagesField = value
                Me.RaisePropertyChanged("modifiedMessages")
            End Set
        End Property
        
        ''' <summary>
        ''' No IsNullable here, so a Nothing token is left out when writing, and an absent token
        ''' element leaves the property Nothing after reading.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
                Me.RaisePropertyChanged("token")
            End Set
        End Property
        
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Request body for syncMessages: the mailbox email, an optional folderId and html choice, and
    ''' a token. The two value-type members are sent only when their Specified flags are True, so
    ''' setting folderId or html alone changes nothing on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class syncMessagesInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
        Private folderIdField As Integer
        
        Private folderIdFieldSpecified As Boolean
        
        Private htmlField As Boolean
        
        Private htmlFieldSpecified As Boolean
        
        Private tokenField As String
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property folderId() As Integer
            Get
                Return Me.folderIdField
            End Get
            Set
                Me.folderIdField = value
                Me.RaisePropertyChanged("folderId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property folderIdSpecified() As Boolean
            Get
                Return Me.folderIdFieldSpecified
            End Get
            Set
                Me.folderIdFieldSpecified = value
                Me.RaisePropertyChanged("folderIdSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Example: html = True with htmlSpecified False sends no html element, so the service
        ''' never sees the True; set both to include it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property html() As Boolean
            Get
                Return Me.htmlField
            End Get
            Set
                Me.htmlField = value
                Me.RaisePropertyChanged("html")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property htmlSpecified() As Boolean
            Get
                Return Me.htmlFieldSpecified
            End Get
            Set
                Me.htmlFieldSpecified = value
                Me.RaisePropertyChanged("htmlSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing token is omitted from the request entirely instead of being sent as an empty
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
                Me.RaisePropertyChanged("token")
            End Set
        End Property
        
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Technical error payload holding a single code string, with the same change-notification
    ''' pattern as the other data classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class ErreurTechnique
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codeField As String
        
        ''' <summary>
        ''' IsNullable true means a Nothing code is written as a nil element rather than dropped,
        ''' and a nil element reads back as Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                Me.RaisePropertyChanged("code")
            End Set
        End Property
        
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' WCF message contract for the sync request. IsWrapped False means no operation wrapper
    ''' element is added, so the SOAP body holds the syncMessages element directly, and its content
    ''' is syncMessages1 serialized under XmlSerializer rules.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class syncMessages
        
        ''' <summary>
        ''' The Name and Namespace given here, not the field name, set the body element. IsNullable
        ''' true makes a Nothing field produce a nil syncMessages element instead of an empty body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="syncMessages", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public syncMessages1 As syncMessagesInput
        
        ''' <summary>
        ''' Leaves syncMessages1 as Nothing; the caller must assign it before sending, or the body
        ''' carries a nil element.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the given reference as is, with no copy and no Nothing check, so later changes to
        ''' the input object show up in this message.
        ''' </summary>
        Public Sub New(ByVal syncMessages1 As syncMessagesInput)
            MyBase.New
            Me.syncMessages1 = syncMessages1
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply counterpart of syncMessages, also unwrapped: the body's syncMessagesResponse element
    ''' is read straight into syncMessagesResponse1.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class syncMessagesResponse
        
        ''' <summary>
        ''' A nil syncMessagesResponse element leaves this field Nothing, so callers should test it
        ''' before reading the token or the message lists.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="syncMessagesResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public syncMessagesResponse1 As syncMessagesOutput
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Keeps the supplied output reference without copying it or checking it for Nothing.
        ''' </summary>
        Public Sub New(ByVal syncMessagesResponse1 As syncMessagesOutput)
            MyBase.New
            Me.syncMessagesResponse1 = syncMessagesResponse1
        End Sub
    End Class
    
    ''' <summary>
    ''' Request for a search: the mailbox email and a searchCriteria object. Both are reference
    ''' members without Specified flags, so each one is left out of the XML whenever it is Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class searchMessagesInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
        Private searchCriteriaField As searchCriteria
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property searchCriteria() As searchCriteria
            Get
                Return Me.searchCriteriaField
            End Get
            Set
                Me.searchCriteriaField = value
                Me.RaisePropertyChanged("searchCriteria")
            End Set
        End Property
        
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Search options made of a query filter and an optional sortBy. The class declares no
    ''' PropertyChanged event or RaisePropertyChanged of its own, so its setters use the ones
    ''' inherited from abstractSearchCriteria.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class searchCriteria
        Inherits abstractSearchCriteria
        
        ''' <summary>
        ''' Serialized as a nested query element carrying that object's own fields, plus any
        ''' serializable public members it inherits.
        ''' </summary>
        Private queryField As query
        
        Private sortByField As sortBy
        
        Private sortByFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property query() As query
            Get
                Return Me.queryField
            End Get
            Set
                Me.queryField = value
                Me.RaisePropertyChanged("query")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property sortBy() As sortBy
            Get
                Return Me.sortByField
            End Get
            Set
                Me.sortByField = value
                Me.RaisePropertyChanged("sortBy")
            End Set
        End Property
        
        ''' <summary>
        ''' sortBy is written only when this flag is True; otherwise the request carries no sort
        ''' element at all. After reading, the flag reports whether the reply contained one.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sortBySpecified() As Boolean
            Get
                Return Me.sortByFieldSpecified
            End Get
            Set
                Me.sortByFieldSpecified = value
                Me.RaisePropertyChanged("sortBySpecified")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Filter set for a search, raising changes through the RaisePropertyChanged it inherits from
    ''' abstractQuery. Every Boolean and Integer criterion has its own Specified flag, so for
    ''' example answered can mean true, false, or not filtered, and the three are distinct on the
    ''' wire. String criteria have no flag and are simply dropped when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class query
        Inherits abstractQuery
        
        Private answeredField As Boolean
        
        Private answeredFieldSpecified As Boolean
        
        Private ccField As String
        
        Private contentField As String
        
        Private deletedField As Boolean
        
        Private deletedFieldSpecified As Boolean
        
        Private draftField As Boolean
        
        Private draftFieldSpecified As Boolean
        
        Private flaggedField As Boolean
        
        Private flaggedFieldSpecified As Boolean
        
        Private fromField As String
        
        Private isSentField As Boolean
        
        Private isSentFieldSpecified As Boolean
        
        Private largerField As Integer
        
        Private largerFieldSpecified As Boolean
        
        Private seenField As Boolean
        
        Private seenFieldSpecified As Boolean
        
        Private smallerField As Integer
        
        Private smallerFieldSpecified As Boolean
        
        Private subjectField As String
        
        Private toField As String
        
        ''' <summary>
        ''' Example: answered = False with answeredSpecified True writes an answered element holding
        ''' false; with answeredSpecified False no answered element is written, whatever this
        ''' property holds.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property answered() As Boolean
            Get
                Return Me.answeredField
            End Get
            Set
                Me.answeredField = value
                Me.RaisePropertyChanged("answered")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property answeredSpecified() As Boolean
            Get
                Return Me.answeredFieldSpecified
            End Get
            Set
                Me.answeredFieldSpecified = value
                Me.RaisePropertyChanged("answeredSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' cc, content, from, subject and to are plain strings with no IsNullable, so each appears
        ''' in the query only when it is not Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property cc() As String
            Get
                Return Me.ccField
            End Get
            Set
                Me.ccField = value
                Me.RaisePropertyChanged("cc")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property content() As String
            Get
                Return Me.contentField
            End Get
            Set
                Me.contentField = value
                Me.RaisePropertyChanged("content")
            End Set
        End Property
        
        ''' <summary>
        ''' deleted, draft, flagged, isSent and seen follow the same three-state rule as answered;
        ''' each one needs its own Specified flag set before it reaches the request.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property deleted() As Boolean
            Get
                Return Me.deletedField
            End Get
            Set
                Me.deletedField = value
                Me.RaisePropertyChanged("deleted")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property deletedSpecified() As Boolean
            Get
                Return Me.deletedFieldSpecified
            End Get
            Set
                Me.deletedFieldSpecified = value
                Me.RaisePropertyChanged("deletedSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property draft() As Boolean
            Get
                Return Me.draftField
            End Get
            Set
                Me.draftField = value
                Me.RaisePropertyChanged("draft")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property draftSpecified() As Boolean
            Get
                Return Me.draftFieldSpecified
            End Get
            Set
                Me.draftFieldSpecified = value
                Me.RaisePropertyChanged("draftSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property flagged() As Boolean
            Get
                Return Me.flaggedField
            End Get
            Set
                Me.flaggedField = value
                Me.RaisePropertyChanged("flagged")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property flaggedSpecified() As Boolean
            Get
                Return Me.flaggedFieldSpecified
            End Get
            Set
                Me.flaggedFieldSpecified = value
                Me.RaisePropertyChanged("flaggedSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property from() As String
            Get
                Return Me.fromField
            End Get
            Set
                Me.fromField = value
                Me.RaisePropertyChanged("from")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property isSent() As Boolean
            Get
                Return Me.isSentField
            End Get
            Set
                Me.isSentField = value
                Me.RaisePropertyChanged("isSent")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSentSpecified() As Boolean
            Get
                Return Me.isSentFieldSpecified
            End Get
            Set
                Me.isSentFieldSpecified = value
                Me.RaisePropertyChanged("isSentSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Integer threshold that is sent only when largerSpecified is True. Setting larger to 0
        ''' without the flag gives the same XML as never setting it, so the flag, not the value,
        ''' decides whether this filter exists.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property larger() As Integer
            Get
                Return Me.largerField
            End Get
            Set
                Me.largerField = value
                Me.RaisePropertyChanged("larger")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property largerSpecified() As Boolean
            Get
                Return Me.largerFieldSpecified
            End Get
            Set
                Me.largerFieldSpecified = value
                Me.RaisePropertyChanged("largerSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property seen() As Boolean
            Get
                Return Me.seenField
            End Get
            Set
                Me.seenField = value
                Me.RaisePropertyChanged("seen")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property seenSpecified() As Boolean
            Get
                Return Me.seenFieldSpecified
            End Get
            Set
                Me.seenFieldSpecified = value
                Me.RaisePropertyChanged("seenSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Sent only when smallerSpecified is True, with its own flag, independent of larger, so a
        ''' query can carry either bound or both.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property smaller() As Integer
            Get
                Return Me.smallerField
            End Get
            Set
                Me.smallerField = value
                Me.RaisePropertyChanged("smaller")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property smallerSpecified() As Boolean
            Get
                Return Me.smallerFieldSpecified
            End Get
            Set
                Me.smallerFieldSpecified = value
                Me.RaisePropertyChanged("smallerSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("subject")
            End Set
        End Property
        
        ''' <summary>
        ''' Brackets are needed because To is a Visual Basic keyword. The XML element name is still
        ''' to, and the setter below also reports plain to to listeners.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
        Public Property [to]() As String
            Get
                Return Me.toField
            End Get
            Set
                Me.toField = value
                Me.RaisePropertyChanged("to")
            End Set
        End Property
    End Class
    
End Namespace
