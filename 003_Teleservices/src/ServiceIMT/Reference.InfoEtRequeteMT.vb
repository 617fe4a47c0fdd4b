' Defines the XML message shapes exchanged with a SOAP web service. SI_REQMT_SI_REQMT is the
' request: a timestamp plus a beneficiary. SI_INFOMT_SI_INFOMT is the reply, which adds a
' Message_SI_INFOMT holding Code and Libelle. Each envelope nests a beneficiary, which nests
' Matricule objects for Nir and NirOD and a coverage object, and XmlSerializer walks this tree top
' down when writing or reading. Every property setter stores its value and then raises
' PropertyChanged with the property name, so listeners see each assignment. AttributedURIType
' carries a WS-Addressing URI as element text plus any extra attributes.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceIMT
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Partial Public Class Matricule_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing store for Num. It stays Nothing until set or read from XML, and when Nothing the
        ''' serializer omits the Num element.
        ''' </summary>
        Private numField As String
        
        Private cleField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Num() As String
            Get
                Return Me.numField
            End Get
            Set
                ' The field is written before the event fires, so any handler that reads Num
                ' already gets the new value.
                Me.numField = value
                ' The setter compares nothing, so this fires even when the same value is assigned
                ' again. The name string must match the property name exactly, or bound listeners
                ' will not refresh.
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
                ' Cle follows Num on the wire because of its Order of 1. Every element member of a
                ' class must carry an Order once any one of them does, or XmlSerializer rejects
                ' the type.
                Me.cleField = value
                Me.RaisePropertyChanged("Cle")
            End Set
        End Property
        
        ''' <summary>
        ''' Declaring this event makes VB create a hidden delegate field named PropertyChangedEvent,
        ''' which RaisePropertyChanged reads directly. Every AddHandler subscription is combined
        ''' into that one delegate.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied into a local first, so a handler removed on another thread
            ' between the Nothing test and the call cannot turn the call into a
            ' NullReferenceException.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing, and the setter only stores the value.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the setter's thread. An exception thrown by a
                ' handler propagates out of the setter, although the field already holds the new
                ' value.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Partial Public Class Beneficiaire_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nir and NirOD are two separate Matricule_SI_INFOMT objects, each serialized as its own
        ''' nested element containing Num then Cle. Either may be Nothing, and then its element is
        ''' left out.
        ''' </summary>
        Private nirField As Matricule_SI_INFOMT
        
        Private nirODField As Matricule_SI_INFOMT
        
        ''' <summary>
        ''' The birth field is kept as a plain String. This class does no date parsing or format
        ''' check on it.
        ''' </summary>
        Private dateNaiField As String
        
        ''' <summary>
        ''' Although held as a String, RangNai is declared to the serializer as xs:integer. This
        ''' class itself does no parsing or range check.
        ''' </summary>
        Private rangNaiField As String
        
        Private cOUVERTUREField As Couverture_SI_INFOMT
        
        ''' <summary>
        ''' IMT exists only on this reply-side beneficiary. Beneficiaire_SI_REQMT has no such field,
        ''' so a request built from these classes cannot carry it.
        ''' </summary>
        Private iMTField As MedecinTraitant_SI_INFOMT
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property RangNai() As String
            Get
                ' The getter returns the stored text as is. A caller needing a number must convert
                ' it and handle Nothing or non-numeric text itself.
                Return Me.rangNaiField
            End Get
            Set
                Me.rangNaiField = value
                Me.RaisePropertyChanged("RangNai")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property IMT() As MedecinTraitant_SI_INFOMT
            Get
                Return Me.iMTField
            End Get
            Set
                Me.iMTField = value
                ' Replacing the whole IMT object raises the event here. Changes made inside the
                ' nested object raise only that object's own PropertyChanged, not this one.
                Me.RaisePropertyChanged("IMT")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each class repeats its own copy of this helper, because there is no shared base class;
        ''' all of them inherit Object directly.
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
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Partial Public Class Message_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Code and Libelle are plain strings filled from the reply's MESSAGE element, with no
        ''' parsing in this class.
        ''' </summary>
        Private codeField As String
        
        Private libelleField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                ' Raising by the literal name "Code" means renaming the property also requires
                ' updating this string.
                Me.RaisePropertyChanged("Code")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Libelle() As String
            Get
                Return Me.libelleField
            End Get
            Set
                Me.libelleField = value
                Me.RaisePropertyChanged("Libelle")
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
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:si_infomt")>  _
    Partial Public Class SI_INFOMT_SI_INFOMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Date is a value type, so an unset Temps holds Date.MinValue. With no Specified flag on
        ''' this reply class, Temps is always written as an element on serialization.
        ''' </summary>
        Private tempsField As Date
        
        ''' <summary>
        ''' MESSAGE comes second in the reply, between Temps and BENEFICIAIRE, following the Order
        ''' values.
        ''' </summary>
        Private mESSAGEField As Message_SI_INFOMT
        
        Private bENEFICIAIREField As Beneficiaire_SI_INFOMT
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property MESSAGE() As Message_SI_INFOMT
            Get
                ' This returns Nothing when the reply has no MESSAGE element, so callers must test
                ' it before reading Code or Libelle.
                Return Me.mESSAGEField
            End Get
            Set
                Me.mESSAGEField = value
                Me.RaisePropertyChanged("MESSAGE")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property BENEFICIAIRE() As Beneficiaire_SI_INFOMT
            Get
                ' BENEFICIAIRE is Nothing when the reply omits it. Reading Nir or IMT through it
                ' without a test then throws NullReferenceException.
                Return Me.bENEFICIAIREField
            End Get
            Set
                Me.bENEFICIAIREField = value
                Me.RaisePropertyChanged("BENEFICIAIRE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Listeners on this envelope hear only about its own three properties, never about
                ' changes deep inside MESSAGE or BENEFICIAIRE.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Partial Public Class Couverture_SI_REQMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' GrandRegime, Organisme and EntiteGestion are three coverage identifiers kept as text and
        ''' sent in that order. Changing their Order values changes the element sequence the service
        ''' receives.
        ''' </summary>
        Private grandRegimeField As String
        
        Private organismeField As String
        
        Private entiteGestionField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property GrandRegime() As String
            Get
                Return Me.grandRegimeField
            End Get
            Set
                ' The value is stored without trimming or validation, so whatever text is assigned
                ' is what gets serialized.
                Me.grandRegimeField = value
                Me.RaisePropertyChanged("GrandRegime")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender passed is the Couverture_SI_REQMT instance itself, letting one
                ' handler serve several coverage objects.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Partial Public Class Matricule_SI_REQMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Matricule_SI_REQMT is the request-side twin of Matricule_SI_INFOMT, with the same two
        ''' members and XML namespace. The two are unrelated .NET classes, so one cannot be assigned
        ''' to a property typed as the other; values must be copied member by member.
        ''' </summary>
        Private numField As String
        
        Private cleField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Num() As String
            Get
                Return Me.numField
            End Get
            Set
                ' Num and Cle are independent. Setting one never clears or checks the other, so a
                ' half-filled Matricule serializes with only the non-Nothing element.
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
    Partial Public Class Beneficiaire_SI_REQMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The request beneficiary mirrors the reply one through COUVERTURE but stops there, with
        ''' no IMT member.
        ''' </summary>
        Private nirField As Matricule_SI_REQMT
        
        Private nirODField As Matricule_SI_REQMT
        
        Private dateNaiField As String
        
        Private rangNaiField As String
        
        ''' <summary>
        ''' COUVERTURE is typed Couverture_SI_REQMT, whose three string members are shown above.
        ''' </summary>
        Private cOUVERTUREField As Couverture_SI_REQMT
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nir() As Matricule_SI_REQMT
            Get
                Return Me.nirField
            End Get
            Set
                Me.nirField = value
                Me.RaisePropertyChanged("Nir")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DateNai() As String
            Get
                Return Me.dateNaiField
            End Get
            Set
                ' DateNai is kept as text, so the caller decides the date format placed in the
                ' request. This class applies none.
                Me.dateNaiField = value
                Me.RaisePropertyChanged("DateNai")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property RangNai() As String
            Get
                ' Like the reply side, RangNai is mapped as xs:integer while held as a String.
                Return Me.rangNaiField
            End Get
            Set
                Me.rangNaiField = value
                Me.RaisePropertyChanged("RangNai")
            End Set
        End Property
        
        '''<remarks/>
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
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:si_reqmt")>  _
    Partial Public Class SI_REQMT_SI_REQMT
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Temps holds the request timestamp. Whether it is written at all depends on
        ''' tempsFieldSpecified.
        ''' </summary>
        Private tempsField As Date
        
        ''' <summary>
        ''' XmlSerializer pairs this flag with Temps by the TempsSpecified naming pattern. Temps is
        ''' written only when the flag is True, and on reading the flag is set True when a Temps
        ''' element is present.
        ''' </summary>
        Private tempsFieldSpecified As Boolean
        
        Private bENEFICIAIREField As Beneficiaire_SI_REQMT
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Temps() As Date
            Get
                ' After deserializing a request without a Temps element, this returns
                ' Date.MinValue and TempsSpecified is False.
                Return Me.tempsField
            End Get
            Set
                ' Assigning Temps does not touch TempsSpecified, so a caller must set both. For
                ' example, setting Temps to the current time but leaving TempsSpecified False
                ' sends a request with no Temps element.
                Me.tempsField = value
                Me.RaisePropertyChanged("Temps")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TempsSpecified() As Boolean
            Get
                ' The XmlIgnore attribute keeps this flag from being serialized as an element of
                ' its own. It only decides whether Temps appears.
                Return Me.tempsFieldSpecified
            End Get
            Set
                ' Changing the flag raises its own event with the name "TempsSpecified", separate
                ' from any Temps notification.
                Me.tempsFieldSpecified = value
                Me.RaisePropertyChanged("TempsSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property BENEFICIAIRE() As Beneficiaire_SI_REQMT
            Get
                ' BENEFICIAIRE is the second and last element of the request. If it is Nothing,
                ' the request goes out with only the optional Temps.
                Return Me.bENEFICIAIREField
            End Get
            Set
                Me.bENEFICIAIREField = value
                Me.RaisePropertyChanged("BENEFICIAIRE")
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
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Partial Public Class AttributedURIType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' On reading, XmlSerializer fills this with every attribute of the element that no other
        ''' member maps, which here means all of them. On writing, each XmlAttribute in the array is
        ''' emitted back onto the element, and a Nothing array emits none.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        ''' <summary>
        ''' Value is the element's text content, declared as xs:anyURI. It is stored as a plain
        ''' String, with no URI parsing in this class.
        ''' </summary>
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                ' The getter hands back the stored array itself, so changes made to its items by a
                ' caller alter what gets serialized.
                Return Me.anyAttrField
            End Get
            Set
                ' Only reassigning the whole array raises PropertyChanged. Editing an item inside
                ' the current array raises nothing.
                Me.anyAttrField = value
                Me.RaisePropertyChanged("AnyAttr")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute(DataType:="anyURI")>  _
        Public Property Value() As String
            Get
                ' Because of XmlText, there is no child element here. The URI is the element's own
                ' inner text, and it reads back as Nothing or empty when the element has no text.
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
                ' As in the other classes, the event is raised after the field update, with this
                ' AttributedURIType instance as the sender.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
