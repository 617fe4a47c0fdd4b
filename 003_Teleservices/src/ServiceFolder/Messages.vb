' Provides the SOAP messages and XML payloads for seven FolderService operations: createFolder,
' moveFolder, renameFolder, deleteFolder, trashFolder, emptyFolder and listFolders. Each request
' class wraps one input object in a single unwrapped body field. The inputs shown name the mailbox
' by an email string and, where one folder is targeted, by an integer folderId. Only listFolders
' and createFolder return data, as a folder array and a createFolderOutput. Rename, delete, trash,
' empty and move reply with empty wrapped bodies. The input classes and folder keep their values
' in private fields and raise PropertyChanged from each setter, so they can be bound directly.
Option Strict On
Option Explicit On

' Folder types and messages of FolderService that no other file holds, written like the generated ones beside them.
Namespace ServiceFolder
    
    ''' <summary>
    ''' One entry of a listFolders reply: an integer id, a name and the integer id of its parent.
    ''' folder holds no child list, so the hierarchy is carried only by these id numbers, and a
    ''' listFoldersResponse is a flat array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class folder
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Elements go out in the order folderId, folderName, folderParentId, fixed by Order 0, 1
        ''' and 2. Renumbering them changes that sequence on the wire.
        ''' </summary>
        Private folderIdField As Integer
        
        Private folderNameField As String
        
        ''' <summary>
        ''' folderParentId is a plain Integer, so it always has a value after reading. A missing
        ''' element reads as 0, which cannot be told apart from a 0 that was actually sent.
        ''' </summary>
        Private folderParentIdField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property folderId() As Integer
            Get
                Return Me.folderIdField
            End Get
            Set
                Me.folderIdField = value
                ' Each setter raises PropertyChanged with its own property's name right after
                ' storing the value. Copying a property block without changing that string would
                ' signal the wrong property.
                Me.RaisePropertyChanged("folderId")
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing folderName is left out of the XML because no IsNullable setting is present.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property folderName() As String
            Get
                Return Me.folderNameField
            End Get
            Set
                Me.folderNameField = value
                Me.RaisePropertyChanged("folderName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property folderParentId() As Integer
            Get
                Return Me.folderParentIdField
            End Get
            Set
                Me.folderParentIdField = value
                Me.RaisePropertyChanged("folderParentId")
            End Set
        End Property
        
        ''' <summary>
        ''' Declared to satisfy INotifyPropertyChanged. Attached handlers are called synchronously
        ''' from each setter, before the setter returns.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent is a no-op when nothing is subscribed, so objects built only for
            ' serialization pay no handler cost.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' deleteFolderInput, emptyFolderInput and trashFolderInput have the same two elements, email
    ''' then folderId. Each is still its own XML type named after its class, so one cannot stand in
    ''' for another in a request.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class deleteFolderInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
        ''' <summary>
        ''' folderId is a value type and is always sent. If it is never set, the request carries
        ''' folderId 0.
        ''' </summary>
        Private folderIdField As Integer
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Sent inside emptyFolder. It has the same fields and rules as deleteFolderInput, and its
    ''' reply carries no data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class emptyFolderInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
        Private folderIdField As Integer
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Sent inside trashFolder. As with the other two id-only inputs, email is omitted when Nothing
    ''' and folderId is always written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class trashFolderInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
        Private folderIdField As Integer
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds folderName after email and folderId, with Order 0, 1 and 2 fixing that sequence.
    ''' Because Order is set on every element, any new property here must also get one, or
    ''' XmlSerializer refuses the class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class renameFolderInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
        ''' <summary>
        ''' folderId comes before folderName in the sequence. A rename to an empty string still
        ''' sends an empty folderName element, while a Nothing name sends none.
        ''' </summary>
        Private folderIdField As Integer
        
        Private folderNameField As String
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property folderName() As String
            Get
                Return Me.folderNameField
            End Get
            Set
                ' As in folder, the new name is stored before the event, so handlers read the
                ' updated value.
                Me.folderNameField = value
                Me.RaisePropertyChanged("folderName")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Only the mailbox address is sent; this input has no folder filter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class listFoldersInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class moveFolder
        
        ''' <summary>
        ''' The Name setting gives the body element the name moveFolder, and moveFolderInput is
        ''' written as its content. When this field is Nothing, IsNullable true makes it an xsi:nil
        ''' element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="moveFolder", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public moveFolder1 As moveFolderInput
        
        ''' <summary>
        ''' The parameterless constructor lets WCF create the message first and then set its body
        ''' field.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wrapped with no members, so the reply body is only an empty moveFolderResponse element in
    ''' the services namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="moveFolderResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class moveFolderResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class createFolder
        
        ''' <summary>
        ''' Carries a createFolderInput directly as the body element createFolder, with no operation
        ''' wrapper because IsWrapped is false.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="createFolder", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public createFolder1 As createFolderInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class createFolderResponse
        
        ''' <summary>
        ''' Unlike the other folder replies, this one is unwrapped and has a body member, so the
        ''' caller reads a createFolderOutput from createFolderResponse1.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="createFolderResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public createFolderResponse1 As createFolderOutput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class emptyFolder
        
        ''' <summary>
        ''' The 1 suffix exists only in code; the Name setting writes the element as emptyFolder.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="emptyFolder", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public emptyFolder1 As emptyFolderInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Same empty wrapped form as moveFolderResponse, so a caller gets no value back.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="emptyFolderResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class emptyFolderResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class listFolders
        
        ''' <summary>
        ''' Because IsNullable is true, a Nothing listFolders1 is sent as a nil element rather than
        ''' leaving the body empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="listFolders", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public listFolders1 As listFoldersInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class listFoldersResponse
        
        ''' <summary>
        ''' Each folder goes out as an unqualified folder element inside listFoldersResponse. For
        ''' three folders the body is one listFoldersResponse element with three folder children.
        ''' When that element is absent the field stays Nothing, so test it before looping.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="listFoldersResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute("folder", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public listFoldersResponse1() As folder
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class renameFolder
        
        ''' <summary>
        ''' renameFolderInput is written as the renameFolder body element. As in the other unwrapped
        ''' requests, this field is the only body member.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="renameFolder", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public renameFolder1 As renameFolderInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply has no members, so no new name or id comes back; the caller still holds the
    ''' folderId it sent.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="renameFolderResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class renameFolderResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class deleteFolder
        
        ''' <summary>
        ''' Sends deleteFolderInput as the sole deleteFolder body element, or a nil element when
        ''' this field is Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="deleteFolder", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public deleteFolder1 As deleteFolderInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' An empty wrapped deleteFolderResponse element is the whole reply body.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="deleteFolderResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class deleteFolderResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class trashFolder
        
        ''' <summary>
        ''' Sends trashFolderInput as the sole trashFolder body element, named by the Name setting
        ''' rather than by the field.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="trashFolder", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public trashFolder1 As trashFolderInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Like the delete reply, only an empty trashFolderResponse wrapper comes back, with no data to
    ''' read.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="trashFolderResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class trashFolderResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
End Namespace
