''' <summary>
''' Extends type_NIR with an optional certification date, serialized as an xs:date attribute beside
''' the inherited cle attribute and text value. Because a Date cannot be Nothing, a separate flag
''' decides whether the attribute is written.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Class type_NIRcertifie
    Inherits type_NIR

    Private dateCertificationField As Date

    Private dateCertificationFieldSpecified As Boolean

    ''' <summary>
    ''' DataType date keeps only the calendar day in the XML, so any time of day set here is not
    ''' written.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>
    Public Property dateCertification() As Date
        Get
            Return Me.dateCertificationField
        End Get
        Set
            Me.dateCertificationField = Value
            Me.RaisePropertyChanged("dateCertification")
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer reads this flag by its name pattern. When it is False, the dateCertification
    ''' attribute is omitted, and when reading it becomes True only if the attribute is present.
    ''' Setting dateCertification alone does not set it.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property dateCertificationSpecified() As Boolean
        Get
            Return Me.dateCertificationFieldSpecified
        End Get
        Set
            Me.dateCertificationFieldSpecified = Value
            Me.RaisePropertyChanged("dateCertificationSpecified")
        End Set
    End Property

End Class
