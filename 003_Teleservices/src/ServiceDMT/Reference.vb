' Defines the data shapes that XmlSerializer uses to read and write the XML messages of the
' ServiceDMT exchange. Each class holds only fields behind properties, and each property setter
' raises PropertyChanged, so the objects can be bound to a UI and serialized as they are. Nesting
' follows the XML: REPMTRAIT holds a Declaration, which holds an Organisme; Couverture holds an
' Assure with a NIR and a Beneficiaire with a NIRCertifie. Value-typed dates come with a matching
' Specified flag, and the caller must keep that flag in step with the date it belongs to.
Namespace ServiceDMT

    ''' <summary>
    ''' Root-level shape that pairs a timestamp with a Beneficiaire_SI_REQMT element;
    ''' XmlTypeAttribute puts it in its own XML namespace, which differs from the one used by
    ''' Beneficiaire below, so the two beneficiary types are not interchangeable in XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:si_reqmt")>  _
    Public Class SI_REQMT_SI_REQMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so an unset timestamp reads as Date.MinValue
        ''' rather than as missing; TempsSpecified is what tells the two cases apart.
        ''' </summary>
        Private tempsField As Date

        ''' <summary>
        ''' Backing flag for the XmlSerializer Specified pattern: when it is False, the Temps
        ''' element is left out on write; when a read finds the element, the serializer sets the
        ''' flag to True.
        ''' </summary>
        Private tempsFieldSpecified As Boolean

        Private bENEFICIAIREField As Beneficiaire_SI_REQMT

        ''' <summary>
        ''' Order fixes the position of each element within the sequence. Once one member of a type
        ''' uses Order, XmlSerializer requires it on every element member of that type, so a new
        ''' element needs its own Order value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Temps() As Date
            Get
                Return Me.tempsField
            End Get
            Set
                ' The setter stores the value and raises the event even when the new value equals
                ' the old one. It does not touch TempsSpecified, so setting only Temps leaves the
                ' timestamp out of the written XML.
                Me.tempsField = value
                Me.RaisePropertyChanged("Temps")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer links it to Temps only
        ''' through the name, so renaming either property breaks the link.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TempsSpecified() As Boolean
            Get
                Return Me.tempsFieldSpecified
            End Get
            Set
                Me.tempsFieldSpecified = value
                Me.RaisePropertyChanged("TempsSpecified")
            End Set
        End Property

        ''' <summary>
        ''' A Nothing value here makes the serializer omit the BENEFICIAIRE element entirely rather
        ''' than write an empty one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property BENEFICIAIRE() As Beneficiaire_SI_REQMT
            Get
                Return Me.bENEFICIAIREField
            End Get
            Set
                Me.bENEFICIAIREField = value
                Me.RaisePropertyChanged("BENEFICIAIRE")
            End Set
        End Property

        ''' <summary>
        ''' Raised by every setter in this class; when no handler is attached, RaiseEvent does
        ''' nothing.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Shared by all setters; the string passed must match the property name exactly, since
        ''' binding code matches on that text.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Same Num and Cle pair as NIR, plus an optional certification date; the two classes are
    ''' separate and cannot be assigned to each other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public Class NIRCertifie
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private numField As String

        Private cleField As String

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
        ''' DataType "date" writes only the calendar part: a value at 14:30 comes back at midnight
        ''' after a write and read, so the time of day is lost.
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
        ''' Must be set to True alongside DateCertification or the date is not written; a read that
        ''' lacks the element leaves it False and the date at Date.MinValue.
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
    ''' Beneficiary entry inside Couverture: a certified NIR followed by birth date, rank and the
    ''' Porteur text, written in that element order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public Class Beneficiaire
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private nirField As NIRCertifie

        ''' <summary>
        ''' Kept as a String, not a Date, so whatever text arrives is passed through unchanged and
        ''' no date parsing or range check is applied.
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
        ''' The XML type is integer, but the .NET property stays a String, so the text is carried as
        ''' written and no Int32 range applies to it on this side.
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
    ''' Plain Num and Cle pair with no date; used as the identifier of Assure.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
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
    ''' Wraps a single NIR under the element name Id; a Nothing Id writes an ASSURE element with no
    ''' children.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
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
    ''' Coverage block: three text codes followed by the ASSURE and BENEFICIAIRE sub-elements, in
    ''' the order set by the Order values 0 to 4.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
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

        ''' <summary>
        ''' Either child may be Nothing independently; each one that is Nothing is simply omitted
        ''' from the XML.
        ''' </summary>
        Private aSSUREField As Assure

        Private bENEFICIAIREField As Beneficiaire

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
    ''' Organisme details under the REPMTRAIT namespace; it has the same GrandRegime and CodeCentre
    ''' as Couverture but adds Nom and keeps its own element order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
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
        ''' The property is named Organisme1, but the attribute sets the XML element name to
        ''' Organisme, so the document sees Organisme while code and change notifications use
        ''' Organisme1.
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

        ''' <summary>
        ''' Nom sits between Organisme and CodeCentre in the element sequence; moving it requires
        ''' renumbering Order on the members that follow.
        ''' </summary>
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
    ''' Declaration holds a number and the nested ORGANISME element; REPMTRAIT reaches the Organisme
    ''' data only through this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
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
        ''' The element name comes from the property name ORGANISME, written in capitals, which
        ''' differs from the Organisme1 element inside the nested type.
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

    ''' <summary>
    ''' Top of the REPMTRAIT message: identification, an optional timestamp and the declaration as
    ''' child elements, with Nature and Version carried as XML attributes on the same element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
    Public Class REPMTRAIT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private identificationField As String

        Private tempsField As Date

        ''' <summary>
        ''' Same Specified pairing as in SI_REQMT_SI_REQMT: Temps is written only while this is
        ''' True.
        ''' </summary>
        Private tempsFieldSpecified As Boolean

        Private dECLARATIONField As Declaration

        Private natureField As String

        Private versionField As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Identification() As String
            Get
                Return Me.identificationField
            End Get
            Set
                Me.identificationField = value
                Me.RaisePropertyChanged("Identification")
            End Set
        End Property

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

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TempsSpecified() As Boolean
            Get
                Return Me.tempsFieldSpecified
            End Get
            Set
                Me.tempsFieldSpecified = value
                Me.RaisePropertyChanged("TempsSpecified")
            End Set
        End Property

        ''' <summary>
        ''' If this is Nothing, the message is written without a DECLARATION element and none of the
        ''' Organisme data appears.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DECLARATION() As Declaration
            Get
                Return Me.dECLARATIONField
            End Get
            Set
                Me.dECLARATIONField = value
                Me.RaisePropertyChanged("DECLARATION")
            End Set
        End Property

        ''' <summary>
        ''' XmlAttribute writes Nature on the REPMTRAIT element itself rather than as a child.
        ''' Attributes take no Order, and a Nothing value leaves the attribute out.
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

        ''' <summary>
        ''' Version is handled like Nature: an attribute on the same element, omitted when it is
        ''' Nothing and written as an empty attribute when it is an empty string.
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

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same notification helper as in the other classes; each class declares its own copy, so a
        ''' change to one does not reach the others.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
