''' <summary>
''' Helpers for sale lines (Satir). They copy one line into another and split a line's add-ons
''' (UrunEki) and bundled items (BirlikteSatilan) so that part of a quantity can move to a new line.
''' They also check barcodes against the Garsoniye constants in Sabitler. The Parcala functions take
''' quantity out of the lists passed to them, shrinking or removing entries, and their returned
''' lists match UrunKopyala's optional parameters. Without those lists, UrunKopyala makes the copy
''' share the source line's lists.
''' </summary>
Module Pos_Ekrani_Method
    ''' <summary>
    ''' Returns True as soon as an add-on with a positive quantity, converted by Conv.CInt_, differs
    ''' from the line's MiktarInt. Add-ons at 0 or below are ignored. For example, a line of 3 with
    ''' an add-on of 2 gives True.
    ''' </summary>
    Function UrunNotuMiktariUrunMiktarindanFaklMi(urun As Satir) As Boolean
        For Each urunEki As UrunEki In urun.Urunekleri
            If urunEki.Miktar > 0 AndAlso Conv.CInt_(urunEki.Miktar, 0) <> urun.MiktarInt Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Copies a line's fields into kime with a few exceptions: Secilimi is reset to False,
    ''' PosGeciciId comes from posGecici, and Iskonto is taken from KapyaIcinIskonto. kime.Ekran()
    ''' runs only after every field is set.
    ''' </summary>
    Sub UrunKopyala(posGecici As Long, kimden As Satir, kime As Satir,
                   Optional birlikteSatilanlarParcalanmis As List(Of BirlikteSatilan) = Nothing,
                   Optional ByVal miktar As Decimal = 0, Optional urunEkleriParcalanmis As List(Of UrunEki) = Nothing)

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
        kime.Iskonto = kimden.KapyaIcinIskonto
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

        ' A miktar of 0, the default, keeps the source quantity. For example, miktar 2 on a line
        ' of 5 produces a copy of 2.
        If miktar <> 0 Then
            kime.Miktar = miktar
        Else
            kime.Miktar = kimden.Miktar
        End If

        kime.Secilimi = False
        kime.Saat = kimden.Saat
        kime.Garson = kimden.Garson
        kime.GarsonAd = kimden.GarsonAd

        If Not IsNothing(urunEkleriParcalanmis) Then
            kime.Urunekleri = urunEkleriParcalanmis
        Else
            ' With no split add-ons, each source add-on's Miktar is set to the new quantity, and
            ' the same list object is given to kime. The source line therefore sees the changed
            ' add-ons too.
            If Not IsNothing(kimden.Urunekleri) AndAlso kimden.Urunekleri.Count > 0 Then
                For Each urunEki As UrunEki In kimden.Urunekleri
                    urunEki.Miktar = kime.Miktar
                Next
                kime.Urunekleri = kimden.Urunekleri
            End If
        End If

        If Not IsNothing(birlikteSatilanlarParcalanmis) Then
            kime.UrunekleriBirlikteSatilanlar = birlikteSatilanlarParcalanmis
        Else
            ' Without a split list, both lines hold the same bundled-items list object.
            kime.UrunekleriBirlikteSatilanlar = kimden.UrunekleriBirlikteSatilanlar
        End If

        kime.IkramOncesiFiyat = kimden.IkramOncesiFiyat
        kime.IslemDurumu = kimden.IslemDurumu
        kime.Yazildi = kimden.Yazildi

        kime.Kab = kimden.Kab
        kime.Masa = kimden.Masa
        kime.SeriNo = kimden.SeriNo
        kime.Garsoniye = kimden.Garsoniye
        kime.Ekran()
    End Sub

    ''' <summary>
    ''' Gives every add-on whose quantity is 0 the line's MiktarInt. It changes the line's own
    ''' add-on objects and returns that same list.
    ''' </summary>
    Public Function GetUrunEkleri(urun As Satir) As List(Of UrunEki)
        For Each urunEki As UrunEki In urun.Urunekleri
            If urunEki.Miktar = 0 Then urunEki.Miktar = urun.MiktarInt
        Next
        Return urun.Urunekleri
    End Function

    ''' <summary>
    ''' Builds one unit's share of the bundled items. Items with SecimGrubu 0 get their Miktar
    ''' integer-divided by urunMiktar (6 \ 3 gives 2, 2 \ 3 gives 0) and stay untouched in the
    ''' source. For any other group, only the first item with a positive quantity, scanning from the
    ''' end, is taken with quantity 1; its source quantity drops by one, and it is removed at zero.
    ''' A urunMiktar of 0 fails on the division when group-0 items exist.
    ''' </summary>
    Public Function ParcalaBirlikteSatilanlar(ByRef birlikteSatilanlar As List(Of BirlikteSatilan), ByVal urunMiktar As Integer) As List(Of BirlikteSatilan)
        Dim _PosBirlikteSatilanlar As New List(Of BirlikteSatilan)
        Dim _SecimGrubuList As New ArrayList
        ' Walking backwards lets RemoveAt(i) run without shifting the items still to be visited.
        For i = birlikteSatilanlar.Count - 1 To 0 Step -1
            Dim item As BirlikteSatilan = birlikteSatilanlar.Item(i)
            If item.SecimGrubu = 0 Then
                Dim _PosBirlikteSatilan As New BirlikteSatilan With {.Ad = item.Ad, .Barkod = item.Barkod, .Fiyat = item.Fiyat, .IkramOncesiFiyat = item.IkramOncesiFiyat, .Ind = item.Ind, .SecimGrubu = item.SecimGrubu}
                _PosBirlikteSatilan.Miktar = item.Miktar \ urunMiktar
                _PosBirlikteSatilanlar.Add(_PosBirlikteSatilan)
            ElseIf item.Miktar > 0 AndAlso Not _SecimGrubuList.Contains(item.SecimGrubu) Then
                Dim _PosBirlikteSatilan As New BirlikteSatilan With {.Ad = item.Ad, .Barkod = item.Barkod, .Fiyat = item.Fiyat, .IkramOncesiFiyat = item.IkramOncesiFiyat, .Ind = item.Ind, .SecimGrubu = item.SecimGrubu}
                _PosBirlikteSatilan.Miktar = 1
                _PosBirlikteSatilanlar.Add(_PosBirlikteSatilan)
                ' Recording the group keeps later items of the same group out of this share.
                _SecimGrubuList.Add(item.SecimGrubu)
                item.Miktar -= 1
                If item.Miktar <= 0 Then birlikteSatilanlar.RemoveAt(i)
            End If
        Next
        Return _PosBirlikteSatilanlar
    End Function


    ''' <summary>
    ''' Takes up to miktar from each add-on with a positive quantity into a new UrunEki, and reduces
    ''' the source by the amount taken. For example, source 5 with miktar 2 yields 2 and leaves 3,
    ''' while source 1 yields 1 and leaves 0. Exhausted add-ons stay in the list at 0, and the
    ''' result comes out in reverse order. Only Ind, Ad, Fiyat and IkramOncesiFiyat are copied.
    ''' </summary>
    Public Function ParcalaUrunEkleri(ByRef urunEkleri As List(Of UrunEki), ByVal miktar As Integer) As List(Of UrunEki)
        Dim _urunEkleri As New List(Of UrunEki)
        For i = urunEkleri.Count - 1 To 0 Step -1
            Dim urunEki As UrunEki = urunEkleri.Item(i)
            If urunEki.Miktar > 0 Then
                Dim _urunEki As New UrunEki With {.Ind = urunEki.Ind, .Ad = urunEki.Ad, .Fiyat = urunEki.Fiyat, .IkramOncesiFiyat = urunEki.IkramOncesiFiyat}
                If urunEki.Miktar >= miktar Then
                    _urunEki.Miktar = miktar
                    urunEki.Miktar -= miktar
                Else
                    _urunEki.Miktar = urunEki.Miktar
                    urunEki.Miktar = 0
                End If
                _urunEkleri.Add(_urunEki)
            End If
        Next
        Return _urunEkleri
    End Function

    ''' <summary>
    ''' Returns True only when the trimmed value equals either trimmed Garsoniye barcode. The
    ''' empty-or-"0" guard returns False before any comparison.
    ''' </summary>
    Function ExGarsoniyeUrunu(ByVal value As String) As Boolean
        If ExEmptyOrZero(value) Then Return False

        Return value.Trim.In({Sabitler.GarsoniyeBarkodu.Trim, Sabitler.GarsoniyeKisiSayisiBarkodu.Trim})
    End Function

    Function ExEmptyOrZero(ByVal value As String) As Boolean
        ' A value that is just "0" after trimming counts as empty, so "0" never matches a
        ' Garsoniye barcode in these checks.
        Return value.ExEmpty OrElse value.Trim = "0"
    End Function

    Function ExGarsoniyeUrunuDegil(ByVal value As String) As Boolean
        Return Not ExGarsoniyeUrunu(value)
    End Function

    ''' <summary>
    ''' Matches only GarsoniyeKisiSayisiBarkodu.
    ''' </summary>
    Function ExGarsoniyeUrunuKisiSayisindan(ByVal value As String) As Boolean
        If ExEmptyOrZero(value) Then Return False
        Return value.Trim = Sabitler.GarsoniyeKisiSayisiBarkodu.Trim
    End Function

    ''' <summary>
    ''' Matches only GarsoniyeBarkodu, the other barcode accepted by ExGarsoniyeUrunu.
    ''' </summary>
    Function ExGarsoniyeUrunuEski(ByVal value As String) As Boolean
        If ExEmptyOrZero(value) Then Return False
        Return value.Trim = Sabitler.GarsoniyeBarkodu.Trim
    End Function
End Module
