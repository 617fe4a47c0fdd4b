' Provides a WCF client proxy for four operations: creerEPrescription, executerEPrescription,
' consulterEPrescription and rechercherEPrescription. Each operation has a message-contract form
' that passes a request wrapper to the channel owned by ClientBase. Unwrapped overloads copy the
' Security, ContexteLPS and MessageID header objects plus the body object into a new request
' wrapper and send it through the service interface to that form. Synchronous unwrapped calls then
' unpack the reply into a return value and ByRef parameters, while asynchronous ones return the
' whole response task. Nothing here catches exceptions, so channel faults and timeouts reach the
' caller.
Option Strict On
Option Explicit On


Namespace ePrescriptionService
    
    ''' <summary>
    ''' ClientBase owns the channel and its lifetime: the user of this proxy must close or abort it,
    ''' and once the channel has faulted, this instance cannot serve further calls.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ServiceAccueilEPrescriptionPortTypeClient
        Inherits System.ServiceModel.ClientBase(Of Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType)
        Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType
        
        ''' <summary>
        ''' Takes the endpoint from the application configuration, which only works when a single
        ''' endpoint for this contract is configured.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint from configuration, which supplies both the binding and the
        ''' address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the named endpoint's binding but replaces its address with the given URI string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, but an EndpointAddress can carry identity and headers in
        ''' addition to the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration entry at all, because the binding and the address both come from
        ''' code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function creerEPrescription(ByVal request As Teleservices.ePrescriptionService.creerEPrescriptionRequest) As Teleservices.ePrescriptionService.creerEPrescriptionResponse Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType.creerEPrescription
            ' Reading Channel creates the channel on first use. EditorBrowsable Advanced hides
            ' this form from IntelliSense, yet every unwrapped overload for this operation ends up
            ' here.
            Return MyBase.Channel.creerEPrescription(request)
        End Function
        
        ''' <summary>
        ''' Lets callers pass the three header objects and the body separately instead of building a
        ''' creerEPrescriptionRequest themselves.
        ''' </summary>
        Public Function creerEPrescription(ByVal Security As Global.Teleservices.SecurityHeaderType, ByVal ContexteLPS As Global.Teleservices.ContexteLPS, ByVal MessageID As Global.Teleservices.AttributedURIType, ByVal SE_CREEREPRESCR As Teleservices.ePrescriptionService.SE_CREEREPRESCR_SE_CREEREPRESCR) As Teleservices.ePrescriptionService.ARCREEREPRESCR_SE_ARCREEREPRESCR()
            Dim inValue As Teleservices.ePrescriptionService.creerEPrescriptionRequest = New Teleservices.ePrescriptionService.creerEPrescriptionRequest()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.SE_CREEREPRESCR = SE_CREEREPRESCR
            ' The cast to the service interface routes the call through the Implements member
            ' above rather than straight to the channel, keeping a single path for every
            ' invocation of this operation.
            Dim retVal As Teleservices.ePrescriptionService.creerEPrescriptionResponse = CType(Me,Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType).creerEPrescription(inValue)
            ' Only ARCREEREPRESCR is handed back; callers who need the whole response object must
            ' use the wrapped overload.
            Return retVal.ARCREEREPRESCR
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function creerEPrescriptionAsync(ByVal request As Teleservices.ePrescriptionService.creerEPrescriptionRequest) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.creerEPrescriptionResponse) Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType.creerEPrescriptionAsync
            Return MyBase.Channel.creerEPrescriptionAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous overload, returns the full response task rather than the unpacked
        ''' array, since unpacking would require waiting for completion or adding a continuation.
        ''' </summary>
        Public Function creerEPrescriptionAsync(ByVal Security As Global.Teleservices.SecurityHeaderType, ByVal ContexteLPS As Global.Teleservices.ContexteLPS, ByVal MessageID As Global.Teleservices.AttributedURIType, ByVal SE_CREEREPRESCR As Teleservices.ePrescriptionService.SE_CREEREPRESCR_SE_CREEREPRESCR) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.creerEPrescriptionResponse)
            Dim inValue As Teleservices.ePrescriptionService.creerEPrescriptionRequest = New Teleservices.ePrescriptionService.creerEPrescriptionRequest()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.SE_CREEREPRESCR = SE_CREEREPRESCR
            Return CType(Me,Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType).creerEPrescriptionAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function executerEPrescription(ByVal request As Teleservices.ePrescriptionService.executerEPrescriptionRequest) As Teleservices.ePrescriptionService.executerEPrescriptionResponse Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType.executerEPrescription
            Return MyBase.Channel.executerEPrescription(request)
        End Function
        
        Public Function executerEPrescription(ByVal Security As Global.Teleservices.SecurityHeaderType, ByVal ContexteLPS As Global.Teleservices.ContexteLPS, ByVal MessageID As Global.Teleservices.AttributedURIType, ByVal SE_EXECEPRESCR As Teleservices.ePrescriptionService.SE_EXECEPRESCR_SE_EXECEPRESCR) As Teleservices.ePrescriptionService.AREXECEPRESCR()
            Dim inValue As Teleservices.ePrescriptionService.executerEPrescriptionRequest = New Teleservices.ePrescriptionService.executerEPrescriptionRequest()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.SE_EXECEPRESCR = SE_EXECEPRESCR
            ' Follows the same sequence as creerEPrescription: wrap, call through the interface,
            ' unwrap. Only AREXECEPRESCR comes back to the caller.
            Dim retVal As Teleservices.ePrescriptionService.executerEPrescriptionResponse = CType(Me,Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType).executerEPrescription(inValue)
            Return retVal.AREXECEPRESCR
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function executerEPrescriptionAsync(ByVal request As Teleservices.ePrescriptionService.executerEPrescriptionRequest) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.executerEPrescriptionResponse) Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType.executerEPrescriptionAsync
            Return MyBase.Channel.executerEPrescriptionAsync(request)
        End Function
        
        Public Function executerEPrescriptionAsync(ByVal Security As Global.Teleservices.SecurityHeaderType, ByVal ContexteLPS As Global.Teleservices.ContexteLPS, ByVal MessageID As Global.Teleservices.AttributedURIType, ByVal SE_EXECEPRESCR As Teleservices.ePrescriptionService.SE_EXECEPRESCR_SE_EXECEPRESCR) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.executerEPrescriptionResponse)
            Dim inValue As Teleservices.ePrescriptionService.executerEPrescriptionRequest = New Teleservices.ePrescriptionService.executerEPrescriptionRequest()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.SE_EXECEPRESCR = SE_EXECEPRESCR
            Return CType(Me,Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType).executerEPrescriptionAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function consulterEPrescription(ByVal request As Teleservices.ePrescriptionService.consulterEPrescriptionRequest) As Teleservices.ePrescriptionService.consulterEPrescriptionResponse Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType.consulterEPrescription
            Return MyBase.Channel.consulterEPrescription(request)
        End Function
        
        ''' <summary>
        ''' Splits the reply across the return value and four ByRef parameters: INFOPRESCRIPTION,
        ''' the INFOMODIFICATION and INFOEXECUTION arrays, and ERREUR. The method never reads what
        ''' those variables held on entry and overwrites them all.
        ''' </summary>
        Public Function consulterEPrescription(ByVal Security As Global.Teleservices.SecurityHeaderType, ByVal ContexteLPS As Global.Teleservices.ContexteLPS, ByVal MessageID As Global.Teleservices.AttributedURIType, ByVal SE_CONSEPRESCR As Teleservices.ePrescriptionService.SE_CONSEPRESCR_SE_CONSEPRESCR, <System.Runtime.InteropServices.OutAttribute()> ByRef INFOPRESCRIPTION As Teleservices.ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR, <System.Runtime.InteropServices.OutAttribute()> ByRef INFOMODIFICATION() As Teleservices.ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF, <System.Runtime.InteropServices.OutAttribute()> ByRef INFOEXECUTION() As Teleservices.ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC, <System.Runtime.InteropServices.OutAttribute()> ByRef ERREUR() As Teleservices.ePrescriptionService.ERREUR_SE_ARCONSEPRESCR) As Date
            Dim inValue As Teleservices.ePrescriptionService.consulterEPrescriptionRequest = New Teleservices.ePrescriptionService.consulterEPrescriptionRequest()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.SE_CONSEPRESCR = SE_CONSEPRESCR
            Dim retVal As Teleservices.ePrescriptionService.consulterEPrescriptionResponse = CType(Me,Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType).consulterEPrescription(inValue)
            ' The ByRef parameters are set only after the call returns; if the call throws, the
            ' caller's variables keep their previous values.
            INFOPRESCRIPTION = retVal.INFOPRESCRIPTION
            INFOMODIFICATION = retVal.INFOMODIFICATION
            INFOEXECUTION = retVal.INFOEXECUTION
            ERREUR = retVal.ERREUR
            ' Horodatage from the response becomes the return value, so the direct result is a
            ' Date while the business data travels through the ByRef parameters.
            Return retVal.Horodatage
        End Function
        
        ''' <summary>
        ''' Unlike the other wrapped forms, this one is not marked EditorBrowsable Advanced, and
        ''' there is no unwrapped async overload, so callers build the consulterEPrescriptionRequest
        ''' themselves.
        ''' </summary>
        Public Function consulterEPrescriptionAsync(ByVal request As Teleservices.ePrescriptionService.consulterEPrescriptionRequest) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.consulterEPrescriptionResponse) Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType.consulterEPrescriptionAsync
            Return MyBase.Channel.consulterEPrescriptionAsync(request)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function rechercherEPrescription(ByVal request As Teleservices.ePrescriptionService.rechercherEPrescriptionRequest) As Teleservices.ePrescriptionService.rechercherEPrescriptionResponse Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType.rechercherEPrescription
            Return MyBase.Channel.rechercherEPrescription(request)
        End Function
        
        ''' <summary>
        ''' ERREUR and ARRECHEPRESCR both come back as arrays through ByRef parameters, and the Date
        ''' return is the response's Horodatage, matching consulterEPrescription.
        ''' </summary>
        Public Function rechercherEPrescription(ByVal Security As Global.Teleservices.SecurityHeaderType, ByVal ContexteLPS As Global.Teleservices.ContexteLPS, ByVal MessageID As Global.Teleservices.AttributedURIType, ByVal SE_RECHEPRESCR As Teleservices.ePrescriptionService.SE_RECHEPRESCR_SE_RECHEPRESCR, <System.Runtime.InteropServices.OutAttribute()> ByRef ERREUR() As Teleservices.ePrescriptionService.ERREUR_SE_ARRECHEPRESCR, <System.Runtime.InteropServices.OutAttribute()> ByRef ARRECHEPRESCR() As Teleservices.ePrescriptionService.ARRECHEPRESCR) As Date
            Dim inValue As Teleservices.ePrescriptionService.rechercherEPrescriptionRequest = New Teleservices.ePrescriptionService.rechercherEPrescriptionRequest()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.SE_RECHEPRESCR = SE_RECHEPRESCR
            Dim retVal As Teleservices.ePrescriptionService.rechercherEPrescriptionResponse = CType(Me,Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType).rechercherEPrescription(inValue)
            ' Whatever the response holds, including Nothing, is copied into the caller's
            ' variables, so callers test for Nothing before looping over these arrays.
            ERREUR = retVal.ERREUR
            ARRECHEPRESCR = retVal.ARRECHEPRESCR
            Return retVal.Horodatage
        End Function
        
        Public Function rechercherEPrescriptionAsync(ByVal request As Teleservices.ePrescriptionService.rechercherEPrescriptionRequest) As System.Threading.Tasks.Task(Of Teleservices.ePrescriptionService.rechercherEPrescriptionResponse) Implements Teleservices.ePrescriptionService.ServiceAccueilEPrescriptionPortType.rechercherEPrescriptionAsync
            ' Returns the channel's task directly; Horodatage, ERREUR and ARRECHEPRESCR must be
            ' read from the completed response.
            Return MyBase.Channel.rechercherEPrescriptionAsync(request)
        End Function
    End Class
End Namespace
