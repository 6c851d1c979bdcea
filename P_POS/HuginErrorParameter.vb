''' <summary>
''' Holds FisNo, an error code, a status and a message; HasError is True whenever Errorr is nonzero,
''' whatever Status holds.
''' </summary>
Public Class HuginErrorParameter
    Public Property FisNo As Integer
    Public Property Errorr As Integer
    Public Property Status As Integer
    Public Property ErrorMessage As String

    Public ReadOnly Property HasError As Boolean
        Get
            If Errorr <> 0 Then Return True
            Return False
        End Get
    End Property

End Class
