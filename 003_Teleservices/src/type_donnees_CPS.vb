''' <summary>
''' Holds CPS-namespace data: a porteur child element built from type_porteur, and a niveau
''' attribute that starts at 01.00. Properties raise PropertyChanged after each store, and
''' XmlSerializer goes through the same setters, so reading a document also fires the event.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>
Public Class type_donnees_CPS
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private porteurField As type_porteur

    ''' <summary>
    ''' The field initializer runs in the constructor, so a document read without niveau keeps
    ''' 01.00. With no DefaultValue attribute, the value is always written unless it is set to
    ''' Nothing.
    ''' </summary>
    Private niveauField As String = "01.00"

    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
    Public Property porteur() As type_porteur
        Get
            Return Me.porteurField
        End Get
        Set
            Me.porteurField = Value
            Me.RaisePropertyChanged("porteur")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property niveau() As String
        Get
            Return Me.niveauField
        End Get
        Set
            Me.niveauField = Value
            Me.RaisePropertyChanged("niveau")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Tests and calls one copy of the delegate, so an unsubscribe during the call cannot make the
    ''' test and the call disagree.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
