''' <summary>
''' Record that SendProduct serializes as one JSON array element; fields left Nothing, including the
''' nullable Decimals, are omitted, while EticaretSite (default 0) and Silindi are always sent.
''' </summary>
Public Class BurdanbiUrun
    Public Barkod As String
    Public EticaretSite As Integer = 0
    Public Silindi As Boolean
    Public Kdv As Decimal?
    Public Adi As String
    Public Birimi As String
    Public BirimCarpan As Decimal?
    Public BirimUBL As String
    Public Notlar As String
    Public AciklamaHTML As String
    Public Renk As String
    Public Beden As String
    Public Drop As String
    Public Kapasite As String
    Public Fiyati As Decimal?
    Public PiyasaFiyati As Decimal?
    Public disSistemRef As String
End Class
