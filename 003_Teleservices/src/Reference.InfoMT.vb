' Defines data classes that XmlSerializer maps to and from XML messages. SI_INFOMT_SI_INFOMT sits
' at the top of the object graph: it carries a timestamp, a Message_SI_INFOMT, and a
' Beneficiaire_SI_INFOMT. The beneficiary in turn nests Matricule_SI_INFOMT identifiers, a
' Couverture_SI_INFOMT and a MedecinTraitant_SI_INFOMT, which holds a list of
' IdentiteStringRef_SI_INFOMT. Every class follows one pattern: private backing fields, properties
' whose setters store the value and then raise PropertyChanged, and XmlElement Order values that
' fix the element sequence the serializer writes and expects. The _SI_REQMT classes repeat the
' coverage and matricule shapes under their own class names.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel


''' <summary>
''' Maps an element whose text content goes into Value and whose attribute R carries alongside it.
''' For example, an element with attribute R="x" and text "123" deserializes to R = "x" and Value =
''' "123".
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Public Class IdentiteStringRef_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Backing field for R. Serialization reads and writes through the property, so each
    ''' deserialized value also passes through the setter and raises PropertyChanged.
    ''' </summary>
    Private rField As String
    
    Private valueField As String
    
    ''' <summary>
    ''' R is written as an XML attribute named R on the element, not as a child element. When it is
    ''' Nothing, no attribute is written.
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
    ''' XmlText puts this string directly into the element's body. Because the class has no other
    ''' element members, the body holds only this text.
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
    
    ''' <summary>
    ''' Subscribers are stored in the hidden backing field PropertyChangedEvent that VB creates for
    ''' this event. RaisePropertyChanged reads that field.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Every setter in the class calls this with its own property name as a literal string.
    ''' Renaming a property without changing that literal sends listeners the old name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The handler list is copied into a local before the test. A handler removed on another
        ' thread between the check and the call therefore cannot turn the invocation into a null
        ' reference.
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' When nothing is subscribed, the call does nothing. Setters raise the event on every
        ' assignment, even when the new value equals the old one.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Holds the attending physician data nested under Beneficiaire_SI_INFOMT.IMT. The serializer reads
''' or writes its children in the order Identifiant, NomUsage, Prenom, Telecom, Adresse.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Public Class MedecinTraitant_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Array of identifier entries, each carrying an R attribute and a text value.
    ''' </summary>
    Private identifiantField() As IdentiteStringRef_SI_INFOMT
    
    Private nomUsageField As String
    
    Private prenomField As String
    
    Private telecomField As Telecommunication_SI_INFOMT
    
    Private adresseField As Adresse_SI_INFOMT
    
    ''' <summary>
    ''' XmlElement on an array makes each item its own repeated Identifiant element, with no wrapper
    ''' element around them. Order 0 makes all of them come first, ahead of NomUsage.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Identifiant", Order:=0)>  _
    Public Property Identifiant() As IdentiteStringRef_SI_INFOMT()
        Get
            Return Me.identifiantField
        End Get
        Set
            Me.identifiantField = value
            Me.RaisePropertyChanged("Identifiant")
        End Set
    End Property
    
    ''' <summary>
    ''' Once one member of a class uses Order, XmlSerializer requires Order on every serialized
    ''' element member of that class. Any property added here needs its own distinct Order value, or
    ''' building the serializer fails.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property NomUsage() As String
        Get
            Return Me.nomUsageField
        End Get
        Set
            Me.nomUsageField = value
            Me.RaisePropertyChanged("NomUsage")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property Prenom() As String
        Get
            Return Me.prenomField
        End Get
        Set
            Me.prenomField = value
            Me.RaisePropertyChanged("Prenom")
        End Set
    End Property
    
    ''' <summary>
    ''' Reference-typed members left as Nothing produce no element on output. A missing element on
    ''' input leaves the property as Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property Telecom() As Telecommunication_SI_INFOMT
        Get
            Return Me.telecomField
        End Get
        Set
            Me.telecomField = value
            Me.RaisePropertyChanged("Telecom")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property Adresse() As Adresse_SI_INFOMT
        Get
            Return Me.adresseField
        End Get
        Set
            Me.adresseField = value
            Me.RaisePropertyChanged("Adresse")
        End Set
    End Property
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Coverage triple placed under Beneficiaire_SI_INFOMT.COUVERTURE. All three values are kept as
''' plain strings, so the class does no code validation.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Public Class Couverture_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The element names come from the property names. For example, GrandRegime is written as a
    ''' GrandRegime element in the urn:siram:beneficiaire namespace.
    ''' </summary>
    Private grandRegimeField As String
    
    Private organismeField As String
    
    Private entiteGestionField As String
    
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
    Public Property EntiteGestion() As String
        Get
            Return Me.entiteGestionField
        End Get
        Set
            Me.entiteGestionField = value
            Me.RaisePropertyChanged("EntiteGestion")
        End Set
    End Property
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' A number paired with a key. Two instances of it serve as the beneficiary's Nir and NirOD.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Public Class Matricule_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private numField As String
    
    Private cleField As String
    
    ''' <summary>
    ''' Num must precede Cle in incoming XML. Out-of-order elements are not bound to these
    ''' properties.
    ''' </summary>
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
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Beneficiary record with six children in the fixed order Nir, NirOD, DateNai, RangNai,
''' COUVERTURE, IMT.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Public Class Beneficiaire_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Nir and NirOD share the Matricule_SI_INFOMT type. They differ only by element name and
    ''' position.
    ''' </summary>
    Private nirField As Matricule_SI_INFOMT
    
    Private nirODField As Matricule_SI_INFOMT
    
    ''' <summary>
    ''' The birth date is held as raw text rather than a Date. The serializer passes it through
    ''' unparsed, so this class does not check its format.
    ''' </summary>
    Private dateNaiField As String
    
    Private rangNaiField As String
    
    Private cOUVERTUREField As Couverture_SI_INFOMT
    
    Private iMTField As MedecinTraitant_SI_INFOMT
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Nir() As Matricule_SI_INFOMT
        Get
            Return Me.nirField
        End Get
        Set
            Me.nirField = value
            Me.RaisePropertyChanged("Nir")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property NirOD() As Matricule_SI_INFOMT
        Get
            Return Me.nirODField
        End Get
        Set
            Me.nirODField = value
            Me.RaisePropertyChanged("NirOD")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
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
    ''' DataType "integer" maps the element to xs:integer while the property stays a String. The
    ''' digits are therefore never converted to a .NET numeric type, and values of any length keep
    ''' their exact text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
    Public Property RangNai() As String
        Get
            Return Me.rangNaiField
        End Get
        Set
            Me.rangNaiField = value
            Me.RaisePropertyChanged("RangNai")
        End Set
    End Property
    
    ''' <summary>
    ''' The property name is all capitals, so the XML element is named COUVERTURE exactly. Element
    ''' names are case-sensitive on input.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property COUVERTURE() As Couverture_SI_INFOMT
        Get
            Return Me.cOUVERTUREField
        End Get
        Set
            Me.cOUVERTUREField = value
            Me.RaisePropertyChanged("COUVERTURE")
        End Set
    End Property
    
    ''' <summary>
    ''' The element name is IMT, matching the property name, even though the type is
    ''' MedecinTraitant_SI_INFOMT.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
    Public Property IMT() As MedecinTraitant_SI_INFOMT
        Get
            Return Me.iMTField
        End Get
        Set
            Me.iMTField = value
            Me.RaisePropertyChanged("IMT")
        End Set
    End Property
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Code and label pair nested under SI_INFOMT_SI_INFOMT.MESSAGE, with Code written before Libelle.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Public Class Message_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private codeField As String
    
    Private libelleField As String
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Code() As String
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
            Me.RaisePropertyChanged("Code")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Libelle() As String
        Get
            Return Me.libelleField
        End Get
        Set
            Me.libelleField = value
            Me.RaisePropertyChanged("Libelle")
        End Set
    End Property
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Unlike the other classes, this one maps to the urn:ir:si_infomt namespace. Its children are
''' typed with classes mapped to urn:siram:beneficiaire, so a single document mixes both namespaces.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:si_infomt")>  _
Public Class SI_INFOMT_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Date is a value type, so Temps cannot be Nothing and its element is always written. It is
    ''' serialized in xs:dateTime form.
    ''' </summary>
    Private tempsField As Date
    
    Private mESSAGEField As Message_SI_INFOMT
    
    Private bENEFICIAIREField As Beneficiaire_SI_INFOMT
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Temps() As Date
        Get
            Return Me.tempsField
        End Get
        Set
            Me.tempsField = value
            Me.RaisePropertyChanged("Temps")
        End Set
    End Property
    
    ''' <summary>
    ''' MESSAGE comes between Temps and BENEFICIAIRE in the XML. It is omitted from output when left
    ''' as Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property MESSAGE() As Message_SI_INFOMT
        Get
            Return Me.mESSAGEField
        End Get
        Set
            Me.mESSAGEField = value
            Me.RaisePropertyChanged("MESSAGE")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property BENEFICIAIRE() As Beneficiaire_SI_INFOMT
        Get
            Return Me.bENEFICIAIREField
        End Get
        Set
            Me.bENEFICIAIREField = value
            Me.RaisePropertyChanged("BENEFICIAIRE")
        End Set
    End Property
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Same members, element order and namespace as Couverture_SI_INFOMT. Its distinct class name gives
''' it a separate XML type name, so both can coexist in one serializer.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Public Class Couverture_SI_REQMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private grandRegimeField As String
    
    Private organismeField As String
    
    Private entiteGestionField As String
    
    ''' <summary>
    ''' The order 0 to 2 matches Couverture_SI_INFOMT. Changing it here alone would make the two
    ''' coverage shapes write their elements differently.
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
    Public Property EntiteGestion() As String
        Get
            Return Me.entiteGestionField
        End Get
        Set
            Me.entiteGestionField = value
            Me.RaisePropertyChanged("EntiteGestion")
        End Set
    End Property
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Same number-and-key shape as Matricule_SI_INFOMT, with Num before Cle, kept as a separate class
''' under its own type name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Public Class Matricule_SI_REQMT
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
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Identical to the other RaisePropertyChanged methods in this file. Each class keeps its own
    ''' copy because all of them inherit directly from Object rather than from a shared base.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
