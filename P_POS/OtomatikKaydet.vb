Imports Entegrasyon
Imports Extensions

''' <summary>
''' Turns one integration order into a saved POS_GECICI record with item lines and notes, then
''' accepts, prints and forwards it. If any step fails, the lines and rows already saved are deleted
''' again.
''' </summary>
Public Class OtomatikKaydet
    Private ReadOnly _cari As GetOrSaveCari
    Private ReadOnly _order As EntSiparis
    Private ReadOnly _iEntagrasyon As IEntegrasyon
    ''' <summary>
    ''' Key of the saved POS_GECICI row. It stays 0 until the save in SiparisiAl succeeds, and
    ''' Kaydet uses a value above 0 to decide whether to roll back.
    ''' </summary>
    Private _id As Long = 0
    ''' <summary>
    ''' Saved lines, kept so Kaydet can delete them when the order fails partway.
    ''' </summary>
    Private ReadOnly _satirlar As New List(Of SatirClas)


    Public Sub New(siparis As EntSiparis, ientagrasyon As IEntegrasyon)
        _cari = New GetOrSaveCari(siparis)
        _order = siparis
        _iEntagrasyon = ientagrasyon
    End Sub

    ''' <summary>
    ''' Returns the new record id, or 0 on any failure. kabulDakikasi is only passed through to the
    ''' acceptance call.
    ''' </summary>
    Public Function Kaydet(Optional kabulDakikasi As Int32 = 30) As Long
        Dim iskonto As Decimal = _order.Iskonto

        If iskonto > 0 Then
            Dim toplam As Decimal = _order.Toplam
            ' Converts the order's discount amount into a percentage of the pre-discount total.
            ' For example, toplam 90 and iskonto 10 give 100 - 9000/100 = 10, so
            ' SetGeciciIskonto(10).
            _cari.Carii.SetGeciciIskonto(100 - ((toplam * 100) / (toplam + iskonto)))
        End If

        Dim masaId As Int64 = 0
        If Not IsNothing(_order.MasaInfo) Then _
            masaId = _order.MasaInfo.Id

        ' A single header row with ID 0 for table POS_GECICI. A fresh Guid makes
        ' E_FATURA_GIDIS_KODU_GECICI differ on every call, and TARIH is local time to the
        ' millisecond.
        Dim hs As New Hashtable() From {
                {"ID", 0}, {"LOKASYON", Sabitler.Lokasyon}, {"CARI", _cari.Carii.Id},
                {"MASA", masaId}, {"CARI_ADRES", _cari.Carii.CariAdresId},
                {"E_FATURA_GIDIS_KODU_GECICI", Guid.NewGuid().ToString()}, {"ENT_ID", _order.Id}, {"ENT_DELIVERY_TYPE", _order.DeliveryType},
                {"ENT_ORDER_KOD", _order.Kod},
                {"CARI_INDIRIM_TOPLAMI", iskonto}, {"GECICI_ISKONTO", _cari.Carii.GeciciIskonto},
                {"CARI_CLIENT_ID", _cari.Carii.ClientId}, {"ADRES_CLIENT_ID", _cari.Carii.ClientAdresId},
                {"PERSONEL", Sabitler.Kullanici}, {"TARIH", System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
                {"PC_ID", Sabitler.PcId}, {"GECICI_GIDER_PUSULASIMI", 0}, {"POS_PAKET_DURUMU", 1}, {"TABLO", "POS_GECICI"},
                {"POS_SIPARIS_TIPI", 3}, {"ENT_TYPE", _order.EntragrasyonFirma.ExEnumInt()}, {"ENT_FIRMA_ID", _order.EntagrasyonFirmaId},
                {"PAKET_TELEFON", _order.OrderPhone}, {"MUSTERI_AD", _order.MusteriAd},
                {"VERGI_NUMARASI", _order.MusteriVergiNumarasi}, {"VERGI_DAIRESI", _order.MusteriVergiDairesi},
                {"EMAIL", _order.MusteriEmail}, {"ADRES", _order.MusteriAdres},
                {"ORDER_KOD", _order.OnayKodu},
                {"IS", "S"}
            }

        ' LocalDataLayer.Save takes a list of rows, so the one header row is wrapped in an
        ' ArrayList.
        Dim liste As New ArrayList From {
                hs
            }

        If Not SiparisiAl(liste, kabulDakikasi) Then
            ' Rollback happens only once the header was saved. Lines are deleted with Yaz = False,
            ' then the notes, and the header row last.
            If _id > 0 Then
                For Each satir In _satirlar
                    satir.Sil(New DeleteInfo(_iEntagrasyon.EntInfo.Firma & " otomatik alınamadı", "OtomatikKaydet.Kaydet") With {.Yaz = False})
                Next
                Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & _id, True)
                Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI WHERE ID=" & _id, True)
            End If

            Return 0
        End If

        ' The integration sound plays only after a successful save.
        SesVerEnt.GetInstance.SesVerEntegrasyon(_iEntagrasyon.EntInfo.Firma)

        Return _id
    End Function

    Private Function SiparisiAl(valueArray As ArrayList, kabulDakikasi As Int32) As Boolean
        Try
            ' Orders with no customer, the default customer, or no products are rejected before
            ' anything is saved. _id then stays 0 and Kaydet has nothing to delete.
            If IsNothing(_cari.Carii) OrElse _cari.Carii.Id = Sabitler.VarsayilanCari Then Return False
            If IsNothing(_order.Products) OrElse _order.Products.Count = 0 Then Return False

            Using cmd As New LocalDataLayer
                ' The procedure is registered on the same data layer before Save. Which procedure
                ' is used depends on Sabitler.GunNoGunlukVerilir.
                cmd.AddProcedure(New Hashtable From {{"ID", "FOREGEN_KEY"}, {"PROCEDURE", If(Sabitler.GunNoGunlukVerilir, "POS_GUN_NO_VER_GUN", "POS_GUN_NO_VER")}, {"PC_ID", Sabitler.PcId}, {"LOKASYON", Sabitler.Lokasyon}})
                cmd.Save(valueArray, "ENT_OTOMATIK", Nothing)

                If cmd.KayitDurumu.Hatavarmi Then Return False

                ' This id ties every line, note and UPDATE below to the header row.
                _id = cmd.KayitDurumu.Id

                For Each item In _order.Products
                    ' A product without a barcode aborts the whole order after a message. Lines
                    ' added before it stay in _satirlar for Kaydet's rollback.
                    If item.Barkod.ExEmpty Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Ürün eşleştirmesi Ve Tanımsız ürün kaydı yok !", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Return False
                    End If

                    If Not AddItem(item.Barkod, item.Miktar, item.Fiyat, item.BirlikteSatilanlar, item.Ad, item.Note, item.IskontoTutar, item.FiyatSifirOlabilir) Then
                        Return False
                    End If
                Next
            End Using

            Dim iskontoNotu As String = String.Empty
            If _order.Iskonto > 0 Then
                iskontoNotu = "İnd : " & _order.Iskonto.ToString("N2")
            End If

            Dim catalbicak As String = If(_order.CatalBicakGondermek, "Plastık çatal bıçak pecete gönderme", "")
            Dim tutarNotu As String = "Tutar : " & _order.Toplam.ToString("N2")

            Dim zile = If(_order.ZileBasma, "Zile basma", "")

            Dim kurye = If(_order.Teslimat.ExNotEmpty, _order.Teslimat, "")

            ' Builds the note text, for example "Tutar : 90.00 İnd : 10.00 …" with
            ' culture-dependent N2 formatting. Double spaces left by empty parts are collapsed,
            ' and single quotes are stripped.
            Dim notu = (tutarNotu & " " & iskontoNotu & " " &
                    _order.Notu & " " & catalbicak & " " & zile).Replace("  ", " ").Replace("'", "").Trim

            ' The note type follows the integration firm, through GetEntType.
            If notu.ExNotEmpty Then Call New Notlar().NewSave(_id, notu, GetEntType())
            If kurye.ToString.ExNotEmpty Then Call New Notlar().NewSave(_id, kurye.ToString, Notlar.Tip.TESLIM)
            ' Any delivery text marks the order as forward-dated. The same flag is passed to Kabul
            ' below.
            If _order.Teslimat.ExNotEmpty Then _
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ENT_ILERI_TARIHLI=1 WHERE ID=" & _id, True)
            If _order.TahsilatTuru.ExNotEmpty Then Call New Notlar().NewSave(_id, _order.TahsilatTuru, Notlar.Tip.TAHSILAT)
            If _order.DeliveryType.ExNotEmpty Then Call New Notlar().NewSave(_id, _order.DeliveryType, Notlar.Tip.BELGE_NOTU)
            ' Acceptance is sent only after the header, every line and every note have been saved.
            ManageEntegrasyon.GetInstance.Kabul(_iEntagrasyon.EntInfo.Id, _order.Id, kabulDakikasi, _order.Teslimat.ExNotEmpty, _order.Kod)

            Using _yhesapla = New YenidenHesapla(_id)
                ' All saved notes for the record are read back and stripped of single quotes,
                ' because the text is placed inside the quoted literal of the UPDATE below.
                Dim notlar = P_POS.Notlar.GetNots(_id).Replace("'", "")

                If notlar.ExNotEmpty Then Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='" & notlar & "' WHERE ID=" & _id, True)

                ' Kitchen and receipt printing, then the send to the mobile POS, all run while the
                ' recalculation object for _id is alive. It is disposed when the block ends.
                Sabitler.PrintFastReport.MutfagaYaz(_id, False, 0)
                Sabitler.PrintFastReport.AdisyonYaz(_id, 0, False, True, False, Sabitler.Kullanici, 0)
                MobilKasaManage.Instance.MobilPosaGonder(_yhesapla)
            End Using
            Return True
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "OtomatikKaydet-SiparisiAl")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deliveryhero shares the YemekSepeti note type, and any firm not listed falls back to GETIR.
    ''' </summary>
    Private Function GetEntType() As Notlar.Tip
        Select Case _iEntagrasyon.EntInfo.Firma
            Case EntFirma.Getir
                Return Notlar.Tip.GETIR
            Case EntFirma.Trendyol
                Return Notlar.Tip.TRENDYOL
            Case EntFirma.YemekSepeti
                Return Notlar.Tip.YEMEK_SEPETI_NOTU
            Case EntFirma.Deliveryhero
                Return Notlar.Tip.YEMEK_SEPETI_NOTU
            Case Else
                Return Notlar.Tip.GETIR
        End Select
    End Function

    ''' <summary>
    ''' Looks up the stock by barcode in the default price list and creates a line for it. The
    ''' product note becomes a zero-price extra, and bundled items are added through
    ''' AddBirlikteSatilan, which may call back into AddItem recursively.
    ''' </summary>
    Private Function AddItem(barkod As String, miktar As Decimal, fiyat As Decimal, birlikteSatilanlar As List(Of EntUrun), tanimsizAd As String, urunNotu As String, iskonto As Decimal, fiyatSifirOlabilir As Boolean) As Boolean
        Dim param As New StokAramaParametter(Sabitler.PosStokArama, barkod) With {
                .Sureden = False,
                .FiyatId = Sabitler.VarsayilanFiyatId
            }

        ' Nothing from this local lookup means the barcode matched no stock, which fails the
        ' order.
        Dim f As StokArama = DataDapper.GetValue(Of StokArama)(param.ToString, True, 5, "LOCAL")

        If IsNothing(f) Then
            Sabitler.HataYaz.Log("OtomatikKaydet.AddItem.StokBulunamadı :", param.ToString)
            Return False
        End If

        If Not IsNothing(f) Then
            f.IskontoTutar = iskonto

            If tanimsizAd.ExNotEmpty Then
                ' A name supplied by the integration replaces the stock name on this line only.
                f.Ad = tanimsizAd
            End If

            Dim str As New SatirClas()
            ' If Yeni fails, the method returns False before the line is added to _satirlar.
            If Not str.Yeni(f, miktar, _id, fiyat, 1, 1, Nothing, fiyatSifirOlabilir, 1, 0, "", Nothing, _cari.Carii) Then Return False

            If urunNotu.ExNotEmpty Then
                Dim u As New UrunEki With {.Ind = 0, .Ad = urunNotu, .Fiyat = 0}
                str.Urunekleri.Add(u)
            End If

            If Not AddBirlikteSatilan(miktar, birlikteSatilanlar, urunNotu, str) Then
                ' Yeni has saved the line already, so it is listed for Kaydet to delete with the order.
                _satirlar.Add(str)
                Return False
            End If

            ' Lines whose name starts with "~" get Yazildi set before they are saved.
            If str.Ad.StartsWith("~") Then
                str.Yazildi = True
            End If

            ' The line is saved only after its extras and bundled items are attached, then listed
            ' for possible rollback.
            str.KaydetSatir(Nothing)
            _satirlar.Add(str)
        Else
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Bundled items without a barcode become extras on the parent line at their own price. Those
    ''' with a barcode become separate lines through AddItem, taking the parent's quantity and note,
    ''' zero discount, and their own nested bundle. The first failure stops the loop.
    ''' </summary>
    Private Function AddBirlikteSatilan(miktar As Decimal, birlikteSatilanlar As List(Of EntUrun), urunNotu As String, str As SatirClas) As Boolean
        If birlikteSatilanlar.ExNotEmptyList Then
            For Each _item In birlikteSatilanlar
                If _item.Barkod.ExEmpty Then
                    Dim u As New UrunEki With {.Ind = 0, .Ad = _item.Ad, .Fiyat = _item.Fiyat}
                    str.Urunekleri.Add(u)
                Else
                    If Not AddItem(_item.Barkod, miktar, _item.Fiyat, _item.BirlikteSatilanlar, _item.Ad, urunNotu, 0, _item.FiyatSifirOlabilir) Then Return False
                End If
            Next
        End If
        Return True
    End Function
End Class
