' The root copy of the attending-doctor service (the other Reference.*MT.vb pieces,
' Reference.AdressageEtFautes.vb, Reference.EnumerationsContratDMT.vb and type_*.vb, the copy whose
' headers ServiceCommon builds) lacked these: the BAM context graph, IdentiteStringRef and the
' request body are taken from the ServiceIMT copy, whose files holding them also hold a second set
' of those headers and stay out of the build; the reply body and the CPS types are built from
' ServiceIMT/REPMTRAIT.vb and ServiceIMT/type_CPS.vb. The four messages of DMTService are written
' like the generated ones of the other services.

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class ContexteBAM
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Backing field of Id. Like every property in this file, the setter stores the value and then
    ''' raises PropertyChanged with the property's own name, even when the new value equals the old
    ''' one.
    ''' </summary>
    Private idField As String
    
    ''' <summary>
    ''' Date is a value type, so an unset Temps holds Date.MinValue. Temps has no TempsSpecified
    ''' partner in this class, so XmlSerializer always writes the Temps element, set or not.
    ''' </summary>
    Private tempsField As Date
    
    Private emetteurField As String
    
    ''' <summary>
    ''' DateRef is written only while dateRefFieldSpecified is True. Left False, the DateRef element
    ''' is dropped from the header instead of being sent as Date.MinValue.
    ''' </summary>
    Private dateRefField As Date
    
    ''' <summary>
    ''' Backs DateRefSpecified, the XmlSerializer "Specified" flag for DateRef. It is False on a new
    ''' object, and the serializer sets it to True when a header it reads contains DateRef. A sender
    ''' must set it by hand before DateRef goes out.
    ''' </summary>
    Private dateRefFieldSpecified As Boolean
    
    ''' <summary>
    ''' Nested coverage block, serialized as the COUVERTURE child after DateRef. Nothing leaves the
    ''' element out of the header.
    ''' </summary>
    Private cOUVERTUREField As Couverture
    
    Private natureField As String
    
    Private versionField As String
    
    ''' <summary>
    ''' The Order values fix the element sequence: 0 Id, 1 Temps, 2 Emetteur, 3 DateRef, 4
    ''' COUVERTURE. Once one element member of a class carries Order, XmlSerializer demands it on
    ''' every element member, so a new element needs the next free number.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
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
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property DateRef() As Date
        Get
            Return Me.dateRefField
        End Get
        Set
            Me.dateRefField = value
            Me.RaisePropertyChanged("DateRef")
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. The serializer only consults it to decide
    ''' whether DateRef is written.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DateRefSpecified() As Boolean
        Get
            Return Me.dateRefFieldSpecified
        End Get
        Set
            Me.dateRefFieldSpecified = value
            Me.RaisePropertyChanged("DateRefSpecified")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property COUVERTURE() As Couverture
        Get
            Return Me.cOUVERTUREField
        End Get
        Set
            Me.cOUVERTUREField = value
            Me.RaisePropertyChanged("COUVERTURE")
        End Set
    End Property
    
    ''' <summary>
    ''' Nature and Version are XML attributes of the ContexteBAM element, not child elements. They
    ''' therefore take no Order and are unaffected by the element sequence.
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
    
    ''' <summary>
    ''' Field-like event: VB creates the hidden PropertyChangedEvent delegate field, which the
    ''' copy-and-test RaisePropertyChanged of the other classes reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so this form needs no Nothing test.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
Public Class IdentiteStringRef
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' R is written as an attribute of the element carrying this type. When it is Nothing, the
    ''' attribute is omitted.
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
    ''' XmlText makes Value the text content of the element itself. An IdentiteStringRef therefore
    ''' serializes as a single element with R as its attribute and Value as its text, and it has no
    ''' child elements.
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
        ' Copies the delegate into a local before testing it, so a handler removed between the
        ' test and the call cannot leave the call on Nothing.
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
    ''' Follows the same value-type rule as DateRef: Temps is written only when tempsFieldSpecified
    ''' is True, otherwise the request body carries BENEFICIAIRE alone.
    ''' </summary>
    Private tempsField As Date
    
    Private tempsFieldSpecified As Boolean
    
    ''' <summary>
    ''' The beneficiary block is the second and last element of the request body. When it is
    ''' Nothing, the body holds at most Temps.
    ''' </summary>
    Private bENEFICIAIREField As Beneficiaire_SI_REQMT
    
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
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TempsSpecified() As Boolean
        Get
            ' The serializer reads this flag, not the Date itself, to decide whether the Temps
            ' element appears.
            Return Me.tempsFieldSpecified
        End Get
        Set
            Me.tempsFieldSpecified = value
            Me.RaisePropertyChanged("TempsSpecified")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property BENEFICIAIRE() As Beneficiaire_SI_REQMT
        Get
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

''' <summary>
''' Coverage inside the BAM context. XmlType qualifies its children in urn:siram:bam:ctxbam. It
''' holds regime, organism and centre as text, followed by the insured person and the beneficiary,
''' in that order.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class Couverture
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private grandRegimeField As String
    
    Private organismeField As String
    
    Private codeCentreField As String
    
    ''' <summary>
    ''' The insured person, whose only content is an identifier made of Num and Cle.
    ''' </summary>
    Private aSSUREField As Assure
    
    Private bENEFICIAIREField As Beneficiaire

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
    Public Property CodeCentre() As String
        Get
            Return Me.codeCentreField
        End Get
        Set
            Me.codeCentreField = value
            Me.RaisePropertyChanged("CodeCentre")
        End Set
    End Property
    
    ''' <summary>
    ''' ASSURE comes fourth, after the three text codes. Its element name matches the property name
    ''' because no name is given.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property ASSURE() As Assure
        Get
            Return Me.aSSUREField
        End Get
        Set
            Me.aSSUREField = value
            Me.RaisePropertyChanged("ASSURE")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property BENEFICIAIRE() As Beneficiaire
        Get
            Return Me.bENEFICIAIREField
        End Get
        Set
            Me.bENEFICIAIREField = value
            Me.RaisePropertyChanged("BENEFICIAIRE")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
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
    ''' Nir and NirOD share the type Matricule_SI_REQMT but are written as separate elements, Order
    ''' 0 then 1. Either one left Nothing is simply not written.
    ''' </summary>
    Private nirField As Matricule_SI_REQMT
    
    Private nirODField As Matricule_SI_REQMT
    
    ''' <summary>
    ''' The birth date is held as a String, so the serializer writes exactly the text set here, with
    ''' no date conversion or format of its own.
    ''' </summary>
    Private dateNaiField As String
    
    ''' <summary>
    ''' RangNai is held as a String, but DataType marks it xs:integer in the XML schema, so only
    ''' integer text fits that type.
    ''' </summary>
    Private rangNaiField As String
    
    ''' <summary>
    ''' The beneficiary's coverage uses Couverture_SI_REQMT, a different type from the BAM context's
    ''' Couverture, and it serializes under that type's own namespace rules.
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
            Me.dateNaiField = value
            Me.RaisePropertyChanged("DateNai")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
    Public Property RangNai() As String
        Get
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

''' <summary>
''' Insured person of the BAM coverage, in urn:siram:bam:ctxbam, reduced to a single identifier.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class Assure
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Id is a NIR object rather than text, so the XML nests Num and Cle as children of Id.
    ''' </summary>
    Private idField As NIR
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Id() As NIR
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
            Me.RaisePropertyChanged("Id")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' A declaration as read from the REPMTRAIT namespace: its number first, then the organism holding
''' it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
Public Class Declaration
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Numero is text with Order 0. ORGANISME follows it with Order 1.
    ''' </summary>
    Private numeroField As String
    
    Private oRGANISMEField As Organisme
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Numero() As String
        Get
            Return Me.numeroField
        End Get
        Set
            Me.numeroField = value
            Me.RaisePropertyChanged("Numero")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property ORGANISME() As Organisme
        Get
            Return Me.oRGANISMEField
        End Get
        Set
            Me.oRGANISMEField = value
            Me.RaisePropertyChanged("ORGANISME")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Num then Cle in urn:siram:bam:ctxbam. Matricule_SE_REQ_ADR has the same shape under another
''' namespace, so the two types are not interchangeable in the XML.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Public Class NIR
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Num and Cle are both strings, so the serializer does no format checks on them.
    ''' </summary>
    Private numField As String
    
    Private cleField As String
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Num() As String
        Get
            Return Me.numField
        End Get
        Set
            Me.numField = value
            Me.RaisePropertyChanged("Num")
        End Set
    End Property
    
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
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Organism block of a declaration: regime, organism code, name and centre, all text, in the
''' REPMTRAIT namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
Public Class Organisme
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private grandRegimeField As String
    
    Private organisme1Field As String
    
    Private nomField As String
    
    Private codeCentreField As String
    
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
    
    ''' <summary>
    ''' The element name "Organisme" is given explicitly, so the property name Organisme1 never
    ''' appears in the XML, and renaming the property leaves the wire format unchanged.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Organisme", Order:=1)>  _
    Public Property Organisme1() As String
        Get
            Return Me.organisme1Field
        End Get
        Set
            Me.organisme1Field = value
            Me.RaisePropertyChanged("Organisme1")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property Nom() As String
        Get
            Return Me.nomField
        End Get
        Set
            Me.nomField = value
            Me.RaisePropertyChanged("Nom")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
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

    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' IsWrapped False puts SI_REQMT directly under the SOAP body, with no operation wrapper element.
''' The four fields marked MessageHeader travel as SOAP headers, each in its own namespace.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class InfoMTRequest
    
    ''' <summary>
    ''' The LPS context header is qualified in urn:siram:lps:ctxlps, the namespace
    ''' IdentiteStringRef's XmlType also names.
    ''' </summary>
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public ContexteLPS As ContexteLPS
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public ContexteBAM As ContexteBAM
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
    Public Security As SecurityHeaderType
    
    ''' <summary>
    ''' Because of its namespace, MessageID goes out as the WS-Addressing MessageID header.
    ''' </summary>
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Public MessageID As AttributedURIType
    
    ''' <summary>
    ''' Both attributes name urn:ir:si_reqmt, so the body element is qualified there whichever
    ''' serializer the contract is run with. The element takes the field name SI_REQMT.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:si_reqmt", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:si_reqmt")>  _
    Public SI_REQMT As SI_REQMT_SI_REQMT
End Class

''' <summary>
''' No header members are declared, so only the body element SI_INFOMT is taken from the reply.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class InfoMTResponse
    
    
    ''' <summary>
    ''' Without a Name, the element is looked up as SI_INFOMT in urn:ir:si_infomt, so a reply using
    ''' another name or namespace leaves the field Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="urn:ir:si_infomt", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:ir:si_infomt")>  _
    Public SI_INFOMT As SI_INFOMT_SI_INFOMT
End Class

''' <summary>
''' Carries the same four headers as InfoMTRequest. Only the body differs: TeledeclarerMT in the
''' DeclarationMedecinTraitant namespace.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class TeledeclarerMTRequest
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public ContexteLPS As ContexteLPS
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public ContexteBAM As ContexteBAM
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>  _
    Public Security As SecurityHeaderType
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
    Public MessageID As AttributedURIType
    
    ''' <summary>
    ''' The element is named TeledeclarerMT after the field, because neither attribute supplies a
    ''' Name.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
    Public TeledeclarerMT As type_teledeclarerMT
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class TeledeclarerMTResponse
    
    
    ''' <summary>
    ''' Name maps the field TeledeclarerMTResponse1 to the element TeledeclarerMTResponse. The reply
    ''' element keeps that name while the field uses a different one.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="TeledeclarerMTResponse", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant", Order:=0)>  _
    <System.Xml.Serialization.XmlElementAttribute("TeledeclarerMTResponse", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
    Public TeledeclarerMTResponse1 As type_teledeclarerMTResponse
End Class
