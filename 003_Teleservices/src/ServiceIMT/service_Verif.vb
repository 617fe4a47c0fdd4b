' Maps two XML message shapes onto plain objects for System.Xml.Serialization.XmlSerializer, plus
' a WS-Security header type that carries its content as raw XML. ContexteBAM is the root of one
' tree: its COUVERTURE holds an ASSURE, identified by a NIR, and a BENEFICIAIRE, identified by a
' NIRCertifie. Declaration is the root of a separate tree and holds an ORGANISME. Every class
' follows one pattern: a private backing field per property, and a setter that stores the value
' and then calls RaisePropertyChanged with the property's own name. No class validates, copies or
' cross-checks its values, so any consistency between levels is up to the caller.
Namespace ServiceIMT
''' <summary>
''' Keeps the whole security header as untyped XML, because no member here maps a named element or
''' attribute. On deserialization every child element ends up in Any and every attribute ends up in
''' AnyAttr. A caller reading or writing security tokens must walk these XmlElement and XmlAttribute
''' objects itself.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
Public Class SecurityHeaderType
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds the array reference exactly as it was assigned. Changing an element of the array later
    ''' does not go through the setter, so no PropertyChanged is raised for that change.
    ''' </summary>
    Private anyField() As System.Xml.XmlElement
    
    Private anyAttrField() As System.Xml.XmlAttribute
    
    ''' <summary>
    ''' Any child element of the header lands here on deserialization, whatever its name or
    ''' namespace. When the array is Nothing the serializer writes no child elements.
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
    ''' Collects every attribute on the header element, including attributes in foreign namespaces,
    ''' so that they survive a read-then-write round trip.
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
    
    ''' <summary>
    ''' RaiseEvent in Visual Basic does nothing when no handler is attached, so a setter is harmless
    ''' on an object nobody is listening to.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    ''' <summary>
    ''' Runs after the backing field has been assigned, so a handler that reads the property sees
    ''' the new value. It also fires when the new value equals the old one, because no setter
    ''' compares before storing.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Holds a NIR number with its Cle and an optional certification date, and is reached through
''' Beneficiaire.Nir.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class NIRCertifie
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private numField As String
    
    Private cleField As String
    
    ''' <summary>
    ''' A Date is a value type and cannot be Nothing, so whether the element is present is tracked
    ''' separately in dateCertificationFieldSpecified.
    ''' </summary>
    Private dateCertificationField As Date
    
    Private dateCertificationFieldSpecified As Boolean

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
    
    ''' <summary>
    ''' DataType "date" writes only the calendar-date part, so any time of day stored in this value
    ''' is dropped on output and comes back as midnight after a round trip.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=2)>  _
    Public Property DateCertification() As Date
        Get
            Return Me.dateCertificationField
        End Get
        Set
            Me.dateCertificationField = value
            Me.RaisePropertyChanged("DateCertification")
        End Set
    End Property
    
    ''' <summary>
    ''' XmlSerializer pairs this flag with DateCertification by its name. When it is False,
    ''' DateCertification is not written, even if it holds a real date. When it reads a document
    ''' that contains the element, it sets the flag to True, so callers must check it before
    ''' trusting DateCertification.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DateCertificationSpecified() As Boolean
        Get
            Return Me.dateCertificationFieldSpecified
        End Get
        Set
            Me.dateCertificationFieldSpecified = value
            Me.RaisePropertyChanged("DateCertificationSpecified")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Describes the beneficiary inside a Couverture. Its four elements are written in Order 0 to 3:
''' Nir, DateNai, Rang, Porteur.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class Beneficiaire
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private nirField As NIRCertifie
    
    ''' <summary>
    ''' Declared as a plain string with no DataType, so any text is accepted and written back as it
    ''' is. Nothing here parses or checks it as a date.
    ''' </summary>
    Private dateNaiField As String
    
    Private rangField As String
    
    Private porteurField As String
    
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
    
    ''' <summary>
    ''' DataType "integer" is the XML Schema type of unbounded size, which does not fit a
    ''' fixed-width .NET integer. The value is therefore held as text: a Rang of "2" is written as
    ''' &lt;Rang&gt;2&lt;/Rang&gt;, and callers must convert it themselves.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
    Public Property Rang() As String
        Get
            Return Me.rangField
        End Get
        Set
            Me.rangField = value
            Me.RaisePropertyChanged("Rang")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property Porteur() As String
        Get
            Return Me.porteurField
        End Get
        Set
            Me.porteurField = value
            Me.RaisePropertyChanged("Porteur")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Same Num and Cle pair as NIRCertifie but without a certification date. It is used as Assure.Id.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class NIR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private numField As String
    
    Private cleField As String
    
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Wraps one NIR under the Id element, so the insured person's number sits one level deeper in the
''' XML than the bare NIR fields.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class Assure
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private idField As NIR
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Id() As NIR
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
            Me.RaisePropertyChanged("Id")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Groups the scheme and centre codes with the insured person and the beneficiary. A member left as
''' Nothing is simply not written, so both ASSURE and BENEFICIAIRE are optional as far as this class
''' is concerned.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class Couverture
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private grandRegimeField As String
    
    Private organismeField As String
    
    Private codeCentreField As String
    
    Private aSSUREField As Assure
    
    Private bENEFICIAIREField As Beneficiaire

    ''' <summary>
    ''' Because Order is set on every element in the class, XmlSerializer writes and expects the
    ''' elements in that sequence: GrandRegime, Organisme, CodeCentre, ASSURE, BENEFICIAIRE. Adding
    ''' an element without an Order makes the serializer reject the type.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property GrandRegime() As String
        Get
            Return Me.grandRegimeField
        End Get
        Set
            Me.grandRegimeField = value
            Me.RaisePropertyChanged("GrandRegime")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Organisme() As String
        Get
            Return Me.organismeField
        End Get
        Set
            Me.organismeField = value
            Me.RaisePropertyChanged("Organisme")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property CodeCentre() As String
        Get
            Return Me.codeCentreField
        End Get
        Set
            Me.codeCentreField = value
            Me.RaisePropertyChanged("CodeCentre")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property ASSURE() As Assure
        Get
            Return Me.aSSUREField
        End Get
        Set
            Me.aSSUREField = value
            Me.RaisePropertyChanged("ASSURE")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property BENEFICIAIRE() As Beneficiaire
        Get
            Return Me.bENEFICIAIREField
        End Get
        Set
            Me.bENEFICIAIREField = value
            Me.RaisePropertyChanged("BENEFICIAIRE")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Root of the context message. Id, Temps, Emetteur, DateRef and COUVERTURE become child elements
''' in Order 0 to 4, while Nature and Version become attributes on the element itself.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class ContexteBAM
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private idField As String
    
    Private tempsField As Date
    
    Private emetteurField As String
    
    Private dateRefField As Date
    
    Private dateRefFieldSpecified As Boolean
    
    Private cOUVERTUREField As Couverture
    
    Private natureField As String
    
    Private versionField As String
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
            Me.RaisePropertyChanged("Id")
        End Set
    End Property
    
    ''' <summary>
    ''' Written as a full date and time because no DataType is set. Unlike DateRef it has no
    ''' Specified flag, so it is always emitted, even when it still holds the default Date value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Temps() As Date
        Get
            Return Me.tempsField
        End Get
        Set
            Me.tempsField = value
            Me.RaisePropertyChanged("Temps")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property Emetteur() As String
        Get
            Return Me.emetteurField
        End Get
        Set
            Me.emetteurField = value
            Me.RaisePropertyChanged("Emetteur")
        End Set
    End Property
    
    ''' <summary>
    ''' Is only written when DateRefSpecified is True. Setting DateRef alone does not set that flag,
    ''' so the caller has to set both for the element to appear.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property DateRef() As Date
        Get
            Return Me.dateRefField
        End Get
        Set
            Me.dateRefField = value
            Me.RaisePropertyChanged("DateRef")
        End Set
    End Property
    
    ''' <summary>
    ''' The serializer never writes this flag as XML of its own; it only uses it to decide whether
    ''' DateRef is present. After reading, it is True only if the input contained a DateRef element.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DateRefSpecified() As Boolean
        Get
            Return Me.dateRefFieldSpecified
        End Get
        Set
            Me.dateRefFieldSpecified = value
            Me.RaisePropertyChanged("DateRefSpecified")
        End Set
    End Property
    
    ''' <summary>
    ''' Holds the whole coverage subtree. When it is Nothing, no COUVERTURE element is written, and
    ''' none of the insured or beneficiary data appears.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property COUVERTURE() As Couverture
        Get
            Return Me.cOUVERTUREField
        End Get
        Set
            Me.cOUVERTUREField = value
            Me.RaisePropertyChanged("COUVERTURE")
        End Set
    End Property
    
    ''' <summary>
    ''' Mapped as an attribute, so it takes no part in the Order sequence above. A value of Nothing
    ''' leaves the attribute out.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Nature() As String
        Get
            Return Me.natureField
        End Get
        Set
            Me.natureField = value
            Me.RaisePropertyChanged("Nature")
        End Set
    End Property
    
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Uses the same namespace as Declaration, not the one used by Couverture, even though both classes
''' carry GrandRegime and CodeCentre. The two types are not interchangeable in XML.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
Public Class Organisme
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private grandRegimeField As String
    
    Private organisme1Field As String
    
    Private nomField As String
    
    Private codeCentreField As String
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property GrandRegime() As String
        Get
            Return Me.grandRegimeField
        End Get
        Set
            Me.grandRegimeField = value
            Me.RaisePropertyChanged("GrandRegime")
        End Set
    End Property
    
    ''' <summary>
    ''' The element name is given explicitly as "Organisme", so the XML still reads
    ''' &lt;Organisme&gt; although the property is named Organisme1. Renaming the property does not
    ''' change the XML, but editing this string does.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Organisme", Order:=1)>  _
    Public Property Organisme1() As String
        Get
            Return Me.organisme1Field
        End Get
        Set
            Me.organisme1Field = value
            Me.RaisePropertyChanged("Organisme1")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property Nom() As String
        Get
            Return Me.nomField
        End Get
        Set
            Me.nomField = value
            Me.RaisePropertyChanged("Nom")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property CodeCentre() As String
        Get
            Return Me.codeCentreField
        End Get
        Set
            Me.codeCentreField = value
            Me.RaisePropertyChanged("CodeCentre")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Pairs a declaration number with the organisation it is filed with. Numero is written first and
''' ORGANISME second.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
Public Class Declaration
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private numeroField As String
    
    Private oRGANISMEField As Organisme
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Numero() As String
        Get
            Return Me.numeroField
        End Get
        Set
            Me.numeroField = value
            Me.RaisePropertyChanged("Numero")
        End Set
    End Property
    
    ''' <summary>
    ''' The Organisme element name comes from the property name, so it reads ORGANISME in capitals
    ''' in the XML. Renaming the property would change the element name and break matching with
    ''' existing documents.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property ORGANISME() As Organisme
        Get
            Return Me.oRGANISMEField
        End Get
        Set
            Me.oRGANISMEField = value
            Me.RaisePropertyChanged("ORGANISME")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

End Namespace
