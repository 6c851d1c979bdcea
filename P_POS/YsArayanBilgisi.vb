' Caller record with phone number, card id and message id.
Imports Utility
Imports Dapper

Public Class YsArayanBilgisi
    Public Telefon As String
    Public KartId As Long
    Public MessageId As String = String.Empty
End Class
