''' <summary>
''' Describes the porteur held by type_donnees_CPS in the CPS namespace: one situationExercice child
''' element of type type_situationExercice and three name strings written as attributes. Its
''' namespace differs from the Vitale types, so its elements are qualified separately when both
''' appear in one document. Every setter stores the value and raises PropertyChanged with the
''' property's own name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>
Public Class type_porteur
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private situationExerciceField As type_situationExercice

    Private nomPatronymiqueField As String

    Private nomMaritalField As String

    Private prenomUsuelField As String

    ''' <summary>
    ''' This is the only element member, so Order 0 fixes its place, and the attributes below need
    ''' no Order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
    Public Property situationExercice() As type_situationExercice
        Get
            Return Me.situationExerciceField
        End Get
        Set
            Me.situationExerciceField = Value
            Me.RaisePropertyChanged("situationExercice")
        End Set
    End Property

    ''' <summary>
    ''' Name attributes are kept as given. A Nothing value omits the attribute, and nothing here
    ''' requires any of the three.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property nomPatronymique() As String
        Get
            Return Me.nomPatronymiqueField
        End Get
        Set
            Me.nomPatronymiqueField = Value
            Me.RaisePropertyChanged("nomPatronymique")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property nomMarital() As String
        Get
            Return Me.nomMaritalField
        End Get
        Set
            Me.nomMaritalField = Value
            Me.RaisePropertyChanged("nomMarital")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property prenomUsuel() As String
        Get
            Return Me.prenomUsuelField
        End Get
        Set
            Me.prenomUsuelField = Value
            Me.RaisePropertyChanged("prenomUsuel")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Protected, so only this class or a subclass can raise the event. A copy of the delegate is
    ''' tested and then called.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
