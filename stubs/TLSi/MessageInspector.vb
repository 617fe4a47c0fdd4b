' Stand-in for TLSi_AssertionLibrary.MessageInspector: puts the factory's signed assertions in a
' WS-Security header of every request sent through the endpoint it is added to.
Imports System.Xml
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher

Namespace TLSi_AssertionLibrary
    Public Class MessageInspector
        Implements IEndpointBehavior, IClientMessageInspector

        Friend Const WSSE_NS As String = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd"
        Private ReadOnly factory As AssertionFactory
        Private ReadOnly useVitale As Boolean

        ''' <summary>Asks the host to read the CPS again (relectureCartePsCallbackPtr) before it signs for this endpoint.</summary>
        Public Sub New(factory As AssertionFactory, useVitale As Boolean)
            Me.factory = factory
            Me.useVitale = useVitale
            If factory.relectureCartePsCallbackPtr IsNot Nothing AndAlso factory.codePorteur IsNot Nothing Then
                factory.relectureCartePsCallbackPtr(factory.ressourceCps, factory.ressourceVitale, factory.codePorteur)
            End If
        End Sub

        Public Sub AddBindingParameters(endpoint As ServiceEndpoint, bindingParameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters
        End Sub

        Public Sub ApplyClientBehavior(endpoint As ServiceEndpoint, clientRuntime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior
            clientRuntime.MessageInspectors.Add(Me)
        End Sub

        Public Sub ApplyDispatchBehavior(endpoint As ServiceEndpoint, endpointDispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior
        End Sub

        Public Sub Validate(endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate
        End Sub

        Public Function BeforeSendRequest(ByRef request As Message, channel As IClientChannel) As Object Implements IClientMessageInspector.BeforeSendRequest
            Dim index As Integer = request.Headers.FindHeader("Security", WSSE_NS)
            While index >= 0
                request.Headers.RemoveAt(index)
                index = request.Headers.FindHeader("Security", WSSE_NS)
            End While
            request.Headers.Add(New EnteteSecurite(factory.assertions(useVitale)))
            Return Nothing
        End Function

        Public Sub AfterReceiveReply(ByRef reply As Message, correlationState As Object) Implements IClientMessageInspector.AfterReceiveReply
        End Sub

        Private Class EnteteSecurite
            Inherits MessageHeader

            Private ReadOnly assertions As List(Of XmlElement)

            Public Sub New(assertions As List(Of XmlElement))
                Me.assertions = assertions
            End Sub

            Public Overrides ReadOnly Property Name As String
                Get
                    Return "Security"
                End Get
            End Property

            Public Overrides ReadOnly Property [Namespace] As String
                Get
                    Return WSSE_NS
                End Get
            End Property

            Protected Overrides Sub OnWriteHeaderContents(writer As XmlDictionaryWriter, messageVersion As MessageVersion)
                For Each assertion As XmlElement In assertions
                    assertion.WriteTo(writer)
                Next
            End Sub
        End Class
    End Class
End Namespace
