''' <summary>
''' Groups three public string fields, with no behavior or validation.
''' </summary>
Public Class EfaturaGondericiBilgileri

    Public EFaturaKullaniciAdi As String

    Public EFaturaSifre As String

    Public VergiNumarasi As String

End Class
