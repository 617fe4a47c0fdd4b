''' <summary>
''' Maps an XML element in the Vitale namespace to a text value that carries a cle attribute, for
''' use with XmlSerializer. Every property assignment is reported through PropertyChanged. The
''' XmlInclude entry lets a type_NIRcertifie instance stand wherever this type is declared, and the
''' serializer then writes that instance with an xsi:type marker.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale"),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(type_NIRcertifie))>
Public Class type_NIR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private cleField As String

    Private valueField As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property cle() As String
        Get
            Return Me.cleField
        End Get
        Set
            Me.cleField = Value
            Me.RaisePropertyChanged("cle")
        End Set
    End Property

    <System.Xml.Serialization.XmlTextAttribute()>
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            ' Value on the right is the setter's implicit parameter, not a recursive read of this
            ' property.
            Me.valueField = Value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copying the handler into a local first means a subscriber removed between the Nothing
        ' check and the call cannot cause a null-reference failure.
        Dim changedHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
