' Declares a WCF client contract with seven folder operations, each offered as a blocking call and
' as a Task with the same Action. Every operation sends an empty SOAP action and uses the
' XmlSerializer for bodies and faults. Each one declares the same two typed faults from the
' ServiceFolder namespace. The contract itself imposes no call order between operations.
Option Strict On
Option Explicit On


Namespace ServiceFolder
    
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute([Namespace]:="http://services.msg.mss.asip.fr/", ConfigurationName:="ServiceFolder.FolderService")>  _
Public Interface FolderService
    
    ''' <summary>
    ''' Each FaultContract names a detail class and a fault element name. The client matches an
    ''' incoming fault by that name to build FaultException(Of ErreurFonctionnelle) or
    ''' FaultException(Of ErreurTechnique). A fault under any other name arrives as a plain
    ''' FaultException.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function moveFolder(ByVal request As Teleservices.ServiceFolder.moveFolder) As Teleservices.ServiceFolder.moveFolderResponse
    
    ''' <summary>
    ''' Task form of moveFolder. With the Action empty on both methods, their pairing rests on the
    ''' Async suffix and the shared empty string, so neither may be given its own Action alone.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function moveFolderAsync(ByVal request As Teleservices.ServiceFolder.moveFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.moveFolderResponse)
    
    ''' <summary>
    ''' The request and response classes carry the operation's element names. With an empty action,
    ''' these names are the only marker of createFolder on the wire.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function createFolder(ByVal request As Teleservices.ServiceFolder.createFolder) As Teleservices.ServiceFolder.createFolderResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function createFolderAsync(ByVal request As Teleservices.ServiceFolder.createFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.createFolderResponse)
    
    ''' <summary>
    ''' emptyFolder, deleteFolder and trashFolder each have their own request type. The intent of
    ''' each call is told by its message class and element, never by the action header.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function emptyFolder(ByVal request As Teleservices.ServiceFolder.emptyFolder) As Teleservices.ServiceFolder.emptyFolderResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function emptyFolderAsync(ByVal request As Teleservices.ServiceFolder.emptyFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.emptyFolderResponse)
    
    ''' <summary>
    ''' The blocking form holds the calling thread until the reply or a fault arrives.
    ''' listFoldersAsync returns a Task instead and frees the thread while waiting.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function listFolders(ByVal request As Teleservices.ServiceFolder.listFolders) As Teleservices.ServiceFolder.listFoldersResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function listFoldersAsync(ByVal request As Teleservices.ServiceFolder.listFolders) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.listFoldersResponse)
    
    ''' <summary>
    ''' Faults from renameFolder follow the two declared types. Catch FaultException(Of
    ''' ErreurFonctionnelle) before the non-generic FaultException: the generic type derives from
    ''' it, so catching the base first would swallow both.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function renameFolder(ByVal request As Teleservices.ServiceFolder.renameFolder) As Teleservices.ServiceFolder.renameFolderResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function renameFolderAsync(ByVal request As Teleservices.ServiceFolder.renameFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.renameFolderResponse)
    
    ''' <summary>
    ''' deleteFolder declares its own fault contracts. Removing them from this one operation would
    ''' make its faults arrive untyped without affecting the others.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function deleteFolder(ByVal request As Teleservices.ServiceFolder.deleteFolder) As Teleservices.ServiceFolder.deleteFolderResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function deleteFolderAsync(ByVal request As Teleservices.ServiceFolder.deleteFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.deleteFolderResponse)
    
    ''' <summary>
    ''' XmlSerializerFormat with SupportFaults true is what lets the XmlSerializer read the
    ''' ErreurFonctionnelle and ErreurTechnique details. Without it, fault details would go through
    ''' the DataContractSerializer.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurFonctionnelle), Action:="", Name:="ErreurFonctionnelle"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Teleservices.ServiceFolder.ErreurTechnique), Action:="", Name:="ErreurTechnique"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function trashFolder(ByVal request As Teleservices.ServiceFolder.trashFolder) As Teleservices.ServiceFolder.trashFolderResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
    Function trashFolderAsync(ByVal request As Teleservices.ServiceFolder.trashFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.trashFolderResponse)
End Interface

End Namespace
