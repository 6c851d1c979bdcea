''' <summary>
''' POS ekranında sık kullanılan My.Resources.Resources görsellerini tek noktadan, bir kez üreterek sunar.
''' Buradaki özellikler her görseli ilk istendiğinde bir kez üretir, ardından önbellekten aynı örneği verir.
''' </summary>
Friend Module PosResimleri

    ''' <summary>
    ''' Each fixed key maps to a single Bitmap that every caller shares. Disposing or drawing on a
    ''' returned image affects every later use of that property.
    ''' </summary>
    Private ReadOnly _onbellek As New Dictionary(Of String, Bitmap)

    ''' <summary>
    ''' On a cache hit the stored image is returned and yukle is not called. On a miss yukle runs,
    ''' and a non-null result is stored, so a Nothing result is retried on the next call. For
    ''' example, the first Kilit call loads and stores under "lock", and the second returns that
    ''' same object.
    ''' </summary>
    Private Function Al(ad As String, yukle As Func(Of Bitmap)) As Bitmap
        Dim bmp As Bitmap = Nothing
        If _onbellek.TryGetValue(ad, bmp) Then Return bmp
        bmp = yukle()
        If Not bmp Is Nothing Then _onbellek(ad) = bmp
        Return bmp
    End Function

    Friend ReadOnly Property Kilit As Bitmap
        Get
            ' The resource getter is wrapped in a lambda so it runs only on a cache miss, not on
            ' every property read.
            Return Al("lock", Function() My.Resources.Resources.lock)
        End Get
    End Property

    Friend ReadOnly Property Sag As Bitmap
        Get
            Return Al("sag", Function() My.Resources.Resources.sag)
        End Get
    End Property

    Friend ReadOnly Property OkAlt As Bitmap
        Get
            Return Al("arrowAlt", Function() My.Resources.Resources.arrowAlt)
        End Get
    End Property

    Friend ReadOnly Property AdisyonCB As Bitmap
        Get
            Return Al("adisyonCB", Function() My.Resources.Resources.adisyonCB)
        End Get
    End Property

    Friend ReadOnly Property AdisyonC As Bitmap
        Get
            Return Al("adisyonC", Function() My.Resources.Resources.adisyonC)
        End Get
    End Property

    Friend ReadOnly Property Yemek As Bitmap
        Get
            Return Al("yemek", Function() My.Resources.Resources.yemek)
        End Get
    End Property

    Friend ReadOnly Property Visa As Bitmap
        Get
            Return Al("visa", Function() My.Resources.Resources.visa)
        End Get
    End Property

    Friend ReadOnly Property BolumMavi As Bitmap
        Get
            ' Each property needs its own key. If two properties shared a key, the first one read
            ' would fill the entry and the other would return that image instead of its own.
            Return Al("bolumMavi", Function() My.Resources.Resources.bolumMavi)
        End Get
    End Property

    Friend ReadOnly Property FiyatCB As Bitmap
        Get
            Return Al("fiyatCB", Function() My.Resources.Resources.fiyatCB)
        End Get
    End Property

    Friend ReadOnly Property FiyatC As Bitmap
        Get
            Return Al("fiyatC", Function() My.Resources.Resources.fiyatC)
        End Get
    End Property

    Friend ReadOnly Property GarsoniyeCB As Bitmap
        Get
            Return Al("garsoniyeCB", Function() My.Resources.Resources.garsoniyeCB)
        End Get
    End Property

    Friend ReadOnly Property GarsoniyeC As Bitmap
        Get
            Return Al("garsoniyeC", Function() My.Resources.Resources.garsoniyeC)
        End Get
    End Property

    Friend ReadOnly Property KisiSayisiCB As Bitmap
        Get
            Return Al("kisiSayisiCB", Function() My.Resources.Resources.kisiSayisiCB)
        End Get
    End Property

    Friend ReadOnly Property KisiSayisiC As Bitmap
        Get
            Return Al("kisiSayisiC", Function() My.Resources.Resources.kisiSayisiC)
        End Get
    End Property

    Friend ReadOnly Property BelgeNotuCB As Bitmap
        Get
            Return Al("belgeNotuCB", Function() My.Resources.Resources.belgeNotuCB)
        End Get
    End Property

    Friend ReadOnly Property Cari As Bitmap
        Get
            Return Al("cari", Function() My.Resources.Resources.cari)
        End Get
    End Property

    Friend ReadOnly Property TahsilatMavi As Bitmap
        Get
            Return Al("tahsilatMavi", Function() My.Resources.Resources.tahsilatMavi)
        End Get
    End Property

    Friend ReadOnly Property BelgeNotuC As Bitmap
        Get
            ' A new image is added with a property like this one, using a new unique key and its
            ' resource getter passed to Al.
            Return Al("belgeNotuC", Function() My.Resources.Resources.belgeNotuC)
        End Get
    End Property

End Module
