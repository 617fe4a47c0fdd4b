' Maps prescription data to and from XML through XmlSerializer. It covers prescription details, a
' prescription number with identifiers, error entries and identifier strings, spread over several
' urn:ir namespaces. Each class keeps its state in private fields, and each property setter stores
' the value first and then raises PropertyChanged with the property's name, so listeners read the
' new value. XmlElement Order numbers fix the sequence in which child elements are written and
' expected. Date and the Boolean flags each have an XmlIgnore companion ending in Specified, which
' decides whether that element is written at all.
Namespace ePrescriptionService

  '''<remarks/>
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
   System.SerializableAttribute(),  _
   System.Diagnostics.DebuggerStepThroughAttribute(),  _
   System.ComponentModel.DesignerCategoryAttribute("code"),  _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
  Public Class PRESCRIPTION_SE_ARCONSEPRESCR_INF_PRESCR
      Inherits Object
      Implements System.ComponentModel.INotifyPropertyChanged
      
      ''' <summary>
      ''' Any string is accepted with no format or length check, and Nothing makes the serializer
      ''' leave the Numero element out.
      ''' </summary>
      Private numeroField As String
      
      ''' <summary>
      ''' Defaults to Date.MinValue until assigned or read, and that default is only written if
      ''' DateSpecified is True.
      ''' </summary>
      Private dateField As Date
      
      ''' <summary>
      ''' Not linked to dateField, so assigning Date alone leaves this False and the Date element is
      ''' skipped on write.
      ''' </summary>
      Private dateFieldSpecified As Boolean
      
      Private typeField As String
      
      ''' <summary>
      ''' Kept as a String although the schema type is xs:integer, which has no fixed range, so
      ''' large counts pass through without overflow; nothing here parses or range-checks the text.
      ''' </summary>
      Private nbLignesField As String
      
      ''' <summary>
      ''' The three Boolean flags below default to False, which looks the same as an absent element
      ''' unless the matching Specified field is checked.
      ''' </summary>
      Private consentementField As Boolean
      
      Private consentementFieldSpecified As Boolean
      
      Private domicileField As Boolean
      
      Private domicileFieldSpecified As Boolean
      
      Private urgenceField As Boolean
      
      Private urgenceFieldSpecified As Boolean
      
      Private sousTypeField As String
      
      ''' <summary>
      ''' Holds the nested content object; Nothing omits the element, which comes last because its
      ''' Order is 8.
      ''' </summary>
      Private cONTENUPRESCRIPTIONField As CONTENUPRESCRIPTION_SE_ARCONSEPRESCR_INF_PRESCR
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
      Public Property Numero() As String
          Get
              Return Me.numeroField
          End Get
          Set
              ' The value is stored before notifying, so handlers that read Numero inside the
              ' callback see the new value; the event fires even when the value did not change.
              Me.numeroField = value
              Me.RaisePropertyChanged("Numero")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
      Public Property [Date]() As Date
          Get
              Return Me.dateField
          End Get
          Set
              Me.dateField = value
              ' The name passed is Date without brackets, because the brackets in the declaration
              ' only escape the keyword, so listeners must match on "Date".
              Me.RaisePropertyChanged("Date")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlIgnoreAttribute()>  _
      Public Property DateSpecified() As Boolean
          Get
              ' On read, XmlSerializer sets this True when a Date element was present, which is
              ' how a real date is told apart from the MinValue default.
              Return Me.dateFieldSpecified
          End Get
          Set
              ' Set this True when building an object with a date; otherwise the serializer drops
              ' the element whatever dateField holds.
              Me.dateFieldSpecified = value
              Me.RaisePropertyChanged("DateSpecified")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
      Public Property Type() As String
          Get
              Return Me.typeField
          End Get
          Set
              Me.typeField = value
              Me.RaisePropertyChanged("Type")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
      Public Property NbLignes() As String
          Get
              Return Me.nbLignesField
          End Get
          Set
              ' No digit check is made on assignment, so a non-numeric string is stored and
              ' announced like any other.
              Me.nbLignesField = value
              Me.RaisePropertyChanged("NbLignes")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
      Public Property Consentement() As Boolean
          Get
              Return Me.consentementField
          End Get
          Set
              Me.consentementField = value
              Me.RaisePropertyChanged("Consentement")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlIgnoreAttribute()>  _
      Public Property ConsentementSpecified() As Boolean
          Get
              Return Me.consentementFieldSpecified
          End Get
          Set
              ' Works like DateSpecified: it is False on a new object, so a Consentement of True
              ' is still dropped on write unless this is set as well.
              Me.consentementFieldSpecified = value
              Me.RaisePropertyChanged("ConsentementSpecified")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
      Public Property Domicile() As Boolean
          Get
              Return Me.domicileField
          End Get
          Set
              Me.domicileField = value
              Me.RaisePropertyChanged("Domicile")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlIgnoreAttribute()>  _
      Public Property DomicileSpecified() As Boolean
          Get
              Return Me.domicileFieldSpecified
          End Get
          Set
              ' Must be set together with Domicile for that element to appear, and reading sets it
              ' when Domicile was present.
              Me.domicileFieldSpecified = value
              Me.RaisePropertyChanged("DomicileSpecified")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
      Public Property Urgence() As Boolean
          Get
              Return Me.urgenceField
          End Get
          Set
              Me.urgenceField = value
              Me.RaisePropertyChanged("Urgence")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlIgnoreAttribute()>  _
      Public Property UrgenceSpecified() As Boolean
          Get
              Return Me.urgenceFieldSpecified
          End Get
          Set
              ' Urgence follows Domicile (Order 6 after 5), and flags whose Specified is False are
              ' simply skipped without shifting the others.
              Me.urgenceFieldSpecified = value
              Me.RaisePropertyChanged("UrgenceSpecified")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
      Public Property SousType() As String
          Get
              Return Me.sousTypeField
          End Get
          Set
              ' Written after the optional flags, so a reader sees SousType whether or not any
              ' flag was specified.
              Me.sousTypeField = value
              Me.RaisePropertyChanged("SousType")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
      Public Property CONTENUPRESCRIPTION() As CONTENUPRESCRIPTION_SE_ARCONSEPRESCR_INF_PRESCR
          Get
              Return Me.cONTENUPRESCRIPTIONField
          End Get
          Set
              ' Assigning replaces the whole nested object, and change events raised inside the
              ' old or new child are not forwarded through this class.
              Me.cONTENUPRESCRIPTIONField = value
              Me.RaisePropertyChanged("CONTENUPRESCRIPTION")
          End Set
      End Property
      
      ''' <summary>
      ''' VB backs this event with a hidden PropertyChangedEvent field, which RaisePropertyChanged
      ''' reads directly.
      ''' </summary>
      Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
      
      Protected Sub RaisePropertyChanged(ByVal propertyName As String)
          ' The delegate is copied to a local so that a handler removed on another thread between
          ' the check and the call cannot cause a null dereference.
          Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
          ' With no subscribers the field is Nothing and the call is skipped, so setting
          ' properties during deserialization costs only this check.
          If (Not (propertyChanged) Is Nothing) Then
              ' The sender is this instance, and the argument carries the exact name string passed
              ' by the setter.
              propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
          End If
      End Sub
  End Class
  
  '''<remarks/>
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
   System.SerializableAttribute(),  _
   System.Diagnostics.DebuggerStepThroughAttribute(),  _
   System.ComponentModel.DesignerCategoryAttribute("code"),  _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:e_prescr_inf")>  _
  Public Class INFOPRESCRIPTION_SE_ARCONSEPRESCR
      Inherits Object
      Implements System.ComponentModel.INotifyPropertyChanged
      
      ''' <summary>
      ''' Written first (Order 0), before the nested objects, and kept as unparsed text.
      ''' </summary>
      Private versionNormeField As String
      
      ''' <summary>
      ''' Reuses PRESCRIPTION_SE_ARCONSEPRESCR_INF_PRESCR, so its Specified rules apply when this
      ''' child is written.
      ''' </summary>
      Private pRESCRIPTIONField As PRESCRIPTION_SE_ARCONSEPRESCR_INF_PRESCR
      
      Private pRESCRIPTEURField As PRESCRIPTEUR_SE_ARCONSEPRESCR_INF_PRESCR
      
      Private pATIENTField As PATIENT_SE_ARCONSEPRESCR_INF_PRESCR
      
      ''' <summary>
      ''' Like the other nested members, Nothing omits the element, and replacing the object does
      ''' not relay the child's own change events.
      ''' </summary>
      Private eXECUTANTField As EXECUTANT_SE_ARCONSEPRESCR_INF_PRESCR
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
      Public Property VersionNorme() As String
          Get
              Return Me.versionNormeField
          End Get
          Set
              Me.versionNormeField = value
              Me.RaisePropertyChanged("VersionNorme")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
      Public Property PRESCRIPTION() As PRESCRIPTION_SE_ARCONSEPRESCR_INF_PRESCR
          Get
              Return Me.pRESCRIPTIONField
          End Get
          Set
              Me.pRESCRIPTIONField = value
              Me.RaisePropertyChanged("PRESCRIPTION")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
      Public Property PRESCRIPTEUR() As PRESCRIPTEUR_SE_ARCONSEPRESCR_INF_PRESCR
          Get
              Return Me.pRESCRIPTEURField
          End Get
          Set
              Me.pRESCRIPTEURField = value
              Me.RaisePropertyChanged("PRESCRIPTEUR")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
      Public Property PATIENT() As PATIENT_SE_ARCONSEPRESCR_INF_PRESCR
          Get
              Return Me.pATIENTField
          End Get
          Set
              Me.pATIENTField = value
              Me.RaisePropertyChanged("PATIENT")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
      Public Property EXECUTANT() As EXECUTANT_SE_ARCONSEPRESCR_INF_PRESCR
          Get
              Return Me.eXECUTANTField
          End Get
          Set
              Me.eXECUTANTField = value
              Me.RaisePropertyChanged("EXECUTANT")
          End Set
      End Property
      
      Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
      
      Protected Sub RaisePropertyChanged(ByVal propertyName As String)
          ' Each class carries its own copy of this helper because none shares a base type other
          ' than Object.
          Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
          If (Not (propertyChanged) Is Nothing) Then
              propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
          End If
      End Sub
  End Class
  
  '''<remarks/>
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
   System.SerializableAttribute(), _
   System.Diagnostics.DebuggerStepThroughAttribute(), _
   System.ComponentModel.DesignerCategoryAttribute("code"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:conseprescr")> _
  Public Class IdentiteString_SE_CONSEPRESCR
      Inherits Object
      Implements System.ComponentModel.INotifyPropertyChanged
      
      ''' <summary>
      ''' Serialized as an attribute named R on the element rather than as a child, and Nothing
      ''' leaves the attribute off.
      ''' </summary>
      Private rField As String
      
      ''' <summary>
      ''' Mapped with XmlText, so it holds the element's character content, and the class has no
      ''' child elements.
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
              ' Inside the accessor, value resolves to the Set parameter rather than the Value
              ' property, because the local parameter is found first in VB's case-insensitive
              ' lookup.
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
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
   System.SerializableAttribute(),  _
   System.Diagnostics.DebuggerStepThroughAttribute(),  _
   System.ComponentModel.DesignerCategoryAttribute("code"),  _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:conseprescr")>  _
  Public Class ACTEURDESANTE_SE_CONSEPRESCR
      Inherits Object
      Implements System.ComponentModel.INotifyPropertyChanged
      
      ''' <summary>
      ''' Because XmlElement("Identifiant") is applied to an array, each item becomes its own
      ''' Identifiant element with no wrapper, and both Nothing and an empty array produce none.
      ''' </summary>
      Private identifiantField() As IdentiteString_SE_CONSEPRESCR
      
      ''' <summary>
      ''' Written after all Identifiant elements because its Order is 1; it is a plain string with
      ''' no format check.
      ''' </summary>
      Private identifiantRPPSField As String
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute("Identifiant", Order:=0)>  _
      Public Property Identifiant() As IdentiteString_SE_CONSEPRESCR()
          Get
              ' Returns the stored array itself, so changing an item in place raises no
              ' PropertyChanged; only assigning a new array does.
              Return Me.identifiantField
          End Get
          Set
              Me.identifiantField = value
              Me.RaisePropertyChanged("Identifiant")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
      Public Property IdentifiantRPPS() As String
          Get
              Return Me.identifiantRPPSField
          End Get
          Set
              Me.identifiantRPPSField = value
              Me.RaisePropertyChanged("IdentifiantRPPS")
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
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
   System.SerializableAttribute(),  _
   System.Diagnostics.DebuggerStepThroughAttribute(),  _
   System.ComponentModel.DesignerCategoryAttribute("code"),  _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:conseprescr")>  _
  Public Class PRESCRIPTION_SE_CONSEPRESCR
      Inherits Object
      Implements System.ComponentModel.INotifyPropertyChanged
      
      ''' <summary>
      ''' The only member of this class; unlike the prescription class in urn:ir:e_prescr_inf, it
      ''' carries just the number.
      ''' </summary>
      Private numeroField As String
      
      '''<remarks/>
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
      
      Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
      
      Protected Sub RaisePropertyChanged(ByVal propertyName As String)
          Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
          If (Not (propertyChanged) Is Nothing) Then
              propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
          End If
      End Sub
  End Class
  
  '''<remarks/>
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
   System.SerializableAttribute(),  _
   System.Diagnostics.DebuggerStepThroughAttribute(),  _
   System.ComponentModel.DesignerCategoryAttribute("code"),  _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:conseprescr")>  _
  Public Class SE_CONSEPRESCR_SE_CONSEPRESCR
      Inherits Object
      Implements System.ComponentModel.INotifyPropertyChanged
      
      ''' <summary>
      ''' Has Order 0, so VersionNorme precedes PRESCRIPTION and ACTEURDESANTE in the written
      ''' document.
      ''' </summary>
      Private versionNormeField As String
      
      Private pRESCRIPTIONField As PRESCRIPTION_SE_CONSEPRESCR
      
      ''' <summary>
      ''' Holds the identifier array and the IdentifiantRPPS string, and is replaced as a whole on
      ''' assignment.
      ''' </summary>
      Private aCTEURDESANTEField As ACTEURDESANTE_SE_CONSEPRESCR
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
      Public Property VersionNorme() As String
          Get
              Return Me.versionNormeField
          End Get
          Set
              Me.versionNormeField = value
              Me.RaisePropertyChanged("VersionNorme")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
      Public Property PRESCRIPTION() As PRESCRIPTION_SE_CONSEPRESCR
          Get
              Return Me.pRESCRIPTIONField
          End Get
          Set
              Me.pRESCRIPTIONField = value
              Me.RaisePropertyChanged("PRESCRIPTION")
          End Set
      End Property
      
      '''<remarks/>
      <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
      Public Property ACTEURDESANTE() As ACTEURDESANTE_SE_CONSEPRESCR
          Get
              Return Me.aCTEURDESANTEField
          End Get
          Set
              Me.aCTEURDESANTEField = value
              Me.RaisePropertyChanged("ACTEURDESANTE")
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
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
   System.SerializableAttribute(),  _
   System.Diagnostics.DebuggerStepThroughAttribute(),  _
   System.ComponentModel.DesignerCategoryAttribute("code"),  _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_execeprescr")>  _
  Public Class ERREUR_SE_AREXECEPRESCR
      Inherits Object
      Implements System.ComponentModel.INotifyPropertyChanged
      
      ''' <summary>
      ''' Code, Severite and Libelle are all plain strings with no check on allowed values, so
      ''' callers must interpret the severity text themselves.
      ''' </summary>
      Private codeField As String
      
      Private severiteField As String
      
      Private libelleField As String
      
      '''<remarks/>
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
      
      '''<remarks/>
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
      
      '''<remarks/>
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
      
      Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
      
      Protected Sub RaisePropertyChanged(ByVal propertyName As String)
          Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
          If (Not (propertyChanged) Is Nothing) Then
              ' Handlers run synchronously on the thread that assigned the property, before the
              ' setter returns.
              propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
          End If
      End Sub
  End Class
  
  '''<remarks/>
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
   System.SerializableAttribute(),  _
   System.Diagnostics.DebuggerStepThroughAttribute(),  _
   System.ComponentModel.DesignerCategoryAttribute("code"),  _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_execeprescr")>  _
  Public Class IdentiteString_EXECUTANT_SE_AREXECEPRESCR
      Inherits Object
      Implements System.ComponentModel.INotifyPropertyChanged
      
      ''' <summary>
      ''' Same layout as IdentiteString_SE_CONSEPRESCR but declared in urn:ir:ar_execeprescr, so the
      ''' two are separate XML and .NET types that cannot be swapped for each other.
      ''' </summary>
      Private rField As String
      
      ''' <summary>
      ''' Written as the element's text through XmlText, beside the optional R attribute.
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
      
      ''' <summary>
      ''' Changes to R and to Value reach subscribers as separate notifications, in the order the
      ''' setters are called.
      ''' </summary>
      Protected Sub RaisePropertyChanged(ByVal propertyName As String)
          Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
          If (Not (propertyChanged) Is Nothing) Then
              propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
          End If
      End Sub
  End Class

End Namespace
