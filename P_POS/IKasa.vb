''' <summary>
''' Implementers supply Esles, AyarlariYukle with optional basliklar, and Raporlar chosen by tip and
''' optionally limited by an ilkZno–sonZno range and a date range, each returning a Boolean.
''' </summary>
Public Interface IKasa
    Function Esles() As Boolean
    Function AyarlariYukle(Optional basliklar As ArrayList = Nothing) As Boolean
    Function Raporlar(tip As Integer, Optional ilkZno As Integer = 0, Optional sonZno As Integer = 0, Optional tarihKotrolu As Boolean = False, Optional baslangicTarihi As Date = Nothing, Optional bitisTarihi As Date = Nothing) As Boolean
End Interface
