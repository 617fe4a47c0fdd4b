' Defines XML-serializable data classes in the urn:ir:e_prescr_inf_modif namespace that nest into
' one message tree. INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF holds repeated MODIFICATION
' entries and one EXECUTANT. Each MODIFICATION holds an optional date and repeated LIGMODIFICATION
' lines. Each LIGMODIFICATION holds reason codes, an optional agreement flag, a note and one slot
' per kind of line record, such as LIGMEDICAMENTEUX, LIGDISPOSITIFMEDICAL or LIGKINE. Every
' property keeps its value in a private field, and its setter stores the value and then raises
' PropertyChanged with the property's name. XmlSerializer uses the Order and DataType settings to
' fix the element sequence and schema types, and the Specified flags decide whether optional
' value-type elements are written.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    ''' <summary>
    ''' Three-element record (Id, DetailModification, CommentairePS) used in the LIGKINE slot of
    ''' LIGMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF. The attributes make it serializable both by
    ''' XmlSerializer, in the urn:ir:e_prescr_inf_modif namespace, and by the binary serializer. The
    ''' debugger steps over its members, and the class opens as code rather than in a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif")>  _
    Public Class LIGKINE_SE_ARCONSEPRESCR_INF_MODIF
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As String
        
        Private detailModificationField As String
        
        Private commentairePSField As String
        
        ''' <summary>
        ''' DataType integer makes XmlSerializer treat this string as an xs:integer. Because the
        ''' value stays a String, no .NET numeric range limits it, but callers are expected to
        ''' supply integer text such as "42".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                ' Raised after the field is written, so a handler reading Id already sees the new
                ' value. It fires on every assignment, including one that repeats the current
                ' value and those XmlSerializer makes while reading.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        ''' <summary>
        ''' Order values 0, 1 and 2 fix the output sequence as Id, DetailModification,
        ''' CommentairePS. XmlSerializer requires an Order on every serialized member once any
        ''' member has one, so a new property here needs Order:=3 or later.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                Me.detailModificationField = value
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing value leaves the CommentairePS element out of the XML entirely, because the
        ''' attribute does not set IsNullable.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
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
        ''' Exposed through INotifyPropertyChanged so binding code can observe edits. RaiseEvent
        ''' does nothing when no handler is attached, so no null check is needed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can signal changes through the same event. The string
        ''' passed in must match the property name for bound views to refresh the right property.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Nine-element record for the LIGDISPOSITIFMEDICAL slot, written in Order 0 to 8. The first
    ''' four members (Id, NbreCond, DureeLocationLPP, NbRenouv) are integer-typed strings, and the
    ''' remaining five are plain strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif")>  _
    Public Class LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_MODIF
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As String
        
        Private nbreCondField As String
        
        Private dureeLocationLPPField As String
        
        Private nbRenouvField As String
        
        Private codeLPPField As String
        
        Private codeACLField As String
        
        Private codeREF13Field As String
        
        Private codeUDIField As String
        
        Private libelleMarqueField As String
        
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
        
        ''' <summary>
        ''' Nothing omits the element. Any other value is written as-is into the integer-typed
        ''' element, because this class does no conversion or checking.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)>  _
        Public Property NbreCond() As String
            Get
                Return Me.nbreCondField
            End Get
            Set
                Me.nbreCondField = value
                Me.RaisePropertyChanged("NbreCond")
            End Set
        End Property
        
        ''' <summary>
        ''' Order:=2 places DureeLocationLPP after NbreCond and before NbRenouv. Renumbering these
        ''' values changes the element sequence the receiving schema sees.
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
        ''' From CodeLPP onward no DataType is set, so XmlSerializer writes these strings as plain
        ''' xs:string with no integer form expected.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CodeLPP() As String
            Get
                Return Me.codeLPPField
            End Get
            Set
                Me.codeLPPField = value
                Me.RaisePropertyChanged("CodeLPP")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CodeACL() As String
            Get
                Return Me.codeACLField
            End Get
            Set
                Me.codeACLField = value
                Me.RaisePropertyChanged("CodeACL")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property CodeREF13() As String
            Get
                Return Me.codeREF13Field
            End Get
            Set
                Me.codeREF13Field = value
                Me.RaisePropertyChanged("CodeREF13")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property CodeUDI() As String
            Get
                Return Me.codeUDIField
            End Get
            Set
                Me.codeUDIField = value
                Me.RaisePropertyChanged("CodeUDI")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property LibelleMarque() As String
            Get
                Return Me.libelleMarqueField
            End Get
            Set
                Me.libelleMarqueField = value
                Me.RaisePropertyChanged("LibelleMarque")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each setter above passes its own property name here; for example, assigning CodeUDI
        ''' raises PropertyChanged with "CodeUDI".
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Eleven-element record for the LIGMEDICAMENTEUX slot, ordered 0 to 10. Id, TypeEltPrescrit,
    ''' NbreCond, NbRenouv and DureeTraitement are integer-typed strings, and the other six are
    ''' plain strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif")>  _
    Public Class LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_MODIF
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As String
        
        Private typeEltPrescritField As String
        
        Private nbreCondField As String
        
        Private nbRenouvField As String
        
        Private cIPField As String
        
        Private iDMVNField As String
        
        Private medicabaseField As String
        
        Private moleculesField As String
        
        Private dureeTraitementField As String
        
        Private posologieField As String
        
        Private commentairePMField As String
        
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
        Public Property NbreCond() As String
            Get
                Return Me.nbreCondField
            End Get
            Set
                Me.nbreCondField = value
                Me.RaisePropertyChanged("NbreCond")
            End Set
        End Property
        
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
        ''' CIP through Molecules carry no DataType, so they are written as ordinary strings between
        ''' the integer-typed NbRenouv and DureeTraitement.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CIP() As String
            Get
                Return Me.cIPField
            End Get
            Set
                Me.cIPField = value
                Me.RaisePropertyChanged("CIP")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property IDMVN() As String
            Get
                Return Me.iDMVNField
            End Get
            Set
                Me.iDMVNField = value
                Me.RaisePropertyChanged("IDMVN")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Medicabase() As String
            Get
                Return Me.medicabaseField
            End Get
            Set
                Me.medicabaseField = value
                Me.RaisePropertyChanged("Medicabase")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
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
        ''' DureeTraitement is integer-typed although it follows the plain-string fields, so integer
        ''' and string members are interleaved in element order rather than grouped. Moving it would
        ''' change the sequence the receiving side expects.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=8)>  _
        Public Property DureeTraitement() As String
            Get
                Return Me.dureeTraitementField
            End Get
            Set
                Me.dureeTraitementField = value
                Me.RaisePropertyChanged("DureeTraitement")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property Posologie() As String
            Get
                Return Me.posologieField
            End Get
            Set
                Me.posologieField = value
                Me.RaisePropertyChanged("Posologie")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property CommentairePM() As String
            Get
                Return Me.commentairePMField
            End Get
            Set
                Me.commentairePMField = value
                Me.RaisePropertyChanged("CommentairePM")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The event carries only the property name, not the old or new value, so a handler must
        ''' read the property back to learn what changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One modification line: two integer-typed reason codes, an optional agreement flag, a note,
    ''' then eight slots for line records of different kinds, written in Order 4 to 11. Nothing in
    ''' this class limits how many slots are filled, and every slot left as Nothing is absent from
    ''' the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif")>  _
    Public Class LIGMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codeMotifField As String
        
        Private codeSousMotifField As String
        
        ''' <summary>
        ''' A Boolean defaults to False, so this field alone cannot tell "no answer" from "False";
        ''' accordPrescripteurFieldSpecified carries that distinction.
        ''' </summary>
        Private accordPrescripteurField As Boolean
        
        Private accordPrescripteurFieldSpecified As Boolean
        
        Private noteField As String
        
        Private lIGMEDICAMENTEUXField As LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_MODIF
        
        Private lIGDISPOSITIFMEDICALField As LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_MODIF
        
        Private lIGKINEField As LIGKINE_SE_ARCONSEPRESCR_INF_MODIF
        
        Private lIGBIOField As LIGBIO_SE_ARCONSEPRESCR_INF_MODIF
        
        Private lIGINFIRMIERField As LIGINFIRMIER_SE_ARCONSEPRESCR_INF_MODIF
        
        Private lIGPEDICUREField As LIGPEDICURE_SE_ARCONSEPRESCR_INF_MODIF
        
        Private lIGORTHOPHONISTEField As LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_MODIF
        
        Private lIGORTHOPTISTEField As LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_MODIF
        
        ''' <summary>
        ''' Integer-typed reason code, followed at Order 1 by CodeSousMotif; both travel as text,
        ''' not as numbers.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property CodeMotif() As String
            Get
                Return Me.codeMotifField
            End Get
            Set
                Me.codeMotifField = value
                Me.RaisePropertyChanged("CodeMotif")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)>  _
        Public Property CodeSousMotif() As String
            Get
                Return Me.codeSousMotifField
            End Get
            Set
                Me.codeSousMotifField = value
                Me.RaisePropertyChanged("CodeSousMotif")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer writes AccordPrescripteur only while AccordPrescripteurSpecified is True,
        ''' and this setter does not change that flag. For example, setting AccordPrescripteur =
        ''' True while the flag is still False produces XML with no AccordPrescripteur element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property AccordPrescripteur() As Boolean
            Get
                Return Me.accordPrescripteurField
            End Get
            Set
                Me.accordPrescripteurField = value
                Me.RaisePropertyChanged("AccordPrescripteur")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML. XmlSerializer pairs it with AccordPrescripteur
        ''' through the Specified name suffix and sets it to True when the element is read, so after
        ''' deserialization False means the element was absent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AccordPrescripteurSpecified() As Boolean
            Get
                Return Me.accordPrescripteurFieldSpecified
            End Get
            Set
                Me.accordPrescripteurFieldSpecified = value
                Me.RaisePropertyChanged("AccordPrescripteurSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
                Me.RaisePropertyChanged("Note")
            End Set
        End Property
        
        ''' <summary>
        ''' Replacing the child object raises PropertyChanged("LIGMEDICAMENTEUX") here. Later edits
        ''' to the child's own properties raise only the child's event, not this one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property LIGMEDICAMENTEUX() As LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.lIGMEDICAMENTEUXField
            End Get
            Set
                Me.lIGMEDICAMENTEUXField = value
                Me.RaisePropertyChanged("LIGMEDICAMENTEUX")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property LIGDISPOSITIFMEDICAL() As LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.lIGDISPOSITIFMEDICALField
            End Get
            Set
                Me.lIGDISPOSITIFMEDICALField = value
                Me.RaisePropertyChanged("LIGDISPOSITIFMEDICAL")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property LIGKINE() As LIGKINE_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.lIGKINEField
            End Get
            Set
                Me.lIGKINEField = value
                Me.RaisePropertyChanged("LIGKINE")
            End Set
        End Property
        
        ''' <summary>
        ''' LIGBIO through LIGORTHOPTISTE follow the same pattern. Each slot is a single object, not
        ''' an array, so a LIGMODIFICATION holds at most one record of each kind.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property LIGBIO() As LIGBIO_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.lIGBIOField
            End Get
            Set
                Me.lIGBIOField = value
                Me.RaisePropertyChanged("LIGBIO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property LIGINFIRMIER() As LIGINFIRMIER_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.lIGINFIRMIERField
            End Get
            Set
                Me.lIGINFIRMIERField = value
                Me.RaisePropertyChanged("LIGINFIRMIER")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property LIGPEDICURE() As LIGPEDICURE_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.lIGPEDICUREField
            End Get
            Set
                Me.lIGPEDICUREField = value
                Me.RaisePropertyChanged("LIGPEDICURE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property LIGORTHOPHONISTE() As LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.lIGORTHOPHONISTEField
            End Get
            Set
                Me.lIGORTHOPHONISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPHONISTE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property LIGORTHOPTISTE() As LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.lIGORTHOPTISTEField
            End Get
            Set
                Me.lIGORTHOPTISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPTISTE")
            End Set
        End Property
        
        ''' <summary>
        ''' AccordPrescripteurSpecified raises this event too, so a handler sees the flag change
        ''' separately from the value it governs.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups one optional date with the modification lines it covers; instances are collected in
    ''' the MODIFICATION array of INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif")>  _
    Public Class MODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private dateField As Date
        
        Private dateFieldSpecified As Boolean
        
        Private lIGMODIFICATIONField() As LIGMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
        
        ''' <summary>
        ''' [Date] is bracketed because Date is a Visual Basic keyword, but the element and the
        ''' event name are still "Date". Date is a structure, so it is never Nothing, and only
        ''' DateSpecified decides whether it is written. For example, assigning a date without
        ''' setting DateSpecified = True sends no Date element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property [Date]() As Date
            Get
                Return Me.dateField
            End Get
            Set
                Me.dateField = value
                Me.RaisePropertyChanged("Date")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer sets this to True when a Date element is read. When it is False, [Date]
        ''' holds Date's default value, not a received date.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateSpecified() As Boolean
            Get
                Return Me.dateFieldSpecified
            End Get
            Set
                Me.dateFieldSpecified = value
                Me.RaisePropertyChanged("DateSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Naming the element on an array property writes each item as a repeated LIGMODIFICATION
        ''' sibling with no wrapper element. For example, an array of three items yields three
        ''' consecutive LIGMODIFICATION elements after Date.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGMODIFICATION", Order:=1)>  _
        Public Property LIGMODIFICATION() As LIGMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF()
            Get
                Return Me.lIGMODIFICATIONField
            End Get
            Set
                ' Only assigning a whole new array raises PropertyChanged. Storing into an index
                ' of the existing array, such as LIGMODIFICATION(0) = x, changes the data without
                ' any notification.
                Me.lIGMODIFICATIONField = value
                Me.RaisePropertyChanged("LIGMODIFICATION")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Root of this tree: a repeated MODIFICATION sequence followed by a single EXECUTANT element,
    ''' both in urn:ir:e_prescr_inf_modif.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif")>  _
    Public Class INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private mODIFICATIONField() As MODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
        
        Private eXECUTANTField As EXECUTANT_SE_ARCONSEPRESCR_INF_MODIF
        
        ''' <summary>
        ''' As with LIGMODIFICATION inside MODIFICATION, each array item becomes its own
        ''' MODIFICATION element at Order 0. All MODIFICATION entries therefore precede EXECUTANT in
        ''' the XML, whatever order the properties were set in.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("MODIFICATION", Order:=0)>  _
        Public Property MODIFICATION() As MODIFICATION_SE_ARCONSEPRESCR_INF_MODIF()
            Get
                Return Me.mODIFICATIONField
            End Get
            Set
                Me.mODIFICATIONField = value
                Me.RaisePropertyChanged("MODIFICATION")
            End Set
        End Property
        
        ''' <summary>
        ''' Order:=1 places EXECUTANT after every MODIFICATION element, and a Nothing value omits
        ''' it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EXECUTANT() As EXECUTANT_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.eXECUTANTField
            End Get
            Set
                Me.eXECUTANTField = value
                Me.RaisePropertyChanged("EXECUTANT")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter in this class passes a literal property name here. Renaming a property
        ''' without updating its string leaves handlers receiving the old name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
