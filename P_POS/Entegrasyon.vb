Imports Entegrasyon
Imports Extensions
Imports System.Configuration

''' <summary>
''' Saves one incoming platform order as a local POS record through Kaydet, keeping the new header
''' id and every saved line so that a failed save can be undone. Each instance handles exactly one
''' order.
''' </summary>
Public Class OtomatiKayit
    Implements IDisposable
    Private ReadOnly _cari As GetOrSaveCari
    Private ReadOnly _order As EntSiparis
    Private ReadOnly _iEntagrasyon As IEntegrasyon
    ''' <summary>
    ''' The acceptance time from the "ent_kabul_dakikasi" setting. It stays 0 when the setting is
    ''' empty, and it becomes 30 when reading the setting throws.
    ''' </summary>
    Private appSettingKabulDakikasi As Integer
    ''' <summary>
    ''' The id of the saved POS_GECICI header. It stays 0 until the header insert succeeds, and
    ''' Kaydet uses a value above 0 to decide whether anything must be deleted.
    ''' </summary>
    Private _id As Long = 0
    ''' <summary>
    ''' Every line saved by AddItem, including bundled sub-lines, kept so that Kaydet can delete
    ''' them if a later step fails.
    ''' </summary>
    Private ReadOnly _satirlar As New List(Of SatirClas)
    Private _disposed As Boolean = False

    ''' <summary>
    ''' Copies the customer name, address and formatted phone onto the order, because the header row
    ''' in Kaydet reads them from the order rather than from the customer.
    ''' </summary>
    Sub New(siparis As EntSiparis, ientagrasyon As IEntegrasyon)
        _cari = New GetOrSaveCari(siparis)
        _order = siparis
        _order.MusteriAd = siparis.Custemer.CustomerName
        _order.MusteriAdres = siparis.Custemer.Adres
        _order.OrderPhone = PhoneFormat(_order.Custemer.CustomerPhone)
        _iEntagrasyon = ientagrasyon
        Try
            ' AppSettings returns Nothing for a missing key, so ToString throws here and the catch
            ' applies the default of 30.
            Dim appsetCocuk As String = ConfigurationManager.AppSettings("ent_kabul_dakikasi").ToString()
            If appsetCocuk.ExNotEmpty Then
                appSettingKabulDakikasi = Sabitler.CInt_(appsetCocuk, 0)
            End If
        Catch ex As Exception
            appSettingKabulDakikasi = 30
        End Try

    End Sub


    ''' <summary>
    ''' Returns the new header id, or 0 on failure. A negative kabulDakikasi uses the configured
    ''' value, and a resulting 0 becomes 30. For example, the default -30 with the setting "0" gives
    ''' 30 minutes. yaz controls printing and sesver controls the sound.
    ''' </summary>
    Public Function Kaydet(Optional kabulDakikasi As Integer = -30, Optional yaz As Boolean = True, Optional sesver As Boolean = True) As Long
        If kabulDakikasi < 0 Then
            kabulDakikasi = appSettingKabulDakikasi
        End If
        If kabulDakikasi = 0 Then
            kabulDakikasi = 30
        End If
        ' When a discount exists, it is turned into a percentage of the pre-discount amount, with
        ' Toplam taken as the amount after discount. For example, Toplam 80 and Iskonto 20 give
        ' 100 - 8000/100 = 20.
        Dim indirimtoplam As Decimal = _order.Iskonto
        If indirimtoplam > 0 Then
            _cari.Carii.SetGeciciIskonto(100 - ((_order.Toplam * 100) / (_order.Toplam + indirimtoplam)))
        End If
        Dim masaId As Long = 0
        If Not IsNothing(_order.MasaInfo) Then masaId = _order.MasaInfo.Id
        ' A single header row for POS_GECICI. ID 0 together with the procedure added in SiparisiAl
        ' lets the data layer assign the id and the day number.
        Dim row1 As New Hashtable From {
            {"ID", 0},
            {"LOKASYON", Sabitler.Lokasyon},
            {"CARI", _cari.Carii.Id},
            {"MASA", masaId},
            {"CARI_ADRES", _cari.Carii.CariAdresId},
            {"E_FATURA_GIDIS_KODU_GECICI", Guid.NewGuid().ToString()},
            {"ENT_ID", _order.Id},
            {"ENT_DELIVERY_TYPE", _order.DeliveryType},
            {"ENT_ORDER_KOD", _order.Kod},
            {"CARI_INDIRIM_TOPLAMI", indirimtoplam},
            {"GECICI_ISKONTO", _cari.Carii.GeciciIskonto},
            {"CARI_CLIENT_ID", _cari.Carii.ClientId},
            {"ADRES_CLIENT_ID", _cari.Carii.ClientAdresId},
            {"PERSONEL", Sabitler.Kullanici},
            {"TARIH", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
            {"PC_ID", Sabitler.PcId},
            {"GECICI_GIDER_PUSULASIMI", 0},
            {"POS_PAKET_DURUMU", 1},
            {"TABLO", "POS_GECICI"},
            {"POS_SIPARIS_TIPI", 3},
            {"ENT_TYPE", _order.EntragrasyonFirma.ExEnumInt},
            {"ENT_FIRMA_ID", _order.EntagrasyonFirmaId},
            {"PAKET_TELEFON", _order.OrderPhone},
            {"MUSTERI_AD", _order.MusteriAd},
            {"VERGI_NUMARASI", _order.MusteriVergiNumarasi},
            {"VERGI_DAIRESI", _order.MusteriVergiDairesi},
            {"EMAIL", _order.MusteriEmail},
            {"ADRES", _order.MusteriAdres},
            {"ENT_ENLEM", _order.Custemer.Latitude},
            {"ENT_BOYLAM", _order.Custemer.Longitude},
            {"ORDER_KOD", _order.OnayKodu},
            {"IS", "S"}}

        Dim valueArray As New ArrayList From {
            row1
            }

        If Not SiparisiAl(valueArray, kabulDakikasi, yaz) Then
            ' Rollback deletes the saved lines first, then the notes, then the header, so nothing
            ' saved for this order remains. The header and notes are deleted only when the header
            ' insert had succeeded.
            If _id > 0 Then
                For Each satir As SatirClas In _satirlar
                    satir.Sil(New DeleteInfo(CStr(_iEntagrasyon.EntInfo.Firma) & " otomatik alınamadı", "OtomatikKaydet.Kaydet") With {.Yaz = False})
                Next
                Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & _id, True)
                Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI WHERE ID=" & _id, True)
            End If
            Return 0
        End If
        ' The platform sound plays only after a fully successful save.
        If sesver Then
            SesVerEnt.GetInstance.SesVerEntegrasyon(_iEntagrasyon.EntInfo.Firma)
        End If
        Return _id
    End Function


    ''' <summary>
    ''' Keeps the digits, takes the last 10, and left-pads a shorter number with "1". For example,
    ''' "0532 123 45 67" gives 5321234567, shown as (532)123-4567, and "12345" gives 1111112345. An
    ''' empty phone yields "".
    ''' </summary>
    Private Function PhoneFormat(phone As String) As String
        If phone.ExNotEmpty Then
            Return Sabitler.Clng_(Right(TrimRakam(phone), 10).PadLeft(10, "1"c), 0).ToString("(###)###-####")
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Builds a string from the characters that IsNumeric accepts one at a time, dropping spaces,
    ''' brackets and similar characters.
    ''' </summary>
    Function TrimRakam(gelen As String) As String
        On Error Resume Next
        Dim yaz As New Text.StringBuilder
        gelen = gelen.Trim

        For Each item As String In gelen.ToArray
            If IsNumeric(item) Then yaz.Append(item)
        Next

        Return yaz.ToString
    End Function

    ''' <summary>
    ''' Performs the whole save, tagging and printing. Any False or exception before the platform
    ''' acceptance makes Kaydet roll back
    ''' using _id and _satirlar, so _id must be set before any line or note is written.
    ''' </summary>
    Private Function SiparisiAl(valueArray As ArrayList, kabulDakikasi As Integer, Optional yaz As Boolean = True) As Boolean
        Try
            ' Orders without a resolved customer, or those that resolved to the default customer,
            ' are refused before anything is written.
            If IsNothing(_cari.Carii) OrElse _cari.Carii.Id = Sabitler.VarsayilanCari Then
                Return False
            End If

            If IsNothing(_order.Products) OrElse _order.Products.Count = 0 Then
                Return False
            End If

            Using gw As New LocalDataLayer
                ' Registers the day-number procedure with the header save. GunNoGunlukVerilir
                ' chooses between the two numbering procedures.
                gw.AddProcedure(New Hashtable From {
                                {"ID", "FOREGEN_KEY"},
                                {"PROCEDURE", If(Sabitler.GunNoGunlukVerilir, "POS_GUN_NO_VER_GUN", "POS_GUN_NO_VER")},
                                {"PC_ID", Sabitler.PcId},
                                {"LOKASYON", Sabitler.Lokasyon}
                                })
                gw.Save(valueArray, "ENT_OTOMATIK", Nothing)
                If gw.KayitDurumu.Hatavarmi Then
                    Return False
                End If
                ' Set immediately after the header insert so that every later failure can be
                ' rolled back.
                _id = gw.KayitDurumu.Id
                For Each urn As EntUrun In _order.Products
                    ' A product without a barcode cannot be matched to stock, so the whole order
                    ' fails rather than being saved partially.
                    If urn.Barkod.ExEmpty Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Ürün eşleştirmesi Ve Tanımsız ürün kaydı yok !", _iEntagrasyon.EntInfo.Name, False, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Return False
                    End If

                    If Not AddItem(urn) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Ürün eşleştirmesi yok Veya Tanımsız ürün kaydı yok VEYA Ürün fiyatı 0 !", _iEntagrasyon.EntInfo.Name, False, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Return False
                    End If
                Next
                ' The delivery fee becomes a quantity-1 line on the configured stock barcode. This
                ' happens only when both the fee and the barcode exist, and the line is allowed to
                ' have a zero price.
                If _order.TasimaUcreti > 0 AndAlso Sabitler.BurdanbiTasimaStokBarkod.ExNotEmpty Then
                    Dim tasimaurun As New EntUrun With {.Id = Sabitler.BurdanbiTasimaStokBarkod, .Ad = "Taşıma ücreti", .Barkod = Sabitler.BurdanbiTasimaStokBarkod, .Fiyat = _order.TasimaUcreti, .Miktar = 1, .FiyatSifirOlabilir = True}

                    If Not AddItem(tasimaurun) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Taşıma ücreti Ürünü Eklenemedi !", _iEntagrasyon.EntInfo.Name, False, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Return False
                    End If
                End If
            End Using

            Dim indirimodeme As String = String.Empty
            ' Text fragments for the combined note. The discount and the platform-covered amount
            ' are formatted with N2.
            If _order.Iskonto > 0 Then indirimodeme = "İnd : " & _order.Iskonto.ToString("N2")
            If _order.PlatformIndirimi > 0 Then indirimodeme &= " Platform karşıladı : " & _order.PlatformIndirimi.ToString("N2")
            Dim catalBicakGonder As String = If(_order.CatalBicakGondermek, "Plastik çatal bıçak pecete gönderme", "")

            Dim toptutar As String = "Tutar : " & _order.Toplam.ToString("N2")
            ' When the customer pays a different positive amount, for example Toplam 100 and
            ' payable 90, the note shows 90 instead of 100.
            If _order.MusterininOdeyecegiToplam > 0 AndAlso _order.MusterininOdeyecegiToplam <> _order.Toplam Then
                toptutar = "Tutar : " & _order.MusterininOdeyecegiToplam.ToString("N2")
            End If

            Dim zilebasmaStr As String = If(_order.ZileBasma, "Zile basma", "")

            ' Empty parts leave runs of spaces. A single Replace pass halves these runs before
            ' Trim. Single quotes are removed because the notes are later written inside a quoted
            ' SQL literal.
            Dim bigNot As String = (toptutar & " " & indirimodeme & " " & _order.Notu & " " & catalBicakGonder & " " & zilebasmaStr).Replace("  ", " ").Replace("'", "").Trim()
            If _order.Teslimat.ExNotEmpty Then Call New Notlar().NewSave(_id, _order.Teslimat, Notlar.Tip.TESLIM)

            ' The note type depends on the platform, as chosen by GetEntType.
            If bigNot.ExNotEmpty Then Call New Notlar().NewSave(_id, bigNot, GetEntType())

            If _order.isScheduled Then
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ENT_ILERI_TARIHLI=1 WHERE ID=" & _id, True)
            End If
            If _order.TahsilatTuru.ExNotEmpty Then Call New Notlar().NewSave(_id, _order.TahsilatTuru, Notlar.Tip.TAHSILAT)

            ' The order is accepted on the platform only after the header, lines and notes have
            ' been saved locally.
            ManageEntegrasyon.GetInstance.Kabul(_iEntagrasyon.EntInfo.Id, _order.Id, kabulDakikasi, _order.Teslimat.ExNotEmpty, _order.Kod)

            ' Recalculates the totals for the saved order. Inside this block, the notes are copied
            ' into NOTU and, when yaz is set, the order is printed and the recalculated result is
            ' sent to the mobile till.
            Try
            Using hesap As New YenidenHesapla(_id, True)
                Dim notlar As String = P_POS.Notlar.GetNots(_id).Replace("'", "")
                If notlar.ExNotEmpty Then Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='" & notlar & "' WHERE ID=" & _id, True)
                If yaz Then
                    ' Kitchen printing is skipped when the PaketServisMutfagaYazilmaz setting is
                    ' on. The bill slip always prints when yaz is set.
                    If Not Sabitler.PaketServisMutfagaYazilmaz Then Sabitler.PrintFastReport.MutfagaYaz(_id, False, 0)
                    Sabitler.PrintFastReport.AdisyonYaz(_id, 0L, False, True, False, Sabitler.Kullanici, 0)
                    MobilKasaManage.Instance.MobilPosaGonder(hesap)
                End If
            End Using
            Catch ex As Exception
                Sabitler.HataYaz.Log(ex, "OtomatikKaydet-SiparisiAl")
            End Try
            Return True
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "OtomatikKaydet-SiparisiAl")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the platform to a note type. Every platform not listed, GETIR included, gets
    ''' Notlar.Tip.GETIR.
    ''' </summary>
    Private Function GetEntType() As Notlar.Tip
        Select Case _iEntagrasyon.EntInfo.Firma
            Case EntFirma.TRENDYOL
                Return Notlar.Tip.TRENDYOL
            Case EntFirma.YemekSepeti
                Return Notlar.Tip.YEMEK_SEPETI_NOTU
            Case EntFirma.DeliveryHero
                Return Notlar.Tip.YEMEK_SEPETI_NOTU
            Case EntFirma.MigrosYemek
                Return Notlar.Tip.MIGROS
            Case Else
                Return Notlar.Tip.GETIR
        End Select
    End Function

    ''' <summary>
    ''' Looks up the product by barcode in local stock, using the location price list or the default
    ''' price list depending on the PosStokAramaLokasyonFiyat setting. It then saves the product as
    ''' a line on _id and records it in _satirlar. It returns False when the stock is not found or
    ''' SatirClas.Yeni rejects the line.
    ''' </summary>
    Private Function AddItem(urun As EntUrun) As Boolean
        Dim param As New StokAramaParametter(Sabitler.PosStokArama, urun.Barkod) With {
            .Sureden = False,
            .FiyatId = If(Sabitler.PosStokAramaLokasyonFiyat, Sabitler.KullaniciFiyatId, Sabitler.VarsayilanFiyatId)
        }
        Dim st As StokArama = DataDapper.GetValue(Of StokArama)(param.ToString, False, 120, "LOCAL")
        If IsNothing(st) Then
            Sabitler.HataYaz.Log("OtomatikKaydet.AddItem.StokBulunamadı :", param.ToString)
            Return False
        End If

        ' Clears the stock's own discount so that only the platform discount applies. A percentage
        ' discount takes precedence over an amount discount.
        st.Iskonto = 0 'yeniden hesapla kullanılacak
        st.IskontoTutar = 0
        If urun.IskontoOran > 0 Then
            st.Iskonto = urun.IskontoOran.ExToString 'yeniden hesapla kullanılacak
        ElseIf urun.IskontoTutar > 0 Then
            st.IskontoTutar = urun.IskontoTutar
        End If

        ' The platform's product name replaces the stock name when one is given.
        If urun.Ad.ExNotEmpty Then st.Ad = urun.Ad

        Dim str As New SatirClas
        If str.Yeni(st, urun.Miktar, _id, urun.Fiyat, 1, 1, Nothing, urun.FiyatSifirOlabilir, 1, 0, "", Nothing, _cari.Carii) Then
            ' The product note is attached as a zero-priced extra.
            If urun.Note.ExNotEmpty Then
                Dim ue As New UrunEki With {.Ind = 0, .Ad = urun.Note, .Fiyat = 0}
                str.Urunekleri.Add(ue)
            End If

            ' Bundled items are attached here. Those with a barcode are saved as their own lines
            ' before this parent line is saved.
            AddBirlikteSatilan(urun.BirlikteSatilanlar, str)
            If urun.BirlikteSatilanlarCikarilacaklar.ExNotEmptyList Then
                ' A marker extra separates the items to be removed from the added ones that
                ' precede it.
                Dim ue As New UrunEki With {.Ind = 0, .Ad = "Ç I K A R I L A C A K ", .Fiyat = 0}
                str.Urunekleri.Add(ue)
                AddBirlikteSatilan(urun.BirlikteSatilanlarCikarilacaklar, str)
            End If

            ' Lines whose names start with "~", which AddBirlikteSatilan produces when
            ' KendiYazicisi is empty, are flagged as already printed.
            If str.Ad.StartsWith("~") Then str.Yazildi = True
            str.TutarHesapla()
            str.KaydetSatir(Nothing)
            _satirlar.Add(str)
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Every bundled item appears as an extra on the parent line with its own price. An item with a
    ''' barcode is also saved as a separate zero-priced line with the parent's quantity and no
    ''' discount. This changes the caller's EntUrun objects.
    ''' </summary>
    Private Sub AddBirlikteSatilan(birlikteSatilanlar As List(Of EntUrun), str As SatirClas)
        If birlikteSatilanlar.ExNotEmptyList Then
            For Each bsatilan As EntUrun In birlikteSatilanlar
                If bsatilan.Barkod.ExEmpty Then
                    Dim ue As New UrunEki With {.Ind = 0, .Ad = bsatilan.Ad, .Fiyat = bsatilan.Fiyat}
                    str.Urunekleri.Add(ue)
                Else
                    Dim ue As New UrunEki With {.Ind = 0, .Ad = bsatilan.Ad, .Fiyat = bsatilan.Fiyat}
                    str.Urunekleri.Add(ue)
                    If Sabitler.KendiYazicisi.ExEmpty Then bsatilan.Ad = "~" & bsatilan.Ad
                    bsatilan.Miktar = str.Miktar
                    bsatilan.IskontoOran = 0
                    bsatilan.IskontoTutar = 0
                    bsatilan.Fiyat = 0
                    ' The result is not checked, so a bundled item that cannot be saved does not
                    ' fail the order.
                    AddItem(bsatilan)
                End If
            Next
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only records that disposal happened. Repeated calls return early.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If _disposed Then
            Return
        End If
        _disposed = True

    End Sub
End Class

''' <summary>
''' Holds the data for a platform response, including the order ids, the cancel data, the acceptance
''' minutes (default 30) and DenemeSayisi (default 2).
''' </summary>
Class BasarisizCevap
    Public entId As Long
    Public siparisId As String
    Public CancelDto As CancelDto
    Public MesssageId As String
    Public IleriZamanli As Boolean
    Public PaketciId As Long
    Public KabulDakikasi As Integer = 30
    Public Entagrasyon As IEntegrasyon
    Public DenemeSayisi As Integer = 2
    ''' <summary>
    ''' Set by each subclass constructor: KabulEdildi 0, YolaCikti and KuryeCagir 1, TeslimEdildi 2,
    ''' RedEdildi 3, IptalEdildi 4.
    ''' </summary>
    Public Sira As Integer

    Sub New(Entagrasyon As IEntegrasyon)
        Me.Entagrasyon = Entagrasyon
    End Sub

End Class

''' <summary>
''' Differs from the base class only in setting Sira to 0.
''' </summary>
Class KabulEdildi
    Inherits BasarisizCevap

    Sub New(Entagrasyon As IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 0
    End Sub
End Class

''' <summary>
''' Sets Sira to 1, the same value that KuryeCagir uses.
''' </summary>
Class YolaCikti
    Inherits BasarisizCevap

    Sub New(Entagrasyon As IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 1
    End Sub
End Class

''' <summary>
''' Sets Sira to 2.
''' </summary>
Class TeslimEdildi
    Inherits BasarisizCevap

    Sub New(Entagrasyon As IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 2
    End Sub
End Class

''' <summary>
''' Sets Sira to 1, which gives it the same Sira as YolaCikti.
''' </summary>
Class KuryeCagir
    Inherits BasarisizCevap

    Sub New(Entagrasyon As IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 1
    End Sub
End Class

''' <summary>
''' Sets Sira to 3.
''' </summary>
Class RedEdildi
    Inherits BasarisizCevap

    Sub New(Entagrasyon As IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 3
    End Sub
End Class

''' <summary>
''' Sets Sira to 4.
''' </summary>
Class IptalEdildi
    Inherits BasarisizCevap

    Sub New(Entagrasyon As IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 4
    End Sub
End Class

''' <summary>
''' A single shared instance plays sounds from the "sesler" folder next to the executable.
''' </summary>
Public Class SesVerEnt
    ''' <summary>
    ''' Caches one SoundPlayer for each resolved file path, so each file is loaded only once.
    ''' </summary>
    Private sounders As Dictionary(Of String, System.Media.SoundPlayer)
    ''' <summary>
    ''' Lazy(Of T) creates the instance on first use, and only once, even when several threads call
    ''' at the same time.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of SesVerEnt)(Function() New SesVerEnt)
    Public Shared ReadOnly Property GetInstance As SesVerEnt
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        sounders = New Dictionary(Of String, System.Media.SoundPlayer)
    End Sub

    ''' <summary>
    ''' Picks the sound file for the platform. A platform not listed plays nothing and does not
    ''' beep.
    ''' </summary>
    Public Sub SesVerEntegrasyon(firma As Entegrasyon.EntFirma)
        Select Case firma
            Case Entegrasyon.EntFirma.TRENDYOL
                SesVer("tredyol.wav")
            Case Entegrasyon.EntFirma.DeliveryHero, Entegrasyon.EntFirma.YemekSepeti
                SesVer("ys.wav")
            Case Entegrasyon.EntFirma.GETIR
                SesVer("ys.wav")
            Case Entegrasyon.EntFirma.MigrosYemek
                SesVer("my.wav")
        End Select

    End Sub

    ''' <summary>
    ''' An empty name resolves to Not.wav. A named file that is missing falls back to ding.wav. When
    ''' neither exists, the result is "".
    ''' </summary>
    Private Function _getFilePath(dosya As String) As String
        If dosya.ExEmpty Then
            If IO.File.Exists(Application.StartupPath + "\sesler\Not.wav") Then Return Application.StartupPath + "\sesler\Not.wav" Else Return String.Empty
        Else

            If IO.File.Exists(Application.StartupPath + "\sesler\" & dosya) Then Return Application.StartupPath + "\sesler\" & dosya Else If IO.File.Exists(Application.StartupPath + "\sesler\ding.wav") Then Return Application.StartupPath + "\sesler\ding.wav" Else Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Unlike SesVer, this method stays silent when sound is disabled or barkod.wav is missing.
    ''' </summary>
    Public Sub SesverBarkodOkundu()
        If Sabitler.SesVerebilirmi Then
            Dim sespath As String = _barkodVaw()
            If System.IO.File.Exists(sespath) Then
                Dim player As System.Media.SoundPlayer
                If sounders.ContainsKey(sespath) Then
                    player = sounders.Item(sespath)
                Else
                    player = New System.Media.SoundPlayer(sespath) 'ses için exe nin bulunduğu yer alınıyor
                    sounders.Add(sespath, player)
                End If
                ' Playback is started on a worker task so that the caller does not wait for it.
                If Not IsNothing(player) Then Task.Run(Sub() player.Play())

            End If

        End If
    End Sub

    Private Function _barkodVaw() As String
        Return Application.StartupPath + "\sesler\barkod.wav"
    End Function

    ''' <summary>
    ''' Beeps instead when sound is disabled or no file was resolved.
    ''' </summary>
    Public Sub SesVer(Optional dosya As String = "")
        If Sabitler.SesVerebilirmi Then
            Dim sespath As String = _getFilePath(dosya)
            If sespath.ExNotEmpty Then
                Dim player As Media.SoundPlayer
                If sounders.ContainsKey(sespath) Then
                    player = sounders.Item(sespath)
                Else
                    player = New System.Media.SoundPlayer(sespath) 'ses için exe nin bulunduğu yer alınıyor
                    sounders.Add(sespath, player)
                End If
                If Not IsNothing(player) Then Task.Run(Sub() player.Play())
            Else
                Beep()
            End If
        Else
            Beep()
        End If
    End Sub
    Public Sub SesVerDing()
        SesVer("ding.wav")
    End Sub

    Public Sub SesVerSorMesajci()
        SesVer("sor_mesajci.wav")
    End Sub

    Public Sub Bep_()
        Beep()
    End Sub
End Class
