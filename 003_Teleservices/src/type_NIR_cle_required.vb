''' <summary>
''' Has the same XML shape as type_NIR, with element text in Value and a cle attribute in the Vitale
''' namespace, but it is a separate class with no XmlInclude, so a type_NIRcertifie cannot be
''' substituted for it. Every setter raises PropertyChanged with the property's own name, including
''' when XmlSerializer fills the object during deserialization.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Class type_NIR_cle_required
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private cleField As String

    Private valueField As String

    ''' <summary>
    ''' A Nothing value leaves the attribute out of the written XML.
    ''' </summary>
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
            Me.valueField = Value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The local copy of the event's backing delegate keeps the check and the call on the same
        ' snapshot.
        Dim changedHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
