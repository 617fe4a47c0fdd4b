' Defines the XML-serializable data classes for one web-service response and for several identity
' records that sit under fixed XML namespaces; they hold data and contain no business logic. A
' response wraps a single REPMTRAIT element. The card-holder data nests downward through
' type_donnees_CPS, porteur, situationExercice and situationFacturation, ending in an
' identifiantFacturation of type type_identifiantType. Every property setter stores its value and
' then raises PropertyChanged with the property's own name. No state is shared between instances,
' and no call order is required beyond what XmlSerializer imposes through the Order values and the
' XmlInclude lists.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceDMT

    ''' <summary>
    ''' Root object for the teledeclarerMT reply: XmlSerializer reads or writes it as an element
    ''' whose type lives in the namespace given by XmlType, with one child carried in REPMTRAIT;
    ''' DebuggerStepThrough makes the debugger step over its members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
    Public Class type_teledeclarerMTResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing store for the single payload; stays Nothing until the setter runs or the
        ''' deserializer finds the element, and a Nothing value means the element is left out on
        ''' output.
        ''' </summary>
        Private rEPMTRAITField As REPMTRAIT

        ''' <summary>
        ''' The element carries its own namespace, different from the enclosing type's, so a reply
        ''' whose REPMTRAIT sits in any other namespace is not bound and the property stays Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT", Order:=0)>  _
        Public Property REPMTRAIT() As REPMTRAIT
            Get
                Return Me.rEPMTRAITField
            End Get
            Set
                ' The field is assigned before the event is raised so any handler that reads the
                ' property back already sees the new value; the event fires on every assignment,
                ' including one that repeats the current value.
                Me.rEPMTRAITField = value
                Me.RaisePropertyChanged("REPMTRAIT")
            End Set
        End Property

        ''' <summary>
        ''' Backing delegate is the language-supplied PropertyChangedEvent field, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Shared notification path for all setters of this class; it is Protected so derived types
        ''' could call it, and it does nothing when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate to a local before the Nothing test means a handler removed on
            ' another thread between the test and the call cannot leave a null delegate to be
            ' invoked.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Base identifier shape: an element whose text is the identifier and whose cle attribute sits
    ''' beside it. The two XmlInclude entries let the serializer accept and emit either subclass
    ''' wherever this type is declared, marking the concrete type with xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiantType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiantNational))>  _
    Public Class type_identifiant
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Serialized as the cle attribute; left off the element when Nothing.
        ''' </summary>
        Private cleField As String

        Private valueField As String

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cle() As String
            Get
                Return Me.cleField
            End Get
            Set
                Me.cleField = value
                Me.RaisePropertyChanged("cle")
            End Set
        End Property

        ''' <summary>
        ''' XmlText maps this to the element's character content, so an instance with cle "K" and
        ''' Value "V" writes as an element with attribute cle="K" and text V.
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Adds a type attribute to the base identifier. It is the declared type of
    ''' identifiantFacturation, so a bare identifier is not accepted there without xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_identifiantType
        Inherits type_identifiant

        ''' <summary>
        ''' Serialized as the type attribute alongside cle; omitted when Nothing.
        ''' </summary>
        Private typeField As String

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                ' Calls the inherited RaisePropertyChanged, so subscribers attach to the base
                ' class's PropertyChanged event; this class declares no event of its own.
                Me.RaisePropertyChanged("type")
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same members as type_identifiantType but registered as a separate XML type, so xsi:type in
    ''' the document decides which of the two the deserializer builds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_identifiantNational
        Inherits type_identifiant

        Private typeField As String

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                ' Notification goes through the base class event, just as in the sibling subclass.
                Me.RaisePropertyChanged("type")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_situationFacturation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Declared as type_identifiantType, not the base class, so a plain type_identifiant or a
        ''' type_identifiantNational cannot be assigned here.
        ''' </summary>
        Private identifiantFacturationField As type_identifiantType

        ''' <summary>
        ''' Order 0 on the only element fixes its position in the sequence; XmlSerializer requires
        ''' Order on every element member of a type once any one of them uses it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property identifiantFacturation() As type_identifiantType
            Get
                Return Me.identifiantFacturationField
            End Get
            Set
                Me.identifiantFacturationField = value
                Me.RaisePropertyChanged("identifiantFacturation")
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_situationExercice
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' One link in the chain from type_porteur down to the billing identifier; Nothing here
        ''' cuts off everything below it on output.
        ''' </summary>
        Private situationFacturationField As type_situationFacturation

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property situationFacturation() As type_situationFacturation
            Get
                Return Me.situationFacturationField
            End Get
            Set
                Me.situationFacturationField = value
                Me.RaisePropertyChanged("situationFacturation")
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

    ''' <summary>
    ''' Card holder: one situationExercice child element plus three name attributes on the same
    ''' element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_porteur
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private situationExerciceField As type_situationExercice

        ''' <summary>
        ''' Each name field is an optional attribute: Nothing omits it, while an empty string still
        ''' writes the attribute with no content.
        ''' </summary>
        Private nomPatronymiqueField As String

        Private nomMaritalField As String

        Private prenomUsuelField As String

        ''' <summary>
        ''' The only child element, so Order 0 places it first and alone in the sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property situationExercice() As type_situationExercice
            Get
                Return Me.situationExerciceField
            End Get
            Set
                Me.situationExerciceField = value
                Me.RaisePropertyChanged("situationExercice")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomPatronymique() As String
            Get
                Return Me.nomPatronymiqueField
            End Get
            Set
                Me.nomPatronymiqueField = value
                Me.RaisePropertyChanged("nomPatronymique")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomMarital() As String
            Get
                Return Me.nomMaritalField
            End Get
            Set
                Me.nomMaritalField = value
                Me.RaisePropertyChanged("nomMarital")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property prenomUsuel() As String
            Get
                Return Me.prenomUsuelField
            End Get
            Set
                Me.prenomUsuelField = value
                Me.RaisePropertyChanged("prenomUsuel")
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

    ''' <summary>
    ''' Top-level holder for card data: a porteur element and a niveau attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_donnees_CPS
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private porteurField As type_porteur

        ''' <summary>
        ''' The field initializer runs on construction, so a new object writes niveau="01.00", and a
        ''' document lacking the attribute deserializes with this value still in place instead of
        ''' Nothing.
        ''' </summary>
        Private niveauField As String = "01.00"

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property porteur() As type_porteur
            Get
                Return Me.porteurField
            End Get
            Set
                Me.porteurField = value
                Me.RaisePropertyChanged("porteur")
            End Set
        End Property

        ''' <summary>
        ''' Assigning Nothing removes the attribute from output; any other string is written as-is,
        ''' with no format check.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property niveau() As String
            Get
                Return Me.niveauField
            End Get
            Set
                Me.niveauField = value
                Me.RaisePropertyChanged("niveau")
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

    ''' <summary>
    ''' Pairs a rang attribute with text content, using the same attribute-plus-text layout as the
    ''' identifier types but in a different XML namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Class type_naissance
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private rangField As String

        Private valueField As String

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property rang() As String
            Get
                Return Me.rangField
            End Get
            Set
                Me.rangField = value
                Me.RaisePropertyChanged("rang")
            End Set
        End Property

        ''' <summary>
        ''' Carried as element text, so leading or trailing spaces in the document are kept as part
        ''' of the string.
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Detailed name record whose fields are all attributes; civilite is paired with a Specified
    ''' flag to tell an absent value from one that is present.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Class type_nomDetaille
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private civiliteField As long_civilite

        ''' <summary>
        ''' Defaults to False, so a new object writes no civilite attribute even after civilite is
        ''' set, until this flag is also set to True.
        ''' </summary>
        Private civiliteFieldSpecified As Boolean

        Private prenomField As String

        Private nomUsuelField As String

        Private nomUsageField As String

        Private nomFamilleField As String

        ''' <summary>
        ''' Written only while civiliteSpecified is True; on input the deserializer sets that flag
        ''' when the attribute is present.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property civilite() As long_civilite
            Get
                Return Me.civiliteField
            End Get
            Set
                Me.civiliteField = value
                Me.RaisePropertyChanged("civilite")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag out of the XML itself; XmlSerializer recognizes the name ending
        ''' in Specified and uses it to control the civilite attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property civiliteSpecified() As Boolean
            Get
                Return Me.civiliteFieldSpecified
            End Get
            Set
                Me.civiliteFieldSpecified = value
                Me.RaisePropertyChanged("civiliteSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Like the other name attributes here, a Nothing value drops the attribute from the
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property prenom() As String
            Get
                Return Me.prenomField
            End Get
            Set
                Me.prenomField = value
                Me.RaisePropertyChanged("prenom")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomUsuel() As String
            Get
                Return Me.nomUsuelField
            End Get
            Set
                Me.nomUsuelField = value
                Me.RaisePropertyChanged("nomUsuel")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomUsage() As String
            Get
                Return Me.nomUsageField
            End Get
            Set
                Me.nomUsageField = value
                Me.RaisePropertyChanged("nomUsage")
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomFamille() As String
            Get
                Return Me.nomFamilleField
            End Get
            Set
                Me.nomFamilleField = value
                Me.RaisePropertyChanged("nomFamille")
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

    ''' <summary>
    ''' Identifier with a cle attribute and text content. XmlInclude lets an element declared as
    ''' this type carry type_NIRcertifie through xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(type_NIRcertifie))>  _
    Public Class type_NIR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Serialized as the cle attribute next to the text value; absent when Nothing.
        ''' </summary>
        Private cleField As String

        Private valueField As String

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cle() As String
            Get
                Return Me.cleField
            End Get
            Set
                Me.cleField = value
                Me.RaisePropertyChanged("cle")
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Adds an optional certification date to the base identifier; cle, Value and change
    ''' notification come from type_NIR.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Class type_NIRcertifie
        Inherits type_NIR

        ''' <summary>
        ''' A Date can never be Nothing, so presence is tracked separately by
        ''' dateCertificationFieldSpecified.
        ''' </summary>
        Private dateCertificationField As Date

        Private dateCertificationFieldSpecified As Boolean

        ''' <summary>
        ''' DataType "date" writes only the year-month-day part, so any time of day stored here is
        ''' lost in a round trip through XML.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dateCertification() As Date
            Get
                Return Me.dateCertificationField
            End Get
            Set
                Me.dateCertificationField = value
                Me.RaisePropertyChanged("dateCertification")
            End Set
        End Property

        ''' <summary>
        ''' Must be True for dateCertification to be written; it is set on input when the attribute
        ''' appears, so a False flag after reading means the date holds the default Date value and
        ''' not real data.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dateCertificationSpecified() As Boolean
            Get
                Return Me.dateCertificationFieldSpecified
            End Get
            Set
                Me.dateCertificationFieldSpecified = value
                Me.RaisePropertyChanged("dateCertificationSpecified")
            End Set
        End Property
    End Class

End Namespace
