' Defines the XML shapes for one executed prescription line in the urn:ir:e_prescr_exec namespace,
' as read and written by System.Xml.Serialization.XmlSerializer. LIGEXECUTION_EXECEPRESCR is the
' container: beside a renewal flag, a count and a note, it holds references to per-kind detail
' objects, and LIGINFIRMIER, LIGBIO, LIGKINE, LIGDISPOSITIFMEDICAL and LIGMEDICAMENTEUX here are
' five of those kinds. Every class keeps its data in private fields behind properties whose
' setters store the value and then call that class's own RaisePropertyChanged. Because of this, an
' INotifyPropertyChanged listener, such as a data-bound form, sees each assignment, including
' those the serializer makes while reading a document. The Order values on the properties fix the
' sequence of child elements the serializer writes and expects, so renumbering them changes the
' XML contract.
Option Strict On
Option Explicit On


Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_exec")>  _
    Public Class LIGINFIRMIER_EXECEPRESCR_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the execution details of one line of the LIGINFIRMIER kind. Its five elements are
        ''' written at Orders 0 to 4, with Id first and CommentairePS last, and a field left as
        ''' Nothing produces no element in the output.
        ''' </summary>
        Private idField As String
        
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
        Private commentaireAMField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' Id is typed String although its element is xs:integer (DataType:="integer"), so
                ' the text is stored and returned exactly as given and is never parsed here.
                ' Leading zeros or values too large for Long survive unchanged, and this setter
                ' does not reject non-numeric text.
                Me.idField = value
                ' The notification goes out after the field is written, so a handler that reads Id
                ' sees the new value. It is raised on every assignment, even when the new value
                ' equals the old one.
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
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
        ''' Declaring the event makes Visual Basic create a hidden backing delegate named
        ''' PropertyChangedEvent, which RaisePropertyChanged reads directly. Handlers attached with
        ''' AddHandler are combined into that delegate.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Called by every setter with its property's name as a literal string. If a property is
        ''' renamed without changing that literal, listeners receive the old name and miss the
        ''' change.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied to a local first. If the last handler is removed on another
            ' thread between the test and the call, the local still holds the handlers seen at the
            ' test, so no NullReferenceException is thrown.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing and the method does nothing, as happens
            ' when the object is only serialized and nobody has attached a handler.
            If (Not (propertyChanged) Is Nothing) Then
                ' Me is passed as sender, so one handler shared by several line objects can tell
                ' them apart. The args carry only the property name, not the old or new value.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_exec")>  _
    Public Class LIGBIO_EXECEPRESCR_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same layout as LIGINFIRMIER_EXECEPRESCR_EXEC plus NbRenouv. NbRenouv sits at Order 1 and
        ''' pushes CodeDetailExecution through CommentairePS to Orders 2 to 5, so the element
        ''' positions differ between the two kinds even for identically named properties.
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Kept as text for an xs:integer element, like Id. Nothing means the element is left out
        ''' of the output.
        ''' </summary>
        Private nbRenouvField As String
        
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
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
                ' Raised under the name "NbRenouv", which matches the property name, so binding by
                ' that name picks it up.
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
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same guarded raise as in LIGINFIRMIER_EXECEPRESCR_EXEC. Each class declares its own copy
        ''' because each has its own event and backing delegate.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Nothing here means no handler is attached to this particular instance. Handlers on
            ' other line objects are not affected.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_exec")>  _
    Public Class LIGKINE_EXECEPRESCR_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Has exactly the element set and order of LIGINFIRMIER_EXECEPRESCR_EXEC, with Id at 0
        ''' through CommentairePS at 4. It is still a distinct type, so an instance of one cannot be
        ''' assigned to the other's property in LIGEXECUTION_EXECEPRESCR.
        ''' </summary>
        Private idField As String
        
        Private codeDetailExecutionField As String
        
        Private detailExecutionField As String
        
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
        Public Property CodeDetailExecution() As String
            Get
                Return Me.codeDetailExecutionField
            End Get
            Set
                ' CodeDetailExecution carries no DataType, so it maps to plain xs:string. The
                ' serializer escapes any text it holds, including characters such as < or &, when
                ' writing.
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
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
        ''' Guarded raise identical to the other classes: the local copy protects against a
        ''' concurrent removal, and an empty subscriber list skips the call.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_exec")>  _
    Public Class LIGDISPOSITIFMEDICAL_EXECEPRESCR_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Describes a line of the LIGDISPOSITIFMEDICAL kind with eleven elements at Orders 0 to
        ''' 10. Five of them (Id, NbreCond, DureeLocationFacturee, NbRenouv, DureeTraitement) are
        ''' xs:integer held as String, and the other six are free text. Unlike the line classes
        ''' above, it has no CommentaireAM or CommentairePS element.
        ''' </summary>
        Private idField As String
        
        Private nbreCondField As String
        
        Private dureeLocationFactureeField As String
        
        Private nbRenouvField As String
        
        Private codeLPPField As String
        
        Private codeACLField As String
        
        Private codeREF13Field As String
        
        Private codeUDIField As String
        
        Private libelleMarqueField As String
        
        Private codeAcquisitionField As String
        
        ''' <summary>
        ''' Serialized last at Order 10, after the six text codes, even though the other integer
        ''' counts come first at Orders 1 to 3.
        ''' </summary>
        Private dureeTraitementField As String
        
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
        Public Property DureeLocationFacturee() As String
            Get
                Return Me.dureeLocationFactureeField
            End Get
            Set
                ' Stored as text like the other integer elements, so code that needs the number
                ' must parse it itself. For example, "12" parses to 12 with Integer.Parse, while
                ' "" or "12j" makes Integer.Parse throw FormatException.
                Me.dureeLocationFactureeField = value
                Me.RaisePropertyChanged("DureeLocationFacturee")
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
                ' CodeLPP and the following codes up to CodeAcquisition are plain strings. This
                ' class applies no length or format rule to them, and Nothing simply omits the
                ' element.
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
                Return Me.libelleMarqueField
            End Get
            Set
                Me.libelleMarqueField = value
                Me.RaisePropertyChanged("LibelleMarque")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        ''' <summary>
        ''' Same guarded notification as the other classes, raised once per setter call with the
        ''' literal property name.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_exec")>  _
    Public Class LIGMEDICAMENTEUX_EXECEPRESCR_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Describes a line of the LIGMEDICAMENTEUX kind with eleven elements at Orders 0 to 10.
        ''' Id, TypeEltPrescrit, NbreCond, QteUnite, NbRenouv and DureeTraitement are xs:integer
        ''' text, while CIP, IDMVN, Medicabase, Molecules and CommentairePM are plain text.
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Although the name reads like a category, this is an xs:integer element held as text.
        ''' This class does not restrict it to any set of values.
        ''' </summary>
        Private typeEltPrescritField As String
        
        Private nbreCondField As String
        
        Private qteUniteField As String
        
        Private nbRenouvField As String
        
        Private cIPField As String
        
        Private iDMVNField As String
        
        Private medicabaseField As String
        
        ''' <summary>
        ''' A single String, so if there are several entries they travel inside one element's text.
        ''' Neither this class nor the serializer splits them or applies a separator.
        ''' </summary>
        Private moleculesField As String
        
        Private dureeTraitementField As String
        
        Private commentairePMField As String
        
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
        Public Property TypeEltPrescrit() As String
            Get
                Return Me.typeEltPrescritField
            End Get
            Set
                ' Assigning a new value here does not clear or check NbreCond or QteUnite. Each
                ' property is set and notified on its own.
                Me.typeEltPrescritField = value
                Me.RaisePropertyChanged("TypeEltPrescrit")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=9)>  _
        Public Property DureeTraitement() As String
            Get
                ' Here DureeTraitement sits at Order 9, before CommentairePM. In
                ' LIGDISPOSITIFMEDICAL_EXECEPRESCR_EXEC the same name is at Order 10, so positions
                ' cannot be shared between the two kinds.
                Return Me.dureeTraitementField
            End Get
            Set
                Me.dureeTraitementField = value
                Me.RaisePropertyChanged("DureeTraitement")
            End Set
        End Property
        
        '''<remarks/>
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
        ''' Guarded raise, as in the other detail classes. A listener receives "CommentairePM" here,
        ''' not the CommentaireAM or CommentairePS names the other kinds use.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_exec")>  _
    Public Class LIGEXECUTION_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The per-line container, and the only class in this namespace whose properties refer to
        ''' other classes here. Each LIG property holds a separate detail object, written as a
        ''' nested element at Orders 3 to 10 after Renouvellement, NbEltExec and Note. Nothing in
        ''' this class limits how many detail references are set at once: each non-Nothing one
        ''' becomes its own child element, and each Nothing one is left out.
        ''' </summary>
        Private renouvellementField As Boolean
        
        ''' <summary>
        ''' Companion flag the serializer finds by the Specified naming convention. The
        ''' Renouvellement element is written only when this flag is True, and on reading it is set
        ''' to True when the element is present. For example, setting Renouvellement = True while
        ''' leaving this flag False writes no Renouvellement element at all.
        ''' </summary>
        Private renouvellementFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unlike the integer elements of the detail classes, NbEltExec carries no DataType, so it
        ''' maps to xs:string and any text it holds is written as given.
        ''' </summary>
        Private nbEltExecField As String
        
        Private noteField As String
        
        ''' <summary>
        ''' References are held, not copied. The setter stores the given object itself, so later
        ''' changes made through that object appear in the serialized output, and the container does
        ''' not subscribe to the child's PropertyChanged.
        ''' </summary>
        Private lIGMEDICAMENTEUXField As LIGMEDICAMENTEUX_EXECEPRESCR_EXEC
        
        Private lIGDISPOSITIFMEDICALField As LIGDISPOSITIFMEDICAL_EXECEPRESCR_EXEC
        
        Private lIGKINEField As LIGKINE_EXECEPRESCR_EXEC
        
        Private lIGBIOField As LIGBIO_EXECEPRESCR_EXEC
        
        Private lIGINFIRMIERField As LIGINFIRMIER_EXECEPRESCR_EXEC
        
        Private lIGPEDICUREField As LIGPEDICURE_EXECEPRESCR_EXEC
        
        Private lIGORTHOPHONISTEField As LIGORTHOPHONISTE_EXECEPRESCR_EXEC
        
        Private lIGORTHOPTISTEField As LIGORTHOPTISTE_EXECEPRESCR_EXEC
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Renouvellement() As Boolean
            Get
                Return Me.renouvellementField
            End Get
            Set
                ' A Boolean cannot be Nothing, so absence is expressed through
                ' RenouvellementSpecified rather than through this value. After reading a document
                ' without the element, this property returns False.
                Me.renouvellementField = value
                Me.RaisePropertyChanged("Renouvellement")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RenouvellementSpecified() As Boolean
            Get
                Return Me.renouvellementFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps the flag itself out of the XML; it only controls whether
                ' Renouvellement is emitted.
                Me.renouvellementFieldSpecified = value
                ' The flag raises its own notification, separate from Renouvellement's, so a
                ' listener that tracks whether the value is present has to watch both names.
                Me.RaisePropertyChanged("RenouvellementSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NbEltExec() As String
            Get
                Return Me.nbEltExecField
            End Get
            Set
                ' Setting NbEltExec does not count or check the detail references below. The value
                ' is whatever text the caller assigns.
                Me.nbEltExecField = value
                Me.RaisePropertyChanged("NbEltExec")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property LIGMEDICAMENTEUX() As LIGMEDICAMENTEUX_EXECEPRESCR_EXEC
            Get
                Return Me.lIGMEDICAMENTEUXField
            End Get
            Set
                Me.lIGMEDICAMENTEUXField = value
                ' Replacing a detail object raises LIGMEDICAMENTEUX on the container. Edits made
                ' inside the detail object raise only on that object, so a listener attached to
                ' the container alone misses them.
                Me.RaisePropertyChanged("LIGMEDICAMENTEUX")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property LIGDISPOSITIFMEDICAL() As LIGDISPOSITIFMEDICAL_EXECEPRESCR_EXEC
            Get
                Return Me.lIGDISPOSITIFMEDICALField
            End Get
            Set
                Me.lIGDISPOSITIFMEDICALField = value
                Me.RaisePropertyChanged("LIGDISPOSITIFMEDICAL")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property LIGKINE() As LIGKINE_EXECEPRESCR_EXEC
            Get
                Return Me.lIGKINEField
            End Get
            Set
                Me.lIGKINEField = value
                Me.RaisePropertyChanged("LIGKINE")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property LIGBIO() As LIGBIO_EXECEPRESCR_EXEC
            Get
                Return Me.lIGBIOField
            End Get
            Set
                Me.lIGBIOField = value
                Me.RaisePropertyChanged("LIGBIO")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property LIGINFIRMIER() As LIGINFIRMIER_EXECEPRESCR_EXEC
            Get
                Return Me.lIGINFIRMIERField
            End Get
            Set
                Me.lIGINFIRMIERField = value
                ' Assigning Nothing here removes the LIGINFIRMIER child element from the next
                ' serialization and still raises the notification with the old object no longer
                ' reachable through this property.
                Me.RaisePropertyChanged("LIGINFIRMIER")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property LIGPEDICURE() As LIGPEDICURE_EXECEPRESCR_EXEC
            Get
                Return Me.lIGPEDICUREField
            End Get
            Set
                Me.lIGPEDICUREField = value
                Me.RaisePropertyChanged("LIGPEDICURE")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property LIGORTHOPHONISTE() As LIGORTHOPHONISTE_EXECEPRESCR_EXEC
            Get
                Return Me.lIGORTHOPHONISTEField
            End Get
            Set
                Me.lIGORTHOPHONISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPHONISTE")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property LIGORTHOPTISTE() As LIGORTHOPTISTE_EXECEPRESCR_EXEC
            Get
                Return Me.lIGORTHOPTISTEField
            End Get
            Set
                Me.lIGORTHOPTISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPTISTE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each class declares this method itself because each has its own event. It is Protected,
        ''' so only this class or a derived class can raise the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' An empty delegate means no one is listening to the container. Setting detail
            ' references then has no side effect beyond storing them.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
