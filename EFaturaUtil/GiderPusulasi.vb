''' <summary>
''' The data of one e-expense voucher (e-gider pusulası) as GiderPusulasiYerelVeri reads it from
''' a closed POS receipt; Xml turns it into the UBL CreditNote.
''' </summary>
Public Class GiderPusulasiBelgeVerisi
    Public Property Id As Long
    Public Property Ettn As String
    Public Property FisTarihi As Date
    Public Property Aciklama As String
    Public Property DovizAd As String
    Public Property MusteriAd As String
    Public Property Adres As String
    Public Property Ulke As String
    Public Property VergiNumarasi As String
    Public Property VergiDairesi As String
    Public Property Email As String
    Public Property SatirToplam As Decimal
    Public Property SatirIskontoToplam As Decimal
    Public Property FisIskontoToplam As Decimal
    Public Property KdvToplam As Decimal
    Public Property Yuvarlama As Decimal
    Public Property Geneltoplam As Decimal
    Public ReadOnly Property Satirlar As New List(Of GiderPusulasiSatirVerisi)
End Class

''' <summary>One line of an expense voucher; prices and amounts without VAT.</summary>
Public Class GiderPusulasiSatirVerisi
    Public Property Ad As String
    Public Property BirimKodu As String
    Public Property Miktar As Decimal
    Public Property Fiyat As Decimal
    Public Property Tutar As Decimal
    Public Property IskontoHesap As Decimal
    Public Property ToplamSatirIskontosu As Decimal
    Public Property ToplamFisIskontosu As Decimal
    Public Property KdvOran As Decimal
    Public Property ToplamKdv As Decimal
    Public Property KdvMatrahi As Decimal
    Public Property MuafiyetKodu As Integer
    Public Property MuafiyetAciklama As String
End Class

''' <summary>
''' The return details handed with a draft voucher (IEGiderPusulasi.TaslakKaydet). No caller sets
''' any yet, so the voucher is built the same with or without it.
''' </summary>
Public Class GiderPusulasiIadeBilgisi
End Class
