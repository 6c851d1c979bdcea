Imports Utility
Imports Extensions

''' <summary>
''' Loads an open ticket by id, recalculates its promotions, service charge and customer discount,
''' and saves the result. All of this runs from the constructor, so the instance is finished once
''' New returns.
''' </summary>
Public Class YenidenHesapla
    Implements IDisposable

    Private _id As Long = 0
    Private _toplamlar As New Toplamlar
    Private _refnumberText As String
    Private _pelnovanId As String
    Private _masa As Long
    Public ReadOnly Property Masa As Long
        Get
            Return _masa
        End Get
    End Property
    ''' <summary>
    ''' Runs a database query on every read, using the current table id. The id is 0 until Hesapla
    ''' loads a ticket.
    ''' </summary>
    Public ReadOnly Property MasaAdi As String
        Get
            Return Sabitler.DblLocal.GetString("POS_MASA_ADI_VER @ID=" & _masa)
        End Get
    End Property

    Private _carii As Cari
    Public ReadOnly Property Cari As Cari
        Get
            Return _carii
        End Get
    End Property
    Private _urunler As List(Of SatirClas)
    Private _cariIndirimTutari As Decimal
    Private _dbl As LocalDataLayer
    Private _hasPromosyonUrun As Boolean
    Private _hasPromasyonToplam As Boolean
    Private _geciciGarsoniye As Decimal
    Private _geciciIskonto As Decimal
    Private _kisiSayisi As Integer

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

    ''' <summary>
    ''' When True, every row counts toward the discountable amount and the customer discount ignores
    ''' its minimum-ticket limit. If the caller passes False, Hesapla sets it from the ticket's
    ''' ENT_FIRMA_ID.
    ''' </summary>
    Private ent As Boolean = False

    ''' <summary>
    ''' Returns the same list this class edits, not a copy, so changes made through it affect later
    ''' totals.
    ''' </summary>
    Public ReadOnly Property Satirlar As List(Of SatirClas)
        Get
            Return _urunler
        End Get
    End Property

    ''' <summary>
    ''' With an id of 0 or below nothing is loaded, and every value keeps the default set here. A
    ''' positive id loads, recalculates and saves at once.
    ''' </summary>
    Public Sub New(id As Long, Optional ent As Boolean = False)
        Me.ent = ent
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
        If _id > 0 Then Hesapla()
    End Sub

    Private Sub Hesapla()
        Dim cariAdresId As Long
        ' The procedure returns the ticket header. Only its first row is read, and the ID in that
        ' row replaces the one passed in.
        Using dt As ResultDataTable = _dbl.GetDataTable("EXECUTE YENIDEN_HESAPLA @VC=" & Sabitler.VarsayilanCari & ",@ID=" & _id)
            If dt.NotNothing Then
                _masa = Clng_(dt.Value.Rows(0)("MASA"), 0)
                _id = Clng_(dt.Value.Rows(0)("ID"), 0)
                If ent = False Then
                    ' Looked up only when the caller has not already set it to True.
                    ent = (Sabitler.DblLocal.GetLong("SELECT ISNULL(ENT_FIRMA_ID,0) FROM POS_GECICI WHERE ID=" & _id) > 0)
                End If
                _carii.Id = Clng_(dt.Value.Rows(0)("CARI"), 0)
                _refnumberText = dt.Value.Rows(0)("REFNUMBER_TEXT").ToString
                _pelnovanId = dt.Value.Rows(0)("PELNOVAN_ID").ToString
                cariAdresId = Clng_(dt.Value.Rows(0)("CARI_ADRES"), 0)
                ' A zero address id leaves the new Cari's CariAdresId as it is.
                If cariAdresId > 0 Then _carii.CariAdresId = cariAdresId
                _geciciGarsoniye = CDec_(dt.Value.Rows(0)("GECICI_GARSONIYE"), 0)
                _geciciIskonto = CDec_(dt.Value.Rows(0)("GECICI_ISKONTO"), 0)
                _kisiSayisi = CInt_(dt.Value.Rows(0)("KISI"), 0)
                ' An ID of 0 from the procedure stops here, so no rows are loaded and nothing is
                ' saved.
                If _id = 0 Then Exit Sub
                Dim list = DataDapper.GetList(Of PosSatir)("EXEC PosSatir @POS_GECICI=" & _id)
                If Not IsNothing(list) Then
                    For Each l In list
                        Dim satirCls As New SatirClas
                        satirCls.SatirBilgisiniDatadanOku(l)
                        _urunler.Add(satirCls)
                    Next
                End If
                ' A save happens only for tickets with rows, and only when the whole subtotal pass
                ' finished without an exception.
                If _urunler.Count > 0 Then
                    If AltToplamAl() Then
                        Kaydet()
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The order matters. Promotions first set each row's Promasyon, Garsoniye then drops and
    ''' re-adds its own row, and ToplamAl last sums the final rows. Any exception returns False, so
    ''' Kaydet is skipped.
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
        ' Starts from zero each time, because Garsoniye calls this before AltToplamAl calls it
        ' again.
        _cariIndirimTutari = 0
        _toplamlar.ToplamBoslat()
        ' After ToplamBoslat, each row's figures are assigned to Toplamlar's setters; how they
        ' combine is up to Toplamlar.
        For Each satirCls In _urunler
            _toplamlar.SatirSayisi = 1
            _toplamlar.KabSayisi = satirCls.Kab
            _toplamlar.UrunSayisi = satirCls.MiktarInt
            _toplamlar.AdetSayisi = satirCls.MiktarInt * satirCls.CarpanInt
            _toplamlar.Tutar = satirCls.Tutar
            _toplamlar.Puan = satirCls.PuanToplam
            _toplamlar.Ikram = satirCls.IkramIslemi
            _toplamlar.Zayi = satirCls.ZayiIslemi
            _toplamlar.IskontoSatir = satirCls.IskontoTutar
            _toplamlar.IskontoSatir = satirCls.Promasyon
            ' Unless ent is set, rows whose stock is in IndirimYapilamazUrunler stay out of the
            ' discountable amount.
            If ent OrElse Sabitler.IndirimYapilamazUrunler.Contains(satirCls.Stok) = False Then
                _toplamlar.IndirimYapilaBilirTutar = satirCls.Tutar
            End If
        Next
        ' The limit is compared by absolute value, so negative totals are judged by their size.
        ' Example: a discountable amount of 500 and a combined rate of 10 give 500 / 100 * 10 = 50
        ' before Yuvarla. Below the limit the discount is 0.
        If ent OrElse Math.Abs(Toplamlar.IndirimYapilaBilirTutar) >= Sabitler.CariIskontosuIcinFisAltLimiti Then
            _cariIndirimTutari = Sabitler.Yuvarla(_toplamlar.IndirimYapilaBilirTutar / 100 * Util.IndirimYuzdesi(_carii.Iskonto & "+" & _geciciIskonto))
        Else
            _cariIndirimTutari = 0
        End If

        _toplamlar.CariIndirimTutari = _cariIndirimTutari
        _toplamlar.SetTahsilatToDataRefres(_id)
    End Sub

    ''' <summary>
    ''' Writes the recalculated header back to POS_GECICI in one Save call. With no rows nothing is
    ''' written.
    ''' </summary>
    Private Sub Kaydet()
        If _urunler.Count <= 0 Then Exit Sub
        Dim q As New Hashtable
        q.Add("ID", _id)
        q.Add("TABLO", "POS_GECICI")
        q.Add("IS", "S")

        q.Add("CARI", _carii.Id)
        q.Add("VADE", _carii.Vade)
        q.Add("VADE_SECENEKLERI", _carii.VadeSecenekleri)
        q.Add("CARI_ADRES", _carii.CariAdresId)

        q.Add("FIS_TIPI", 0)
        q.Add("ISKONTO", Util.IskontoDuzenle(_carii.Iskonto.ToString & "+" & _geciciIskonto))
        q.Add("ODENEN_TUTAR", _toplamlar.GetTahsilatTotal)
        q.Add("IKRAM", _toplamlar.Ikram)
        q.Add("ZAYI", _toplamlar.Zayi)
        q.Add("CARI_INDIRIM_TOPLAMI", _cariIndirimTutari)
        Dim satirIskontoTutari = _toplamlar.IskontoSatir
        q.Add("SATIR_ISKONTO_TOPLAMI", satirIskontoTutari)
        q.Add("TAHSILAT_INDIRIM_TOPLAMI", _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal)
        ' Net amount: the gross total minus the customer discount and the payment discounts with
        ' gift vouchers. Only those two are subtracted on this line.
        Dim tutar = _toplamlar.Tutar - _cariIndirimTutari - _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
        q.Add("TUTAR", tutar)
        q.Add("LOKASYON", Sabitler.Lokasyon)
        q.Add("GECICI_ISKONTO", _geciciIskonto)
        q.Add("MARKET_KASA_TERAZI_MARKALARI", 300)
        Dim _fisIskontoOran As Decimal
        ' Adds the two ticket-level discounts back, plus the row discounts. Example: Tutar 200,
        ' customer discount 20, no payment or row discount gives tutar 180, iskontoOncesiTutar 200, and a
        ' ratio of 20 * 100 / 200 = 10.
        Dim iskontoOncesiTutar = tutar + (_cariIndirimTutari + _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal) + satirIskontoTutari
        ' A zero base would divide by zero, so the ratio is set to 0.
        If iskontoOncesiTutar = 0 Then
            _fisIskontoOran = 0
        Else
            _fisIskontoOran = ((_cariIndirimTutari + _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal) * 100) / iskontoOncesiTutar
        End If
        ' A ratio of 0 also resets each row's earlier FisIskontoOran.
        For Each satirCls In _urunler
            satirCls.FisIskontoOran = _fisIskontoOran
        Next
        Dim array As New ArrayList From {
            q
        }
        ' Toplamlar receives the same list before the single Save call, so anything it appends is
        ' saved with the header.
        _toplamlar.GetTahsilatIsSave(array)
        _dbl.Save(array, "FIS", Nothing)
    End Sub

    ''' <summary>
    ''' Removes service-charge rows left from an earlier pass, sums the rows that qualify, and
    ''' appends one new service-charge row. Within this class it runs only from AltToplamAl.
    ''' </summary>
    Public Sub Garsoniye()
        If Sabitler.IsRestorant = False OrElse Sabitler.GarsoniyeVarmi = False OrElse _urunler.Count = 0 Then Exit Sub
        If Sabitler.PaketServisindeGarsoniyeUygulanir = False Then
            ' With no table and takeaway charging off, the ticket gets no charge.
            If _masa = 0 Then Exit Sub
        End If
        ' Looks up the table's parent section. Normally the charge applies only in the sections
        ' listed in GarsoniyeUygulananBolumler.
        Dim bolum = _dbl.GetLong("SELECT USTID FROM POS_MASA WHERE ID=" & _masa)
        If Sabitler.GarsoniyeUygulananBolumler.Contains(bolum) = False Then
            ' Outside those sections, a ticket goes ahead only if it has no table, a non-default
            ' customer, and takeaway charging on.
            If Sabitler.PaketServisindeGarsoniyeUygulanir = False OrElse _masa <> 0 OrElse _carii.Id = Sabitler.VarsayilanCari Then Exit Sub
        End If
        Dim tutar As Decimal = 0
        Dim garsoniyeyeDahilTutar As Decimal
        ' A per-ticket temporary amount overrides the global GarsoniyeFiyati.
        If _geciciGarsoniye > 0 Then
            garsoniyeyeDahilTutar = _geciciGarsoniye
        Else
            garsoniyeyeDahilTutar = Sabitler.GarsoniyeFiyati
        End If
        ' Runs backwards so that removing a row does not shift the index of rows not yet visited.
        For i = _urunler.Count - 1 To 0 Step -1
            If Not IsNothing(_urunler(i)) Then
                If Pos_Ekrani_Method.ExGarsoniyeUrunuEski(_urunler(i).Barkod) Then
                    If Not IsNothing(_urunler(i)) Then
                        ' A row leaves the list only when Sil reports success.
                        If _urunler(i).Sil(New DeleteInfo("Garsaniye", "YenidenHesapla") With {.Yaz = False}) Then
                            _urunler.Remove(_urunler(i))
                        End If
                    End If
                Else
                    If UruneGarsoniyeHesalanir(_urunler(i)) Then
                        tutar += _urunler(i).Tutar
                    End If
                End If
            End If
        Next
        ' Recomputes totals without the old service-charge rows, before the new one is added.
        ToplamAl()
        ' Both the configured minimum and a base of zero or less stop here, so no charge row is
        ' added.
        If tutar < Sabitler.GarsoniyeUygulamaAltSiniri Then Exit Sub
        If tutar <= 0 Then Exit Sub
        Dim _yeni As New SatirClas
        Dim miktarFiyat As Decimal
        ' The charge is either per person or a percentage of the qualifying amount. Example: 4
        ' guests at 10 gives 40, and a base of 250 at 10 gives 250 / 100 * 10 = 25 after
        ' YuvarlaSatir.
        If Sabitler.GarsoniyeKisiSayisindan Then
            miktarFiyat = Sabitler.CInt_(_kisiSayisi, 0) * garsoniyeyeDahilTutar
        Else
            miktarFiyat = Sabitler.YuvarlaSatir(tutar / 100 * garsoniyeyeDahilTutar)
        End If
        Dim ara As New StokAramaParametter(Sabitler.PosStokArama, Sabitler.GarsoniyeBarkodu) With {
            .Sureden = False,
            .FiyatId = Sabitler.VarsayilanFiyatId
        }
        ' If the service-charge barcode is not found, no row is added and totals stay as ToplamAl
        ' left them.
        Dim _stok = DataDapper.GetValue(Of StokArama)(ara.ToString, True, 5, "LOCAL")
        If Not IsNothing(_stok) Then
            _yeni.Yeni(_stok, 1, _id, miktarFiyat, 1, 0, Nothing, False, 1, 0, "", Nothing, _carii)
            _urunler.Add(_yeni)
            ' Passes the new row's amount to Toplamlar right away. The final ToplamAl in
            ' AltToplamAl recomputes every total anyway.
            _toplamlar.Tutar = _yeni.Tutar
            If Sabitler.IndirimYapilamazUrunler.Contains(_yeni.Stok) = False Then
                _toplamlar.IndirimYapilaBilirTutar = _yeni.Tutar
            End If
        End If
    End Sub

    Private Function UruneGarsoniyeHesalanir(urun As SatirClas) As Boolean
        ' Rows marked Garsoniye qualify unless they are Paket rows or their HapyHours.IsVarmi is
        ' true.
        Return urun.Garsoniye AndAlso Not urun.Paket AndAlso Not urun.HapyHours.IsVarmi
    End Function

#Region "PROMOSYON"
    ''' <summary>
    ''' For customers entitled to neither kind, and for tickets where HasEntagrasyon is true, old
    ''' promotions are only cleared. Otherwise HasPromosyon refreshes the two flags, old promotions
    ''' are cleared, and each kind is reapplied from scratch.
    ''' </summary>
    Private Sub AddPromosyon()
        If _carii.ToplamaUrunPromosyonundanYararlanir OrElse _carii.UruneUrunPromasyonundanYararlanir Then
            If UtilPromosyon.HasEntagrasyon(_id) Then
                RomovePromosyon()
                Exit Sub
            Else
                HasPromosyon()
            End If
        Else
            RomovePromosyon()
            Exit Sub
        End If
        RomovePromosyon()
        If _hasPromosyonUrun AndAlso _carii.UruneUrunPromasyonundanYararlanir Then
            Dim pUrunler As List(Of UrunPromosyonu) = UtilPromosyon.GetUrunPromosyonlari(_id)
            If Not IsNothing(pUrunler) Then
                Dim sils As New List(Of Long)
                For Each promosyon As UrunPromosyonu In pUrunler
                    ' Adet is the remaining quantity; UruneUrunPromosyonuUygula lowers it as rows
                    ' use it up.
                    If promosyon.Adet <= 0 Then Continue For
                    For Each satir As SatirClas In _urunler
                        ' A row that used up an earlier promotion is not offered to later ones.
                        If sils.Contains(satir.Id) Then Continue For
                        If satir.Saat >= promosyon.BaslangicTarihi AndAlso satir.Saat <= promosyon.BitisTarihi Then
                            ' With a gift barcode the match is by barcode; otherwise it is by
                            ' stock.
                            If promosyon.HediyeUrunBarkodu.ExNotEmpty Then
                                If satir.Barkod = promosyon.HediyeUrunBarkodu Then
                                    UruneUrunPromosyonuUygula(promosyon, satir)
                                    If promosyon.Adet <= 0 Then
                                        ' Once the quantity is used up, the row is marked and the
                                        ' search moves on to the next promotion.
                                        sils.Add(satir.Id)
                                        Exit For
                                    End If
                                End If
                            ElseIf satir.Stok = promosyon.Stok Then
                                UruneUrunPromosyonuUygula(promosyon, satir)
                                If promosyon.Adet <= 0 Then
                                    sils.Add(satir.Id)
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        End If
        If _hasPromasyonToplam AndAlso _carii.ToplamaUrunPromosyonundanYararlanir Then
            Dim toplamPromosyonlari As List(Of ToplamPromasyonu) = UtilPromosyon.GetToplamPromosyonlari(_id)
            If IsNothing(toplamPromosyonlari) = False Then
                For Each promosyonu In toplamPromosyonlari
                    If promosyonu.Adet = 0 Then Continue For
                    For Each satir In _urunler
                        ' Only rows with no promotion yet are considered, so a row already
                        ' discounted by a product promotion is left alone.
                        If satir.Promasyon = 0 AndAlso satir.Barkod = promosyonu.HediyeUrunBarkodu Then ToplamUrunPromasyonunuUygula(promosyonu, satir)
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The promotion object is changed in place, so later rows see what is left. Example: Adet 3 at
    ''' price 0 and a row with Miktar 2 at 15 cover two units. Adet drops to 1, and Promasyon = 2 *
    ''' 15 - 2 * 0 = 30.
    ''' </summary>
    Private Shared Sub ToplamUrunPromasyonunuUygula(promasyon As ToplamPromasyonu, ByRef urun As SatirClas)
        ' Capped at this row's price only: later rows still get the promotion's own price.
        Dim fiyat = If(promasyon.Fiyat > urun.Fiyat, urun.Fiyat, promasyon.Fiyat)
        Dim tutar As Decimal
        If promasyon.Adet <= urun.Miktar Then
            tutar = promasyon.Adet
            promasyon.Adet = 0
        ElseIf promasyon.Adet > urun.Miktar Then
            tutar = urun.Miktar
            promasyon.Adet -= urun.Miktar
        End If
        urun.Promasyon = Sabitler.YuvarlaSatir(tutar * urun.Fiyat - tutar * fiyat)
        urun.KaydetSatir(Nothing)
    End Sub

    ''' <summary>
    ''' When IndirimMi is true, Fiyat is a percentage off. Example: row price 50, Fiyat 20, Adet 1,
    ''' Miktar 3 give fiyat = 50 - 50 / 100 * 20 = 40. One unit is covered, Adet becomes 0, and
    ''' Promasyon = 50 - 40 = 10.
    ''' </summary>
    Private Shared Sub UruneUrunPromosyonuUygula(promasyon As UrunPromosyonu, ByRef urun As SatirClas)
        ' For fixed-price promotions the price is capped at this row's price only; later rows
        ' still get the promotion's own price.
        Dim fiyat = If(promasyon.Fiyat > urun.Fiyat, urun.Fiyat, promasyon.Fiyat)
        If promasyon.IndirimMi Then
            fiyat = Sabitler.YuvarlaSatir(urun.Fiyat - ((urun.Fiyat / 100) * promasyon.Fiyat))
        End If
        Dim tutar As Decimal
        If promasyon.Adet <= urun.Miktar Then
            tutar = promasyon.Adet
            promasyon.Adet = 0
        ElseIf promasyon.Adet > urun.Miktar Then
            tutar = urun.Miktar
            promasyon.Adet -= urun.Miktar
        End If
        urun.Promasyon = Sabitler.YuvarlaSatir(tutar * urun.Fiyat - tutar * fiyat)
        urun.KaydetSatir(Nothing)
    End Sub

    ''' <summary>
    ''' Clears the promotion on every row, before the flags decide what is reapplied.
    ''' </summary>
    Private Sub RomovePromosyon()
        For Each satir In _urunler
            satir.RemovePromosyon()
        Next
    End Sub

    Private Sub HasPromosyon()
        ' AddPromosyon reads the two flags after this call. The constructor starts them at False.
        UtilPromosyon.HasPromosyon(_hasPromosyonUrun, _hasPromasyonToplam)
    End Sub
#End Region


#Region "IDisposable Support"
    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Repeat calls return here, so _dbl is disposed only once.
        If _disposed Then Return
        ' After this, the public properties return Nothing or 0.
        If disposing Then
            _id = 0
            _toplamlar = Nothing
            _masa = 0
            _carii = Nothing
            _urunler = Nothing
            _cariIndirimTutari = Nothing
            _dbl.Dispose()
            _dbl = Nothing
            _hasPromosyonUrun = Nothing
            _hasPromasyonToplam = Nothing
            _geciciGarsoniye = Nothing
            _kisiSayisi = Nothing
        End If
        _disposed = True
    End Sub
#End Region
End Class
