' Defines the XML-serializable records exchanged in a recipient search: an input holding one
' search string, a professional record, the practice-location record nested inside it, and a
' functional error that carries a code. XmlSerializer reads and writes these classes. It takes the
' namespace from each class's XmlType attribute and the element sequence from the Order value on
' each property. Every class follows the same pattern: a private backing field per property, a
' setter that stores the value and then raises PropertyChanged with that property's name, and a
' protected helper that raises the event.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceAnnuaire
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class searchRecipientInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Stays Nothing until set. The element is not marked nullable, so a Nothing value is left
        ''' out of the XML rather than written as a nil element, and reading XML without the element
        ''' leaves it Nothing.
        ''' </summary>
        Private searchStringField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property searchString() As String
            Get
                Return Me.searchStringField
            End Get
            Set
                ' The value is stored before the notification, so a handler that reads
                ' searchString from the sender already sees the new value. The old value is not
                ' compared, so assigning the same string again still raises the event.
                Me.searchStringField = value
                Me.RaisePropertyChanged("searchString")
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing is attached to this event when the serializer builds an instance, so
        ''' notifications only reach handlers that callers add afterwards.
        ''' </summary>
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so a null check is not needed
            ' before raising.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class situationExercice
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The four fields are written in the order adresse, codePostal, commune, nomStructure,
        ''' which the Order values 0 to 3 below fix. XmlSerializer requires Order on every
        ''' serialized member once any member of the type has it, so a new property here needs its
        ''' own Order value.
        ''' </summary>
        Private adresseField As String
        
        Private codePostalField As String
        
        Private communeField As String
        
        Private nomStructureField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property adresse() As String
            Get
                Return Me.adresseField
            End Get
            Set
                Me.adresseField = value
                Me.RaisePropertyChanged("adresse")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property codePostal() As String
            Get
                Return Me.codePostalField
            End Get
            Set
                Me.codePostalField = value
                Me.RaisePropertyChanged("codePostal")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property commune() As String
            Get
                Return Me.communeField
            End Get
            Set
                Me.communeField = value
                Me.RaisePropertyChanged("commune")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property nomStructure() As String
            Get
                Return Me.nomStructureField
            End Get
            Set
                Me.nomStructureField = value
                Me.RaisePropertyChanged("nomStructure")
            End Set
        End Property
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that a derived class can notify through the same event for properties of
        ''' its own.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class professionnel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The XmlElement attribute, not XmlArray, applies to this array, so it serializes as
        ''' repeated adressesMail elements placed directly inside the professionnel element, with no
        ''' wrapper. IsNullable makes a Nothing entry appear as an element marked xsi:nil. A Nothing
        ''' array writes no elements, and reading XML with none leaves the field Nothing rather than
        ''' an empty array.
        ''' </summary>
        Private adressesMailField() As String
        
        Private nomField As String
        
        Private numeroTelephoneField() As String
        
        Private prenomField As String
        
        Private professionField As String
        
        ''' <summary>
        ''' Holds the nested location records, and each one is written with situationExercice's own
        ''' element order. An empty or Nothing array produces no situationsExercice element at all.
        ''' </summary>
        Private situationsExerciceField() As situationExercice
        
        Private specialiteField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("adressesMail", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)>  _
        Public Property adressesMail() As String()
            Get
                Return Me.adressesMailField
            End Get
            Set
                ' The setter keeps the caller's array reference without copying it. Changing items
                ' inside that array later alters this object without raising PropertyChanged; only
                ' replacing the whole array notifies.
                Me.adressesMailField = value
                Me.RaisePropertyChanged("adressesMail")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                Me.nomField = value
                Me.RaisePropertyChanged("nom")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("numeroTelephone", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=2)>  _
        Public Property numeroTelephone() As String()
            Get
                Return Me.numeroTelephoneField
            End Get
            Set
                Me.numeroTelephoneField = value
                Me.RaisePropertyChanged("numeroTelephone")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property prenom() As String
            Get
                Return Me.prenomField
            End Get
            Set
                Me.prenomField = value
                Me.RaisePropertyChanged("prenom")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property profession() As String
            Get
                Return Me.professionField
            End Get
            Set
                Me.professionField = value
                Me.RaisePropertyChanged("profession")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("situationsExercice", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=5)>  _
        Public Property situationsExercice() As situationExercice()
            Get
                Return Me.situationsExerciceField
            End Get
            Set
                Me.situationsExerciceField = value
                Me.RaisePropertyChanged("situationsExercice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property specialite() As String
            Get
                Return Me.specialiteField
            End Get
            Set
                Me.specialiteField = value
                Me.RaisePropertyChanged("specialite")
            End Set
        End Property
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://services.msg.mss.asip.fr/")>  _
    Public Class ErreurFonctionnelle
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unlike the other single-value strings in this namespace, code is nillable. A Nothing
        ''' code is written as an element marked xsi:nil instead of being omitted.
        ''' </summary>
        Private codeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true, Order:=0)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                Me.RaisePropertyChanged("code")
            End Set
        End Property
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
