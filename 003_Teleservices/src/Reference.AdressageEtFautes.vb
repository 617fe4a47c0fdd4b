' Defines the XML data classes for WS-Addressing endpoint references and problem-action headers
' and for the SOAP 1.2 fault structure, for use with XmlSerializer. Each class keeps one private
' field per property, and each setter stores the value and then calls RaisePropertyChanged with
' that property's name, so bound listeners see every assignment. The XmlElement Order values fix
' the element sequence that the serializer writes and expects. Any and AnyAttr members keep
' unknown child elements and attributes, so extension content survives a read and write round
' trip. A Fault nests a faultcode, whose subcode chain can be of any depth, plus reasontext
' entries and an optional detail.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

''' <summary>
''' XmlType puts this type in the WS-Addressing namespace. DebuggerStepThrough makes the debugger
''' step over its trivial accessors.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
Public Class ProblemActionType
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Holds the serialized Action element. This file declares only the type AttributedURIType, so
    ''' nothing here governs its content.
    ''' </summary>
    Private actionField As AttributedURIType

    Private soapActionField As String

    ''' <summary>
    ''' Collects attributes on the element that no other member maps. The serializer fills it on
    ''' read and writes it back on write.
    ''' </summary>
    Private anyAttrField() As System.Xml.XmlAttribute

    ''' <summary>
    ''' Once one member of a class sets Order, XmlSerializer requires Order on every element-like
    ''' member of that class. Adding a new element property therefore needs its own Order value, or
    ''' serialization fails at runtime.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Action() As AttributedURIType
        Get
            Return Me.actionField
        End Get
        Set(ByVal value As AttributedURIType)
            Me.actionField = value
            Me.RaisePropertyChanged("Action")
        End Set
    End Property

    ''' <summary>
    ''' DataType anyURI makes the serializer treat the string as an xs:anyURI, so it is written as
    ''' text without a wrapper type.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="anyURI", Order:=1)>  _
    Public Property SoapAction() As String
        Get
            Return Me.soapActionField
        End Get
        Set(ByVal value As String)
            Me.soapActionField = value
            Me.RaisePropertyChanged("SoapAction")
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored array itself. Changing an element of that array raises no
    ''' PropertyChanged; only assigning a whole new array does.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set(ByVal value As System.Xml.XmlAttribute())
            Me.anyAttrField = value
            Me.RaisePropertyChanged("AnyAttr")
        End Set
    End Property

    ''' <summary>
    ''' VB creates the hidden delegate field PropertyChangedEvent for this event, and
    ''' RaisePropertyChanged reads that field.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter calls this after storing its value, with no check that the value changed, so
    ''' assigning the same value again still notifies. The name passed must match the property name
    ''' exactly, or bindings will not refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copying the delegate to a local first means a handler removed on another thread between
        ' the test and the call cannot leave a Nothing to invoke.
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the delegate is Nothing, and the sub does nothing.
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Holds only wildcard content: any child elements go into Any and any attributes go into AnyAttr,
''' with no named members.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
Public Class MetadataType
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Order 0 is still needed here because the class uses XmlAnyElement as a sequenced particle.
    ''' </summary>
    Private anyField() As System.Xml.XmlElement

    Private anyAttrField() As System.Xml.XmlAttribute

    <System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)>  _
    Public Property Any() As System.Xml.XmlElement()
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As System.Xml.XmlElement())
            Me.anyField = value
            Me.RaisePropertyChanged("Any")
        End Set
    End Property

    <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set(ByVal value As System.Xml.XmlAttribute())
            Me.anyAttrField = value
            Me.RaisePropertyChanged("AnyAttr")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Has the same wildcard-only shape as MetadataType. Arbitrary child elements and attributes are
''' carried through without interpretation.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
Public Class ReferenceParametersType
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private anyField() As System.Xml.XmlElement

    Private anyAttrField() As System.Xml.XmlAttribute

    <System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)>  _
    Public Property Any() As System.Xml.XmlElement()
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As System.Xml.XmlElement())
            Me.anyField = value
            Me.RaisePropertyChanged("Any")
        End Set
    End Property

    <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set(ByVal value As System.Xml.XmlAttribute())
            Me.anyAttrField = value
            Me.RaisePropertyChanged("AnyAttr")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Maps an endpoint reference. Address, ReferenceParameters and Metadata are written in that order,
''' followed by any extra elements and then any extra attributes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
Public Class EndpointReferenceType
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' If this is Nothing, the serializer omits the Address element rather than writing an empty
    ''' one.
    ''' </summary>
    Private addressField As AttributedURIType

    Private referenceParametersField As ReferenceParametersType

    Private metadataField As MetadataType

    ''' <summary>
    ''' Unknown child elements found after the named ones are kept here. Order 3 places them last
    ''' when writing.
    ''' </summary>
    Private anyField() As System.Xml.XmlElement

    Private anyAttrField() As System.Xml.XmlAttribute

    ''' <summary>
    ''' The Order values 0 to 3 on this class fix the element sequence. Changing them changes the
    ''' XML output and what the serializer expects when reading.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Address() As AttributedURIType
        Get
            Return Me.addressField
        End Get
        Set(ByVal value As AttributedURIType)
            Me.addressField = value
            Me.RaisePropertyChanged("Address")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property ReferenceParameters() As ReferenceParametersType
        Get
            Return Me.referenceParametersField
        End Get
        Set(ByVal value As ReferenceParametersType)
            Me.referenceParametersField = value
            Me.RaisePropertyChanged("ReferenceParameters")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property Metadata() As MetadataType
        Get
            Return Me.metadataField
        End Get
        Set(ByVal value As MetadataType)
            Me.metadataField = value
            Me.RaisePropertyChanged("Metadata")
        End Set
    End Property

    ''' <summary>
    ''' Only elements that no named property claims end up here.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute(Order:=3)>  _
    Public Property Any() As System.Xml.XmlElement()
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As System.Xml.XmlElement())
            Me.anyField = value
            Me.RaisePropertyChanged("Any")
        End Set
    End Property

    ''' <summary>
    ''' Any attribute on the endpoint-reference element is collected here, since the class declares
    ''' no named attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set(ByVal value As System.Xml.XmlAttribute())
            Me.anyAttrField = value
            Me.RaisePropertyChanged("AnyAttr")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' XmlType places this in the SOAP 1.2 envelope namespace. The lowercase class name becomes the XML
''' type name as written.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
Public Class detail
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private anyField() As System.Xml.XmlElement

    Private anyAttrField() As System.Xml.XmlAttribute

    <System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)>  _
    Public Property Any() As System.Xml.XmlElement()
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As System.Xml.XmlElement())
            Me.anyField = value
            Me.RaisePropertyChanged("Any")
        End Set
    End Property

    <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set(ByVal value As System.Xml.XmlAttribute())
            Me.anyAttrField = value
            Me.RaisePropertyChanged("AnyAttr")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Maps one reason entry: its language tag is an attribute, and its text is the element content.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
Public Class reasontext
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private langField As String

    Private valueField As String

    ''' <summary>
    ''' Form Qualified together with the XML namespace makes the serializer write this as the
    ''' reserved xml:lang attribute, not as a plain lang attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Qualified, [Namespace]:="http://www.w3.org/XML/1998/namespace")>  _
    Public Property lang() As String
        Get
            Return Me.langField
        End Get
        Set(ByVal value As String)
            Me.langField = value
            Me.RaisePropertyChanged("lang")
        End Set
    End Property

    ''' <summary>
    ''' XmlText maps this property to the element's character content, so reasontext has no child
    ''' elements.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set(ByVal newValue As String)
            Me.valueField = newValue
            Me.RaisePropertyChanged("Value")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' This type refers to itself: each subcode may hold a nested subcode, building a chain that ends
''' where Subcode is Nothing. For example, a code holding subcode A that holds subcode B serializes
''' as three nested Value and Subcode levels.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
Public Class subcode
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private valueField As System.Xml.XmlQualifiedName

    ''' <summary>
    ''' A Nothing here ends the chain. The serializer then writes no Subcode element, and
    ''' deserialization stops at this depth.
    ''' </summary>
    Private subcodeField As subcode

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As System.Xml.XmlQualifiedName
        Get
            Return Me.valueField
        End Get
        Set(ByVal newValue As System.Xml.XmlQualifiedName)
            Me.valueField = newValue
            Me.RaisePropertyChanged("Value")
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any subcode, including one already up the chain. Such a cycle would make
    ''' serialization recurse without end.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Subcode() As subcode
        Get
            Return Me.subcodeField
        End Get
        Set(ByVal value As subcode)
            Me.subcodeField = value
            Me.RaisePropertyChanged("Subcode")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Has the same shape as subcode. It is the top of the code chain: Value holds the qualified fault
''' code, and Subcode starts the optional chain below it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
Public Class faultcode
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private valueField As System.Xml.XmlQualifiedName

    Private subcodeField As subcode

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As System.Xml.XmlQualifiedName
        Get
            Return Me.valueField
        End Get
        Set(ByVal newValue As System.Xml.XmlQualifiedName)
            Me.valueField = newValue
            Me.RaisePropertyChanged("Value")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Subcode() As subcode
        Get
            Return Me.subcodeField
        End Get
        Set(ByVal value As subcode)
            Me.subcodeField = value
            Me.RaisePropertyChanged("Subcode")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Maps the SOAP 1.2 Fault body. Code, Reason, Node, Role and Detail are written in that order, and
''' each is a child element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2003/05/soap-envelope")>  _
Public Class Fault
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private codeField As faultcode

    ''' <summary>
    ''' One entry per reason text, typically one for each language as given by each entry's lang.
    ''' </summary>
    Private reasonField() As reasontext

    Private nodeField As String

    Private roleField As String

    Private detailField As detail

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Code() As faultcode
        Get
            Return Me.codeField
        End Get
        Set(ByVal value As faultcode)
            Me.codeField = value
            Me.RaisePropertyChanged("Code")
        End Set
    End Property

    ''' <summary>
    ''' XmlArray wraps the entries in a Reason element, and each entry is written as a Text element.
    ''' With IsNullable False, Nothing entries are skipped rather than written as nil elements.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(Order:=1),  _
     System.Xml.Serialization.XmlArrayItemAttribute("Text", IsNullable:=False)>  _
    Public Property Reason() As reasontext()
        Get
            Return Me.reasonField
        End Get
        Set(ByVal value As reasontext())
            Me.reasonField = value
            Me.RaisePropertyChanged("Reason")
        End Set
    End Property

    ''' <summary>
    ''' Node and Role are anyURI strings. When they are Nothing, the serializer omits them.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="anyURI", Order:=2)>  _
    Public Property Node() As String
        Get
            Return Me.nodeField
        End Get
        Set(ByVal value As String)
            Me.nodeField = value
            Me.RaisePropertyChanged("Node")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="anyURI", Order:=3)>  _
    Public Property Role() As String
        Get
            Return Me.roleField
        End Get
        Set(ByVal value As String)
            Me.roleField = value
            Me.RaisePropertyChanged("Role")
        End Set
    End Property

    ''' <summary>
    ''' The property name differs from its type name only by case. The type detail is defined above
    ''' and holds the wildcard fault content.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property Detail() As detail
        Get
            Return Me.detailField
        End Get
        Set(ByVal value As detail)
            Me.detailField = value
            Me.RaisePropertyChanged("Detail")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Follows the same notify pattern as the other classes here. Each setter of Fault passes its
    ''' own property name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (handler) Is Nothing) Then
            handler(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
