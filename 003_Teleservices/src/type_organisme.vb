''' <summary>
''' Identifies an organisation in the Vitale namespace by three code attributes, codeRegime,
''' codeCaisse and codeCentre, on one element with no child content. The codes are plain strings, so
''' leading zeros or letters round-trip unchanged, and no format or length is checked here. Each
''' setter raises PropertyChanged after storing, including during deserialization.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Class type_organisme
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged

    Private codeRegimeField As String

    Private codeCaisseField As String

    Private codeCentreField As String

    ''' <summary>
    ''' Attributes have no order in XML, so these members carry no Order value and may be read in
    ''' any sequence.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property codeRegime() As String
        Get
            Return Me.codeRegimeField
        End Get
        Set
            Me.codeRegimeField = Value
            Me.RaisePropertyChanged("codeRegime")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property codeCaisse() As String
        Get
            Return Me.codeCaisseField
        End Get
        Set
            Me.codeCaisseField = Value
            Me.RaisePropertyChanged("codeCaisse")
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property codeCentre() As String
        Get
            Return Me.codeCentreField
        End Get
        Set
            Me.codeCentreField = Value
            Me.RaisePropertyChanged("codeCentre")
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Snapshotting the handler avoids a failure if the last subscriber leaves between the check
    ''' and the call.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
