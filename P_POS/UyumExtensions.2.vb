''' <summary>
''' Extension helpers for a UyumsoftService.BasicIntegrationClient proxy. ExIsNothing is true when
''' the client or its State is Nothing. ExIsActive returns False for a missing client or one that is
''' Closing, Closed or Faulted, and True for any other state. ExStateValue gives an empty string for
''' a missing client, otherwise text such as "  _client.State :Opened".
''' </summary>
Public Module UyumExtensions

    <Runtime.CompilerServices.Extension()>
    Public Function ExIsNothing(value As UyumsoftService.BasicIntegrationClient) As Boolean
        Return IsNothing(value) OrElse IsNothing(value.State)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function ExIsActive(value As UyumsoftService.BasicIntegrationClient) As Boolean
        If ExIsNothing(value) Then
            Return False
        End If
        Select Case value.State
            Case ServiceModel.CommunicationState.Closing
                Return False
            Case ServiceModel.CommunicationState.Closed
                Return False
            Case ServiceModel.CommunicationState.Faulted
                Return False
        End Select
        Return True
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function ExStateValue(value As UyumsoftService.BasicIntegrationClient) As String
        Return If(ExIsNothing(value), "", "  _client.State :" & value.State.ToString())
    End Function
End Module
