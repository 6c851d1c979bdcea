' Turns an incoming Getir order into a local POS ticket with its lines, notes, kitchen slip and
' bill, and tells Getir the order is accepted. Kaydet builds the ticket header fields and hands
' them to SiparisiAl. SiparisiAl first maps every product to a local barcode through GetUrunler,
' then saves the header, then adds lines through the recursive AddItem. The new ticket id is kept
' in _id and every created line is kept in _satirlar. If SiparisiAl fails after the header exists,
' Kaydet uses that shared state to delete the lines, the notes and the header again.
Imports System.Collections.Generic
Imports Utility
Imports Dapper

Public Class GetirOtomatikKaydet
    ''' <summary>
    ''' Built from the order when the instance is created; its Carii is the customer whose ids go
    ''' into the header and every line.
    ''' </summary>
    Private ReadOnly _cari As GetOrSaveCari
    Private ReadOnly _siparis As GetirOrderInfo
    ''' <summary>
    ''' Stays 0 until the header save succeeds, so Kaydet can tell whether anything needs to be
    ''' rolled back.
    ''' </summary>
    Private _id As Long = 0
    Private ReadOnly _satirlar As List(Of SatirClas)
    Public Sub New(siparis As GetirOrderInfo)
        _satirlar = New List(Of SatirClas)
        _cari = New GetOrSaveCari(siparis)
        _siparis = siparis

    End Sub
    Public Function Kaydet() As Boolean
        Dim indirimToplami As Decimal = 0
        ' Discount percentage, for example totalPrice 200 and totalDiscountedPrice 150 give
        ' indirimToplami 50 and GeciciIskonto 100 - (150*100/200) = 25. It is set before the
        ' header is built so GECICI_ISKONTO carries it.
        If _siparis.totalDiscountedPrice > 0 Then
            indirimToplami = Yuvarla(_siparis.totalPrice - _siparis.totalDiscountedPrice)
            If indirimToplami > 0 Then _cari.Carii.GeciciIskonto = 100 - ((_siparis.totalPrice - indirimToplami) * 100 / _siparis.totalPrice)
        End If
        Dim fields As New Hashtable From {
                {"ID", 0},
                {"LOKASYON", Lokasyon},
                {"CARI", _cari.Carii.Id},
                {"MASA", 0},
                {"CARI_ADRES", _cari.Carii.CariAdresId},
                {"E_FATURA_GIDIS_KODU_GECICI", Guid.NewGuid().ToString()},
                {"GETIR", _siparis.id},
                {"GETIR_DELIVERY_TYPE", _siparis.deliveryType},
                {"CARI_INDIRIM_TOPLAMI", indirimToplami},
                {"GECICI_ISKONTO", _cari.Carii.GeciciIskonto},
                {"CARI_CLIENT_ID", _cari.Carii.ClientId},
                {"ADRES_CLIENT_ID", _cari.Carii.ClientAdresId},
                {"PERSONEL", Kullanici},
                {"TARIH", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
                {"PC_ID", PcId},
                {"GECICI_GIDER_PUSULASIMI", 0},
                {"POS_PAKET_DURUMU", 1},
                {"TABLO", "POS_GECICI"},
                {"POS_SIPARIS_TIPI", 3},
                {"ORDER_KOD", _siparis.confirmationId},
                {"IS", "S"}}
        Dim valueArray As New ArrayList From {fields}
        ' A False result can come from a missing customer, an unmapped product, a failed save, a
        ' failed line or any exception. Cleanup runs only if the header was already written.
        If Not SiparisiAl(valueArray) Then
            If _id > 0 Then
                For Each item In _satirlar
                    ' Lines are removed one by one through Sil with Yaz off before the notes and
                    ' the header rows are deleted.
                    item.Sil(New DeleteInfo("Getir otomatik alınamadı", "GetirOtomatikKaydet.Kaydet") With {.Yaz = False})
                Next
                DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & _id, True)
                DblLocal.SaveRow("DELETE FROM POS_GECICI WHERE ID=" & _id, True)
            End If
            Return False
        End If
        Return True
    End Function
    Private Function SiparisiAl(valueArray As ArrayList) As Boolean
        Try
            ' An order resolved to the default customer is refused, so it is not saved under the
            ' shared default account.
            If IsNothing(_cari.Carii) OrElse _cari.Carii.Id = VarsayilanCari Then
                Return False
            End If
            ' Barcodes are resolved before anything is written, so an unmappable product stops the
            ' order with no rows to undo.
            Dim urunler As List(Of Product) = GetUrunler()
            If IsNothing(urunler) OrElse urunler.Count = 0 Then
                Return False
            End If
            Using dbl = New LocalDataLayer()
                ' Registers a number procedure keyed FOREGEN_KEY that runs with this save.
                ' GunNoGunlukVerilir picks which of the two procedures is used.
                dbl.AddProcedure(New Hashtable From {
                                  {"ID", "FOREGEN_KEY"},
                                  {"PROCEDURE", If(GunNoGunlukVerilir, "POS_GUN_NO_VER_GUN", "POS_GUN_NO_VER")},
                                  {"PC_ID", PcId},
                                  {"LOKASYON", Lokasyon}})
                dbl.Save(valueArray, "GETIR_OTOMATIK", Nothing)
                If dbl.KayitDurumu.Hatavarmi Then
                    Return False
                End If
                _id = dbl.KayitDurumu.Id
                ' Stops at the first line that cannot be added. Lines already saved stay in
                ' _satirlar so Kaydet can delete them.
                For Each urun As Product In urunler
                    Dim eklendi As Boolean = AddItem(urun.Barkod, urun.count, urun.price, urun.optionCategories, urun.TanimsizUrunAd, urun.note)
                    If Not eklendi Then Return False
                Next
            End Using

            Dim indirimMsg As String = String.Empty
            If _siparis.totalDiscountedPrice > 0 Then
                Dim indirimMiktar As Decimal = _siparis.totalPrice - _siparis.totalDiscountedPrice
                ' Recomputes the same percentage as Kaydet, here from the unrounded difference,
                ' and also shows that difference in the note text.
                _cari.Carii.GeciciIskonto = 100 - ((_siparis.totalPrice - indirimMiktar) * 100 / _siparis.totalPrice)
                indirimMsg = "İnd : " + indirimMiktar.ToString("N2")
            End If
            Dim ecoStr As String = If(_siparis.isEcoFriendly, "Plastık çatal bıçak pecete gönderme", "")
            Dim tutar As String = "Tutar : " + _siparis.totalPrice.ToString("N2")
            Dim doNotKnock As String = If(_siparis.doNotKnock, "Zile basma", "")
            Dim scheduled As String = If(_siparis.isScheduled, _siparis.scheduledDate.ToString(), "")

            ' Joins the parts and collapses one level of double spaces left by empty parts.
            ' Apostrophes are removed because notes later go into quoted SQL text.
            Dim msg = (tutar + " " + indirimMsg + " " + _siparis.clientNote + " " + ecoStr + " " + doNotKnock).Replace("  ", " ").Replace("'", "").Trim
            Call New Notlar().NewSave(_id, msg, Notlar.Tip.GETIR)
            If scheduled.ToString().ExNotEmpty() Then
                Call New Notlar().NewSave(_id, scheduled.ToString(), Notlar.Tip.TRENDYOL)
            End If
            ' Scheduled orders are flagged on the ticket after the date note is written.
            If _siparis.isScheduled Then
                DblLocal.SaveRow("UPDATE POS_GECICI SET GETIR_ILERI_TARIHLI=1 WHERE ID=" & _id, True)
            End If
            If _siparis.paymentMethodText.tr.ExNotEmpty Then
                Call New Notlar().NewSave(_id, _siparis.paymentMethodText.tr, Notlar.Tip.TAHSILAT)
            End If
            Call New Notlar().NewSave(_id, If(_siparis.deliveryType = 1, "Getir getirsin", "Mağaza getirsin"), Notlar.Tip.BELGE_NOTU)

            ' Approval is sent after the ticket and notes exist. An exception in the later
            ' printing still makes Kaydet delete the ticket even though the status was already
            ' sent.
            GetirStatus.GetInstance.SetStatusOnaylandi(_siparis.id, _siparis.isScheduled)


            Using yenid = New YenidenHesapla(_id)
                ' Copies all saved notes into the NOTU column; apostrophes are stripped first
                ' because the value is placed inside quotes.
                Dim notStr = Notlar.GetNots(_id).Replace("'", "")
                If notStr.ExNotEmpty Then
                    DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='" & notStr & "' WHERE ID=" & _id, True)
                End If
                PrintFastReport.MutfagaYaz(_id, False, 0)
                PrintFastReport.AdisyonYaz(_id, 0, False, True, False, Kullanici, 0)
            End Using
            Return True
        Catch ex As Exception
            HataYaz.Log(ex, "GetirOtomatikKaydet-SiparisiAl")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns False when the barcode has no stock match or the line cannot be created. Options
    ''' tied to a product become separate lines through recursion; options without a product become
    ''' priced extras on this line.
    ''' </summary>
    Private Function AddItem(barkod As String, miktar As Decimal, fiyat As Decimal, optionCategories As List(Of OptionCategory), tanimsizAd As String, urunNotu As String) As Boolean
        ' Looks up the stock by barcode on the default price list, with Sureden off.
        Dim stokAra As StokArama = DataDapper.GetValue(Of StokArama)(New StokAramaParametter(PosStokArama, barkod) With {.Sureden = False, .FiyatId = VarsayilanFiyatId}.ToString(), True, 5, "LOCAL")

        If IsNothing(stokAra) Then
            Return False
        End If
        If Not IsNothing(stokAra) Then
            If tanimsizAd.ExNotEmpty Then
                ' A fallback product keeps the generic stock but shows the platform's product
                ' name.
                stokAra.Ad = tanimsizAd
            End If

            Dim satir As New SatirClas
            If satir.Yeni(stokAra, miktar, _id, fiyat, 1, 1, Nothing, True, Nothing, 1, 0, "", Nothing, _cari.Carii) Then
                If urunNotu.ExNotEmpty Then
                    Dim ek As New UrunEki With {.Ind = 0, .Ad = urunNotu, .Fiyat = 0}
                    satir.Urunekleri.Add(ek)
                End If
                If Not IsNothing(optionCategories) Then
                    For Each category As OptionCategory In optionCategories
                        For Each opt As OptionX In category.options
                            If opt.product.ExEmpty() Then

                                ' A text-only option is kept as an extra on the parent line with
                                ' its own price, for example "Ketçap" at 2.50.
                                Dim ek As New UrunEki With {.Ind = 0, .Ad = opt.name.tr, .Fiyat = opt.price}
                                satir.Urunekleri.Add(ek)
                            Else
                                ' The sub-product line is added with the parent's quantity and
                                ' note. It is saved before this parent line, because KaydetSatir
                                ' runs only after the loop.
                                If Not AddItem(opt.Barkod, miktar, opt.price, opt.optionCategories, opt.TanimsizUrunAd, urunNotu) Then Return False
                            End If
                        Next
                    Next
                End If
                ' The line is saved again after its extras are collected, and is then tracked for
                ' rollback.
                satir.KaydetSatir(Nothing)
                _satirlar.Add(satir)
            Else
                Return False
            End If
        Else
            Return False
        End If
        Return True
    End Function
    Private Function GetBarkodGetir(productId As String) As String
        ' Asks the local product mapping procedure for the barcode matched to a Getir product id;
        ' quotes in the id are doubled.
        Return DataDapper.GetValue(Of String)("EXEC Getir_Products_S @YSID='" & Replace(productId, "'", "''") & "'", True, 600, "LOCAL")
    End Function
    ''' <summary>
    ''' Sets Barkod, and for unmatched items TanimsizAd, on the order's own product and option
    ''' objects. It returns Nothing as soon as any item has no match and no fallback barcode is
    ''' configured.
    ''' </summary>
    Private Function GetUrunler() As List(Of Product)
        Dim yeonUrunler = New List(Of Product)
        For Each urun As Product In _siparis.products
            Dim barkod As String = GetBarkodGetir(urun.product)
            If barkod.ExNotEmpty() Then
                urun.Barkod = barkod
                yeonUrunler.Add(urun)
            Else
                If TanimsizUrunBarkodu.ExNotEmpty Then
                    urun.Barkod = TanimsizUrunBarkodu
                    ' With no mapping, the fallback barcode is used and the Getir name is kept
                    ' with a "{Tanımsız} " prefix so staff can see it.
                    urun.TanimsizUrunAd = "{Tanımsız} " + urun.name.tr
                    yeonUrunler.Add(urun)
                Else
                    Return Nothing
                End If
            End If
            For Each optionK As OptionCategory In urun.optionCategories
                For Each inOpt As OptionX In optionK.options
                    ' Options with no product id need no barcode; AddItem turns them into text
                    ' extras.
                    If inOpt.product.ExNotEmpty Then
                        Dim barIn As String = GetBarkodGetir(inOpt.product)
                        If barIn.ExNotEmpty Then
                            inOpt.Barkod = barIn
                        Else
                            If TanimsizUrunBarkodu.ExNotEmpty Then
                                inOpt.Barkod = TanimsizUrunBarkodu
                                inOpt.TanimsizUrunAd = "{Tanımsız} " + inOpt.name.tr
                            Else
                                Return Nothing
                            End If
                        End If
                    End If
                Next
            Next
        Next
        Return yeonUrunler
    End Function
End Class
