' Defines the data shapes that XmlSerializer reads and writes for an information result and a
' parallel request-side beneficiary. In the result, SI_INFOMT_SI_INFOMT carries a timestamp, a
' Message_SI_INFOMT (code and label) and a Beneficiaire_SI_INFOMT. That beneficiary in turn nests
' two Matricule_SI_INFOMT identifiers, birth data as text, a Couverture_SI_INFOMT and a
' MedecinTraitant_SI_INFOMT. The _SI_REQMT classes repeat the beneficiary, identifier and coverage
' shapes without the doctor block. Every class is a passive holder: each setter stores the value
' as given and then raises PropertyChanged with the property's name. No class validates, converts
' or copies anything, and element order on the wire is fixed by the Order argument on each
' property.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace ServiceDMT
    
    ''' <summary>
    ''' Holds the doctor block nested under Beneficiaire_SI_INFOMT.IMT, written as Identifiant
    ''' elements first, then NomUsage, Prenom, Telecom and Adresse following Order 0 to 4.
    ''' XmlSerializer requires Order on every serialized member once one member uses it, so any
    ''' property added here needs its own Order value or serializer construction fails. Its XmlType
    ''' namespace, urn:siram:beneficiaire, also qualifies its child elements, even though it sits
    ''' under the urn:ir:si_infomt root.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class MedecinTraitant_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The setter keeps the caller's array reference itself, so replacing an item inside that
        ''' array later changes this object without raising PropertyChanged.
        ''' </summary>
        Private identifiantField() As IdentiteStringRef_SI_INFOMT
        
        Private nomUsageField As String
        
        Private prenomField As String
        
        ''' <summary>
        ''' Telecom and Adresse hold object references, and edits made inside those objects are not
        ''' reported by this class; only assigning a new reference raises the event.
        ''' </summary>
        Private telecomField As Telecommunication_SI_INFOMT
        
        Private adresseField As Adresse_SI_INFOMT
        
        ''' <summary>
        ''' XmlElement on an array makes each item its own repeated Identifiant sibling with no
        ''' wrapping element. A Nothing array writes no Identifiant element at all, and on reading
        ''' the serializer builds a new array and assigns it once through this setter.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Identifiant", Order:=0)>  _
        Public Property Identifiant() As IdentiteStringRef_SI_INFOMT()
            Get
                Return Me.identifiantField
            End Get
            Set
                Me.identifiantField = value
                ' Fires after the field is written, so a handler that reads Identifiant already
                ' sees the new array; it fires on every assignment, including one that assigns the
                ' same reference again.
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        ''' <summary>
        ''' Without an explicit name the element is called NomUsage, after the property, so renaming
        ''' the property changes the XML element name too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NomUsage() As String
            Get
                Return Me.nomUsageField
            End Get
            Set
                Me.nomUsageField = value
                Me.RaisePropertyChanged("NomUsage")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Prenom() As String
            Get
                Return Me.prenomField
            End Get
            Set
                Me.prenomField = value
                Me.RaisePropertyChanged("Prenom")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Telecom() As Telecommunication_SI_INFOMT
            Get
                Return Me.telecomField
            End Get
            Set
                Me.telecomField = value
                Me.RaisePropertyChanged("Telecom")
            End Set
        End Property
        
        ''' <summary>
        ''' Adresse is the last element in the sequence; a Nothing value is simply omitted from the
        ''' output rather than written as an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Adresse() As Adresse_SI_INFOMT
            Get
                Return Me.adresseField
            End Get
            Set
                Me.adresseField = value
                Me.RaisePropertyChanged("Adresse")
            End Set
        End Property
        
        ''' <summary>
        ''' The event belongs to this instance only; a listener on the parent Beneficiaire_SI_INFOMT
        ''' is not told when a property here changes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived classes can report their own properties. The name arrives as a
        ''' string literal, so a renamed property whose literal is left unchanged keeps notifying
        ''' listeners under the old name. RaiseEvent does nothing when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Par questo campo sar memorizzato il regime di appartenenza dellassicurato ( ad esempio: 1: Regime generale, 3:RSI, ecc.)
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Couverture_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The three coverage values are plain strings; nothing here checks them against any regime
        ''' or organism table, so whatever the caller sets is written verbatim.
        ''' </summary>
        Private grandRegimeField As String
        
        Private organismeField As String
        
        Private entiteGestionField As String
        
        '''<summary>
        '''da valorizzare con la descrizione del grande regime, conformemente alla tavola dei grandi regimi e alla specifica
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property GrandRegime() As String
            Get
                Return Me.grandRegimeField
            End Get
            Set
                Me.grandRegimeField = value
                ' Raised even when the new string equals the old one, because the setter makes no
                ' comparison before notifying.
                Me.RaisePropertyChanged("GrandRegime")
            End Set
        End Property
        
        '''<summary>
        '''Questo campo deve essere valorizzato con lelemento della tabella organismo valorizzato in 00000 o lelemento della tabella organismo valorizzato con il MCO che ha raccolto le informazioni. Conformemente alla Tabella Organismi
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Organisme() As String
            Get
                Return Me.organismeField
            End Get
            Set
                Me.organismeField = value
                Me.RaisePropertyChanged("Organisme")
            End Set
        End Property
        
        ''' <summary>
        ''' EntiteGestion is written last, after GrandRegime and Organisme; a Nothing string is left
        ''' out of the output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EntiteGestion() As String
            Get
                Return Me.entiteGestionField
            End Get
            Set
                Me.entiteGestionField = value
                Me.RaisePropertyChanged("EntiteGestion")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same notification pattern as in the other classes: the event carries Me as sender and
        ''' the literal property name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Contiene il numero di matricola dellassicurato
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Matricule_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Num and Cle are stored independently; the control key is neither computed nor checked
        ''' here. Setting Num leaves Cle as it was, so a caller changing the number must set the key
        ''' as well.
        ''' </summary>
        Private numField As String
        
        Private cleField As String
        
        '''<summary>
        '''Numero del codice fiscale italiano
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Num() As String
            Get
                Return Me.numField
            End Get
            Set
                Me.numField = value
                Me.RaisePropertyChanged("Num")
            End Set
        End Property
        
        '''<summary>
        '''Chiave di controllo (Calcolata con algoritmo caratteri in ricerca pari-dipari)
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Cle() As String
            Get
                Return Me.cleField
            End Get
            Set
                Me.cleField = value
                ' Each of the two setters notifies separately, so updating number and key raises
                ' two events, one named Num and one named Cle.
                Me.RaisePropertyChanged("Cle")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Blocco anagrafico del beneficiario, sia assistito che titolare del diritto
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Beneficiaire_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nir and NirOD share the Matricule_SI_INFOMT type but are separate elements. Assigning
        ''' the same instance to both makes them one object, so a later change to its Num appears
        ''' under both elements.
        ''' </summary>
        Private nirField As Matricule_SI_INFOMT
        
        Private nirODField As Matricule_SI_INFOMT
        
        ''' <summary>
        ''' DateNai is kept as text and never parsed, so the date format on the wire is exactly what
        ''' the caller stored.
        ''' </summary>
        Private dateNaiField As String
        
        ''' <summary>
        ''' RangNai stays a String on the .NET side even though its element is declared with the
        ''' integer schema type; the code performs no numeric conversion, so the caller supplies the
        ''' digits as text.
        ''' </summary>
        Private rangNaiField As String
        
        ''' <summary>
        ''' COUVERTURE and IMT take their element names from the upper-case property names, because
        ''' the attributes give no explicit name.
        ''' </summary>
        Private cOUVERTUREField As Couverture_SI_INFOMT
        
        Private iMTField As MedecinTraitant_SI_INFOMT
        
        '''<summary>
        '''Type: numrec_t, Description: Eventuale Numero personale di Matricola dellassicurato
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nir() As Matricule_SI_INFOMT
            Get
                Return Me.nirField
            End Get
            Set
                Me.nirField = value
                Me.RaisePropertyChanged("Nir")
            End Set
        End Property
        
        '''<summary>
        '''Numero di Matricola del beneficiario
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NirOD() As Matricule_SI_INFOMT
            Get
                Return Me.nirODField
            End Get
            Set
                Me.nirODField = value
                Me.RaisePropertyChanged("NirOD")
            End Set
        End Property
        
        '''<summary>
        '''Data di nascita del paziente
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DateNai() As String
            Get
                Return Me.dateNaiField
            End Get
            Set
                Me.dateNaiField = value
                Me.RaisePropertyChanged("DateNai")
            End Set
        End Property
        
        '''<summary>
        '''Rango di nascita dello stesso
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property RangNai() As String
            Get
                Return Me.rangNaiField
            End Get
            Set
                Me.rangNaiField = value
                Me.RaisePropertyChanged("RangNai")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4 places coverage after the birth data and before the doctor block.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property COUVERTURE() As Couverture_SI_INFOMT
            Get
                Return Me.cOUVERTUREField
            End Get
            Set
                Me.cOUVERTUREField = value
                Me.RaisePropertyChanged("COUVERTURE")
            End Set
        End Property
        
        ''' <summary>
        ''' IMT is the last element and exists only in this _SI_INFOMT beneficiary;
        ''' Beneficiaire_SI_REQMT has no counterpart.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property IMT() As MedecinTraitant_SI_INFOMT
            Get
                Return Me.iMTField
            End Get
            Set
                Me.iMTField = value
                Me.RaisePropertyChanged("IMT")
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers see only reassignment of the nested objects, not changes inside Nir, NirOD,
        ''' COUVERTURE or IMT.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Risposta contente le informazioni sugli assistiti
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Message_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Code and Libelle are free strings; this class does not interpret the code or relate it
        ''' to the label.
        ''' </summary>
        Private codeField As String
        
        Private libelleField As String
        
        '''<summary>
        '''Type: etendu_t, Description: Codice di risposta della richiesta, valorizzato con le modalit specificate sotto. Conformemente alla tabella C8
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                ' Notification follows the store, so a handler that reads Code gets the new value.
                Me.RaisePropertyChanged("Code")
            End Set
        End Property
        
        '''<summary>
        '''Type: etendu_t, Description: Descrizione del codice di risposta del trattamento
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Libelle() As String
            Get
                ' Libelle is returned exactly as stored; Nothing stays Nothing, and the element is
                ' omitted when serialized.
                Return Me.libelleField
            End Get
            Set
                Me.libelleField = value
                Me.RaisePropertyChanged("Libelle")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Risultati della richiesta di informazioni
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:si_infomt")>  _
    Public Class SI_INFOMT_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Temps is a Date value type and can never be Nothing, so an instance whose Temps was
        ''' never set still writes a Temps element holding Date.MinValue, 0001-01-01T00:00:00.
        ''' </summary>
        Private tempsField As Date
        
        ''' <summary>
        ''' This root uses the urn:ir:si_infomt namespace, so its own children Temps, MESSAGE and
        ''' BENEFICIAIRE are qualified with it. The elements inside MESSAGE and BENEFICIAIRE switch
        ''' to urn:siram:beneficiaire, because their classes declare that namespace.
        ''' </summary>
        Private mESSAGEField As Message_SI_INFOMT
        
        Private bENEFICIAIREField As Beneficiaire_SI_INFOMT
        
        '''<summary>
        '''Data e ora di invio del file di approvvigionamento
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Temps() As Date
            Get
                Return Me.tempsField
            End Get
            Set
                Me.tempsField = value
                ' Assigning Temps raises the event even though the type is a value type; no check
                ' compares the new time with the stored one.
                Me.RaisePropertyChanged("Temps")
            End Set
        End Property
        
        ''' <summary>
        ''' MESSAGE precedes BENEFICIAIRE in the output because of Order 1 versus Order 2.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property MESSAGE() As Message_SI_INFOMT
            Get
                Return Me.mESSAGEField
            End Get
            Set
                Me.mESSAGEField = value
                Me.RaisePropertyChanged("MESSAGE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property BENEFICIAIRE() As Beneficiaire_SI_INFOMT
            Get
                Return Me.bENEFICIAIREField
            End Get
            Set
                Me.bENEFICIAIREField = value
                ' Replacing the whole beneficiary raises one event named BENEFICIAIRE; edits
                ' inside the existing beneficiary raise nothing on this root.
                Me.RaisePropertyChanged("BENEFICIAIRE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Listeners on the root observe only its three direct properties.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Par questo campo sar memorizzato il regime di appartenenza dellassicurato ( ad esempio: 1: Regime generale, 3:RSI, ecc.)
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Couverture_SI_REQMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This class has the same layout as Couverture_SI_INFOMT but is a separate type, so an
        ''' instance of one cannot be assigned to a property typed with the other; any change to one
        ''' layout must be repeated by hand in the other.
        ''' </summary>
        Private grandRegimeField As String
        
        Private organismeField As String
        
        Private entiteGestionField As String
        
        '''<summary>
        '''da valorizzare con la descrizione del grande regime, conformemente alla tavola dei grandi regimi e alla specifica
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property GrandRegime() As String
            Get
                Return Me.grandRegimeField
            End Get
            Set
                Me.grandRegimeField = value
                ' The setter behaves as in the _SI_INFOMT coverage class: the value is stored
                ' first, then the event is raised unconditionally.
                Me.RaisePropertyChanged("GrandRegime")
            End Set
        End Property
        
        '''<summary>
        '''Questo campo deve essere valorizzato con lelemento della tabella organismo valorizzato in 00000 o lelemento della tabella organismo valorizzato con il MCO che ha raccolto le informazioni. Conformemente alla Tabella Organismi
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Organisme() As String
            Get
                Return Me.organismeField
            End Get
            Set
                Me.organismeField = value
                ' Organisme is written unchanged; nothing here checks it against the organism
                ' table.
                Me.RaisePropertyChanged("Organisme")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EntiteGestion() As String
            Get
                Return Me.entiteGestionField
            End Get
            Set
                Me.entiteGestionField = value
                Me.RaisePropertyChanged("EntiteGestion")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Contiene il numero di matricola dellassicurato
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Matricule_SI_REQMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The fields mirror Matricule_SI_INFOMT, and like there, Num and Cle are not tied together
        ''' by any computation.
        ''' </summary>
        Private numField As String
        
        Private cleField As String
        
        '''<summary>
        '''Numero del codice fiscale italiano
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Num() As String
            Get
                Return Me.numField
            End Get
            Set
                Me.numField = value
                ' Changing the number does not refresh the key; the caller keeps the two
                ' consistent.
                Me.RaisePropertyChanged("Num")
            End Set
        End Property
        
        '''<summary>
        '''Chiave di controllo (Calcolata con algoritmo caratteri in ricerca pari-dipari)
        '''</summary>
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Blocco anagrafico del beneficiario, sia assistito che titolare del diritto
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Beneficiaire_SI_REQMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nir and NirOD are typed to Matricule_SI_REQMT, so identifiers taken from a
        ''' Beneficiaire_SI_INFOMT must be copied field by field rather than assigned.
        ''' </summary>
        Private nirField As Matricule_SI_REQMT
        
        Private nirODField As Matricule_SI_REQMT
        
        Private dateNaiField As String
        
        ''' <summary>
        ''' As in the _SI_INFOMT beneficiary, the birth rank is text on the .NET side and is not
        ''' converted to a number here.
        ''' </summary>
        Private rangNaiField As String
        
        Private cOUVERTUREField As Couverture_SI_REQMT
        
        '''<summary>
        '''Type: numrec_t, Description: Eventuale Numero personale di Matricola dellassicurato
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nir() As Matricule_SI_REQMT
            Get
                ' Returns the stored reference, so edits made through it change this beneficiary
                ' directly and raise no event here.
                Return Me.nirField
            End Get
            Set
                Me.nirField = value
                Me.RaisePropertyChanged("Nir")
            End Set
        End Property
        
        '''<summary>
        '''Numero di Matricola del beneficiario
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NirOD() As Matricule_SI_REQMT
            Get
                Return Me.nirODField
            End Get
            Set
                Me.nirODField = value
                Me.RaisePropertyChanged("NirOD")
            End Set
        End Property
        
        '''<summary>
        '''Data di nascita del paziente
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DateNai() As String
            Get
                Return Me.dateNaiField
            End Get
            Set
                Me.dateNaiField = value
                Me.RaisePropertyChanged("DateNai")
            End Set
        End Property
        
        '''<summary>
        '''Rango di nascita dello stesso
        '''</summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property RangNai() As String
            Get
                Return Me.rangNaiField
            End Get
            Set
                Me.rangNaiField = value
                Me.RaisePropertyChanged("RangNai")
            End Set
        End Property
        
        ''' <summary>
        ''' COUVERTURE is the final element at Order 4, because this beneficiary shape ends without
        ''' the IMT doctor block.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property COUVERTURE() As Couverture_SI_REQMT
            Get
                Return Me.cOUVERTUREField
            End Get
            Set
                Me.cOUVERTUREField = value
                Me.RaisePropertyChanged("COUVERTURE")
            End Set
        End Property
        
        ''' <summary>
        ''' Only reassignment of the five direct properties reaches listeners on this event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender passed is Me, so a handler attached to several beneficiaries can tell
            ' which one changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
