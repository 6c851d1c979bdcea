''' <summary>
''' Carries a success/failure state through a chain of Execute calls. Each call runs its delegate
''' only while the state is successful. Any exception, or a call on an already failed state, is
''' logged. It then marks the instance failed with that message, so every later step in the chain is
''' skipped.
''' </summary>
Public Class ChainOfCommand
    Public IsSuccess As Boolean = True
    Public IsFail As Boolean = False
    Public Message As String = String.Empty
    Public Data As Object

    Public Function Execute(action As Action) As ChainOfCommand

        Try
            ' Both flags are checked. Fail() clears IsSuccess and Fail(message) sets IsFail, so
            ' either one makes the step skip.
            If Me.IsSuccess AndAlso Not Me.IsFail Then
                action.Invoke()
                Return Me
            Else
                ' Throwing the stored message sends a skipped step through the same logging path
                ' while leaving Message unchanged.
                Throw New Exception(Message)
            End If
        Catch ex As Exception
            GetLog(ex.TargetSite.DeclaringType.Name + "." + ex.TargetSite.Name).WriteError(ex)
            _Fail(ex)
        End Try

        Return Me
    End Function

    Public Function Execute(Of T)(func As Func(Of T)) As ChainOfCommand

        Try
            If IsSuccess AndAlso Not IsFail Then
                ' The result replaces any earlier Data value. Data is an Object, so callers must
                ' cast it.
                Data = func.Invoke()
                Return Me
            Else
                Throw New Exception(Message)
            End If
        Catch ex As Exception
            GetLog(ex.TargetSite.DeclaringType.Name + "." + ex.TargetSite.Name).WriteError(ex)
            _Fail(ex)
        End Try

        Return Me

    End Function

    Private Sub _Fail(ex As Exception)
        IsFail = True
        IsSuccess = False
        Message = ex.Message
    End Sub

    ''' <summary>
    ''' Instances come only from the shared factories.
    ''' </summary>
    Private Sub New()

    End Sub

    Public Shared Function Success() As ChainOfCommand
        Return New ChainOfCommand()
    End Function

    Public Shared Function Fail() As ChainOfCommand
        Return New ChainOfCommand() With { _
            .IsSuccess = False _
        }
    End Function

    Public Shared Function Fail(message As String) As ChainOfCommand
        Return New ChainOfCommand() With { _
            .IsFail = True, _
            .Message = message _
        }
    End Function

    Public Shared Function Flaut(message As String) As ChainOfCommand
        Return New ChainOfCommand() With {
            .IsFail = True,
            .IsSuccess = False,
            .Message = message
        }
    End Function
End Class
