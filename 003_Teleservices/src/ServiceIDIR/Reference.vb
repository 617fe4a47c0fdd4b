' Defines XML-serializable data classes for SOAP messages handled through System.Web.Services:
' identification records (Assure, NIR, Beneficiaire, NIRCertifie), WS-Addressing structures
' (ProblemActionType, MetadataType, ReferenceParametersType, EndpointReferenceType) and a LOGICIEL
' descriptor. Each class keeps its values in private fields behind properties. Every setter stores
' the new value and then calls that class's own RaisePropertyChanged, which fires
' INotifyPropertyChanged.PropertyChanged with the property name. XmlSerializer reads and writes
' the properties in the element sequence fixed by their Order values, under the XML namespace set
' on each class. Classes nest by reference (Assure holds a NIR, Beneficiaire a NIRCertifie,
' EndpointReferenceType a ReferenceParametersType and a MetadataType), and a change inside a
' nested object raises only that object's event, never its holder's.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceIDIR
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Partial Public Class Assure
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Assure's only state. It stays Nothing until assigned, and while it is Nothing
        ''' XmlSerializer writes no Id element.
        ''' </summary>
        Private idField As NIR
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Id() As NIR
            Get
                ' Returns the stored NIR instance itself, so a caller editing its Num or Cle
                ' changes what this Assure serializes without any Id notification firing here.
                Return Me.idField
            End Get
            Set
                ' The field is written before the event is raised, so a handler that reads Id
                ' inside PropertyChanged already sees the new value.
                Me.idField = value
                ' Raised on every assignment, even when the same value is set again, because
                ' nothing compares the old and new values.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic backs this event with a hidden field named PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate into a local first means a handler removed on another thread
            ' between the test and the call cannot leave a Nothing to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers this is a no-op, so the setters that XmlSerializer calls while
            ' reading a message only pay for the test.
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is always Me and the name is the literal each setter passes, so
                ' renaming a property without changing its literal leaves binding listeners
                ' waiting on the old name.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Partial Public Class NIR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Held as text exactly as received or assigned; no length, digit or format check happens
        ''' anywhere in this class.
        ''' </summary>
        Private numField As String
        
        ''' <summary>
        ''' Order 1 on Cle against Order 0 on Num makes the Cle element always follow Num on the
        ''' wire; swapping the Order values changes the message layout.
        ''' </summary>
        Private cleField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Num() As String
            Get
                Return Me.numField
            End Get
            Set
                ' Assigning Nothing is accepted, and XmlSerializer then omits the Num element.
                Me.numField = value
                Me.RaisePropertyChanged("Num")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Cle() As String
            Get
                Return Me.cleField
            End Get
            Set
                ' Same pattern as Num: store, then notify with the literal name "Cle".
                Me.cleField = value
                Me.RaisePropertyChanged("Cle")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each class carries its own copy of this raiser because the event field it reads is
        ''' private to that class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Partial Public Class Beneficiaire
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Uses NIRCertifie rather than NIR, so a Beneficiaire's identifier can carry a
        ''' certification date that an Assure's Id cannot.
        ''' </summary>
        Private nirField As NIRCertifie
        
        ''' <summary>
        ''' The birth-date element is kept as a raw String, not a Date, so whatever text arrives is
        ''' passed through without parsing or reformatting.
        ''' </summary>
        Private dateNaiField As String
        
        ''' <summary>
        ''' The XML type of Rang is xs:integer, which has no size limit; a String holds any number
        ''' of digits where Integer or Long could overflow.
        ''' </summary>
        Private rangField As String
        
        Private porteurField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nir() As NIRCertifie
            Get
                Return Me.nirField
            End Get
            Set
                Me.nirField = value
                Me.RaisePropertyChanged("Nir")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DateNai() As String
            Get
                Return Me.dateNaiField
            End Get
            Set
                Me.dateNaiField = value
                Me.RaisePropertyChanged("DateNai")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property Rang() As String
            Get
                Return Me.rangField
            End Get
            Set
                ' Stored as given; nothing in the setter checks that the text is actually an
                ' integer.
                Me.rangField = value
                Me.RaisePropertyChanged("Rang")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Porteur() As String
            Get
                ' Porteur is the last element (Order 3) and, like the other strings here, is
                ' omitted from the output when Nothing.
                Return Me.porteurField
            End Get
            Set
                Me.porteurField = value
                Me.RaisePropertyChanged("Porteur")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Partial Public Class NIRCertifie
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numField As String
        
        Private cleField As String
        
        ''' <summary>
        ''' Date is a value type and can never be Nothing, so whether the element is written depends
        ''' on DateCertificationSpecified rather than on this field.
        ''' </summary>
        Private dateCertificationField As Date
        
        ''' <summary>
        ''' Follows the XmlSerializer "Specified" naming pattern: when False, DateCertification is
        ''' not written; when reading, the serializer sets it True only if the element was present.
        ''' </summary>
        Private dateCertificationFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Num() As String
            Get
                Return Me.numField
            End Get
            Set
                Me.numField = value
                Me.RaisePropertyChanged("Num")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Cle() As String
            Get
                Return Me.cleField
            End Get
            Set
                Me.cleField = value
                Me.RaisePropertyChanged("Cle")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=2)>  _
        Public Property DateCertification() As Date
            Get
                ' With DataType "date" only the year, month and day are written; any time of day
                ' is dropped, and a value read back has its time at midnight.
                Return Me.dateCertificationField
            End Get
            Set
                ' Assigning DateCertification does not set DateCertificationSpecified, so a caller
                ' who sets only the date sends a message without it.
                Me.dateCertificationField = value
                Me.RaisePropertyChanged("DateCertification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateCertificationSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag itself out of the XML; it only steers whether
                ' DateCertification is emitted.
                Return Me.dateCertificationFieldSpecified
            End Get
            Set
                ' Changing the flag raises its own notification, separate from
                ' DateCertification's, so a listener watching the date alone misses it.
                Me.dateCertificationFieldSpecified = value
                Me.RaisePropertyChanged("DateCertificationSpecified")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Partial Public Class ProblemActionType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' First element (Order 0), ahead of SoapAction.
        ''' </summary>
        Private actionField As AttributedURIType
        
        ''' <summary>
        ''' Carries an xs:anyURI value as a plain String; the setter does not check that the text is
        ''' a well-formed URI.
        ''' </summary>
        Private soapActionField As String
        
        ''' <summary>
        ''' Receives every attribute on the element that no member maps; Nothing means there are
        ''' none.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Action() As AttributedURIType
            Get
                Return Me.actionField
            End Get
            Set
                Me.actionField = value
                Me.RaisePropertyChanged("Action")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="anyURI", Order:=1)>  _
        Public Property SoapAction() As String
            Get
                Return Me.soapActionField
            End Get
            Set
                Me.soapActionField = value
                Me.RaisePropertyChanged("SoapAction")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                ' The array is returned by reference, so changing its items does not raise
                ' AnyAttr; only assigning a new array notifies.
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
                Me.RaisePropertyChanged("AnyAttr")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Partial Public Class MetadataType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' MetadataType has no named child elements, so this array gathers every child element the
        ''' serializer finds and writes them back in array order.
        ''' </summary>
        Private anyField() As System.Xml.XmlElement
        
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)>  _
        Public Property Any() As System.Xml.XmlElement()
            Get
                ' Nothing and an empty array both produce no child elements when written.
                Return Me.anyField
            End Get
            Set
                Me.anyField = value
                Me.RaisePropertyChanged("Any")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                ' Like Any, attributes kept here round-trip without this class knowing their names
                ' or meaning.
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
                Me.RaisePropertyChanged("AnyAttr")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Partial Public Class ReferenceParametersType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same shape as MetadataType but a separate XML type, so values cannot be swapped between
        ''' the two properties of EndpointReferenceType that use them.
        ''' </summary>
        Private anyField() As System.Xml.XmlElement
        
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)>  _
        Public Property Any() As System.Xml.XmlElement()
            Get
                ' Reference parameters are stored only as loose XmlElement nodes; reading any
                ' value means inspecting the nodes directly.
                Return Me.anyField
            End Get
            Set
                Me.anyField = value
                Me.RaisePropertyChanged("Any")
            End Set
        End Property
        
        '''<remarks/>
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Partial Public Class EndpointReferenceType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Address comes first (Order 0), before ReferenceParameters and Metadata.
        ''' </summary>
        Private addressField As AttributedURIType
        
        ''' <summary>
        ''' Left as Nothing, no ReferenceParameters element is written; a set but empty instance
        ''' still writes an empty element.
        ''' </summary>
        Private referenceParametersField As ReferenceParametersType
        
        Private metadataField As MetadataType
        
        ''' <summary>
        ''' At Order 3 this catch-all collects elements that follow Address, ReferenceParameters and
        ''' Metadata and match none of them.
        ''' </summary>
        Private anyField() As System.Xml.XmlElement
        
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Address() As AttributedURIType
            Get
                Return Me.addressField
            End Get
            Set
                Me.addressField = value
                Me.RaisePropertyChanged("Address")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ReferenceParameters() As ReferenceParametersType
            Get
                Return Me.referenceParametersField
            End Get
            Set
                Me.referenceParametersField = value
                Me.RaisePropertyChanged("ReferenceParameters")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Metadata() As MetadataType
            Get
                Return Me.metadataField
            End Get
            Set
                Me.metadataField = value
                ' Replacing Metadata swaps the whole object; listeners subscribed to the old
                ' MetadataType's event stay attached to the old instance.
                Me.RaisePropertyChanged("Metadata")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyElementAttribute(Order:=3)>  _
        Public Property Any() As System.Xml.XmlElement()
            Get
                Return Me.anyField
            End Get
            Set
                Me.anyField = value
                ' Notifies under the name "Any", the same literal the other classes use for their
                ' own Any arrays; only the sender tells them apart.
                Me.RaisePropertyChanged("Any")
            End Set
        End Property
        
        '''<remarks/>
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Partial Public Class LOGICIEL
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Under its own XML namespace, distinct from the NIR and Beneficiaire classes; the IDAM
        ''' element is written first (Order 0).
        ''' </summary>
        Private iDAMField As IdentiteStringRef
        
        ''' <summary>
        ''' Version, Instance and Nom follow IDAM as Orders 1, 2 and 3, each a free-text String with
        ''' no checks.
        ''' </summary>
        Private versionField As String
        
        Private instanceField As String
        
        Private nomField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IDAM() As IdentiteStringRef
            Get
                Return Me.iDAMField
            End Get
            Set
                Me.iDAMField = value
                ' Assigning a new IDAM object raises IDAM here; later edits inside that object
                ' raise only its own notifications, if it has any.
                Me.RaisePropertyChanged("IDAM")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
                Me.RaisePropertyChanged("Version")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Instance() As String
            Get
                Return Me.instanceField
            End Get
            Set
                Me.instanceField = value
                Me.RaisePropertyChanged("Instance")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                Me.nomField = value
                ' Nom is the final element of LOGICIEL, so extra elements appended later would
                ' need Order values above 3 to keep this sequence.
                Me.RaisePropertyChanged("Nom")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The local copy taken here is what keeps the Nothing test and the invocation
            ' consistent for this class.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
