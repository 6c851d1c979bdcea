Imports Entegrasyon
Imports Extensions

''' <summary>
''' Saves an integration order as a local POS_GECICI record. Kaydet builds the header row, and
''' SiparisiAl saves it, adds one line per product through AddItem, writes notes, accepts the order
''' and prints. When saving fails, Kaydet deletes whatever was already saved.
''' </summary>
Public Class OtomatiKayit
    Implements IDisposable

    Private ReadOnly _cari As GetOrSaveCari
    Private ReadOnly _order As EntSiparis
    Private ReadOnly _iEntagrasyon As IEntegrasyon
    ''' <summary>
    ''' Id of the saved header. It stays 0 until the data layer save succeeds, so Kaydet uses it to
    ''' decide whether anything must be rolled back.
    ''' </summary>
    Private _id As Long = 0L
    ''' <summary>
    ''' Every line saved by AddItem, bundled lines included, is kept here so a failed order can
    ''' delete them.
    ''' </summary>
    Private ReadOnly _satirlar As New List(Of SatirClas)

    Public Sub New(ByVal siparis As EntSiparis,
                   ByVal ientagrasyon As IEntegrasyon)
        _cari = New GetOrSaveCari(siparis)
        _order = siparis
        _iEntagrasyon = ientagrasyon
    End Sub

    Private _disposed As Boolean = False

    ''' <summary>
    ''' Returns the new record id, or 0 when saving failed. kabulDakikasi goes on to the acceptance
    ''' call, yaz controls printing, and sesver controls the sound on success.
    ''' </summary>
    Public Function Kaydet(Optional ByVal kabulDakikasi As Integer = 30, Optional ByVal yaz As Boolean = True, Optional sesver As Boolean = True) As Long
        Dim ind = _order.Iskonto
        ' Derives a percentage discount from the discount amount, treating Toplam as the total
        ' after discount: Toplam 90 and Iskonto 10 give 100 - 9000 / 100 = 10.
        If ind > 0 Then _cari.Carii.SetGeciciIskonto(100 - (_order.Toplam * 100 / (_order.Toplam + ind)))
        Dim masaId = 0L

        If Not IsNothing(_order.MasaInfo) Then masaId = _order.MasaInfo.Id
        ' Header row for the temporary sale. GECICI_ISKONTO is read after the discount call above,
        ' and TARIH is written with millisecond precision.
        Dim ht As New Hashtable From {
            {"ID", 0},
            {"LOKASYON", Lokasyon},
            {"CARI", _cari.Carii.Id},
            {"MASA", masaId},
            {"CARI_ADRES", _cari.Carii.CariAdresId},
            {"E_FATURA_GIDIS_KODU_GECICI", Guid.NewGuid().ToString},
            {"ENT_ID", _order.Id},
            {"ENT_DELIVERY_TYPE", _order.DeliveryType},
            {"ENT_ORDER_KOD", _order.Kod},
            {"CARI_INDIRIM_TOPLAMI", ind},
            {"GECICI_ISKONTO", _cari.Carii.GeciciIskonto},
            {"CARI_CLIENT_ID", _cari.Carii.ClientId},
            {"ADRES_CLIENT_ID", _cari.Carii.ClientAdresId},
            {"PERSONEL", Kullanici},
            {"TARIH", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
            {"PC_ID", PcId},
            {"GECICI_GIDER_PUSULASIMI", 0},
            {"POS_PAKET_DURUMU", 1},
            {"TABLO", "POS_GECICI"},
            {"POS_SIPARIS_TIPI", 3},
            {"ENT_TYPE", _order.EntragrasyonFirma.ExEnumInt(Of EntFirma)()},
            {"ENT_FIRMA_ID", _order.EntagrasyonFirmaId},
            {"PAKET_TELEFON", _order.OrderPhone},
            {"MUSTERI_AD", _order.MusteriAd},
            {"VERGI_NUMARASI", _order.MusteriVergiNumarasi},
            {"VERGI_DAIRESI", _order.MusteriVergiDairesi},
            {"EMAIL", _order.MusteriEmail},
            {"ADRES", _order.MusteriAdres},
            {"ORDER_KOD", _order.OnayKodu},
            {"IS", "S"}
        }
        Dim valueArray As New ArrayList From {ht}
        If Not SiparisiAl(valueArray, kabulDakikasi, yaz) Then
            ' On failure nothing persists: if the header was already saved, its lines are deleted
            ' first, then its notes, then the header itself, and 0 is returned.
            If _id > 0 Then
                For Each satir In _satirlar
                    satir.Sil(New DeleteInfo(_iEntagrasyon.EntInfo.Firma & " otomatik alınamadı", "OtomatikKaydet.Kaydet") With {.Yaz = False})
                Next
                DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & _id, True)
                DblLocal.SaveRow("DELETE FROM POS_GECICI WHERE ID=" & _id, True)
            End If
            Return 0
        Else
            ' The firm's alert sound plays only after a successful save.
            If sesver Then SesVerEnt.GetInstance.SesVerEntegrasyon(_iEntagrasyon.EntInfo.Firma)
            Return _id
        End If
    End Function

    ''' <summary>
    ''' Returns False without saving anything when the customer is missing or is the default
    ''' customer, or when the order has no products. Any exception is logged and also yields False.
    ''' </summary>
    Private Function SiparisiAl(ByVal valueArray As ArrayList, ByVal kabulDakikasi As Integer, Optional ByVal yaz As Boolean = True) As Boolean
        Try
            If IsNothing(_cari.Carii) OrElse _cari.Carii.Id = VarsayilanCari Then Return False
            If IsNothing(_order.Products) OrElse _order.Products.Count = 0 Then Return False
            Using ld = New LocalDataLayer()
                ' The procedure entry is registered before Save, and GunNoGunlukVerilir chooses
                ' which procedure name it carries.
                ld.AddProcedure(New Hashtable From {
                    {"ID", "FOREGEN_KEY"},
                    {"PROCEDURE", If(GunNoGunlukVerilir, "POS_GUN_NO_VER_GUN", "POS_GUN_NO_VER")},
                    {"PC_ID", PcId},
                    {"LOKASYON", Lokasyon}
                    })
                ld.Save(valueArray, "ENT_OTOMATIK", Nothing)
                ' The header id comes from the save status. From here on, a False return leaves
                ' rows behind that Kaydet deletes.
                If ld.KayitDurumu.Hatavarmi Then Return False
                _id = ld.KayitDurumu.Id
                For Each prd In _order.Products
                    ' A single product without a barcode aborts the whole order, even after
                    ' earlier products were saved.
                    If prd.Barkod.ExEmpty Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Ürün eşleştirmesi Ve Tanımsız ürün kaydı yok !", _iEntagrasyon.EntInfo.Name, False, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Return False
                    End If
                    If Not AddItem(prd) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Ürün eşleştirmesi yok Veya Tanımsız ürün kaydı yok VEYA Ürün fiyatı 0 !", _iEntagrasyon.EntInfo.Name, False, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Return False
                    End If
                Next
            End Using
            Dim nnotlar As String = String.Empty
            If _order.Iskonto > 0 Then nnotlar = "İnd : " & _order.Iskonto.ToString("N2")
            Dim plasticNot = If(_order.CatalBicakGondermek, "Plastik çatal bıçak pecete gönderme", "")
            Dim nNotToplamlar = "Tutar : " & _order.Toplam.ToString("N2")
            Dim zile = If(_order.ZileBasma, "Zile basma", "")
            Dim teslimi = If(_order.Teslimat.ExNotEmpty, _order.Teslimat, "")
            ' Joins the total, discount, order note, cutlery and doorbell texts. For example,
            ' Toplam 120 and Iskonto 10 give "Tutar : 120.00 İnd : 10.00" in a culture with a dot
            ' decimal separator. Empty parts leave extra spaces that a single double-space pass
            ' and Trim reduce. Single quotes are removed because notes later go into a quoted SQL
            ' literal.
            Dim notlar = (nNotToplamlar & " " & nnotlar & " " & _order.Notu & " " & plasticNot & " " & zile).Replace("  ", " ").Replace("'", "").Trim
            ' The combined note is typed by integration firm. Delivery time, payment type and
            ' delivery type each become a separate note of their own type.
            If notlar.ExNotEmpty Then Call New Notlar().NewSave(_id, notlar, GetEntType())
            If teslimi.ToString.ExNotEmpty Then Call New Notlar().NewSave(_id, teslimi.ToString, Notlar.Tip.TESLIM)
            ' A non-empty Teslimat marks the record as scheduled for later delivery.
            If _order.Teslimat.ExNotEmpty Then DblLocal.SaveRow("UPDATE POS_GECICI SET ENT_ILERI_TARIHLI=1 WHERE ID=" & _id, True)
            If _order.TahsilatTuru.ExNotEmpty Then Call New Notlar().NewSave(_id, _order.TahsilatTuru, Notlar.Tip.TAHSILAT)
            If _order.DeliveryType.ExNotEmpty Then Call New Notlar().NewSave(_id, _order.DeliveryType, Notlar.Tip.BELGE_NOTU)
            ' Acceptance is sent only after the header, lines and notes are saved. It receives the
            ' minutes, the scheduled flag and the order code.
            ManageEntegrasyon.GetInstance.Kabul(_iEntagrasyon.EntInfo.Id, _order.Id, kabulDakikasi, _order.Teslimat.ExNotEmpty, _order.Kod)
            ' Errors from here on are logged, but the method still returns True. An already
            ' accepted order is therefore not rolled back when recalculation or printing fails.
            Try
                Using ykd As New YenidenHesapla(_id)
                    ' All saved notes of the record are copied into the header NOTU column, again
                    ' with single quotes stripped.
                    Dim snot = Notlar.GetNots(_id).Replace("'", "")
                    If snot.ExNotEmpty Then DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='" & snot & "' WHERE ID=" & _id, True)
                    If yaz Then
                        PrintFastReport.MutfagaYaz(_id, False, 0)
                        PrintFastReport.AdisyonYaz(_id, 0, False, True, False, Kullanici, 0)
                        PrintFastReport.MobilPosaGonder(ykd)
                    End If
                End Using
            Catch ex As Exception
                HataYaz.Log(ex, "OtomatikKaydet-SiparisiAl")
            End Try
            Return True
        Catch ex As Exception
            HataYaz.Log(ex, "OtomatikKaydet-SiparisiAl")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Maps the integration firm to a note type. YEMEK_SEPETI and YEMEK share one type, and any
    ''' unlisted firm falls back to GETIR.
    ''' </summary>
    Private Function GetEntType() As Notlar.Tip
        Select Case _iEntagrasyon.EntInfo.Firma
            Case EntFirma.GETIR
                Return Notlar.Tip.GETIR
            Case EntFirma.TRENDYOL
                Return Notlar.Tip.TRENDYOL
            Case EntFirma.YEMEK_SEPETI
                Return Notlar.Tip.YEMEK_SEPETI_NOTU
            Case EntFirma.YEMEK
                Return Notlar.Tip.YEMEK_SEPETI_NOTU
            Case EntFirma.MIGROS
                Return Notlar.Tip.MIGROS
            Case Else
                Return Notlar.Tip.GETIR
        End Select
    End Function

    ''' <summary>
    ''' Adds one saved line for a product. It looks the stock up by barcode at the default price
    ''' list, applies the discount and name from the order, attaches the note and bundled items,
    ''' then saves the line and records it. It returns False when the stock is missing or the line
    ''' cannot be created.
    ''' </summary>
    Private Function AddItem(ByVal urun As EntUrun) As Boolean

        Dim param = New StokAramaParametter(PosStokArama, urun.Barkod) With {
            .Sureden = False,
            .FiyatId = VarsayilanFiyatId
        }

        Dim stok = DataDapper.GetValue(Of StokArama)(param.ToString())
        If IsNothing(stok) Then
            HataYaz.Log("OtomatikKaydet.AddItem.StokBulunamadı :", param.ToString)
            Return False
        End If
        ' Discounts from the stock lookup are cleared first. A percentage wins over an amount, so
        ' when both are set only the percentage applies.
        stok.Iskonto = 0
        stok.IskontoTutar = 0
        If urun.IskontoOran > 0 Then
            stok.Iskonto = urun.IskontoOran.ExToString
        ElseIf urun.IskontoTutar > 0 Then
            stok.IskontoTutar = urun.IskontoTutar
        End If
        If urun.Ad.ExNotEmpty Then stok.Ad = urun.Ad
        Dim str = New SatirClas()
        If Not str.Yeni(stok, urun.Miktar, _id, urun.Fiyat, fiyatSifirOlabilir:=urun.FiyatSifirOlabilir, cari:=_cari.Carii) Then Return False
        If urun.Note.ExNotEmpty Then
            ' The product note travels as a zero-priced extra on the line.
            Dim ue = New UrunEki With {
               .Ind = 0,
               .Ad = urun.Note,
               .Fiyat = 0
                                      }
            str.Urunekleri.Add(ue)
        End If
        AddBirlikteSatilan(urun.BirlikteSatilanlar, str)
        If urun.BirlikteSatilanlarCikarilacaklar.ExNotEmptyList Then
            ' A zero-priced marker extra is added before the removal list, separating it from the
            ' added items.
            Dim ue = New UrunEki With {
               .Ind = 0,
               .Ad = "Ç I K A R I L A C A K ",
               .Fiyat = 0
                                       }
            str.Urunekleri.Add(ue)

            AddBirlikteSatilan(urun.BirlikteSatilanlarCikarilacaklar, str)
        End If
        ' Lines whose name starts with ~ are flagged as already written before saving.
        If str.Ad.StartsWith("~") Then str.Yazildi = True
        str.KaydetSatir()
        _satirlar.Add(str)
        Return True
    End Function

    ''' <summary>
    ''' Items without a barcode become extras with their own price. Items with a barcode become
    ''' separate lines through AddItem, with the parent's quantity and no discount, and they are
    ''' saved before the parent line. A failed nested item throws, and SiparisiAl's outer handler
    ''' turns this into False and a rollback.
    ''' </summary>
    Private Sub AddBirlikteSatilan(ByVal birlikteSatilanlar As List(Of EntUrun), ByVal str As SatirClas)
        If Not birlikteSatilanlar.ExNotEmptyList Then Exit Sub
        For Each ent In birlikteSatilanlar
            If ent.Barkod.ExEmpty Then
                Dim ue = New UrunEki With {
                   .Ind = 0,
                   .Ad = ent.Ad,
                   .Fiyat = ent.Fiyat
                                           }
                str.Urunekleri.Add(ue)
            Else
                ' These assignments change the order's own product objects.
                ent.Miktar = str.Miktar
                ent.IskontoOran = 0
                ent.IskontoTutar = 0
                If Not AddItem(ent) Then Throw New InvalidOperationException("Birlikte satılan ürün eklenemedi : " & ent.Barkod)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Dispose only sets _disposed, and no resource is released. Repeated calls do nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Me._disposed Then Exit Sub
        Me._disposed = True
    End Sub
End Class
