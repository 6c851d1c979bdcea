''' <summary>
''' Carries a Boolean result with an optional message and an error flag, mostly built through shared
''' factories that call the private constructor and set fields by initializer. True_ and False_ set
''' Value and can also set Message. Error_ sets Value to False and HasError to True, with Message
''' defaulting to "ERROR", so callers must check HasError to tell a failure from a plain False.
''' Istance and the public constructor set only Value and leave Message as Nothing.
''' </summary>
Public Class ExBoolean

    Public Value As Boolean
    Public Message As String
    Public HasError As Boolean = False

    Private Sub New()
    End Sub

    Public Sub New(value As Boolean)
        Me.Value = value
        Me.HasError = False
    End Sub

    Public Shared Function Istance(value As Boolean) As ExBoolean
        Dim exv As New ExBoolean() With {
            .Value = value
            }

        Return exv
    End Function

    Public Shared Function True_() As ExBoolean
        Dim exv As New ExBoolean() With {
            .Value = True
            }

        Return exv
    End Function

    Public Shared Function True_(message As String) As ExBoolean
        Dim exv As New ExBoolean() With {
            .Value = True,
            .Message = message
            }

        Return exv
    End Function

    Public Shared Function False_() As ExBoolean
        Dim exv As New ExBoolean() With {
            .Value = False
            }

        Return exv
    End Function

    Public Shared Function False_(message As String) As ExBoolean
        Dim exv As New ExBoolean() With {
            .Value = False,
            .Message = message
            }

        Return exv
    End Function

    Public Shared Function Error_(Optional message As String = "ERROR") As ExBoolean
        Dim exv As New ExBoolean() With {
            .Value = False,
            .Message = message,
            .HasError = True
            }

        Return exv
    End Function

End Class
