Imports Ortak

Public Class Command
    ''' <summary>
    ''' Runs the action and returns a ChainOfCommand: success if the action returns normally, or, if
    ''' it throws, a failure with the exception message after logging under the throwing type and
    ''' method.
    ''' </summary>
    Public Shared Function Execute(ByVal action As Action) As ChainOfCommand
        Try
            action.Invoke()
            Return ChainOfCommand.Success()
        Catch ex As Exception
            Sabitler.GetLog(ex.TargetSite.DeclaringType.Name & "." & ex.TargetSite.Name).WriteError(ex)
            Return ChainOfCommand.Fail(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' On any exception this logs and returns Nothing, so callers cannot tell a failure from a
    ''' genuine default result.
    ''' </summary>
    Public Shared Function Execute(Of T)(ByVal func As Func(Of T)) As T
        Try
            Return func.Invoke()
        Catch ex As Exception
            Sabitler.GetLog(ex.TargetSite.DeclaringType.Name & "." & ex.TargetSite.Name).WriteError(ex)
            Return Nothing
        End Try
    End Function
End Class
