''' <summary>
''' Holds the result of one e-document send, and callers treat ErrorCode 0 as success. Each Hata
''' overload records a failure with code -1, unless a code is given, and copies the message into
''' both Uid and ErrorMesage.
''' </summary>
Public Class EbelgeDonus
    Public Property Uid As String = String.Empty
    Public Property BelgeNo As String = String.Empty
    Public Property ErrorCode As Integer


    Public Property EFatura As Boolean

    Public Property DocumentUrl As String
    Public Property ErrorMesage As String

    Public Sub Hata(ex As Exception)
        ErrorCode = -1
        Uid = ex.Message
        ErrorMesage = ex.Message
    End Sub
    Public Sub Hata(ex As String)
        ErrorCode = -1
        Uid = ex
        ErrorMesage = ex
    End Sub
    Public Sub Hata(kod As Integer, ex As String)
        ErrorCode = kod
        Uid = ex.ToString
        ErrorMesage = ex
    End Sub
End Class
