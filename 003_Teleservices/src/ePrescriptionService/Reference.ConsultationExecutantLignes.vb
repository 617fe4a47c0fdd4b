' Defines the XML data shapes, in namespace urn:ir:e_prescr_inf_exec, that an XmlSerializer maps
' to and from ePrescriptionService messages: an EXECUTANT record, a FACTURE that nests a
' FACTUREENVELOPPETECHNIQUE record, and five LIG line records. Each class is a plain holder in
' which every public property wraps one private field. Each setter stores its value and then calls
' the class's own RaisePropertyChanged, which fires INotifyPropertyChanged.PropertyChanged for any
' subscriber. The XmlElement Order values fix the sequence in which the serializer writes child
' elements, so changing an Order value changes the XML but moving a property in source does not.
' Nested objects are held by reference, and a change inside a nested object raises the event only
' on that object, never on its parent.
Option Strict On
Option Explicit On


Namespace ePrescriptionService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class EXECUTANT_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Like every reference field in these classes it starts as Nothing, and a Nothing string
        ''' element is left out of the XML rather than written empty, because IsNullable is not set.
        ''' </summary>
        Private identifiantRPPSField As String
        
        ''' <summary>
        ''' Stored independently of identifiantRPPSField; nothing in this class compares the two or
        ''' requires either one to be set.
        ''' </summary>
        Private identifiantRPPSSecondaireField As String
        
        ''' <summary>
        ''' Written after both identifiers at Order 2, so it always follows them in the output even
        ''' if the properties are reordered in source.
        ''' </summary>
        Private specialiteField As String
        
        Private nomField As String
        
        Private prenomField As String
        
        ''' <summary>
        ''' Holds a reference to a separate IdentiteString_EXECUTANT_SE_ARCONSEPRESCR_INF_EXEC
        ''' object, which has its own PropertyChanged event; edits to its properties do not reach
        ''' listeners on this instance.
        ''' </summary>
        Private identifiantField As IdentiteString_EXECUTANT_SE_ARCONSEPRESCR_INF_EXEC
        
        ''' <summary>
        ''' Serialized as the last child element (Order 6); Nothing omits the element entirely.
        ''' </summary>
        Private sTSField As Sts_SE_ARCONSEPRESCR_INF_EXEC
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdentifiantRPPS() As String
            Get
                ' Returns the stored field directly, with no default substituted, so an unset
                ' property reads as Nothing.
                Return Me.identifiantRPPSField
            End Get
            Set
                ' The field is assigned before the notification so that a handler reading
                ' IdentifiantRPPS sees the new value; there is no equality check, so assigning the
                ' same value again still raises the event.
                Me.identifiantRPPSField = value
                ' The string must match the property name exactly, because listeners use it to
                ' decide which property to reread; a typo here would silently notify about a
                ' property that does not exist.
                Me.RaisePropertyChanged("IdentifiantRPPS")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                ' No trimming or validation happens on assignment; whatever string is given, empty
                ' included, is what the serializer writes.
                Me.nomField = value
                Me.RaisePropertyChanged("Nom")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Identifiant() As IdentiteString_EXECUTANT_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.identifiantField
            End Get
            Set
                ' Only replacing the whole identity object raises Identifiant; mutating the object
                ' already held here raises nothing on this class.
                Me.identifiantField = value
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property STS() As Sts_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.sTSField
            End Get
            Set
                ' Same rule as Identifiant: a new STS reference notifies, a change inside the
                ' current one does not.
                Me.sTSField = value
                Me.RaisePropertyChanged("STS")
            End Set
        End Property
        
        ''' <summary>
        ''' Declaring the event makes Visual Basic create a hidden delegate field named
        ''' PropertyChangedEvent, which RaisePropertyChanged reads directly instead of using
        ''' RaiseEvent.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that a derived class can notify for its own members; each setter of this
        ''' class calls it immediately after storing its field.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate to a local first means a listener removed on another thread
            ' between the test and the call cannot leave a Nothing delegate to be invoked, since
            ' delegate instances are immutable.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the field is Nothing and the call is skipped, so setting
            ' properties on an unbound instance costs only the field store.
            If (Not (propertyChanged) Is Nothing) Then
                ' Invokes every attached handler in turn with this instance as sender; an
                ' exception from a handler propagates out of the setter after the field has
                ' already changed.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class FACTUREENVELOPPETECHNIQUE_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NumeroLot, DateCreationLot and NombreFacture are written in that order; DateCreationLot
        ''' is a value type, so it relies on the companion flag below to be omitted.
        ''' </summary>
        Private numeroLotField As String
        
        ''' <summary>
        ''' As a Date this can never be Nothing, so whether the element appears in the XML depends
        ''' only on dateCreationLotFieldSpecified.
        ''' </summary>
        Private dateCreationLotField As Date
        
        ''' <summary>
        ''' Starts False, so a new instance leaves DateCreationLot out of the XML even after a date
        ''' is assigned, until DateCreationLotSpecified is also set True.
        ''' </summary>
        Private dateCreationLotFieldSpecified As Boolean
        
        ''' <summary>
        ''' Kept as text because xs:integer is unbounded; a value of "12" travels as exactly those
        ''' characters and no numeric conversion happens in this class.
        ''' </summary>
        Private nombreFactureField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=1)>  _
        Public Property DateCreationLot() As Date
            Get
                ' When the element was absent on reading, this returns Date.MinValue, which can
                ' only be told apart from a real date by checking DateCreationLotSpecified.
                Return Me.dateCreationLotField
            End Get
            Set
                ' Setting the date does not touch the Specified flag; callers must set both for
                ' the date to be written. DataType date means only year, month and day are
                ' written, and any time of day is dropped.
                Me.dateCreationLotField = value
                Me.RaisePropertyChanged("DateCreationLot")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateCreationLotSpecified() As Boolean
            Get
                ' XmlSerializer finds this flag by its name, the element name plus Specified: on
                ' write it emits DateCreationLot only when True, and on read it sets True when the
                ' element is present. XmlIgnore keeps the flag itself out of the XML.
                Return Me.dateCreationLotFieldSpecified
            End Get
            Set
                Me.dateCreationLotFieldSpecified = value
                ' Raised under its own name, so a listener watching only DateCreationLot is not
                ' told when just the flag changes.
                Me.RaisePropertyChanged("DateCreationLotSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property NombreFacture() As String
            Get
                Return Me.nombreFactureField
            End Get
            Set
                ' Any string is stored as given, including one that is not a number; this class
                ' does no check before assigning.
                Me.nombreFactureField = value
                Me.RaisePropertyChanged("NombreFacture")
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class FACTURE_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Numero is written first (Order 0), followed by the nested envelope element.
        ''' </summary>
        Private numeroField As String
        
        ''' <summary>
        ''' Nothing by default, in which case the whole envelope element is left out of the FACTURE
        ''' XML.
        ''' </summary>
        Private fACTUREENVELOPPETECHNIQUEField As FACTUREENVELOPPETECHNIQUE_SE_ARCONSEPRESCR_INF_EXEC
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property FACTUREENVELOPPETECHNIQUE() As FACTUREENVELOPPETECHNIQUE_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.fACTUREENVELOPPETECHNIQUEField
            End Get
            Set
                ' Only the reference is stored, so one envelope object assigned to several FACTURE
                ' instances is shared, and a later edit to it shows through each of them.
                Me.fACTUREENVELOPPETECHNIQUEField = value
                Me.RaisePropertyChanged("FACTUREENVELOPPETECHNIQUE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same copy-then-invoke pattern as the other classes here; each class keeps its own
        ''' separate subscriber list.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Typed String but marked integer, so the Id value is kept as text; nothing here enforces
        ''' uniqueness or order among several line objects.
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Stored separately from detailExecutionField; nothing keeps the code and the detail text
        ''' consistent with each other.
        ''' </summary>
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
        ''' <summary>
        ''' Written last, at Order 3, after the two execution fields.
        ''' </summary>
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' Assigning Nothing removes the Id element from the output rather than writing an
                ' empty one.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CodeDetailExecution() As String
            Get
                Return Me.codeDetailExecutionField
            End Get
            Set
                Me.codeDetailExecutionField = value
                Me.RaisePropertyChanged("CodeDetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DetailExecution() As String
            Get
                Return Me.detailExecutionField
            End Get
            Set
                Me.detailExecutionField = value
                Me.RaisePropertyChanged("DetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        ''' <summary>
        ''' Each LIG class declares its own event and raiser, because they share no base class other
        ''' than Object.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same four fields in the same order as LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_EXEC, but the
        ''' types stay distinct, so an instance of one cannot be assigned where the other is
        ''' expected.
        ''' </summary>
        Private idField As String
        
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' Any text is accepted here; the integer DataType only affects how the serializer
                ' treats the element, not this setter.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CodeDetailExecution() As String
            Get
                Return Me.codeDetailExecutionField
            End Get
            Set
                Me.codeDetailExecutionField = value
                Me.RaisePropertyChanged("CodeDetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DetailExecution() As String
            Get
                Return Me.detailExecutionField
            End Get
            Set
                Me.detailExecutionField = value
                Me.RaisePropertyChanged("DetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raising happens synchronously on the thread that called the setter, so a handler that
        ''' touches UI objects must be ready to be called from wherever the object was modified.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class LIGPEDICURE_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Field layout and element order match the other four-field LIG classes exactly; a change
        ''' to one class does not carry over to the others.
        ''' </summary>
        Private idField As String
        
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CodeDetailExecution() As String
            Get
                Return Me.codeDetailExecutionField
            End Get
            Set
                ' As everywhere in these classes, the event fires on each assignment, so
                ' bulk-filling an object sends one notification per property.
                Me.codeDetailExecutionField = value
                Me.RaisePropertyChanged("CodeDetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DetailExecution() As String
            Get
                Return Me.detailExecutionField
            End Get
            Set
                Me.detailExecutionField = value
                Me.RaisePropertyChanged("DetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class LIGINFIRMIER_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same four-element layout again: Id at Order 0, then CodeDetailExecution, DetailExecution
        ''' and CommentairePS.
        ''' </summary>
        Private idField As String
        
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CodeDetailExecution() As String
            Get
                Return Me.codeDetailExecutionField
            End Get
            Set
                Me.codeDetailExecutionField = value
                Me.RaisePropertyChanged("CodeDetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DetailExecution() As String
            Get
                Return Me.detailExecutionField
            End Get
            Set
                Me.detailExecutionField = value
                Me.RaisePropertyChanged("DetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                ' CommentairePS is free text; no length or content rule is applied before it is
                ' stored.
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class LIGBIO_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Carries five elements rather than four: NbRenouv sits at Order 1 and moves
        ''' CodeDetailExecution, DetailExecution and CommentairePS one position later than in the
        ''' other LIG classes.
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Also integer-typed text: a value of "3" is written as the element text 3, and Nothing
        ''' omits the element.
        ''' </summary>
        Private nbRenouvField As String
        
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)>  _
        Public Property NbRenouv() As String
            Get
                Return Me.nbRenouvField
            End Get
            Set
                ' Stored without parsing, so a count outside any numeric range, or a non-numeric
                ' string, is kept unchanged until serialization.
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CodeDetailExecution() As String
            Get
                Return Me.codeDetailExecutionField
            End Get
            Set
                ' Because NbRenouv occupies Order 1 here, this element is written third, after Id
                ' and NbRenouv.
                Me.codeDetailExecutionField = value
                Me.RaisePropertyChanged("CodeDetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property DetailExecution() As String
            Get
                Return Me.detailExecutionField
            End Get
            Set
                Me.detailExecutionField = value
                Me.RaisePropertyChanged("DetailExecution")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                ' Last element of the line (Order 4); leaving it Nothing ends the element list
                ' after DetailExecution.
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Identical to the raisers in the other classes; changing the notification behaviour means
        ''' editing each class separately.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
