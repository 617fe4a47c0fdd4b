' Defines the data classes that XmlSerializer maps to and from elements in the urn:ir:e_prescr_inf
' namespace: a prescriber record nests an STS record, which nests an identity value, while the
' patient, executant and line records stand alone here. Every property setter stores the value and
' then raises PropertyChanged with that property's own name, so anything listening on an instance
' sees each assignment. Value-type members that may be absent from the XML have a companion
' Specified flag, which XmlSerializer reads when writing and sets when reading; it is the only way
' to tell an omitted element from a default False or 0. XmlElement Order values fix the element
' sequence in the output, so inserting or reordering properties means renumbering the ones around
' them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    ''' <summary>
    ''' Single-element record holding Nom. Since Nom is a reference type with no Specified flag, a
    ''' Nothing value is left out of the serialized XML entirely. DebuggerStepThrough makes the
    ''' debugger step over these accessors, so breakpoints must be set inside them explicitly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Public Class EXECUTANT_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private nomField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                Me.nomField = value
                ' Raised after the store, so handlers reading Nom see the new value. The setter
                ' does not compare against the old value, so assigning the same string again still
                ' notifies.
                Me.RaisePropertyChanged("Nom")
            End Set
        End Property
        
        ''' <summary>
        ''' Declared only to satisfy INotifyPropertyChanged. XmlSerializer does not serialize
        ''' events, so it never appears in the XML.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can notify for its own members. RaiseEvent does nothing
        ''' when no handler is attached, so instances nobody observes, such as those XmlSerializer
        ''' fills while deserializing, pay no cost beyond the call.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Patient record whose elements are written in Order 0 to 3 as Prenom, DateNai, Poids, Taille.
    ''' DateNai is a plain String, so no date format is checked at this level.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Public Class PATIENT_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private prenomField As String
        
        Private dateNaiField As String
        
        ''' <summary>
        ''' Defaults to 0D when never set. That zero reaches the XML only if PoidsSpecified is True.
        ''' </summary>
        Private poidsField As Decimal
        
        ''' <summary>
        ''' Presence flag for Poids. When it is False, XmlSerializer skips the Poids element on
        ''' write; when a Poids element is read, XmlSerializer sets it to True.
        ''' </summary>
        Private poidsFieldSpecified As Boolean
        
        Private tailleField As String
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Poids() As Decimal
            Get
                Return Me.poidsField
            End Get
            Set
                Me.poidsField = value
                Me.RaisePropertyChanged("Poids")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML, while XmlSerializer still pairs it with
        ''' Poids by the name pattern of the property name plus Specified, so renaming either one
        ''' breaks the pairing. Setting Poids does not touch this flag. For example, Poids = 72.5
        ''' with PoidsSpecified left False writes no Poids element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PoidsSpecified() As Boolean
            Get
                Return Me.poidsFieldSpecified
            End Get
            Set
                Me.poidsFieldSpecified = value
                Me.RaisePropertyChanged("PoidsSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Typed String but mapped to xs:integer, which XmlSerializer binds to String rather than
        ''' to a fixed-size .NET number. A Nothing value omits the element.
        ''' </summary>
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Identity value used under STS. R becomes an attribute and Value becomes the element's text.
    ''' For example, R = "a" and Value = "b" assigned to STS.Identifiant serialize as
    ''' &lt;Identifiant R="a"&gt;b&lt;/Identifiant&gt;.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Public Class IdentiteString_STS_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' Has no Order. Attributes and text content are not sequenced elements, so XmlSerializer
        ''' does not need one for them.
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
        ''' XmlText writes Value as character content directly inside the element that holds this
        ''' object, with no child element of its own. A Nothing value leaves the element without
        ''' text.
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Container with one element, the STS identity. The prescriber record places it as its last
    ''' element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Public Class STS_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private identifiantField As IdentiteString_STS_SE_ARCONSEPRESCR_INF_PRESCR
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Identifiant() As IdentiteString_STS_SE_ARCONSEPRESCR_INF_PRESCR
            Get
                Return Me.identifiantField
            End Get
            Set
                Me.identifiantField = value
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as the STS identity type, with an R attribute plus text, but declared as a
    ''' separate class. It is used for the prescriber's direct Identifiant, and the two types cannot
    ''' be assigned to each other in code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Public Class IdentiteString_PRESCRIPTEUR_SE_ARCONSEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rField As String
        
        Private valueField As String
        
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Prescriber record whose elements follow Order 0 to 6, with the two nested objects last: the
    ''' identity value first, then STS. Every member is a reference type, so none has a Specified
    ''' flag, and any member left as Nothing is simply omitted from the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Public Class PRESCRIPTEUR_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private identifiantRPPSField As String
        
        Private identifiantRPPSSecondaireField As String
        
        Private specialiteField As String
        
        Private nomField As String
        
        Private prenomField As String
        
        Private identifiantField As IdentiteString_PRESCRIPTEUR_SE_ARCONSEPRESCR
        
        ''' <summary>
        ''' Holds the STS subtree. A prescriber can therefore carry two Identifiant values, one
        ''' directly at Order 5 and one inside STS, each typed by its own class.
        ''' </summary>
        Private sTSField As STS_SE_ARCONSEPRESCR_INF_PRESCR
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Identifiant() As IdentiteString_PRESCRIPTEUR_SE_ARCONSEPRESCR
            Get
                Return Me.identifiantField
            End Get
            Set
                Me.identifiantField = value
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        ''' <summary>
        ''' The setter replaces the whole STS object and notifies only under the name "STS". Later
        ''' changes made inside the nested object raise PropertyChanged on that object, not on the
        ''' prescriber.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property STS() As STS_SE_ARCONSEPRESCR_INF_PRESCR
            Get
                Return Me.sTSField
            End Get
            Set
                Me.sTSField = value
                Me.RaisePropertyChanged("STS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Line record with a line number, detail text and five optional Boolean elements, each paired
    ''' with a Specified property; elements run Order 0 to 6.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
    Public Class LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_PRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NumLigne is a String mapped to xs:integer, like Taille, so its range is not bounded by a
        ''' .NET integer type, and Nothing omits the element.
        ''' </summary>
        Private numLigneField As String
        
        Private detailField As String
        
        ''' <summary>
        ''' Each Boolean has three XML outcomes through its pair. With EstEnRapportALDSpecified
        ''' False nothing is written; with it True the element is written as true or false. For
        ''' example, EstEnRapportALD = False with the flag True writes the element with false, while
        ''' the same value with the flag False writes nothing.
        ''' </summary>
        Private estEnRapportALDField As Boolean
        
        ''' <summary>
        ''' Set to True by XmlSerializer when the element is present on read. A caller building a
        ''' line must set it alongside the value, or the value is dropped on write.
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
        
        ''' <summary>
        ''' Like the other four Specified properties in this class, it is matched to its value
        ''' property by name and is never written as an element itself.
        ''' </summary>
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
        
        ''' <summary>
        ''' Last element in the sequence, at Order 6. Another optional flag added after it would
        ''' need Order 7 and its own Specified pair to stay optional.
        ''' </summary>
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
        
        ''' <summary>
        ''' Each of the seven classes declares its own event and raiser instead of sharing a base
        ''' type, since each inherits only Object. A change to how notification works has to be
        ''' repeated in every class.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
