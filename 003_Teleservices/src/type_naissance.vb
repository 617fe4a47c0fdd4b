''' <summary>
''' Carries a birth value as element text plus a rang attribute in the Vitale namespace. Both are
''' kept as strings, so XmlSerializer copies them without any date or number conversion. Setters
''' raise PropertyChanged with the property name after storing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Class type_naissance
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private rangField As String

    Private valueField As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property rang() As String
        Get
            Return Me.rangField
        End Get
        Set
            Me.rangField = Value
            Me.RaisePropertyChanged("rang")
        End Set
    End Property

    ''' <summary>
    ''' Inside Set, the parameter shadows the property name, so the assignment stores the incoming
    ''' value rather than reading the property.
    ''' </summary>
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
        ' The handler is read once, so the Nothing check and the call use the same delegate.
        Dim changedHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
