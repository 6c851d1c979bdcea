''' <summary>
''' Document header values, defaulting to the default account from Sabitler, type 11 and the time
''' the object is created.
''' </summary>
Friend Class BelgeBilgileri
    Public VadeTarihi As DateTime
    Public Cari As Long = Sabitler.VarsayilanCari
    Public Tutar As Decimal = 0D
    Public PosGecici As Long = 0
    Public Tarih As DateTime = DateTime.Now
    Public Aciklama As String = String.Empty
    Public FisTipi As Integer = 11
    Public BelgeNo As String = String.Empty
    Public TahsilatlarToplami As Decimal

End Class
