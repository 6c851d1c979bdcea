' WCF endpoint behavior that acts only on the client side. ApplyClientBehavior adds a new
' UyumSoftMessageInspector to the client runtime, so messages sent and received through a proxy on
' this endpoint pass through that inspector. Validate, ApplyDispatchBehavior and
' AddBindingParameters are empty and change nothing.
Imports System.ServiceModel


Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher
Imports System.ServiceModel.Channels

Public Class BienEndpointBehavior
    Implements IEndpointBehavior

    Public Sub Validate(endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate

    End Sub

    Public Sub ApplyDispatchBehavior(endpoint As ServiceEndpoint, endpointDispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior

    End Sub

    Public Sub AddBindingParameters(endpoint As ServiceEndpoint, bindingParameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters

    End Sub

    Public Sub ApplyClientBehavior(endpoint As ServiceEndpoint, clientRuntime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior
        ' A new inspector is created on each call, so applying the behavior twice to one runtime
        ' adds two inspectors.
        Dim messageInspector = New UyumSoftMessageInspector
        clientRuntime.MessageInspectors.Add(messageInspector)
    End Sub
End Class
