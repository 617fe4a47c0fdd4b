' Defines XML-mapped enumerations in one schema namespace, plus a WCF client contract with two
' operations, each in blocking and Task forms. The enums fix the exact text the XmlSerializer
' writes and accepts. The contract sets, per operation, the Action sent and the extra types the
' serializer must know.
Option Strict On
Option Explicit On


<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>
<System.SerializableAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Enum long_civilite

    ''' <summary>
    ''' XmlEnum makes the XML text "1", and the identifier carries a letter prefix because VB names
    ''' cannot start with a digit. The integer value still starts at 0, so CInt(long_civilite.Item1)
    ''' is 0 while the XML reads "1". Never use the numeric value as the wire value.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("1")>
    Item1

    <System.Xml.Serialization.XmlEnumAttribute("2")>
    Item2

    <System.Xml.Serialization.XmlEnumAttribute("3")>
    Item3
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>
<System.SerializableAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Enum type_modeUseSecure

    <System.Xml.Serialization.XmlEnumAttribute("1")>
    Item1

    <System.Xml.Serialization.XmlEnumAttribute("2")>
    Item2
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>
<System.SerializableAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Enum type_nature

    ''' <summary>
    ''' Members without XmlEnum serialize as their own names, so type_nature.Q is written as "Q".
    ''' Renaming a member changes the wire value. Reading a letter not listed here makes the
    ''' XmlSerializer throw.
    ''' </summary>
    R
    T
    S
    M
    V
    W
    Q
    D
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>
<System.SerializableAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Enum type_type_carte

    <System.Xml.Serialization.XmlEnumAttribute("1")>
    Item1

    <System.Xml.Serialization.XmlEnumAttribute("2")>
    Item2
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>
<System.SerializableAttribute(),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
Public Enum type_version_masque

    <System.Xml.Serialization.XmlEnumAttribute("0D")>
    Item0D

    <System.Xml.Serialization.XmlEnumAttribute("0E")>
    Item0E
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="ServiceIMT.DMTService", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>
Public Interface DMTService

    ''' <summary>
    ''' Registers the identifier types with the serializer. One comes from the ServiceIMT namespace
    ''' and one from the root namespace, and messages may carry exactly these .NET types.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*"),
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(Teleservices.ServiceIMT.type_identifiant)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(Teleservices.type_NIR))>
    Function TeledeclarerMT(ByVal request As Teleservices.TeledeclarerMTRequest) As Teleservices.TeledeclarerMTResponse

    <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*")>
    Function TeledeclarerMTAsync(ByVal request As Teleservices.TeledeclarerMTRequest) As System.Threading.Tasks.Task(Of Teleservices.TeledeclarerMTResponse)

    ''' <summary>
    ''' LireMT carries a different version in its Action than TeledeclarerMT. Each Action string is
    ''' sent as is and must match what the service expects for that operation.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*"),
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(Teleservices.ServiceIMT.type_identifiant)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(Teleservices.type_NIR))>
    Function LireMT(ByVal request As Teleservices.InfoMTRequest) As Teleservices.InfoMTResponse

    <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*")>
    Function LireMTAsync(ByVal request As Teleservices.InfoMTRequest) As System.Threading.Tasks.Task(Of Teleservices.InfoMTResponse)

End Interface
