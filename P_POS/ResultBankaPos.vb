''' <summary>
''' Outcome of a bank POS payment. Status marks success, Message holds the error text, and BankaId
''' with OnayKodu identify the approval; the shared Errorr and Success functions build failed or
''' successful results.
''' </summary>
Public Class ResultBankaPos
    Public Status As Boolean
    Public Message As String

    Public BankaId As Long
    Public OnayKodu As String

    Public Shared Function Errorr(message As String) As ResultBankaPos
        Return New ResultBankaPos With {
            .Status = False,
            .Message = message,
            .BankaId = 0
        }
    End Function

    Public Shared Function Success(bankaId As Long, onayKodu As String) As ResultBankaPos

        Return New ResultBankaPos With {
            .Status = True,
            .Message = "",
            .BankaId = bankaId,
            .OnayKodu = onayKodu
        }
    End Function
End Class
