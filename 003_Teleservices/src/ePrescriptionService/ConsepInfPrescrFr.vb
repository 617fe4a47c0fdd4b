' Defines three XML-serializable data holders in the urn:ir:e_prescr_inf namespace: a
' medical-device prescription line, a medication line, and a content container that groups line
' objects by kind into arrays. XmlSerializer does all reading and writing. Element names come from
' property names, or from the explicit names on the container. Element sequence comes from each
' Order value. Optional Boolean elements are gated by paired ...Specified flags, which never
' appear in the XML themselves. Every setter stores the value and then raises PropertyChanged with
' the property's name, so listeners see each assignment. Nothing here validates values or links
' one field to another, so callers must set each Specified flag alongside its value.
Option Strict Off
Option Explicit On

Namespace ePrescriptionService

    ''' <summary>
    ''' XmlType puts this type's elements in the urn:ir:e_prescr_inf namespace, and
    ''' DebuggerStepThrough makes the debugger step over these accessors. Serializable allows
    ''' runtime serialization in addition to the XML mapping.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")> _
    Public Class LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing fields are plain storage with no defaults. Strings start as Nothing and Booleans
        ''' as False, so a new instance serializes to an element with no children until something is
        ''' set.
        ''' </summary>
        Private numLigneField As String

        ''' <summary>
        ''' Held as text because the property maps to xs:integer, which XmlSerializer binds to
        ''' String. Nothing in this class parses or range-checks it, so the caller must supply
        ''' integer text such as "3".
        ''' </summary>
        Private nbConditionnementField As String

        Private dureeLocationLPPField As String

        Private nbRenouvField As String

        ''' <summary>
        ''' Value half of an optional pair. A Boolean cannot be Nothing, so its companion Specified
        ''' field records whether the element is present at all.
        ''' </summary>
        Private estEnRapportALDField As Boolean

        ''' <summary>
        ''' Defaults to False, so the ALD element is left out of the output even when the value is
        ''' True, until this flag is set. On read, the serializer sets it True only when the element
        ''' appears.
        ''' </summary>
        Private estEnRapportALDFieldSpecified As Boolean

        Private estEnRapportAccidentField As Boolean

        Private estEnRapportAccidentFieldSpecified As Boolean

        Private estEnRapportPrevField As Boolean

        Private estEnRapportPrevFieldSpecified As Boolean

        ''' <summary>
        ''' EstNonRemb follows the same value-plus-Specified pattern as the three flags above it.
        ''' </summary>
        Private estNonRembField As Boolean

        Private estNonRembFieldSpecified As Boolean

        ''' <summary>
        ''' Codes and labels are free text with no DataType. A Nothing value makes XmlSerializer
        ''' omit the element, while an empty string writes an empty element.
        ''' </summary>
        Private codeLPPField As String

        Private codeACLField As String

        Private codeREF13Field As String

        Private codeUDIField As String

        Private libelleLPPLibreField As String

        Private libelleMarqueField As String

        ''' <summary>
        ''' Order values 0 to 13 fix the element sequence for this type. Once any member carries
        ''' Order, XmlSerializer rejects the type unless every serialized member has one, so a new
        ''' property needs its own unused Order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)> _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set(ByVal value As String)
                ' The field is assigned before the event fires, so a handler that reads NumLigne
                ' already sees the new value.
                Me.numLigneField = value
                ' Raised on every assignment, even when the new value equals the old one.
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)> _
        Public Property NbConditionnement() As String
            Get
                Return Me.nbConditionnementField
            End Get
            Set(ByVal value As String)
                Me.nbConditionnementField = value
                Me.RaisePropertyChanged("NbConditionnement")
            End Set
        End Property

        ''' <summary>
        ''' Present only in the device line. It sits at Order 2, between the package count and the
        ''' renewal count.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)> _
        Public Property DureeLocationLPP() As String
            Get
                Return Me.dureeLocationLPPField
            End Get
            Set(ByVal value As String)
                Me.dureeLocationLPPField = value
                Me.RaisePropertyChanged("DureeLocationLPP")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)> _
        Public Property NbRenouv() As String
            Get
                Return Me.nbRenouvField
            End Get
            Set(ByVal value As String)
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property

        ''' <summary>
        ''' Written only when EstEnRapportALDSpecified is True. For example, value True with flag
        ''' False gives no element, and value False with flag True gives an element containing
        ''' false.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer pairs it with
        ''' EstEnRapportALD through the Specified name suffix, so renaming either property breaks
        ''' the link silently.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                ' Setting only the value does not touch this flag, and the reverse is also true.
                ' Each raises its own notification, so changing both produces two events.
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Same optional-element rule as the ALD flag, gated by EstEnRapportAccidentSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
        Public Property EstEnRapportAccident() As Boolean
            Get
                Return Me.estEnRapportAccidentField
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportAccidentField = value
                Me.RaisePropertyChanged("EstEnRapportAccident")
            End Set
        End Property

        ''' <summary>
        ''' Must be set True for the accident flag to be written. When read back, it shows whether
        ''' the element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstEnRapportAccidentSpecified() As Boolean
            Get
                Return Me.estEnRapportAccidentFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportAccidentFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportAccidentSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Third optional flag. Its element is written only when EstEnRapportPrevSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)> _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property

        ''' <summary>
        ''' Reading a document that lacks this element leaves both the value and this flag False.
        ''' This is how absent is told apart from an explicit false.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstEnRapportPrevSpecified() As Boolean
            Get
                Return Me.estEnRapportPrevFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportPrevFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportPrevSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Order 7 in this type, whereas the medication line puts the same element at Order 14. The
        ''' two line types therefore cannot share one element layout.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)> _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set(ByVal value As Boolean)
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property

        ''' <summary>
        ''' Companion flag that gates output of EstNonRemb.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstNonRembSpecified() As Boolean
            Get
                Return Me.estNonRembFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estNonRembFieldSpecified = value
                Me.RaisePropertyChanged("EstNonRembSpecified")
            End Set
        End Property

        ''' <summary>
        ''' The four codes (Orders 8 to 11) come after all the flags, so in the output every Boolean
        ''' element precedes any code element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)> _
        Public Property CodeLPP() As String
            Get
                Return Me.codeLPPField
            End Get
            Set(ByVal value As String)
                Me.codeLPPField = value
                Me.RaisePropertyChanged("CodeLPP")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=9)> _
        Public Property CodeACL() As String
            Get
                Return Me.codeACLField
            End Get
            Set(ByVal value As String)
                Me.codeACLField = value
                Me.RaisePropertyChanged("CodeACL")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=10)> _
        Public Property CodeREF13() As String
            Get
                Return Me.codeREF13Field
            End Get
            Set(ByVal value As String)
                Me.codeREF13Field = value
                Me.RaisePropertyChanged("CodeREF13")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=11)> _
        Public Property CodeUDI() As String
            Get
                Return Me.codeUDIField
            End Get
            Set(ByVal value As String)
                Me.codeUDIField = value
                Me.RaisePropertyChanged("CodeUDI")
            End Set
        End Property

        ''' <summary>
        ''' A label left as Nothing is simply omitted, so a line may carry codes without labels or
        ''' labels without codes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)> _
        Public Property LibelleLPPLibre() As String
            Get
                Return Me.libelleLPPLibreField
            End Get
            Set(ByVal value As String)
                Me.libelleLPPLibreField = value
                Me.RaisePropertyChanged("LibelleLPPLibre")
            End Set
        End Property

        ''' <summary>
        ''' Highest Order in this type, so this element is always written last.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)> _
        Public Property LibelleMarque() As String
            Get
                Return Me.libelleMarqueField
            End Get
            Set(ByVal value As String)
                Me.libelleMarqueField = value
                Me.RaisePropertyChanged("LibelleMarque")
            End Set
        End Property

        ''' <summary>
        ''' VB's RaiseEvent does nothing when no handler is attached, so instances work without any
        ''' subscriber.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected so derived types can raise notifications for their own members. The string
        ''' must match the property name exactly for name-based bindings to react.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' The medication line repeats the device line's number, count, renewal and three context
    ''' flags. It inserts TypeEltPrescrit at Order 1, which shifts NbConditionnement to Order 2, and
    ''' adds product identifiers, dosing text and five more optional flags.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")> _
    Public Class LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Same storage rules as in the device line: strings start as Nothing, Booleans as False,
        ''' and Specified flags as False.
        ''' </summary>
        Private numLigneField As String

        ''' <summary>
        ''' Another xs:integer value kept as text, with no parsing or range check in this class.
        ''' </summary>
        Private typeEltPrescritField As String

        Private nbConditionnementField As String

        Private nbRenouvField As String

        Private estEnRapportALDField As Boolean

        Private estEnRapportALDFieldSpecified As Boolean

        Private estEnRapportAccidentField As Boolean

        Private estEnRapportAccidentFieldSpecified As Boolean

        Private estEnRapportPrevField As Boolean

        Private estEnRapportPrevFieldSpecified As Boolean

        ''' <summary>
        ''' Identifier fields are independent strings. Any combination of them may be set or left
        ''' Nothing, and each Nothing one is omitted from the output.
        ''' </summary>
        Private cIPField As String

        Private iDMVNField As String

        Private medicabaseField As String

        Private specialiteField As String

        Private moleculesField As String

        ''' <summary>
        ''' Integer text, unlike the neighbouring posologie field, which takes any text.
        ''' </summary>
        Private dureeField As String

        Private posologieField As String

        Private estNonRembField As Boolean

        Private estNonRembFieldSpecified As Boolean

        ''' <summary>
        ''' Unlike the device line, this class has five optional Boolean pairs after the product
        ''' fields: EstNonRemb, EstNonSub, EstHorsAMM, TrtAntiBio and RTU.
        ''' </summary>
        Private estNonSubField As Boolean

        Private estNonSubFieldSpecified As Boolean

        ''' <summary>
        ''' Plain text stored separately from the EstNonSub flag. Setting one never changes the
        ''' other.
        ''' </summary>
        Private motifNonSubField As String

        Private estHorsAMMField As Boolean

        Private estHorsAMMFieldSpecified As Boolean

        Private trtAntiBioField As Boolean

        Private trtAntiBioFieldSpecified As Boolean

        Private rTUField As Boolean

        Private rTUFieldSpecified As Boolean

        ''' <summary>
        ''' Free-text field that is serialized last.
        ''' </summary>
        Private commentairePMField As String

        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)> _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set(ByVal value As String)
                Me.numLigneField = value
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property

        ''' <summary>
        ''' Order 1 is used by this property only in this type, so NbConditionnement and NbRenouv
        ''' move one position later than in the device line.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)> _
        Public Property TypeEltPrescrit() As String
            Get
                Return Me.typeEltPrescritField
            End Get
            Set(ByVal value As String)
                Me.typeEltPrescritField = value
                Me.RaisePropertyChanged("TypeEltPrescrit")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)> _
        Public Property NbConditionnement() As String
            Get
                Return Me.nbConditionnementField
            End Get
            Set(ByVal value As String)
                Me.nbConditionnementField = value
                Me.RaisePropertyChanged("NbConditionnement")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)> _
        Public Property NbRenouv() As String
            Get
                Return Me.nbRenouvField
            End Get
            Set(ByVal value As String)
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property

        ''' <summary>
        ''' From here through Order 6, elements use the same names and positions as in the device
        ''' line.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property

        ''' <summary>
        ''' Gates the ALD element for medication lines, using the same suffix pairing as the device
        ''' line.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
        Public Property EstEnRapportAccident() As Boolean
            Get
                Return Me.estEnRapportAccidentField
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportAccidentField = value
                Me.RaisePropertyChanged("EstEnRapportAccident")
            End Set
        End Property

        ''' <summary>
        ''' Gates the accident element. It is left False unless the caller or the reader sets it.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstEnRapportAccidentSpecified() As Boolean
            Get
                Return Me.estEnRapportAccidentFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportAccidentFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportAccidentSpecified")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)> _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property

        ''' <summary>
        ''' Gates the Prev element for medication lines.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstEnRapportPrevSpecified() As Boolean
            Get
                Return Me.estEnRapportPrevFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estEnRapportPrevFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportPrevSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Order 7 here is a string, not the EstNonRemb flag that holds Order 7 in the device line.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)> _
        Public Property CIP() As String
            Get
                Return Me.cIPField
            End Get
            Set(ByVal value As String)
                Me.cIPField = value
                Me.RaisePropertyChanged("CIP")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=8)> _
        Public Property IDMVN() As String
            Get
                Return Me.iDMVNField
            End Get
            Set(ByVal value As String)
                Me.iDMVNField = value
                Me.RaisePropertyChanged("IDMVN")
            End Set
        End Property

        ''' <summary>
        ''' Plain text between IDMVN and Specialite in the element sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)> _
        Public Property Medicabase() As String
            Get
                Return Me.medicabaseField
            End Get
            Set(ByVal value As String)
                Me.medicabaseField = value
                Me.RaisePropertyChanged("Medicabase")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=10)> _
        Public Property Specialite() As String
            Get
                Return Me.specialiteField
            End Get
            Set(ByVal value As String)
                Me.specialiteField = value
                Me.RaisePropertyChanged("Specialite")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=11)> _
        Public Property Molecules() As String
            Get
                Return Me.moleculesField
            End Get
            Set(ByVal value As String)
                Me.moleculesField = value
                Me.RaisePropertyChanged("Molecules")
            End Set
        End Property

        ''' <summary>
        ''' Declared xs:integer, so the text should hold only a whole number such as "30". No unit
        ''' or suffix is stored here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=12)> _
        Public Property Duree() As String
            Get
                Return Me.dureeField
            End Get
            Set(ByVal value As String)
                Me.dureeField = value
                Me.RaisePropertyChanged("Duree")
            End Set
        End Property

        ''' <summary>
        ''' Free text with no DataType, so any wording is written as given.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)> _
        Public Property Posologie() As String
            Get
                Return Me.posologieField
            End Get
            Set(ByVal value As String)
                Me.posologieField = value
                Me.RaisePropertyChanged("Posologie")
            End Set
        End Property

        ''' <summary>
        ''' Same optional flag as in the device line, but written at Order 14, after the dosing
        ''' fields.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)> _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set(ByVal value As Boolean)
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property

        ''' <summary>
        ''' Controls whether EstNonRemb is written, and on read it reports whether that element was
        ''' present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstNonRembSpecified() As Boolean
            Get
                Return Me.estNonRembFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estNonRembFieldSpecified = value
                Me.RaisePropertyChanged("EstNonRembSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Written only when EstNonSubSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)> _
        Public Property EstNonSub() As Boolean
            Get
                Return Me.estNonSubField
            End Get
            Set(ByVal value As Boolean)
                Me.estNonSubField = value
                Me.RaisePropertyChanged("EstNonSub")
            End Set
        End Property

        ''' <summary>
        ''' Companion flag for EstNonSub, excluded from the XML by XmlIgnore.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstNonSubSpecified() As Boolean
            Get
                Return Me.estNonSubFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estNonSubFieldSpecified = value
                Me.RaisePropertyChanged("EstNonSubSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Sits between EstNonSub and EstHorsAMM. It is emitted whenever it is not Nothing,
        ''' whatever the substitution flag holds.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)> _
        Public Property MotifNonSub() As String
            Get
                Return Me.motifNonSubField
            End Get
            Set(ByVal value As String)
                Me.motifNonSubField = value
                Me.RaisePropertyChanged("MotifNonSub")
            End Set
        End Property

        ''' <summary>
        ''' Optional flag at Order 17, gated by EstHorsAMMSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)> _
        Public Property EstHorsAMM() As Boolean
            Get
                Return Me.estHorsAMMField
            End Get
            Set(ByVal value As Boolean)
                Me.estHorsAMMField = value
                Me.RaisePropertyChanged("EstHorsAMM")
            End Set
        End Property

        ''' <summary>
        ''' Set True for EstHorsAMM to be written, including when its value is False.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property EstHorsAMMSpecified() As Boolean
            Get
                Return Me.estHorsAMMFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.estHorsAMMFieldSpecified = value
                Me.RaisePropertyChanged("EstHorsAMMSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Optional flag at Order 18, gated by TrtAntiBioSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)> _
        Public Property TrtAntiBio() As Boolean
            Get
                Return Me.trtAntiBioField
            End Get
            Set(ByVal value As Boolean)
                Me.trtAntiBioField = value
                Me.RaisePropertyChanged("TrtAntiBio")
            End Set
        End Property

        ''' <summary>
        ''' The same suffix pairing links this flag to TrtAntiBio.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property TrtAntiBioSpecified() As Boolean
            Get
                Return Me.trtAntiBioFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.trtAntiBioFieldSpecified = value
                Me.RaisePropertyChanged("TrtAntiBioSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Optional flag at Order 19, gated by RTUSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)> _
        Public Property RTU() As Boolean
            Get
                Return Me.rTUField
            End Get
            Set(ByVal value As Boolean)
                Me.rTUField = value
                Me.RaisePropertyChanged("RTU")
            End Set
        End Property

        ''' <summary>
        ''' Like the other Specified flags, this one keeps an explicit false distinct from an absent
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property RTUSpecified() As Boolean
            Get
                Return Me.rTUFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.rTUFieldSpecified = value
                Me.RaisePropertyChanged("RTUSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Highest Order in this type (20), so this element always comes last in a medication line.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)> _
        Public Property CommentairePM() As String
            Get
                Return Me.commentairePMField
            End Get
            Set(ByVal value As String)
                Me.commentairePMField = value
                Me.RaisePropertyChanged("CommentairePM")
            End Set
        End Property

        ''' <summary>
        ''' Each class declares its own event and raiser, so a subscriber on the container is not
        ''' told about changes inside its line objects.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Builds a new PropertyChangedEventArgs on every call and passes Me as the sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' The container holds no scalar data, only eight arrays of line objects, one per line kind.
    ''' Each array is written in a fixed block order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")> _
    Public Class CONTENUPRESCRIPTION_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Array fields start as Nothing. An array left as Nothing, or given zero items, produces
        ''' no elements of that kind.
        ''' </summary>
        Private lIGMEDICAMENTEUXField() As LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_PRESCR

        Private lIGDISPOSITIFMEDICALField() As LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_PRESCR

        Private lIGKINEField() As LIGKINE_SE_ARCONSEPRESCR_INF_PRESCR

        Private lIGBIOField() As LIGBIO_SE_ARCONSEPRESCR_INF_PRESCR

        Private lIGINFIRMIERField() As LIGINFIRMIER_SE_ARCONSEPRESCR_INF_PRESCR

        Private lIGPEDICUREField() As LIGPEDICURE_SE_ARCONSEPRESCR_INF_PRESCR

        Private lIGORTHOPHONISTEField() As LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_PRESCR

        Private lIGORTHOPTISTEField() As LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_PRESCR

        ''' <summary>
        ''' XmlElement on an array, with no XmlArray wrapper, writes each item as a sibling
        ''' LIGMEDICAMENTEUX element directly inside the container. For example, a two-item array
        ''' gives two consecutive LIGMEDICAMENTEUX elements, placed before any LIGDISPOSITIFMEDICAL
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGMEDICAMENTEUX", Order:=0)> _
        Public Property LIGMEDICAMENTEUX() As LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_PRESCR()
            Get
                Return Me.lIGMEDICAMENTEUXField
            End Get
            Set(ByVal value As LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_PRESCR())
                ' The array reference is stored as given. Changing its items later raises no event
                ' here, because only replacing the whole array notifies.
                Me.lIGMEDICAMENTEUXField = value
                Me.RaisePropertyChanged("LIGMEDICAMENTEUX")
            End Set
        End Property

        ''' <summary>
        ''' Second block of sibling elements. Its items follow the device-line layout with Orders 0
        ''' to 13.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGDISPOSITIFMEDICAL", Order:=1)> _
        Public Property LIGDISPOSITIFMEDICAL() As LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_PRESCR()
            Get
                Return Me.lIGDISPOSITIFMEDICALField
            End Get
            Set(ByVal value As LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_PRESCR())
                Me.lIGDISPOSITIFMEDICALField = value
                Me.RaisePropertyChanged("LIGDISPOSITIFMEDICAL")
            End Set
        End Property

        ''' <summary>
        ''' Third block, laid out the same unwrapped way under the name LIGKINE.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGKINE", Order:=2)> _
        Public Property LIGKINE() As LIGKINE_SE_ARCONSEPRESCR_INF_PRESCR()
            Get
                Return Me.lIGKINEField
            End Get
            Set(ByVal value As LIGKINE_SE_ARCONSEPRESCR_INF_PRESCR())
                Me.lIGKINEField = value
                Me.RaisePropertyChanged("LIGKINE")
            End Set
        End Property

        ''' <summary>
        ''' Fourth block, written as repeated LIGBIO elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGBIO", Order:=3)> _
        Public Property LIGBIO() As LIGBIO_SE_ARCONSEPRESCR_INF_PRESCR()
            Get
                Return Me.lIGBIOField
            End Get
            Set(ByVal value As LIGBIO_SE_ARCONSEPRESCR_INF_PRESCR())
                Me.lIGBIOField = value
                Me.RaisePropertyChanged("LIGBIO")
            End Set
        End Property

        ''' <summary>
        ''' Fifth block, written as repeated LIGINFIRMIER elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGINFIRMIER", Order:=4)> _
        Public Property LIGINFIRMIER() As LIGINFIRMIER_SE_ARCONSEPRESCR_INF_PRESCR()
            Get
                Return Me.lIGINFIRMIERField
            End Get
            Set(ByVal value As LIGINFIRMIER_SE_ARCONSEPRESCR_INF_PRESCR())
                Me.lIGINFIRMIERField = value
                Me.RaisePropertyChanged("LIGINFIRMIER")
            End Set
        End Property

        ''' <summary>
        ''' Sixth block, written as repeated LIGPEDICURE elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGPEDICURE", Order:=5)> _
        Public Property LIGPEDICURE() As LIGPEDICURE_SE_ARCONSEPRESCR_INF_PRESCR()
            Get
                Return Me.lIGPEDICUREField
            End Get
            Set(ByVal value As LIGPEDICURE_SE_ARCONSEPRESCR_INF_PRESCR())
                Me.lIGPEDICUREField = value
                Me.RaisePropertyChanged("LIGPEDICURE")
            End Set
        End Property

        ''' <summary>
        ''' Seventh block, written as repeated LIGORTHOPHONISTE elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGORTHOPHONISTE", Order:=6)> _
        Public Property LIGORTHOPHONISTE() As LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_PRESCR()
            Get
                Return Me.lIGORTHOPHONISTEField
            End Get
            Set(ByVal value As LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_PRESCR())
                Me.lIGORTHOPHONISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPHONISTE")
            End Set
        End Property

        ''' <summary>
        ''' Last block at Order 7. Any new array property needs an Order above 7 to keep the
        ''' existing sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGORTHOPTISTE", Order:=7)> _
        Public Property LIGORTHOPTISTE() As LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_PRESCR()
            Get
                Return Me.lIGORTHOPTISTEField
            End Get
            Set(ByVal value As LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_PRESCR())
                Me.lIGORTHOPTISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPTISTE")
            End Set
        End Property

        ''' <summary>
        ''' Notifies only when one of the eight array references is replaced.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same raiser pattern as the line classes. The name passed must match the property name
        ''' exactly.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
