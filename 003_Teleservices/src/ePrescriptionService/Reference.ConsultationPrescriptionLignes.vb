' Holds the data shapes for prescription lines that XmlSerializer reads and writes in the
' urn:ir:e_prescr_inf namespace, one class per kind of line. Each class keeps its values in
' private fields behind public properties. Every setter stores the value and then calls
' RaisePropertyChanged, so bound listeners hear of each assignment. Each Boolean element is paired
' with an XmlIgnore'd ...Specified flag that decides whether the element is written and that the
' serializer sets when the element is read. XmlElement Order numbers fix the element sequence.
' LIGBIO_SE_ARCONSEPRESCR_INF_PRESCR alone adds NbRenouv, which moves its later flags up by one.
Namespace ePrescriptionService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Partial Public Class LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing store for NumLigne. It starts as Nothing, and XmlSerializer leaves a Nothing
        ''' string out of the output, so a line never given a number is written without a NumLigne
        ''' element.
        ''' </summary>
        Private numLigneField As String
        
        ''' <summary>
        ''' Free text of the line. As with numLigneField, Nothing here means no Detail element is
        ''' written, while an empty string still produces an empty Detail element.
        ''' </summary>
        Private detailField As String
        
        ''' <summary>
        ''' Each flag below comes in a pair: the Boolean value and its ...FieldSpecified twin. Both
        ''' default to False, so a fresh instance writes none of the five Boolean elements until the
        ''' matching Specified flag is set to True.
        ''' </summary>
        Private estEnRapportALDField As Boolean
        
        ''' <summary>
        ''' Reached only through EstEnRapportALDSpecified. The serializer finds that property by
        ''' name, so the name must stay exactly the value property's name plus the Specified suffix.
        ''' </summary>
        Private estEnRapportALDFieldSpecified As Boolean
        
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        ''' <summary>
        ''' DataType integer declares the element as xs:integer while the value stays a String, so
        ''' no .NET numeric range limits it. Callers that need arithmetic must parse the text
        ''' themselves.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set
                ' The field is updated before the event fires, so a PropertyChanged handler that
                ' reads NumLigne back sees the new value. No equality check is made: assigning the
                ' same string again still raises the event.
                Me.numLigneField = value
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 places Detail right after NumLigne. Every serialized member here carries an
        ''' Order, so any member added later must carry one too, or XmlSerializer rejects the type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Detail() As String
            Get
                Return Me.detailField
            End Get
            Set
                Me.detailField = value
                Me.RaisePropertyChanged("Detail")
            End Set
        End Property
        
        ''' <summary>
        ''' The value alone does not reach the XML. For example, EstEnRapportALD = True with
        ''' EstEnRapportALDSpecified left False writes no EstEnRapportALD element. Setting both to
        ''' True writes the element with content true.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer instead matches it by the
        ''' pattern member name + Specified: it reads the flag when writing and sets it to True when
        ''' an EstEnRapportALD element is read.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set
                ' This raises its own notification, separate from EstEnRapportALD. A listener that
                ' tracks whether the element will be sent must therefore watch both property
                ' names.
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 3 makes this the fourth element of the line, after NumLigne, Detail and
        ''' EstEnRapportALD.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property EstEnRapportAccident() As Boolean
            Get
                Return Me.estEnRapportAccidentField
            End Get
            Set
                Me.estEnRapportAccidentField = value
                Me.RaisePropertyChanged("EstEnRapportAccident")
            End Set
        End Property
        
        ''' <summary>
        ''' When this is False, EstEnRapportAccident is skipped on write even if it is True. This is
        ''' what keeps an absent element apart from an explicit false. Reading XML without the
        ''' element leaves both properties False, while reading an element with content false leaves
        ''' the value False but this flag True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportAccidentSpecified() As Boolean
            Get
                Return Me.estEnRapportAccidentFieldSpecified
            End Get
            Set
                Me.estEnRapportAccidentFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportAccidentSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4. After a read, check EstEnRapportPrevSpecified before trusting a False here:
        ''' False together with a False Specified flag means the element was absent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportPrevSpecified() As Boolean
            Get
                Return Me.estEnRapportPrevFieldSpecified
            End Get
            Set
                Me.estEnRapportPrevFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportPrevSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5. EstNonRembSpecified decides whether this element is written, in the same way as
        ''' for the other flags.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstNonRembSpecified() As Boolean
            Get
                Return Me.estNonRembFieldSpecified
            End Get
            Set
                Me.estNonRembFieldSpecified = value
                Me.RaisePropertyChanged("EstNonRembSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 6 is the last position in this class's sequence, so this element, when specified,
        ''' follows every other element of the line.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property EstHN() As Boolean
            Get
                Return Me.estHNField
            End Get
            Set
                Me.estHNField = value
                Me.RaisePropertyChanged("EstHN")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstHNSpecified() As Boolean
            Get
                Return Me.estHNFieldSpecified
            End Get
            Set
                Me.estHNFieldSpecified = value
                Me.RaisePropertyChanged("EstHNSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' This is the class's only event. RaisePropertyChanged raises it for every property,
        ''' including the Specified flags.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter calls this with its property name as a literal string. The string must
        ''' match the property name exactly, so renaming a property means editing the literal too,
        ''' or bound listeners stop seeing updates for it. It is Protected, so a derived class can
        ''' raise the same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so instances used only for
            ' serialization need no subscribers.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Partial Public Class LIGPEDICURE_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same element set and Order numbers as LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_PRESCR, but
        ''' kept as a separate type with its own XML type name. An instance of one cannot be used
        ''' where the other is expected, so moving data between them means copying each property.
        ''' </summary>
        Private numLigneField As String
        
        Private detailField As String
        
        Private estEnRapportALDField As Boolean
        
        Private estEnRapportALDFieldSpecified As Boolean
        
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        ''' <summary>
        ''' NumLigne is text declared as xs:integer. A value such as "12" is stored and written as
        ''' given, and the setter does not check that the text is numeric.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set
                ' Stores the value, then notifies. Handlers receive this instance as sender and
                ' "NumLigne" as PropertyName.
                Me.numLigneField = value
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Detail() As String
            Get
                Return Me.detailField
            End Get
            Set
                Me.detailField = value
                Me.RaisePropertyChanged("Detail")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 here, as in the first class. A fresh instance reports False, and that False is
        ''' not sent unless EstEnRapportALDSpecified is set True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set
                ' Setting this flag to False after a read drops EstEnRapportALD from the next
                ' write, even though the Boolean keeps the value that was read.
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property EstEnRapportAccident() As Boolean
            Get
                Return Me.estEnRapportAccidentField
            End Get
            Set
                Me.estEnRapportAccidentField = value
                Me.RaisePropertyChanged("EstEnRapportAccident")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportAccidentSpecified() As Boolean
            Get
                Return Me.estEnRapportAccidentFieldSpecified
            End Get
            Set
                Me.estEnRapportAccidentFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportAccidentSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportPrevSpecified() As Boolean
            Get
                Return Me.estEnRapportPrevFieldSpecified
            End Get
            Set
                Me.estEnRapportPrevFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportPrevSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5. When specified, EstNonRemb is written between EstEnRapportPrev and EstHN.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstNonRembSpecified() As Boolean
            Get
                Return Me.estNonRembFieldSpecified
            End Get
            Set
                Me.estNonRembFieldSpecified = value
                Me.RaisePropertyChanged("EstNonRembSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 6. For example, when only EstNonRemb and EstHN are specified, the written line
        ''' holds NumLigne and Detail (each only if not Nothing), then EstNonRemb, then EstHN.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property EstHN() As Boolean
            Get
                Return Me.estHNField
            End Get
            Set
                Me.estHNField = value
                Me.RaisePropertyChanged("EstHN")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstHNSpecified() As Boolean
            Get
                Return Me.estHNFieldSpecified
            End Get
            Set
                Me.estHNFieldSpecified = value
                Me.RaisePropertyChanged("EstHNSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners attach here. The event carries only the property name, so a handler must read
        ''' the property back to learn the new value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' As in the other line classes, the name passed in becomes
        ''' PropertyChangedEventArgs.PropertyName without any check.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Partial Public Class LIGINFIRMIER_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' A further class with the seven-element layout: NumLigne, Detail, then five Boolean flags
        ''' at Orders 2 to 6, each gated by its Specified twin.
        ''' </summary>
        Private numLigneField As String
        
        Private detailField As String
        
        Private estEnRapportALDField As Boolean
        
        Private estEnRapportALDFieldSpecified As Boolean
        
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        ''' <summary>
        ''' NumLigne is held as a String, so leading zeros or surrounding spaces supplied by a
        ''' caller are written unchanged. The setter does no trimming or parsing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set
                Me.numLigneField = value
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Detail() As String
            Get
                Return Me.detailField
            End Get
            Set
                Me.detailField = value
                Me.RaisePropertyChanged("Detail")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2. The XML element name is taken from the property name, so renaming this property
        ''' changes the element written and read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property
        
        ''' <summary>
        ''' To send an explicit false, set this to True and leave EstEnRapportALD False. With this
        ''' flag False, nothing is sent for the element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property EstEnRapportAccident() As Boolean
            Get
                Return Me.estEnRapportAccidentField
            End Get
            Set
                Me.estEnRapportAccidentField = value
                Me.RaisePropertyChanged("EstEnRapportAccident")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportAccidentSpecified() As Boolean
            Get
                Return Me.estEnRapportAccidentFieldSpecified
            End Get
            Set
                Me.estEnRapportAccidentFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportAccidentSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4. It follows EstEnRapportAccident and precedes EstNonRemb when both neighbours
        ''' are specified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportPrevSpecified() As Boolean
            Get
                Return Me.estEnRapportPrevFieldSpecified
            End Get
            Set
                Me.estEnRapportPrevFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportPrevSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5. A write includes this element only when EstNonRembSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstNonRembSpecified() As Boolean
            Get
                Return Me.estNonRembFieldSpecified
            End Get
            Set
                Me.estNonRembFieldSpecified = value
                Me.RaisePropertyChanged("EstNonRembSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 6, the final element. For example, with EstHN True and EstHNSpecified True, the
        ''' line ends with an EstHN element whose content is true.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property EstHN() As Boolean
            Get
                Return Me.estHNField
            End Get
            Set
                Me.estHNField = value
                Me.RaisePropertyChanged("EstHN")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstHNSpecified() As Boolean
            Get
                Return Me.estHNFieldSpecified
            End Get
            Set
                Me.estHNFieldSpecified = value
                Me.RaisePropertyChanged("EstHNSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised after every setter assignment in this class. The sender argument is this
        ''' instance.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The property names passed to this method are literal strings in each setter, so they are
        ''' not checked against the real names when the code is compiled.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Partial Public Class LIGBIO_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unlike the other four classes, this one carries NbRenouv between Detail and the flags,
        ''' so its flags sit at Orders 3 to 7 instead of 2 to 6. Code that copies between this class
        ''' and the others must handle NbRenouv separately.
        ''' </summary>
        Private numLigneField As String
        
        Private detailField As String
        
        ''' <summary>
        ''' Backing store for NbRenouv. It has no Specified twin because it is a String, so leaving
        ''' it Nothing is what keeps its element out of the output.
        ''' </summary>
        Private nbRenouvField As String
        
        Private estEnRapportALDField As Boolean
        
        Private estEnRapportALDFieldSpecified As Boolean
        
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set
                Me.numLigneField = value
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Detail() As String
            Get
                Return Me.detailField
            End Get
            Set
                Me.detailField = value
                Me.RaisePropertyChanged("Detail")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 with DataType integer, like NumLigne. Text such as "3" is written as the element
        ''' content, and a Nothing value omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property NbRenouv() As String
            Get
                Return Me.nbRenouvField
            End Get
            Set
                ' Stores the value, then raises "NbRenouv", which matches the property name so
                ' that bindings to NbRenouv refresh.
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 3 here, one higher than in the other classes, because NbRenouv takes Order 2.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property
        
        ''' <summary>
        ''' As elsewhere, when this is False, EstEnRapportALD is left out of the written line
        ''' whatever its value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4 in this class, after the ALD flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EstEnRapportAccident() As Boolean
            Get
                Return Me.estEnRapportAccidentField
            End Get
            Set
                Me.estEnRapportAccidentField = value
                Me.RaisePropertyChanged("EstEnRapportAccident")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportAccidentSpecified() As Boolean
            Get
                Return Me.estEnRapportAccidentFieldSpecified
            End Get
            Set
                Me.estEnRapportAccidentFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportAccidentSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5 here, compared with 4 in the classes without NbRenouv.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportPrevSpecified() As Boolean
            Get
                Return Me.estEnRapportPrevFieldSpecified
            End Get
            Set
                Me.estEnRapportPrevFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportPrevSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 6 here. EstNonRembSpecified still controls whether the element is written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstNonRembSpecified() As Boolean
            Get
                Return Me.estNonRembFieldSpecified
            End Get
            Set
                Me.estNonRembFieldSpecified = value
                Me.RaisePropertyChanged("EstNonRembSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 7 makes EstHN the last of up to eight elements in this class: NumLigne, Detail,
        ''' NbRenouv, then the five flags.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property EstHN() As Boolean
            Get
                Return Me.estHNField
            End Get
            Set
                Me.estHNField = value
                Me.RaisePropertyChanged("EstHN")
            End Set
        End Property
        
        ''' <summary>
        ''' Set to True by the serializer when an EstHN element is read, and it must be True for
        ''' EstHN to be written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstHNSpecified() As Boolean
            Get
                Return Me.estHNFieldSpecified
            End Get
            Set
                Me.estHNFieldSpecified = value
                Me.RaisePropertyChanged("EstHNSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised for NbRenouv as well as for the fields shared with the other line classes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same as in the other line classes: the caller's name string goes into the event
        ''' arguments unchanged.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Partial Public Class LIGKINE_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same seven-element layout as LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_PRESCR, with no
        ''' NbRenouv, so its flags use Orders 2 to 6.
        ''' </summary>
        Private numLigneField As String
        
        Private detailField As String
        
        Private estEnRapportALDField As Boolean
        
        Private estEnRapportALDFieldSpecified As Boolean
        
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        ''' <summary>
        ''' A String declared as xs:integer. A Nothing value omits the element, and an empty string
        ''' would be written as an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set
                ' Notifies after storing. Each assignment raises one event, even when the value is
                ' unchanged.
                Me.numLigneField = value
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Detail() As String
            Get
                Return Me.detailField
            End Get
            Set
                Me.detailField = value
                Me.RaisePropertyChanged("Detail")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2. The value is sent only when EstEnRapportALDSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property
        
        ''' <summary>
        ''' Excluded from the XML by XmlIgnore, but used by the serializer through its name to
        ''' decide whether EstEnRapportALD is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 3. For example, setting EstEnRapportAccident = True together with
        ''' EstEnRapportAccidentSpecified = True writes this as the fourth element of the line.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property EstEnRapportAccident() As Boolean
            Get
                Return Me.estEnRapportAccidentField
            End Get
            Set
                Me.estEnRapportAccidentField = value
                Me.RaisePropertyChanged("EstEnRapportAccident")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportAccidentSpecified() As Boolean
            Get
                Return Me.estEnRapportAccidentFieldSpecified
            End Get
            Set
                Me.estEnRapportAccidentFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportAccidentSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4. The value is written only when EstEnRapportPrevSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportPrevSpecified() As Boolean
            Get
                Return Me.estEnRapportPrevFieldSpecified
            End Get
            Set
                Me.estEnRapportPrevFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportPrevSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5. EstNonRembSpecified gates this element in the same way.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstNonRembSpecified() As Boolean
            Get
                Return Me.estNonRembFieldSpecified
            End Get
            Set
                Me.estNonRembFieldSpecified = value
                Me.RaisePropertyChanged("EstNonRembSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 6 is the last position. Setting EstHN alone changes nothing in the XML until
        ''' EstHNSpecified is also set True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property EstHN() As Boolean
            Get
                Return Me.estHNField
            End Get
            Set
                Me.estHNField = value
                Me.RaisePropertyChanged("EstHN")
            End Set
        End Property
        
        ''' <summary>
        ''' After reading XML that lacks EstHN, this stays False, which tells a reader that EstHN's
        ''' False is a default rather than a received value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstHNSpecified() As Boolean
            Get
                Return Me.estHNFieldSpecified
            End Get
            Set
                Me.estHNFieldSpecified = value
                Me.RaisePropertyChanged("EstHNSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners attached here receive every change, including those to the Specified flags.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Creates a new PropertyChangedEventArgs on each call and passes this instance as the
        ''' sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
