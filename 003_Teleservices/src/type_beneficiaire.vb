''' <summary>
''' Describes a beneficiary in the Vitale namespace as an identite child element, built from
''' type_identite, plus a porteur attribute on the same element. Each setter stores the value and
''' then raises PropertyChanged with the property name, so listeners see every change, including
''' those made while deserializing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Class type_beneficiaire
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private identiteField As type_identite

    Private porteurField As String

    ''' <summary>
    ''' Order 0 is the only element order in this class. Any element member added later must also
    ''' carry an Order value, or XmlSerializer rejects the type.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
    Public Property identite() As type_identite
        Get
            Return Me.identiteField
        End Get
        Set
            Me.identiteField = Value
            Me.RaisePropertyChanged("identite")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property porteur() As String
        Get
            Return Me.porteurField
        End Get
        Set
            Me.porteurField = Value
            Me.RaisePropertyChanged("porteur")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises the event from a snapshot of the backing delegate, so nothing is called when there
    ''' are no subscribers.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
