''' <summary>
''' Carries one document's fields, each starting from a default, with Tarih taken when the instance
''' is created.
''' </summary>
Friend Class BelgeBilgileri

    Public VadeTarihi As Date
    Public Cari As Long = VarsayilanCari
    Public Tutar As Decimal = 0
    Public PosGecici As Long = 0
    Public Tarih As Date = Date.Now

    Public Aciklama As String = ""

    Public FisTipi As Int32 = 11
    Public BelgeNo As String = ""

End Class
