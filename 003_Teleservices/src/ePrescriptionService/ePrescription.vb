' Declares data classes that XmlSerializer maps to and from XML in the urn:ir:e_prescr_inf_modif
' namespace. Each class keeps its values in private fields behind get/set properties, and the XML
' attributes on each property decide whether a value becomes an XML attribute, the element's text,
' or a child element at a fixed position. Nesting runs one way:
' EXECUTANT_SE_ARCONSEPRESCR_INF_MODIF holds an array of STS_SE_ARCONSEPRESCR_INF_MODIF and its
' own identity object, and each STS holds a separate identity type; the LIG* classes do not
' reference the others. Every setter stores its value and then raises PropertyChanged through that
' class's own RaisePropertyChanged, so listeners see each assignment, including those
' XmlSerializer makes while reading. No class validates its values or shares state with another.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    ''' <summary>
    ''' The debugger steps over this class's members. The Serializable mark makes it eligible for
    ''' runtime serialization as well as XmlSerializer. This type and
    ''' IdentiteString_STS_SE_ARCONSEPRESCR_INF_MODIF have the same shape but are distinct types, so
    ''' an instance of one cannot be assigned where the other is expected. Example: R = "a" and
    ''' Value = "b" serialize as a single element with the attribute R="a" and the text b. The
    ''' element takes its name from the parent property, Identifiant.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IdentiteString_EXECUTANT_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backs R. When it is Nothing, the R attribute is left out of the XML. An empty string
        ''' still writes R="".
        ''' </summary>
        Private rField As String
        
        ''' <summary>
        ''' Backs Value, which is written as the element's text content rather than as a child
        ''' element. XmlSerializer accepts only one XmlText member per type.
        ''' </summary>
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property R() As String
            Get
                Return Me.rField
            End Get
            Set
                ' The field is assigned before the notification, so a handler that reads R back
                ' sees the new value.
                Me.rField = value
                ' The name passed must match the property name exactly, because listeners compare
                ' it with the property they track. Renaming R without changing this string breaks
                ' that link without any error. The event fires on every set, even when the value
                ' is unchanged.
                Me.RaisePropertyChanged("R")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Inside a VB property setter, value is the incoming argument, not the Value
                ' property.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with a hidden field named PropertyChangedEvent, and
        ''' RaisePropertyChanged reads that field directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Declared Protected so that a derived class can raise the same notification for members
        ''' it adds.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate into a local first means a handler removed on another thread
            ' between the test and the call cannot leave the call with Nothing.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Not binds more loosely than Is, so this reads as Not (handler Is Nothing). With no
            ' subscribers the method does nothing.
            If (Not (handler) Is Nothing) Then
                ' Each handler receives this instance as sender and a new args object whose
                ' PropertyName is the given name.
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IdentiteString_STS_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backs R for the STS identity. It maps exactly as in the EXECUTANT identity type, but the
        ''' two are separate types, so a change to one XML layout has to be made in the other as
        ''' well if both should match.
        ''' </summary>
        Private rField As String
        
        ''' <summary>
        ''' Same text-content mapping as in the other identity type: this string becomes the body of
        ''' the STS's Identifiant element.
        ''' </summary>
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property R() As String
            Get
                Return Me.rField
            End Get
            Set
                Me.rField = value
                ' Raised after the store, as in every setter here. A listener that sets R again
                ' from inside its handler re-enters this setter.
                Me.RaisePropertyChanged("R")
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
        
        ''' <summary>
        ''' Each class declares its own event and raiser, so subscribing to a parent object does not
        ''' report changes made inside its child objects.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' A null test on the local copy, not on the field, so the call below cannot see
            ' Nothing.
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class STS_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This is the only child element of an STS element. When it is Nothing, the serializer
        ''' writes an STS element with no content.
        ''' </summary>
        Private identifiantField As IdentiteString_STS_SE_ARCONSEPRESCR_INF_MODIF
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Identifiant() As IdentiteString_STS_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.identifiantField
            End Get
            Set
                Me.identifiantField = value
                ' Replacing the identity object raises the event here. Changing R or Value on the
                ' existing object raises only that object's own event.
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EXECUTANT_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The seven child elements are written in Order 0 through 6: IdentifiantRPPS,
        ''' IdentifiantRPPSSecondaire, Specialite, Nom, Prenom, STS, Identifiant. Once any member of
        ''' a type uses Order, XmlSerializer requires every serialized member of that type to
        ''' declare one, so a new property needs its own Order value.
        ''' </summary>
        Private identifiantRPPSField As String
        
        ''' <summary>
        ''' A null string element is left out of the output, so any of these name and identifier
        ''' fields can be missing without leaving a gap in the sequence.
        ''' </summary>
        Private identifiantRPPSSecondaireField As String
        
        Private specialiteField As String
        
        Private nomField As String
        
        Private prenomField As String
        
        ''' <summary>
        ''' Array of STS entries. XmlElementAttribute("STS") writes each entry as its own STS
        ''' element directly inside this element, with no wrapping array element. Example: two
        ''' entries produce two consecutive STS elements after Prenom and before Identifiant, and
        ''' Nothing produces none.
        ''' </summary>
        Private sTSField() As STS_SE_ARCONSEPRESCR_INF_MODIF
        
        ''' <summary>
        ''' The identity element comes last, at Order 6, after all STS elements.
        ''' </summary>
        Private identifiantField As IdentiteString_EXECUTANT_SE_ARCONSEPRESCR_INF_MODIF
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdentifiantRPPS() As String
            Get
                Return Me.identifiantRPPSField
            End Get
            Set
                Me.identifiantRPPSField = value
                ' The strings here are checked only at runtime, so a misspelled name goes
                ' unreported and reaches no matching listener.
                Me.RaisePropertyChanged("IdentifiantRPPS")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("STS", Order:=5)>  _
        Public Property STS() As STS_SE_ARCONSEPRESCR_INF_MODIF()
            Get
                ' Returns the stored array itself, so a caller that changes an entry through this
                ' reference changes this object's contents.
                Return Me.sTSField
            End Get
            Set
                ' Setting STS replaces the array reference. Writing into an entry of the existing
                ' array raises no notification on this object.
                Me.sTSField = value
                Me.RaisePropertyChanged("STS")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Identifiant() As IdentiteString_EXECUTANT_SE_ARCONSEPRESCR_INF_MODIF
            Get
                Return Me.identifiantField
            End Get
            Set
                Me.identifiantField = value
                ' Fires after the new identity is stored, whether or not it is Nothing.
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' The same guarded pattern appears in every class in this file, so a change to how
            ' notifications are raised has to be repeated in each one.
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Id maps to xsd:integer but is held as a String, so the serializer never turns it into a
        ''' .NET number and no Int32 or Int64 range applies to it.
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Written second, after Id and before CommentairePS, as fixed by the Order values 0 to 2.
        ''' </summary>
        Private detailModificationField As String
        
        ''' <summary>
        ''' The last of the three elements. When it is Nothing the element is omitted, so the XML
        ''' may end at DetailModification.
        ''' </summary>
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                ' Setting Id to the same text again still raises the event, because no equality
                ' check is made.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                Me.detailModificationField = value
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LIGORTHOPHONISTE_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same three-element layout as LIGORTHOPTISTE_SE_ARCONSEPRESCR_INF_MODIF: Id,
        ''' DetailModification, CommentairePS. It is a distinct type, so instances cannot be passed
        ''' interchangeably.
        ''' </summary>
        Private idField As String
        
        Private detailModificationField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' Stores the text without parsing it. A value that is not a valid integer is
                ' caught only when the XML is produced or checked elsewhere.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                Me.detailModificationField = value
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' No subscribers means no work, so objects built only for serialization pay little for
            ' the notifications.
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LIGPEDICURE_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Another class with the three elements Id, DetailModification and CommentairePS, declared
        ''' under the same XML namespace as the others.
        ''' </summary>
        Private idField As String
        
        Private detailModificationField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' Holding Id as a String lets it carry long digit strings that would overflow a
                ' .NET integer type.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                Me.detailModificationField = value
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LIGINFIRMIER_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same three-element layout again, with Order 0 to 2 fixing the element sequence.
        ''' </summary>
        Private idField As String
        
        Private detailModificationField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                Me.detailModificationField = value
                ' The event name must stay "DetailModification" to match the property. Listeners
                ' bound to another spelling are never notified.
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                Me.commentairePSField = value
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf_modif"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LIGBIO_SE_ARCONSEPRESCR_INF_MODIF
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' LIGBIO adds NbRenouv and Origine. Its five elements are written in the order Id,
        ''' NbRenouv, DetailModification, Origine, CommentairePS, so it does not share the
        ''' three-element layout of the other LIG classes.
        ''' </summary>
        Private idField As String
        
        ''' <summary>
        ''' Like Id, this is xsd:integer held as a String. Example: NbRenouv = "3" is written as an
        ''' NbRenouv element whose text is 3, placed between Id and DetailModification.
        ''' </summary>
        Private nbRenouvField As String
        
        Private detailModificationField As String
        
        Private origineField As String
        
        Private commentairePSField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)>  _
        Public Property NbRenouv() As String
            Get
                Return Me.nbRenouvField
            End Get
            Set
                ' The string is stored as given. Leading zeros or signs are not normalized at this
                ' point.
                Me.nbRenouvField = value
                Me.RaisePropertyChanged("NbRenouv")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DetailModification() As String
            Get
                Return Me.detailModificationField
            End Get
            Set
                Me.detailModificationField = value
                Me.RaisePropertyChanged("DetailModification")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Origine() As String
            Get
                ' Origine is a plain string element at Order 3. Nothing omits it, and the empty
                ' string writes an empty element.
                Return Me.origineField
            End Get
            Set
                Me.origineField = value
                Me.RaisePropertyChanged("Origine")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CommentairePS() As String
            Get
                Return Me.commentairePSField
            End Get
            Set
                Me.commentairePSField = value
                ' The last notification name in the file, and it must match the property name
                ' CommentairePS exactly.
                Me.RaisePropertyChanged("CommentairePS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The same local copy of the delegate, taken before the null test, so a concurrent
            ' unsubscribe cannot leave the call with Nothing.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
