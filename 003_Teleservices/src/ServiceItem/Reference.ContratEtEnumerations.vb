' Declares the client-side WCF contract for a messaging service whose operations are sync, search,
' send, full-text search, move, update, draft and noOp. Each is offered as a blocking call and as
' a Task-returning call. Every operation uses an empty SOAP action, serializes through
' XmlSerializer, and may fail with one of two typed faults, ErreurFonctionnelle or
' ErreurTechnique. The flags, sortBy and type enums define the exact words the serializer writes
' for message flags, sort orders and recipient kinds. None of them carries XmlEnumAttribute, so
' each member name is its wire text.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports Teleservices.ServiceItem


Namespace ServiceItem
    
    ''' <summary>
    ''' ConfigurationName ServiceItem.ItemService is the value an endpoint's contract setting in
    ''' configuration must equal to bind this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://services.msg.mss.asip.fr/", ConfigurationName:="ServiceItem.ItemService")>  _
    Public Interface ItemService
        
        ''' <summary>
        ''' Action "" is shared by every operation here, so the action header never tells them apart
        ''' and only the request body element identifies the call. Each of the two
        ''' FaultContractAttributes maps a fault detail to its type, raised as FaultException(Of
        ''' ErreurFonctionnelle) or FaultException(Of ErreurTechnique). With no Namespace set, each
        ''' fault takes the attribute's default namespace.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function syncMessages(ByVal request As Teleservices.ServiceItem.syncMessages) As Teleservices.ServiceItem.syncMessagesResponse
        
        ''' <summary>
        ''' The Task variant carries only the operation attribute, with the same empty action as its
        ''' blocking twin; WCF merges the pair into one operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function syncMessagesAsync(ByVal request As Teleservices.ServiceItem.syncMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.syncMessagesResponse)
        
        ''' <summary>
        ''' Same empty action and the same two typed faults as syncMessages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function searchMessages(ByVal request As Teleservices.ServiceItem.searchMessages) As Teleservices.ServiceItem.searchMessagesResponse
        
        ''' <summary>
        ''' Paired with searchMessages through the Async suffix and the equal action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function searchMessagesAsync(ByVal request As Teleservices.ServiceItem.searchMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.searchMessagesResponse)
        
        ''' <summary>
        ''' Same fault mapping; an undeclared fault from the server arrives as a plain
        ''' FaultException.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendMessage(ByVal request As Teleservices.ServiceItem.sendMessage) As Teleservices.ServiceItem.sendMessageResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function sendMessageAsync(ByVal request As Teleservices.ServiceItem.sendMessage) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.sendMessageResponse)
        
        ''' <summary>
        ''' Follows the same pattern: empty action, XmlSerializer, and two typed faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function fullTextSearchMessages(ByVal request As Teleservices.ServiceItem.fullTextSearchMessages) As Teleservices.ServiceItem.fullTextSearchMessagesResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function fullTextSearchMessagesAsync(ByVal request As Teleservices.ServiceItem.fullTextSearchMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.fullTextSearchMessagesResponse)
        
        ''' <summary>
        ''' moveMessages follows the same pattern with its own request and response types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function moveMessages(ByVal request As Teleservices.ServiceItem.moveMessages) As Teleservices.ServiceItem.moveMessagesResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function moveMessagesAsync(ByVal request As Teleservices.ServiceItem.moveMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.moveMessagesResponse)
        
        ''' <summary>
        ''' updateMessages follows the same pattern; its typed faults are caught through the same
        ''' two detail types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function updateMessages(ByVal request As Teleservices.ServiceItem.updateMessages) As Teleservices.ServiceItem.updateMessagesResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function updateMessagesAsync(ByVal request As Teleservices.ServiceItem.updateMessages) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.updateMessagesResponse)
        
        ''' <summary>
        ''' draftMessage follows the same pattern as the other operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function draftMessage(ByVal request As Teleservices.ServiceItem.draftMessage) As Teleservices.ServiceItem.draftMessageResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function draftMessageAsync(ByVal request As Teleservices.ServiceItem.draftMessage) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.draftMessageResponse)
        
        ''' <summary>
        ''' noOp follows the same contract shape as the others, including both typed faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function noOp(ByVal request As Teleservices.ServiceItem.noOp) As Teleservices.ServiceItem.noOpResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function noOpAsync(ByVal request As Teleservices.ServiceItem.noOp) As System.Threading.Tasks.Task(Of Teleservices.ServiceItem.noOpResponse)
        
    End Interface
    
    ''' <summary>
    ''' There is no FlagsAttribute, so one value holds a single member and XmlSerializer writes one
    ''' word. An integer cast outside 0 to 11, or a combination of members, is not a defined name
    ''' and makes serialization throw.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Enum flags
        
        ''' <summary>
        ''' ATTACHMENT is member 0, so a flags field left unset holds ATTACHMENT, not NONE.
        ''' </summary>
        ATTACHMENT
        
        [DELETED]
        
        DRAFT
        
        FLAGGED
        
        FORWARDED
        
        LOW_PRIORITY
        
        ''' <summary>
        ''' NONE is member 6 (ATTACHMENT 0, DELETED 1, DRAFT 2, FLAGGED 3, FORWARDED 4, LOW_PRIORITY
        ''' 5), so it is never the default value of a field.
        ''' </summary>
        NONE
        
        PRIORITY
        
        REPLIED
        
        SENT_BY_ME
        
        UNREAD
        
        URGENT
    End Enum
    
    ''' <summary>
    ''' Sixteen members in Asc/Desc pairs over eight keys; the member name is the wire text, so
    ''' dateDesc is sent as "dateDesc". An unset field holds 0, which is attachAsc.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Enum sortBy
        
        attachAsc
        
        attachDesc
        
        dateAsc
        
        ''' <summary>
        ''' Counting from attachAsc at 0, dateDesc is 3; only its name, not this number, reaches the
        ''' XML.
        ''' </summary>
        dateDesc
        
        flagAsc
        
        flagDesc
        
        nameAsc
        
        nameDesc
        
        priorityAsc
        
        priorityDesc
        
        rcptAsc
        
        rcptDesc
        
        sizeAsc
        
        sizeDesc
        
        subjAsc
        
        subjDesc
    End Enum
    
    ''' <summary>
    ''' Members are FROM 0, TO 1, CC 2 and BCC 3, each written as its name; a field left unset
    ''' therefore means FROM.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Enum type
        
        FROM
        
        ''' <summary>
        ''' The brackets let the keyword To serve as a member name; they are not part of the XML
        ''' text, which is "TO".
        ''' </summary>
        [TO]
        
        CC
        
        BCC
    End Enum
    
End Namespace
