' XML-serializable data types used by the ServiceDMT client, grouped under two XML namespaces.
' LOGICIEL and IdentiteStringRef belong to one namespace; the address, telecommunication and
' _SI_INFOMT identity types belong to the other. XmlSerializer writes each property as a child
' element in its Order. The identity types are the exception: they write one value as an attribute
' and the other as the element's text. Every setter stores its value and then raises
' PropertyChanged with the property's name, so bound views follow each change.
Option Strict On
Option Explicit On


Namespace ServiceDMT
    
    ''' <summary>
    ''' Its properties declare no Form, so their elements are qualified with this type's namespace.
    ''' This differs from the unqualified elements of the attachment types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class LOGICIEL
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nested identity element; when Nothing the IDAM element is not written at all.
        ''' </summary>
        Private iDAMField As IdentiteStringRef
        
        Private versionField As String
        
        Private instanceField As String
        
        Private nomField As String
        
        ''' <summary>
        ''' Order 0 to 3 fixes the sequence IDAM, Version, Instance, Nom, so reordering these
        ''' attributes changes the XML produced.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IDAM() As IdentiteStringRef
            Get
                Return Me.iDAMField
            End Get
            Set
                ' The field is set before the event so handlers read the new value; the event
                ' fires even when the value is unchanged.
                Me.iDAMField = value
                Me.RaisePropertyChanged("IDAM")
            End Set
        End Property
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                Me.nomField = value
                Me.RaisePropertyChanged("Nom")
            End Set
        End Property
        
        ''' <summary>
        ''' Declared to satisfy INotifyPropertyChanged so bindings can listen for changes by
        ''' property name.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' With no subscribers RaiseEvent does nothing. The string must equal the property name for
        ''' a binding to match it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps one element to one attribute plus text content. With R = "a" and Value = "b", the
    ''' element is written as &lt;IDAM R="a"&gt;b&lt;/IDAM&gt; when used as LOGICIEL.IDAM.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class IdentiteStringRef
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' Written as an XML attribute named R on the enclosing element; Nothing omits the
        ''' attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property R() As String
            Get
                Return Me.rField
            End Get
            Set
                Me.rField = value
                Me.RaisePropertyChanged("R")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText makes Value the element's inner text, so the element can have no child elements.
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
    ''' Postal address as eleven text fields serialized in Order 0 to 10. Every field is a string,
    ''' so values are sent exactly as given, with no numeric formatting or checks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Adresse_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private destinataireField As String
        
        Private pointRemiseField As String
        
        Private complementField As String
        
        Private numeroVoieField As String
        
        Private indiceRepetitionField As String
        
        Private typeVoieField As String
        
        Private nomVoieField As String
        
        Private mentionDistributionField As String
        
        Private codePostalField As String
        
        Private communeField As String
        
        Private codePaysField As String
        
        ''' <summary>
        ''' Order 0; the receiver's schema expects destinataire first and codePays last.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property destinataire() As String
            Get
                Return Me.destinataireField
            End Get
            Set
                Me.destinataireField = value
                Me.RaisePropertyChanged("destinataire")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property pointRemise() As String
            Get
                Return Me.pointRemiseField
            End Get
            Set
                Me.pointRemiseField = value
                Me.RaisePropertyChanged("pointRemise")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property complement() As String
            Get
                Return Me.complementField
            End Get
            Set
                Me.complementField = value
                Me.RaisePropertyChanged("complement")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property numeroVoie() As String
            Get
                Return Me.numeroVoieField
            End Get
            Set
                Me.numeroVoieField = value
                Me.RaisePropertyChanged("numeroVoie")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property indiceRepetition() As String
            Get
                Return Me.indiceRepetitionField
            End Get
            Set
                Me.indiceRepetitionField = value
                Me.RaisePropertyChanged("indiceRepetition")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property typeVoie() As String
            Get
                Return Me.typeVoieField
            End Get
            Set
                Me.typeVoieField = value
                Me.RaisePropertyChanged("typeVoie")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property nomVoie() As String
            Get
                Return Me.nomVoieField
            End Get
            Set
                Me.nomVoieField = value
                Me.RaisePropertyChanged("nomVoie")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property mentionDistribution() As String
            Get
                Return Me.mentionDistributionField
            End Get
            Set
                Me.mentionDistributionField = value
                Me.RaisePropertyChanged("mentionDistribution")
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as text, so whatever characters are assigned go out unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property codePostal() As String
            Get
                Return Me.codePostalField
            End Get
            Set
                Me.codePostalField = value
                Me.RaisePropertyChanged("codePostal")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property commune() As String
            Get
                Return Me.communeField
            End Get
            Set
                Me.communeField = value
                Me.RaisePropertyChanged("commune")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 10 closes the address sequence; a field added later would need a higher Order to
        ''' keep this layout.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property codePays() As String
            Get
                Return Me.codePaysField
            End Get
            Set
                Me.codePaysField = value
                Me.RaisePropertyChanged("codePays")
            End Set
        End Property
        
        ''' <summary>
        ''' Same change notification pattern as the other data types.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A contact entry of a Type and a Numero, both free text, written in that order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Telecommunication_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private typeField As String
        
        Private numeroField As String
        
        ''' <summary>
        ''' No value is checked against a list, so any string is accepted and serialized.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                Me.RaisePropertyChanged("Type")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("Numero")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as IdentiteStringRef, R as attribute and Value as text, but in the other XML
    ''' namespace. The two are distinct types, so values must be copied field by field between them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class IdentiteStringRef_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' Serialized as attribute R; a Nothing value leaves the attribute out.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property R() As String
            Get
                Return Me.rField
            End Get
            Set
                Me.rField = value
                Me.RaisePropertyChanged("R")
            End Set
        End Property
        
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
    
End Namespace
