' Declares the client-side WCF contract for two operations, TeledeclarerMT and LireMT, each as a
' blocking call and a Task-returning call under one SOAP action. Messages go through
' XmlSerializer, with type_identifiant and type_NIR registered as known types. The enums in the
' same namespace fix the exact XML text the serializer writes and accepts for coded fields. Where
' the XML text starts with a digit, XmlEnumAttribute supplies the text and the member names carry
' an Item prefix.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports Teleservices.ServiceIMT


Namespace ServiceIMT
    
    ''' <summary>
    ''' ConfigurationName ServiceIMT.DMTService is the string an endpoint's contract setting in
    ''' configuration must match to use this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant", ConfigurationName:="ServiceIMT.DMTService")>  _
    Public Interface DMTService
        
        '''<remarks>
        ''' CODEGEN: Le nom de l'opération 'TeledeclarerMT' éventuelle est indéterminé, et la réponse n'a pu être 
        ''' déterminée automatiquement
        '''</remarks>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_identifiant)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_NIR))>  _
        Function TeledeclarerMT(ByVal request As Teleservices.ServiceIMT.TeledeclarerMTRequest) As Teleservices.ServiceIMT.TeledeclarerMTResponse
        
        ''' <summary>
        ''' Repeats TeledeclarerMT's action string, whose version segment differs from LireMT's; WCF
        ''' joins a method and its Async twin only when their actions are equal.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*")>  _
        Function TeledeclarerMTAsync(ByVal request As Teleservices.ServiceIMT.TeledeclarerMTRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceIMT.TeledeclarerMTResponse)
        
        '''<remarks>
        ''' CODEGEN: Le nom de l'opération 'LireMT' éventuelle est indéterminé, et la réponse n'a pu être déterminée 
        ''' automatiquement
        '''</remarks>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_identifiant)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_NIR))>  _
        Function LireMT(ByVal request As Teleservices.ServiceIMT.InfoMTRequest) As Teleservices.ServiceIMT.InfoMTResponse
        
        ''' <summary>
        ''' Same action as LireMT; changing one without the other stops the contract from loading.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*")>  _
        Function LireMTAsync(ByVal request As Teleservices.ServiceIMT.InfoMTRequest) As System.Threading.Tasks.Task(Of Teleservices.ServiceIMT.InfoMTResponse)
        
    End Interface
    
    ''' <summary>
    ''' The XML text is the XmlEnumAttribute value, not the member name, so Item2 is written as "2".
    ''' A field of this type left unset holds 0, which is Item1 and is written as "1".
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum long_civilite
        
        <System.Xml.Serialization.XmlEnumAttribute("1")>  _
        Item1
        
        <System.Xml.Serialization.XmlEnumAttribute("2")>  _
        Item2
        
        <System.Xml.Serialization.XmlEnumAttribute("3")>  _
        Item3
    End Enum
    
    ''' <summary>
    ''' Only "1" and "2" are accepted; any other text in a reply makes deserialization fail.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum type_modeUseSecure
        
        <System.Xml.Serialization.XmlEnumAttribute("1")>  _
        Item1
        
        <System.Xml.Serialization.XmlEnumAttribute("2")>  _
        Item2
    End Enum
    
    ''' <summary>
    ''' Without XmlEnumAttribute each one-letter name is itself the XML text, so renaming a member
    ''' changes what goes on the wire. Text outside these eight letters, or an integer cast to a
    ''' value beyond them, makes the XmlSerializer throw.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum type_nature
        
        R
        
        T
        
        S
        
        M
        
        V
        
        W
        
        Q
        
        D
    End Enum
    
    ''' <summary>
    ''' Zero, the default of an unset field, is Item1 and is written as "1".
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum type_type_carte
        
        <System.Xml.Serialization.XmlEnumAttribute("1")>  _
        Item1
        
        <System.Xml.Serialization.XmlEnumAttribute("2")>  _
        Item2
    End Enum
    
    ''' <summary>
    ''' XmlEnumAttribute maps Item0D to the text "0D" and Item0E to "0E"; the text itself is kept
    ''' because identifiers cannot start with a digit.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum type_version_masque
        
        <System.Xml.Serialization.XmlEnumAttribute("0D")>  _
        Item0D
        
        <System.Xml.Serialization.XmlEnumAttribute("0E")>  _
        Item0E
    End Enum
    
End Namespace
