' Missing types of the first commit, written from their caller (the Legacy licence window adds them
' to its web service client): endpoint behaviours that set the Referer and User-Agent headers of
' every request the client sends.
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher

Namespace Jallavik.Framework.Net

    ''' <summary>Sets one HTTP header on each request of the client it is added to.</summary>
    Public MustInherit Class HttpHeaderEndpointBehavior
        Implements IEndpointBehavior, IClientMessageInspector

        ''' <summary>
        ''' Header name and value are fixed at construction and are the same for every request.
        ''' </summary>
        Private ReadOnly sHeader As String
        Private ReadOnly sValue As String

        ''' <summary>
        ''' Protected, so only a subclass picks which header is set.
        ''' </summary>
        Protected Sub New(ByVal header As String, ByVal value As String)
            sHeader = header
            sValue = value
        End Sub

        ''' <summary>
        ''' No binding parameters are needed; only the client side does any work.
        ''' </summary>
        Public Sub AddBindingParameters(endpoint As ServiceEndpoint, bindingParameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters
        End Sub

        Public Sub ApplyClientBehavior(endpoint As ServiceEndpoint, clientRuntime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior
            ' Registering itself as a message inspector is what makes BeforeSendRequest run for
            ' every outgoing message.
            clientRuntime.ClientMessageInspectors.Add(Me)
        End Sub

        Public Sub ApplyDispatchBehavior(endpoint As ServiceEndpoint, endpointDispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior
        End Sub

        Public Sub Validate(endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate
        End Sub

        ''' <summary>
        ''' The header is added to the existing HTTP request property when there is one, so headers
        ''' already placed by other code or by the other behaviour are kept.
        ''' </summary>
        Public Function BeforeSendRequest(ByRef request As Message, channel As System.ServiceModel.IClientChannel) As Object Implements IClientMessageInspector.BeforeSendRequest
            Dim prop As HttpRequestMessageProperty = Nothing
            Dim o As Object = Nothing
            If request.Properties.TryGetValue(HttpRequestMessageProperty.Name, o) Then prop = TryCast(o, HttpRequestMessageProperty)
            If prop Is Nothing Then
                prop = New HttpRequestMessageProperty()
                ' A second property of the same name cannot be added, so one is created only when
                ' none exists.
                request.Properties.Add(HttpRequestMessageProperty.Name, prop)
            End If
            ' An existing header of the same name is overwritten.
            prop.Headers(sHeader) = sValue
            ' No correlation state is needed, since AfterReceiveReply does nothing with the reply.
            Return Nothing
        End Function

        Public Sub AfterReceiveReply(ByRef reply As Message, correlationState As Object) Implements IClientMessageInspector.AfterReceiveReply
        End Sub
    End Class

    ''' <summary>
    ''' Added to a client with a page address, it sends that address as the Referer of each call.
    ''' </summary>
    Public Class HttpRefererEndpointBehavior
        Inherits HttpHeaderEndpointBehavior
        Public Sub New(ByVal referer As String)
            MyBase.New("Referer", referer)
        End Sub
    End Class

    Public Class HttpUserAgentEndpointBehavior
        Inherits HttpHeaderEndpointBehavior
        Public Sub New(ByVal userAgent As String)
            MyBase.New("User-Agent", userAgent)
        End Sub
    End Class

End Namespace
