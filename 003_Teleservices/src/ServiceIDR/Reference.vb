Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace ServiceIDR
    
    ''' <summary>
    ''' Mirrors the SAML assertion element. Child elements come first in the fixed order 0 to 5, and
    ''' Version, ID and IssueInstant are written as XML attributes of the element.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>  _
    Public Class AssertionType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private issuerField As NameIDType
        
        Private signatureField As SignatureType
        
        Private subjectField As SubjectType
        
        Private conditionsField As ConditionsType
        
        Private adviceField As AdviceType
        
        ''' <summary>
        ''' Holds the mixed list of statement elements that follow Advice. Its declared type is the
        ''' abstract statement base, so each entry keeps its concrete subtype.
        ''' </summary>
        Private itemsField() As StatementAbstractType
        
        Private versionField As String
        
        Private idField As String
        
        ''' <summary>
        ''' A Date cannot be Nothing, and no Specified member accompanies it here. An unset instant
        ''' is therefore written as Date's minimum value, not left out.
        ''' </summary>
        Private issueInstantField As Date
        
        ''' <summary>
        ''' Once any element in a class carries Order, XmlSerializer needs Order on every element
        ''' member. Adding a new element property without an Order value makes the serializer fail
        ''' when it is built for this type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Issuer() As NameIDType
            Get
                Return Me.issuerField
            End Get
            Set
                Me.issuerField = value
                Me.RaisePropertyChanged("Issuer")
            End Set
        End Property
        
        ''' <summary>
        ''' Only this element lives in the XML digital signature namespace. The other children use
        ''' the assertion namespace set on the class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", Order:=1)>  _
        Public Property Signature() As SignatureType
            Get
                Return Me.signatureField
            End Get
            Set
                Me.signatureField = value
                Me.RaisePropertyChanged("Signature")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Subject() As SubjectType
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("Subject")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Conditions() As ConditionsType
            Get
                Return Me.conditionsField
            End Get
            Set
                Me.conditionsField = value
                Me.RaisePropertyChanged("Conditions")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Advice() As AdviceType
            Get
                Return Me.adviceField
            End Get
            Set
                Me.adviceField = value
                Me.RaisePropertyChanged("Advice")
            End Set
        End Property
        
        ''' <summary>
        ''' Four element names share Order 5 and so form one repeated choice. Reading an
        ''' AuthnStatement element, for example, puts an AuthnStatementType object into Items.
        ''' Writing picks the element name from each object's runtime type. Adding another statement
        ''' subtype needs another XmlElementAttribute line here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("AttributeStatement",GetType(AttributeStatementType),Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute("AuthnStatement",GetType(AuthnStatementType),Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute("AuthzDecisionStatement",GetType(AuthzDecisionStatementType),Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute("Statement",GetType(StatementAbstractType),Order:=5)>  _
        Public Property Items() As StatementAbstractType()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
                Me.RaisePropertyChanged("Items")
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing string attribute is left out of the output, so Version appears only after it
        ''' has been set.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
                Me.RaisePropertyChanged("Version")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType ID marks this attribute as xs:ID, which other parts of the document, such as a
        ''' signature reference, can point to.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="ID")>  _
        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property IssueInstant() As Date
            Get
                Return Me.issueInstantField
            End Get
            Set
                Me.issueInstantField = value
                Me.RaisePropertyChanged("IssueInstant")
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing subscribes automatically. RaiseEvent does nothing when no handler is attached,
        ''' so setters work without listeners.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raised after the field is written, even when the new value equals the old one. Handlers
        ''' therefore can see repeated notifications.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Represents a SAML name identifier. The four optional qualifiers are attributes, and the
    ''' identifier itself is the element's text.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>  _
    Public Class NameIDType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private nameQualifierField As String
        
        Private sPNameQualifierField As String
        
        Private formatField As String
        
        Private sPProvidedIDField As String
        
        Private valueField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property NameQualifier() As String
            Get
                Return Me.nameQualifierField
            End Get
            Set
                Me.nameQualifierField = value
                Me.RaisePropertyChanged("NameQualifier")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SPNameQualifier() As String
            Get
                Return Me.sPNameQualifierField
            End Get
            Set
                Me.sPNameQualifierField = value
                Me.RaisePropertyChanged("SPNameQualifier")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType anyURI tells the serializer the Format attribute is a URI, but the property
        ''' stays a plain string with no parsing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
        Public Property Format() As String
            Get
                Return Me.formatField
            End Get
            Set
                Me.formatField = value
                Me.RaisePropertyChanged("Format")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SPProvidedID() As String
            Get
                Return Me.sPProvidedIDField
            End Get
            Set
                Me.sPProvidedIDField = value
                Me.RaisePropertyChanged("SPProvidedID")
            End Set
        End Property
        
        ''' <summary>
        ''' With XmlText, Value becomes the element's character content. For example, setting Value
        ''' to "abc" with the other properties left Nothing gives an element whose only content is
        ''' abc.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' XmlInclude registers KeyInfoConfirmationDataType with the serializer. An element carrying
    ''' that type in xsi:type can then be read into this property type, and a derived instance can
    ''' be written with the matching xsi:type.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(KeyInfoConfirmationDataType)),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>  _
    Public Class SubjectConfirmationDataType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private textField() As String
        
        ''' <summary>
        ''' As a string array with XmlText, each text run inside the element becomes one entry when
        ''' read. On writing, the entries are emitted one after another as text.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Text() As String()
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
                Me.RaisePropertyChanged("Text")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds no members. It exists only so the serializer has a distinct type, in the assertion
    ''' namespace, to match with the xsi:type name.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>  _
    Public Class KeyInfoConfirmationDataType
        Inherits SubjectConfirmationDataType
    End Class
    
    ''' <summary>
    ''' Maps a SOAP 1.2 envelope element whose one attribute, qname, names an envelope version by
    ''' qualified name.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
    Public Class SupportedEnvType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private qnameField As System.Xml.XmlQualifiedName
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property qname() As System.Xml.XmlQualifiedName
            Get
                Return Me.qnameField
            End Get
            Set
                Me.qnameField = value
                Me.RaisePropertyChanged("qname")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as SupportedEnvType, with one qname attribute, but in its own class so each maps
    ''' to its own XML type in the envelope namespace.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
    Public Class NotUnderstoodType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private qnameField As System.Xml.XmlQualifiedName
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property qname() As System.Xml.XmlQualifiedName
            Get
                Return Me.qnameField
            End Get
            Set
                Me.qnameField = value
                Me.RaisePropertyChanged("qname")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps the SOAP Body without a fixed schema. Every child element and every attribute is kept
    ''' as a raw XmlElement or XmlAttribute, for the caller to read or fill.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
    Public Class Body
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private anyField() As System.Xml.XmlElement
        
        Private anyAttrField() As System.Xml.XmlAttribute
        
        ''' <summary>
        ''' XmlAnyElement with no name collects every child element, because the class has no other
        ''' element members that could claim them first.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)>  _
        Public Property Any() As System.Xml.XmlElement()
            Get
                Return Me.anyField
            End Get
            Set
                Me.anyField = value
                Me.RaisePropertyChanged("Any")
            End Set
        End Property
        
        ''' <summary>
        ''' Collects all attributes on the Body element. Writing emits each entry with its own name
        ''' and namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
                Me.RaisePropertyChanged("AnyAttr")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
