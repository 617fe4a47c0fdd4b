' Defines data classes that XmlSerializer maps to elements in the urn:ir:execeprescr and
' urn:ir:e_prescr_exec namespaces, with each value kept in a private backing field behind a public
' property. Every setter stores the value first and then calls its class's own
' RaisePropertyChanged, so INotifyPropertyChanged listeners read the new value when notified. The
' XmlElement Order numbers fix the sequence in which child elements are written and expected on
' reading. Classes nest only by reference: changing a property inside the
' FACTUREENVELOPPETECHNIQUE_EXECEPRESCR held by a FACTURE_EXECEPRESCR raises no event on the
' FACTURE_EXECEPRESCR itself.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:execeprescr")>  _
    Partial Public Class PATIENT_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields start as Nothing. On writing, XmlSerializer leaves out the element of any
        ''' String property that is still Nothing. On reading, the field stays Nothing when its
        ''' element is absent.
        ''' </summary>
        Private numINSField As String
        
        Private numNIRField As String
        
        Private cleNIRField As String
        
        ''' <summary>
        ''' Stored as String even though its element is declared xs:integer, so this class does no
        ''' numeric parsing and puts no Integer or Long range on the value.
        ''' </summary>
        Private rangField As String
        
        Private numNIRODField As String
        
        Private cleNIRODField As String
        
        Private nomField As String
        
        Private nomUsageField As String
        
        Private prenomField As String
        
        ''' <summary>
        ''' DateNai is a plain String with no DataType, so the serializer writes whatever text is
        ''' assigned; contrast DateCreationLot further down, which is a Date written as xs:date.
        ''' </summary>
        Private dateNaiField As String
        
        Private grandRegimeField As String
        
        Private codeOrganismeField As String
        
        Private codeCentreField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NumINS() As String
            Get
                Return Me.numINSField
            End Get
            Set
                ' The value is assigned before notifying so that a handler reading NumINS inside
                ' PropertyChanged sees the new value. The event fires on every assignment,
                ' including one that repeats the current value or sets Nothing.
                Me.numINSField = value
                ' The name passed must match the property name exactly, because listeners such as
                ' data bindings compare it as text. Renaming the property without changing this
                ' literal leaves listeners waiting for a name that never fires.
                Me.RaisePropertyChanged("NumINS")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NumNIR() As String
            Get
                Return Me.numNIRField
            End Get
            Set
                Me.numNIRField = value
                Me.RaisePropertyChanged("NumNIR")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CleNIR() As String
            Get
                Return Me.cleNIRField
            End Get
            Set
                Me.cleNIRField = value
                Me.RaisePropertyChanged("CleNIR")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property Rang() As String
            Get
                Return Me.rangField
            End Get
            Set
                Me.rangField = value
                Me.RaisePropertyChanged("Rang")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property NumNIROD() As String
            Get
                Return Me.numNIRODField
            End Get
            Set
                Me.numNIRODField = value
                Me.RaisePropertyChanged("NumNIROD")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CleNIROD() As String
            Get
                Return Me.cleNIRODField
            End Get
            Set
                Me.cleNIRODField = value
                Me.RaisePropertyChanged("CleNIROD")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                Me.nomField = value
                Me.RaisePropertyChanged("Nom")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property NomUsage() As String
            Get
                Return Me.nomUsageField
            End Get
            Set
                Me.nomUsageField = value
                Me.RaisePropertyChanged("NomUsage")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property DateNai() As String
            Get
                Return Me.dateNaiField
            End Get
            Set
                Me.dateNaiField = value
                Me.RaisePropertyChanged("DateNai")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property GrandRegime() As String
            Get
                Return Me.grandRegimeField
            End Get
            Set
                Me.grandRegimeField = value
                Me.RaisePropertyChanged("GrandRegime")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property CodeOrganisme() As String
            Get
                Return Me.codeOrganismeField
            End Get
            Set
                Me.codeOrganismeField = value
                Me.RaisePropertyChanged("CodeOrganisme")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property CodeCentre() As String
            Get
                Return Me.codeCentreField
            End Get
            Set
                Me.codeCentreField = value
                Me.RaisePropertyChanged("CodeCentre")
            End Set
        End Property
        
        ''' <summary>
        ''' Declaring the event gives VB a hidden PropertyChangedEvent delegate field, which
        ''' RaisePropertyChanged reads. That field stays Nothing until the first handler is
        ''' attached.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter of this class calls this method. It is Protected, so derived classes can
        ''' raise the event for members they add.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied to a local first, so a handler removed on another thread
            ' between the check and the call cannot leave the invocation pointing at Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' When there are no subscribers, the setter only stores the value and nothing is
            ' raised.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the setter's thread. An exception in a handler
                ' therefore propagates out of the property assignment after the field has already
                ' changed.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:execeprescr")>  _
    Partial Public Class PRESCRIPTEUR_SE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Uses the same field, setter and notification pattern as PATIENT_SE_EXECEPRESCR, with its
        ''' own separate event and its own RaisePropertyChanged.
        ''' </summary>
        Private identifiantRPPSField As String
        
        Private identifiantRPPSSecondaireField As String
        
        Private specialiteField As String
        
        Private nomField As String
        
        Private prenomField As String
        
        ''' <summary>
        ''' Object-valued fields are written as nested child elements; when left Nothing, the whole
        ''' STS element is omitted.
        ''' </summary>
        Private sTSField As STS_SE_EXECEPRESCR
        
        Private identifiantField As IdentiteString_EXECUTANT_SE_EXECEPRESCR
        
        '''<remarks/>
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
        Public Property STS() As STS_SE_EXECEPRESCR
            Get
                Return Me.sTSField
            End Get
            Set
                ' Only replacing the whole STS object passes through this setter and raises STS
                ' here; edits made inside an existing STS object do not pass through it.
                Me.sTSField = value
                Me.RaisePropertyChanged("STS")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Identifiant() As IdentiteString_EXECUTANT_SE_EXECEPRESCR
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
        ''' Works the same null-safe copy-then-invoke way as in PATIENT_SE_EXECEPRESCR. Subscribing
        ''' to a PRESCRIPTEUR_SE_EXECEPRESCR does not subscribe to the objects held in its STS or
        ''' Identifiant properties.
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
    Partial Public Class FACTUREENVELOPPETECHNIQUE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This class and every class after it map to urn:ir:e_prescr_exec rather than
        ''' urn:ir:execeprescr. Their elements therefore carry a different XML namespace from the
        ''' two classes above.
        ''' </summary>
        Private numeroLotField As String
        
        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so an unset value reads as Date.MinValue.
        ''' The Specified flag below, not this field, decides whether the element appears.
        ''' </summary>
        Private dateCreationLotField As Date
        
        ''' <summary>
        ''' XmlSerializer pairs a Boolean named DateCreationLotSpecified with DateCreationLot. It
        ''' writes DateCreationLot only when this flag is True, and it sets the flag to True when it
        ''' reads a document that contains the element.
        ''' </summary>
        Private dateCreationLotFieldSpecified As Boolean
        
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
                ' Because the element's schema type is xs:date, only the calendar date is written;
                ' any time-of-day part of the stored value is not written.
                Return Me.dateCreationLotField
            End Get
            Set
                ' Setting DateCreationLot does not set DateCreationLotSpecified, so callers must
                ' set both. For example, DateCreationLot = Today with the flag still False
                ' produces XML with no DateCreationLot element at all.
                Me.dateCreationLotField = value
                Me.RaisePropertyChanged("DateCreationLot")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateCreationLotSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML itself; the serializer reads it only as
                ' the switch for DateCreationLot.
                Return Me.dateCreationLotFieldSpecified
            End Get
            Set
                ' The flag raises its own property name, so a caller that sets the date and then
                ' the flag causes two separate notifications.
                Me.dateCreationLotFieldSpecified = value
                Me.RaisePropertyChanged("DateCreationLotSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property NombreFacture() As String
            Get
                ' Like Rang, this is an xs:integer element kept as String, with no parsing or
                ' range check in this class.
                Return Me.nombreFactureField
            End Get
            Set
                Me.nombreFactureField = value
                Me.RaisePropertyChanged("NombreFacture")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Works the same copy-then-invoke way as above. A handler that throws here leaves the new
        ''' value already stored in the field.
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
    Partial Public Class FACTURE_EXECEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' FACTURE_EXECEPRESCR holds a Numero string and one nested
        ''' FACTUREENVELOPPETECHNIQUE_EXECEPRESCR, written as child elements in that order.
        ''' </summary>
        Private numeroField As String
        
        ''' <summary>
        ''' Holds a reference to the nested object. Changes to its NumeroLot, DateCreationLot or
        ''' NombreFacture raise events on that object only, never on this one, so a listener that
        ''' needs both must subscribe to each.
        ''' </summary>
        Private fACTUREENVELOPPETECHNIQUEField As FACTUREENVELOPPETECHNIQUE_EXECEPRESCR
        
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
        Public Property FACTUREENVELOPPETECHNIQUE() As FACTUREENVELOPPETECHNIQUE_EXECEPRESCR
            Get
                Return Me.fACTUREENVELOPPETECHNIQUEField
            End Get
            Set
                ' Only reassigning the whole nested object passes through here. Nothing is
                ' accepted and makes the serializer omit the element.
                Me.fACTUREENVELOPPETECHNIQUEField = value
                Me.RaisePropertyChanged("FACTUREENVELOPPETECHNIQUE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Works the same guarded invoke as the other classes; the event carries this
        ''' FACTURE_EXECEPRESCR as sender, never the nested object.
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
    Partial Public Class LIGORTHOPTISTE_EXECEPRESCR_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' LIGORTHOPTISTE_EXECEPRESCR_EXEC, LIGORTHOPHONISTE_EXECEPRESCR_EXEC and
        ''' LIGPEDICURE_EXECEPRESCR_EXEC have the same five members in the same order but share no
        ''' base type beyond Object. An edit to one therefore leaves the other two unchanged, and
        ''' the serializer treats them as distinct XML types.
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
                ' Id is xs:integer in the XML but a String here, so comparing two Id values
                ' compares text, not numbers: "7" and "07" are different strings.
                Return Me.idField
            End Get
            Set
                ' Order 0 makes Id the first child element, and the remaining properties follow at
                ' Order 1 to 4. Any new serialized member also needs an Order value, because
                ' XmlSerializer rejects a type that mixes ordered and unordered elements.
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
        Public Property CommentaireAM() As String
            Get
                Return Me.commentaireAMField
            End Get
            Set
                ' CommentaireAM and CommentairePS are independent Strings; neither setter reads or
                ' changes the other, and each raises only its own name.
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
        ''' Each line object has its own subscriber list; a collection holding many line objects
        ''' needs one handler attached per instance.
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
    Partial Public Class LIGORTHOPHONISTE_EXECEPRESCR_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Mirrors LIGORTHOPTISTE_EXECEPRESCR_EXEC member for member; only its type name, and so
        ''' its XML type name, differs.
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
                ' Stores the text unchanged and then raises "Id". As in the other line classes,
                ' the xs:integer typing lives only in the serialization attribute.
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
        ''' Uses the same null-safe invoke; the sender passed to handlers is this
        ''' LIGORTHOPHONISTE_EXECEPRESCR_EXEC instance.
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
    Partial Public Class LIGPEDICURE_EXECEPRESCR_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The third copy of the line layout. Code that copies values between the three line
        ''' classes must do so property by property, since they have no common type to assign
        ''' through.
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
                ' Assignment and notification follow the same order as in every other setter:
                ' field first, then the event.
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
                ' Setting CommentairePS to Nothing stores Nothing and still raises the event; the
                ' element is then left out when serialized.
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Works the same guarded, synchronous invoke as in every class above; exceptions thrown by
        ''' handlers surface in the setter that called it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
