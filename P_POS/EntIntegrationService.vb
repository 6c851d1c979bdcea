' Plain data holders with only public fields and no behavior: an order record holds a list of
' product records, and each product can nest more products of the same type in two lists.
Imports Newtonsoft.Json
Imports Entegrasyon

Public Class EntSiparis
    Public Id As String
    Public Kod As String
    Public DeliveryType As String
    Public Iskonto As Decimal = 0
    Public Custemer As CustemerInfo
    Public Toplam As Decimal
    Public CatalBicakGondermek As Boolean
    Public ZileBasma As Boolean
    Public Teslimat As String
    Public Notu As String
    Public TahsilatTuru As String
    ' set by ManageYemekSepeti, read by Entegrasyon when the order is saved
    Public MusterininOdeyecegiToplam As Decimal
    Public TasimaUcreti As Decimal
    Public PlatformIndirimi As Decimal
    Public isScheduled As Boolean

    Public EntragrasyonFirma As EntFirma
    Public EntagrasyonFirmaId As Long

    ''' <summary>
    ''' Products has no initializer, so it stays Nothing until a caller assigns a list, unlike
    ''' Kotrol.
    ''' </summary>
    Public Products As List(Of EntUrun)

    Public OrderPhone As String
    Public MusteriAd As String
    Public MusteriVergiNumarasi As String
    Public MusteriVergiDairesi As String
    Public MusteriEmail As String
    Public MusteriAdres As String

    Public MasaInfo As MasaInfo
    Public OnayKodu As String

    Public Kotrol As New List(Of String)
End Class

Public Class EntUrun
    Public Id As String
    Public Ad As String
    Public Miktar As Decimal
    Public Fiyat As Decimal
    Public Barkod As String
    Public Note As String
    ''' <summary>
    ''' Both nested lists start empty on each new instance, so items can be added without a null
    ''' check.
    ''' </summary>
    Public BirlikteSatilanlar As New List(Of EntUrun)
    Public IskontoTutar As Decimal = 0
    Public IskontoOran As Decimal = 0
    ''' <summary>
    ''' Defaults to True, unlike the zero-valued discount fields above.
    ''' </summary>
    Public FiyatSifirOlabilir As Boolean = True

    Public BirlikteSatilanlarCikarilacaklar As New List(Of EntUrun)
End Class
