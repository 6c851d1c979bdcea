Public Class TaksitCariParametre
    ''' <summary>
    ''' Bir sonraki taksite geçmesi gereken gün sayısı
    ''' </summary>
    Public ArtirimSayisi As Integer = 1

    ''' <summary>
    ''' Taksitlerin başlangıç Tarihi
    ''' </summary>
    Public BaslangigTarihi As Date

    ''' <summary>
    ''' Added to FisTarihi's day to decide whether the first monthly due date stays in the start
    ''' month. 31 is treated as 30.
    ''' </summary>
    Public ErtelemeGunu As Integer

    ''' <summary>
    ''' Day of month for AY and TUTAR due dates. 0 means the 15th, and February caps it at 28.
    ''' </summary>
    Public Gunu As Integer

    ''' <summary>
    ''' Taksitlendirilecek işlemin periyodu. Cari ve senet için : GÜN, AY, TUTAR olabilir
    ''' </summary>
    Public Periyot As String

    ''' <summary>
    ''' Taksit sayısı
    ''' </summary>
    Public Sayi As Integer

    ''' <summary>
    ''' Taksitlendirilecek Tutar
    ''' </summary>
    Public Tutar As Decimal

    ''' <summary>
    ''' Fiş Tarihi Taksit tarihinin ne olmasıgerektiğini hesaplayabilmek için
    ''' </summary>
    Public FisTarihi As Date

End Class
