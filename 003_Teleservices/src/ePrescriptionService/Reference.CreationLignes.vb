' Defines four XML-serializable prescription line types in the urn:ir:e_prescr namespace. Each is
' a flat set of properties that XmlSerializer writes as child elements in the sequence set by
' their Order values. The orthophoniste, pedicure and infirmier line types carry the same eight
' elements in the same order. The bio line type inserts NbRenouv at position 2, so every later
' element moves down one place. Each of the five Boolean elements is paired with an XmlIgnore'd
' Specified flag that decides whether the element is written, and every setter stores its value
' before calling RaisePropertyChanged so bound listeners see each assignment.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGORTHOPHONISTE_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Held as a String while the XmlElement attribute declares it xs:integer, so nothing in
        ''' this class checks that the text is numeric; the caller must supply an integer literal
        ''' such as "1".
        ''' </summary>
        Private numLigneField As String
        
        ''' <summary>
        ''' Free text for the Detail element; when left as Nothing the element is left out of the
        ''' output, because it is not marked nullable.
        ''' </summary>
        Private detailField As String
        
        ''' <summary>
        ''' A Boolean defaults to False, so this field alone cannot tell an explicit "no" from a
        ''' value never set; the paired Specified field carries that difference.
        ''' </summary>
        Private estEnRapportALDField As Boolean
        
        ''' <summary>
        ''' Only affects serialization: while False, XmlSerializer skips the EstEnRapportALD element
        ''' whatever estEnRapportALDField holds, and reading a document that contains the element
        ''' sets it to True.
        ''' </summary>
        Private estEnRapportALDFieldSpecified As Boolean
        
        ''' <summary>
        ''' Read back as False both when the element said false and when it was absent; check
        ''' EstEnRapportAccidentSpecified to tell the two apart.
        ''' </summary>
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        ''' <summary>
        ''' Last element of this type (Order 7); like Detail it is plain text with no length or
        ''' format check here, and Nothing omits it.
        ''' </summary>
        Private dCMField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set
                ' Stored before the notification below, so a handler that reads NumLigne during
                ' PropertyChanged already sees the new value.
                Me.numLigneField = value
                ' Fires on every assignment, even when the same value is assigned again, because
                ' the setter does not compare old and new.
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set
                ' Assigning the value leaves EstEnRapportALDSpecified untouched; for True or False
                ' to reach the XML, the caller must also set that flag to True.
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set
                ' This flag raises its own notification, separate from the value's, so a caller
                ' that sets both sees two PropertyChanged events.
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set
                ' Setting EstNonRemb to True with EstNonRembSpecified still False writes nothing,
                ' so the receiver sees no EstNonRemb element at all.
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        ''' Handlers get the changed property's name through PropertyChangedEventArgs; with no
        ''' handler attached, RaisePropertyChanged does nothing.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden delegate field VB creates for the event; copying
            ' it to a local first means a handler removed on another thread between the test and
            ' the call cannot make the call go through Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously inside the setter, so an exception from a handler
                ' propagates out of the property assignment after the field has already been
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGPEDICURE_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same element layout as the orthophoniste line type; NumLigne comes first at Order 0 and
        ''' is text that must read as an integer.
        ''' </summary>
        Private numLigneField As String
        
        Private detailField As String
        
        Private estEnRapportALDField As Boolean
        
        ''' <summary>
        ''' Worked case: with EstEnRapportALD False and this flag True, an explicit false element is
        ''' written; with this flag False, no EstEnRapportALD element appears, whatever the value.
        ''' </summary>
        Private estEnRapportALDFieldSpecified As Boolean
        
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        ''' <summary>
        ''' Paired with estNonRembFieldSpecified below; deserializing a document without EstNonRemb
        ''' leaves both False.
        ''' </summary>
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written last at Order 7; when Nothing, the element is dropped and the output ends after
        ''' the last Specified Boolean.
        ''' </summary>
        Private dCMField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Detail() As String
            Get
                Return Me.detailField
            End Get
            Set
                ' Replacing Detail raises one PropertyChanged("Detail"); no other property is
                ' touched or notified.
                Me.detailField = value
                Me.RaisePropertyChanged("Detail")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set
                ' Order 4 writes EstEnRapportPrev after EstEnRapportAccident and before
                ' EstNonRemb, in the same place as in the orthophoniste and infirmier line types.
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportPrevSpecified() As Boolean
            Get
                Return Me.estEnRapportPrevFieldSpecified
            End Get
            Set
                ' Clearing this flag to False hides EstEnRapportPrev from the output without
                ' resetting the stored value, so setting it True again writes the earlier value.
                Me.estEnRapportPrevFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportPrevSpecified")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        ''' Separate event per instance; a handler attached to one line object is not notified of
        ''' changes on another.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate to a local is what keeps the Nothing test and the call below
            ' consistent if handlers change concurrently.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGINFIRMIER_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Infirmier line type, same eight elements and Order values as the two types above;
        ''' NumLigne text must be an integer literal for the xs:integer element.
        ''' </summary>
        Private numLigneField As String
        
        Private detailField As String
        
        Private estEnRapportALDField As Boolean
        
        ''' <summary>
        ''' When a document containing EstEnRapportALD is read, XmlSerializer sets this to True as
        ''' well as storing the value; absent elements leave it False.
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
        ''' Nothing omits the DCM element; an empty string is different and still writes an empty
        ''' DCM element.
        ''' </summary>
        Private dCMField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property NumLigne() As String
            Get
                Return Me.numLigneField
            End Get
            Set
                ' Any string is accepted here, including Nothing, which later simply omits
                ' NumLigne from the output.
                Me.numLigneField = value
                Me.RaisePropertyChanged("NumLigne")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EstEnRapportALD() As Boolean
            Get
                Return Me.estEnRapportALDField
            End Get
            Set
                ' Setter order is store then notify; swapping the two would let handlers read the
                ' previous value.
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property EstNonRemb() As Boolean
            Get
                Return Me.estNonRembField
            End Get
            Set
                ' Assigning EstNonRemb does not mark it specified; XmlSerializer consults
                ' EstNonRembSpecified alone when deciding to write it.
                Me.estNonRembField = value
                Me.RaisePropertyChanged("EstNonRemb")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstHNSpecified() As Boolean
            Get
                Return Me.estHNFieldSpecified
            End Get
            Set
                ' Raises PropertyChanged("EstHNSpecified"), a name distinct from "EstHN", so
                ' listeners bound only to EstHN are not told when the flag changes.
                Me.estHNFieldSpecified = value
                Me.RaisePropertyChanged("EstHNSpecified")
            End Set
        End Property
        
        '''<remarks/>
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
        ''' Implements INotifyPropertyChanged so instances can be data-bound; the event is not part
        ''' of the XML, and XmlSerializer writes only public properties.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same local-copy pattern as the other line types, so none of the four classes can
            ' invoke a delegate that became Nothing after the check.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class LIGBIO_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Bio line type; same NumLigne and Detail at Orders 0 and 1, then the extra NbRenouv
        ''' element before the Booleans.
        ''' </summary>
        Private numLigneField As String
        
        Private detailField As String
        
        ''' <summary>
        ''' Only this line type has NbRenouv; held as a String but declared xs:integer, and with no
        ''' Specified flag it is written whenever it is not Nothing.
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
        
        Private dCMField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property NbRenouv() As String
            Get
                ' Returns the text as stored, for example "2"; no numeric conversion happens here.
                Return Me.nbRenouvField
            End Get
            Set
                ' No range or sign check: any string, including negative or non-numeric text, is
                ' stored and later emitted as given.
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property EstEnRapportALD() As Boolean
            Get
                ' Order 3 here, not 2 as in the other three types, because NbRenouv takes Order 2;
                ' e.g. the element sequence is NumLigne, Detail, NbRenouv, EstEnRapportALD, and so
                ' on.
                Return Me.estEnRapportALDField
            End Get
            Set
                Me.estEnRapportALDField = value
                Me.RaisePropertyChanged("EstEnRapportALD")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EstEnRapportALDSpecified() As Boolean
            Get
                ' Same rule as the other types: while False the EstEnRapportALD element is omitted
                ' even if the value is True.
                Return Me.estEnRapportALDFieldSpecified
            End Get
            Set
                Me.estEnRapportALDFieldSpecified = value
                Me.RaisePropertyChanged("EstEnRapportALDSpecified")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property EstEnRapportPrev() As Boolean
            Get
                Return Me.estEnRapportPrevField
            End Get
            Set
                ' Order 5 in this type; both this value and its Specified flag must be set for the
                ' element to appear.
                Me.estEnRapportPrevField = value
                Me.RaisePropertyChanged("EstEnRapportPrev")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property EstHN() As Boolean
            Get
                Return Me.estHNField
            End Get
            Set
                ' Order 7 for EstHN here against 6 in the other line types, one higher because of
                ' the inserted NbRenouv.
                Me.estHNField = value
                Me.RaisePropertyChanged("EstHN")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property DCM() As String
            Get
                ' DCM is the last element at Order 8, the highest Order in the file because of the
                ' extra element.
                Return Me.dCMField
            End Get
            Set
                Me.dCMField = value
                Me.RaisePropertyChanged("DCM")
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers attached here fire for all fourteen properties of the bio line, NbRenouv
        ''' included.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Reads the VB-generated backing delegate once so the test below and the call use the
            ' same handler list.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Sends the instance as sender and the property name as given by the setter, so
                ' the name string must match the property exactly for binding to react.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
