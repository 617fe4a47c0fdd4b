' Defines the XML-serializable message types for an e-prescription web service: one execution
' record and seven per-line modification records, each holding only plain properties mapped to
' schema elements. XmlSerializer reads and writes them through their public properties, in the
' sequence fixed by each Order value, so data moves from an incoming message into the private
' fields and back out the same way. Every setter stores the value first and then raises
' PropertyChanged with the property's own name, so bound views can follow edits. No member
' validates or converts input; checks on shape and content are left to the schema and to the code
' that consumes these objects.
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
    ''' Execution record typed in urn:ir:e_prescr_exec, while every modification type below is typed
    ''' in urn:ir:e_prescr; it groups an optional date, a repeated list of execution lines and a
    ''' single invoice object. DebuggerStepThrough keeps the debugger from stepping into its trivial
    ''' accessors, and DesignerCategory("code") makes the class open in the code view rather than a
    ''' designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_exec")>  _
    Public Class EXECUTION_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds Date's default value until assigned; that default is never sent on its own,
        ''' because output of the Date element depends on DateSpecified, not on this field.
        ''' </summary>
        Private dateField As Date
        
        ''' <summary>
        ''' Presence flag for the optional Date element; it starts False, so a freshly built record
        ''' serializes with no Date element at all.
        ''' </summary>
        Private dateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Backing array for the repeated LIGEXECUTION elements; it stays Nothing until assigned,
        ''' and the class never allocates it, so callers must check for Nothing before indexing or
        ''' looping.
        ''' </summary>
        Private lIGEXECUTIONField() As LIGEXECUTION_EXECEPRESCR
        
        ''' <summary>
        ''' Single nested invoice; while it is Nothing, XmlSerializer writes no FACTURE element.
        ''' </summary>
        Private fACTUREField As FACTURE_EXECEPRESCR
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property [Date]() As Date
            Get
                Return Me.dateField
            End Get
            Set
                ' Assigning Date leaves DateSpecified unchanged: a caller who sets a date but
                ' leaves the flag False still sends no Date element, so the two must be set
                ' together.
                Me.dateField = value
                Me.RaisePropertyChanged("Date")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateSpecified() As Boolean
            Get
                ' XmlSerializer recognizes the member-name-plus-Specified pattern: when reading it
                ' sets this flag to True if a Date element was present, and when writing it emits
                ' Date only if the flag is True. XmlIgnore keeps the flag itself out of the XML.
                Return Me.dateFieldSpecified
            End Get
            Set
                Me.dateFieldSpecified = value
                Me.RaisePropertyChanged("DateSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("LIGEXECUTION", Order:=1)>  _
        Public Property LIGEXECUTION() As LIGEXECUTION_EXECEPRESCR()
            Get
                ' Returns the stored array itself, not a copy, so writing to its elements through
                ' this reference changes the record without raising PropertyChanged.
                Return Me.lIGEXECUTIONField
            End Get
            Set
                ' Only replacing the whole array raises the event. Because the property uses
                ' XmlElement and no XmlArray wrapper, each item becomes a sibling LIGEXECUTION
                ' element directly inside the record; for example, three items give three
                ' consecutive LIGEXECUTION elements after Date and before FACTURE.
                Me.lIGEXECUTIONField = value
                Me.RaisePropertyChanged("LIGEXECUTION")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property FACTURE() As FACTURE_EXECEPRESCR
            Get
                Return Me.fACTUREField
            End Get
            Set
                ' Order 2 places FACTURE after every LIGEXECUTION element. A new serialized member
                ' here needs its own Order value, because XmlSerializer rejects a type in which
                ' only some serialized members specify Order.
                Me.fACTUREField = value
                Me.RaisePropertyChanged("FACTURE")
            End Set
        End Property
        
        ''' <summary>
        ''' The event arguments carry only the property name, not the old or new value, so a
        ''' listener must read the property again to see what changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter in this class goes through this helper. In VB, RaiseEvent does nothing when
        ''' no handler is attached, so setting properties on an unbound object never fails here;
        ''' being Protected, it lets a derived class signal its own properties the same way.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Runs synchronously on the setter's thread after the field already holds the new
            ' value, so a handler that reads the property sees the update.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGORTHOPTISTE_EXECEPRESCR_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Modification record for an orthoptist prescription line. Id is the only element here
        ''' typed xs:integer, and it is held as a String, so the value keeps its exact text and is
        ''' not limited to the range of a .NET numeric type.
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Free-text description of the change; no length or format check is made in this class.
        ''' </summary>
        Private detailModificationField As String
        
        ''' <summary>
        ''' The AM and PS comments are separate elements, and Orders 2 and 3 always write
        ''' CommentaireAM before CommentairePS.
        ''' </summary>
        Private commentaireAMField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' The setter makes no comparison, so assigning the same Id again still raises
                ' PropertyChanged.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentaireAM() As String
            Get
                Return Me.commentaireAMField
            End Get
            Set
                Me.commentaireAMField = value
                Me.RaisePropertyChanged("CommentaireAM")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                ' Order 3 makes CommentairePS the last element of this record; renumbering these
                ' Orders changes the element sequence that a schema-validating receiver expects.
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        ''' <summary>
        ''' Each record declares its own event and helper rather than inheriting them, so any change
        ''' to notification behavior has to be repeated in every class of this file.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGORTHOPHONISTE_EXECEPRESCR_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same four elements in the same order as the orthoptist record, but a separate .NET type,
        ''' so an instance of one cannot be passed where the other is expected, even though their
        ''' XML content matches.
        ''' </summary>
        Private idField As String
        
        Private detailModificationField As String
        
        Private commentaireAMField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' Nothing omits the Id element on output, while an empty string writes an empty Id
                ' element, which is not valid xs:integer text for a receiver that validates
                ' against the schema.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                ' The text is stored exactly as given, including leading or trailing spaces, since
                ' the setter does no trimming.
                Me.detailModificationField = value
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentaireAM() As String
            Get
                Return Me.commentaireAMField
            End Get
            Set
                Me.commentaireAMField = value
                Me.RaisePropertyChanged("CommentaireAM")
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
            ' The event sender is always this record instance, so one handler attached to several
            ' line records can tell them apart.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGPEDICURE_EXECEPRESCR_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Pedicure line modification with the same four-element layout as the two records above.
        ''' </summary>
        Private idField As String
        
        Private detailModificationField As String
        
        Private commentaireAMField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' As in the other records, Id is written as element text; for example, setting Id
                ' to "7" produces an Id element containing 7.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentaireAM() As String
            Get
                Return Me.commentaireAMField
            End Get
            Set
                Me.commentaireAMField = value
                ' CommentaireAM keeps Order 2 here; only the biology record below shifts the
                ' comment Orders.
                Me.RaisePropertyChanged("CommentaireAM")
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
        ''' With no subscribers attached, setters in this record update only their field.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGINFIRMIER_EXECEPRESCR_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nursing line modification sharing the four-element layout of the orthoptist,
        ''' speech-therapist and pedicure records.
        ''' </summary>
        Private idField As String
        
        Private detailModificationField As String
        
        Private commentaireAMField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' A Nothing Id after deserialization means the incoming line carried no Id
                ' element.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentaireAM() As String
            Get
                Return Me.commentaireAMField
            End Get
            Set
                Me.commentaireAMField = value
                Me.RaisePropertyChanged("CommentaireAM")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                ' Setting CommentairePS after CommentaireAM makes no difference to the output,
                ' since element order comes from Order, not from the order of assignment.
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGBIO_EXECEPRESCR_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Biology line modification with two more elements than the four-field records: NbRenouv
        ''' after Id and Origine between DetailModification and CommentaireAM, which pushes the two
        ''' comments to Orders 4 and 5.
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Typed xs:integer like Id and likewise held as text; for example, setting it to "2"
        ''' writes a NbRenouv element containing 2, and leaving it Nothing omits the element.
        ''' </summary>
        Private nbRenouvField As String
        
        Private detailModificationField As String
        
        ''' <summary>
        ''' Free text written at Order 3; no value list is enforced by this class.
        ''' </summary>
        Private origineField As String
        
        Private commentaireAMField As String
        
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
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                Me.detailModificationField = value
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Origine() As String
            Get
                Return Me.origineField
            End Get
            Set
                ' Origine is a plain string, so any value is accepted and written as is.
                Me.origineField = value
                Me.RaisePropertyChanged("Origine")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CommentaireAM() As String
            Get
                Return Me.commentaireAMField
            End Get
            Set
                Me.commentaireAMField = value
                Me.RaisePropertyChanged("CommentaireAM")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                ' CommentairePS sits at Order 5 here, not 3 as in the four-field records, so code
                ' that maps fields between record types must go by property name, not position.
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGKINE_EXECEPRESCR_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Physiotherapy line modification with the same four elements and Orders as the orthoptist
        ''' record.
        ''' </summary>
        Private idField As String
        
        Private detailModificationField As String
        
        Private commentaireAMField As String
        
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
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                ' Replacing DetailModification overwrites the previous text; the class keeps no
                ' history of earlier values.
                Me.detailModificationField = value
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentaireAM() As String
            Get
                Return Me.commentaireAMField
            End Get
            Set
                Me.commentaireAMField = value
                Me.RaisePropertyChanged("CommentaireAM")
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
            ' Listeners get one notification per assignment, so setting four properties raises
            ' four separate events.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGDISPOSITIFMEDICAL_EXECEPRESCR_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Medical-device line modification: unlike the other modification records it has no
        ''' comment fields; it carries four xs:integer values (Id, NbreCond, DureeLocationLPP,
        ''' NbRenouv at Orders 0 to 3) followed by five text codes and labels (Orders 4 to 8).
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Held as text for xs:integer; for example, setting NbreCond to "3" while leaving NbRenouv
        ''' as Nothing writes Id, then NbreCond containing 3, and no NbRenouv element.
        ''' </summary>
        Private nbreCondField As String
        
        ''' <summary>
        ''' DureeLocationLPP is also an xs:integer element kept as a string, so arithmetic on it
        ''' requires parsing first.
        ''' </summary>
        Private dureeLocationLPPField As String
        
        Private nbRenouvField As String
        
        ''' <summary>
        ''' CodeLPP and the three code fields after it are plain strings with no DataType, so their
        ''' text is serialized without any integer typing.
        ''' </summary>
        Private codeLPPField As String
        
        Private codeACLField As String
        
        ''' <summary>
        ''' CodeREF13 is written at Order 6, between CodeACL and CodeUDI.
        ''' </summary>
        Private codeREF13Field As String
        
        Private codeUDIField As String
        
        Private libelleMarqueField As String
        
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
        Public Property NbreCond() As String
            Get
                Return Me.nbreCondField
            End Get
            Set
                Me.nbreCondField = value
                Me.RaisePropertyChanged("NbreCond")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property LibelleMarque() As String
            Get
                ' LibelleMarque is the final element at Order 8; any field added after it needs
                ' Order 9 or higher to keep the current sequence.
                Return Me.libelleMarqueField
            End Get
            Set
                Me.libelleMarqueField = value
                Me.RaisePropertyChanged("LibelleMarque")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Raised after every one of the nine setters, including those for the integer-typed
            ' fields, because no setter in this record skips notification.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
