Imports P_POS.BienService
Imports System.Runtime.CompilerServices

Public Module BienExtensions
    <Extension()>
    Public Function ExIsNothing(ByVal value As BienService.IntegrationClient) As Boolean
        ' The client counts as missing when either the reference or its State is Nothing.
        Return IsNothing(value) OrElse IsNothing(value.State)
    End Function

    <Extension()>
    Public Function ExIsActive(ByVal value As BienService.IntegrationClient) As Boolean
        ' A missing client is reported as inactive instead of having its State read.
        If value.ExIsNothing Then Return False
        ' Every state other than Closing, Closed or Faulted counts as active, so Created and
        ' Opening pass along with Opened.
        Return value.State <> ServiceModel.CommunicationState.Closing AndAlso
            value.State <> ServiceModel.CommunicationState.Closed AndAlso
            value.State <> ServiceModel.CommunicationState.Faulted
    End Function

    <Extension()>
    Public Function ExStateValue(ByVal value As BienService.IntegrationClient) As String
        ' A missing client yields an empty string, so concatenating the result adds nothing.
        If value.ExIsNothing Then Return ""
        ' For example, an opened client gives "  _client.State :Opened", with two leading spaces.
        Return "  _client.State :" & value.State.ToString
    End Function
End Module
