' Defines, within the ServiceDMT namespace, XML-mapped enumerations and a WCF client contract with
' two operations in blocking and Task forms. The enums bind each member to the text the
' XmlSerializer reads and writes in the schema namespace set on each type. The contract's messages
' and known types all come from ServiceDMT. These types are therefore distinct from the same-named
' ones in the root namespace, and under Option Strict their values need an explicit conversion to
' cross over.
Option Strict On
Option Explicit On


Namespace ServiceDMT

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum long_civilite

        ''' <summary>
        ''' Written as "1", but the backing integer is 0, so the two differ by one. For example,
        ''' Item3 has the value 2 but appears as "3" in XML.
        ''' </summary>
        <System.Xml.Serialization.XmlEnumAttribute("1")>
        Item1

        <System.Xml.Serialization.XmlEnumAttribute("2")>
        Item2

        <System.Xml.Serialization.XmlEnumAttribute("3")>
        Item3
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum type_modeUseSecure

        <System.Xml.Serialization.XmlEnumAttribute("1")>
        Item1

        <System.Xml.Serialization.XmlEnumAttribute("2")>
        Item2
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum type_nature

        ''' <summary>
        ''' There is no XmlEnum here, so the member name is the XML text: D reads and writes as "D".
        ''' Member order sets only the integer values (R is 0, D is 7), and those integers are not
        ''' what the XmlSerializer puts on the wire.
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum type_type_carte

        <System.Xml.Serialization.XmlEnumAttribute("1")>
        Item1

        <System.Xml.Serialization.XmlEnumAttribute("2")>
        Item2
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum type_version_masque

        ''' <summary>
        ''' The leading zero is part of the XML text, so "0D" and "D" are different values. Only the
        ''' exact strings listed here deserialize; any other text makes reading fail.
        ''' </summary>
        <System.Xml.Serialization.XmlEnumAttribute("0D")>
        Item0D

        <System.Xml.Serialization.XmlEnumAttribute("0E")>
        Item0E
    End Enum

    ''' <summary>
    ''' ConfigurationName ServiceDMT.DMTService selects the endpoint entry for this contract. The
    ''' root-namespace DMTService uses ServiceIMT.DMTService instead, so each contract needs its own
    ''' entry.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="ServiceDMT.DMTService", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>
    Public Interface DMTService

        ''' <summary>
        ''' The two known types let the serializer handle type_identifiant and type_NIR wherever
        ''' message members are declared with a base or general type. Both come from ServiceDMT.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True),
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Teleservices.ServiceDMT.type_identifiant)),
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Teleservices.ServiceDMT.type_NIR))>
        Function TeledeclarerMT(ByVal request As Teleservices.ServiceDMT.TeledeclarerMTRequest) As Teleservices.ServiceDMT.TeledeclarerMTResponse

        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*")>
        Function TeledeclarerMTAsync(ByVal request As Teleservices.ServiceDMT.TeledeclarerMTRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceDMT.TeledeclarerMTResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True),
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Teleservices.ServiceDMT.type_identifiant)),
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Teleservices.ServiceDMT.type_NIR))>
        Function LireMT(ByVal request As Teleservices.ServiceDMT.InfoMTRequest) As Teleservices.ServiceDMT.InfoMTResponse

        ''' <summary>
        ''' Task form of LireMT, paired with it through the shared Action. Awaiting it yields the
        ''' same InfoMTResponse as the blocking call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*")>
        Function LireMTAsync(ByVal request As Teleservices.ServiceDMT.InfoMTRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceDMT.InfoMTResponse)

    End Interface

End Namespace
