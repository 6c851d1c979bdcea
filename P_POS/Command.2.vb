Public Class Command
    ''' <summary>
    ''' Runs the action, turning any exception into a logged failure result instead of rethrowing.
    ''' </summary>
    Public Shared Function Execute(action As Action) As ChainOfCommand
        Try
            action.Invoke()
            Return ChainOfCommand.Success
        Catch ex As Exception
            ' The log name is the type and method where the exception was thrown, not the
            ' caller's.
            GetLog(ex.TargetSite.DeclaringType.Name & "." & ex.TargetSite.Name).WriteError(ex)
            Return ChainOfCommand.Fail(ex.Message)
        End Try
    End Function

    Public Shared Function Execute(Of T)(func As Func(Of T)) As T
        Try
            Return func.Invoke()
        Catch ex As Exception
            GetLog(ex.TargetSite.DeclaringType.Name & "." & ex.TargetSite.Name).WriteError(ex)
            ' On failure returns the type's default, e.g. 0 for Integer, so callers cannot tell
            ' failure from a real default result.
            Return Nothing
        End Try
    End Function

End Class
