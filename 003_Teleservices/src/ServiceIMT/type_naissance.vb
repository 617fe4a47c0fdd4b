' Maps two Vitale XML types for XmlSerializer. type_naissance is an element whose text content is
' Value, with a rang attribute. type_nomDetaille carries all its data as attributes: civilite,
' which is optional through a Specified flag, then prenom and three nom strings. Neither class
' refers to the other. Both follow the same pattern of a backing field, a serialization attribute
' on each property, and a setter that stores the value and then raises PropertyChanged with the
' property's name.
Option Strict On
Option Explicit On


Namespace ServiceIMT
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Class type_naissance
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' rang is kept as a string, so the serializer neither parses nor checks it; any numeric or
        ''' ordering meaning is left to the caller.
        ''' </summary>
        Private rangField As String
        
        ''' <summary>
        ''' Written as the element's text node between the tags, alongside the rang attribute.
        ''' </summary>
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property rang() As String
            Get
                Return Me.rangField
            End Get
            Set
                Me.rangField = value
                Me.RaisePropertyChanged("rang")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Same Value/value naming as in type_identifiant: within Set, value is the
                ' incoming parameter, so this stores it rather than recursing into the property.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Class type_nomDetaille
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Typed as long_civilite and written as an attribute, but only while civiliteSpecified is
        ''' True.
        ''' </summary>
        Private civiliteField As long_civilite
        
        ''' <summary>
        ''' Follows XmlSerializer's Specified convention. Reading a document that has civilite sets
        ''' this to True. Leaving it False drops civilite from the output whatever civiliteField
        ''' holds.
        ''' </summary>
        Private civiliteFieldSpecified As Boolean
        
        Private prenomField As String
        
        ''' <summary>
        ''' nomUsuel, nomUsage and nomFamille are independent attributes; nothing here fills one
        ''' from another, and any left as Nothing is omitted when written.
        ''' </summary>
        Private nomUsuelField As String
        
        Private nomUsageField As String
        
        Private nomFamilleField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property civilite() As long_civilite
            Get
                Return Me.civiliteField
            End Get
            Set
                ' Storing civilite does not set civiliteSpecified, so callers must set both for
                ' the attribute to appear.
                Me.civiliteField = value
                Me.RaisePropertyChanged("civilite")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property civiliteSpecified() As Boolean
            Get
                Return Me.civiliteFieldSpecified
            End Get
            Set
                Me.civiliteFieldSpecified = value
                Me.RaisePropertyChanged("civiliteSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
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
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomUsuel() As String
            Get
                Return Me.nomUsuelField
            End Get
            Set
                Me.nomUsuelField = value
                Me.RaisePropertyChanged("nomUsuel")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomUsage() As String
            Get
                Return Me.nomUsageField
            End Get
            Set
                Me.nomUsageField = value
                Me.RaisePropertyChanged("nomUsage")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nomFamille() As String
            Get
                Return Me.nomFamilleField
            End Get
            Set
                Me.nomFamilleField = value
                Me.RaisePropertyChanged("nomFamille")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The local copy guards against a handler being removed between the Nothing test and
            ' the call.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                ' A listener that throws propagates out of the setter after the field is already
                ' updated, so the new value stays stored.
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
