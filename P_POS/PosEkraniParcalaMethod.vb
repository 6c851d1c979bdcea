Imports System.Runtime.CompilerServices

Module PosEkraniParcalaMethod
    ''' <summary>
    ''' True when any extra with a positive quantity differs from the line's integer quantity after
    ''' Sabitler.Conv.CInt_. For example, a line of 3 with an extra of 2 gives True, while extras at
    ''' 0 count as following the line.
    ''' </summary>
    <Extension> Public Function UrunNotuMiktariUrunMiktarindanFaklMi(urun As Satir) As Boolean
        For Each item In urun.Urunekleri
            If item.Miktar > 0 AndAlso Sabitler.Conv.CInt_(item.Miktar, 0) <> urun.MiktarInt Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Copies line fields from kimden into kime and attaches the copy to record posGecici. Id is
    ''' copied too, so both objects carry the same Id.
    ''' </summary>
    <Extension> Public Sub UrunKopyala(
                          posGecici As Int64, kimden As Satir, kime As Satir,
                          Optional birlikteSatilanlarParcalanmis As List(Of BirlikteSatilan) = Nothing,
                          Optional miktar As Decimal = 0,
                          Optional urunEkleriParcalanmis As List(Of UrunEki) = Nothing)

        kime.Id = kimden.Id
        kime.FiyatId = kimden.FiyatId
        kime.HapyHours = kimden.HapyHours
        kime.Mars = kimden.Mars
        kime.PostaTutarSuredenHesaplanir = kimden.PostaTutarSuredenHesaplanir
        kime.Promasyon = kimden.Promasyon
        kime.Arttirim = kimden.Arttirim
        kime.PosGeciciId = posGecici
        kime.Stok = kimden.Stok
        kime.Barkod = kimden.Barkod
        kime.FiyatCarpani = kimden.FiyatCarpani
        kime.Paket = kimden.Paket
        kime.Ad = kimden.Ad
        ' The discount comes from KapyaIcinIskonto(), not the source's Iskonto field.
        kime.Iskonto = kimden.KapyaIcinIskonto()
        kime.PuanVeremez = kimden.PuanVeremez
        kime.Puan = kimden.Puan
        kime.Yazici = kimden.Yazici
        kime.Yazici2 = kimden.Yazici2
        kime.Yazici3 = kimden.Yazici3
        kime.SerinoZorunlu = kimden.SerinoZorunlu
        kime.KdvParekende = kimden.KdvParekende
        kime.DovizAd = kimden.DovizAd
        kime.Fiyat = kimden.Fiyat
        kime.KdvDahilmi = kimden.KdvDahilmi
        kime.SonAlisFiyat = kimden.SonAlisFiyat
        kime.Departman = kimden.Departman
        kime.StokBirim = kimden.StokBirim
        kime.StokBirimId = kimden.StokBirimId
        kime.Carpan = kimden.Carpan
        kime.Sira = kimden.Sira
        kime.Sandalye = kimden.Sandalye
        kime.ListeFiyati = kimden.ListeFiyati

        ' A miktar of 0 means the copy keeps the source quantity.
        If miktar <> 0 Then
            kime.Miktar = miktar
        Else
            kime.Miktar = kimden.Miktar
        End If

        kime.Secilimi = False
        kime.Saat = kimden.Saat
        kime.Garson = kimden.Garson
        kime.GarsonAd = kimden.GarsonAd

        ' Without a split list, every source extra's Miktar is overwritten with the new quantity.
        ' The same list object is then shared, so kimden's extras change as well.
        If Not IsNothing(urunEkleriParcalanmis) Then
            kime.Urunekleri = urunEkleriParcalanmis
        Else
            If Not IsNothing(kimden.Urunekleri) AndAlso kimden.Urunekleri.Count > 0 Then
                For Each item In kimden.Urunekleri
                    item.Miktar = kime.Miktar
                Next

                kime.Urunekleri = kimden.Urunekleri
            End If
        End If

        If Not IsNothing(birlikteSatilanlarParcalanmis) Then
            kime.UrunekleriBirlikteSatilanlar = birlikteSatilanlarParcalanmis
        Else
            ' Without a split list, both lines share one bundled-items list object.
            kime.UrunekleriBirlikteSatilanlar = kimden.UrunekleriBirlikteSatilanlar
        End If

        kime.IkramOncesiFiyat = kimden.IkramOncesiFiyat
        kime.IslemDurumu = kimden.IslemDurumu
        kime.Yazildi = kimden.Yazildi
        kime.Kab = kimden.Kab
        kime.Masa = kimden.Masa
        kime.SeriNo = kimden.SeriNo
        kime.Garsoniye = kimden.Garsoniye
        ' Ekran runs last, after every field is set.
        kime.Ekran()
    End Sub

    ''' <summary>
    ''' Fills zero extra quantities with the line's MiktarInt in place and returns the same list
    ''' object.
    ''' </summary>
    <Extension> Public Function GetUrunEkleri(urun As Satir) As List(Of UrunEki)
        For Each item In urun.Urunekleri
            If item.Miktar = 0 Then item.Miktar = urun.MiktarInt
        Next

        Return urun.Urunekleri
    End Function

    ''' <summary>
    ''' Walks backwards so RemoveAt never shifts items still to be visited, which leaves the result
    ''' in reverse order. Items in group 0 are copied with Miktar \ urunMiktar and stay in the
    ''' source; for example, 6 \ 3 gives 2. urunMiktar must be nonzero whenever such items exist,
    ''' because integer division by zero throws.
    ''' </summary>
    <Extension> Public Function ParcalaBirlikteSatilanlar(ByRef birlikteSatilanlar As List(Of BirlikteSatilan), urunMiktar As Int32) As List(Of BirlikteSatilan)
        Dim retVal As New List(Of BirlikteSatilan)
        Dim eklenecekler As New ArrayList

        For a = birlikteSatilanlar.Count - 1 To 0 Step -1
            Dim item = birlikteSatilanlar(a)

            If item.SecimGrubu = 0 Then
                Dim st As New BirlikteSatilan With {
                        .Ad = item.Ad, .Barkod = item.Barkod, .Fiyat = item.Fiyat, .IkramOncesiFiyat = item.IkramOncesiFiyat,
                        .Ind = item.Ind, .SecimGrubu = item.SecimGrubu, .Miktar = CLng(item.Miktar) \ urunMiktar}

                retVal.Add(st)
            Else
                ' For a selection group, only the first positive item met from the end is taken,
                ' with quantity 1. Its source quantity drops by one, and the item is removed at 0.
                If item.Miktar > 0 Then
                    If Not eklenecekler.Contains(item.SecimGrubu) Then
                        Dim st As New BirlikteSatilan With {
                                .Ad = item.Ad, .Barkod = item.Barkod, .Fiyat = item.Fiyat, .IkramOncesiFiyat = item.IkramOncesiFiyat,
                                .Ind = item.Ind, .SecimGrubu = item.SecimGrubu, .Miktar = 1}

                        retVal.Add(st)

                        eklenecekler.Add(item.SecimGrubu)

                        item.Miktar -= 1

                        If item.Miktar <= 0 Then
                            birlikteSatilanlar.RemoveAt(a)
                        End If
                    End If
                End If
            End If
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Takes up to miktar from each extra with a positive quantity and lowers the source by the
    ''' same amount. For example, with miktar 2, an extra of 5 yields 2 and keeps 3, and an extra of
    ''' 1 yields 1 and keeps 0. Emptied extras stay in the list, and the result comes out in reverse
    ''' order.
    ''' </summary>
    <Extension> Public Function ParcalaUrunEkleri(ByRef urunEkleri As List(Of UrunEki), miktar As Int32) As List(Of UrunEki)
        Dim eklenecek As New List(Of UrunEki)

        For a = urunEkleri.Count - 1 To 0 Step -1
            Dim item = urunEkleri(a)

            If item.Miktar > 0 Then
                Dim st As New UrunEki With {
                    .Ind = item.Ind, .Ad = item.Ad, .Fiyat = item.Fiyat, .IkramOncesiFiyat = item.IkramOncesiFiyat}

                If item.Miktar >= miktar Then
                    st.Miktar = miktar
                    item.Miktar -= miktar
                Else
                    st.Miktar = item.Miktar
                    item.Miktar = 0
                End If

                eklenecek.Add(st)
            End If
        Next

        Return eklenecek
    End Function
End Module
