' Declares the SOAP body types for two request and reply pairs, searchRecipient and listEmails,
' plus the XML data classes ErreurTechnique and listEmailsInput. A caller fills a data object such
' as listEmailsInput and stores it in the request's single public field. Because these contracts
' are unwrapped, WCF writes that field straight into the SOAP body, and the reply is read back as
' an array from the response class's single field. Both data classes keep their values in private
' fields and raise PropertyChanged on every property assignment, so a bound view sees each change.
Option Strict On
Option Explicit On

' Fault and messages of AnnuaireService that no other file holds, written like the generated ones of the other mail services.
Namespace ServiceAnnuaire
    
    ''' <summary>
    ''' Holds a single code string. IsNullable true on the element means a Nothing code is written
    ''' as an empty element marked xsi:nil rather than being left out, so a reader always finds a
    ''' code element.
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                ' The string passed here must match the property name exactly, because listeners
                ' compare it against that name. The event fires on every assignment, even when the
                ' new value equals the old one.
                Me.RaisePropertyChanged("code")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' In Visual Basic, RaiseEvent does nothing when no handler is attached, so no test for
            ' Nothing is needed before raising.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class listEmailsInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idNatField As String
        
        ''' <summary>
        ''' Unlike code above, idNat has no IsNullable setting, so when it is Nothing the element is
        ''' simply omitted from the request.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property idNat() As String
            Get
                Return Me.idNatField
            End Get
            Set
                Me.idNatField = value
                Me.RaisePropertyChanged("idNat")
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
    Public Class searchRecipient
        
        ''' <summary>
        ''' IsWrapped false means no operation wrapper is added. This field becomes the body's only
        ''' element, named searchRecipient in the services namespace by the Name setting, so the 1
        ''' suffix never reaches the wire.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="searchRecipient", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public searchRecipient1 As searchRecipientInput
        
        ''' <summary>
        ''' The public parameterless constructor lets WCF create the message first and then fill its
        ''' body field.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class searchRecipientResponse
        
        ''' <summary>
        ''' The reply is an outer searchRecipientResponse element with one unqualified professionnel
        ''' child per array item. When that element is absent the field stays Nothing, so test it
        ''' before looping.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="searchRecipientResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute("professionnel", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public searchRecipientResponse1() As professionnel
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class listEmails
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="listEmails", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public listEmails1 As listEmailsInput
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class listEmailsResponse
        
        ''' <summary>
        ''' Same layout as the search reply, but each item is a plain string written as an
        ''' unqualified email element. For example, two addresses give one listEmailsResponse
        ''' element with two email children.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="listEmailsResponse", [Namespace]:="http://services.msg.mss.asip.fr/", Order:=0),  _
         System.Xml.Serialization.XmlArrayItemAttribute("email", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public listEmailsResponse1() As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
End Namespace
