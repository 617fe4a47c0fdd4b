' Wraps a WCF channel for a folder service behind a client proxy class, offering a synchronous and
' a Task-based form of each of seven folder operations: move, create, empty, list, rename, delete
' and trash. Every operation is split into two layers. An interface member forwards a request
' wrapper object to MyBase.Channel unchanged. A public member builds that wrapper from the
' caller's input object and calls the interface member. For synchronous calls, it also strips the
' response wrapper. The channel belongs to ClientBase, so the endpoint chosen at construction
' decides where every call goes.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.ServiceModel

Namespace ServiceFolder
    
    ''' <summary>
    ''' One instance owns one channel from ClientBase, so the object is meant to be created, used
    ''' for a series of calls and then closed or aborted by its caller. It both inherits the channel
    ''' holder and implements the service contract itself.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class FolderServiceClient
        Inherits System.ServiceModel.ClientBase(Of Teleservices.ServiceFolder.FolderService)
        Implements Teleservices.ServiceFolder.FolderService
        
        ''' <summary>
        ''' Reads the endpoint for the FolderService contract from the application configuration, so
        ''' a matching client endpoint entry must exist there.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks a named client endpoint from the configuration file when several endpoints serve
        ''' the same contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviour settings from the named configuration entry but sends to the
        ''' given address string instead of the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, but the caller supplies a ready EndpointAddress object, which
        ''' can carry an identity or headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code, without reading configuration, so the binding's
        ''' timeouts and security settings are whatever the caller put on the Binding object.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Implements the contract's moveFolder by passing the request wrapper to the channel as
        ''' is. The EditorBrowsable Advanced attribute hides this member from normal completion
        ''' lists, so callers are steered to the simpler public overloads.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_moveFolder(ByVal request As Teleservices.ServiceFolder.moveFolder) As Teleservices.ServiceFolder.moveFolderResponse Implements Teleservices.ServiceFolder.FolderService.moveFolder
            Return MyBase.Channel.moveFolder(request)
        End Function
        
        ''' <summary>
        ''' The caller passes only the inner input object and gets nothing back. The call still
        ''' blocks until the channel returns a reply or throws a communication or fault exception.
        ''' </summary>
        Public Sub moveFolder(ByVal moveFolder1 As Teleservices.ServiceFolder.moveFolderInput)
            Dim inValue As Teleservices.ServiceFolder.moveFolder = New Teleservices.ServiceFolder.moveFolder()
            inValue.moveFolder1 = moveFolder1
            ' Casting Me to the contract interface routes the call through whatever member
            ' implements FolderService.moveFolder. Renaming the forwarding function therefore does
            ' not break this line, as long as its Implements clause stays.
            Dim retVal As Teleservices.ServiceFolder.moveFolderResponse = CType(Me,Teleservices.ServiceFolder.FolderService).moveFolder(inValue)
        End Sub
        
        ''' <summary>
        ''' Returns the channel's Task directly. Faults surface when the Task is awaited, not when
        ''' this method returns.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_moveFolderAsync(ByVal request As Teleservices.ServiceFolder.moveFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.moveFolderResponse) Implements Teleservices.ServiceFolder.FolderService.moveFolderAsync
            Return MyBase.Channel.moveFolderAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous form, this returns the whole response wrapper in its Task, so a
        ''' caller that needs a result must read it from the wrapper after awaiting.
        ''' </summary>
        Public Function moveFolderAsync(ByVal moveFolder1 As Teleservices.ServiceFolder.moveFolderInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.moveFolderResponse)
            Dim inValue As Teleservices.ServiceFolder.moveFolder = New Teleservices.ServiceFolder.moveFolder()
            inValue.moveFolder1 = moveFolder1
            Return CType(Me,Teleservices.ServiceFolder.FolderService).moveFolderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_createFolder(ByVal request As Teleservices.ServiceFolder.createFolder) As Teleservices.ServiceFolder.createFolderResponse Implements Teleservices.ServiceFolder.FolderService.createFolder
            ' The wrapper created by the channel holds the service's reply. Its
            ' createFolderResponse1 member is the only part the public overload hands on.
            Return MyBase.Channel.createFolder(request)
        End Function
        
        ''' <summary>
        ''' The only synchronous operation besides listFolders that returns data. The caller
        ''' receives the createFolderOutput object directly instead of the response wrapper.
        ''' </summary>
        Public Function createFolder(ByVal createFolder1 As Teleservices.ServiceFolder.createFolderInput) As Teleservices.ServiceFolder.createFolderOutput
            Dim inValue As Teleservices.ServiceFolder.createFolder = New Teleservices.ServiceFolder.createFolder()
            inValue.createFolder1 = createFolder1
            Dim retVal As Teleservices.ServiceFolder.createFolderResponse = CType(Me,Teleservices.ServiceFolder.FolderService).createFolder(inValue)
            ' If the reply's wrapper carries no output element, this returns Nothing rather than
            ' throwing, so callers should check for it.
            Return retVal.createFolderResponse1
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_createFolderAsync(ByVal request As Teleservices.ServiceFolder.createFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.createFolderResponse) Implements Teleservices.ServiceFolder.FolderService.createFolderAsync
            Return MyBase.Channel.createFolderAsync(request)
        End Function
        
        ''' <summary>
        ''' The Task yields createFolderResponse. To reach the same createFolderOutput the
        ''' synchronous form returns, read createFolderResponse1 from the awaited result.
        ''' </summary>
        Public Function createFolderAsync(ByVal createFolder1 As Teleservices.ServiceFolder.createFolderInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.createFolderResponse)
            Dim inValue As Teleservices.ServiceFolder.createFolder = New Teleservices.ServiceFolder.createFolder()
            inValue.createFolder1 = createFolder1
            Return CType(Me,Teleservices.ServiceFolder.FolderService).createFolderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_emptyFolder(ByVal request As Teleservices.ServiceFolder.emptyFolder) As Teleservices.ServiceFolder.emptyFolderResponse Implements Teleservices.ServiceFolder.FolderService.emptyFolder
            Return MyBase.Channel.emptyFolder(request)
        End Function
        
        ''' <summary>
        ''' Fills the emptyFolder wrapper's emptyFolder1 member and waits for the reply. No content
        ''' from the reply reaches the caller.
        ''' </summary>
        Public Sub emptyFolder(ByVal emptyFolder1 As Teleservices.ServiceFolder.emptyFolderInput)
            Dim inValue As Teleservices.ServiceFolder.emptyFolder = New Teleservices.ServiceFolder.emptyFolder()
            inValue.emptyFolder1 = emptyFolder1
            Dim retVal As Teleservices.ServiceFolder.emptyFolderResponse = CType(Me,Teleservices.ServiceFolder.FolderService).emptyFolder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_emptyFolderAsync(ByVal request As Teleservices.ServiceFolder.emptyFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.emptyFolderResponse) Implements Teleservices.ServiceFolder.FolderService.emptyFolderAsync
            Return MyBase.Channel.emptyFolderAsync(request)
        End Function
        
        ''' <summary>
        ''' The Task carries emptyFolderResponse, so completion of the Task is the signal that the
        ''' service replied.
        ''' </summary>
        Public Function emptyFolderAsync(ByVal emptyFolder1 As Teleservices.ServiceFolder.emptyFolderInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.emptyFolderResponse)
            Dim inValue As Teleservices.ServiceFolder.emptyFolder = New Teleservices.ServiceFolder.emptyFolder()
            inValue.emptyFolder1 = emptyFolder1
            Return CType(Me,Teleservices.ServiceFolder.FolderService).emptyFolderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_listFolders(ByVal request As Teleservices.ServiceFolder.listFolders) As Teleservices.ServiceFolder.listFoldersResponse Implements Teleservices.ServiceFolder.FolderService.listFolders
            Return MyBase.Channel.listFolders(request)
        End Function
        
        ''' <summary>
        ''' Returns the folder array taken from the reply wrapper. An empty result may arrive as
        ''' Nothing or as a zero-length array, depending on what the reply contained.
        ''' </summary>
        Public Function listFolders(ByVal listFolders1 As Teleservices.ServiceFolder.listFoldersInput) As Teleservices.ServiceFolder.folder()
            Dim inValue As Teleservices.ServiceFolder.listFolders = New Teleservices.ServiceFolder.listFolders()
            inValue.listFolders1 = listFolders1
            Dim retVal As Teleservices.ServiceFolder.listFoldersResponse = CType(Me,Teleservices.ServiceFolder.FolderService).listFolders(inValue)
            ' listFoldersResponse1 holds the array as deserialized from the reply, so callers
            ' should test for Nothing before looping.
            Return retVal.listFoldersResponse1
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_listFoldersAsync(ByVal request As Teleservices.ServiceFolder.listFolders) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.listFoldersResponse) Implements Teleservices.ServiceFolder.FolderService.listFoldersAsync
            Return MyBase.Channel.listFoldersAsync(request)
        End Function
        
        ''' <summary>
        ''' The awaited result is the wrapper. Its listFoldersResponse1 member holds the same folder
        ''' array the synchronous overload returns.
        ''' </summary>
        Public Function listFoldersAsync(ByVal listFolders1 As Teleservices.ServiceFolder.listFoldersInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.listFoldersResponse)
            Dim inValue As Teleservices.ServiceFolder.listFolders = New Teleservices.ServiceFolder.listFolders()
            inValue.listFolders1 = listFolders1
            Return CType(Me,Teleservices.ServiceFolder.FolderService).listFoldersAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_renameFolder(ByVal request As Teleservices.ServiceFolder.renameFolder) As Teleservices.ServiceFolder.renameFolderResponse Implements Teleservices.ServiceFolder.FolderService.renameFolder
            Return MyBase.Channel.renameFolder(request)
        End Function
        
        ''' <summary>
        ''' Same shape as the other void operations: wrap the input, call through the interface, and
        ''' let any exception from the channel propagate.
        ''' </summary>
        Public Sub renameFolder(ByVal renameFolder1 As Teleservices.ServiceFolder.renameFolderInput)
            Dim inValue As Teleservices.ServiceFolder.renameFolder = New Teleservices.ServiceFolder.renameFolder()
            inValue.renameFolder1 = renameFolder1
            Dim retVal As Teleservices.ServiceFolder.renameFolderResponse = CType(Me,Teleservices.ServiceFolder.FolderService).renameFolder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_renameFolderAsync(ByVal request As Teleservices.ServiceFolder.renameFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.renameFolderResponse) Implements Teleservices.ServiceFolder.FolderService.renameFolderAsync
            Return MyBase.Channel.renameFolderAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the wrapper Task unchanged, so cancellation and timeout behaviour come from the
        ''' channel and binding, not from this method.
        ''' </summary>
        Public Function renameFolderAsync(ByVal renameFolder1 As Teleservices.ServiceFolder.renameFolderInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.renameFolderResponse)
            Dim inValue As Teleservices.ServiceFolder.renameFolder = New Teleservices.ServiceFolder.renameFolder()
            inValue.renameFolder1 = renameFolder1
            Return CType(Me,Teleservices.ServiceFolder.FolderService).renameFolderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_deleteFolder(ByVal request As Teleservices.ServiceFolder.deleteFolder) As Teleservices.ServiceFolder.deleteFolderResponse Implements Teleservices.ServiceFolder.FolderService.deleteFolder
            Return MyBase.Channel.deleteFolder(request)
        End Function
        
        ''' <summary>
        ''' Blocks until the service acknowledges the delete. Failure reaches the caller only as an
        ''' exception.
        ''' </summary>
        Public Sub deleteFolder(ByVal deleteFolder1 As Teleservices.ServiceFolder.deleteFolderInput)
            Dim inValue As Teleservices.ServiceFolder.deleteFolder = New Teleservices.ServiceFolder.deleteFolder()
            inValue.deleteFolder1 = deleteFolder1
            Dim retVal As Teleservices.ServiceFolder.deleteFolderResponse = CType(Me,Teleservices.ServiceFolder.FolderService).deleteFolder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_deleteFolderAsync(ByVal request As Teleservices.ServiceFolder.deleteFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.deleteFolderResponse) Implements Teleservices.ServiceFolder.FolderService.deleteFolderAsync
            Return MyBase.Channel.deleteFolderAsync(request)
        End Function
        
        ''' <summary>
        ''' The deleteFolderInput object is placed in a fresh wrapper on each call, so the same
        ''' input can be reused for later calls.
        ''' </summary>
        Public Function deleteFolderAsync(ByVal deleteFolder1 As Teleservices.ServiceFolder.deleteFolderInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.deleteFolderResponse)
            Dim inValue As Teleservices.ServiceFolder.deleteFolder = New Teleservices.ServiceFolder.deleteFolder()
            inValue.deleteFolder1 = deleteFolder1
            Return CType(Me,Teleservices.ServiceFolder.FolderService).deleteFolderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_trashFolder(ByVal request As Teleservices.ServiceFolder.trashFolder) As Teleservices.ServiceFolder.trashFolderResponse Implements Teleservices.ServiceFolder.FolderService.trashFolder
            Return MyBase.Channel.trashFolder(request)
        End Function
        
        ''' <summary>
        ''' Kept separate from deleteFolder because it calls a different contract operation,
        ''' trashFolder, with its own request and response types.
        ''' </summary>
        Public Sub trashFolder(ByVal trashFolder1 As Teleservices.ServiceFolder.trashFolderInput)
            Dim inValue As Teleservices.ServiceFolder.trashFolder = New Teleservices.ServiceFolder.trashFolder()
            inValue.trashFolder1 = trashFolder1
            Dim retVal As Teleservices.ServiceFolder.trashFolderResponse = CType(Me,Teleservices.ServiceFolder.FolderService).trashFolder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceFolder_FolderService_trashFolderAsync(ByVal request As Teleservices.ServiceFolder.trashFolder) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.trashFolderResponse) Implements Teleservices.ServiceFolder.FolderService.trashFolderAsync
            Return MyBase.Channel.trashFolderAsync(request)
        End Function
        
        ''' <summary>
        ''' The last async forwarder. Like the others, it adds no error handling of its own.
        ''' </summary>
        Public Function trashFolderAsync(ByVal trashFolder1 As Teleservices.ServiceFolder.trashFolderInput) As System.Threading.Tasks.Task(Of Teleservices.ServiceFolder.trashFolderResponse)
            Dim inValue As Teleservices.ServiceFolder.trashFolder = New Teleservices.ServiceFolder.trashFolder()
            inValue.trashFolder1 = trashFolder1
            Return CType(Me,Teleservices.ServiceFolder.FolderService).trashFolderAsync(inValue)
        End Function
    End Class
End Namespace
