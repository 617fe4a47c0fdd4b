''' <summary>
''' Groups a person's identity in the Vitale namespace as three child elements, written and expected
''' in the sequence NIRcertifie, nomDetaille, dateNaissance, as set by their Order values. Each part
''' is its own class: the certified NIR with its optional date, the detailed name attributes, and
''' the birth value with its rang. Setters only store and raise PropertyChanged, and no member
''' checks that any part is present.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Class type_identite
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private nIRcertifieField As type_NIRcertifie

    Private nomDetailleField As type_nomDetaille

    Private dateNaissanceField As type_naissance

    ''' <summary>
    ''' Declared as type_NIRcertifie, so a plain type_NIR instance cannot be assigned here, even
    ''' though type_NIR lists the derived type for substitution.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
    Public Property NIRcertifie() As type_NIRcertifie
        Get
            Return Me.nIRcertifieField
        End Get
        Set
            Me.nIRcertifieField = Value
            Me.RaisePropertyChanged("NIRcertifie")
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>
    Public Property nomDetaille() As type_nomDetaille
        Get
            Return Me.nomDetailleField
        End Get
        Set
            Me.nomDetailleField = Value
            Me.RaisePropertyChanged("nomDetaille")
        End Set
    End Property

    ''' <summary>
    ''' Holds a type_naissance, whose text is a String, so the birth value is carried as given and
    ''' never parsed as a Date.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>
    Public Property dateNaissance() As type_naissance
        Get
            Return Me.dateNaissanceField
        End Get
        Set
            Me.dateNaissanceField = Value
            Me.RaisePropertyChanged("dateNaissance")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
