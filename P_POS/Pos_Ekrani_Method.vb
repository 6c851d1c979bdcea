Imports Extensions

Module Pos_Ekrani_Method

    ''' <summary>
    ''' Returns True as soon as one extra with a positive quantity, after conversion by
    ''' Sabitler.Conv.CInt_, differs from the line's MiktarInt. Extras with zero or negative
    ''' quantity are skipped, so an empty list gives False; Urunekleri must not be Nothing.
    ''' </summary>
    Function UrunNotuMiktariUrunMiktarindanFaklMi(ByVal urun As Satir) As Boolean
        For Each item As UrunEki In urun.Urunekleri
            If item.Miktar > 0 AndAlso Sabitler.Conv.CInt_(item.Miktar, 0) <> urun.MiktarInt Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Copies one order line into kime field by field and stamps it with posGecici instead of the
    ''' source's PosGeciciId. The optional split lists replace the source's extras and combo items.
    ''' A miktar of 0 keeps the source quantity.
    ''' </summary>
    Sub UrunKopyala(ByVal posGecici As Long, ByVal kimden As Satir, ByVal kime As Satir, Optional ByVal birlikteSatilanlarParcalanmis As List(Of BirlikteSatilan) = Nothing, Optional ByVal miktar As Decimal = 0, Optional ByVal urunEkleriParcalanmis As List(Of UrunEki) = Nothing)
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
        ' The discount comes from KapyaIcinIskonto rather than the raw Iskonto field.
        kime.Iskonto = kimden.KapyaIcinIskonto()
        kime.PuanVeremez = kimden.PuanVeremez
        kime.Puan = kimden.Puan
        kime.Yazici = kimden.Yazici
        kime.Yazici2 = kimden.Yazici2
        kime.Yazici3 = kimden.Yazici3
        kime.SerinoZorunlu = kimden.SerinoZorunlu
        kime.PartiNoZorunlu = kimden.PartiNoZorunlu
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
        If miktar <> 0 Then
            kime.Miktar = miktar
        Else
            kime.Miktar = kimden.Miktar
        End If
        ' The copy always starts unselected, whatever the source's selection state.
        kime.Secilimi = False
        kime.Saat = kimden.Saat
        kime.SureDurdur = kimden.SureDurdur
        kime.Garson = kimden.Garson
        kime.GarsonAd = kimden.GarsonAd
        If Not IsNothing(urunEkleriParcalanmis) Then
            kime.Urunekleri = urunEkleriParcalanmis
        Else
            ' With no split list, kime gets the very same list object, and every extra in it has
            ' Miktar overwritten with kime.Miktar. The source line therefore sees the new
            ' quantities too. If the source has no extras, kime.Urunekleri is left untouched.
            If Not IsNothing(kimden.Urunekleri) AndAlso kimden.Urunekleri.Count > 0 Then
                For Each item As UrunEki In kimden.Urunekleri
                    item.Miktar = kime.Miktar
                Next
                kime.Urunekleri = kimden.Urunekleri
            End If
        End If
        If Not IsNothing(birlikteSatilanlarParcalanmis) Then
            kime.UrunekleriBirlikteSatilanlar = birlikteSatilanlarParcalanmis
        Else
            ' This shares the source's combo list by reference; BirlikteSatilanKopyalari gives an
            ' independent list to pass instead.
            kime.UrunekleriBirlikteSatilanlar = kimden.UrunekleriBirlikteSatilanlar
        End If
        kime.IkramOncesiFiyat = kimden.IkramOncesiFiyat
        kime.IslemDurumu = kimden.IslemDurumu
        kime.Yazildi = kimden.Yazildi
        kime.Kab = kimden.Kab
        kime.Masa = kimden.Masa
        kime.SeriNo = kimden.SeriNo
        kime.PartiNo = kimden.PartiNo
        kime.Garsoniye = kimden.Garsoniye
        ' Ekran is called only after every field, quantity and list has been assigned.
        kime.Ekran()
    End Sub

    ''' <summary>
    ''' Builds independent copies of the extras through Kopya, each carrying miktar, or the line's
    ''' Miktar when miktar is 0. For example, a line with Miktar 3 called with miktar 0 gives copies
    ''' of 3. Returns Nothing for a missing or empty list.
    ''' </summary>
    Function UrunEkiKopyalari(ByVal urun As Satir, Optional ByVal miktar As Decimal = 0) As List(Of UrunEki)
        If IsNothing(urun.Urunekleri) OrElse urun.Urunekleri.Count = 0 Then Return Nothing
        Dim urunEkileriYeni As New List(Of UrunEki)
        For Each item As UrunEki In urun.Urunekleri
            Dim urunEkiYeni = item.Kopya
            urunEkiYeni.Miktar = If(miktar <> 0, miktar, urun.Miktar)
            urunEkileriYeni.Add(urunEkiYeni)
        Next
        Return urunEkileriYeni
    End Function

    ''' <summary>
    ''' Copies combo items through Kopya, keeping their quantities. Only a missing list yields
    ''' Nothing; an empty list yields a new empty list.
    ''' </summary>
    Function BirlikteSatilanKopyalari(ByVal urun As Satir) As List(Of BirlikteSatilan)
        If IsNothing(urun.UrunekleriBirlikteSatilanlar) Then Return Nothing
        Dim urunEkileriYeni As New List(Of BirlikteSatilan)
        For Each item As BirlikteSatilan In urun.UrunekleriBirlikteSatilanlar
            Dim urunEkiYeni = item.Kopya
            urunEkileriYeni.Add(urunEkiYeni)
        Next
        Return urunEkileriYeni
    End Function

    ''' <summary>
    ''' Fills zero-quantity extras with the line's MiktarInt in place and returns the same list
    ''' object, not a copy.
    ''' </summary>
    Function GetUrunEkleri(ByVal urun As Satir) As List(Of UrunEki)
        For Each item As UrunEki In urun.Urunekleri
            If item.Miktar = 0 Then
                item.Miktar = urun.MiktarInt
            End If
        Next
        Return urun.Urunekleri
    End Function

    ''' <summary>
    ''' Builds one portion's share of the combo items, consuming selection-group items from the
    ''' caller's list. The walk runs backwards so RemoveAt(i) never shifts an item not yet visited,
    ''' and the result comes out in reverse order.
    ''' </summary>
    Public Function ParcalaBirlikteSatilanlar(ByRef birlikteSatilanlar As List(Of BirlikteSatilan), ByVal urunMiktar As Integer) As List(Of BirlikteSatilan)
        Dim yeniBirlikteSatilanlar As New List(Of BirlikteSatilan)
        Dim secimGruplari As New ArrayList
        For i As Integer = birlikteSatilanlar.Count - 1 To 0 Step -1
            Dim item = birlikteSatilanlar(i)
            ' Fixed items (SecimGrubu 0) are divided evenly and never consumed. For example,
            ' Miktar 6 with urunMiktar 3 gives 2 per portion. Integer division drops remainders,
            ' and urunMiktar must not be 0.
            If item.SecimGrubu = 0 Then
                Dim kafa As New BirlikteSatilan
                kafa.Ad = item.Ad
                kafa.Barkod = item.Barkod
                kafa.Fiyat = item.Fiyat
                kafa.IkramOncesiFiyat = item.IkramOncesiFiyat
                kafa.Ind = item.Ind
                kafa.SecimGrubu = item.SecimGrubu
                kafa.Miktar = CLng(item.Miktar) \ urunMiktar
                yeniBirlikteSatilanlar.Add(kafa)
                ' Skips to the end of the loop body, so fixed items never reach the
                ' selection-group logic.
                GoTo sonra
            End If
            If item.Miktar > 0 Then
                ' Each selection group contributes only one unit per call, taken from the last
                ' item in list order that still has quantity. For example, with A (1) then B (2)
                ' in group 2, B is taken and drops to 1, and A is skipped. Exhausted items are
                ' removed, so repeated calls walk through the choices.
                If Not secimGruplari.Contains(item.SecimGrubu) Then
                    Dim satirYeniDegil As New BirlikteSatilan With {
                        .Ad = item.Ad,
                        .Barkod = item.Barkod,
                        .Fiyat = item.Fiyat,
                        .IkramOncesiFiyat = item.IkramOncesiFiyat,
                        .Ind = item.Ind,
                        .SecimGrubu = item.SecimGrubu,
                        .Miktar = 1}
                    yeniBirlikteSatilanlar.Add(satirYeniDegil)
                    secimGruplari.Add(item.SecimGrubu)
                    item.Miktar -= 1
                    If item.Miktar <= 0 Then
                        birlikteSatilanlar.RemoveAt(i)
                    End If
                End If
            End If
sonra:
        Next
        Return yeniBirlikteSatilanlar
    End Function

    ''' <summary>
    ''' Takes up to miktar units from each extra with positive quantity and lowers the source by the
    ''' same amount. Emptied extras stay in the list at 0. For example, 5 split by 2 yields 2, 2,
    ''' then 1 over three calls. The output is in reverse order.
    ''' </summary>
    Function ParcalaUrunEkleri(ByRef urunEkleri As List(Of UrunEki), ByVal miktar As Integer) As List(Of UrunEki)
        Dim yeniUrunEkileri As New List(Of UrunEki)
        For i As Integer = urunEkleri.Count - 1 To 0 Step -1
            Dim urunEki = urunEkleri(i)
            If urunEki.Miktar > 0 Then
                Dim eki As New UrunEki With {
                    .Ind = urunEki.Ind,
                    .Ad = urunEki.Ad,
                    .Fiyat = urunEki.Fiyat,
                    .IkramOncesiFiyat = urunEki.IkramOncesiFiyat}
                If urunEki.Miktar >= miktar Then
                    eki.Miktar = miktar
                    urunEki.Miktar -= miktar
                Else
                    eki.Miktar = urunEki.Miktar
                    urunEki.Miktar = 0
                End If
                yeniUrunEkileri.Add(eki)
            End If
        Next
        Return yeniUrunEkileri
    End Function

    Function ExGarsoniyeUrunu(value As String) As Boolean
        ' An empty value or "0" is never a service-charge barcode, even if a constant held such a
        ' value.
        If ExEmptyOrZero(value) Then Return False
        ' Both sides are trimmed, so padding on either the input or the constants does not block a
        ' match.
        Return value.Trim.In(Sabitler.GarsoniyeBarkodu.Trim, Sabitler.GarsoniyeKisiSayisiBarkodu.Trim)
    End Function

    ''' <summary>
    ''' Only a lone "0" after trimming counts as zero; "00" does not.
    ''' </summary>
    Function ExEmptyOrZero(value As String) As Boolean
        Return value.ExEmpty OrElse value.Trim = "0"
    End Function

    <System.Runtime.CompilerServices.Extension>
    Function ExGarsoniyeUrunuDegil(value As String) As Boolean
        Return Not ExGarsoniyeUrunu(value)
    End Function

    ''' <summary>
    ''' Matches only the GarsoniyeKisiSayisiBarkodu constant.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function ExGarsoniyeUrunuKisiSayisindan(value As String) As Boolean
        If ExEmptyOrZero(value) Then Return False
        Return value.Trim = Sabitler.GarsoniyeKisiSayisiBarkodu.Trim
    End Function
    ''' <summary>
    ''' Matches only the GarsoniyeBarkodu constant.
    ''' </summary>
    Function ExGarsoniyeUrunuEski(value As String) As Boolean
        If ExEmptyOrZero(value) Then Return False
        Return value.Trim = Sabitler.GarsoniyeBarkodu.Trim
    End Function


End Module
