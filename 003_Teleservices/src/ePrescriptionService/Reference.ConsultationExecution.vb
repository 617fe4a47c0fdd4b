' Defines the XML data contract for prescription-execution data in the namespace
' urn:ir:e_prescr_inf_exec, built for System.Xml.Serialization.XmlSerializer. The tree starts at
' INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC, which holds a norm version, repeated EXECUTION entries,
' an EXECUTANT and a PATIENT. Each EXECUTION_SE_ARCONSEPRESCR_INF_EXEC holds a date, repeated
' LIGEXECUTION lines and a FACTURE, and each LIGEXECUTION holds one slot per kind of line detail.
' In every class, each value sits in a private field behind a property whose setter raises
' PropertyChanged with that property's name. The Order argument on each XmlElement attribute sets
' the element sequence written and expected.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    ''' <summary>
    ''' A line-detail record stored in LIGEXECUTION.LIGKINE, with four elements written as Id,
    ''' CodeDetailExecution, DetailExecution, CommentairePS. XmlType places the schema type in
    ''' urn:ir:e_prescr_inf_exec. DebuggerStepThrough makes the debugger step over its accessors, so
    ''' put breakpoints inside them if you need to watch them.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Public Class LIGKINE_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds Id as text even though it is serialized as xs:integer, so no Int32 range limit
        ''' applies, and this class never checks that the text is numeric.
        ''' </summary>
        Private idField As String
        
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
        Private commentairePSField As String
        
        ''' <summary>
        ''' DataType integer maps the string to xs:integer, and Order 0 puts it first. Once any
        ''' member of a class uses Order, XmlSerializer requires every serialized member of that
        ''' class to have one, so a property added here needs an explicit Order, and 4 would place
        ''' it last.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                ' The event fires on every assignment, even one that stores the value already
                ' held. When nothing is subscribed, RaiseEvent does nothing.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        ''' <summary>
        ''' With no DataType this is plain xs:string. A Nothing value leaves the element out of the
        ''' output, while an empty string writes an empty element.
        ''' </summary>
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
        
        ''' <summary>
        ''' CommentairePS is the last element here (Order 3).
        ''' </summary>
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
        ''' Raised from every setter, including assignments XmlSerializer makes through these public
        ''' setters while it reads a document, so subscribers attached before deserialization see
        ''' each element as it is filled.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The name passed must match the property name exactly, because binding clients match on
        ''' that string. Being Protected, it can also be called from derived classes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A line-detail record stored in LIGEXECUTION.LIGDISPOSITIFMEDICAL, with eleven elements at
    ''' Order 0 to 10. Id, NbreCond, DureeLocationFacturee, NbRenouv and DureeTraitement are
    ''' xs:integer carried as strings; the codes and LibelleMarque are plain strings.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Public Class LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As String
        
        ''' <summary>
        ''' Text of an xs:integer element, written exactly as stored.
        ''' </summary>
        Private nbreCondField As String
        
        Private dureeLocationFactureeField As String
        
        Private nbRenouvField As String
        
        Private codeLPPField As String
        
        Private codeACLField As String
        
        Private codeREF13Field As String
        
        Private codeUDIField As String
        
        Private libelleMarqueField As String
        
        Private codeAcquisitionField As String
        
        Private dureeTraitementField As String
        
        ''' <summary>
        ''' Order 0 makes Id the first child element.
        ''' </summary>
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
        ''' Stored as a String but typed xs:integer on the wire, so a value of "3" is written as
        ''' &lt;NbreCond&gt;3&lt;/NbreCond&gt;. The class passes the text through as given, with no
        ''' numeric parsing.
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
        ''' Another xs:integer string at Order 2, written between NbreCond and NbRenouv.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property DureeLocationFacturee() As String
            Get
                Return Me.dureeLocationFactureeField
            End Get
            Set
                Me.dureeLocationFactureeField = value
                Me.RaisePropertyChanged("DureeLocationFacturee")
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
        ''' From Order 4 through 9 the elements are plain strings, which keep whatever text the
        ''' caller assigns.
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
        
        ''' <summary>
        ''' A Nothing value omits the CodeUDI element but does not affect the Order positions of the
        ''' elements after it.
        ''' </summary>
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
        
        ''' <summary>
        ''' Order 9 places CodeAcquisition just before DureeTraitement.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property CodeAcquisition() As String
            Get
                Return Me.codeAcquisitionField
            End Get
            Set
                Me.codeAcquisitionField = value
                Me.RaisePropertyChanged("CodeAcquisition")
            End Set
        End Property
        
        ''' <summary>
        ''' DureeTraitement is last in this class (Order 10), so a new property would take Order 11
        ''' to follow it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=10)>  _
        Public Property DureeTraitement() As String
            Get
                Return Me.dureeTraitementField
            End Get
            Set
                Me.dureeTraitementField = value
                Me.RaisePropertyChanged("DureeTraitement")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A line-detail record stored in LIGEXECUTION.LIGMEDICAMENTEUX, with eleven elements at Order
    ''' 0 to 10. Six of them, Id, TypeEltPrescrit, NbreCond, QteUnite, NbRenouv and DureeTraitement,
    ''' are xs:integer values held as strings.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Public Class LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As String
        
        ''' <summary>
        ''' Holds the xs:integer text for TypeEltPrescrit; the class applies no range or set of
        ''' allowed values.
        ''' </summary>
        Private typeEltPrescritField As String
        
        Private nbreCondField As String
        
        Private qteUniteField As String
        
        Private nbRenouvField As String
        
        Private cIPField As String
        
        Private iDMVNField As String
        
        Private medicabaseField As String
        
        Private moleculesField As String
        
        Private dureeTraitementField As String
        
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
        
        ''' <summary>
        ''' Order 1 puts TypeEltPrescrit right after Id, ahead of the quantity fields.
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
        ''' QteUnite is xs:integer at Order 3, between NbreCond and NbRenouv.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property QteUnite() As String
            Get
                Return Me.qteUniteField
            End Get
            Set
                Me.qteUniteField = value
                Me.RaisePropertyChanged("QteUnite")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=4)>  _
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
        ''' CIP, IDMVN, Medicabase and Molecules, at Order 5 to 8, are plain strings. Molecules is a
        ''' single string element, not a repeated list.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CIP() As String
            Get
                Return Me.cIPField
            End Get
            Set
                Me.cIPField = value
                Me.RaisePropertyChanged("CIP")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property IDMVN() As String
            Get
                Return Me.iDMVNField
            End Get
            Set
                Me.iDMVNField = value
                Me.RaisePropertyChanged("IDMVN")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property Medicabase() As String
            Get
                Return Me.medicabaseField
            End Get
            Set
                Me.medicabaseField = value
                Me.RaisePropertyChanged("Medicabase")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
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
        ''' Here DureeTraitement is at Order 9, one place earlier than in
        ''' LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_EXEC, because CommentairePM follows it.
        ''' Positions are set per class, so the two classes cannot share one property ordering.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=9)>  _
        Public Property DureeTraitement() As String
            Get
                Return Me.dureeTraitementField
            End Get
            Set
                Me.dureeTraitementField = value
                Me.RaisePropertyChanged("DureeTraitement")
            End Set
        End Property
        
        ''' <summary>
        ''' CommentairePM is the last element (Order 10).
        ''' </summary>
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
        ''' Like the other classes, this raises the event with the literal property name given by
        ''' each setter.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One executed line inside an EXECUTION: a renewal flag, a NbEltExec text, a note, and eight
    ''' typed detail slots at Order 3 to 10. The code does not require exactly one slot to be
    ''' filled. XmlSerializer writes each slot that is not Nothing, in Order sequence, and skips the
    ''' rest.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Public Class LIGEXECUTION
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' A Boolean cannot be Nothing, so whether the element appears is decided by
        ''' renouvellementFieldSpecified, not by this value.
        ''' </summary>
        Private renouvellementField As Boolean
        
        ''' <summary>
        ''' Follows XmlSerializer's Specified naming convention: the field is paired with
        ''' Renouvellement through the RenouvellementSpecified property.
        ''' </summary>
        Private renouvellementFieldSpecified As Boolean
        
        Private nbEltExecField As String
        
        Private noteField As String
        
        Private lIGMEDICAMENTEUXField As LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_EXEC
        
        Private lIGDISPOSITIFMEDICALField As LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_EXEC
        
        Private lIGKINEField As LIGKINE_SE_ARCONSEPRESCR_INF_EXEC
        
        Private lIGBIOField As LIGBIO_SE_ARCONSEPRESCR_INF_EXEC
        
        Private lIGINFIRMIERField As LIGINFIRMIER_SE_ARCONSEPRESCR_INF_EXEC
        
        Private lIGPEDICUREField As LIGPEDICURE_SE_ARCONSEPRESCR_INF_EXEC
        
        Private lIGORTHOPHONISTEField As LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_EXEC
        
        Private lIGORTHOPTISTEField As LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_EXEC
        
        ''' <summary>
        ''' Written only when RenouvellementSpecified is True. For example, setting Renouvellement =
        ''' True alone produces no Renouvellement element, because the flag stays False. When
        ''' reading, XmlSerializer sets RenouvellementSpecified to True if the element is present.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Renouvellement() As Boolean
            Get
                Return Me.renouvellementField
            End Get
            Set
                Me.renouvellementField = value
                Me.RaisePropertyChanged("Renouvellement")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer finds it by the name
        ''' pattern &lt;Property&gt;Specified and uses it only to decide whether Renouvellement is
        ''' present, so renaming either property breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RenouvellementSpecified() As Boolean
            Get
                Return Me.renouvellementFieldSpecified
            End Get
            Set
                Me.renouvellementFieldSpecified = value
                ' Setting this flag raises its own event; it does not raise one for
                ' Renouvellement.
                Me.RaisePropertyChanged("RenouvellementSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the count fields in the detail classes, this has no DataType and is therefore
        ''' xs:string.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NbEltExec() As String
            Get
                Return Me.nbEltExecField
            End Get
            Set
                Me.nbEltExecField = value
                Me.RaisePropertyChanged("NbEltExec")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 places Note after NbEltExec and before all the detail slots.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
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
        ''' The element name defaults to the property name, so renaming this property also renames
        ''' the XML element that reading and writing expect.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property LIGMEDICAMENTEUX() As LIGMEDICAMENTEUX_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.lIGMEDICAMENTEUXField
            End Get
            Set
                Me.lIGMEDICAMENTEUXField = value
                Me.RaisePropertyChanged("LIGMEDICAMENTEUX")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4 places this slot directly after LIGMEDICAMENTEUX.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property LIGDISPOSITIFMEDICAL() As LIGDISPOSITIFMEDICAL_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.lIGDISPOSITIFMEDICALField
            End Get
            Set
                Me.lIGDISPOSITIFMEDICALField = value
                Me.RaisePropertyChanged("LIGDISPOSITIFMEDICAL")
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a LIGKINE_SE_ARCONSEPRESCR_INF_EXEC record at Order 5. Leaving it Nothing omits
        ''' the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property LIGKINE() As LIGKINE_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.lIGKINEField
            End Get
            Set
                Me.lIGKINEField = value
                Me.RaisePropertyChanged("LIGKINE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property LIGBIO() As LIGBIO_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.lIGBIOField
            End Get
            Set
                Me.lIGBIOField = value
                Me.RaisePropertyChanged("LIGBIO")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 7, after LIGBIO and before LIGPEDICURE.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property LIGINFIRMIER() As LIGINFIRMIER_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.lIGINFIRMIERField
            End Get
            Set
                Me.lIGINFIRMIERField = value
                Me.RaisePropertyChanged("LIGINFIRMIER")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property LIGPEDICURE() As LIGPEDICURE_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.lIGPEDICUREField
            End Get
            Set
                Me.lIGPEDICUREField = value
                Me.RaisePropertyChanged("LIGPEDICURE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property LIGORTHOPHONISTE() As LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.lIGORTHOPHONISTEField
            End Get
            Set
                Me.lIGORTHOPHONISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPHONISTE")
            End Set
        End Property
        
        ''' <summary>
        ''' LIGORTHOPTISTE is the last slot (Order 10).
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property LIGORTHOPTISTE() As LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.lIGORTHOPTISTEField
            End Get
            Set
                Me.lIGORTHOPTISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPTISTE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One dated execution. It holds the date, a list of LIGEXECUTION lines written without a
    ''' wrapper element, and a FACTURE written after the lines.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Public Class EXECUTION_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Defaults to Date.MinValue until assigned. It only reaches the output when
        ''' dateFieldSpecified is True.
        ''' </summary>
        Private dateField As Date
        
        Private dateFieldSpecified As Boolean
        
        Private lIGEXECUTIONField() As LIGEXECUTION
        
        Private fACTUREField As FACTURE_SE_ARCONSEPRESCR_INF_EXEC
        
        ''' <summary>
        ''' The brackets escape the Date keyword; the element name and the event name are both Date.
        ''' As a DateTime with no DataType, it is written as xs:dateTime, including the time part.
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
        ''' Must be set to True together with Date. Assigning Date alone gives an EXECUTION with no
        ''' Date element. XmlSerializer sets it to True when it reads a Date element.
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
        ''' Each array entry is written as a sibling LIGEXECUTION element with no wrapping element,
        ''' and a Nothing array writes none. Replacing an entry inside the array bypasses this
        ''' setter, so no PropertyChanged is raised for it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGEXECUTION", Order:=1)>  _
        Public Property LIGEXECUTION() As LIGEXECUTION()
            Get
                Return Me.lIGEXECUTIONField
            End Get
            Set
                Me.lIGEXECUTIONField = value
                Me.RaisePropertyChanged("LIGEXECUTION")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 puts FACTURE after all LIGEXECUTION siblings, so the line elements must appear
        ''' together before it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property FACTURE() As FACTURE_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.fACTUREField
            End Get
            Set
                Me.fACTUREField = value
                Me.RaisePropertyChanged("FACTURE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Top of this tree: no other class here refers to it. It joins the executions with one
    ''' EXECUTANT and one PATIENT under a norm version string.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_exec")>  _
    Public Class INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Plain string with no format check; it is written first, as VersionNorme.
        ''' </summary>
        Private versionNormeField As String
        
        Private eXECUTIONField() As EXECUTION_SE_ARCONSEPRESCR_INF_EXEC
        
        Private eXECUTANTField As EXECUTANT_SE_ARCONSEPRESCR_INF_EXEC
        
        Private pATIENTField As PATIENT_SE_ARCONSEPRESCR_INF_EXEC
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property VersionNorme() As String
            Get
                Return Me.versionNormeField
            End Get
            Set
                Me.versionNormeField = value
                Me.RaisePropertyChanged("VersionNorme")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as repeated EXECUTION siblings between VersionNorme and EXECUTANT. With Order
        ''' set, they must appear together in that position for the document to match this type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("EXECUTION", Order:=1)>  _
        Public Property EXECUTION() As EXECUTION_SE_ARCONSEPRESCR_INF_EXEC()
            Get
                Return Me.eXECUTIONField
            End Get
            Set
                Me.eXECUTIONField = value
                Me.RaisePropertyChanged("EXECUTION")
            End Set
        End Property
        
        ''' <summary>
        ''' A single EXECUTANT per document, at Order 2, shared by every EXECUTION in the array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EXECUTANT() As EXECUTANT_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.eXECUTANTField
            End Get
            Set
                Me.eXECUTANTField = value
                Me.RaisePropertyChanged("EXECUTANT")
            End Set
        End Property
        
        ''' <summary>
        ''' A single PATIENT per document, at Order 3, written last.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property PATIENT() As PATIENT_SE_ARCONSEPRESCR_INF_EXEC
            Get
                Return Me.pATIENTField
            End Get
            Set
                Me.pATIENTField = value
                Me.RaisePropertyChanged("PATIENT")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Used only by this class's setters, each passing its own property name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
