' Holds the nested object graph that XmlSerializer maps to and from one XML message.
' SE_EXECEPRESCR_SE_EXECEPRESCR sits at the top with a timestamp, a version string, repeated ENVOI
' entries and an EXECUTANT. Each ENVOI_SE_EXECEPRESCR groups a PRESCRIPTION, a MODIFICATION, an
' EXECUTION, a PRESCRIPTEUR, a PATIENT and an Empreinte string, and a MODIFICATION_EXECEPRESCR
' holds a date and repeated LIGMODIFICATION lines. Every property wraps one private field, and its
' setter stores the value and then raises PropertyChanged with the property's own name. Optional
' value-typed elements pair with a Specified flag that callers must set together with the value.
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
    ''' Payload of the LIGMEDICAMENTEUX slot of a modification line. All eleven members are strings
    ''' written as child elements in the urn:ir:e_prescr namespace, in the sequence fixed by Order 0
    ''' to 10. DebuggerStepThrough makes the debugger step over these accessors rather than into
    ''' them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr"),  _
     Serializable()>  _
    Public Class LIGMEDICAMENTEUX_EXECEPRESCR_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing store for Id. It stays Nothing until it is set, and a Nothing value makes the
        ''' serializer omit the Id element entirely.
        ''' </summary>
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
        
        ''' <summary>
        ''' The schema type is xs:integer, but XmlSerializer maps that type to String. The text set
        ''' here is therefore written as is, with no numeric parsing or range check, so a value
        ''' longer than any .NET integer type still passes through unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' The field is assigned before the event fires, so a handler that reads Id sees
                ' the new value. The event fires on every assignment, even when the same value is
                ' set twice.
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
        ''' CIP, IDMVN, Medicabase and Molecules carry no DataType, unlike the members before them,
        ''' so they map to plain xs:string text.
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
        ''' This member is integer-typed like the first four, but it sits between free-text members.
        ''' Once any member uses Order, every serialized member of the class must have one, or the
        ''' serializer throws when it is built. Elements are written in ascending Order, so
        ''' renumbering changes the XML sequence.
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
        
        ''' <summary>
        ''' Every setter raises this through RaisePropertyChanged. With no subscribers, RaiseEvent
        ''' does nothing, so the class works whether or not anything is listening.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is Protected, so a derived type can signal changes for its own members. The string
        ''' passed is the public property name, which binding code matches literally, so a renamed
        ''' property needs its string renamed too.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One modification line: two integer-typed code strings, an optional boolean, a note, and then
    ''' eight reference-typed slots, one per line kind. Nothing here limits how many slots are
    ''' filled, and every non-Nothing slot is written in Order 4 to 11.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr"),  _
     Serializable()>  _
    Public Class LIGMODIFICATION_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codeMotifField As String
        
        Private codeSousMotifField As String
        
        ''' <summary>
        ''' Defaults to False. A Boolean cannot be Nothing, so whether the element appears is
        ''' tracked separately by accordPrescripteurFieldSpecified.
        ''' </summary>
        Private accordPrescripteurField As Boolean
        
        ''' <summary>
        ''' When this is False, the serializer leaves the AccordPrescripteur element out even if the
        ''' value is True. When reading, the serializer sets it to True only if the element was
        ''' present in the XML.
        ''' </summary>
        Private accordPrescripteurFieldSpecified As Boolean
        
        Private noteField As String
        
        Private lIGMEDICAMENTEUXField As LIGMEDICAMENTEUX_EXECEPRESCR_MODIF
        
        Private lIGDISPOSITIFMEDICALField As LIGDISPOSITIFMEDICAL_EXECEPRESCR_MODIF
        
        Private lIGKINEField As LIGKINE_EXECEPRESCR_MODIF
        
        Private lIGBIOField As LIGBIO_EXECEPRESCR_MODIF
        
        Private lIGINFIRMIERField As LIGINFIRMIER_EXECEPRESCR_MODIF
        
        Private lIGPEDICUREField As LIGPEDICURE_EXECEPRESCR_MODIF
        
        Private lIGORTHOPHONISTEField As LIGORTHOPHONISTE_EXECEPRESCR_MODIF
        
        Private lIGORTHOPTISTEField As LIGORTHOPTISTE_EXECEPRESCR_MODIF
        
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
        ''' Setting this property does not change AccordPrescripteurSpecified. For example, setting
        ''' AccordPrescripteur = True alone writes no element, while setting both to True writes the
        ''' element with the value true.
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
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer pairs it with
        ''' AccordPrescripteur by the name plus the Specified suffix, so renaming either property
        ''' breaks the pairing.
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
        ''' For this reference-typed slot, Nothing means the element is omitted on write. The same
        ''' holds for the seven slots that follow.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property LIGMEDICAMENTEUX() As LIGMEDICAMENTEUX_EXECEPRESCR_MODIF
            Get
                Return Me.lIGMEDICAMENTEUXField
            End Get
            Set
                Me.lIGMEDICAMENTEUXField = value
                Me.RaisePropertyChanged("LIGMEDICAMENTEUX")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property LIGDISPOSITIFMEDICAL() As LIGDISPOSITIFMEDICAL_EXECEPRESCR_MODIF
            Get
                Return Me.lIGDISPOSITIFMEDICALField
            End Get
            Set
                Me.lIGDISPOSITIFMEDICALField = value
                Me.RaisePropertyChanged("LIGDISPOSITIFMEDICAL")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property LIGKINE() As LIGKINE_EXECEPRESCR_MODIF
            Get
                Return Me.lIGKINEField
            End Get
            Set
                Me.lIGKINEField = value
                Me.RaisePropertyChanged("LIGKINE")
            End Set
        End Property
        
        ''' <summary>
        ''' Each slot has its own type and its own element name, so a reader tells line kinds apart
        ''' by element name alone, not by any type code inside.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property LIGBIO() As LIGBIO_EXECEPRESCR_MODIF
            Get
                Return Me.lIGBIOField
            End Get
            Set
                Me.lIGBIOField = value
                Me.RaisePropertyChanged("LIGBIO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property LIGINFIRMIER() As LIGINFIRMIER_EXECEPRESCR_MODIF
            Get
                Return Me.lIGINFIRMIERField
            End Get
            Set
                Me.lIGINFIRMIERField = value
                Me.RaisePropertyChanged("LIGINFIRMIER")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property LIGPEDICURE() As LIGPEDICURE_EXECEPRESCR_MODIF
            Get
                Return Me.lIGPEDICUREField
            End Get
            Set
                Me.lIGPEDICUREField = value
                Me.RaisePropertyChanged("LIGPEDICURE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property LIGORTHOPHONISTE() As LIGORTHOPHONISTE_EXECEPRESCR_MODIF
            Get
                Return Me.lIGORTHOPHONISTEField
            End Get
            Set
                Me.lIGORTHOPHONISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPHONISTE")
            End Set
        End Property
        
        ''' <summary>
        ''' Last in the sequence at Order 11, so a new member added to this class would need Order
        ''' 12 or a renumbering of the others.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property LIGORTHOPTISTE() As LIGORTHOPTISTE_EXECEPRESCR_MODIF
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
    ''' Pairs a modification date with its lines. The lines appear as repeated LIGMODIFICATION
    ''' children directly under this element, with no wrapping array element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr"),  _
     Serializable()>  _
    Public Class MODIFICATION_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Defaults to Date.MinValue. That value is written only when DateSpecified is True, so an
        ''' unset date normally disappears from the output.
        ''' </summary>
        Private dateField As Date
        
        Private dateFieldSpecified As Boolean
        
        Private lIGMODIFICATIONField() As LIGMODIFICATION_EXECEPRESCR
        
        ''' <summary>
        ''' The name is bracketed because Date is a Visual Basic keyword. The XML element name is
        ''' still Date, and the change notification also uses "Date".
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
        ''' Same pairing as AccordPrescripteurSpecified. Assigning Date leaves this flag unchanged,
        ''' so a caller that sets only Date sends no date at all.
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
        ''' Naming the element on an array property flattens it, so each array entry becomes a
        ''' sibling LIGMODIFICATION element. Nothing or an empty array writes no line at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGMODIFICATION", Order:=1)>  _
        Public Property LIGMODIFICATION() As LIGMODIFICATION_EXECEPRESCR()
            Get
                Return Me.lIGMODIFICATIONField
            End Get
            Set
                ' Only the array reference is stored. Replacing an entry inside the array raises
                ' no PropertyChanged here; only assigning a new array does.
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
    ''' Its two free-text members belong to urn:ir:execeprescr, a different namespace from the three
    ''' classes above. The XmlType namespace decides how these elements are qualified, so moving a
    ''' class to another namespace changes the XML it reads and writes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:execeprescr"),  _
     Serializable()>  _
    Public Class PRESCRIPTION_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numeroField As String
        
        Private typeField As String
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                Me.RaisePropertyChanged("Type")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One entry of the top-level ENVOI list. Its six members are written in Order 0 to 5, and each
    ''' of the five object members is omitted when it is Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:execeprescr"),  _
     Serializable()>  _
    Public Class ENVOI_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private pRESCRIPTIONField As PRESCRIPTION_SE_EXECEPRESCR
        
        Private mODIFICATIONField As MODIFICATION_EXECEPRESCR
        
        Private eXECUTIONField As EXECUTION_EXECEPRESCR
        
        Private pRESCRIPTEURField As PRESCRIPTEUR_SE_EXECEPRESCR
        
        Private pATIENTField As PATIENT_SE_EXECEPRESCR
        
        ''' <summary>
        ''' Plain string, written last, after PATIENT. No length or format rule is applied to it
        ''' here.
        ''' </summary>
        Private empreinteField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property PRESCRIPTION() As PRESCRIPTION_SE_EXECEPRESCR
            Get
                Return Me.pRESCRIPTIONField
            End Get
            Set
                Me.pRESCRIPTIONField = value
                Me.RaisePropertyChanged("PRESCRIPTION")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property MODIFICATION() As MODIFICATION_EXECEPRESCR
            Get
                Return Me.mODIFICATIONField
            End Get
            Set
                Me.mODIFICATIONField = value
                Me.RaisePropertyChanged("MODIFICATION")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EXECUTION() As EXECUTION_EXECEPRESCR
            Get
                Return Me.eXECUTIONField
            End Get
            Set
                Me.eXECUTIONField = value
                Me.RaisePropertyChanged("EXECUTION")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property PRESCRIPTEUR() As PRESCRIPTEUR_SE_EXECEPRESCR
            Get
                Return Me.pRESCRIPTEURField
            End Get
            Set
                Me.pRESCRIPTEURField = value
                Me.RaisePropertyChanged("PRESCRIPTEUR")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property PATIENT() As PATIENT_SE_EXECEPRESCR
            Get
                Return Me.pATIENTField
            End Get
            Set
                Me.pATIENTField = value
                Me.RaisePropertyChanged("PATIENT")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Empreinte() As String
            Get
                Return Me.empreinteField
            End Get
            Set
                Me.empreinteField = value
                Me.RaisePropertyChanged("Empreinte")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Root of the graph: a timestamp, a version string, repeated ENVOI entries, and then one
    ''' EXECUTANT, written in that order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:execeprescr"),  _
     Serializable()>  _
    Public Class SE_EXECEPRESCR_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private horodatageField As Date
        
        Private horodatageFieldSpecified As Boolean
        
        Private versionNormeField As String
        
        Private eNVOIField() As ENVOI_SE_EXECEPRESCR
        
        Private eXECUTANTField As EXECUTANT_SE_EXECEPRESCR
        
        ''' <summary>
        ''' Written as xs:dateTime. The Kind of the Date value decides the suffix: a Utc value gets
        ''' Z, a Local value gets its offset, and an Unspecified value gets neither.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Horodatage() As Date
            Get
                Return Me.horodatageField
            End Get
            Set
                Me.horodatageField = value
                Me.RaisePropertyChanged("Horodatage")
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same rule as DateSpecified. A Horodatage set without HorodatageSpecified =
        ''' True is dropped when the message is written.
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
        ''' Flattened like LIGMODIFICATION, so each entry becomes a sibling ENVOI element placed
        ''' between VersionNorme and EXECUTANT.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ENVOI", Order:=2)>  _
        Public Property ENVOI() As ENVOI_SE_EXECEPRESCR()
            Get
                Return Me.eNVOIField
            End Get
            Set
                Me.eNVOIField = value
                Me.RaisePropertyChanged("ENVOI")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property EXECUTANT() As EXECUTANT_SE_EXECEPRESCR
            Get
                Return Me.eXECUTANTField
            End Get
            Set
                Me.eXECUTANTField = value
                Me.RaisePropertyChanged("EXECUTANT")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps one element whose character content is Value and whose single attribute is R, in the
    ''' urn:siram:lps:ctxlps namespace. It has no child elements, so it carries only this pair.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps"),  _
     Serializable()>  _
    Public Class IdentiteStringRef
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' XmlAttribute writes R as an unqualified attribute named R rather than as a child
        ''' element. Nothing omits the attribute.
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
        ''' XmlText makes Value the element's character content. A Nothing Value produces an element
        ''' with no text.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Inside Set, the bare name value resolves to the setter's implicit parameter and
                ' not to this Value property, so the field receives the incoming text and no
                ' recursive call happens.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
