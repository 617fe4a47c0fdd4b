' Declares the message contracts and payload types for the mailbox item operations (search,
' full-text search, send, draft, move, update and a no-op) that are exchanged with the services
' namespace in SOAP bodies. Four payload classes add no members to their abstract bases and exist
' only to give each operation's data its own XML type name. Each unwrapped contract (IsWrapped
' false) carries one body member, which becomes the only element of the SOAP body. The wrapped
' contracts have no members, so their body is just an empty wrapper element named by WrapperName.
' The two search replies carry arrays of message.
Option Strict On
Option Explicit On

' Messages of ItemService that no other file holds, written like the generated syncMessages pair beside them.
Namespace ServiceItem
    
    ''' <summary>
    ''' Holds exactly what abstractMessageInput holds; the XmlType attribute gives it its own type
    ''' name in the services namespace, separate from draftMessageInput even though both have the
    ''' same shape.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class sendMessageInput
        Inherits abstractMessageInput
        
    End Class
    
    ''' <summary>
    ''' Same shape as sendMessageInput, but typed under its own XML name, so a draft request and a
    ''' send request do not share a type name in the schema.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class draftMessageInput
        Inherits abstractMessageInput
        
    End Class
    
    ''' <summary>
    ''' Reply payload of a send, with no members beyond abstractMessageOutput; its own XmlType name
    ''' keeps it separate from draftMessageOutput.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class sendMessageOutput
        Inherits abstractMessageOutput
        
    End Class
    
    ''' <summary>
    ''' Reply payload of a draft, with the same shape as sendMessageOutput but a separate XML type
    ''' name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class draftMessageOutput
        Inherits abstractMessageOutput
        
    End Class
    
    ''' <summary>
    ''' Request of the search operation; since it is unwrapped, the SOAP body holds only the single
    ''' searchMessages element below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class searchMessages
        
        ''' <summary>
        ''' The element name on the wire comes from Name and Namespace here, not from the field
        ''' name, so the field can be renamed without changing the XML; IsNullable true writes a
        ''' Nothing value as a nil element instead of leaving it out.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="searchMessages", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public searchMessages1 As searchMessagesInput
        
        ''' <summary>
        ''' Parameterless constructor, so the contract can be created empty when a message is read
        ''' and its members filled in afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply of the search operation, also unwrapped, whose body is the single
    ''' searchMessagesResponse element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class searchMessagesResponse
        
        ''' <summary>
        ''' The array is written as one searchMessagesResponse element with an unqualified child
        ''' named message for each entry; IsNullable false means Nothing entries get no element; the
        ''' array itself can arrive as Nothing, which recevoirMessagesMSSante replaces with an empty
        ''' array before counting.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="searchMessagesResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute("message", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public searchMessagesResponse1() As message
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Request of the full-text search, laid out like searchMessages but taking a
    ''' fullTextSearchMessagesInput.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class fullTextSearchMessages
        
        ''' <summary>
        ''' Element name and namespace are fixed here; a Nothing value is sent as a nil element
        ''' because IsNullable is true.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="fullTextSearchMessages", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public fullTextSearchMessages1 As fullTextSearchMessagesInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply of the full-text search, shaped like searchMessagesResponse.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class fullTextSearchMessagesResponse
        
        ''' <summary>
        ''' Same array layout as the search reply: unqualified message children, with Nothing
        ''' entries left out.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="fullTextSearchMessagesResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute("message", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public fullTextSearchMessagesResponse1() As message
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Request of the send operation, whose body is the single sendMessage element that carries a
    ''' sendMessageInput.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class sendMessage
        
        ''' <summary>
        ''' Typed as sendMessageInput rather than the abstract base, so the serializer writes the
        ''' send type name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="sendMessage", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public sendMessage1 As sendMessageInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply of the send operation, unwrapped like its request.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class sendMessageResponse
        
        ''' <summary>
        ''' Carries the sendMessageOutput; a Nothing value is written as a nil element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="sendMessageResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public sendMessageResponse1 As sendMessageOutput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Request of the draft operation, parallel to sendMessage but with draftMessageInput.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class draftMessage
        
        ''' <summary>
        ''' The element is named draftMessage in the services namespace, whatever the field is
        ''' called.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="draftMessage", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public draftMessage1 As draftMessageInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply of the draft operation, which carries a draftMessageOutput.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class draftMessageResponse
        
        ''' <summary>
        ''' Nillable like the other single-element bodies.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="draftMessageResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public draftMessageResponse1 As draftMessageOutput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Request of the move operation, which carries a moveMessagesInput.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class moveMessages
        
        ''' <summary>
        ''' Sent as the moveMessages element; Nothing becomes a nil element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="moveMessages", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public moveMessages1 As moveMessagesInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wrapped and without members: the reply body is an empty moveMessagesResponse element in the
    ''' services namespace, so the operation returns no data and only the wrapper name and namespace
    ''' have to match.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="moveMessagesResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class moveMessagesResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Request of the update operation; recevoirMessagesMSSante sends one for each received
    ''' message, with operation "read" and that message's id.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class updateMessages
        
        ''' <summary>
        ''' Carries the updateMessagesInput under the updateMessages element, nil when Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="updateMessages", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public updateMessages1 As updateMessagesInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Empty wrapped reply, the same as moveMessagesResponse: only an updateMessagesResponse
    ''' wrapper element with no content.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="updateMessagesResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class updateMessagesResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wrapped request with no members, so the body is an empty noOp element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="noOp", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class noOp
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Empty wrapped reply to noOp, which carries no data beyond its wrapper element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="noOpResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class noOpResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
End Namespace
