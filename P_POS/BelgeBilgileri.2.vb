''' <summary>
''' Plain record of one document's values as public fields; Cari starts at Sabitler.VarsayilanCari,
''' Tarih at creation time, and FisTipi at 11.
''' </summary>
Friend Class BelgeBilgileri
    Public VadeTarihi As DateTime
    Public Cari As Long = Sabitler.VarsayilanCari
    Public Tutar As Decimal = 0D
    Public PosGecici As Long = 0L
    Public Tarih As DateTime = DateTime.Now
    Public Aciklama As String = String.Empty
    Public FisTipi As Integer = 11
    Public BelgeNo As String = String.Empty
    Public TahsilatlarToplami As Decimal
End Class
