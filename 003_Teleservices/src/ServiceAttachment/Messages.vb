' Defines the SOAP messages for two AttachmentService operations, removeAttachment and
' uploadAttachment, together with their XML payload classes and two classes that carry only a code
' string. An upload puts an uploadAttachmentInput, holding an address, a message number, a file
' name and the raw bytes, into uploadAttachment.uploadAttachment1. Its reply returns an
' uploadAttachmentOutput holding one integer part. A removal sends removeAttachmentInput with an
' address, a message number and a part number, and gets back an empty wrapped body. Each payload
' class keeps its values in private fields and raises PropertyChanged from every setter.
Option Strict On
Option Explicit On

' Faults, types and messages of AttachmentService that no other file holds, written like the generated download pair beside them.
Namespace ServiceAttachment
    
    ''' <summary>
    ''' Has the same shape as ErreurTechnique below: one nillable code string. The two are distinct
    ''' XML types, each named after its class, so a reader tells them apart by element type and not
    ''' by content.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class ErreurFonctionnelle
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                ' The notification is raised after the field is stored, so a handler that reads
                ' code sees the new value.
                Me.RaisePropertyChanged("code")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected access lets a derived class raise the event for its own properties through the
        ''' same path.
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
    Public Class ErreurTechnique
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codeField As String
        
        ''' <summary>
        ''' IsNullable true writes a Nothing code as an xsi:nil element instead of dropping it, so
        ''' the element is present in every serialized instance.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Elements are written in Order sequence: email, messageId, part. Once any member carries
    ''' Order, XmlSerializer requires it on every element member, so a new property here must get
    ''' one as well, for example 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class removeAttachmentInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
        ''' <summary>
        ''' Integer fields start at 0 and, being value types with no Specified companion, are always
        ''' written. An unset messageId therefore goes out as 0 rather than being left out, and the
        ''' same holds for part.
        ''' </summary>
        Private messageIdField As Integer
        
        Private partField As Integer
        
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
        ''' messageId sits at Order 1, between email and part. Changing these numbers changes the
        ''' element order on the wire.
        ''' </summary>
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Serialized in the order email, messageId, fileName, file. The name and the bytes travel as
    ''' separate elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class uploadAttachmentInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private emailField As String
        
        Private messageIdField As Integer
        
        Private fileNameField As String
        
        ''' <summary>
        ''' The setter stores the caller's array reference, not a copy. Changing that array after
        ''' assignment but before the call therefore changes what is sent.
        ''' </summary>
        Private fileField As Byte()
        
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
        Public Property messageId() As Integer
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
                Me.RaisePropertyChanged("messageId")
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing fileName is omitted because the element has no IsNullable setting.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
                Me.RaisePropertyChanged("fileName")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer writes a Byte array as base64 text, which is about four thirds of the raw
        ''' size. For example, a 3,000-byte file becomes 4,000 characters in the request.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property file() As Byte()
            Get
                Return Me.fileField
            End Get
            Set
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
    ''' Carries only the integer part produced by the upload. Because part is a value type, a reply
    ''' that lacks the element reads as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class uploadAttachmentOutput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private partField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property part() As Integer
            Get
                Return Me.partField
            End Get
            Set
                Me.partField = value
                Me.RaisePropertyChanged("part")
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
    Public Class removeAttachment
        
        ''' <summary>
        ''' With IsWrapped false the body holds just one removeAttachment element built from this
        ''' field. The Name setting keeps the 1 suffix out of the XML, and IsNullable sends a
        ''' Nothing payload as a nil element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="removeAttachment", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public removeAttachment1 As removeAttachmentInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Has no body members and is wrapped, so a reply is only an empty removeAttachmentResponse
    ''' element in the services namespace. It carries no data beyond the fact that the call
    ''' returned.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="removeAttachmentResponse", WrapperNamespace:="http://services.msg.mss.asip.fr/", IsWrapped:=true)>  _
    Public Class removeAttachmentResponse
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class uploadAttachment
        
        ''' <summary>
        ''' IsNullable true lets a Nothing payload go out as a nil uploadAttachment element instead
        ''' of dropping the body element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="uploadAttachment", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public uploadAttachment1 As uploadAttachmentInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class uploadAttachmentResponse
        
        ''' <summary>
        ''' Unlike removeAttachmentResponse, this reply is unwrapped: the body holds one
        ''' uploadAttachmentResponse element whose content is the part value.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="uploadAttachmentResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public uploadAttachmentResponse1 As uploadAttachmentOutput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
End Namespace
