' Defines the object tree that XmlSerializer reads from and writes to XML elements in the
' urn:ir:se_info_adr namespace, plus one class in urn:ir:se_req_adr. Reponse_SE_INFO_ADR is the
' top of the tree: it holds a CompteRendu_SE_INFO_ADR and a BeneficiaireDeSoins_SE_INFO_ADR, and
' the latter holds Matricule_SE_INFO_ADR, SituationAdministrativeAMO_SE_INFO_ADR,
' Assure_SE_INFO_ADR and further typed children and arrays. Every class keeps each value in a
' private field behind a property. Each setter stores the value and then raises PropertyChanged
' with that property's name. No state is shared between instances, and the Order values, not the
' field declaration order, fix the element sequence in the XML. Option Strict forbids implicit
' narrowing and late binding, so every assignment below is checked at compile time.
Option Strict On
Option Explicit On



''' <summary>
''' Writes four child elements in Order 0 to 3. Once any member of a class carries Order,
''' XmlSerializer requires it on every serialized member, so a property added here needs its own
''' Order value. DebuggerStepThrough makes the debugger step over these accessors instead of into
''' them.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class Assure_SE_INFO_ADR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds a reference, not a copy. After assigning a Matricule_SE_INFO_ADR, edits to its Num or
    ''' Cle raise PropertyChanged on that Matricule, not on this object.
    ''' </summary>
    Private nIRassureField As Matricule_SE_INFO_ADR
    
    ''' <summary>
    ''' Kept as plain text. A Nothing value is left out of the XML instead of being written as an
    ''' empty element.
    ''' </summary>
    Private codeGestionAMassureField As String
    
    Private serviceAMOFamilleField As ServiceAMOFamille_SE_INFO_ADR
    
    Private organismeAMOField As OrganismeAMO_SE_INFO_ADR
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property NIRassure() As Matricule_SE_INFO_ADR
        Get
            Return Me.nIRassureField
        End Get
        Set
            Me.nIRassureField = value
            ' The event is raised after the field is written, so a handler that reads NIRassure
            ' sees the new value. It fires on every set, even when the same value is assigned
            ' again.
            Me.RaisePropertyChanged("NIRassure")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property CodeGestionAMassure() As String
        Get
            Return Me.codeGestionAMassureField
        End Get
        Set
            Me.codeGestionAMassureField = value
            Me.RaisePropertyChanged("CodeGestionAMassure")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property ServiceAMOFamille() As ServiceAMOFamille_SE_INFO_ADR
        Get
            Return Me.serviceAMOFamilleField
        End Get
        Set
            Me.serviceAMOFamilleField = value
            Me.RaisePropertyChanged("ServiceAMOFamille")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property OrganismeAMO() As OrganismeAMO_SE_INFO_ADR
        Get
            ' Returns whatever reference was last stored, which is Nothing until a setter or the
            ' deserializer assigns one.
            Return Me.organismeAMOField
        End Get
        Set
            Me.organismeAMOField = value
            Me.RaisePropertyChanged("OrganismeAMO")
        End Set
    End Property
    
    ''' <summary>
    ''' Declaring the event makes VB create the hidden PropertyChangedEvent field that
    ''' RaisePropertyChanged reads.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Copies the delegate into a local before testing it. A handler removed on another thread
    ''' between the test and the call therefore cannot cause a NullReferenceException. With no
    ''' subscribers the method does nothing. The name passed reaches subscribers unchanged, so a
    ''' misspelled name is delivered as it stands.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            ' Invokes every handler attached to the multicast delegate, in the order they were
            ' added, with this object as the sender.
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

'''<remarks/>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class Matricule_SE_INFO_ADR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Written as the first child element (Order 0), before Cle. A Nothing value is omitted from
    ''' the XML.
    ''' </summary>
    Private numField As String
    
    ''' <summary>
    ''' Stored as a String, so leading zeros survive a write and read. It is written after Num
    ''' because of Order 1.
    ''' </summary>
    Private cleField As String
    
    '''<remarks/>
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
    
    '''<remarks/>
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
    
    ''' <summary>
    ''' Uses the same pattern as the other classes: a local copy of the delegate, a null test, then
    ''' one call carrying the property name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

'''<remarks/>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class SituationAdministrativeAMO_SE_INFO_ADR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' DataType integer gives the element the schema type xs:integer, but the value stays a String.
    ''' The property does no parsing and performs no numeric conversion, so any text assigned is
    ''' stored as given.
    ''' </summary>
    Private rangDeNaissanceField As String
    
    Private codeQualiteField As String
    
    ''' <summary>
    ''' The third and last element of this class (Order 2). A Nothing value leaves the element out.
    ''' </summary>
    Private codeExistenceDeclarationdeMTtField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
    Public Property RangDeNaissance() As String
        Get
            Return Me.rangDeNaissanceField
        End Get
        Set
            Me.rangDeNaissanceField = value
            ' Raised even when the new text is identical to the old.
            Me.RaisePropertyChanged("RangDeNaissance")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property CodeQualite() As String
        Get
            Return Me.codeQualiteField
        End Get
        Set
            Me.codeQualiteField = value
            Me.RaisePropertyChanged("CodeQualite")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property CodeExistenceDeclarationdeMTt() As String
        Get
            Return Me.codeExistenceDeclarationdeMTtField
        End Get
        Set
            Me.codeExistenceDeclarationdeMTtField = value
            Me.RaisePropertyChanged("CodeExistenceDeclarationdeMTt")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

'''<remarks/>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class BeneficiaireDeSoins_SE_INFO_ADR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The fields map one to one onto the properties below, whose Order values run 0 to 18. A new
    ''' element placed between two others needs an Order value between theirs, which can mean
    ''' renumbering the members that follow.
    ''' </summary>
    Private nomUsuelField As String
    
    Private nomdeFamilleField As String
    
    Private prenomField As String
    
    ''' <summary>
    ''' Same type as Assure_SE_INFO_ADR.NIRassure, so one Matricule_SE_INFO_ADR instance could be
    ''' referenced from both places. An edit made through either property is then seen through the
    ''' other.
    ''' </summary>
    Private nIRcertifieField As Matricule_SE_INFO_ADR
    
    ''' <summary>
    ''' Date is a value type and can never be Nothing. Whether this element is written is therefore
    ''' controlled by the companion Specified field, not by the value itself.
    ''' </summary>
    Private datedeCertificationduNIRField As Date
    
    ''' <summary>
    ''' XmlSerializer writes DatedeCertificationduNIR only while this is True, and sets it to True
    ''' when reading finds the element. It starts False, so assigning the date alone still leaves
    ''' the element out of the XML.
    ''' </summary>
    Private datedeCertificationduNIRFieldSpecified As Boolean
    
    ''' <summary>
    ''' A String, not a Date: it carries whatever text the element holds, and nothing here parses
    ''' it.
    ''' </summary>
    Private datedeNaissanceField As String
    
    ''' <summary>
    ''' Each address line is a separate optional element, written in Order 6 to 10. A line left
    ''' Nothing simply drops out while the others keep their relative order.
    ''' </summary>
    Private adresseligne2Field As String
    
    Private adresseligne3Field As String
    
    Private adresseligne4Field As String
    
    Private adresseligne5Field As String
    
    Private adresseligne6Field As String
    
    Private situationAdministrativeAMOField As SituationAdministrativeAMO_SE_INFO_ADR
    
    Private assureField As Assure_SE_INFO_ADR
    
    Private situationParticuliereField As SituationParticuliere_SE_INFO_ADR
    
    ''' <summary>
    ''' An array maps to repeated sibling elements named by the XmlElement attribute, with no
    ''' wrapper element around them. A Nothing array writes no elements at all.
    ''' </summary>
    Private periodesDroitsAMOField() As PeriodesDroitsAMO_SE_INFO_ADR
    
    ''' <summary>
    ''' The element name PeriodesDeCodeCouverture comes from the attribute string, not from the
    ''' element type PeriodesDeDroitsCouverture_SE_INFO_ADR. Renaming the type therefore leaves the
    ''' XML unchanged.
    ''' </summary>
    Private periodesDeCodeCouvertureField() As PeriodesDeDroitsCouverture_SE_INFO_ADR
    
    Private accidentDeTravailDeclareField() As AccidentDeTravailDeclare_SE_INFO_ADR
    
    Private organismeComplementaireField As OrganismeComplementaire_SE_INFO_ADR
    
    ''' <summary>
    ''' Typed as OrganismeAMO_SE_INFO_ADR, the same type as Assure_SE_INFO_ADR.OrganismeAMO, so both
    ''' elements have the same inner shape.
    ''' </summary>
    Private accidentDeTravailParDefautField As OrganismeAMO_SE_INFO_ADR
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property NomUsuel() As String
        Get
            Return Me.nomUsuelField
        End Get
        Set
            Me.nomUsuelField = value
            Me.RaisePropertyChanged("NomUsuel")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property NomdeFamille() As String
        Get
            Return Me.nomdeFamilleField
        End Get
        Set
            Me.nomdeFamilleField = value
            Me.RaisePropertyChanged("NomdeFamille")
        End Set
    End Property
    
    '''<remarks/>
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
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property NIRcertifie() As Matricule_SE_INFO_ADR
        Get
            Return Me.nIRcertifieField
        End Get
        Set
            Me.nIRcertifieField = value
            Me.RaisePropertyChanged("NIRcertifie")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=4)>  _
    Public Property DatedeCertificationduNIR() As Date
        Get
            Return Me.datedeCertificationduNIRField
        End Get
        Set
            Me.datedeCertificationduNIRField = value
            ' Setting the date does not touch DatedeCertificationduNIRSpecified. Both must be set
            ' for the element to be emitted.
            Me.RaisePropertyChanged("DatedeCertificationduNIR")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DatedeCertificationduNIRSpecified() As Boolean
        Get
            Return Me.datedeCertificationduNIRFieldSpecified
        End Get
        Set
            Me.datedeCertificationduNIRFieldSpecified = value
            ' XmlIgnore keeps this flag out of the XML, yet its setter still raises
            ' PropertyChanged like the data properties.
            Me.RaisePropertyChanged("DatedeCertificationduNIRSpecified")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
    Public Property DatedeNaissance() As String
        Get
            Return Me.datedeNaissanceField
        End Get
        Set
            Me.datedeNaissanceField = value
            Me.RaisePropertyChanged("DatedeNaissance")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
    Public Property Adresseligne2() As String
        Get
            Return Me.adresseligne2Field
        End Get
        Set
            Me.adresseligne2Field = value
            Me.RaisePropertyChanged("Adresseligne2")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
    Public Property Adresseligne3() As String
        Get
            Return Me.adresseligne3Field
        End Get
        Set
            Me.adresseligne3Field = value
            Me.RaisePropertyChanged("Adresseligne3")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
    Public Property Adresseligne4() As String
        Get
            Return Me.adresseligne4Field
        End Get
        Set
            Me.adresseligne4Field = value
            Me.RaisePropertyChanged("Adresseligne4")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
    Public Property Adresseligne5() As String
        Get
            Return Me.adresseligne5Field
        End Get
        Set
            Me.adresseligne5Field = value
            Me.RaisePropertyChanged("Adresseligne5")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
    Public Property Adresseligne6() As String
        Get
            Return Me.adresseligne6Field
        End Get
        Set
            Me.adresseligne6Field = value
            Me.RaisePropertyChanged("Adresseligne6")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
    Public Property SituationAdministrativeAMO() As SituationAdministrativeAMO_SE_INFO_ADR
        Get
            Return Me.situationAdministrativeAMOField
        End Get
        Set
            Me.situationAdministrativeAMOField = value
            Me.RaisePropertyChanged("SituationAdministrativeAMO")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
    Public Property Assure() As Assure_SE_INFO_ADR
        Get
            Return Me.assureField
        End Get
        Set
            Me.assureField = value
            Me.RaisePropertyChanged("Assure")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
    Public Property SituationParticuliere() As SituationParticuliere_SE_INFO_ADR
        Get
            Return Me.situationParticuliereField
        End Get
        Set
            Me.situationParticuliereField = value
            Me.RaisePropertyChanged("SituationParticuliere")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("PeriodesDroitsAMO", Order:=14)>  _
    Public Property PeriodesDroitsAMO() As PeriodesDroitsAMO_SE_INFO_ADR()
        Get
            Return Me.periodesDroitsAMOField
        End Get
        Set
            Me.periodesDroitsAMOField = value
            ' Only replacing the whole array raises the event. Changing an item inside the
            ' existing array runs no setter and raises nothing.
            Me.RaisePropertyChanged("PeriodesDroitsAMO")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("PeriodesDeCodeCouverture", Order:=15)>  _
    Public Property PeriodesDeCodeCouverture() As PeriodesDeDroitsCouverture_SE_INFO_ADR()
        Get
            Return Me.periodesDeCodeCouvertureField
        End Get
        Set
            Me.periodesDeCodeCouvertureField = value
            Me.RaisePropertyChanged("PeriodesDeCodeCouverture")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("AccidentDeTravailDeclare", Order:=16)>  _
    Public Property AccidentDeTravailDeclare() As AccidentDeTravailDeclare_SE_INFO_ADR()
        Get
            Return Me.accidentDeTravailDeclareField
        End Get
        Set
            Me.accidentDeTravailDeclareField = value
            Me.RaisePropertyChanged("AccidentDeTravailDeclare")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
    Public Property OrganismeComplementaire() As OrganismeComplementaire_SE_INFO_ADR
        Get
            Return Me.organismeComplementaireField
        End Get
        Set
            Me.organismeComplementaireField = value
            ' Like every child reference here, the value is stored as given, with no check for
            ' Nothing.
            Me.RaisePropertyChanged("OrganismeComplementaire")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
    Public Property AccidentDeTravailParDefaut() As OrganismeAMO_SE_INFO_ADR
        Get
            Return Me.accidentDeTravailParDefautField
        End Get
        Set
            Me.accidentDeTravailParDefautField = value
            Me.RaisePropertyChanged("AccidentDeTravailParDefaut")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Called only from this class's setters, once per assignment, after the field has changed.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

'''<remarks/>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class CompteRendu_SE_INFO_ADR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Two text elements, the code first (Order 0) and then the label (Order 1). Either may be
    ''' Nothing and is then omitted.
    ''' </summary>
    Private codeduDiagnosticField As String
    
    Private libelleduDiagnosticField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property CodeduDiagnostic() As String
        Get
            Return Me.codeduDiagnosticField
        End Get
        Set
            Me.codeduDiagnosticField = value
            Me.RaisePropertyChanged("CodeduDiagnostic")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property LibelleduDiagnostic() As String
        Get
            Return Me.libelleduDiagnosticField
        End Get
        Set
            Me.libelleduDiagnosticField = value
            ' Raised after the label is stored, independently of any change to the code.
            Me.RaisePropertyChanged("LibelleduDiagnostic")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

'''<remarks/>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_info_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class Reponse_SE_INFO_ADR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' This Date has no Specified flag, so it is always written. On a new instance it holds Date's
    ''' default, which DataType date writes as 0001-01-01.
    ''' </summary>
    Private datedelaReponseField As Date
    
    Private datedeReferenceField As Date
    
    ''' <summary>
    ''' DatedeReference is emitted only while this is True. Example: with DatedeReference set but
    ''' this flag False, the output holds DatedelaReponse, then CompteRendu and BeneficiaireDeSoins
    ''' if they are set, and no DatedeReference element.
    ''' </summary>
    Private datedeReferenceFieldSpecified As Boolean
    
    ''' <summary>
    ''' Both children are separate objects. A Reponse_SE_INFO_ADR whose two children are left
    ''' Nothing serializes to its date elements only.
    ''' </summary>
    Private compteRenduField As CompteRendu_SE_INFO_ADR
    
    Private beneficiaireDeSoinsField As BeneficiaireDeSoins_SE_INFO_ADR
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=0)>  _
    Public Property DatedelaReponse() As Date
        Get
            Return Me.datedelaReponseField
        End Get
        Set
            ' DataType date writes only the calendar day. A time part assigned here comes back as
            ' midnight after a write and a read.
            Me.datedelaReponseField = value
            Me.RaisePropertyChanged("DatedelaReponse")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=1)>  _
    Public Property DatedeReference() As Date
        Get
            Return Me.datedeReferenceField
        End Get
        Set
            Me.datedeReferenceField = value
            ' Assigning a date here leaves DatedeReferenceSpecified unchanged, so the value stays
            ' out of the XML until that flag is also set.
            Me.RaisePropertyChanged("DatedeReference")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DatedeReferenceSpecified() As Boolean
        Get
            Return Me.datedeReferenceFieldSpecified
        End Get
        Set
            Me.datedeReferenceFieldSpecified = value
            ' Like the other Specified setter, it notifies subscribers even though the flag itself
            ' never appears in the XML.
            Me.RaisePropertyChanged("DatedeReferenceSpecified")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property CompteRendu() As CompteRendu_SE_INFO_ADR
        Get
            Return Me.compteRenduField
        End Get
        Set
            Me.compteRenduField = value
            Me.RaisePropertyChanged("CompteRendu")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property BeneficiaireDeSoins() As BeneficiaireDeSoins_SE_INFO_ADR
        Get
            Return Me.beneficiaireDeSoinsField
        End Get
        Set
            Me.beneficiaireDeSoinsField = value
            Me.RaisePropertyChanged("BeneficiaireDeSoins")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

'''<remarks/>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:se_req_adr"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")>  _
Public Class Assure_SE_REQ_ADR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Belongs to the urn:ir:se_req_adr namespace, unlike the classes above, and holds a single
    ''' element. Its type is Matricule_SE_REQ_ADR, a different type from the one Assure_SE_INFO_ADR
    ''' uses, so its XML carries the se_req_adr namespace.
    ''' </summary>
    Private nIRassureField As Matricule_SE_REQ_ADR
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property NIRassure() As Matricule_SE_REQ_ADR
        Get
            Return Me.nIRassureField
        End Get
        Set
            Me.nIRassureField = value
            ' Raised after the reference is stored, whether or not it differs from the previous
            ' one.
            Me.RaisePropertyChanged("NIRassure")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            ' Passes this object as sender, so a handler attached to several instances can tell
            ' which one changed.
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
