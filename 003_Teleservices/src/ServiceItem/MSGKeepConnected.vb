' Defines the XML data shapes a web service client sends and receives: search queries and
' criteria, outgoing messages, and the validation result returned for a message. Each class keeps
' its values in private fields and exposes them through properties whose setters also raise
' PropertyChanged with the property's name. XmlSerializer reads the attributes to choose element
' names, namespace and order, and to decide which optional numeric or Boolean values to write,
' each gated by its paired XxxSpecified flag. Nesting runs searchCriteriaFullText to
' queryFullText, abstractMessageInput to messageToSend, and abstractMessageOutput to
' messageValidate. The abstract bases name their concrete subtypes through XmlInclude, so a
' property typed as a base can carry any listed subtype.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

Namespace ServiceItem
    ''' <summary>
    ''' Shared base for query payloads; MustInherit means only a subtype such as queryFullText can
    ''' be created or deserialized. The XmlInclude list lets XmlSerializer recognise queryFullText
    ''' and query when a value sits in an abstractQuery-typed slot, writing an xsi:type attribute on
    ''' the element so the reader can rebuild the right subtype. A new subtype used this way must
    ''' also be added to that list, or serialization fails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute()>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>
    <Xml.Serialization.XmlIncludeAttribute(GetType(queryFullText)), Xml.Serialization.XmlIncludeAttribute(GetType(query))>
    Public MustInherit Class abstractQuery
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' The after and before values are held as plain strings and never parsed here, so whatever
        ''' text the caller sets is written out unchanged.
        ''' </summary>
        Private afterField As String

        Private beforeField As String

        ''' <summary>
        ''' Defaults to 0, but that 0 reaches the XML only once folderIdSpecified is True; see the
        ''' flag below.
        ''' </summary>
        Private folderIdField As Integer

        ''' <summary>
        ''' Presence flag for folderId, False by default. XmlSerializer writes folderId only while
        ''' this is True, and sets it to True when it reads a folderId element. Example: folderId =
        ''' 5 with the flag still False writes no folderId element at all; after setting the flag to
        ''' True the output holds folderId with value 5.
        ''' </summary>
        Private folderIdFieldSpecified As Boolean

        Private includeSubfoldersField As Boolean

        Private includeSubfoldersFieldSpecified As Boolean

        ''' <summary>
        ''' Unqualified form writes this child element without the namespace prefix, and Order fixes
        ''' its place in the element sequence for this class; changing Order values changes the XML
        ''' the service receives.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> _
        Public Property after() As String
            Get
                Return Me.afterField
            End Get
            Set(value As String)
                Me.afterField = value
                Me.RaisePropertyChanged("after")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> _
        Public Property before() As String
            Get
                Return Me.beforeField
            End Get
            Set(value As String)
                Me.beforeField = value
                Me.RaisePropertyChanged("before")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> _
        Public Property folderId() As Integer
            Get
                Return Me.folderIdField
            End Get
            Set(value As Integer)
                Me.folderIdField = value
                Me.RaisePropertyChanged("folderId")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML itself; it only steers whether folderId is
        ''' emitted. Setting folderId does not set it, so callers must set both.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property folderIdSpecified() As Boolean
            Get
                Return Me.folderIdFieldSpecified
            End Get
            Set(value As Boolean)
                Me.folderIdFieldSpecified = value
                Me.RaisePropertyChanged("folderIdSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Like folderId, a False value here cannot be told apart from an unset one unless
        ''' includeSubfoldersSpecified is checked.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)> _
        Public Property includeSubfolders() As Boolean
            Get
                Return Me.includeSubfoldersField
            End Get
            Set(value As Boolean)
                Me.includeSubfoldersField = value
                Me.RaisePropertyChanged("includeSubfolders")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property includeSubfoldersSpecified() As Boolean
            Get
                Return Me.includeSubfoldersFieldSpecified
            End Get
            Set(value As Boolean)
                Me.includeSubfoldersFieldSpecified = value
                Me.RaisePropertyChanged("includeSubfoldersSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Each class in this file declares its own event and raiser, so a subtype such as
        ''' queryFullText reports its changes through this base event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises PropertyChanged with the given name on every setter call, even when the new value
        ''' equals the old one, since no comparison is made. The name is a literal string, so
        ''' renaming a property without editing its string leaves listeners watching the old name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(propertyName As String)
            ' PropertyChangedEvent is the hidden field behind the PropertyChanged event. Copying
            ' it to a local first means a handler detached on another thread between the check and
            ' the call cannot leave a Nothing delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing and the call is skipped, so setting
            ' properties on a fresh object never throws here.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Concrete query carrying a search string; its own element sits beside the after, before,
    ''' folderId and includeSubfolders elements it inherits.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute()>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>
    Public Class queryFullText
        Inherits abstractQuery

        Private searchStringField As String

        ''' <summary>
        ''' Not gated by a Specified flag: a Nothing string is simply omitted by XmlSerializer,
        ''' while an empty string is written as an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> _
        Public Property searchString() As String
            Get
                Return Me.searchStringField
            End Get
            Set(value As String)
                Me.searchStringField = value
                Me.RaisePropertyChanged("searchString")
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Shared base for search criteria with optional html, limit and offset values. Being
    ''' MustInherit, it is only ever used through searchCriteriaFullText or searchCriteria, which
    ''' the XmlInclude list names for the serializer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute()>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>
    <Xml.Serialization.XmlIncludeAttribute(GetType(searchCriteriaFullText)), Xml.Serialization.XmlIncludeAttribute(GetType(searchCriteria))>
    Public MustInherit Class abstractSearchCriteria
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Each of the three values below pairs with a Specified flag; all six fields start as
        ''' False or 0, so a new criteria object writes none of html, limit or offset until its
        ''' flags are set.
        ''' </summary>
        Private htmlField As Boolean

        Private htmlFieldSpecified As Boolean

        Private limitField As Integer

        Private limitFieldSpecified As Boolean

        Private offsetField As Integer

        Private offsetFieldSpecified As Boolean

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> _
        Public Property html() As Boolean
            Get
                Return Me.htmlField
            End Get
            Set(value As Boolean)
                Me.htmlField = value
                Me.RaisePropertyChanged("html")
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property htmlSpecified() As Boolean
            Get
                Return Me.htmlFieldSpecified
            End Get
            Set(value As Boolean)
                Me.htmlFieldSpecified = value
                Me.RaisePropertyChanged("htmlSpecified")
            End Set
        End Property

        ''' <summary>
        ''' The integer is sent as given; nothing here checks its range, so negative or zero values
        ''' reach the service if set with limitSpecified True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> _
        Public Property limit() As Integer
            Get
                Return Me.limitField
            End Get
            Set(value As Integer)
                Me.limitField = value
                Me.RaisePropertyChanged("limit")
            End Set
        End Property

        ''' <summary>
        ''' Gates limit exactly as folderIdSpecified gates folderId: limit = 20 alone writes
        ''' nothing, and limitSpecified = True is needed to send it.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property limitSpecified() As Boolean
            Get
                Return Me.limitFieldSpecified
            End Get
            Set(value As Boolean)
                Me.limitFieldSpecified = value
                Me.RaisePropertyChanged("limitSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> _
        Public Property offset() As Integer
            Get
                Return Me.offsetField
            End Get
            Set(value As Integer)
                Me.offsetField = value
                Me.RaisePropertyChanged("offset")
            End Set
        End Property

        ''' <summary>
        ''' Gates offset in the same way; after deserialization, True tells the caller the service
        ''' actually sent an offset rather than the default 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property offsetSpecified() As Boolean
            Get
                Return Me.offsetFieldSpecified
            End Get
            Set(value As Boolean)
                Me.offsetFieldSpecified = value
                Me.RaisePropertyChanged("offsetSpecified")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Concrete search criteria that nest a queryFullText, so a full-text search is expressed as
    ''' criteria wrapping a query object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute()>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>
    Public Class searchCriteriaFullText
        Inherits abstractSearchCriteria

        ''' <summary>
        ''' Typed as queryFullText rather than abstractQuery, so only that subtype can be placed
        ''' here and no xsi:type is needed for it.
        ''' </summary>
        Private queryField As queryFullText

        ''' <summary>
        ''' A Nothing query writes no query element; the criteria then carry only whichever html,
        ''' limit and offset values are flagged as specified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> _
        Public Property query() As queryFullText
            Get
                Return Me.queryField
            End Get
            Set(value As queryFullText)
                Me.queryField = value
                Me.RaisePropertyChanged("query")
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Shared base for message requests, holding the target email and the message body object;
    ''' XmlInclude names draftMessageInput and sendMessageInput as the concrete forms.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute()>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>
    <Xml.Serialization.XmlIncludeAttribute(GetType(draftMessageInput)), Xml.Serialization.XmlIncludeAttribute(GetType(sendMessageInput))>
    Public MustInherit Class abstractMessageInput
        Implements System.ComponentModel.INotifyPropertyChanged

        Private emailField As String

        ''' <summary>
        ''' Holds a reference to the messageToSend, so later edits to that object show up in this
        ''' input as well; the setter raises "message" only when a new object is assigned, not when
        ''' the nested message changes.
        ''' </summary>
        Private messageField As messageToSend

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> _
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set(value As String)
                Me.emailField = value
                Me.RaisePropertyChanged("email")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> _
        Public Property message() As messageToSend
            Get
                Return Me.messageField
            End Get
            Set(value As messageToSend)
                Me.messageField = value
                Me.RaisePropertyChanged("message")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Describes an outgoing message: recipients, attachments, body text and options. Strings and
    ''' arrays are omitted when Nothing, while each Integer or Boolean option needs its Specified
    ''' flag set to be sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute()>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>
    Public Class messageToSend
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Stored as an array reference, so the caller's array is kept as given; resizing means
        ''' assigning a new array, which also raises the change event.
        ''' </summary>
        Private addressesField() As address

        Private attachmentsField() As attachment

        Private bodyField As String

        Private dispositionNotificationToField As String

        Private isAccuseField As Boolean

        Private isAccuseFieldSpecified As Boolean

        Private isHtmlField As Boolean

        Private isHtmlFieldSpecified As Boolean

        Private messageIdField As Integer

        Private messageIdFieldSpecified As Boolean

        Private messageTransferedIdField As Integer

        Private messageTransferedIdFieldSpecified As Boolean

        Private priorityField As String

        Private replyTypeField As String

        Private subjectField As String

        ''' <summary>
        ''' With XmlElement on an array there is no wrapper: each item becomes its own element named
        ''' addresses. For two recipients the output holds two sibling addresses elements.
        ''' IsNullable writes a Nothing item as an element marked xsi:nil, while a Nothing array
        ''' writes no addresses element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("addresses", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)> _
        Public Property addresses() As address()
            Get
                Return Me.addressesField
            End Get
            Set(value As address())
                Me.addressesField = value
                Me.RaisePropertyChanged("addresses")
            End Set
        End Property

        ''' <summary>
        ''' Serialized like addresses: one attachments element per item, nil-marked items for
        ''' Nothing entries, and nothing for a Nothing array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("attachments", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=1)> _
        Public Property attachments() As attachment()
            Get
                Return Me.attachmentsField
            End Get
            Set(value As attachment())
                Me.attachmentsField = value
                Me.RaisePropertyChanged("attachments")
            End Set
        End Property

        ''' <summary>
        ''' Whether this text is treated as HTML depends on isHtml, which is only sent when
        ''' isHtmlSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> _
        Public Property body() As String
            Get
                Return Me.bodyField
            End Get
            Set(value As String)
                Me.bodyField = value
                Me.RaisePropertyChanged("body")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)> _
        Public Property dispositionNotificationTo() As String
            Get
                Return Me.dispositionNotificationToField
            End Get
            Set(value As String)
                Me.dispositionNotificationToField = value
                Me.RaisePropertyChanged("dispositionNotificationTo")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)> _
        Public Property isAccuse() As Boolean
            Get
                Return Me.isAccuseField
            End Get
            Set(value As Boolean)
                Me.isAccuseField = value
                Me.RaisePropertyChanged("isAccuse")
            End Set
        End Property

        ''' <summary>
        ''' Gates isAccuse; isAccuse = True alone writes nothing, so both must be set to send it.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property isAccuseSpecified() As Boolean
            Get
                Return Me.isAccuseFieldSpecified
            End Get
            Set(value As Boolean)
                Me.isAccuseFieldSpecified = value
                Me.RaisePropertyChanged("isAccuseSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)> _
        Public Property isHtml() As Boolean
            Get
                Return Me.isHtmlField
            End Get
            Set(value As Boolean)
                Me.isHtmlField = value
                Me.RaisePropertyChanged("isHtml")
            End Set
        End Property

        ''' <summary>
        ''' Gates isHtml; left False, the service receives no isHtml element and applies whatever
        ''' its own default is.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property isHtmlSpecified() As Boolean
            Get
                Return Me.isHtmlFieldSpecified
            End Get
            Set(value As Boolean)
                Me.isHtmlFieldSpecified = value
                Me.RaisePropertyChanged("isHtmlSpecified")
            End Set
        End Property

        ''' <summary>
        ''' A messageId of 0 is written only with messageIdSpecified True, so the flag, not the
        ''' value, tells whether an id is meant.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)> _
        Public Property messageId() As Integer
            Get
                Return Me.messageIdField
            End Get
            Set(value As Integer)
                Me.messageIdField = value
                Me.RaisePropertyChanged("messageId")
            End Set
        End Property

        ''' <summary>
        ''' Presence flag for messageId; XmlIgnore keeps the flag itself out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property messageIdSpecified() As Boolean
            Get
                Return Me.messageIdFieldSpecified
            End Get
            Set(value As Boolean)
                Me.messageIdFieldSpecified = value
                Me.RaisePropertyChanged("messageIdSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)> _
        Public Property messageTransferedId() As Integer
            Get
                Return Me.messageTransferedIdField
            End Get
            Set(value As Integer)
                Me.messageTransferedIdField = value
                Me.RaisePropertyChanged("messageTransferedId")
            End Set
        End Property

        ''' <summary>
        ''' Gates messageTransferedId the same way as the other numeric options in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property messageTransferedIdSpecified() As Boolean
            Get
                Return Me.messageTransferedIdFieldSpecified
            End Get
            Set(value As Boolean)
                Me.messageTransferedIdFieldSpecified = value
                Me.RaisePropertyChanged("messageTransferedIdSpecified")
            End Set
        End Property

        ''' <summary>
        ''' priority and replyType are free strings with no checks here; the allowed values are
        ''' decided by the service.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)> _
        Public Property priority() As String
            Get
                Return Me.priorityField
            End Get
            Set(value As String)
                Me.priorityField = value
                Me.RaisePropertyChanged("priority")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)> _
        Public Property replyType() As String
            Get
                Return Me.replyTypeField
            End Get
            Set(value As String)
                Me.replyTypeField = value
                Me.RaisePropertyChanged("replyType")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)> _
        Public Property subject() As String
            Get
                Return Me.subjectField
            End Get
            Set(value As String)
                Me.subjectField = value
                Me.RaisePropertyChanged("subject")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same copy-then-invoke pattern as in abstractQuery; this class keeps its own separate
        ''' event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Base for message replies; unlike the input base it is not MustInherit, so it can be created
    ''' and deserialized directly as well as through draftMessageOutput or sendMessageOutput, which
    ''' XmlInclude names.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute()>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>
    <Xml.Serialization.XmlIncludeAttribute(GetType(draftMessageOutput)), Xml.Serialization.XmlIncludeAttribute(GetType(sendMessageOutput))>
    Public Class abstractMessageOutput
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds the validation result the service returns for the message; Nothing when the reply
        ''' had no message element.
        ''' </summary>
        Private messageField As messageValidate

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> _
        Public Property message() As messageValidate
            Get
                Return Me.messageField
            End Get
            Set(value As messageValidate)
                Me.messageField = value
                Me.RaisePropertyChanged("message")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Result data for a message: its attachments, date text, id and size, with id and size
    ''' carrying Specified flags to show whether the reply contained them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute()>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>
    Public Class messageValidate
        Implements System.ComponentModel.INotifyPropertyChanged

        Private attachmentsField() As attachment

        ''' <summary>
        ''' The date is kept as the raw text from the XML and never parsed here, so any conversion
        ''' and its format rules are the caller's job.
        ''' </summary>
        Private dateField As String

        Private messageIdField As Integer

        Private messageIdFieldSpecified As Boolean

        Private sizeField As Long

        Private sizeFieldSpecified As Boolean

        ''' <summary>
        ''' Read back the same way it is written in messageToSend: each attachments element becomes
        ''' one array item, and a nil-marked element becomes a Nothing item.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("attachments", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)> _
        Public Property attachments() As attachment()
            Get
                Return Me.attachmentsField
            End Get
            Set(value As attachment())
                Me.attachmentsField = value
                Me.RaisePropertyChanged("attachments")
            End Set
        End Property

        ''' <summary>
        ''' Brackets escape the VB keyword Date so it can serve as the property name; the event
        ''' still reports the plain name "date".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> _
        Public Property [date]() As String
            Get
                Return Me.dateField
            End Get
            Set(value As String)
                Me.dateField = value
                Me.RaisePropertyChanged("date")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> _
        Public Property messageId() As Integer
            Get
                Return Me.messageIdField
            End Get
            Set(value As Integer)
                Me.messageIdField = value
                Me.RaisePropertyChanged("messageId")
            End Set
        End Property

        ''' <summary>
        ''' After deserialization, True means the reply contained a messageId; False leaves
        ''' messageId at 0, which should not be read as a real id.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property messageIdSpecified() As Boolean
            Get
                Return Me.messageIdFieldSpecified
            End Get
            Set(value As Boolean)
                Me.messageIdFieldSpecified = value
                Me.RaisePropertyChanged("messageIdSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Held as Long rather than Integer, so values above 2147483647 deserialize without
        ''' overflow.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)> _
        Public Property size() As Long
            Get
                Return Me.sizeField
            End Get
            Set(value As Long)
                Me.sizeField = value
                Me.RaisePropertyChanged("size")
            End Set
        End Property

        ''' <summary>
        ''' Presence flag for size; False means the reply held no size and the 0 in size is only the
        ''' default.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property sizeSpecified() As Boolean
            Get
                Return Me.sizeFieldSpecified
            End Get
            Set(value As Boolean)
                Me.sizeFieldSpecified = value
                Me.RaisePropertyChanged("sizeSpecified")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same copy-then-invoke pattern; since every setter calls it, a reader filling this object
        ''' raises one event per element it sets, even for the Specified flags.
        ''' </summary>
        Protected Sub RaisePropertyChanged(propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

End Namespace
