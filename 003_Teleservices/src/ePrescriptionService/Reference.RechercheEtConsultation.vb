' Holds the XML payload classes for an e-prescription web service: one set of search criteria for
' prescriptions, one error record, and the patient and identifier records used in execution data.
' XmlSerializer reads and writes each class, following the XML namespace on its type and the Order
' on each property. Value-type dates travel with a matching Specified flag that decides whether
' the element is written. Every setter stores the new value and then calls the class's own
' RaisePropertyChanged, so a bound view or a caller is notified of each assignment. The classes
' only hold data; nothing here checks, converts or parses values beyond what the serializer does.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:recheprescr")>  _
    Partial Public Class SE_RECHEPRESCR_SE_RECHEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so this field starts at Date.MinValue. The
        ''' matching Specified flag, not the date itself, tells the serializer whether a Horodatage
        ''' element exists.
        ''' </summary>
        Private horodatageField As Date
        
        ''' <summary>
        ''' Starts False, so a new instance writes no Horodatage element until a caller sets the
        ''' flag to True. When XmlSerializer reads XML, it sets the flag to True only if the element
        ''' was present.
        ''' </summary>
        Private horodatageFieldSpecified As Boolean
        
        Private typePrescriptionField As String
        
        Private sousTypeField As String
        
        Private datePrescriptionDebutField As Date
        
        Private datePrescriptionDebutFieldSpecified As Boolean
        
        Private datePrescriptionFinField As Date
        
        Private datePrescriptionFinFieldSpecified As Boolean
        
        Private dateExecutionDebutField As Date
        
        Private dateExecutionDebutFieldSpecified As Boolean
        
        Private dateExecutionFinField As Date
        
        Private dateExecutionFinFieldSpecified As Boolean
        
        Private dateModificationDebutField As Date
        
        Private dateModificationDebutFieldSpecified As Boolean
        
        Private dateModificationFinField As Date
        
        Private dateModificationFinFieldSpecified As Boolean
        
        ''' <summary>
        ''' The String criteria from here on have no Specified flag: a value left at Nothing is
        ''' simply omitted from the XML.
        ''' </summary>
        Private numNIRODField As String
        
        Private numNIRField As String
        
        Private dateNaiField As String
        
        Private rangField As String
        
        ''' <summary>
        ''' Nested object written as a child element at Order 13. If it stays Nothing, the whole
        ''' element is omitted.
        ''' </summary>
        Private pRESCRIPTEURField As PRESCRIPTEUR_SE_RECHEPRESCR
        
        ''' <summary>
        ''' Order values 0 through 13 fix the element sequence in the XML. XmlSerializer rejects a
        ''' type where only some serialized members carry Order, so any new element added here needs
        ''' its own unique Order value as well.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Horodatage() As Date
            Get
                Return Me.horodatageField
            End Get
            Set
                ' Assigning a timestamp does not change HorodatageSpecified. A caller must set
                ' both, or the value is silently dropped when the object is written.
                Me.horodatageField = value
                ' The event is raised after the field is stored, so handlers that read the
                ' property see the new value. There is no equality check, so assigning the same
                ' value again still raises the event.
                Me.RaisePropertyChanged("Horodatage")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer pairs it with Horodatage
        ''' purely by the name pattern member plus "Specified", so renaming either property breaks
        ''' the pairing without any compile error.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HorodatageSpecified() As Boolean
            Get
                Return Me.horodatageFieldSpecified
            End Get
            Set
                Me.horodatageFieldSpecified = value
                Me.RaisePropertyChanged("HorodatageSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' TypePrescription and SousType are written as given, at positions 1 and 2, and are
        ''' omitted only when left at Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property TypePrescription() As String
            Get
                Return Me.typePrescriptionField
            End Get
            Set
                Me.typePrescriptionField = value
                Me.RaisePropertyChanged("TypePrescription")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property SousType() As String
            Get
                Return Me.sousTypeField
            End Get
            Set
                Me.sousTypeField = value
                Me.RaisePropertyChanged("SousType")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType date makes the serializer write only the calendar part, in yyyy-MM-dd form. For
        ''' example, a value whose time part is 14:30 is sent without that time, and reading it back
        ''' gives midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=3)>  _
        Public Property DatePrescriptionDebut() As Date
            Get
                Return Me.datePrescriptionDebutField
            End Get
            Set
                Me.datePrescriptionDebutField = value
                Me.RaisePropertyChanged("DatePrescriptionDebut")
            End Set
        End Property
        
        ''' <summary>
        ''' Each date bound has its own flag. Setting only DatePrescriptionDebutSpecified to True
        ''' writes a lower-bound element and no DatePrescriptionFin element, so either end of the
        ''' range can be left out.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DatePrescriptionDebutSpecified() As Boolean
            Get
                Return Me.datePrescriptionDebutFieldSpecified
            End Get
            Set
                Me.datePrescriptionDebutFieldSpecified = value
                Me.RaisePropertyChanged("DatePrescriptionDebutSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Upper bound of the prescription-date range. The class does not check that it comes after
        ''' DatePrescriptionDebut.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=4)>  _
        Public Property DatePrescriptionFin() As Date
            Get
                Return Me.datePrescriptionFinField
            End Get
            Set
                Me.datePrescriptionFinField = value
                Me.RaisePropertyChanged("DatePrescriptionFin")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DatePrescriptionFinSpecified() As Boolean
            Get
                Return Me.datePrescriptionFinFieldSpecified
            End Get
            Set
                Me.datePrescriptionFinFieldSpecified = value
                Me.RaisePropertyChanged("DatePrescriptionFinSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' The execution-date range at Orders 5 and 6 follows the same value-plus-flag pattern as
        ''' the prescription range.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=5)>  _
        Public Property DateExecutionDebut() As Date
            Get
                Return Me.dateExecutionDebutField
            End Get
            Set
                Me.dateExecutionDebutField = value
                Me.RaisePropertyChanged("DateExecutionDebut")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateExecutionDebutSpecified() As Boolean
            Get
                Return Me.dateExecutionDebutFieldSpecified
            End Get
            Set
                Me.dateExecutionDebutFieldSpecified = value
                Me.RaisePropertyChanged("DateExecutionDebutSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' DateExecutionFin is written only when DateExecutionFinSpecified is True. Otherwise its
        ''' Date.MinValue default is never sent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=6)>  _
        Public Property DateExecutionFin() As Date
            Get
                Return Me.dateExecutionFinField
            End Get
            Set
                Me.dateExecutionFinField = value
                Me.RaisePropertyChanged("DateExecutionFin")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateExecutionFinSpecified() As Boolean
            Get
                Return Me.dateExecutionFinFieldSpecified
            End Get
            Set
                Me.dateExecutionFinFieldSpecified = value
                Me.RaisePropertyChanged("DateExecutionFinSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' The modification-date range at Orders 7 and 8 uses the same pattern again, so up to six
        ''' date bounds can be switched on independently.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=7)>  _
        Public Property DateModificationDebut() As Date
            Get
                Return Me.dateModificationDebutField
            End Get
            Set
                Me.dateModificationDebutField = value
                Me.RaisePropertyChanged("DateModificationDebut")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateModificationDebutSpecified() As Boolean
            Get
                Return Me.dateModificationDebutFieldSpecified
            End Get
            Set
                Me.dateModificationDebutFieldSpecified = value
                Me.RaisePropertyChanged("DateModificationDebutSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=8)>  _
        Public Property DateModificationFin() As Date
            Get
                Return Me.dateModificationFinField
            End Get
            Set
                Me.dateModificationFinField = value
                Me.RaisePropertyChanged("DateModificationFin")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateModificationFinSpecified() As Boolean
            Get
                Return Me.dateModificationFinFieldSpecified
            End Get
            Set
                Me.dateModificationFinFieldSpecified = value
                Me.RaisePropertyChanged("DateModificationFinSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' NumNIROD precedes NumNIR in the element order (9 before 10). Both are free text with no
        ''' format check in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property NumNIROD() As String
            Get
                Return Me.numNIRODField
            End Get
            Set
                Me.numNIRODField = value
                Me.RaisePropertyChanged("NumNIROD")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property NumNIR() As String
            Get
                Return Me.numNIRField
            End Get
            Set
                Me.numNIRField = value
                Me.RaisePropertyChanged("NumNIR")
            End Set
        End Property
        
        ''' <summary>
        ''' DateNai is a String, unlike the Date-typed range bounds above. It is sent exactly as the
        ''' caller formats it, with no date conversion and no Specified flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property DateNai() As String
            Get
                Return Me.dateNaiField
            End Get
            Set
                Me.dateNaiField = value
                Me.RaisePropertyChanged("DateNai")
            End Set
        End Property
        
        ''' <summary>
        ''' Rang is a String even though its schema type is integer. The class itself does no
        ''' numeric parsing or range check, and the text is stored as set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=12)>  _
        Public Property Rang() As String
            Get
                Return Me.rangField
            End Get
            Set
                Me.rangField = value
                Me.RaisePropertyChanged("Rang")
            End Set
        End Property
        
        ''' <summary>
        ''' Last element, at Order 13. Assigning a new object replaces the reference and raises
        ''' PropertyChanged for PRESCRIPTEUR. Later changes inside the nested object do not raise
        ''' this class's event.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property PRESCRIPTEUR() As PRESCRIPTEUR_SE_RECHEPRESCR
            Get
                Return Me.pRESCRIPTEURField
            End Get
            Set
                Me.pRESCRIPTEURField = value
                Me.RaisePropertyChanged("PRESCRIPTEUR")
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic backs this event with a hidden field named PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate into a local before the Nothing test means that a handler
            ' removed on another thread between the test and the call cannot cause a
            ' NullReferenceException.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the setter just stores the value and returns.
            If (Not (propertyChanged) Is Nothing) Then
                ' The name passed in is the literal string each setter supplies. If a property is
                ' renamed and its string is not updated, listeners receive a name that no longer
                ' matches any property.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:ar_conseprescr")>  _
    Partial Public Class ERREUR_SE_ARCONSEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Code, Severite and Libelle are plain strings in namespace urn:ir:ar_conseprescr with no
        ''' flags. Any of them is Nothing after reading if its element was absent, so a caller
        ''' should test for Nothing before using it.
        ''' </summary>
        Private codeField As String
        
        Private severiteField As String
        
        Private libelleField As String
        
        ''' <summary>
        ''' Written and read in the order Code, Severite, Libelle (Order 0 to 2).
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                Me.RaisePropertyChanged("Code")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Severite() As String
            Get
                Return Me.severiteField
            End Get
            Set
                Me.severiteField = value
                Me.RaisePropertyChanged("Severite")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Libelle() As String
            Get
                Return Me.libelleField
            End Get
            Set
                Me.libelleField = value
                Me.RaisePropertyChanged("Libelle")
            End Set
        End Property
        
        ''' <summary>
        ''' The same notification pattern as the search-criteria class: one event, raised by every
        ''' setter after the store.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Local copy of the delegate, so the Nothing test and the call use the same handler
            ' list.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class PATIENT_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every member of this patient record is a String, dates and Rang included. The values
        ''' keep the exact text found in the XML, and nothing is converted or validated on
        ''' assignment.
        ''' </summary>
        Private numINSField As String
        
        Private numNIRField As String
        
        ''' <summary>
        ''' CleNIR is a separate element from NumNIR (Order 2 after Order 1). The class does not
        ''' combine them or check one against the other.
        ''' </summary>
        Private cleNIRField As String
        
        Private rangField As String
        
        Private numNIRODField As String
        
        ''' <summary>
        ''' CleNIROD likewise stands apart from NumNIROD, and the two are set and read
        ''' independently.
        ''' </summary>
        Private cleNIRODField As String
        
        Private nomField As String
        
        Private nomUsageField As String
        
        Private prenomField As String
        
        Private dateNaiField As String
        
        Private grandRegimeField As String
        
        Private codeOrganismeField As String
        
        Private codeCentreField As String
        
        ''' <summary>
        ''' Thirteen elements with Order 0 to 12 fix the sequence expected in namespace
        ''' urn:ir:e_prescr_inf_exec. A reordered or renamed element in the incoming XML is not
        ''' mapped to its property when the serializer reads it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NumINS() As String
            Get
                Return Me.numINSField
            End Get
            Set
                Me.numINSField = value
                Me.RaisePropertyChanged("NumINS")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NumNIR() As String
            Get
                Return Me.numNIRField
            End Get
            Set
                Me.numNIRField = value
                Me.RaisePropertyChanged("NumNIR")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CleNIR() As String
            Get
                Return Me.cleNIRField
            End Get
            Set
                Me.cleNIRField = value
                Me.RaisePropertyChanged("CleNIR")
            End Set
        End Property
        
        ''' <summary>
        ''' As in the search class, Rang carries the integer schema type on a String, so its text
        ''' passes through this class without any numeric handling.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property Rang() As String
            Get
                Return Me.rangField
            End Get
            Set
                Me.rangField = value
                Me.RaisePropertyChanged("Rang")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property NumNIROD() As String
            Get
                Return Me.numNIRODField
            End Get
            Set
                Me.numNIRODField = value
                Me.RaisePropertyChanged("NumNIROD")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CleNIROD() As String
            Get
                Return Me.cleNIRODField
            End Get
            Set
                Me.cleNIRODField = value
                Me.RaisePropertyChanged("CleNIROD")
            End Set
        End Property
        
        ''' <summary>
        ''' Nom and NomUsage are stored separately. Setting one never fills in the other.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set
                Me.nomField = value
                Me.RaisePropertyChanged("Nom")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property NomUsage() As String
            Get
                Return Me.nomUsageField
            End Get
            Set
                Me.nomUsageField = value
                Me.RaisePropertyChanged("NomUsage")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property Prenom() As String
            Get
                Return Me.prenomField
            End Get
            Set
                Me.prenomField = value
                Me.RaisePropertyChanged("Prenom")
            End Set
        End Property
        
        ''' <summary>
        ''' DateNai here is again plain text, with no DataType, so its format is whatever the XML
        ''' holds.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property DateNai() As String
            Get
                Return Me.dateNaiField
            End Get
            Set
                Me.dateNaiField = value
                Me.RaisePropertyChanged("DateNai")
            End Set
        End Property
        
        ''' <summary>
        ''' GrandRegime, CodeOrganisme and CodeCentre are the last three elements (Orders 10 to 12).
        ''' Each is omitted on output when left at Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property GrandRegime() As String
            Get
                Return Me.grandRegimeField
            End Get
            Set
                Me.grandRegimeField = value
                Me.RaisePropertyChanged("GrandRegime")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property CodeOrganisme() As String
            Get
                Return Me.codeOrganismeField
            End Get
            Set
                Me.codeOrganismeField = value
                Me.RaisePropertyChanged("CodeOrganisme")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property CodeCentre() As String
            Get
                Return Me.codeCentreField
            End Get
            Set
                Me.codeCentreField = value
                Me.RaisePropertyChanged("CodeCentre")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each setter in this class ends here. Handlers run on the caller's thread, synchronously,
        ''' before the setter returns.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class IdentiteString_STS_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Serialized as an attribute named R on the element that holds this object, not as a child
        ''' element.
        ''' </summary>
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
        ''' XmlText makes Value the element's text content. Used through
        ''' Sts_SE_ARCONSEPRESCR_INF_EXEC, an instance is written as an Identifiant element carrying
        ''' an R attribute with Value as its text.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' The lowercase value is the setter's implicit parameter, not the Value property.
                ' Inside the Set block the parameter takes precedence over the member of the same
                ' name, so this stores the incoming text.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class Sts_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The only member of this wrapper. It nests one attribute-plus-text identifier under the
        ''' Identifiant element.
        ''' </summary>
        Private identifiantField As IdentiteString_STS_SE_ARCONSEPRESCR_INF_EXEC
        
        ''' <summary>
        ''' If Identifiant is Nothing, no Identifiant element is written, and the wrapper appears as
        ''' an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Identifiant() As IdentiteString_STS_SE_ARCONSEPRESCR_INF_EXEC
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
            ' Same local-copy guard as in the other classes, so raising the event with no
            ' subscribers does nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ir:e_prescr_inf_exec")>  _
    Partial Public Class IdentiteString_EXECUTANT_SE_ARCONSEPRESCR_INF_EXEC
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same attribute-plus-text shape as IdentiteString_STS_SE_ARCONSEPRESCR_INF_EXEC, but a
        ''' distinct type. An instance of one cannot be assigned where the other is expected; R and
        ''' Value must be copied across by hand.
        ''' </summary>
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
        ''' Text content of the element. A Nothing value writes the element with its R attribute and
        ''' no text.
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
            ' Reads the hidden event field once. Every R or Value assignment reaches subscribers
            ' through this single path.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
