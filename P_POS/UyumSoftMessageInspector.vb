' UyumSoftMessageInspector as UyumsoftUtil.Object.vb holds it: that file stays out of the build
' (its other classes are built from Uyumsoft.vb, UyumsoftEgiderPusulasi.vb and CreateXml.vb), and
' the endpoint behaviours of UyumsoftEgiderPusulasi.vb and BienEndpointBehavior.vb add this inspector.
Public Class UyumSoftMessageInspector
    Implements System.ServiceModel.Dispatcher.IClientMessageInspector

    Public Function BeforeSendRequest(ByRef request As System.ServiceModel.Channels.Message, ByVal channel As System.ServiceModel.IClientChannel) As Object Implements System.ServiceModel.Dispatcher.IClientMessageInspector.BeforeSendRequest
        ' The header is added only when it is missing, so a message never carries it twice.
        If request.Headers.FindHeader("SoftwareDefinitionId", "IntegrationClient") < 0 Then
            Dim messageHeader = System.ServiceModel.Channels.MessageHeader.CreateHeader("SoftwareDefinitionId", "IntegrationClient", "00000000-0000-0000-0000-000000000000")
            request.Headers.Add(messageHeader)
        End If
        Return Nothing
    End Function
    Public Sub AfterReceiveReply(ByRef reply As System.ServiceModel.Channels.Message, ByVal correlationState As Object) Implements System.ServiceModel.Dispatcher.IClientMessageInspector.AfterReceiveReply

    End Sub
End Class

