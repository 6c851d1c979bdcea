''' <summary>
''' Result of a provider call. ErrorCode 0 means success; on failure Uid carries the error text.
''' </summary>
Public Class EbelgeDonus
    Public Property Uid As String = String.Empty 'IHLAL_UID veya BaglantıUUID veya PK_FATURA_ID veya BELGE_NUMARASI
    Public Property BelgeNo As String = String.Empty
    Public Property ErrorCode As Integer ' 0 başarılı
    Public Property EFatura As Boolean
    Public Property DocumentUrl As String ' Belgenin detay yazıldığı URL adresi.
    Public Property ErrorMesage As String

    ''' <summary>
    ''' Every Hata overload copies the message into both Uid and ErrorMesage. The first two set
    ''' ErrorCode to -1, and the third uses the given code.
    ''' </summary>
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
        Uid = ex.ToString()
        ErrorMesage = ex
    End Sub
End Class
