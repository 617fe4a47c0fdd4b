' Describes the XML shape of a reply for XmlSerializer. type_teledeclarerMTResponse wraps one
' REPMTRAIT element, which carries an Identification string, an optional Temps timestamp and a
' DECLARATION child as elements, plus Nature and Version as attributes. The serializer reads and
' writes both classes only through their public properties. It emits elements in the Order given.
' Every setter stores the value and then raises PropertyChanged with the property's own name, so
' listeners are notified whether the serializer or other code makes the assignment.
Option Strict On
Option Explicit On


Namespace ServiceIMT
    
    ''' <summary>
    ''' Elements map to the REPMTRAIT XML namespace. Each element property carries an Order, and
    ''' XmlSerializer rejects a class where some element members have an Order and others do not, so
    ''' any new element property needs its own Order value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
    Public Class REPMTRAIT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private identificationField As String
        
        ''' <summary>
        ''' Date is a value type, so an unset Temps holds Date.MinValue rather than Nothing;
        ''' tempsFieldSpecified, not this value, is what marks the timestamp as present.
        ''' </summary>
        Private tempsField As Date
        
        ''' <summary>
        ''' Paired with Temps through the XmlSerializer Specified convention: Temps is written only
        ''' while this is True, and reading a document that contains Temps sets it to True.
        ''' </summary>
        Private tempsFieldSpecified As Boolean
        
        Private dECLARATIONField As Declaration
        
        Private natureField As String
        
        Private versionField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Identification() As String
            Get
                Return Me.identificationField
            End Get
            Set
                Me.identificationField = value
                Me.RaisePropertyChanged("Identification")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TempsSpecified() As Boolean
            Get
                Return Me.tempsFieldSpecified
            End Get
            Set
                ' Assigning Temps does not touch this flag, so callers must also set
                ' TempsSpecified to True or Temps is left out of the written XML.
                Me.tempsFieldSpecified = value
                Me.RaisePropertyChanged("TempsSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DECLARATION() As Declaration
            Get
                Return Me.dECLARATIONField
            End Get
            Set
                ' Declaration is a reference type; if it is left as Nothing, the DECLARATION
                ' element is omitted on write.
                Me.dECLARATIONField = value
                Me.RaisePropertyChanged("DECLARATION")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Reads the event's backing delegate into a local once, so a handler removed on
            ' another thread between the Nothing test and the call cannot leave a Nothing delegate
            ' to invoke.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                ' Fires on every assignment, even when the new value equals the old one, because
                ' no setter compares values before raising.
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
    Public Class type_teledeclarerMTResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rEPMTRAITField As REPMTRAIT
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT", Order:=0)>  _
        Public Property REPMTRAIT() As REPMTRAIT
            Get
                ' The element is qualified with the REPMTRAIT namespace rather than this class's
                ' own namespace, so the wrapped child is written in the same namespace its type
                ' declares.
                Return Me.rEPMTRAITField
            End Get
            Set
                Me.rEPMTRAITField = value
                Me.RaisePropertyChanged("REPMTRAIT")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Same local-copy guard as in REPMTRAIT; each class keeps its own event and helper
            ' because the two share no base class.
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
