Public Enum GiderPusulasiDurumKodu
    ''' <summary>
    ''' Bilinmiyor is 0, so an unset status defaults to it.
    ''' </summary>
    Bilinmiyor = 0
    Taslak = 1
    Bekliyor = 2
    Imzalandi = 3
    Hata = 4
    Iptal = 5
    Silindi = 6
End Enum
