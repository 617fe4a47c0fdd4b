' Defines the data classes that the ePrescription web service client sends and receives as XML: a
' search-result record in the urn:ir:ar_recheprescr namespace and prescriber identity types in
' urn:ir:recheprescr. XmlSerializer maps each class to an XML type and each property to a child
' element or attribute, in the order given by the Order values. The classes nest: ARRECHEPRESCR
' holds a PRESCRIPTION_SE_ARRECHEPRESCR and a PATIENT_SE_ARRECHEPRESCR, and
' PRESCRIPTEUR_SE_RECHEPRESCR holds an identity-string type and an STS that wraps another
' identity-string type. Every setter stores the value and then raises PropertyChanged with the
' property's own name, so UI bindings or other listeners can follow edits. Option Strict Off
' permits implicit narrowing conversions and late binding anywhere in the file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ePrescriptionService
    
    ''' <summary>
    ''' Patient part of the search result, serialized under urn:ir:ar_recheprescr. Serializable also
    ''' lets the private fields be copied by runtime serialization, and DebuggerStepThrough makes
    ''' the debugger step over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_recheprescr")>  _
    Public Class PATIENT_SE_ARRECHEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields hold the raw text exactly as read from or written to XML; none is parsed
        ''' or validated here, and each stays Nothing until set.
        ''' </summary>
        Private numNIRField As String
        
        Private rangField As String
        
        Private numNIRODField As String
        
        Private dateNaiField As String
        
        ''' <summary>
        ''' The Order values 0 to 3 fix the element sequence NumNIR, Rang, NumNIROD, DateNai on both
        ''' write and read. Reordering or renumbering them changes the XML layout the service
        ''' expects.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NumNIR() As String
            Get
                Return Me.numNIRField
            End Get
            Set
                Me.numNIRField = value
                ' The field is assigned before the event is raised, so a handler that reads NumNIR
                ' sees the new value. There is no equality check, so assigning the same value
                ' still raises the event.
                Me.RaisePropertyChanged("NumNIR")
            End Set
        End Property
        
        ''' <summary>
        ''' The schema type is declared as integer while the value is held as a String, so the
        ''' digits travel as text with no conversion to a .NET numeric type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)>  _
        Public Property Rang() As String
            Get
                Return Me.rangField
            End Get
            Set
                Me.rangField = value
                Me.RaisePropertyChanged("Rang")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property NumNIROD() As String
            Get
                Return Me.numNIRODField
            End Get
            Set
                Me.numNIRODField = value
                Me.RaisePropertyChanged("NumNIROD")
            End Set
        End Property
        
        ''' <summary>
        ''' The birth date is kept as a plain string, so its format is whatever the XML carries; no
        ''' date parsing happens in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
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
        ''' Raised by each setter through RaisePropertyChanged; with no subscribers, RaiseEvent does
        ''' nothing.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The name passed must match the public property name exactly, because binding listeners
        ''' match on that string. It is Protected, so a subclass can raise the event for members of
        ''' its own.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Prescription identification within the search result: Numero, Type and SousType, serialized
    ''' in that order as strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_recheprescr")>  _
    Public Class PRESCRIPTION_SE_ARRECHEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private numeroField As String
        
        Private typeField As String
        
        Private sousTypeField As String
        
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
        Public Property Type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                Me.RaisePropertyChanged("Type")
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Top-level search-result record. It pairs one prescription with one patient, written as the
    ''' PRESCRIPTION element followed by PATIENT.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_recheprescr")>  _
    Public Class ARRECHEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Child objects are held by reference; while a field is Nothing, XmlSerializer leaves its
        ''' element out of the output.
        ''' </summary>
        Private pRESCRIPTIONField As PRESCRIPTION_SE_ARRECHEPRESCR
        
        Private pATIENTField As PATIENT_SE_ARRECHEPRESCR
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property PRESCRIPTION() As PRESCRIPTION_SE_ARRECHEPRESCR
            Get
                Return Me.pRESCRIPTIONField
            End Get
            Set
                ' Only replacing the whole child object raises PropertyChanged here. Edits made
                ' inside the child raise the child's own event and are not passed up to this
                ' object.
                Me.pRESCRIPTIONField = value
                Me.RaisePropertyChanged("PRESCRIPTION")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property PATIENT() As PATIENT_SE_ARRECHEPRESCR
            Get
                Return Me.pATIENTField
            End Get
            Set
                Me.pATIENTField = value
                Me.RaisePropertyChanged("PATIENT")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Error entry returned by the service, holding a code, a severity and a label. All three are
    ''' plain strings, so callers compare them as text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:ar_recheprescr")>  _
    Public Class ERREUR_SE_ARRECHEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private codeField As String
        
        Private severiteField As String
        
        Private libelleField As String
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Identity value made of an R attribute plus text content, in the urn:ir:recheprescr
    ''' namespace. With R set to "1" and Value set to "123", it serializes as an element with R="1"
    ''' whose inner text is 123.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:recheprescr")>  _
    Public Class IdentiteString_STS_SE_RECHEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' XmlAttribute places R on the enclosing element instead of writing it as a child element.
        ''' </summary>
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
        ''' XmlText makes Value the element's inner text. A class with an XmlText member cannot also
        ''' hold child elements, which is why R is an attribute.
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' STS wraps a single Identifiant of the STS-specific identity type, so it serializes as an
    ''' element with one child.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:recheprescr")>  _
    Public Class STS
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private identifiantField As IdentiteString_STS_SE_RECHEPRESCR
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Identifiant() As IdentiteString_STS_SE_RECHEPRESCR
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as IdentiteString_STS_SE_RECHEPRESCR, an R attribute plus text, but kept as a
    ''' separate class so that each maps to its own XML type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:recheprescr")>  _
    Public Class IdentiteString_PRESCRIPTEUR_SE_RECHEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Prescriber record. Elements are written in the order Identifiant, IdentifiantRPPS, STS, and
    ''' any member left Nothing is omitted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:recheprescr")>  _
    Public Class PRESCRIPTEUR_SE_RECHEPRESCR
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private identifiantField As IdentiteString_PRESCRIPTEUR_SE_RECHEPRESCR
        
        ''' <summary>
        ''' Held as a plain string element, unlike Identifiant, which carries an R attribute.
        ''' </summary>
        Private identifiantRPPSField As String
        
        Private sTSField As STS
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Identifiant() As IdentiteString_PRESCRIPTEUR_SE_RECHEPRESCR
            Get
                Return Me.identifiantField
            End Get
            Set
                Me.identifiantField = value
                Me.RaisePropertyChanged("Identifiant")
            End Set
        End Property
        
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
        
        ''' <summary>
        ''' The property shares its name with the STS class it returns; the XML element is named STS
        ''' as well.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property STS() As STS
            Get
                Return Me.sTSField
            End Get
            Set
                Me.sTSField = value
                Me.RaisePropertyChanged("STS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same event helper as in the other classes; each class declares its own copy because none
        ''' of them share a base type.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
