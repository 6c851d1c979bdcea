Imports UyumsoftService = P_POS.UyumsoftService
Public Module UyumExtensions
    ''' <summary>
    ''' Treats the client as missing when the reference is Nothing. The other two helpers check this
    ''' first.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function ExIsNothing(value As UyumsoftService.IntegrationClient) As Boolean
        Return IsNothing(value) OrElse IsNothing(value.State)
    End Function
    ''' <summary>
    ''' A client counts as active in any state except Closing, Closed or Faulted, so Created,
    ''' Opening and Opened all return True.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function ExIsActive(value As UyumsoftService.IntegrationClient) As Boolean
        If ExIsNothing(value) Then Return False
        Return value.State <> ServiceModel.CommunicationState.Closing AndAlso
            value.State <> ServiceModel.CommunicationState.Closed AndAlso
            value.State <> ServiceModel.CommunicationState.Faulted
    End Function
    ''' <summary>
    ''' Returns an empty string for a missing client. Otherwise it returns the label plus the state
    ''' name, for example "  _client.State :Opened".
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function ExStateValue(value As UyumsoftService.IntegrationClient) As String
        If ExIsNothing(value) Then Return ""
        Return "  _client.State :" & value.State.ToString()
    End Function

End Module
