' Describes the XML shapes of one SOAP request and its reply. rechercherInsAvecCarteVitale carries
' four headers (Security, ContexteLPS, MessageID, ContexteBAM) and a Beneficiaire body, and
' rechercherInsAvecCarteVitaleResponse carries a single Resultat body part. The other classes are
' nested data holders that XmlSerializer maps to elements in the order set by each Order value.
' Within this file, Couverture holds Assure and Beneficiaire1, Assure holds NIR, Beneficiaire1
' holds NIRCertifie, and LOGICIEL holds IdentiteStringRef. Each data class keeps one private field
' per property, and each setter stores the value and then raises PropertyChanged with that
' property's name, so bound listeners see every assignment.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceICIR

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>  _
    Public Class AuthnContextType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Parallel to itemsElementNameField. Entry i of that array names the XML element written
        ''' for entry i here, so both arrays must be kept the same length and in step.
        ''' </summary>
        Private itemsField() As Object

        ''' <summary>
        ''' Needed because AuthnContextClassRef and AuthnContextDeclRef are both String, so an
        ''' item's runtime type alone cannot tell the serializer which of the two element names to
        ''' use.
        ''' </summary>
        Private itemsElementNameField() As ItemsChoiceType5

        ''' <summary>
        ''' Written after the choice items, with one AuthenticatingAuthority element per string. A
        ''' Nothing array writes no such element.
        ''' </summary>
        Private authenticatingAuthorityField() As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("AuthnContextClassRef", GetType(String), DataType:="anyURI", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute("AuthnContextDecl", GetType(Object), Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute("AuthnContextDeclRef", GetType(String), DataType:="anyURI", Order:=0),  _
         System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")>  _
        Public Property Items() As Object()
            Get
                ' All three choice elements share Order 0 because together they fill one position
                ' in the sequence, ahead of AuthenticatingAuthority at Order 2. AuthnContextDecl
                ' is typed Object, so any serializable value can sit in that slot.
                Return Me.itemsField
            End Get
            Set
                ' Replacing this array leaves ItemsElementName untouched, so a caller changing the
                ' items must also assign a matching ItemsElementName array. Example: Items = {"u"}
                ' paired with the AuthnContextDeclRef entry writes one AuthnContextDeclRef element
                ' containing u, while the same item paired with the AuthnContextClassRef entry
                ' writes that element instead.
                Me.itemsField = value
                ' Raised after the store, so handlers read the new value. It fires on every
                ' assignment, even when the value has not changed.
                Me.RaisePropertyChanged("Items")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ItemsElementName", Order:=1),  _
         System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ItemsElementName() As ItemsChoiceType5()
            Get
                ' XmlIgnore keeps this array from being written as elements of its own; the
                ' serializer reads it only as the choice identifier for Items.
                Return Me.itemsElementNameField
            End Get
            Set
                Me.itemsElementNameField = value
                Me.RaisePropertyChanged("ItemsElementName")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("AuthenticatingAuthority", DataType:="anyURI", Order:=2)>  _
        Public Property AuthenticatingAuthority() As String()
            Get
                Return Me.authenticatingAuthorityField
            End Get
            Set
                Me.authenticatingAuthorityField = value
                Me.RaisePropertyChanged("AuthenticatingAuthority")
            End Set
        End Property

        ''' <summary>
        ''' VB exposes the delegate behind this event as PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Copies the delegate into a local before testing it, so a handler removed on another
        ''' thread between the test and the call cannot leave Nothing to invoke. With no
        ''' subscribers, the call does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class LOGICIEL
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds the IDAM element, which carries both an R attribute and a text value through
        ''' IdentiteStringRef.
        ''' </summary>
        Private iDAMField As IdentiteStringRef

        Private versionField As String

        Private instanceField As String

        Private nomField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IDAM() As IdentiteStringRef
            Get
                Return Me.iDAMField
            End Get
            Set
                ' Elements are written in Order 0 to 3 (IDAM, Version, Instance, Nom), not in
                ' field declaration order. A new property needs its own Order value, because
                ' XmlSerializer rejects a class that mixes ordered and unordered elements.
                Me.iDAMField = value
                Me.RaisePropertyChanged("IDAM")
            End Set
        End Property

        '''<remarks/>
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

        '''<remarks/>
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

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class IdentiteStringRef
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Serialized as the R attribute on the enclosing element, not as a child element.
        ''' </summary>
        Private rField As String

        ''' <summary>
        ''' Serialized as the element's text content. With R = "a" and Value = "b", an instance used
        ''' as LOGICIEL.IDAM becomes &lt;IDAM R="a"&gt;b&lt;/IDAM&gt;. Because the text is the
        ''' element's content, this class cannot also hold child elements.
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

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public Class Couverture
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' First of five elements written in Order 0 to 4: GrandRegime, Organisme and CodeCentre as
        ''' text, then the ASSURE and BENEFICIAIRE subtrees.
        ''' </summary>
        Private grandRegimeField As String

        Private organismeField As String

        Private codeCentreField As String

        ''' <summary>
        ''' A Nothing value leaves the ASSURE element out entirely rather than writing an empty one;
        ''' the same holds for BENEFICIAIRE.
        ''' </summary>
        Private aSSUREField As Assure

        ''' <summary>
        ''' Typed as Beneficiaire1, whose XML type name is Beneficiaire, so the element matches the
        ''' schema type even though the class name differs.
        ''' </summary>
        Private bENEFICIAIREField As Beneficiaire1

        '''<remarks/>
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
        Public Property CodeCentre() As String
            Get
                Return Me.codeCentreField
            End Get
            Set
                Me.codeCentreField = value
                Me.RaisePropertyChanged("CodeCentre")
            End Set
        End Property

        '''<remarks/>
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

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property BENEFICIAIRE() As Beneficiaire1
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public Class Assure
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' The single NIR is written as the Id element, with that NIR's Num and Cle appearing as
        ''' its children.
        ''' </summary>
        Private idField As NIR

        '''<remarks/>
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public Class NIR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Num is written before Cle (Order 0, then 1). Both are plain strings, so no format or
        ''' length checks happen here.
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
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Beneficiaire", [Namespace]:="urn:siram:bam:ctxbam")>  _
    Public Class Beneficiaire1
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Beneficiaire1 is named apart from the Beneficiaire class used by
        ''' rechercherInsAvecCarteVitale.RECVITALE, since one namespace cannot hold two classes of
        ''' the same name. Its XML type name stays Beneficiaire. Unlike Assure.Id, this element uses
        ''' NIRCertifie, which can also carry a certification date.
        ''' </summary>
        Private nirField As NIRCertifie

        ''' <summary>
        ''' Held as String, so whatever text is set is written unchanged. No date parsing or
        ''' formatting takes place here, unlike NIRCertifie.DateCertification.
        ''' </summary>
        Private dateNaiField As String

        ''' <summary>
        ''' Declared as xs:integer but stored as String, so the value keeps its text form and is not
        ''' limited by any .NET numeric range.
        ''' </summary>
        Private rangField As String

        Private porteurField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nir() As NIRCertifie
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
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property Rang() As String
            Get
                Return Me.rangField
            End Get
            Set
                Me.rangField = value
                Me.RaisePropertyChanged("Rang")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Porteur() As String
            Get
                Return Me.porteurField
            End Get
            Set
                Me.porteurField = value
                Me.RaisePropertyChanged("Porteur")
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
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
    Public Class NIRCertifie
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private numField As String

        Private cleField As String

        ''' <summary>
        ''' Written with DataType date, so only the calendar date is serialized and any time of day
        ''' is dropped.
        ''' </summary>
        Private dateCertificationField As Date

        ''' <summary>
        ''' XmlSerializer writes DateCertification only when this flag is True, and sets the flag to
        ''' True when it reads a message containing the element. Because Date is a value type, this
        ''' flag is the only way to tell an absent date from the default 01/01/0001.
        ''' </summary>
        Private dateCertificationFieldSpecified As Boolean

        '''<remarks/>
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

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=2)>  _
        Public Property DateCertification() As Date
            Get
                Return Me.dateCertificationField
            End Get
            Set
                ' Assigning the date does not set DateCertificationSpecified, so a caller must set
                ' both; otherwise the date is silently left out of the XML.
                Me.dateCertificationField = value
                Me.RaisePropertyChanged("DateCertification")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateCertificationSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML. The serializer links it to
                ' DateCertification through the Specified suffix on the property name.
                Return Me.dateCertificationFieldSpecified
            End Get
            Set
                Me.dateCertificationFieldSpecified = value
                Me.RaisePropertyChanged("DateCertificationSpecified")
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
    ''' Request message contract. With IsWrapped false, the RECVITALE body member goes straight into
    ''' the SOAP body with no wrapper element. The other four public fields travel as SOAP headers,
    ''' each in its own namespace. EditorBrowsable Advanced hides the class from default
    ''' IntelliSense lists but does not restrict its use.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class rechercherInsAvecCarteVitale

        ''' <summary>
        ''' Sent as one header in the WS-Security namespace, holding one Assertion element in the
        ''' SAML 2.0 assertion namespace for each array item.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1"& _
            ".0.xsd"),  _
         System.Xml.Serialization.XmlArrayItemAttribute("Assertion", [Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion", IsNullable:=false)>  _
        Public Security() As AssertionType

        ''' <summary>
        ''' Header in the same namespace as LOGICIEL and IdentiteStringRef.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
        Public ContexteLPS As ContexteLPS

        ''' <summary>
        ''' Header in the WS-Addressing namespace. Its value comes only from the caller, through the
        ''' constructor or by direct assignment.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")>  _
        Public MessageID As AttributedURIType

        ''' <summary>
        ''' Header in the same namespace as Couverture and its nested classes.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
        Public ContexteBAM As ContexteBAM

        ''' <summary>
        ''' The only body part, so Order 0 places it first and alone in the SOAP body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiRecVit", Order:=0)>  _
        Public RECVITALE As Beneficiaire

        ''' <summary>
        ''' Leaves every header and the body as Nothing. Because the fields are public, they can be
        ''' filled afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies each argument into the field of the same name without checks, so a Nothing
        ''' argument is stored as is.
        ''' </summary>
        Public Sub New(ByVal Security() As AssertionType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal RECVITALE As Beneficiaire)
            MyBase.New()
            Me.Security = Security
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.ContexteBAM = ContexteBAM
            Me.RECVITALE = RECVITALE
        End Sub
    End Class

    ''' <summary>
    ''' Reply message contract, also unwrapped. Its one body member, RESULTAT, sits directly in the
    ''' SOAP body, and the class declares no headers.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class rechercherInsAvecCarteVitaleResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnamts.fr/INSiResultat", Order:=0)>  _
        Public RESULTAT As Resultat

        ''' <summary>
        ''' Leaves RESULTAT as Nothing until it is assigned.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Stores the given Resultat unchanged, including Nothing.
        ''' </summary>
        Public Sub New(ByVal RESULTAT As Resultat)
            MyBase.New()
            Me.RESULTAT = RESULTAT
        End Sub
    End Class
End Namespace
