' Defines the data classes that XmlSerializer maps to and from XML elements and attributes in one
' fixed XML namespace, as a tree rooted at type_donnees_vitale. The root holds a card
' (type_support_carte with internal and external identification), a contract (type_contratAMO with
' an insured number and an organisation), and a beneficiary (type_beneficiaire wrapping
' type_identite). Every class stores each value in a private field and exposes it through a
' property whose setter assigns the field and then raises PropertyChanged with the property's
' name, so bound views see edits. Optional value attributes use the XmlSerializer "Specified"
' pattern, where a separate Boolean decides whether the attribute is written.
Option Strict On
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization
Imports System.ServiceModel
Imports System.ComponentModel


Namespace ServiceDMT

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_identite
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The three element fields carry Order 0, 1 and 2 on their properties, which fixes the
    ''' sequence in which NIRcertifie, nomDetaille and dateNaissance are written; XmlSerializer
    ''' rejects the type if any element member lacks an Order once one has it.
    ''' </summary>
    Private nIRcertifieField As type_NIRcertifie
    
    Private nomDetailleField As type_nomDetaille
    
    Private dateNaissanceField As type_naissance
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property NIRcertifie() As type_NIRcertifie
        Get
            Return Me.nIRcertifieField
        End Get
        Set
            ' The field is assigned before the event is raised, so a handler reading NIRcertifie
            ' sees the new value; there is no equality check, so assigning the same value again
            ' still raises the event.
            Me.nIRcertifieField = value
            ' Property names are passed as string literals, so renaming a property without
            ' changing the literal makes listeners receive a name that matches no property.
            Me.RaisePropertyChanged("NIRcertifie")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property nomDetaille() As type_nomDetaille
        Get
            Return Me.nomDetailleField
        End Get
        Set
            Me.nomDetailleField = value
            Me.RaisePropertyChanged("nomDetaille")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property dateNaissance() As type_naissance
        Get
            Return Me.dateNaissanceField
        End Get
        Set
            Me.dateNaissanceField = value
            Me.RaisePropertyChanged("dateNaissance")
        End Set
    End Property
    
    ''' <summary>
    ''' Each class declares its own PropertyChanged event and raiser rather than sharing a base
    ''' class, so a change in one object is not reported by the object that contains it.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected so that a derived class can raise the event for its own properties; RaiseEvent
    ''' does nothing when no handler is attached, so serialization without listeners costs only the
    ''' allocation of the event arguments.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_beneficiaire
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Element member; a Nothing value is left out of the output rather than written as an empty
    ''' element.
    ''' </summary>
    Private identiteField As type_identite
    
    ''' <summary>
    ''' Serialized as an XML attribute of the beneficiary element, not as a child element; the
    ''' string is stored as given with no format check, and Nothing omits the attribute.
    ''' </summary>
    Private porteurField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property identite() As type_identite
        Get
            Return Me.identiteField
        End Get
        Set
            Me.identiteField = value
            Me.RaisePropertyChanged("identite")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property porteur() As String
        Get
            Return Me.porteurField
        End Get
        Set
            Me.porteurField = value
            Me.RaisePropertyChanged("porteur")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_organisme
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' All three codes are plain string attributes with no validation in the setters, so any text,
    ''' including an empty string, is written as is, while Nothing leaves the attribute out.
    ''' </summary>
    Private codeRegimeField As String
    
    Private codeCaisseField As String
    
    Private codeCentreField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeRegime() As String
        Get
            Return Me.codeRegimeField
        End Get
        Set
            Me.codeRegimeField = value
            Me.RaisePropertyChanged("codeRegime")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeCaisse() As String
        Get
            Return Me.codeCaisseField
        End Get
        Set
            Me.codeCaisseField = value
            Me.RaisePropertyChanged("codeCaisse")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeCentre() As String
        Get
            Return Me.codeCentreField
        End Get
        Set
            Me.codeCentreField = value
            Me.RaisePropertyChanged("codeCentre")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_NIR_cle_required
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' With cle as an attribute and Value as the element's text, an instance with cle "12" and
    ''' Value "ABC" serializes as an element carrying cle="12" whose text content is ABC.
    ''' </summary>
    Private cleField As String
    
    Private valueField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cle() As String
        Get
            Return Me.cleField
        End Get
        Set
            Me.cleField = value
            Me.RaisePropertyChanged("cle")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            ' Visual Basic is case-insensitive, and inside this setter "value" resolves to the
            ' implicit setter parameter rather than the property, so this assigns the field and
            ' does not call the setter again.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_contratAMO
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The insured number is written first (Order 0) and the organisation second (Order 1); each is
    ''' a nested object that may be Nothing, in which case its element is omitted.
    ''' </summary>
    Private matriculeAssureField As type_NIR_cle_required
    
    Private organismeAMOField As type_organisme
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property matriculeAssure() As type_NIR_cle_required
        Get
            Return Me.matriculeAssureField
        End Get
        Set
            Me.matriculeAssureField = value
            Me.RaisePropertyChanged("matriculeAssure")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property organismeAMO() As type_organisme
        Get
            Return Me.organismeAMOField
        End Get
        Set
            Me.organismeAMOField = value
            Me.RaisePropertyChanged("organismeAMO")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_identification_externe
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Both serial numbers are attributes on the same element; leaving numSerieCarteARemplacer as
    ''' Nothing simply drops that attribute.
    ''' </summary>
    Private numSerieField As String
    
    Private numSerieCarteARemplacerField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerie() As String
        Get
            Return Me.numSerieField
        End Get
        Set
            Me.numSerieField = value
            Me.RaisePropertyChanged("numSerie")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerieCarteARemplacer() As String
        Get
            Return Me.numSerieCarteARemplacerField
        End Get
        Set
            Me.numSerieCarteARemplacerField = value
            Me.RaisePropertyChanged("numSerieCarteARemplacer")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_identification_interne
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private numSerieInterneField As String
    
    Private numFabricantField As String
    
    Private numApplicationField As String
    
    ''' <summary>
    ''' versionMasque is an attribute gated by the Boolean below: XmlSerializer writes it only when
    ''' versionMasqueFieldSpecified is True.
    ''' </summary>
    Private versionMasqueField As type_version_masque
    
    ''' <summary>
    ''' Starts as False, so a new instance writes no versionMasque attribute until this flag is set.
    ''' </summary>
    Private versionMasqueFieldSpecified As Boolean
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerieInterne() As String
        Get
            Return Me.numSerieInterneField
        End Get
        Set
            Me.numSerieInterneField = value
            Me.RaisePropertyChanged("numSerieInterne")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numFabricant() As String
        Get
            Return Me.numFabricantField
        End Get
        Set
            Me.numFabricantField = value
            Me.RaisePropertyChanged("numFabricant")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numApplication() As String
        Get
            Return Me.numApplicationField
        End Get
        Set
            Me.numApplicationField = value
            Me.RaisePropertyChanged("numApplication")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property versionMasque() As type_version_masque
        Get
            Return Me.versionMasqueField
        End Get
        Set
            ' Assigning versionMasque does not touch versionMasqueSpecified; a caller that sets
            ' versionMasque but leaves the flag False gets no attribute in the output, so both
            ' must be set together.
            Me.versionMasqueField = value
            Me.RaisePropertyChanged("versionMasque")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property versionMasqueSpecified() As Boolean
        Get
            ' XmlIgnore keeps the flag itself out of the XML; when reading, XmlSerializer sets it
            ' to True if the versionMasque attribute was present, so a reader can tell an absent
            ' attribute from one holding the default value.
            Return Me.versionMasqueFieldSpecified
        End Get
        Set
            Me.versionMasqueFieldSpecified = value
            Me.RaisePropertyChanged("versionMasqueSpecified")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_support_carte
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The two identification blocks are child elements in Order 0 then 1, while nature, type and
    ''' modeUseSecure are attributes of the card element, and attributes take no Order.
    ''' </summary>
    Private identificationInterneField As type_identification_interne
    
    Private identificationExterneField As type_identification_externe
    
    ''' <summary>
    ''' nature has no Specified companion, so unlike type and modeUseSecure its presence in the
    ''' output is not governed by a separate flag.
    ''' </summary>
    Private natureField As type_nature
    
    Private typeField As type_type_carte
    
    ''' <summary>
    ''' Gates the type attribute exactly as versionMasqueSpecified does: with the default False,
    ''' assigning type alone produces no attribute.
    ''' </summary>
    Private typeFieldSpecified As Boolean
    
    Private modeUseSecureField As type_modeUseSecure
    
    ''' <summary>
    ''' Gates modeUseSecure the same way; set it to True along with modeUseSecure for the attribute
    ''' to be serialized.
    ''' </summary>
    Private modeUseSecureFieldSpecified As Boolean
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property identificationInterne() As type_identification_interne
        Get
            Return Me.identificationInterneField
        End Get
        Set
            Me.identificationInterneField = value
            Me.RaisePropertyChanged("identificationInterne")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property identificationExterne() As type_identification_externe
        Get
            Return Me.identificationExterneField
        End Get
        Set
            Me.identificationExterneField = value
            Me.RaisePropertyChanged("identificationExterne")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nature() As type_nature
        Get
            Return Me.natureField
        End Get
        Set
            Me.natureField = value
            Me.RaisePropertyChanged("nature")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As type_type_carte
        Get
            Return Me.typeField
        End Get
        Set
            ' Like the other gated properties, this setter raises only "type", not
            ' "typeSpecified", so listeners that track whether the attribute will be written must
            ' also watch the flag.
            Me.typeField = value
            Me.RaisePropertyChanged("type")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property typeSpecified() As Boolean
        Get
            Return Me.typeFieldSpecified
        End Get
        Set
            Me.typeFieldSpecified = value
            Me.RaisePropertyChanged("typeSpecified")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property modeUseSecure() As type_modeUseSecure
        Get
            Return Me.modeUseSecureField
        End Get
        Set
            Me.modeUseSecureField = value
            Me.RaisePropertyChanged("modeUseSecure")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property modeUseSecureSpecified() As Boolean
        Get
            Return Me.modeUseSecureFieldSpecified
        End Get
        Set
            Me.modeUseSecureFieldSpecified = value
            Me.RaisePropertyChanged("modeUseSecureSpecified")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_donnees_vitale
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Root of the tree: card, contract and beneficiary are written in that order as child
    ''' elements, followed in the same element by the niveau attribute.
    ''' </summary>
    Private carteField As type_support_carte
    
    Private contratAMOField As type_contratAMO
    
    Private beneficiaireField As type_beneficiaire
    
    ''' <summary>
    ''' The initializer runs whenever an instance is constructed, including by XmlSerializer while
    ''' reading, so a document without a niveau attribute deserializes with "01.00", and a new
    ''' object is written with niveau="01.00" unless changed.
    ''' </summary>
    Private niveauField As String = "01.00"
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property carte() As type_support_carte
        Get
            Return Me.carteField
        End Get
        Set
            Me.carteField = value
            Me.RaisePropertyChanged("carte")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property contratAMO() As type_contratAMO
        Get
            Return Me.contratAMOField
        End Get
        Set
            Me.contratAMOField = value
            Me.RaisePropertyChanged("contratAMO")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property beneficiaire() As type_beneficiaire
        Get
            Return Me.beneficiaireField
        End Get
        Set
            Me.beneficiaireField = value
            Me.RaisePropertyChanged("beneficiaire")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property niveau() As String
        Get
            Return Me.niveauField
        End Get
        Set
            ' No DefaultValue attribute is declared, so any non-Nothing value, "01.00" included,
            ' is always written; assigning Nothing is the only way to omit niveau.
            Me.niveauField = value
            Me.RaisePropertyChanged("niveau")
        End Set
    End Property
    
    ''' <summary>
    ''' As in the other classes, this event covers only this object's own properties; edits made
    ''' inside carte, contratAMO or beneficiaire raise events on those child objects.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' A handler that throws propagates out of the property setter, after the field has already
        ' been changed.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

End Namespace
