' Defines XML data classes read and written with XmlSerializer. The main one is a result tree
' rooted at Resultat, which holds a CompteRendu and an Individu. Individu holds one
' IdentifiantNationalSante, an array of further IdentifiantNationalSante and a TraitsDIdentite,
' and each IdentifiantNationalSante holds a Matricule1. type_erreur and Matricule use other XML
' namespaces and are not referenced by that tree. Every class has the same shape: private backing
' fields, and public properties whose setters store the value and then raise PropertyChanged with
' the property name, plus XML attributes that fix element order, attribute or text placement, and
' namespace.
Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram")>  _
Partial Public Class type_erreur
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' severite is written as an XML attribute holding a qualified name; XmlSerializer writes it as
    ''' prefix:local-name, declaring the namespace, and on read resolves the prefix against the
    ''' namespaces in scope on the element.
    ''' </summary>
    Private severiteField As System.Xml.XmlQualifiedName

    ''' <summary>
    ''' code and messageID are plain string attributes; a null value leaves the attribute out of the
    ''' written XML.
    ''' </summary>
    Private codeField As String

    Private messageIDField As String

    Private valueField As String

    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property severite() As System.Xml.XmlQualifiedName
        Get
            Return Me.severiteField
        End Get
        Set(ByVal value As System.Xml.XmlQualifiedName)
            Me.severiteField = value
            ' The event fires after the field is written, so handlers that read the property see
            ' the new value; it fires even when the new value equals the old one.
            Me.RaisePropertyChanged("severite")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property code() As String
        Get
            Return Me.codeField
        End Get
        Set(ByVal value As String)
            Me.codeField = value
            Me.RaisePropertyChanged("code")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property messageID() As String
        Get
            Return Me.messageIDField
        End Get
        Set(ByVal value As String)
            Me.messageIDField = value
            Me.RaisePropertyChanged("messageID")
        End Set
    End Property

    ''' <summary>
    ''' XmlText places this string as the character content of the element itself, alongside the
    ''' three attributes, so the type has no child elements.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set(ByVal value As String)
            ' Inside the setter, value is the parameter, which shadows the property Value under
            ' VB's case-insensitive lookup, so this assigns the incoming string rather than
            ' reading the property.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property

    ''' <summary>
    ''' Because the class is marked Serializable, the hidden delegate field behind this event takes
    ''' part in binary serialization, so any subscribed object must itself be serializable at that
    ''' time.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Protected, so other partial parts or subclasses can raise notifications; RaiseEvent does
    ''' nothing when no handler is attached.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
Partial Public Class TraitsDIdentite
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' All six fields are plain strings, so text is carried through unchanged; DateNaissance is not
    ''' parsed as a date, unlike the Date fields of IdentifiantNationalSante.
    ''' </summary>
    Private nomNaissanceField As String

    Private prenomField As String

    Private listePrenomField As String

    Private sexeField As String

    Private dateNaissanceField As String

    Private lieuNaissanceField As String

    ''' <summary>
    ''' Order values 0 to 5 fix the child element sequence on write and the expected sequence on
    ''' read; once any member has Order, XmlSerializer requires it on every serialized member, so a
    ''' new property needs its own Order value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property NomNaissance() As String
        Get
            Return Me.nomNaissanceField
        End Get
        Set(ByVal value As String)
            Me.nomNaissanceField = value
            Me.RaisePropertyChanged("NomNaissance")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Prenom() As String
        Get
            Return Me.prenomField
        End Get
        Set(ByVal value As String)
            Me.prenomField = value
            Me.RaisePropertyChanged("Prenom")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property ListePrenom() As String
        Get
            Return Me.listePrenomField
        End Get
        Set(ByVal value As String)
            Me.listePrenomField = value
            Me.RaisePropertyChanged("ListePrenom")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property Sexe() As String
        Get
            Return Me.sexeField
        End Get
        Set(ByVal value As String)
            Me.sexeField = value
            Me.RaisePropertyChanged("Sexe")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property DateNaissance() As String
        Get
            Return Me.dateNaissanceField
        End Get
        Set(ByVal value As String)
            Me.dateNaissanceField = value
            Me.RaisePropertyChanged("DateNaissance")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
    Public Property LieuNaissance() As String
        Get
            Return Me.lieuNaissanceField
        End Get
        Set(ByVal value As String)
            Me.lieuNaissanceField = value
            Me.RaisePropertyChanged("LieuNaissance")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="Matricule", [Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
Partial Public Class Matricule1
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Its XML type name is Matricule, the same as the Matricule class below. The two are told
    ''' apart by their XML namespaces, and the .NET name has a suffix because two classes cannot
    ''' share one name in the same scope.
    ''' </summary>
    Private numIdentifiantField As String

    Private cleField As String

    Private typeMatriculeField As String

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property NumIdentifiant() As String
        Get
            Return Me.numIdentifiantField
        End Get
        Set(ByVal value As String)
            Me.numIdentifiantField = value
            Me.RaisePropertyChanged("NumIdentifiant")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Cle() As String
        Get
            Return Me.cleField
        End Get
        Set(ByVal value As String)
            Me.cleField = value
            Me.RaisePropertyChanged("Cle")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property TypeMatricule() As String
        Get
            Return Me.typeMatriculeField
        End Get
        Set(ByVal value As String)
            Me.typeMatriculeField = value
            Me.RaisePropertyChanged("TypeMatricule")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
Partial Public Class IdentifiantNationalSante
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Holds the nested Matricule1; when it is null, no IdIndividu element is written.
    ''' </summary>
    Private idIndividuField As Matricule1

    Private oIDField As String

    ''' <summary>
    ''' Date is a value type, so when the element is absent on read this field keeps its default,
    ''' Date.MinValue; only DateDebSpecified tells an absent date from a real one.
    ''' </summary>
    Private dateDebField As Date

    ''' <summary>
    ''' Follows the XmlSerializer Specified convention: DateDeb is written only when this flag is
    ''' True, and on read the serializer sets it True when the element is present.
    ''' </summary>
    Private dateDebFieldSpecified As Boolean

    Private dateFinField As Date

    Private dateFinFieldSpecified As Boolean

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property IdIndividu() As Matricule1
        Get
            Return Me.idIndividuField
        End Get
        Set(ByVal value As Matricule1)
            Me.idIndividuField = value
            Me.RaisePropertyChanged("IdIndividu")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property OID() As String
        Get
            Return Me.oIDField
        End Get
        Set(ByVal value As String)
            Me.oIDField = value
            Me.RaisePropertyChanged("OID")
        End Set
    End Property

    ''' <summary>
    ''' DataType date writes only the calendar part in yyyy-MM-dd form. Any time of day is dropped,
    ''' so a value at 14:00 comes back as midnight of the same day.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=2)>  _
    Public Property DateDeb() As Date
        Get
            Return Me.dateDebField
        End Get
        Set(ByVal value As Date)
            ' Setting DateDeb does not set DateDebSpecified; a caller that wants the date written
            ' must set both, and each raises its own PropertyChanged.
            Me.dateDebField = value
            Me.RaisePropertyChanged("DateDeb")
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML, while the serializer still pairs it with
    ''' DateDeb by name.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DateDebSpecified() As Boolean
        Get
            Return Me.dateDebFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.dateDebFieldSpecified = value
            Me.RaisePropertyChanged("DateDebSpecified")
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as DateDeb: this is written only when DateFinSpecified is True, and the time of
    ''' day is dropped.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=3)>  _
    Public Property DateFin() As Date
        Get
            Return Me.dateFinField
        End Get
        Set(ByVal value As Date)
            Me.dateFinField = value
            Me.RaisePropertyChanged("DateFin")
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DateFinSpecified() As Boolean
        Get
            Return Me.dateFinFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.dateFinFieldSpecified = value
            Me.RaisePropertyChanged("DateFinSpecified")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
Partial Public Class Individu
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' INSACTIF is a single element, while INSHISTO below can repeat; both use
    ''' IdentifiantNationalSante, so each carries its own IdIndividu, OID and optional dates.
    ''' </summary>
    Private iNSACTIFField As IdentifiantNationalSante

    Private iNSHISTOField() As IdentifiantNationalSante

    Private tIQField As TraitsDIdentite

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property INSACTIF() As IdentifiantNationalSante
        Get
            Return Me.iNSACTIFField
        End Get
        Set(ByVal value As IdentifiantNationalSante)
            Me.iNSACTIFField = value
            Me.RaisePropertyChanged("INSACTIF")
        End Set
    End Property

    ''' <summary>
    ''' XmlElement on an array, instead of XmlArray, writes each entry as a sibling INSHISTO element
    ''' with no wrapper. An array of three gives three consecutive INSHISTO elements between
    ''' INSACTIF and TIQ, and a null array writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("INSHISTO", Order:=1)>  _
    Public Property INSHISTO() As IdentifiantNationalSante()
        Get
            Return Me.iNSHISTOField
        End Get
        Set(ByVal value As IdentifiantNationalSante())
            ' The array reference is stored as given, and PropertyChanged fires only when the
            ' whole array is replaced; writing into an element of the existing array raises no
            ' notification.
            Me.iNSHISTOField = value
            Me.RaisePropertyChanged("INSHISTO")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property TIQ() As TraitsDIdentite
        Get
            Return Me.tIQField
        End Get
        Set(ByVal value As TraitsDIdentite)
            Me.tIQField = value
            Me.RaisePropertyChanged("TIQ")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
Partial Public Class CompteRendu
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Two string elements, CodeCR then LibelleCR, with no value checking, so any text read from
    ''' XML is kept as is.
    ''' </summary>
    Private codeCRField As String

    Private libelleCRField As String

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property CodeCR() As String
        Get
            Return Me.codeCRField
        End Get
        Set(ByVal value As String)
            Me.codeCRField = value
            Me.RaisePropertyChanged("CodeCR")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property LibelleCR() As String
        Get
            Return Me.libelleCRField
        End Get
        Set(ByVal value As String)
            Me.libelleCRField = value
            Me.RaisePropertyChanged("LibelleCR")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
Partial Public Class Resultat
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Root of the result tree: CR precedes INDIVIDU in element order, and either may be null, in
    ''' which case its element is not written.
    ''' </summary>
    Private crField As CompteRendu

    Private iNDIVIDUField As Individu

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property CR() As CompteRendu
        Get
            Return Me.crField
        End Get
        Set(ByVal value As CompteRendu)
            Me.crField = value
            ' Replacing CR raises the event on Resultat, but later edits inside the CompteRendu
            ' raise only that object's own event. A listener that wants nested changes must
            ' subscribe to each child.
            Me.RaisePropertyChanged("CR")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property INDIVIDU() As Individu
        Get
            Return Me.iNDIVIDUField
        End Get
        Set(ByVal value As Individu)
            Me.iNDIVIDUField = value
            Me.RaisePropertyChanged("INDIVIDU")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiRecVit")>  _
Partial Public Class Matricule
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Same three string elements in the same order as Matricule1, but bound to a different XML
    ''' namespace. XML of one does not match the other's type, so moving data between them means
    ''' copying member by member.
    ''' </summary>
    Private numIdentifiantField As String

    Private cleField As String

    Private typeMatriculeField As String

    ''' <summary>
    ''' Order 0 to 2 gives NumIdentifiant, Cle, TypeMatricule, both on write and as expected on
    ''' read.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property NumIdentifiant() As String
        Get
            Return Me.numIdentifiantField
        End Get
        Set(ByVal value As String)
            Me.numIdentifiantField = value
            Me.RaisePropertyChanged("NumIdentifiant")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Cle() As String
        Get
            Return Me.cleField
        End Get
        Set(ByVal value As String)
            Me.cleField = value
            Me.RaisePropertyChanged("Cle")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property TypeMatricule() As String
        Get
            Return Me.typeMatriculeField
        End Get
        Set(ByVal value As String)
            Me.typeMatriculeField = value
            Me.RaisePropertyChanged("TypeMatricule")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The string passed must match the property name exactly for handlers that filter by name to
    ''' react.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
