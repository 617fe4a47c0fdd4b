' Describes a nested CPS structure for XmlSerializer. type_donnees_CPS holds a porteur, whose
' situationExercice holds a situationFacturation, whose identifiantFacturation is a
' type_identifiantType, so data runs five levels from the root down to a keyed identifier.
' type_identifiant models an element whose text content is Value, with a cle attribute beside it.
' Its two subclasses each add a type attribute and reuse the base class's notification. Every
' class stores values in a private backing field, maps each property to an element, attribute or
' text node, and raises PropertyChanged after each store.
Option Strict On
Option Explicit On


Namespace ServiceIMT
    
    ''' <summary>
    ''' XmlInclude registers both subclasses with the serializer. A member declared as
    ''' type_identifiant can then hold either subclass, and the serializer writes an xsi:type naming
    ''' the concrete class. A new subclass must be listed here as well, or serializing it through a
    ''' base-typed member fails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiantType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiantNational))>  _
    Public Class type_identifiant
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the cle attribute, written on the same element whose text node is Value.
        ''' </summary>
        Private cleField As String
        
        ''' <summary>
        ''' Becomes the element's text content through XmlText, so the identifier sits between the
        ''' tags while cle and any subclass type sit as attributes.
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
                ' Each notification passes the property's exact name, lower-case cle included;
                ' nothing ties the string to the property, so renaming a property means changing
                ' this string with it.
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
                ' The property Value and the implicit setter parameter value differ only in case;
                ' inside Set the name resolves to the parameter, so this stores the incoming value
                ' rather than calling the property.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                ' Runs on the caller's thread synchronously; a handler that throws escapes the
                ' setter, but the field has already been updated by then.
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_identifiantType
        Inherits type_identifiant
        
        ''' <summary>
        ''' Declared separately from type_identifiantNational's own typeField. Both subclasses keep
        ''' the type attribute independently, so code holding a type_identifiant must cast to the
        ''' concrete class to read type.
        ''' </summary>
        Private typeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                ' Calls the inherited protected RaisePropertyChanged, so notifications go out
                ' through the base class's PropertyChanged event; neither subclass declares an
                ' event of its own.
                Me.RaisePropertyChanged("type")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_identifiantNational
        Inherits type_identifiant
        
        ''' <summary>
        ''' Same shape as type_identifiantType. The two differ only by class, which the serializer
        ''' records through xsi:type when one sits behind a member declared as type_identifiant.
        ''' </summary>
        Private typeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                Me.RaisePropertyChanged("type")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_situationFacturation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Declared as the subclass, so this element takes cle, type and text from
        ''' type_identifiantType. Because the declared type is already concrete, an instance of
        ''' exactly that class is written without xsi:type.
        ''' </summary>
        Private identifiantFacturationField As type_identifiantType
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property identifiantFacturation() As type_identifiantType
            Get
                Return Me.identifiantFacturationField
            End Get
            Set
                Me.identifiantFacturationField = value
                ' Raises only for the reference swap; edits made later to the held identifier
                ' raise on that object, not on this situationFacturation.
                Me.RaisePropertyChanged("identifiantFacturation")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same guard as elsewhere: the delegate is read once into a local before it is tested
            ' and invoked.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_situationExercice
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The middle link in the chain from situationExercice down to identifiantFacturation. When
        ''' left as Nothing, this element and every deeper level are simply absent from the written
        ''' XML.
        ''' </summary>
        Private situationFacturationField As type_situationFacturation
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property situationFacturation() As type_situationFacturation
            Get
                Return Me.situationFacturationField
            End Get
            Set
                Me.situationFacturationField = value
                Me.RaisePropertyChanged("situationFacturation")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_porteur
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Child element of porteur. The three name strings below are written as attributes on the
        ''' porteur element itself, not as child elements.
        ''' </summary>
        Private situationExerciceField As type_situationExercice
        
        Private nomPatronymiqueField As String
        
        Private nomMaritalField As String
        
        Private prenomUsuelField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property situationExercice() As type_situationExercice
            Get
                Return Me.situationExerciceField
            End Get
            Set
                Me.situationExerciceField = value
                Me.RaisePropertyChanged("situationExercice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomPatronymique() As String
            Get
                Return Me.nomPatronymiqueField
            End Get
            Set
                ' Each name is stored exactly as given, with no trimming or case change. A Nothing
                ' value drops that attribute from the output.
                Me.nomPatronymiqueField = value
                Me.RaisePropertyChanged("nomPatronymique")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomMarital() As String
            Get
                Return Me.nomMaritalField
            End Get
            Set
                Me.nomMaritalField = value
                Me.RaisePropertyChanged("nomMarital")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property prenomUsuel() As String
            Get
                Return Me.prenomUsuelField
            End Get
            Set
                Me.prenomUsuelField = value
                Me.RaisePropertyChanged("prenomUsuel")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Class type_donnees_CPS
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Root of the chain: porteur, then situationExercice, situationFacturation and
        ''' identifiantFacturation.
        ''' </summary>
        Private porteurField As type_porteur
        
        ''' <summary>
        ''' Starts at "01.00", so a new instance writes that niveau attribute without any
        ''' assignment. Deserializing overwrites it when the document carries niveau and leaves
        ''' "01.00" when the attribute is absent.
        ''' </summary>
        Private niveauField As String = "01.00"
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property porteur() As type_porteur
            Get
                Return Me.porteurField
            End Get
            Set
                ' Assigning a new porteur replaces the whole subtree and raises only "porteur".
                ' Changes inside the nested objects raise their own PropertyChanged, not this one.
                Me.porteurField = value
                Me.RaisePropertyChanged("porteur")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property niveau() As String
            Get
                Return Me.niveauField
            End Get
            Set
                ' Any string is accepted; setting Nothing removes the niveau attribute on write
                ' instead of restoring "01.00".
                Me.niveauField = value
                Me.RaisePropertyChanged("niveau")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                ' Passes Me as sender, so a listener attached to several levels of the chain can
                ' tell which object changed.
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
