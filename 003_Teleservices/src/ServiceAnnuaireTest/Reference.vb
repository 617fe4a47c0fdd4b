' Defines five data classes that XmlSerializer maps to and from XML elements in one shared
' namespace. InputData nests three objects (Requete, Adressage, Typage), while Requete, Resultat,
' EtatDemande and Reponse hold only strings. Every class repeats one pattern: a private backing
' field per property, a setter that stores the value and then calls RaisePropertyChanged with the
' property's name, and a PropertyChanged event for observers. No value is parsed, trimmed or
' validated, so dates, codes and durations stay exactly as written or received, and any conversion
' happens in calling code.
Option Strict On
Option Explicit On

Imports System

Namespace ServiceAnnuaireTest
    
    ''' <summary>
    ''' Root object of the payload, holding no scalars and only three nested objects. Each child is
    ''' marked IsNullable, so a child left as Nothing is written as an empty element flagged xsi:nil
    ''' instead of being dropped. A reader can therefore tell a nil child apart from an absent one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class InputData
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields are read and written only by the property accessors, so going through the
        ''' properties is what guarantees a change notification; assigning a field directly inside
        ''' the class would update state silently.
        ''' </summary>
        Private requeteField As Requete
        
        Private adressageField As Adressage
        
        Private typageField As Typage
        
        ''' <summary>
        ''' Form Unqualified makes the serializer emit this element without the type's namespace,
        ''' and with no ElementName given, the element name is the property name, so renaming the
        ''' property renames the XML element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property requete() As Requete
            Get
                Return Me.requeteField
            End Get
            Set
                ' The value is stored before the event fires, so a handler that reads the property
                ' already sees the new value; the event fires even when the new value equals the
                ' old one.
                Me.requeteField = value
                ' The string must match the property name exactly, because listeners compare it to
                ' decide which property to refresh.
                Me.RaisePropertyChanged("requete")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property adressage() As Adressage
            Get
                Return Me.adressageField
            End Get
            Set
                Me.adressageField = value
                Me.RaisePropertyChanged("adressage")
            End Set
        End Property
        
        ''' <summary>
        ''' Like requete and adressage, a Nothing value still yields a nil-flagged element, so all
        ''' three children always appear when an InputData is serialized.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property typage() As Typage
            Get
                Return Me.typageField
            End Get
            Set
                Me.typageField = value
                Me.RaisePropertyChanged("typage")
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every setter in this class; when nothing is subscribed, RaiseEvent does
        ''' nothing and no error occurs.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so a derived class can raise notifications for its own properties through the
        ''' same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Handlers receive only the property name, not the old or new value, and must read the
            ' property to learn what it now holds.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Request header made of five strings. None is marked IsNullable, so a property left as
    ''' Nothing is simply omitted from the XML rather than written as nil, and the receiver sees a
    ''' missing element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class Requete
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' version and date_demande are plain strings that the serializer writes verbatim, so their
        ''' layout is whatever the caller puts in them.
        ''' </summary>
        Private versionField As String
        
        Private date_demandeField As String
        
        Private editeurField As String
        
        Private logicielField As String
        
        Private version_logicielField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
                Me.RaisePropertyChanged("version")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property date_demande() As String
            Get
                Return Me.date_demandeField
            End Get
            Set
                Me.date_demandeField = value
                Me.RaisePropertyChanged("date_demande")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property editeur() As String
            Get
                Return Me.editeurField
            End Get
            Set
                Me.editeurField = value
                Me.RaisePropertyChanged("editeur")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property logiciel() As String
            Get
                Return Me.logicielField
            End Get
            Set
                Me.logicielField = value
                Me.RaisePropertyChanged("logiciel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property version_logiciel() As String
            Get
                Return Me.version_logicielField
            End Get
            Set
                Me.version_logicielField = value
                Me.RaisePropertyChanged("version_logiciel")
            End Set
        End Property
        
        ''' <summary>
        ''' Each class declares its own event and raiser rather than sharing a base, so a change to
        ''' the notification logic must be repeated in all five classes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply record of eleven string properties, each serialized as its own unqualified element.
    ''' XmlSerializer follows member declaration order, so reordering these properties changes the
    ''' element sequence it writes and expects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class Resultat
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields mirror the eleven properties one to one; adding an element means adding
        ''' both a field and a property whose setter raises its own name.
        ''' </summary>
        Private resultatField As String
        
        Private type_adresseField As String
        
        Private code_type_conventionField As String
        
        Private code_csrField As String
        
        Private libelle_csrField As String
        
        Private libelle_reseauField As String
        
        Private commentaire_psField As String
        
        Private nom_contactField As String
        
        Private prenom_contactField As String
        
        Private mail_contactField As String
        
        Private telephone_contactField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultat() As String
            Get
                Return Me.resultatField
            End Get
            Set
                Me.resultatField = value
                Me.RaisePropertyChanged("resultat")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property type_adresse() As String
            Get
                Return Me.type_adresseField
            End Get
            Set
                Me.type_adresseField = value
                Me.RaisePropertyChanged("type_adresse")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_type_convention() As String
            Get
                Return Me.code_type_conventionField
            End Get
            Set
                Me.code_type_conventionField = value
                Me.RaisePropertyChanged("code_type_convention")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_csr() As String
            Get
                Return Me.code_csrField
            End Get
            Set
                Me.code_csrField = value
                Me.RaisePropertyChanged("code_csr")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property libelle_csr() As String
            Get
                Return Me.libelle_csrField
            End Get
            Set
                Me.libelle_csrField = value
                Me.RaisePropertyChanged("libelle_csr")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property libelle_reseau() As String
            Get
                Return Me.libelle_reseauField
            End Get
            Set
                Me.libelle_reseauField = value
                Me.RaisePropertyChanged("libelle_reseau")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property commentaire_ps() As String
            Get
                Return Me.commentaire_psField
            End Get
            Set
                Me.commentaire_psField = value
                Me.RaisePropertyChanged("commentaire_ps")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nom_contact() As String
            Get
                Return Me.nom_contactField
            End Get
            Set
                Me.nom_contactField = value
                Me.RaisePropertyChanged("nom_contact")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property prenom_contact() As String
            Get
                Return Me.prenom_contactField
            End Get
            Set
                Me.prenom_contactField = value
                Me.RaisePropertyChanged("prenom_contact")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mail_contact() As String
            Get
                Return Me.mail_contactField
            End Get
            Set
                Me.mail_contactField = value
                Me.RaisePropertyChanged("mail_contact")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property telephone_contact() As String
            Get
                Return Me.telephone_contactField
            End Get
            Set
                Me.telephone_contactField = value
                Me.RaisePropertyChanged("telephone_contact")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Status record of four strings passed through untouched; any test on code_retour or type_ko
    ''' happens in calling code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class EtatDemande
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' code_retour arrives as text, so comparing it with a number needs an explicit conversion,
        ''' because Option Strict forbids an implicit one.
        ''' </summary>
        Private code_retourField As String
        
        Private type_koField As String
        
        Private messageField As String
        
        Private url_annuaireField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_retour() As String
            Get
                Return Me.code_retourField
            End Get
            Set
                Me.code_retourField = value
                Me.RaisePropertyChanged("code_retour")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property type_ko() As String
            Get
                Return Me.type_koField
            End Get
            Set
                Me.type_koField = value
                Me.RaisePropertyChanged("type_ko")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
                Me.RaisePropertyChanged("message")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property url_annuaire() As String
            Get
                Return Me.url_annuaireField
            End Get
            Set
                Me.url_annuaireField = value
                Me.RaisePropertyChanged("url_annuaire")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' date_reponse and duree_validite are kept exactly as received; nothing converts them to a
    ''' date or a duration, so a malformed value only surfaces where a caller parses it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class Reponse
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' An empty XML element deserializes to an empty string, while a missing element leaves
        ''' this field as Nothing.
        ''' </summary>
        Private date_reponseField As String
        
        Private duree_validiteField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property date_reponse() As String
            Get
                Return Me.date_reponseField
            End Get
            Set
                Me.date_reponseField = value
                Me.RaisePropertyChanged("date_reponse")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property duree_validite() As String
            Get
                Return Me.duree_validiteField
            End Get
            Set
                Me.duree_validiteField = value
                Me.RaisePropertyChanged("duree_validite")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is always this instance, so one handler attached to several objects can
            ' tell which one changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
