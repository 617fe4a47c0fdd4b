' Defines two data shapes that XmlSerializer reads and writes as elements in the namespace named
' on each class: Adresse_SI_INFOMT with eleven strings and Telecommunication_SI_INFOMT with two.
' Each property setter stores the new value in its backing field and then raises PropertyChanged
' under the property's own name, so a bound view is notified by the same assignment that changes
' the serialized value. The Order argument on each property fixes the sequence of elements on the
' wire. Option Strict Off permits implicit narrowing conversions and late binding in this file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Diagnostics
Imports System.Web.Services

''' <summary>
''' Serializable allows runtime serialization of the class, XmlType sets the namespace of its XML
''' elements, DesignerCategory "code" makes Visual Studio open the file as code rather than in a
''' designer, and DebuggerStepThrough makes the debugger step over these members.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")> _
Public Class Adresse_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Every backing field starts as Nothing, and XmlSerializer writes no element for a Nothing
    ''' string, so an unset member is left out of the output entirely, whereas an empty string still
    ''' produces an empty element.
    ''' </summary>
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
    ''' Once any property carries an Order, XmlSerializer requires every serialized property to
    ''' carry one; the values 0 to 10 set the output order, so a new property must be given its own
    ''' number, and renumbering changes the order of the elements written.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
    Public Property destinataire() As String
        Get
            Return Me.destinataireField
        End Get
        Set
            ' The value is not compared with the old one, so assigning the same postal code twice
            ' raises two notifications.
            Me.destinataireField = value
            ' The literal has to match the property name exactly, because a binding looks the
            ' property up by this string; renaming destinataire without changing it leaves bound
            ' views showing stale data.
            Me.RaisePropertyChanged("destinataire")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
    Public Property pointRemise() As String
        Get
            Return Me.pointRemiseField
        End Get
        Set
            Me.pointRemiseField = value
            Me.RaisePropertyChanged("pointRemise")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
    Public Property complement() As String
        Get
            Return Me.complementField
        End Get
        Set
            Me.complementField = value
            Me.RaisePropertyChanged("complement")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
    Public Property numeroVoie() As String
        Get
            Return Me.numeroVoieField
        End Get
        Set
            Me.numeroVoieField = value
            Me.RaisePropertyChanged("numeroVoie")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
    Public Property indiceRepetition() As String
        Get
            Return Me.indiceRepetitionField
        End Get
        Set
            Me.indiceRepetitionField = value
            Me.RaisePropertyChanged("indiceRepetition")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
    Public Property typeVoie() As String
        Get
            Return Me.typeVoieField
        End Get
        Set
            Me.typeVoieField = value
            Me.RaisePropertyChanged("typeVoie")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=6)> _
    Public Property nomVoie() As String
        Get
            Return Me.nomVoieField
        End Get
        Set
            Me.nomVoieField = value
            Me.RaisePropertyChanged("nomVoie")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=7)> _
    Public Property mentionDistribution() As String
        Get
            Return Me.mentionDistributionField
        End Get
        Set
            Me.mentionDistributionField = value
            Me.RaisePropertyChanged("mentionDistribution")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=8)> _
    Public Property codePostal() As String
        Get
            Return Me.codePostalField
        End Get
        Set
            Me.codePostalField = value
            Me.RaisePropertyChanged("codePostal")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=9)> _
    Public Property commune() As String
        Get
            Return Me.communeField
        End Get
        Set
            Me.communeField = value
            Me.RaisePropertyChanged("commune")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=10)> _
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
    ''' The event is Nothing until a handler subscribes.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Protected, so a derived class can raise notifications for its own properties; RaiseEvent
    ''' does nothing when no handler is attached, so setting properties before anyone subscribes
    ''' raises no error.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")> _
Public Class Telecommunication_SI_INFOMT
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' These two strings are the whole content of the record and, like those of the address class,
    ''' stay Nothing and are omitted from the XML until assigned.
    ''' </summary>
    Private typeField As String

    Private numeroField As String

    ''' <summary>
    ''' The XML element name comes from the property name, so this class writes capitalised Type and
    ''' Numero elements, unlike the lower-case names of the address class.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
    Public Property Type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
            Me.RaisePropertyChanged("Type")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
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
