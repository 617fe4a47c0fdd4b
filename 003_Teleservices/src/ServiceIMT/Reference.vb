' Defines plain data classes that XmlSerializer maps to and from XML in two namespaces:
' ContexteLPS, LOGICIEL and IdentiteStringRef under urn:siram:lps:ctxlps, and the classes ending
' in _SI_INFOMT under urn:siram:beneficiaire. ContexteLPS holds a LOGICIEL, which holds an
' IdentiteStringRef. MedecinTraitant_SI_INFOMT holds an array of IdentiteStringRef_SI_INFOMT, one
' Telecommunication_SI_INFOMT and one Adresse_SI_INFOMT. Each class keeps its values in private
' fields behind properties. Every setter stores the value and then raises PropertyChanged with the
' property's name, so listeners see every assignment. No setter validates or converts its input,
' so any string, including Nothing, is stored as given.
Option Strict On
Option Explicit On


Namespace ServiceIMT
    
    ''' <summary>
    ''' Serializes as one element whose start tag carries Nature and Version as attributes, followed
    ''' by the child elements Id, Temps, Emetteur and LPS in their Order sequence. For example,
    ''' Nature="a" and Id="x" put a on the tag and x in the first child, before Temps. XmlSerializer
    ''' requires every element member of a type to use Order once any one does, so a new element
    ''' property here needs an Order value too. DebuggerStepThrough makes the debugger step over
    ''' these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class ContexteLPS
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As String
        
        ''' <summary>
        ''' Date is a value type, so Temps is never Nothing. An unset instance holds Date.MinValue,
        ''' and XmlSerializer still writes a Temps element for it, whereas string members left at
        ''' Nothing are omitted from the output.
        ''' </summary>
        Private tempsField As Date
        
        Private emetteurField As String
        
        Private lPSField As LOGICIEL
        
        Private natureField As String
        
        Private versionField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                ' The literal must match the property name exactly, because listeners such as data
                ' bindings compare it as a string; renaming the property without this literal
                ' silently breaks them. The event fires even when the new value equals the old
                ' one.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Temps() As Date
            Get
                Return Me.tempsField
            End Get
            Set
                Me.tempsField = value
                Me.RaisePropertyChanged("Temps")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Emetteur() As String
            Get
                Return Me.emetteurField
            End Get
            Set
                Me.emetteurField = value
                Me.RaisePropertyChanged("Emetteur")
            End Set
        End Property
        
        ''' <summary>
        ''' Stores a reference to the caller's LOGICIEL, not a copy. Later changes made through that
        ''' object's own setters raise its PropertyChanged, not this one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property LPS() As LOGICIEL
            Get
                Return Me.lPSField
            End Get
            Set
                Me.lPSField = value
                Me.RaisePropertyChanged("LPS")
            End Set
        End Property
        
        ''' <summary>
        ''' Nature and Version are XML attributes, so they are written on the ContexteLPS start tag
        ''' rather than as children, and where they sit among the properties does not affect the
        ''' element order.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Nature() As String
            Get
                Return Me.natureField
            End Get
            Set
                Me.natureField = value
                Me.RaisePropertyChanged("Nature")
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike LOGICIEL.Version, which is a child element, this Version is an attribute, so the
        ''' two never collide in the XML even though they share a name.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' PropertyChangedEvent is the hidden delegate field that Visual Basic creates for the
        ''' PropertyChanged event. Copying it into a local before the Nothing test means a handler
        ''' removed on another thread between the test and the call cannot leave the call on
        ''' Nothing. With no subscribers the method does nothing. It is Protected so that a derived
        ''' class can raise the event for its own properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps to child elements IDAM, Version, Instance and Nom in Order 0 to 3, with no attributes
    ''' of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class LOGICIEL
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private iDAMField As IdentiteStringRef
        
        Private versionField As String
        
        Private instanceField As String
        
        Private nomField As String
        
        ''' <summary>
        ''' Written as an IDAM element whose R attribute and text come from IdentiteStringRef. With
        ''' R="k" and Value="v", the output is an IDAM element carrying R="k" and containing the
        ''' text v.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IDAM() As IdentiteStringRef
            Get
                Return Me.iDAMField
            End Get
            Set
                Me.iDAMField = value
                Me.RaisePropertyChanged("IDAM")
            End Set
        End Property
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Uses the same snapshot-then-invoke pattern as ContexteLPS; each class carries its own
        ''' copy because these classes share no base class other than Object.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps an element that has an R attribute and plain text content: R goes on the start tag and
    ''' Value becomes the text, so this type holds no child elements. If Value is Nothing, the
    ''' element is written with no text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class IdentiteStringRef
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
        
        ''' <summary>
        ''' Because of the XmlText mapping, the element's name comes from the property that refers
        ''' to this object (IDAM in LOGICIEL), not from this class.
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps to eleven string child elements written in the fixed Order 0 to 10, from destinataire
    ''' down to codePays. The lowercase property names are also the element names, so renaming a
    ''' property changes the XML it reads and writes. No field is trimmed or checked, and a field
    ''' left at Nothing leaves its element out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Adresse_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private destinataireField As String
        
        Private pointRemiseField As String
        
        Private complementField As String
        
        Private numeroVoieField As String
        
        Private indiceRepetitionField As String
        
        Private typeVoieField As String
        
        Private nomVoieField As String
        
        Private mentionDistributionField As String
        
        Private codePostalField As String
        
        Private communeField As String
        
        Private codePaysField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property destinataire() As String
            Get
                Return Me.destinataireField
            End Get
            Set
                Me.destinataireField = value
                ' The raised names here are lowercase to match the property names, so a listener
                ' filtering on "Destinataire" would never match.
                Me.RaisePropertyChanged("destinataire")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property pointRemise() As String
            Get
                Return Me.pointRemiseField
            End Get
            Set
                Me.pointRemiseField = value
                Me.RaisePropertyChanged("pointRemise")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property complement() As String
            Get
                Return Me.complementField
            End Get
            Set
                Me.complementField = value
                Me.RaisePropertyChanged("complement")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property numeroVoie() As String
            Get
                Return Me.numeroVoieField
            End Get
            Set
                Me.numeroVoieField = value
                Me.RaisePropertyChanged("numeroVoie")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property indiceRepetition() As String
            Get
                Return Me.indiceRepetitionField
            End Get
            Set
                Me.indiceRepetitionField = value
                Me.RaisePropertyChanged("indiceRepetition")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property typeVoie() As String
            Get
                Return Me.typeVoieField
            End Get
            Set
                Me.typeVoieField = value
                Me.RaisePropertyChanged("typeVoie")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property nomVoie() As String
            Get
                Return Me.nomVoieField
            End Get
            Set
                Me.nomVoieField = value
                Me.RaisePropertyChanged("nomVoie")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property mentionDistribution() As String
            Get
                Return Me.mentionDistributionField
            End Get
            Set
                Me.mentionDistributionField = value
                Me.RaisePropertyChanged("mentionDistribution")
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as a string, so leading zeros in a postal code survive a round trip through XML,
        ''' which they would not as a number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property codePostal() As String
            Get
                Return Me.codePostalField
            End Get
            Set
                Me.codePostalField = value
                Me.RaisePropertyChanged("codePostal")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property commune() As String
            Get
                Return Me.communeField
            End Get
            Set
                Me.communeField = value
                Me.RaisePropertyChanged("commune")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property codePays() As String
            Get
                Return Me.codePaysField
            End Get
            Set
                Me.codePaysField = value
                Me.RaisePropertyChanged("codePays")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Listeners receive Me as the sender, so one handler attached to several addresses can
            ' tell which one changed.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs a Type element and a Numero element, in that order. MedecinTraitant_SI_INFOMT holds
    ''' only a single instance, so each record can represent one telecom entry.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Telecommunication_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private typeField As String
        
        Private numeroField As String
        
        ''' <summary>
        ''' Type is bracketed because it is a Visual Basic keyword. The brackets are not part of the
        ''' member name, so both the element name and the raised property name are Type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property [Type]() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                Me.RaisePropertyChanged("Type")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                ' Held as text, so spaces, separators and leading zeros in the number are kept
                ' exactly as given.
                Me.numeroField = value
                Me.RaisePropertyChanged("Numero")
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
    
    ''' <summary>
    ''' Has the same R-attribute-plus-text shape as IdentiteStringRef, but sits in the
    ''' urn:siram:beneficiaire namespace. XmlSerializer writes each type in its own namespace, so
    ''' the two are not interchangeable, and an IdentiteStringRef cannot stand in for an Identifiant
    ''' here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class IdentiteStringRef_SI_INFOMT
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps to child elements in this order: zero or more Identifiant, then NomUsage, Prenom,
    ''' Telecom and Adresse. The nested types are all declared in the same urn:siram:beneficiaire
    ''' namespace as this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class MedecinTraitant_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private identifiantField() As IdentiteStringRef_SI_INFOMT
        
        Private nomUsageField As String
        
        Private prenomField As String
        
        Private telecomField As Telecommunication_SI_INFOMT
        
        Private adresseField As Adresse_SI_INFOMT
        
        ''' <summary>
        ''' Because XmlElementAttribute is placed on an array, the items are written as repeated
        ''' Identifiant siblings with no wrapping element. An array of two yields two consecutive
        ''' Identifiant elements, each with its own R attribute and text; Nothing or an empty array
        ''' yields none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Identifiant", Order:=0)>  _
        Public Property Identifiant() As IdentiteStringRef_SI_INFOMT()
            Get
                Return Me.identifiantField
            End Get
            Set
                ' The event fires only when the whole array is replaced. Assigning to a slot of
                ' the existing array, or changing an item's R or Value, raises nothing on this
                ' object.
                Me.identifiantField = value
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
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
                ' Telecom and Adresse keep references to the caller's objects. Changes made later
                ' through those objects notify their own listeners, not this object's.
                Me.telecomField = value
                Me.RaisePropertyChanged("Telecom")
            End Set
        End Property
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps to three string child elements, GrandRegime, Organisme and EntiteGestion, in Order 0 to
    ''' 2, with no attributes and no nested types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Public Class Couverture_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private grandRegimeField As String
        
        Private organismeField As String
        
        Private entiteGestionField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property GrandRegime() As String
            Get
                Return Me.grandRegimeField
            End Get
            Set
                Me.grandRegimeField = value
                Me.RaisePropertyChanged("GrandRegime")
            End Set
        End Property
        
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
        ''' As in every class here, handlers run synchronously on the setter's thread, after the
        ''' field has been assigned. A slow listener therefore delays the setter, and a throwing
        ''' listener propagates out of it while the new value stays stored.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
