''' <summary>
''' Holds the parts of a person's name as XML attributes on a single element in the Vitale
''' namespace: a civilite from the long_civilite enumeration and four name strings. String
''' attributes are written only when not Nothing. The enumeration is a value type, so it relies on
''' the civiliteSpecified flag to be left out. Every setter stores the value and then raises
''' PropertyChanged under its own property name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Class type_nomDetaille
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Enumeration fields start at the enumeration's zero value, so a reader cannot tell an unset
    ''' civilite from that value without checking civiliteSpecified.
    ''' </summary>
    Private civiliteField As long_civilite

    Private civiliteFieldSpecified As Boolean

    Private prenomField As String

    Private nomUsuelField As String

    Private nomUsageField As String

    Private nomFamilleField As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property civilite() As long_civilite
        Get
            Return Me.civiliteField
        End Get
        Set
            Me.civiliteField = Value
            Me.RaisePropertyChanged("civilite")
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer pairs this flag with civilite by name. False suppresses the attribute on
    ''' write, and a read sets it True only when the attribute appears. Assigning civilite does not
    ''' change it.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property civiliteSpecified() As Boolean
        Get
            Return Me.civiliteFieldSpecified
        End Get
        Set
            Me.civiliteFieldSpecified = Value
            Me.RaisePropertyChanged("civiliteSpecified")
        End Set
    End Property

    ''' <summary>
    ''' The four name attributes are independent strings, and nothing here requires any of them or
    ''' checks that they agree.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property prenom() As String
        Get
            Return Me.prenomField
        End Get
        Set
            Me.prenomField = Value
            Me.RaisePropertyChanged("prenom")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property nomUsuel() As String
        Get
            Return Me.nomUsuelField
        End Get
        Set
            Me.nomUsuelField = Value
            Me.RaisePropertyChanged("nomUsuel")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property nomUsage() As String
        Get
            Return Me.nomUsageField
        End Get
        Set
            Me.nomUsageField = Value
            Me.RaisePropertyChanged("nomUsage")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property nomFamille() As String
        Get
            Return Me.nomFamilleField
        End Get
        Set
            Me.nomFamilleField = Value
            Me.RaisePropertyChanged("nomFamille")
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
