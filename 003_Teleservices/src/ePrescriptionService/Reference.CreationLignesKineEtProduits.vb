' Defines three XML-serializable prescription line types that share a common shape and differ in
' their extra fields: LIGKINE_SE_CREEREPRESCR carries a Detail text,
' LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR carries LPP, ACL, REF13 and UDI codes with quantities, and
' LIGMEDICAMENTEUX_SE_CREEREPRESCR carries CIP, IdMVN and Medicabase identifiers with dosage and
' substitution data. Each class keeps its values in private backing fields. Its public properties
' expose those fields, and their XmlElement Order values fix the element sequence. Every setter
' stores the new value and then raises PropertyChanged through the class's own
' RaisePropertyChanged. Each optional Boolean is paired with an XmlIgnore'd ...Specified flag, and
' XmlSerializer reads that flag to decide whether the element is written at all. No member checks
' or normalises the values it stores.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    ''' <summary>
    ''' XmlType places this type in the urn:ir:e_prescr namespace, so its child elements are written
    ''' and expected under that namespace. Deserializing XML that uses another namespace leaves the
    ''' properties at their defaults instead of failing. DebuggerStepThrough makes the debugger step
    ''' over these accessors. Serializable also opts the type into runtime serialization, on top of
    ''' XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:e_prescr")>  _
    Public Class LIGKINE_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the line number as text. The element is declared xs:integer, but nothing here
        ''' parses or range-checks it, so a value such as "1" is whatever the caller assigned.
        ''' </summary>
        Private numLigneField As String
        
        ''' <summary>
        ''' Text of the line. When it is Nothing, XmlSerializer omits the element instead of writing
        ''' an empty one, because the element is not marked nullable.
        ''' </summary>
        Private detailField As String
        
        ''' <summary>
        ''' A Boolean cannot tell false apart from not given, so each optional flag in this class
        ''' has a companion ...FieldSpecified field that records whether the value is to be sent.
        ''' </summary>
        Private estEnRapportALDField As Boolean
        
        ''' <summary>
        ''' Stays False until a caller sets EstEnRapportALDSpecified or XmlSerializer reads an
        ''' EstEnRapportALD element. While it is False, the ALD element is left out even if
        ''' estEnRapportALDField is True.
        ''' </summary>
        Private estEnRapportALDFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same value/presence pairing as the ALD flag, with the presence kept in
        ''' estEnRapportAccidentFieldSpecified.
        ''' </summary>
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value and presence pair for EstEnRapportPrev. Both fields default to False, so a new
        ''' instance writes no Prev element.
        ''' </summary>
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: setting EstNonRemb = True alone produces no element. Setting
        ''' EstNonRembSpecified = True as well produces &lt;EstNonRemb&gt;true&lt;/EstNonRemb&gt;,
        ''' and setting only the flag produces &lt;EstNonRemb&gt;false&lt;/EstNonRemb&gt;.
        ''' </summary>
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        ''' <summary>
        ''' Last optional Boolean in this class, with estHNFieldSpecified governing its output.
        ''' </summary>
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        ''' <summary>
        ''' Free text written as the final element (Order 7). Like the other strings, it is omitted
        ''' when Nothing.
        ''' </summary>
        Private dCMField As String
        
        ''' <summary>
        ''' Order 0 makes NumLigne the first child element. Once any element in a type has an Order,
        ''' XmlSerializer requires all of them to have one, so a new property needs its own Order
        ''' value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set
                Me.numLigneField = value
                ' Raised after the field is stored, so handlers that read NumLigne see the new
                ' value. The setter does not compare old and new values, so reassigning the same
                ' number still raises the event.
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 puts Detail between NumLigne and the Boolean flags. Renumbering changes the
        ''' element sequence that readers of the XML receive.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Detail() As String
            Get
                Return Me.detailField
            End Get
            Set
                Me.detailField = value
                ' The name passed must match the property name exactly, or bound listeners will
                ' not recognise which property changed.
                Me.RaisePropertyChanged("Detail")
            End Set
        End Property
        
        ''' <summary>
        ''' The value written here appears in the XML only when EstEnRapportALDSpecified is True.
        ''' Setting this property does not set that flag.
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
        ''' XmlIgnore keeps the flag itself out of the XML. The name pattern
        ''' &lt;Property&gt;Specified is what ties it to EstEnRapportALD for XmlSerializer, so
        ''' renaming either one breaks the link silently.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set
                Me.estEnRapportALDFieldSpecified = value
                ' Changes to a presence flag raise their own notification under the ...Specified
                ' name, separate from the value's notification.
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Accident flag, written at position 3 when EstEnRapportAccidentSpecified is True.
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
        ''' On deserialization, XmlSerializer sets this to True when an EstEnRapportAccident element
        ''' is present, so callers can tell an explicit false from absence.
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
        ''' Written at position 4, gated by EstEnRapportPrevSpecified.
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
        ''' Written at position 5, gated by EstNonRembSpecified.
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
        ''' Written at position 6, gated by EstHNSpecified. It is the only flag in this class with
        ''' no counterpart in the device-line type.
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
        ''' DCM closes this line type's element sequence. In the medication line type it is followed
        ''' by CommentairePM instead.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property DCM() As String
            Get
                Return Me.dCMField
            End Get
            Set
                Me.dCMField = value
                Me.RaisePropertyChanged("DCM")
            End Set
        End Property
        
        ''' <summary>
        ''' Declared through INotifyPropertyChanged so binding code can observe edits. Its handlers
        ''' are not part of the XML output.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived classes can raise notifications for their own properties. VB's
        ''' RaiseEvent does nothing when no handler is attached, so setters called during
        ''' deserialization or on unobserved instances just store the value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Attributes are the same as on the other line types: urn:ir:e_prescr namespace and debugger
    ''' step-through.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:e_prescr")>  _
    Public Class LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Line number, held as text for an xs:integer element. It uses the same Order 0 position
        ''' as the other line types.
        ''' </summary>
        Private numLigneField As String
        
        ''' <summary>
        ''' Quantity kept as text for an xs:integer element. As with every string here, Nothing
        ''' leaves the element out rather than sending zero.
        ''' </summary>
        Private nbConditionnementField As String
        
        ''' <summary>
        ''' Another xs:integer value kept as a String. Holding it as text avoids the range limits of
        ''' a fixed-size integer type, but leaves format checks to the caller.
        ''' </summary>
        Private dureeLocationLPPField As String
        
        ''' <summary>
        ''' Renewal count as text, written at position 3 ahead of the Boolean flags.
        ''' </summary>
        Private nbRenouvField As String
        
        ''' <summary>
        ''' The four optional flags in this type follow the same value plus ...FieldSpecified
        ''' pairing as in LIGKINE_SE_CREEREPRESCR, but sit at Orders 4 to 7 instead of 2 to 5.
        ''' </summary>
        Private estEnRapportALDField As Boolean
        
        Private estEnRapportALDFieldSpecified As Boolean
        
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        ''' <summary>
        ''' This type has no EstHN pair. Setting such a value has no place to go here, so it must
        ''' not be copied over from the other line type.
        ''' </summary>
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        ''' <summary>
        ''' Start of the device identification strings, written in the order LPP, ACL, REF13, UDI.
        ''' The code treats each one independently and does not require any of them.
        ''' </summary>
        Private codeLPPField As String
        
        Private codeACLField As String
        
        Private codeREF13Field As String
        
        Private codeUDIField As String
        
        ''' <summary>
        ''' Label strings that follow the codes. Both are plain text with no DataType, so any
        ''' content is accepted.
        ''' </summary>
        Private libelleMarqueField As String
        
        Private libelleLPPLibreField As String
        
        ''' <summary>
        ''' Last element of a device line (Order 14).
        ''' </summary>
        Private dCMField As String
        
        ''' <summary>
        ''' Same Order 0 and xs:integer typing as NumLigne in the other classes, so a consumer finds
        ''' the line number first in every line type.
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
        
        ''' <summary>
        ''' DataType "integer" only changes the schema type XmlSerializer associates with the
        ''' element. The property stays a String, so "2" and "002" are both stored as given.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)>  _
        Public Property NbConditionnement() As String
            Get
                Return Me.nbConditionnementField
            End Get
            Set
                Me.nbConditionnementField = value
                Me.RaisePropertyChanged("NbConditionnement")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 places this value between the quantity and the renewal count.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property DureeLocationLPP() As String
            Get
                Return Me.dureeLocationLPPField
            End Get
            Set
                Me.dureeLocationLPPField = value
                Me.RaisePropertyChanged("DureeLocationLPP")
            End Set
        End Property
        
        ''' <summary>
        ''' Last of the integer-typed elements in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property NbRenouv() As String
            Get
                Return Me.nbRenouvField
            End Get
            Set
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property
        
        ''' <summary>
        ''' Written only while EstEnRapportALDSpecified is True. A value of False is meaningful only
        ''' when that flag is set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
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
        ''' Linked to EstEnRapportALD by name, as in the other classes. It is ignored by the
        ''' serializer as an element of its own.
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
        ''' Order 5 here, versus 3 in the Detail-based line, so the flag lands at a different
        ''' position in each line type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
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
        ''' Gated by EstEnRapportPrevSpecified and written at position 6.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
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
        ''' Gated by EstNonRembSpecified and written at position 7, just before the code elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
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
        ''' First identifying code (Order 8). It is omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property CodeLPP() As String
            Get
                Return Me.codeLPPField
            End Get
            Set
                Me.codeLPPField = value
                Me.RaisePropertyChanged("CodeLPP")
            End Set
        End Property
        
        ''' <summary>
        ''' Written at position 9, after CodeLPP.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property CodeACL() As String
            Get
                Return Me.codeACLField
            End Get
            Set
                Me.codeACLField = value
                Me.RaisePropertyChanged("CodeACL")
            End Set
        End Property
        
        ''' <summary>
        ''' Written at position 10.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property CodeREF13() As String
            Get
                Return Me.codeREF13Field
            End Get
            Set
                Me.codeREF13Field = value
                Me.RaisePropertyChanged("CodeREF13")
            End Set
        End Property
        
        ''' <summary>
        ''' Written at position 11. It is the final code element before the labels.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property CodeUDI() As String
            Get
                Return Me.codeUDIField
            End Get
            Set
                Me.codeUDIField = value
                Me.RaisePropertyChanged("CodeUDI")
            End Set
        End Property
        
        ''' <summary>
        ''' Brand label at position 12.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property LibelleMarque() As String
            Get
                Return Me.libelleMarqueField
            End Get
            Set
                Me.libelleMarqueField = value
                Me.RaisePropertyChanged("LibelleMarque")
            End Set
        End Property
        
        ''' <summary>
        ''' Free label at position 13, omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property LibelleLPPLibre() As String
            Get
                Return Me.libelleLPPLibreField
            End Get
            Set
                Me.libelleLPPLibreField = value
                Me.RaisePropertyChanged("LibelleLPPLibre")
            End Set
        End Property
        
        ''' <summary>
        ''' Final element of the device line.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property DCM() As String
            Get
                Return Me.dCMField
            End Get
            Set
                Me.dCMField = value
                Me.RaisePropertyChanged("DCM")
            End Set
        End Property
        
        ''' <summary>
        ''' Same notification contract as the other line types. Each instance carries its own
        ''' subscriber list.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises PropertyChanged with the given name. Every setter above calls it after storing
        ''' its field.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Medication line type. It is the largest of the three and the only one that stores
    ''' substitution, off-label and antibiotic flags.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:e_prescr")>  _
    Public Class LIGMEDICAMENTEUX_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Line number as text, typed xs:integer and written first.
        ''' </summary>
        Private numLigneField As String
        
        ''' <summary>
        ''' Integer-typed element stored as a String and written second. No set of allowed values is
        ''' enforced here.
        ''' </summary>
        Private typeEltPrescritField As String
        
        ''' <summary>
        ''' Quantity as text, written at position 2.
        ''' </summary>
        Private nbConditionnementField As String
        
        ''' <summary>
        ''' Renewal count as text, written at position 3.
        ''' </summary>
        Private nbRenouvField As String
        
        ''' <summary>
        ''' The three EstEnRapport pairs here occupy Orders 4 to 6, right after the counts. Each
        ''' value is sent only when its ...FieldSpecified companion is True.
        ''' </summary>
        Private estEnRapportALDField As Boolean
        
        Private estEnRapportALDFieldSpecified As Boolean
        
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        ''' <summary>
        ''' Identifier strings written in the order CIP, IdMVN, Medicabase. All three are
        ''' independent, and none is required by this code.
        ''' </summary>
        Private cIPField As String
        
        Private idMVNField As String
        
        Private medicabaseField As String
        
        ''' <summary>
        ''' Specialite and Molecules follow the identifiers as plain text elements.
        ''' </summary>
        Private specialiteField As String
        
        Private moleculesField As String
        
        ''' <summary>
        ''' Duration as text for an xs:integer element, written between Molecules and Posologie.
        ''' </summary>
        Private dureeField As String
        
        ''' <summary>
        ''' Dosage text, written at position 13.
        ''' </summary>
        Private posologieField As String
        
        ''' <summary>
        ''' In this type the non-reimbursement pair comes after the dosage (Order 14), not after the
        ''' EstEnRapport flags as in the other two types.
        ''' </summary>
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        ''' <summary>
        ''' Substitution flag and its presence companion. The code does not link it to
        ''' motifNonSubField, so a reason can be sent without the flag and the reverse.
        ''' </summary>
        Private estNonSubField As Boolean
        
        Private estNonSubFieldSpecified As Boolean
        
        ''' <summary>
        ''' Text reason written at position 16, right after EstNonSub. It is omitted when Nothing.
        ''' </summary>
        Private motifNonSubField As String
        
        ''' <summary>
        ''' Off-label flag pair, sent only when estHorsAMMFieldSpecified is True.
        ''' </summary>
        Private estHorsAMMField As Boolean
        
        Private estHorsAMMFieldSpecified As Boolean
        
        ''' <summary>
        ''' Antibiotic-treatment flag pair, written at position 18 when specified.
        ''' </summary>
        Private trtAntiBioField As Boolean
        
        Private trtAntiBioFieldSpecified As Boolean
        
        ''' <summary>
        ''' Last optional Boolean pair in this type, written at position 19 when specified.
        ''' </summary>
        Private rTUField As Boolean
        
        Private rTUFieldSpecified As Boolean
        
        ''' <summary>
        ''' In this type DCM is followed by one more element, so it is not the last element here.
        ''' </summary>
        Private dCMField As String
        
        ''' <summary>
        ''' Comment text written last (Order 21).
        ''' </summary>
        Private commentairePMField As String
        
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
        
        ''' <summary>
        ''' Typed xs:integer like the counts, though its name describes a type rather than a number.
        ''' The setter accepts any string.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)>  _
        Public Property TypeEltPrescrit() As String
            Get
                Return Me.typeEltPrescritField
            End Get
            Set
                Me.typeEltPrescritField = value
                Me.RaisePropertyChanged("TypeEltPrescrit")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property NbConditionnement() As String
            Get
                Return Me.nbConditionnementField
            End Get
            Set
                Me.nbConditionnementField = value
                Me.RaisePropertyChanged("NbConditionnement")
            End Set
        End Property
        
        ''' <summary>
        ''' Written at position 3, before the EstEnRapport flags.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property NbRenouv() As String
            Get
                Return Me.nbRenouvField
            End Get
            Set
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property
        
        ''' <summary>
        ''' EstEnRapportALD at position 4, controlled by EstEnRapportALDSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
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
        ''' Presence flag for EstEnRapportALD. It must be True for the value to appear in the XML.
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
        ''' Accident flag at position 5, controlled by EstEnRapportAccidentSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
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
        ''' Prev flag at position 6, controlled by EstEnRapportPrevSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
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
        ''' Order 7, which starts the identifier block.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property CIP() As String
            Get
                Return Me.cIPField
            End Get
            Set
                Me.cIPField = value
                Me.RaisePropertyChanged("CIP")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 8.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property IdMVN() As String
            Get
                Return Me.idMVNField
            End Get
            Set
                Me.idMVNField = value
                Me.RaisePropertyChanged("IdMVN")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 9.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property Medicabase() As String
            Get
                Return Me.medicabaseField
            End Get
            Set
                Me.medicabaseField = value
                Me.RaisePropertyChanged("Medicabase")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 10.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property Specialite() As String
            Get
                Return Me.specialiteField
            End Get
            Set
                Me.specialiteField = value
                Me.RaisePropertyChanged("Specialite")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 11.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property Molecules() As String
            Get
                Return Me.moleculesField
            End Get
            Set
                Me.moleculesField = value
                Me.RaisePropertyChanged("Molecules")
            End Set
        End Property
        
        ''' <summary>
        ''' Example: Duree = "7" writes &lt;Duree&gt;7&lt;/Duree&gt; at position 12. Duree = Nothing
        ''' writes no Duree element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=12)>  _
        Public Property Duree() As String
            Get
                Return Me.dureeField
            End Get
            Set
                Me.dureeField = value
                Me.RaisePropertyChanged("Duree")
            End Set
        End Property
        
        ''' <summary>
        ''' Plain text at position 13, with no length or format check.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property Posologie() As String
            Get
                Return Me.posologieField
            End Get
            Set
                Me.posologieField = value
                Me.RaisePropertyChanged("Posologie")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 14, so in this type non-reimbursement follows Posologie. Reusing another class's
        ''' Order numbers would reorder the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property
        
        ''' <summary>
        ''' Must be True for EstNonRemb to be written. XmlSerializer sets it when it reads the
        ''' element.
        ''' </summary>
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
        ''' Substitution flag at position 15, controlled by EstNonSubSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property EstNonSub() As Boolean
            Get
                Return Me.estNonSubField
            End Get
            Set
                Me.estNonSubField = value
                Me.RaisePropertyChanged("EstNonSub")
            End Set
        End Property
        
        ''' <summary>
        ''' Presence flag for EstNonSub. Setting EstNonSub alone leaves the element out.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstNonSubSpecified() As Boolean
            Get
                Return Me.estNonSubFieldSpecified
            End Get
            Set
                Me.estNonSubFieldSpecified = value
                Me.RaisePropertyChanged("EstNonSubSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Sent independently of EstNonSub, because no setter here sets or clears the other.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property MotifNonSub() As String
            Get
                Return Me.motifNonSubField
            End Get
            Set
                Me.motifNonSubField = value
                Me.RaisePropertyChanged("MotifNonSub")
            End Set
        End Property
        
        ''' <summary>
        ''' Off-label flag at position 17, controlled by EstHorsAMMSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property EstHorsAMM() As Boolean
            Get
                Return Me.estHorsAMMField
            End Get
            Set
                Me.estHorsAMMField = value
                Me.RaisePropertyChanged("EstHorsAMM")
            End Set
        End Property
        
        ''' <summary>
        ''' Presence flag for EstHorsAMM, linked by the &lt;Property&gt;Specified naming pattern.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstHorsAMMSpecified() As Boolean
            Get
                Return Me.estHorsAMMFieldSpecified
            End Get
            Set
                Me.estHorsAMMFieldSpecified = value
                Me.RaisePropertyChanged("EstHorsAMMSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Antibiotic flag at position 18, controlled by TrtAntiBioSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property TrtAntiBio() As Boolean
            Get
                Return Me.trtAntiBioField
            End Get
            Set
                Me.trtAntiBioField = value
                Me.RaisePropertyChanged("TrtAntiBio")
            End Set
        End Property
        
        ''' <summary>
        ''' Presence flag for TrtAntiBio. Both default to False on a new instance.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TrtAntiBioSpecified() As Boolean
            Get
                Return Me.trtAntiBioFieldSpecified
            End Get
            Set
                Me.trtAntiBioFieldSpecified = value
                Me.RaisePropertyChanged("TrtAntiBioSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' RTU flag at position 19, controlled by RTUSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property RTU() As Boolean
            Get
                Return Me.rTUField
            End Get
            Set
                Me.rTUField = value
                Me.RaisePropertyChanged("RTU")
            End Set
        End Property
        
        ''' <summary>
        ''' Presence flag for RTU, the last ...Specified property in this file.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RTUSpecified() As Boolean
            Get
                Return Me.rTUFieldSpecified
            End Get
            Set
                Me.rTUFieldSpecified = value
                Me.RaisePropertyChanged("RTUSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 20 in this type, unlike the final position DCM takes in the other two.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property DCM() As String
            Get
                Return Me.dCMField
            End Get
            Set
                Me.dCMField = value
                Me.RaisePropertyChanged("DCM")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 21 makes this the closing element of a medication line.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property CommentairePM() As String
            Get
                Return Me.commentairePMField
            End Get
            Set
                Me.commentairePMField = value
                Me.RaisePropertyChanged("CommentairePM")
            End Set
        End Property
        
        ''' <summary>
        ''' Same INotifyPropertyChanged event as the other two classes. Handlers receive the sender
        ''' and the property name.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Called by each setter after the new value is stored. A missing handler list makes it a
        ''' no-op, so property writes never depend on a subscriber being attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
