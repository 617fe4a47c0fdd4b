' Holds the data classes that an XmlSerializer reads and writes for a card holder's identity,
' coverage and card details. Each class maps its properties onto XML attributes, element text or
' ordered child elements, all in one XML namespace. type_beneficiaire nests a type_identite, which
' holds a type_NIRcertifie, a type_nomDetaille and a type_naissance. type_contratAMO pairs a
' type_NIR_cle_required with a type_organisme, and type_support_carte holds the internal and
' external card identification objects plus card-level attributes. Every setter stores its value,
' then raises PropertyChanged with the property's own name, and optional value-type attributes are
' gated by a Boolean Specified flag that callers set themselves.
Option Strict On
Option Explicit On


Namespace ServiceIMT
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(type_NIRcertifie))>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_NIR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' cle becomes an attribute and Value becomes the text content of the same element, so an
        ''' instance serializes as a single element. The serializer leaves a string attribute out
        ''' when it is Nothing, so a Nothing cle produces an element with text only.
        ''' </summary>
        Private cleField As String
        
        ''' <summary>
        ''' The XmlInclude on this class lets the serializer accept a type_NIRcertifie wherever a
        ''' type_NIR is declared, marking it with an xsi:type attribute. Without it, writing the
        ''' subclass through a type_NIR-typed member fails because the type is not expected.
        ''' </summary>
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cle() As String
            Get
                Return Me.cleField
            End Get
            Set
                ' There is no equality check before the assignment, so setting the same value
                ' twice still raises PropertyChanged twice; listeners must tolerate repeated
                ' notifications.
                Me.cleField = value
                Me.RaisePropertyChanged("cle")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Value maps to the element's text node rather than to an attribute or child
                ' element, so at most one member of this class can carry XmlText.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        ''' <summary>
        ''' The event is declared here once and raised only through RaisePropertyChanged.
        ''' type_NIRcertifie declares no event of its own, so its changes reach listeners through
        ''' this same event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This method is Protected so the derived class can call it. VB's RaiseEvent does nothing
        ''' when no handler is attached, so no null check is needed. For a type_NIRcertifie, the
        ''' sender is the derived instance.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_NIRcertifie
        Inherits type_NIR
        
        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so whether the dateCertification attribute
        ''' appears depends only on dateCertificationFieldSpecified, not on this field's contents.
        ''' </summary>
        Private dateCertificationField As Date
        
        ''' <summary>
        ''' This follows XmlSerializer's naming convention: a Boolean member named
        ''' dateCertificationSpecified controls dateCertification. When it is False, the attribute
        ''' is left out on write even if a date was assigned. On read, it becomes True only when the
        ''' attribute is present.
        ''' </summary>
        Private dateCertificationFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dateCertification() As Date
            Get
                ' DataType "date" makes the serializer write only the calendar part in yyyy-MM-dd
                ' form. Any time of day held in the assigned Date is therefore lost after a write
                ' and read.
                Return Me.dateCertificationField
            End Get
            Set
                ' Assigning a date does not touch the Specified flag. A caller who sets
                ' dateCertification but leaves dateCertificationSpecified False gets XML with no
                ' dateCertification attribute at all.
                Me.dateCertificationField = value
                Me.RaisePropertyChanged("dateCertification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dateCertificationSpecified() As Boolean
            Get
                Return Me.dateCertificationFieldSpecified
            End Get
            Set
                ' The flag raises its own notification, separate from the date's, so a caller who
                ' sets both properties produces two PropertyChanged events.
                Me.dateCertificationFieldSpecified = value
                Me.RaisePropertyChanged("dateCertificationSpecified")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_identite
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Order fixes the output sequence of the child elements as NIRcertifie, nomDetaille, then
        ''' dateNaissance. XmlSerializer requires an Order on every element member once any one has
        ''' it, so any element added to this class needs an Order value too. A child left as Nothing
        ''' is omitted from the output.
        ''' </summary>
        Private nIRcertifieField As type_NIRcertifie
        
        Private nomDetailleField As type_nomDetaille
        
        Private dateNaissanceField As type_naissance
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NIRcertifie() As type_NIRcertifie
            Get
                Return Me.nIRcertifieField
            End Get
            Set
                ' The property is typed type_NIRcertifie, so a plain type_NIR cannot be assigned
                ' here. The inheritance only allows the reverse substitution.
                Me.nIRcertifieField = value
                Me.RaisePropertyChanged("NIRcertifie")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property nomDetaille() As type_nomDetaille
            Get
                Return Me.nomDetailleField
            End Get
            Set
                Me.nomDetailleField = value
                Me.RaisePropertyChanged("nomDetaille")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property dateNaissance() As type_naissance
            Get
                Return Me.dateNaissanceField
            End Get
            Set
                Me.dateNaissanceField = value
                Me.RaisePropertyChanged("dateNaissance")
            End Set
        End Property
        
        ''' <summary>
        ''' This event fires only when a child reference itself is replaced. Changes made inside the
        ''' nested objects raise events on those objects, not here.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_beneficiaire
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' identite is a child element with Order 0, while porteur is an attribute. Attributes take
        ''' no Order, so only element members count toward the sequencing rule.
        ''' </summary>
        Private identiteField As type_identite
        
        ''' <summary>
        ''' porteur is written exactly as the assigned string. Nothing here checks its value, and a
        ''' Nothing porteur omits the attribute.
        ''' </summary>
        Private porteurField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property identite() As type_identite
            Get
                Return Me.identiteField
            End Get
            Set
                Me.identiteField = value
                Me.RaisePropertyChanged("identite")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property porteur() As String
            Get
                Return Me.porteurField
            End Get
            Set
                Me.porteurField = value
                Me.RaisePropertyChanged("porteur")
            End Set
        End Property
        
        ''' <summary>
        ''' To follow edits inside identite, a listener must attach to the type_identite instance as
        ''' well; this event covers only the assignment of identite and porteur.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_organisme
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The three organisation codes are strings, so the serializer writes them exactly as
        ''' assigned, with no numeric formatting. Each one left as Nothing is dropped from the
        ''' element independently of the others.
        ''' </summary>
        Private codeRegimeField As String
        
        Private codeCaisseField As String
        
        Private codeCentreField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property codeRegime() As String
            Get
                Return Me.codeRegimeField
            End Get
            Set
                ' Each of the three code setters raises a notification with its own property name.
                ' A listener updating a display can therefore refresh one code without rereading
                ' the others.
                Me.codeRegimeField = value
                Me.RaisePropertyChanged("codeRegime")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property codeCaisse() As String
            Get
                Return Me.codeCaisseField
            End Get
            Set
                Me.codeCaisseField = value
                Me.RaisePropertyChanged("codeCaisse")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property codeCentre() As String
            Get
                Return Me.codeCentreField
            End Get
            Set
                Me.codeCentreField = value
                Me.RaisePropertyChanged("codeCentre")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_NIR_cle_required
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This class has the same cle attribute and text Value as type_NIR but does not derive
        ''' from it. A type_NIR or type_NIRcertifie cannot be assigned where this type is expected,
        ''' and neither can this type go where they are.
        ''' </summary>
        Private cleField As String
        
        ''' <summary>
        ''' As in type_NIR, Value is carried as the element's text node and cle as an attribute of
        ''' that element.
        ''' </summary>
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cle() As String
            Get
                Return Me.cleField
            End Get
            Set
                Me.cleField = value
                Me.RaisePropertyChanged("cle")
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_contratAMO
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' matriculeAssure is written before organismeAMO, following Order 0 and 1. Either one left
        ''' as Nothing is omitted without affecting the other.
        ''' </summary>
        Private matriculeAssureField As type_NIR_cle_required
        
        Private organismeAMOField As type_organisme
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property matriculeAssure() As type_NIR_cle_required
            Get
                Return Me.matriculeAssureField
            End Get
            Set
                ' Replacing matriculeAssure raises a notification here, but editing cle or Value
                ' on the existing instance notifies only on that instance.
                Me.matriculeAssureField = value
                Me.RaisePropertyChanged("matriculeAssure")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property organismeAMO() As type_organisme
            Get
                Return Me.organismeAMOField
            End Get
            Set
                Me.organismeAMOField = value
                Me.RaisePropertyChanged("organismeAMO")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_identification_externe
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Both serial numbers are string attributes, so Nothing is enough to omit either one. No
        ''' Specified companion is needed, unlike the value-type members elsewhere in this file.
        ''' </summary>
        Private numSerieField As String
        
        Private numSerieCarteARemplacerField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numSerie() As String
            Get
                Return Me.numSerieField
            End Get
            Set
                Me.numSerieField = value
                Me.RaisePropertyChanged("numSerie")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numSerieCarteARemplacer() As String
            Get
                Return Me.numSerieCarteARemplacerField
            End Get
            Set
                ' numSerieCarteARemplacer is independent of numSerie; setting one neither reads
                ' nor changes the other.
                Me.numSerieCarteARemplacerField = value
                Me.RaisePropertyChanged("numSerieCarteARemplacer")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_identification_interne
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The three identifiers are strings and are omitted when Nothing. versionMasque is instead
        ''' gated by versionMasqueFieldSpecified.
        ''' </summary>
        Private numSerieInterneField As String
        
        Private numFabricantField As String
        
        Private numApplicationField As String
        
        Private versionMasqueField As type_version_masque
        
        ''' <summary>
        ''' The serializer writes versionMasque only while this flag is True, and sets it True when
        ''' reading a document that carries the attribute.
        ''' </summary>
        Private versionMasqueFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numSerieInterne() As String
            Get
                Return Me.numSerieInterneField
            End Get
            Set
                Me.numSerieInterneField = value
                Me.RaisePropertyChanged("numSerieInterne")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numFabricant() As String
            Get
                Return Me.numFabricantField
            End Get
            Set
                Me.numFabricantField = value
                Me.RaisePropertyChanged("numFabricant")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numApplication() As String
            Get
                Return Me.numApplicationField
            End Get
            Set
                Me.numApplicationField = value
                Me.RaisePropertyChanged("numApplication")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property versionMasque() As type_version_masque
            Get
                Return Me.versionMasqueField
            End Get
            Set
                ' Assigning versionMasque leaves versionMasqueSpecified unchanged, so callers set
                ' both. Otherwise the assigned version is missing from the output.
                Me.versionMasqueField = value
                Me.RaisePropertyChanged("versionMasque")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property versionMasqueSpecified() As Boolean
            Get
                Return Me.versionMasqueFieldSpecified
            End Get
            Set
                ' This setter and the versionMasque setter each raise their own notification, so
                ' setting the value and its flag produces two events.
                Me.versionMasqueFieldSpecified = value
                Me.RaisePropertyChanged("versionMasqueSpecified")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Partial Public Class type_support_carte
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The two identification children come first as elements with Order 0 and 1. nature, type
        ''' and modeUseSecure are written as attributes on the same element.
        ''' </summary>
        Private identificationInterneField As type_identification_interne
        
        Private identificationExterneField As type_identification_externe
        
        ''' <summary>
        ''' nature has no Specified companion, so no flag gates whether it is written, unlike type
        ''' and modeUseSecure.
        ''' </summary>
        Private natureField As type_nature
        
        Private typeField As type_type_carte
        
        ''' <summary>
        ''' This flag pairs with typeField through the serializer's naming convention for the type
        ''' member. It must be True for the type attribute to appear, and it is set True when the
        ''' attribute is read.
        ''' </summary>
        Private typeFieldSpecified As Boolean
        
        Private modeUseSecureField As type_modeUseSecure
        
        ''' <summary>
        ''' This flag gates modeUseSecure the same way. Its value comes only from its own setter or
        ''' from reading a document, never from assigning modeUseSecure.
        ''' </summary>
        Private modeUseSecureFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property identificationInterne() As type_identification_interne
            Get
                Return Me.identificationInterneField
            End Get
            Set
                Me.identificationInterneField = value
                Me.RaisePropertyChanged("identificationInterne")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property identificationExterne() As type_identification_externe
            Get
                Return Me.identificationExterneField
            End Get
            Set
                Me.identificationExterneField = value
                Me.RaisePropertyChanged("identificationExterne")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nature() As type_nature
            Get
                Return Me.natureField
            End Get
            Set
                Me.natureField = value
                Me.RaisePropertyChanged("nature")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [type]() As type_type_carte
            Get
                ' The property name is bracketed because Type is a VB keyword. The XML attribute
                ' name and the PropertyChanged name are both the plain word type.
                Return Me.typeField
            End Get
            Set
                ' Setting type does not set typeSpecified, so an assigned card type is absent from
                ' the output until the flag is also set True.
                Me.typeField = value
                Me.RaisePropertyChanged("type")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property typeSpecified() As Boolean
            Get
                Return Me.typeFieldSpecified
            End Get
            Set
                Me.typeFieldSpecified = value
                Me.RaisePropertyChanged("typeSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property modeUseSecure() As type_modeUseSecure
            Get
                Return Me.modeUseSecureField
            End Get
            Set
                ' As with type, assigning modeUseSecure does not set its Specified flag. Both must
                ' be set for the attribute to be written.
                Me.modeUseSecureField = value
                Me.RaisePropertyChanged("modeUseSecure")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property modeUseSecureSpecified() As Boolean
            Get
                Return Me.modeUseSecureFieldSpecified
            End Get
            Set
                Me.modeUseSecureFieldSpecified = value
                Me.RaisePropertyChanged("modeUseSecureSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Events here cover only this object's own members. Edits inside identificationInterne or
        ''' identificationExterne raise events on those instances instead.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The property name passed in must match the property's own name, as it does in every
            ' setter above. Otherwise bound listeners refresh the wrong member or none.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
