' Declares XML-serializable data classes that carry one exchange's values as nested elements.
' LOGICIEL, PATIENT_SE_CREEREPRESCR and the other classes each keep their values in private fields
' behind public properties. Each setter stores the value and then raises PropertyChanged with the
' property's name, so listeners hear every assignment. XmlSerializer writes and reads the elements
' in the sequence set by each property's Order, under the namespace named on the class.
' ARCREEREPRESCR_SE_ARCREEREPRESCR nests a PRESCRIPTION_AR_CREEREPRESCR and an array of
' ERREUR_AR_CREEREPRESCR, so one read yields the whole object graph. Value-type properties that
' may be absent are paired with an XmlIgnore'd Specified flag that decides whether the element is
' written.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Partial Public Class LOGICIEL
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the IDAM value, written as the first child element (Order 0); a Nothing reference
        ''' makes XmlSerializer leave the element out rather than write an empty one.
        ''' </summary>
        Private iDAMField As IdentiteStringRef
        
        ''' <summary>
        ''' Version, Instance and Nom are plain strings with no format check; whatever text is
        ''' assigned becomes the element's text, and Nothing omits the element.
        ''' </summary>
        Private versionField As String
        
        Private instanceField As String
        
        ''' <summary>
        ''' The four fields map to elements in Order 0 to 3; XmlSerializer rejects a type where only
        ''' some elements carry Order, so any property added here needs its own Order value after 3.
        ''' </summary>
        Private nomField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IDAM() As IdentiteStringRef
            Get
                Return Me.iDAMField
            End Get
            Set
                ' The field is assigned before the event fires, so a handler that reads IDAM back
                ' already sees the new value; there is no equality check, so assigning the same
                ' reference again still raises the event.
                Me.iDAMField = value
                Me.RaisePropertyChanged("IDAM")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
                Me.RaisePropertyChanged("Version")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Instance() As String
            Get
                Return Me.instanceField
            End Get
            Set
                Me.instanceField = value
                Me.RaisePropertyChanged("Instance")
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
        
        ''' <summary>
        ''' Listeners attach here; Visual Basic keeps the handler chain in the hidden
        ''' PropertyChangedEvent field that RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter in this class calls this method with its own property name, so the string
        ''' passed must match the property name exactly for binding listeners to react to it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied to a local first, so if another thread removes the last
            ' handler between the check and the call, the call still runs on the non-empty copy
            ' instead of failing on Nothing.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing, and the method returns without doing
            ' anything.
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_creereprescr")>  _
    Partial Public Class ERREUR_AR_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Code, Severite and Libelle are kept as raw strings from the XML; no value range is
        ''' enforced here, so any meaning of a code or severity has to be checked by the code that
        ''' reads it.
        ''' </summary>
        Private codeField As String
        
        Private severiteField As String
        
        Private libelleField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                ' As in every class here, the event fires after the store and fires even when the
                ' new text equals the old.
                Me.RaisePropertyChanged("Code")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Severite() As String
            Get
                Return Me.severiteField
            End Get
            Set
                Me.severiteField = value
                Me.RaisePropertyChanged("Severite")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Libelle() As String
            Get
                Return Me.libelleField
            End Get
            Set
                Me.libelleField = value
                Me.RaisePropertyChanged("Libelle")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same raise pattern as in LOGICIEL: take a local copy of the handler, skip the call when
        ''' nobody listens, and otherwise pass the sender and the property name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_creereprescr")>  _
    Partial Public Class PRESCRIPTION_AR_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Numero and Type are optional strings, written in Order 0 and then 1 and each left out
        ''' when Nothing.
        ''' </summary>
        Private numeroField As String
        
        Private typeField As String
        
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
        
        ''' <summary>
        ''' Raises PropertyChanged for Numero or Type through the same local-copy guard.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_creereprescr")>  _
    Partial Public Class ARCREEREPRESCR_SE_ARCREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Date is a value type and can never be Nothing, so the value alone cannot show whether a
        ''' timestamp was set; horodatageFieldSpecified carries that information.
        ''' </summary>
        Private horodatageField As Date
        
        ''' <summary>
        ''' Horodatage is written only when this flag is True; deserialization sets it to True when
        ''' the element is present and leaves it False otherwise.
        ''' </summary>
        Private horodatageFieldSpecified As Boolean
        
        ''' <summary>
        ''' EmpreinteAR travels as text in Order 1; its format is not checked in this class.
        ''' </summary>
        Private empreinteARField As String
        
        ''' <summary>
        ''' Nested object written as the PRESCRIPTION element in Order 2, with the child element
        ''' names of PRESCRIPTION_AR_CREEREPRESCR; Nothing omits it.
        ''' </summary>
        Private pRESCRIPTIONField As PRESCRIPTION_AR_CREEREPRESCR
        
        ''' <summary>
        ''' Because the ERREUR property uses XmlElement rather than XmlArray, each array item is
        ''' written as its own sibling ERREUR element with no wrapper; for example, two errors give
        ''' two consecutive ERREUR elements after PRESCRIPTION.
        ''' </summary>
        Private eRREURField() As ERREUR_AR_CREEREPRESCR
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Horodatage() As Date
            Get
                Return Me.horodatageField
            End Get
            Set
                ' Assigning Horodatage does not touch HorodatageSpecified, so callers must set
                ' both; a timestamp with the flag left False sends no Horodatage element at all.
                Me.horodatageField = value
                Me.RaisePropertyChanged("Horodatage")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HorodatageSpecified() As Boolean
            Get
                Return Me.horodatageFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML itself, yet setting it still raises
                ' PropertyChanged under the name HorodatageSpecified, separately from Horodatage.
                Me.horodatageFieldSpecified = value
                Me.RaisePropertyChanged("HorodatageSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EmpreinteAR() As String
            Get
                Return Me.empreinteARField
            End Get
            Set
                Me.empreinteARField = value
                Me.RaisePropertyChanged("EmpreinteAR")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property PRESCRIPTION() As PRESCRIPTION_AR_CREEREPRESCR
            Get
                Return Me.pRESCRIPTIONField
            End Get
            Set
                Me.pRESCRIPTIONField = value
                Me.RaisePropertyChanged("PRESCRIPTION")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ERREUR", Order:=3)>  _
        Public Property ERREUR() As ERREUR_AR_CREEREPRESCR()
            Get
                ' When the XML holds no ERREUR element, code reading this property should allow
                ' for Nothing as well as an empty array.
                Return Me.eRREURField
            End Get
            Set
                ' Only the array reference is stored, so changing items inside the array later
                ' raises no PropertyChanged; only assigning a different array does.
                Me.eRREURField = value
                Me.RaisePropertyChanged("ERREUR")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Notifies listeners for any property of this class, the HorodatageSpecified flag
        ''' included.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:creerepresc")>  _
    Partial Public Class EXECUTANT_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nom is the only element of EXECUTANT_SE_CREEREPRESCR; when it is Nothing, a non-Nothing
        ''' instance serializes to an element with no children.
        ''' </summary>
        Private nomField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                Me.nomField = value
                Me.RaisePropertyChanged("Nom")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same local-copy guard as the other classes, here serving only Nom.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:creerepresc")>  _
    Partial Public Class PRESCRIPTEUR_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Specialite is the sole element of PRESCRIPTEUR_SE_CREEREPRESCR and is kept as unchecked
        ''' text.
        ''' </summary>
        Private specialiteField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Specialite() As String
            Get
                Return Me.specialiteField
            End Get
            Set
                Me.specialiteField = value
                Me.RaisePropertyChanged("Specialite")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises PropertyChanged for Specialite using the same pattern.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:creerepresc")>  _
    Partial Public Class PATIENT_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Prenom and DateNai are strings; DateNai is not parsed as a date here, so its text
        ''' reaches the XML exactly as assigned.
        ''' </summary>
        Private prenomField As String
        
        Private dateNaiField As String
        
        ''' <summary>
        ''' Poids is a Decimal, so XmlSerializer writes it in culture-independent form, for example
        ''' 72.5 with a dot even under a culture that uses a comma.
        ''' </summary>
        Private poidsField As Decimal
        
        ''' <summary>
        ''' Poids is written only when this flag is True; for example, Poids = 72.5 with
        ''' PoidsSpecified False produces no Poids element, and a document without Poids reads back
        ''' as Poids 0 with the flag False.
        ''' </summary>
        Private poidsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Taille is declared with XML DataType integer but held as a String, so a number such as
        ''' 175 has to be assigned as the text "175".
        ''' </summary>
        Private tailleField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Poids() As Decimal
            Get
                Return Me.poidsField
            End Get
            Set
                ' Setting Poids leaves PoidsSpecified unchanged, so both must be assigned for the
                ' weight to be sent.
                Me.poidsField = value
                Me.RaisePropertyChanged("Poids")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PoidsSpecified() As Boolean
            Get
                Return Me.poidsFieldSpecified
            End Get
            Set
                Me.poidsFieldSpecified = value
                ' The flag raises its own notification name, distinct from Poids, so listeners
                ' watching one do not hear the other.
                Me.RaisePropertyChanged("PoidsSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property Taille() As String
            Get
                Return Me.tailleField
            End Get
            Set
                Me.tailleField = value
                Me.RaisePropertyChanged("Taille")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises PropertyChanged for every property of PATIENT_SE_CREEREPRESCR, flag included,
        ''' through the local-copy guard.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Partial Public Class LIGORTHOPTISTE_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NumLigne is an integer in the schema but stored as a String, like Taille; it comes
        ''' first, in Order 0.
        ''' </summary>
        Private numLigneField As String
        
        ''' <summary>
        ''' Detail is free text in Order 1, omitted when Nothing.
        ''' </summary>
        Private detailField As String
        
        ''' <summary>
        ''' Each Boolean below is paired with a Specified flag: False with its flag False means the
        ''' element is absent, while False with its flag True writes an explicit false.
        ''' </summary>
        Private estEnRapportALDField As Boolean
        
        Private estEnRapportALDFieldSpecified As Boolean
        
        ''' <summary>
        ''' EstEnRapportAccident follows the same pairing, in Order 3.
        ''' </summary>
        Private estEnRapportAccidentField As Boolean
        
        Private estEnRapportAccidentFieldSpecified As Boolean
        
        ''' <summary>
        ''' EstEnRapportPrev, in Order 4, likewise needs its flag set to be written.
        ''' </summary>
        Private estEnRapportPrevField As Boolean
        
        Private estEnRapportPrevFieldSpecified As Boolean
        
        ''' <summary>
        ''' EstNonRemb, in Order 5, follows the same rule: its value alone never reaches the XML.
        ''' </summary>
        Private estNonRembField As Boolean
        
        Private estNonRembFieldSpecified As Boolean
        
        ''' <summary>
        ''' EstHN follows the same pairing; setting EstHN = True without EstHNSpecified = True sends
        ''' nothing for it.
        ''' </summary>
        Private estHNField As Boolean
        
        Private estHNFieldSpecified As Boolean
        
        ''' <summary>
        ''' DCM is the last element (Order 7), after all the Boolean elements, and is omitted when
        ''' Nothing.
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
                ' Stores the value only; the matching Specified flag has to be set separately for
                ' the value to reach the XML.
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
                ' Flag setters raise their own property name, so a listener watching
                ' EstEnRapportALD does not hear a change to EstEnRapportALDSpecified.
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
                ' After deserialization, a missing EstNonRemb element leaves this field False and
                ' its flag False, so read the flag before trusting the value.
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
                ' As with the other Boolean elements, the event fires even when True is assigned
                ' over True.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises PropertyChanged for every property of this class, flags included, with the same
        ''' local-copy guard as the other classes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
