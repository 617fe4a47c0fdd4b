' Defines the XML data classes that XmlSerializer maps to and from two message shapes. One shape
' is in namespace urn:ir:ar_execeprescr and is rooted at AREXECEPRESCR; the other is in
' urn:ir:execeprescr and is built around EXECUTANT_SE_EXECEPRESCR. AREXECEPRESCR holds a timestamp
' plus PRESCRIPTION, FACTURE, EXECUTANT and a repeated ERREUR list, and FACTURE nests
' FACTUREENVELOPPETECHNIQUE, so an object graph built from these classes serializes as nested
' elements in the fixed Order each property declares. Every class keeps plain backing fields and
' implements INotifyPropertyChanged; each setter stores the value first and then raises
' PropertyChanged under the property's own name. No class validates or compares what it is given.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    ''' <summary>
    ''' Serializable lets the runtime serializers persist the instance's fields, and
    ''' DebuggerStepThrough makes the debugger step over these members. XmlType assigns the type to
    ''' the urn:ir:ar_execeprescr namespace, which XmlSerializer uses when it reads and writes it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:ar_execeprescr")>  _
    Public Class EXECUTANT_SE_AREXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing array for the repeated Identifiant element; a null or empty array writes no
        ''' Identifiant element at all.
        ''' </summary>
        Private identifiantField() As IdentiteString_EXECUTANT_SE_AREXECEPRESCR
        
        ''' <summary>
        ''' Single string written after all Identifiant items because its Order is 1.
        ''' </summary>
        Private identifiantRPPSField As String
        
        ''' <summary>
        ''' XmlElement on an array property writes each item as its own Identifiant element with no
        ''' wrapper; without the attribute the serializer would nest the items in a container
        ''' element. Once any member carries Order, XmlSerializer requires every serialized member
        ''' of the class to carry one, so a new property needs its own Order value or serialization
        ''' fails at runtime.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Identifiant", Order:=0)>  _
        Public Property Identifiant() As IdentiteString_EXECUTANT_SE_AREXECEPRESCR()
            Get
                Return Me.identifiantField
            End Get
            Set
                ' The value is stored before notifying, so handlers that read the property back
                ' already see the new value.
                Me.identifiantField = value
                ' This text must match the property name exactly: listeners such as data bindings
                ' look up the changed property by it, so renaming the property without updating
                ' the string silently breaks them. It fires even when the new value equals the old
                ' one.
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IdentifiantRPPS() As String
            Get
                Return Me.identifiantRPPSField
            End Get
            Set
                Me.identifiantRPPSField = value
                Me.RaisePropertyChanged("IdentifiantRPPS")
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with a hidden PropertyChangedEvent delegate field, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter of the class ends here; for example, assigning IdentifiantRPPS = "X" calls
        ''' this with propertyName "IdentifiantRPPS" and passes Me as sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied to a local first, so a handler removed on another thread
            ' between the check and the call cannot turn the invocation into a null call.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing, and this check makes raising a no-op
            ' instead of a NullReferenceException.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds only the NumeroLot string and reaches XML as the FACTUREENVELOPPETECHNIQUE child of
    ''' FACTURE_SE_AREXECEPRESCR.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:ar_execeprescr")>  _
    Public Class FACTUREENVELOPPETECHNIQUE_SE_AREXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numeroLotField As String
        
        ''' <summary>
        ''' A null NumeroLot is omitted on write, while an empty string writes an empty NumeroLot
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NumeroLot() As String
            Get
                Return Me.numeroLotField
            End Get
            Set
                Me.numeroLotField = value
                Me.RaisePropertyChanged("NumeroLot")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each class declares its own PropertyChanged event, so each repeats this copy-then-check
        ''' raise against its own delegate.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs a Numero string with a nested envelope object; a null FACTUREENVELOPPETECHNIQUE writes
    ''' no element for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:ar_execeprescr")>  _
    Public Class FACTURE_SE_AREXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numeroField As String
        
        Private fACTUREENVELOPPETECHNIQUEField As FACTUREENVELOPPETECHNIQUE_SE_AREXECEPRESCR
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("Numero")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 places the envelope element after Numero inside FACTURE.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property FACTUREENVELOPPETECHNIQUE() As FACTUREENVELOPPETECHNIQUE_SE_AREXECEPRESCR
            Get
                Return Me.fACTUREENVELOPPETECHNIQUEField
            End Get
            Set
                ' Replacing the nested object raises FACTUREENVELOPPETECHNIQUE here, but later
                ' changes made inside the nested object raise only on that object, not on this
                ' one.
                Me.fACTUREENVELOPPETECHNIQUEField = value
                Me.RaisePropertyChanged("FACTUREENVELOPPETECHNIQUE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps a single Numero string, so it serializes as a PRESCRIPTION element containing one
    ''' Numero child.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:ar_execeprescr")>  _
    Public Class PRESCRIPTION_SE_AREXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numeroField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Elements are written in the order Horodatage, PRESCRIPTION, FACTURE, EXECUTANT, then each
    ''' ERREUR item; any null reference member is left out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:ar_execeprescr")>  _
    Public Class AREXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Date is a value type and can never be Nothing, so presence of the timestamp is tracked
        ''' separately by HorodatageSpecified.
        ''' </summary>
        Private horodatageField As Date
        
        ''' <summary>
        ''' XmlSerializer pairs a Boolean named XSpecified with member X. When it is False,
        ''' Horodatage is omitted on write, and on read the serializer sets it True when the
        ''' Horodatage element appears.
        ''' </summary>
        Private horodatageFieldSpecified As Boolean
        
        Private pRESCRIPTIONField As PRESCRIPTION_SE_AREXECEPRESCR
        
        Private fACTUREField As FACTURE_SE_AREXECEPRESCR
        
        Private eXECUTANTField As EXECUTANT_SE_AREXECEPRESCR
        
        ''' <summary>
        ''' Backing array for the ERREUR items; a null or empty array writes none.
        ''' </summary>
        Private eRREURField() As ERREUR_SE_AREXECEPRESCR
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Horodatage() As Date
            Get
                Return Me.horodatageField
            End Get
            Set
                ' Setting Horodatage does not touch HorodatageSpecified. For example, assigning
                ' only Horodatage leaves the flag False and writes no Horodatage element, so
                ' callers must set both.
                Me.horodatageField = value
                Me.RaisePropertyChanged("Horodatage")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML; it only steers whether Horodatage is
        ''' written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HorodatageSpecified() As Boolean
            Get
                Return Me.horodatageFieldSpecified
            End Get
            Set
                Me.horodatageFieldSpecified = value
                Me.RaisePropertyChanged("HorodatageSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property PRESCRIPTION() As PRESCRIPTION_SE_AREXECEPRESCR
            Get
                Return Me.pRESCRIPTIONField
            End Get
            Set
                Me.pRESCRIPTIONField = value
                Me.RaisePropertyChanged("PRESCRIPTION")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property FACTURE() As FACTURE_SE_AREXECEPRESCR
            Get
                Return Me.fACTUREField
            End Get
            Set
                Me.fACTUREField = value
                Me.RaisePropertyChanged("FACTURE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property EXECUTANT() As EXECUTANT_SE_AREXECEPRESCR
            Get
                Return Me.eXECUTANTField
            End Get
            Set
                Me.eXECUTANTField = value
                Me.RaisePropertyChanged("EXECUTANT")
            End Set
        End Property
        
        ''' <summary>
        ''' Flattened like Identifiant in EXECUTANT_SE_AREXECEPRESCR: each array item becomes its
        ''' own ERREUR element after EXECUTANT.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ERREUR", Order:=4)>  _
        Public Property ERREUR() As ERREUR_SE_AREXECEPRESCR()
            Get
                Return Me.eRREURField
            End Get
            Set
                ' Assigning a new array raises ERREUR, but changing an item inside the existing
                ' array raises nothing, because arrays give no notification.
                Me.eRREURField = value
                Me.RaisePropertyChanged("ERREUR")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Belongs to urn:ir:execeprescr and has a wider shape than EXECUTANT_SE_AREXECEPRESCR. Its
    ''' children are written in Order: two RPPS strings, Specialite, Nom, Prenom, a single
    ''' Identifiant object and a repeated STS list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:execeprescr")>  _
    Public Class EXECUTANT_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private identifiantRPPSField As String
        
        Private identifiantRPPSSecondaireField As String
        
        Private specialiteField As String
        
        Private nomField As String
        
        Private prenomField As String
        
        ''' <summary>
        ''' Here Identifiant is one object rather than an array, so at most one Identifiant element
        ''' is written.
        ''' </summary>
        Private identifiantField As IdentiteString_EXECUTANT_SE_EXECEPRESCR
        
        ''' <summary>
        ''' Backing array for the repeated STS elements; a null or empty array writes none.
        ''' </summary>
        Private sTSField() As STS_SE_EXECEPRESCR
        
        ''' <summary>
        ''' As with the other string members, null is omitted on write, while an empty string writes
        ''' an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdentifiantRPPS() As String
            Get
                Return Me.identifiantRPPSField
            End Get
            Set
                Me.identifiantRPPSField = value
                Me.RaisePropertyChanged("IdentifiantRPPS")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IdentifiantRPPSSecondaire() As String
            Get
                Return Me.identifiantRPPSSecondaireField
            End Get
            Set
                Me.identifiantRPPSSecondaireField = value
                Me.RaisePropertyChanged("IdentifiantRPPSSecondaire")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Specialite() As String
            Get
                Return Me.specialiteField
            End Get
            Set
                Me.specialiteField = value
                Me.RaisePropertyChanged("Specialite")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                Me.nomField = value
                Me.RaisePropertyChanged("Nom")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Prenom() As String
            Get
                Return Me.prenomField
            End Get
            Set
                Me.prenomField = value
                Me.RaisePropertyChanged("Prenom")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5 puts Identifiant after Prenom and before every STS item.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Identifiant() As IdentiteString_EXECUTANT_SE_EXECEPRESCR
            Get
                Return Me.identifiantField
            End Get
            Set
                Me.identifiantField = value
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        ''' <summary>
        ''' Each STS_SE_EXECEPRESCR item is written as its own STS element, last among the children.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("STS", Order:=6)>  _
        Public Property STS() As STS_SE_EXECEPRESCR()
            Get
                Return Me.sTSField
            End Get
            Set
                Me.sTSField = value
                Me.RaisePropertyChanged("STS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same raise pattern as the other classes, bound to this class's own PropertyChanged
        ''' delegate.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Serializes as an element whose R attribute and text content come from the two properties.
    ''' For example, R = "a" and Value = "b" stored under EXECUTANT_SE_EXECEPRESCR.Identifiant give
    ''' &lt;Identifiant R="a"&gt;b&lt;/Identifiant&gt;.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:execeprescr")>  _
    Public Class IdentiteString_EXECUTANT_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' XmlAttribute writes R as an attribute of the enclosing element instead of a child
        ''' element; a null R leaves the attribute out.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property R() As String
            Get
                Return Me.rField
            End Get
            Set
                Me.rField = value
                Me.RaisePropertyChanged("R")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText makes this string the element's text content; a null Value yields an element
        ''' with no text.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Inside the setter, value resolves to the setter's implicit parameter, not to the
                ' Value property, so this stores the incoming string.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds one nested identifier object, written as the Identifiant child of each STS element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:execeprescr")>  _
    Public Class STS_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private identifiantField As IdentiteString_STS_SE_EXECEPRESCR
        
        ''' <summary>
        ''' A null Identifiant leaves the STS element empty.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Identifiant() As IdentiteString_STS_SE_EXECEPRESCR
            Get
                Return Me.identifiantField
            End Get
            Set
                Me.identifiantField = value
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises this class's event only; the EXECUTANT_SE_EXECEPRESCR holding the STS array is
        ''' not notified.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Has the same attribute-plus-text layout as IdentiteString_EXECUTANT_SE_EXECEPRESCR. As a
    ''' separate class it carries its own XML type name in the namespace, so the two layouts can
    ''' change independently.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:execeprescr")>  _
    Public Class IdentiteString_STS_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' Written as the R attribute on the STS Identifiant element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property R() As String
            Get
                Return Me.rField
            End Get
            Set
                Me.rField = value
                Me.RaisePropertyChanged("R")
            End Set
        End Property
        
        ''' <summary>
        ''' Text content of the STS Identifiant element; the same setter parameter shadowing applies
        ''' here as in the executant identifier.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Copy-then-check raise, as in every other class in this namespace.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
