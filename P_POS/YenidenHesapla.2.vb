' Recalculates one stored sale record (saved to the POS_GECICI table) identified by an id, all
' inside the constructor. A positive id makes New call Hesapla. Hesapla reads the header through
' YENIDEN_HESAPLA and the lines through PosSatir into _urunler. AltToplamAl then runs
' AddPromosyon, Garsoniye and ToplamAl in that order, and Kaydet writes the header back only if
' none of them threw. Promotions change line objects and save each changed line at once through
' KaydetSatir, while totals are built up in the shared Toplamlar instance that Kaydet reads last.
Imports Extensions
Imports Utility

Public Class YenidenHesapla
    Implements IDisposable

#Region "prop"


#Region "public"

    Public ReadOnly Property Id As Long
        Get
            Return _id
        End Get
    End Property

    Public ReadOnly Property Toplamlar As Toplamlar
        Get
            Return _toplamlar
        End Get
    End Property

    Public ReadOnly Property RefnumberText As String
        Get
            Return _refnumberText
        End Get
    End Property

    Public ReadOnly Property PelnovanId As String
        Get
            Return _pelnovanId
        End Get
    End Property

#Region "casting"

    Public ReadOnly Property Masa As Long
        Get
            Return _masa
        End Get
    End Property

    ''' <summary>
    ''' Runs a database query on every read, using the current _masa; the result is not cached.
    ''' </summary>
    Public ReadOnly Property MasaAdi As String
        Get
            Return DblLocal.GetString("POS_MASA_ADI_VER @ID=" & _masa)
        End Get
    End Property

    Public ReadOnly Property Cari As Cari
        Get
            Return _carii
        End Get
    End Property

    Public ReadOnly Property Satirlar As List(Of SatirClas)
        Get
            Return _urunler
        End Get
    End Property

#End Region

#End Region

#Region "private"
    Private _id As Long = 0
    Private _toplamlar As New Toplamlar
    Private _refnumberText As String
    Private _pelnovanId As String
    Private _masa As Long
    Private _carii As Cari
    Private _urunler As List(Of SatirClas)
    ''' <summary>
    ''' Customer discount amount computed by ToplamAl from the discountable total and written by
    ''' Kaydet as CARI_INDIRIM_TOPLAMI.
    ''' </summary>
    Private _cariIndirimTutari As Decimal
    Private _dbl As LocalDataLayer
    ''' <summary>
    ''' Both promotion flags are filled by reference in HasPromosyon and decide which of the two
    ''' promotion passes AddPromosyon runs.
    ''' </summary>
    Private _hasPromosyonUrun As Boolean
    Private _hasPromasyonToplam As Boolean
    ''' <summary>
    ''' When greater than zero, replaces GarsoniyeFiyati as the rate used by Garsoniye.
    ''' </summary>
    Private _geciciGarsoniye As Decimal
    ''' <summary>
    ''' Joined to the customer's Iskonto as the text "a+b" both for the discount rate in ToplamAl
    ''' and for the ISKONTO value in Kaydet.
    ''' </summary>
    Private _geciciIskonto As Decimal
    ''' <summary>
    ''' Used only when GarsoniyeKisiSayisindan selects the per-person amount in Garsoniye.
    ''' </summary>
    Private _kisiSayisi As Integer
#End Region

#End Region

#Region "Promosyon"
    ''' <summary>
    ''' If the customer qualifies for neither promotion kind, or UtilPromosyon reports
    ''' HasEntagrasyon for this id, the method only clears existing promotions. Otherwise it reads
    ''' the flags, clears, and reapplies from scratch.
    ''' </summary>
    Private Sub AddPromosyon()
        If _carii.ToplamaUrunPromosyonundanYararlanir OrElse _carii.UruneUrunPromasyonundanYararlanir Then
            If Not UtilPromosyon.HasEntagrasyon(Me._id) Then
                HasPromosyon()
            Else
                RomovePromosyon()
                Exit Sub
            End If
        Else
            RomovePromosyon()
            Exit Sub
        End If

        ' Clearing first matters: the total-promotion pass below only touches lines whose
        ' Promasyon is 0, so amounts left from an earlier run would block it.
        RomovePromosyon()
        If _hasPromosyonUrun AndAlso _carii.UruneUrunPromasyonundanYararlanir Then
            Dim urunPromasyonlari As List(Of UrunPromosyonu) = UtilPromosyon.GetUrunPromosyonlari(Me._id)
            If Not IsNothing(urunPromasyonlari) Then
                ' Ids of lines on which a promotion's quantity ran out; later promotions skip
                ' those lines.
                Dim promosyonUsed As New List(Of Long)
                For Each promasyon As UrunPromosyonu In urunPromasyonlari
                    If promasyon.Adet > 0 Then
                        For Each satir As SatirClas In _urunler
                            If promosyonUsed.Contains(satir.Id) Then
                                Continue For
                            End If

                            ' The line's Saat must fall inside the promotion window, with both
                            ' ends included.
                            If Not satir.Saat >= promasyon.BaslangicTarihi OrElse Not satir.Saat <= promasyon.BitisTarihi Then Continue For

                            ' A promotion with a gift barcode matches lines by barcode; one
                            ' without it matches lines by Stok.
                            If promasyon.HediyeUrunBarkodu.ExNotEmpty Then
                                If satir.Barkod <> promasyon.HediyeUrunBarkodu Then Continue For

                                UruneUrunPromosyonuUygula(promasyon, satir)
                                ' Once the remaining quantity hits zero, this promotion stops
                                ' scanning lines. If quantity is left, it goes on to later
                                ' matching lines.
                                If promasyon.Adet <= 0 Then
                                    promosyonUsed.Add(satir.Id)
                                    Exit For
                                End If
                            Else
                                If satir.Stok = promasyon.Stok Then
                                    UruneUrunPromosyonuUygula(promasyon, satir)
                                    If promasyon.Adet <= 0 Then
                                        promosyonUsed.Add(satir.Id)
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If

        ' Total promotions apply only to lines still without a product promotion whose barcode
        ' equals the gift barcode, so a line never gets both kinds.
        If _hasPromasyonToplam AndAlso _carii.ToplamaUrunPromosyonundanYararlanir Then
            Dim toplamPromasyonlari As List(Of ToplamPromasyonu) = UtilPromosyon.GetToplamPromosyonlari(Me._id)
            If Not IsNothing(toplamPromasyonlari) Then
                For Each promasyon As ToplamPromasyonu In toplamPromasyonlari
                    If promasyon.Adet = 0 Then Continue For
                    For Each urun As SatirClas In _urunler
                        If urun.Promasyon = 0 AndAlso urun.Barkod = promasyon.HediyeUrunBarkodu Then
                            ToplamUrunPromasyonunuUygula(promasyon, urun)
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    Private Shared Sub ToplamUrunPromasyonunuUygula(promasyon As ToplamPromasyonu, ByRef urun As SatirClas)
        ' Capped at this line's price only: later lines still get the promotion's own price.
        Dim promasyonFiyati = promasyon.Fiyat
        If promasyonFiyati > urun.Fiyat Then
            promasyonFiyati = urun.Fiyat
        End If
        ' Quantity split example: promotion Adet 3 against a line of Miktar 2 gives adet 2 and
        ' leaves 1 for the next matching line. The discount is then 2×line price minus 2×promotion
        ' price, e.g. 2×10 − 2×4 = 12.
        Dim adet As Decimal
        If promasyon.Adet <= urun.Miktar Then
            adet = promasyon.Adet
            promasyon.Adet = 0
        ElseIf promasyon.Adet > urun.Miktar Then
            adet = urun.Miktar
            promasyon.Adet -= urun.Miktar
        End If
        urun.Promasyon = YuvarlaSatir(adet * urun.Fiyat - adet * promasyonFiyati)
        urun.KaydetSatir(Nothing)
    End Sub

    Private Shared Sub UruneUrunPromosyonuUygula(promasyon As UrunPromosyonu, ByRef urun As SatirClas)
        ' A fixed promotion price above the line price is lowered to it for this line only, so the
        ' discount never goes negative and later lines still get the promotion's own price.
        Dim promasyonFiyati = If(promasyon.Fiyat > urun.Fiyat, urun.Fiyat, promasyon.Fiyat)
        ' IndirimMi treats Fiyat as a percentage and replaces the capped price above. Example:
        ' line price 50 at 20 gives 50 − 0.5×20 = 40, so each unit is discounted by 10.
        If promasyon.IndirimMi Then
            promasyonFiyati = YuvarlaSatir(urun.Fiyat - (urun.Fiyat / 100) * promasyon.Fiyat)
        End If
        ' Same quantity split as in ToplamUrunPromasyonunuUygula: at most the line's Miktar is
        ' consumed, and the rest stays on the promotion.
        Dim adet As Decimal
        If promasyon.Adet <= urun.Miktar Then
            adet = promasyon.Adet
            promasyon.Adet = 0
        ElseIf promasyon.Adet > urun.Miktar Then
            adet = urun.Miktar
            promasyon.Adet -= urun.Miktar
        End If
        urun.Promasyon = YuvarlaSatir(adet * urun.Fiyat - adet * promasyonFiyati)
        ' Each discounted line is saved at once, so promotions persist even if a later step in
        ' AltToplamAl fails and Kaydet is skipped.
        urun.KaydetSatir(Nothing)
    End Sub

    Private Sub RomovePromosyon()
        For Each urun As SatirClas In _urunler
            urun.RemovePromosyon()
        Next
    End Sub

    Private Sub HasPromosyon()
        ' Sets both fields by reference; no id is passed, so the flags do not depend on this
        ' record.
        UtilPromosyon.HasPromosyon(_hasPromosyonUrun, _hasPromasyonToplam)
    End Sub

#End Region

    ''' <summary>
    ''' Every field is reset before any loading, so a zero or negative id leaves an empty, unsaved
    ''' object. A positive id loads, recalculates and saves during construction.
    ''' </summary>
    Public Sub New(ByVal id As Long)
        _toplamlar = New Toplamlar
        _masa = 0
        _carii = New Cari
        _urunler = New List(Of SatirClas)
        _cariIndirimTutari = 0
        _dbl = New LocalDataLayer
        _hasPromosyonUrun = False
        _hasPromasyonToplam = False
        _geciciGarsoniye = 0
        _geciciIskonto = 0
        _kisiSayisi = 0
        _refnumberText = ""
        _pelnovanId = ""
        _id = id
        If _id > 0 Then
            Hesapla()
        End If
    End Sub

    Private Sub Hesapla()
        ' The id and VarsayilanCari are joined into the command text; only the first returned row
        ' is read.
        Using data = _dbl.GetDataTable("EXECUTE YENIDEN_HESAPLA @VC=" & VarsayilanCari & ",@ID=" & _id)
            If data.NotNothing Then
                _masa = CLng_(data.Value.Rows(0).Item("MASA"), 0)
                ' The id is replaced by the one the procedure returns; if that is 0, no lines are
                ' loaded and nothing is saved.
                _id = CLng_(data.Value.Rows(0).Item("ID"), 0)
                _carii.Id = CLng_(data.Value.Rows(0).Item("CARI"), 0)
                _refnumberText = data.Value.Rows(0).Item("REFNUMBER_TEXT").ToString
                _pelnovanId = data.Value.Rows(0).Item("PELNOVAN_ID").ToString
                Dim adresid As Long = CLng_(data.Value.Rows(0).Item("CARI_ADRES"), 0)
                ' A non-positive address keeps whatever CariAdresId the new Cari already has.
                If adresid > 0 Then _carii.CariAdresId = adresid
                _geciciGarsoniye = CDec_(data.Value.Rows(0).Item("GECICI_GARSONIYE"), 0)
                _geciciIskonto = CDec_(data.Value.Rows(0).Item("GECICI_ISKONTO"), 0)
                _kisiSayisi = CInt_(data.Value.Rows(0).Item("KISI"), 0)

                If _id <> 0 Then
                    Dim result As List(Of PosSatir) = DataDapper.GetList(Of PosSatir)("EXEC PosSatir @POS_GECICI=" & _id)
                    If Not IsNothing(result) Then
                        For Each sat As PosSatir In result
                            Dim yeniurun As New SatirClas
                            yeniurun.SatirBilgisiniDatadanOku(sat)
                            _urunler.Add(yeniurun)
                        Next
                    End If
                End If

                ' Nothing is written for a record without lines, and Kaydet runs only when
                ' AltToplamAl reports success.
                If _urunler.Count > 0 Then
                    If AltToplamAl() Then
                        Kaydet()
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The order is required: promotions set line discounts first. Garsoniye then rebuilds its line
    ''' from line amounts, and ToplamAl recounts over the final line set. Any exception is swallowed
    ''' and turns into False, which skips Kaydet.
    ''' </summary>
    Private Function AltToplamAl() As Boolean
        Try
            AddPromosyon()
            Garsoniye()
            ToplamAl()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Sub ToplamAl()
        _cariIndirimTutari = 0
        ' Totals and the customer discount are rebuilt from zero on every call, so repeated calls
        ' do not double count.
        _toplamlar.ToplamBoslat()
        For Each satir As SatirClas In _urunler
            _toplamlar.SatirSayisi = 1
            _toplamlar.KabSayisi = satir.Kab
            _toplamlar.UrunSayisi = satir.MiktarInt
            _toplamlar.AdetSayisi = satir.MiktarInt * satir.CarpanInt
            _toplamlar.Tutar = satir.Tutar
            _toplamlar.Puan = satir.PuanToplam
            _toplamlar.Ikram = satir.IkramIslemi
            _toplamlar.Zayi = satir.ZayiIslemi
            _toplamlar.IskontoSatir = satir.IskontoTutar
            ' Both the line's own discount and its promotion amount are fed into IskontoSatir.
            _toplamlar.IskontoSatir = satir.Promasyon
            ' Lines whose Stok is listed in IndirimYapilamazUrunler add to Tutar but not to the
            ' base that the customer discount applies to.
            If Not IndirimYapilamazUrunler.Contains(satir.Stok) Then
                _toplamlar.IndirimYapilaBilirTutar = satir.Tutar
            End If
        Next
        ' Example: a discountable amount of 200 with a combined rate of 10 gives a customer discount
        ' of 20. The rate applies only to the discountable amount.
        _cariIndirimTutari = Yuvarla(_toplamlar.IndirimYapilaBilirTutar / 100 * Util.IndirimYuzdesi(_carii.Iskonto & "+" & _geciciIskonto))
        ' Runs last so the GetTahsilat values that Kaydet reads are taken after the line totals
        ' for this id.
        _toplamlar.SetTahsilatToDataRefres(_id)
    End Sub

    ''' <summary>
    ''' Writes one header row for POS_GECICI. TUTAR is the line total minus the customer discount
    ''' and the payment discounts. Example: Tutar 200, customer discount 20, payment discount 10
    ''' gives TUTAR 170.
    ''' </summary>
    Private Sub Kaydet()
        If _urunler.Count <= 0 Then Exit Sub
        Dim param As New Hashtable From {
                {"ID", _id},
                {"TABLO", "POS_GECICI"},
                {"IS", "S"},
                {"CARI", _carii.Id},
                {"VADE", _carii.Vade},
                {"VADE_SECENEKLERI", _carii.VadeSecenekleri},
                {"CARI_ADRES", _carii.CariAdresId},
                {"FIS_TIPI", 0},
                {"ISKONTO", Util.IskontoDuzenle(_carii.Iskonto.ToString() & "+" & _geciciIskonto)},
                {"ODENEN_TUTAR", _toplamlar.GetTahsilatTotal},
                {"IKRAM", _toplamlar.Ikram},
                {"ZAYI", _toplamlar.Zayi},
                {"CARI_INDIRIM_TOPLAMI", _cariIndirimTutari}
            }
        Dim ss = _toplamlar.IskontoSatir
        param.Add("SATIR_ISKONTO_TOPLAMI", ss)
        param.Add("TAHSILAT_INDIRIM_TOPLAMI", _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal)
        Dim tutar = _toplamlar.Tutar - _cariIndirimTutari - _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
        param.Add("TUTAR", tutar)
        param.Add("LOKASYON", Lokasyon)
        param.Add("GECICI_ISKONTO", _geciciIskonto)
        param.Add("MARKET_KASA_TERAZI_MARKALARI", 300)

        Dim _toplamIndirim As Decimal = _cariIndirimTutari + _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
        ' Continuing the example with 15 of line discounts: total discount 30 and subtotal 170 +
        ' 30 + 15 = 215, so the receipt rate is 30×100/215 ≈ 13.95.
        Dim _araToplam As Decimal = tutar + _toplamIndirim + ss

        Dim fisIskontoOran As Decimal
        ' A zero subtotal would divide by zero, so the rate falls back to 0.
        If _araToplam <> 0 Then
            fisIskontoOran = (_toplamIndirim * 100) / _araToplam
        Else
            fisIskontoOran = 0
        End If

        ' A zero rate also resets each line's earlier FisIskontoOran.
        For Each syr As SatirClas In _urunler
            ' The rate is set on the in-memory lines only; this method does not call KaydetSatir.
            syr.FisIskontoOran = fisIskontoOran
        Next

        ' The header parameters and whatever Toplamlar adds to the same list go to the database in
        ' one Save call.
        Dim update As New ArrayList From {param}
        _toplamlar.GetTahsilatIsSave(update)
        _dbl.Save(update, "FIS", Nothing)
    End Sub

    ''' <summary>
    ''' Leaves the lines untouched unless restaurant mode and the feature are on and there are
    ''' lines. A record without a table (_masa 0) is processed only when
    ''' PaketServisindeGarsoniyeUygulanir is set.
    ''' </summary>
    Public Sub Garsoniye()
        If Not IsRestorant OrElse Not GarsoniyeVarmi Then
            Exit Sub
        End If

        If _urunler.Count = 0 Then Exit Sub

        If Not PaketServisindeGarsoniyeUygulanir AndAlso _masa = 0 Then
            Exit Sub
        End If

        Dim ustid As Long = _dbl.GetLong("SELECT USTID FROM POS_MASA WHERE ID=" & _masa)

        ' Continues when the table's parent section is listed, or for a tableless record with a
        ' non-default customer when the package setting is on.
        If Not GarsoniyeUygulananBolumler.Contains(ustid) AndAlso Not (PaketServisindeGarsoniyeUygulanir AndAlso _masa = 0 AndAlso _carii.Id <> VarsayilanCari) Then
            Exit Sub
        End If

        Dim toplamGarsoniyeOncesiTutar As Decimal = 0
        Dim garsoniyeYuzdesi As Decimal
        If _geciciGarsoniye > 0 Then
            garsoniyeYuzdesi = _geciciGarsoniye
        Else
            garsoniyeYuzdesi = GarsoniyeFiyati
        End If

        ' Walks backwards so removing a line does not shift the indexes still to be visited.
        For i As Integer = _urunler.Count - 1 To 0 Step -1
            If IsNothing(_urunler(i)) Then
                Continue For
            End If

            ' Existing garsoniye lines are deleted and dropped from the list, but only if Sil
            ' succeeds; other eligible lines add their Tutar to the base.
            If Pos_Ekrani_Method.ExGarsoniyeUrunuEski(_urunler(i).Barkod) Then
                If Not IsNothing(_urunler(i)) Then
                    If _urunler(i).Sil(New DeleteInfo("Garsaniye", "YenidenHesapla") With {.Yaz = False}) Then
                        _urunler.Remove(_urunler(i))
                    End If
                End If
            Else
                If Me.UruneGarsoniyeHesalanir(_urunler(i)) Then
                    toplamGarsoniyeOncesiTutar += _urunler(i).Tutar
                End If
            End If
        Next

        ' Totals are recomputed after removals, so the new line's amount can be added to a current
        ' Tutar; AltToplamAl recomputes again afterwards.
        Me.ToplamAl()

        ' The base must reach GarsoniyeUygulamaAltSiniri and be positive.
        If toplamGarsoniyeOncesiTutar >= GarsoniyeUygulamaAltSiniri AndAlso toplamGarsoniyeOncesiTutar > 0 Then
            Dim garsoniyeUrunu As New SatirClas
            Dim tutar As Decimal
            ' Per-person mode multiplies people by the rate, e.g. 4×5 = 20. Otherwise it is a
            ' percentage of the base, e.g. 300/100×10 = 30.
            If GarsoniyeKisiSayisindan Then
                tutar = CInt_(_kisiSayisi, 0) * garsoniyeYuzdesi
            Else
                tutar = YuvarlaSatir(toplamGarsoniyeOncesiTutar / 100 * garsoniyeYuzdesi)
            End If
            Dim _stok As StokArama = DataDapper.GetValue(Of StokArama)(
                New StokAramaParametter(PosStokArama, GarsoniyeBarkodu) With {
                    .Sureden = False,
                    .FiyatId = VarsayilanFiyatId}.ToString, True, 5, "LOCAL")
            ' If the garsoniye barcode is not found with the default price id, no line is added
            ' and the old one stays removed.
            If Not IsNothing(_stok) Then
                garsoniyeUrunu.Yeni(_stok, 1, _id, tutar, 1, 0, Nothing, False, 1, 0, "", Nothing, _carii)
                _urunler.Add(garsoniyeUrunu)
                _toplamlar.Tutar = garsoniyeUrunu.Tutar
                If Not IndirimYapilamazUrunler.Contains(garsoniyeUrunu.Stok) Then
                    _toplamlar.IndirimYapilaBilirTutar = garsoniyeUrunu.Tutar
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' A line counts toward the garsoniye base only if it is flagged for it, is not Paket, and has
    ''' no HapyHours entry.
    ''' </summary>
    Private Function UruneGarsoniyeHesalanir(urun As SatirClas) As Boolean
        Return urun.Garsoniye AndAlso Not urun.Paket AndAlso Not urun.HapyHours.IsVarmi
    End Function

#Region "Dispose"

    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The _disposed flag makes repeat calls do nothing. After disposal, properties such as
    ''' Satirlar and Cari return Nothing and the data layer is released.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not (_disposed) Then
            If disposing Then
                _id = 0
                _toplamlar = Nothing
                _masa = 0
                _carii = Nothing
                _urunler = Nothing
                _cariIndirimTutari = 0
                _dbl.Dispose()
                _dbl = Nothing
                _hasPromosyonUrun = False
                _hasPromasyonToplam = False
                _geciciGarsoniye = 0
                _kisiSayisi = 0
            End If
            _disposed = True
        End If
    End Sub
#End Region

End Class
