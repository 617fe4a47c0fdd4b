' Defines the XML shapes for a prescription-creation request and the reply messages for the
' consult and search operations. The request tree runs SE_CREEREPRESCR_SE_CREEREPRESCR →
' PRESCRIPTION_SE_CREEREPRESCR array → CONTENUEPRESCRIPTION, whose eight typed line arrays hold
' the actual lines. Those request classes store state in private fields behind properties whose
' setters raise PropertyChanged, and XmlSerializer reads and writes them through those properties
' in the Order each one declares. The two response classes are WCF message contracts with plain
' public fields that the service stack fills by position inside a named wrapper element, with no
' change notification.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    ''' <summary>
    ''' Holds the lines of one prescription, grouped by kind; its XML type sits in the
    ''' urn:ir:e_prescr namespace, unlike the urn:ir:creerepresc namespace used by the classes that
    ''' contain it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr")>  _
    Public Class CONTENUEPRESCRIPTION
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each of the eight arrays below starts as Nothing; the serializer writes no element for a
        ''' Nothing array, so a prescription may carry any mix of line kinds, including none.
        ''' </summary>
        Private lIGMEDICAMENTEUXField() As LIGMEDICAMENTEUX_SE_CREEREPRESCR
        
        Private lIGDISPOSITIFMEDICALField() As LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR
        
        Private lIGKINEField() As LIGKINE_SE_CREEREPRESCR
        
        Private lIGBIOField() As LIGBIO_SE_CREEREPRESCR
        
        Private lIGINFIRMIERField() As LIGINFIRMIER_SE_CREEREPRESCR
        
        Private lIGPEDICUREField() As LIGPEDICURE_SE_CREEREPRESCR
        
        Private lIGORTHOPHONISTEField() As LIGORTHOPHONISTE_SE_CREEREPRESCR
        
        Private lIGORTHOPTISTEField() As LIGORTHOPTISTE_SE_CREEREPRESCR
        
        ''' <summary>
        ''' The element name given here with no wrapper makes each array item a repeated
        ''' LIGMEDICAMENTEUX sibling; Order 0 to 7 fixes the sequence of the groups, so renumbering
        ''' changes the XML that is produced and the XML that is accepted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("LIGMEDICAMENTEUX", Order:=0)>  _
        Public Property LIGMEDICAMENTEUX() As LIGMEDICAMENTEUX_SE_CREEREPRESCR()
            Get
                Return Me.lIGMEDICAMENTEUXField
            End Get
            Set
                Me.lIGMEDICAMENTEUXField = value
                ' The event fires on every assignment, even when the same array reference is set
                ' again; replacing an item inside the array raises nothing, because only the
                ' reference change passes through this setter.
                Me.RaisePropertyChanged("LIGMEDICAMENTEUX")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("LIGDISPOSITIFMEDICAL", Order:=1)>  _
        Public Property LIGDISPOSITIFMEDICAL() As LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR()
            Get
                Return Me.lIGDISPOSITIFMEDICALField
            End Get
            Set
                Me.lIGDISPOSITIFMEDICALField = value
                Me.RaisePropertyChanged("LIGDISPOSITIFMEDICAL")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("LIGKINE", Order:=2)>  _
        Public Property LIGKINE() As LIGKINE_SE_CREEREPRESCR()
            Get
                Return Me.lIGKINEField
            End Get
            Set
                Me.lIGKINEField = value
                Me.RaisePropertyChanged("LIGKINE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("LIGBIO", Order:=3)>  _
        Public Property LIGBIO() As LIGBIO_SE_CREEREPRESCR()
            Get
                Return Me.lIGBIOField
            End Get
            Set
                Me.lIGBIOField = value
                Me.RaisePropertyChanged("LIGBIO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("LIGINFIRMIER", Order:=4)>  _
        Public Property LIGINFIRMIER() As LIGINFIRMIER_SE_CREEREPRESCR()
            Get
                Return Me.lIGINFIRMIERField
            End Get
            Set
                Me.lIGINFIRMIERField = value
                Me.RaisePropertyChanged("LIGINFIRMIER")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("LIGPEDICURE", Order:=5)>  _
        Public Property LIGPEDICURE() As LIGPEDICURE_SE_CREEREPRESCR()
            Get
                Return Me.lIGPEDICUREField
            End Get
            Set
                Me.lIGPEDICUREField = value
                Me.RaisePropertyChanged("LIGPEDICURE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("LIGORTHOPHONISTE", Order:=6)>  _
        Public Property LIGORTHOPHONISTE() As LIGORTHOPHONISTE_SE_CREEREPRESCR()
            Get
                Return Me.lIGORTHOPHONISTEField
            End Get
            Set
                Me.lIGORTHOPHONISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPHONISTE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("LIGORTHOPTISTE", Order:=7)>  _
        Public Property LIGORTHOPTISTE() As LIGORTHOPTISTE_SE_CREEREPRESCR()
            Get
                Return Me.lIGORTHOPTISTEField
            End Get
            Set
                Me.lIGORTHOPTISTEField = value
                Me.RaisePropertyChanged("LIGORTHOPTISTE")
            End Set
        End Property
        
        ''' <summary>
        ''' The field-like event declaration gives this class a hidden PropertyChangedEvent delegate
        ''' field, which RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The setters here pass their own property name as a literal string, so renaming a
        ''' property without changing its literal would make listeners receive the old name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate to a local first means a listener that unsubscribes from
            ' another thread between the test and the call cannot leave this method invoking
            ' Nothing.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' When no one has subscribed, the delegate is Nothing and the method does nothing, so
            ' setting properties on an object with no listeners costs only the field write.
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Represents one prescription header plus its content; the request class holds these in an
    ''' array, so one request can carry several of them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:creerepresc")>  _
    Public Class PRESCRIPTION_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numeroField As String
        
        ''' <summary>
        ''' Date, Consentement, Domicile and Urgence are value types that cannot be Nothing, so each
        ''' pairs with a Specified flag that tells XmlSerializer whether the element is present at
        ''' all.
        ''' </summary>
        Private dateField As Date
        
        ''' <summary>
        ''' XmlSerializer writes the Date element only while this flag is True, and sets it to True
        ''' when it reads a Date element; assigning Date alone leaves the flag False, so the date
        ''' would be silently dropped from the output.
        ''' </summary>
        Private dateFieldSpecified As Boolean
        
        Private typeField As String
        
        ''' <summary>
        ''' The count is kept as a String even though the XML type is integer, so the value is
        ''' carried as text and is not range-limited by a .NET integer type.
        ''' </summary>
        Private nbLignesField As String
        
        Private consentementField As Boolean
        
        Private consentementFieldSpecified As Boolean
        
        Private domicileField As Boolean
        
        Private domicileFieldSpecified As Boolean
        
        Private urgenceField As Boolean
        
        Private urgenceFieldSpecified As Boolean
        
        Private sousTypeField As String
        
        ''' <summary>
        ''' The property that exposes this field keeps the element name CONTENUPRESCRIPTION while
        ''' its type is CONTENUEPRESCRIPTION; the XML uses the property name, so the two spellings
        ''' must stay as they are.
        ''' </summary>
        Private cONTENUPRESCRIPTIONField As CONTENUEPRESCRIPTION
        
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
        ''' XmlIgnore keeps this flag out of the XML itself; XmlSerializer only reads it to decide
        ''' whether to write the Date element.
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                Me.RaisePropertyChanged("Type")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType integer makes the serializer write this string as an xs:integer element; for
        ''' example, NbLignes = "3" produces an NbLignes element containing 3.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property NbLignes() As String
            Get
                Return Me.nbLignesField
            End Get
            Set
                Me.nbLignesField = value
                Me.RaisePropertyChanged("NbLignes")
            End Set
        End Property
        
        ''' <summary>
        ''' With ConsentementSpecified False the element is left out entirely, which is different
        ''' from writing False; for example, Consentement = False with ConsentementSpecified = True
        ''' writes the element with the value false.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Consentement() As Boolean
            Get
                Return Me.consentementField
            End Get
            Set
                Me.consentementField = value
                Me.RaisePropertyChanged("Consentement")
            End Set
        End Property
        
        ''' <summary>
        ''' The Domicile and Urgence pairs that follow work the same way, so a caller must set both
        ''' the value and its flag for the element to appear.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ConsentementSpecified() As Boolean
            Get
                Return Me.consentementFieldSpecified
            End Get
            Set
                Me.consentementFieldSpecified = value
                Me.RaisePropertyChanged("ConsentementSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Domicile() As Boolean
            Get
                Return Me.domicileField
            End Get
            Set
                Me.domicileField = value
                Me.RaisePropertyChanged("Domicile")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DomicileSpecified() As Boolean
            Get
                Return Me.domicileFieldSpecified
            End Get
            Set
                Me.domicileFieldSpecified = value
                Me.RaisePropertyChanged("DomicileSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Urgence() As Boolean
            Get
                Return Me.urgenceField
            End Get
            Set
                Me.urgenceField = value
                Me.RaisePropertyChanged("Urgence")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property UrgenceSpecified() As Boolean
            Get
                Return Me.urgenceFieldSpecified
            End Get
            Set
                Me.urgenceFieldSpecified = value
                Me.RaisePropertyChanged("UrgenceSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property SousType() As String
            Get
                Return Me.sousTypeField
            End Get
            Set
                Me.sousTypeField = value
                Me.RaisePropertyChanged("SousType")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property CONTENUPRESCRIPTION() As CONTENUEPRESCRIPTION
            Get
                Return Me.cONTENUPRESCRIPTIONField
            End Get
            Set
                Me.cONTENUPRESCRIPTIONField = value
                Me.RaisePropertyChanged("CONTENUPRESCRIPTION")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Root of the creation request: version, prescriptions, then the patient, prescriber and
    ''' executor blocks, serialized in Order 0 to 4, which is the sequence the receiving schema
    ''' sees.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:creerepresc")>  _
    Public Class SE_CREEREPRESCR_SE_CREEREPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private versionNormeField As String
        
        ''' <summary>
        ''' One request may hold several prescriptions; each one becomes a repeated PRESCRIPTION
        ''' element directly under the root, and a Nothing array writes none.
        ''' </summary>
        Private pRESCRIPTIONField() As PRESCRIPTION_SE_CREEREPRESCR
        
        Private pATIENTField As PATIENT_SE_CREEREPRESCR
        
        Private pRESCRIPTEURField As PRESCRIPTEUR_SE_CREEREPRESCR
        
        Private eXECUTANTField As EXECUTANT_SE_CREEREPRESCR
        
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
        ''' Unlike VersionNorme, this element name is given explicitly, and without it the array
        ''' items would still be named after the property, so the name must match the property if
        ''' either one is renamed.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("PRESCRIPTION", Order:=1)>  _
        Public Property PRESCRIPTION() As PRESCRIPTION_SE_CREEREPRESCR()
            Get
                Return Me.pRESCRIPTIONField
            End Get
            Set
                Me.pRESCRIPTIONField = value
                Me.RaisePropertyChanged("PRESCRIPTION")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property PATIENT() As PATIENT_SE_CREEREPRESCR
            Get
                Return Me.pATIENTField
            End Get
            Set
                Me.pATIENTField = value
                Me.RaisePropertyChanged("PATIENT")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property PRESCRIPTEUR() As PRESCRIPTEUR_SE_CREEREPRESCR
            Get
                Return Me.pRESCRIPTEURField
            End Get
            Set
                Me.pRESCRIPTEURField = value
                Me.RaisePropertyChanged("PRESCRIPTEUR")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EXECUTANT() As EXECUTANT_SE_CREEREPRESCR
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
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to the consult call; IsWrapped True makes WCF read the body as a single
    ''' SE_ARCONSEPRESCR element in urn:ir:se_ar_conseprescr, whose children are the members below
    ''' in the urn:ir:ar_conseprescr namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SE_ARCONSEPRESCR", WrapperNamespace:="urn:ir:se_ar_conseprescr", IsWrapped:=true)>  _
    Public Class consulterEPrescriptionResponse
        
        ''' <summary>
        ''' Both attributes carry the same namespace, so the WCF body member and the XmlSerializer
        ''' element agree on the namespace this child element uses.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_conseprescr", Order:=0)>  _
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:ar_conseprescr")>  _
        Public Horodatage As Date
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_conseprescr", Order:=1)>  _
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:ar_conseprescr")>  _
        Public INFOPRESCRIPTION As INFOPRESCRIPTION_SE_ARCONSEPRESCR
        
        ''' <summary>
        ''' INFOMODIFICATION, INFOEXECUTION and ERREUR are arrays bound to repeated elements of
        ''' those names, so a reply can carry zero or more of each, and with none present the array
        ''' is left as Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_conseprescr", Order:=2)>  _
        <System.Xml.Serialization.XmlElementAttribute("INFOMODIFICATION", [Namespace]:="urn:ir:ar_conseprescr")>  _
        Public INFOMODIFICATION() As INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_conseprescr", Order:=3)>  _
        <System.Xml.Serialization.XmlElementAttribute("INFOEXECUTION", [Namespace]:="urn:ir:ar_conseprescr")>  _
        Public INFOEXECUTION() As INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC
        
        ''' <summary>
        ''' Errors travel in the same reply as the data, so a caller has to inspect this array as
        ''' well as INFOPRESCRIPTION to tell a successful consult from a failed one.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_conseprescr", Order:=4)>  _
        <System.Xml.Serialization.XmlElementAttribute("ERREUR", [Namespace]:="urn:ir:ar_conseprescr")>  _
        Public ERREUR() As ERREUR_SE_ARCONSEPRESCR
        
        ''' <summary>
        ''' The parameterless constructor leaves every member at its default, which lets the service
        ''' stack create the object and then fill its members from the message.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns each body member from the parameter of the same name, in the same order as the
        ''' Order values above; the arrays are stored by reference, not copied.
        ''' </summary>
        Public Sub New(ByVal Horodatage As Date, ByVal INFOPRESCRIPTION As INFOPRESCRIPTION_SE_ARCONSEPRESCR, ByVal INFOMODIFICATION() As INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF, ByVal INFOEXECUTION() As INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC, ByVal ERREUR() As ERREUR_SE_ARCONSEPRESCR)
            MyBase.New
            Me.Horodatage = Horodatage
            Me.INFOPRESCRIPTION = INFOPRESCRIPTION
            Me.INFOMODIFICATION = INFOMODIFICATION
            Me.INFOEXECUTION = INFOEXECUTION
            Me.ERREUR = ERREUR
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to the search call, wrapped in SE_ARRECHEPRESCR in urn:ir:se_ar_recheprescr; its
    ''' members use urn:ir:ar_recheprescr, and their declared Order fixes the sequence the reply
    ''' must follow.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SE_ARRECHEPRESCR", WrapperNamespace:="urn:ir:se_ar_recheprescr", IsWrapped:=true)>  _
    Public Class rechercherEPrescriptionResponse
        
        ''' <summary>
        ''' As a Date value, Horodatage cannot be Nothing; when the reply carries no such element it
        ''' keeps the default value given by the constructor.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_recheprescr", Order:=0)>  _
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:ar_recheprescr")>  _
        Public Horodatage As Date
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_recheprescr", Order:=1)>  _
        <System.Xml.Serialization.XmlElementAttribute("ERREUR", [Namespace]:="urn:ir:ar_recheprescr")>  _
        Public ERREUR() As ERREUR_SE_ARRECHEPRESCR
        
        ''' <summary>
        ''' Each matching prescription becomes one repeated ARRECHEPRESCR element; the field shares
        ''' its type's name, so in code the field name hides the type inside this class.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:ar_recheprescr", Order:=2)>  _
        <System.Xml.Serialization.XmlElementAttribute("ARRECHEPRESCR", [Namespace]:="urn:ir:ar_recheprescr")>  _
        Public ARRECHEPRESCR() As ARRECHEPRESCR
        
        ''' <summary>
        ''' Needed so the service stack can construct an empty reply before reading the message body
        ''' into its fields.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Sets all three members in Order sequence; passing Nothing for either array leaves the
        ''' corresponding elements absent rather than empty.
        ''' </summary>
        Public Sub New(ByVal Horodatage As Date, ByVal ERREUR() As ERREUR_SE_ARRECHEPRESCR, ByVal ARRECHEPRESCR() As ARRECHEPRESCR)
            MyBase.New
            Me.Horodatage = Horodatage
            Me.ERREUR = ERREUR
            Me.ARRECHEPRESCR = ARRECHEPRESCR
        End Sub
    End Class
    
End Namespace
