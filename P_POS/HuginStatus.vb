Public Class HuginStatus
    Public Property FisNo As Integer
    Public Property Errorr As Integer
    Public Property Status As Integer
    Public Property ErrorMessage As String

    ''' <summary>
    ''' True for any nonzero Errorr, negative values included. Status and FisNo are not
    ''' considered, so a status-only result reports no error.
    ''' </summary>
    ReadOnly Property HasError As Boolean
        Get
            If Me.Errorr = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
End Class
