' Defines the data classes that XmlSerializer maps to and from the XML of identity results and
' beneficiary data, plus SAML 2.0 assertion and name identifier types. Each class keeps its values
' in private fields behind properties. Each setter stores the value and then calls the class's own
' RaisePropertyChanged helper, so listeners bound through INotifyPropertyChanged see every
' assignment. Resultat holds a CompteRendu report and an Individu. Individu holds an active
' IdentifiantNationalSante, a history array of them, and TIQ traits. Element order, optional dates
' and the choice between attribute and element are all fixed by serialization attributes, so
' editing them changes the XML that is read and written.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace ServiceICIR
    
    ''' <summary>
    ''' Holds one identifier record: an IdIndividu value, an OID string and an optional start and
    ''' end date. Individu uses this type for its active entry and for each history entry. The
    ''' XmlType namespace here is shared by the three classes after it, and it decides which XML
    ''' namespace the child elements are matched against. DebuggerStepThrough makes the debugger
    ''' step over these accessors instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
    Public Class IdentifiantNationalSante
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idIndividuField As Matricule1
        
        Private oIDField As String
        
        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so an unset start date holds Date.MinValue.
        ''' Only dateDebFieldSpecified records whether the value is meant to be present.
        ''' </summary>
        Private dateDebField As Date
        
        Private dateDebFieldSpecified As Boolean
        
        Private dateFinField As Date
        
        Private dateFinFieldSpecified As Boolean
        
        ''' <summary>
        ''' Order values 0 to 3 fix the element sequence IdIndividu, OID, DateDeb, DateFin.
        ''' XmlSerializer refuses a type where some elements carry Order and others do not, so any
        ''' element added here needs an Order too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdIndividu() As Matricule1
            Get
                Return Me.idIndividuField
            End Get
            Set
                Me.idIndividuField = value
                ' The event fires on every assignment, even when the new value equals the old one.
                Me.RaisePropertyChanged("IdIndividu")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property OID() As String
            Get
                Return Me.oIDField
            End Get
            Set
                Me.oIDField = value
                Me.RaisePropertyChanged("OID")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType date writes only the calendar day in year-month-day form, so any time of day in
        ''' the value is dropped on output and is not restored on reading.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=2)>  _
        Public Property DateDeb() As Date
            Get
                Return Me.dateDebField
            End Get
            Set
                Me.dateDebField = value
                Me.RaisePropertyChanged("DateDeb")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer treats a Boolean named after a member plus Specified as that member's
        ''' presence flag. DateDeb is written only when this flag is True, and on reading the flag
        ''' is set True when a DateDeb element is present. XmlIgnore keeps the flag itself out of
        ''' the XML. Setting DateDeb without also setting this leaves the date out of the output.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateDebSpecified() As Boolean
            Get
                Return Me.dateDebFieldSpecified
            End Get
            Set
                Me.dateDebFieldSpecified = value
                Me.RaisePropertyChanged("DateDebSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=3)>  _
        Public Property DateFin() As Date
            Get
                Return Me.dateFinField
            End Get
            Set
                Me.dateFinField = value
                Me.RaisePropertyChanged("DateFin")
            End Set
        End Property
        
        ''' <summary>
        ''' Same presence rule as DateDebSpecified, applied to DateFin. The two flags are
        ''' independent, so a start date can be sent without an end date, or the reverse.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateFinSpecified() As Boolean
            Get
                Return Me.dateFinFieldSpecified
            End Get
            Set
                Me.dateFinFieldSpecified = value
                Me.RaisePropertyChanged("DateFinSpecified")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter in the class calls this with its own property name. Listeners compare that
        ''' string against property names, so it must match the property exactly.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden field Visual Basic creates for the
            ' PropertyChanged event. Copying it to a local first means that if the last subscriber
            ' is removed on another thread between the check and the call, the copy still holds a
            ' delegate to invoke.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the field is Nothing, so the change is simply not reported.
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups one person's identity data: the active identifier, earlier identifiers and the TIQ
    ''' traits, written in that order. Resultat reaches it through its INDIVIDU property.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
    Public Class Individu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private iNSACTIFField As IdentifiantNationalSante
        
        ''' <summary>
        ''' Starts as Nothing until assigned or filled from XML, so code that walks the history must
        ''' check for Nothing before indexing.
        ''' </summary>
        Private iNSHISTOField() As IdentifiantNationalSante
        
        Private tIQField As TraitsDIdentite
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property INSACTIF() As IdentifiantNationalSante
            Get
                Return Me.iNSACTIFField
            End Get
            Set
                Me.iNSACTIFField = value
                Me.RaisePropertyChanged("INSACTIF")
            End Set
        End Property
        
        ''' <summary>
        ''' The element name is set on an array property with no XmlArray attribute, so the entries
        ''' are written as repeated INSHISTO elements directly inside Individu, with no wrapper. For
        ''' example, two history entries appear as two sibling INSHISTO elements after INSACTIF.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("INSHISTO", Order:=1)>  _
        Public Property INSHISTO() As IdentifiantNationalSante()
            Get
                Return Me.iNSHISTOField
            End Get
            Set
                Me.iNSHISTOField = value
                Me.RaisePropertyChanged("INSHISTO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property TIQ() As TraitsDIdentite
            Get
                Return Me.tIQField
            End Get
            Set
                Me.tIQField = value
                Me.RaisePropertyChanged("TIQ")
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
    ''' Carries a report as a code and a label, both plain strings. Nothing here checks their
    ''' content.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
    Public Class CompteRendu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codeCRField As String
        
        Private libelleCRField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CodeCR() As String
            Get
                Return Me.codeCRField
            End Get
            Set
                Me.codeCRField = value
                Me.RaisePropertyChanged("CodeCR")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property LibelleCR() As String
            Get
                Return Me.libelleCRField
            End Get
            Set
                Me.libelleCRField = value
                Me.RaisePropertyChanged("LibelleCR")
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
    ''' Pairs the report CR with the INDIVIDU data, and their Order values put CR first. Either one
    ''' can be Nothing. XmlSerializer leaves out an element whose reference is Nothing rather than
    ''' writing an empty element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat")>  _
    Public Class Resultat
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private cRField As CompteRendu
        
        Private iNDIVIDUField As Individu
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CR() As CompteRendu
            Get
                Return Me.cRField
            End Get
            Set
                Me.cRField = value
                Me.RaisePropertyChanged("CR")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property INDIVIDU() As Individu
            Get
                Return Me.iNDIVIDUField
            End Get
            Set
                Me.iNDIVIDUField = value
                Me.RaisePropertyChanged("INDIVIDU")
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
    ''' Holds an identifier split into NumIdentifiant, Cle and TypeMatricule. All three are strings,
    ''' so leading zeros and spacing pass through unchanged. Its XmlType namespace differs from the
    ''' one used by the result classes above, so Matricule elements are matched only within that
    ''' other namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiRecVit")>  _
    Public Class Matricule
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numIdentifiantField As String
        
        Private cleField As String
        
        Private typeMatriculeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NumIdentifiant() As String
            Get
                Return Me.numIdentifiantField
            End Get
            Set
                Me.numIdentifiantField = value
                Me.RaisePropertyChanged("NumIdentifiant")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Cle() As String
            Get
                Return Me.cleField
            End Get
            Set
                Me.cleField = value
                Me.RaisePropertyChanged("Cle")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property TypeMatricule() As String
            Get
                Return Me.typeMatriculeField
            End Get
            Set
                Me.typeMatriculeField = value
                Me.RaisePropertyChanged("TypeMatricule")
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
    ''' Describes a beneficiary by two Matricule values and birth details. It shares Matricule's
    ''' namespace. Each Matricule is written under the MatriculeIndividu or MatriculeOD element name
    ''' rather than under its class name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/INSiRecVit")>  _
    Public Class Beneficiaire
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private matriculeIndividuField As Matricule
        
        Private matriculeODField As Matricule
        
        Private nomNaissanceField As String
        
        ''' <summary>
        ''' The birth date is a String rather than a Date, so the serializer passes its text through
        ''' untouched and imposes or checks no date format. Any parsing is left to the code that
        ''' reads it.
        ''' </summary>
        Private dateNaissanceField As String
        
        ''' <summary>
        ''' Also a String, so any numeric meaning has to be parsed by the caller.
        ''' </summary>
        Private rangNaissanceField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property MatriculeIndividu() As Matricule
            Get
                Return Me.matriculeIndividuField
            End Get
            Set
                Me.matriculeIndividuField = value
                Me.RaisePropertyChanged("MatriculeIndividu")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property MatriculeOD() As Matricule
            Get
                Return Me.matriculeODField
            End Get
            Set
                Me.matriculeODField = value
                Me.RaisePropertyChanged("MatriculeOD")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property NomNaissance() As String
            Get
                Return Me.nomNaissanceField
            End Get
            Set
                Me.nomNaissanceField = value
                Me.RaisePropertyChanged("NomNaissance")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property DateNaissance() As String
            Get
                Return Me.dateNaissanceField
            End Get
            Set
                Me.dateNaissanceField = value
                Me.RaisePropertyChanged("DateNaissance")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property RangNaissance() As String
            Get
                Return Me.rangNaissanceField
            End Get
            Set
                Me.rangNaissanceField = value
                Me.RaisePropertyChanged("RangNaissance")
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
    ''' Maps a SAML 2.0 assertion. Issuer, Signature, Subject, Conditions, Advice and the statements
    ''' are written as child elements in that order. Version, ID and IssueInstant are written as
    ''' attributes on the assertion element itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>  _
    Public Class AssertionType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private issuerField As NameIDType
        
        Private signatureField As SignatureType
        
        Private subjectField As SubjectType
        
        Private conditionsField As ConditionsType
        
        Private adviceField As AdviceType
        
        Private itemsField() As StatementAbstractType
        
        Private versionField As String
        
        Private idField As String
        
        Private issueInstantField As Date
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Issuer() As NameIDType
            Get
                Return Me.issuerField
            End Get
            Set
                Me.issuerField = value
                Me.RaisePropertyChanged("Issuer")
            End Set
        End Property
        
        ''' <summary>
        ''' Overrides the class namespace with the XML digital signature namespace. A Signature
        ''' child in any other namespace is not bound to this property.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", Order:=1)>  _
        Public Property Signature() As SignatureType
            Get
                Return Me.signatureField
            End Get
            Set
                Me.signatureField = value
                Me.RaisePropertyChanged("Signature")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Subject() As SubjectType
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("Subject")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Conditions() As ConditionsType
            Get
                Return Me.conditionsField
            End Get
            Set
                Me.conditionsField = value
                Me.RaisePropertyChanged("Conditions")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Advice() As AdviceType
            Get
                Return Me.adviceField
            End Get
            Set
                Me.adviceField = value
                Me.RaisePropertyChanged("Advice")
            End Set
        End Property
        
        ''' <summary>
        ''' These four attributes form a choice that shares position 5. On reading, the element name
        ''' picks the class to create, so an AuthnStatement element becomes an AuthnStatementType.
        ''' On writing, each item's runtime type picks the element name. All statements sit in this
        ''' one array in document order, so a caller looking for one kind has to filter by type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("AttributeStatement", GetType(AttributeStatementType), Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute("AuthnStatement", GetType(AuthnStatementType), Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute("AuthzDecisionStatement", GetType(AuthzDecisionStatementType), Order:=5),  _
         System.Xml.Serialization.XmlElementAttribute("Statement", GetType(StatementAbstractType), Order:=5)>  _
        Public Property Items() As StatementAbstractType()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
                Me.RaisePropertyChanged("Items")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as a plain attribute. The text is kept exactly as given and its value is not
        ''' checked here.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
                Me.RaisePropertyChanged("Version")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType ID ties this attribute to the XML Schema ID type, which is an NCName. A value
        ''' that begins with a digit, for instance, does not fit that type.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="ID")>  _
        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        ''' <summary>
        ''' With no DataType, a Date attribute is written as a full dateTime, so the time of day is
        ''' kept. This differs from the date-only DateDeb and DateFin above.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property IssueInstant() As Date
            Get
                Return Me.issueInstantField
            End Get
            Set
                Me.issueInstantField = value
                Me.RaisePropertyChanged("IssueInstant")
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
    ''' Represents a SAML name identifier: four optional qualifier attributes plus the identifier
    ''' text itself. AssertionType uses this type for its Issuer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>  _
    Public Class NameIDType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private nameQualifierField As String
        
        Private sPNameQualifierField As String
        
        Private formatField As String
        
        Private sPProvidedIDField As String
        
        Private valueField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property NameQualifier() As String
            Get
                Return Me.nameQualifierField
            End Get
            Set
                Me.nameQualifierField = value
                Me.RaisePropertyChanged("NameQualifier")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SPNameQualifier() As String
            Get
                Return Me.sPNameQualifierField
            End Get
            Set
                Me.sPNameQualifierField = value
                Me.RaisePropertyChanged("SPNameQualifier")
            End Set
        End Property
        
        ''' <summary>
        ''' Declared as anyURI in the schema sense, but stored and returned as an ordinary string.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
        Public Property Format() As String
            Get
                Return Me.formatField
            End Get
            Set
                Me.formatField = value
                Me.RaisePropertyChanged("Format")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SPProvidedID() As String
            Get
                Return Me.sPProvidedIDField
            End Get
            Set
                Me.sPProvidedIDField = value
                Me.RaisePropertyChanged("SPProvidedID")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText places this string as the element's own text content, so the identifier sits
        ''' between the tags while the other four properties become attributes. An attribute
        ''' property left as Nothing is omitted from the element.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This helper works the same way as the one in each class above, so a listener subscribed
        ''' to a NameIDType sees each of its five properties by name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
