''' <summary>
''' Reloads an open temporary POS receipt by id, recomputes its promotion discounts, service charge
''' and totals, and writes the receipt header back. The constructor drives the whole run: Hesapla
''' reads the header and detail lines, AltToplamAl reapplies promotions and then calls Garsoniye and
''' ToplamAl, and Kaydet saves the header along with whatever Toplamlar adds through
''' GetTahsilatIsSave. Header values read in Hesapla (table, customer, temporary service rate, guest
''' count) are shared fields that Garsoniye and Kaydet depend on, so they must be loaded first. Line
''' changes go through SatirClas methods such as KaydetSatir and Sil as they happen, while the
''' header is saved in one DataLayer.Save call at the end.
''' </summary>
Public Class FisiYenidenHesapla
    Implements IDisposable

    ''' <summary>
    ''' Receipt id. Zero means nothing is loaded, and Hesapla overwrites it with the ID column it
    ''' reads back.
    ''' </summary>
    Private _id As Long
    Private _toplamlar As New Toplamlar
    ''' <summary>
    ''' Table id read from MASA. Garsoniye adds a service charge only when it is non-zero.
    ''' </summary>
    Private _masaIdGarsoniyeIcin As Long
    Private _cari As Cari
    Private _urunler As List(Of SatirClas)
    ''' <summary>
    ''' Customer discount amount. Every ToplamAl recomputes it as a percentage of the line total,
    ''' and Kaydet subtracts it from TUTAR.
    ''' </summary>
    Private _cariIndirimTutari As Decimal
    Private _dbl As DataLayer
    ''' <summary>
    ''' Set by PromosyonVarmiKotrol for today's date. The first flag covers line-level promotions
    ''' and the next covers promotions that depend on the receipt subtotal.
    ''' </summary>
    Private _promasyonVarmi As Boolean
    Private _promasyonVarmiToplam As Boolean
    ''' <summary>
    ''' Per-receipt service rate from GECICI_GARSONIYE. When it is above zero it replaces the value
    ''' from PosGarsoniyeFiyati.
    ''' </summary>
    Private _geciciGarsoniye As Decimal
    ''' <summary>
    ''' Guest count from KISI, which the query turns into 1 when the column is null. It is used for
    ''' per-person service charges.
    ''' </summary>
    Private _kisiSayisi As Integer
    ''' <summary>
    ''' The constructor does all the work. With an id above zero the receipt is loaded, recalculated
    ''' and saved before New returns; with zero or less the object stays empty.
    ''' </summary>
    Public Sub New(ByVal id As Long)
        _id = 0
        _toplamlar = New Toplamlar
        _masaIdGarsoniyeIcin = 0
        _cari = New Cari
        _urunler = New List(Of SatirClas)
        _cariIndirimTutari = 0
        _dbl = New DataLayer
        _promasyonVarmi = False
        _promasyonVarmiToplam = False
        _geciciGarsoniye = 0
        _kisiSayisi = 0
        _id = id
        If _id > 0 Then
            Hesapla()
        End If
    End Sub
    ''' <summary>
    ''' Only open receipts (KAPANDI=0) are found, so for a closed or unknown id nothing is loaded or
    ''' saved. The ISNULL defaults keep the conversions from failing on null columns, and CARI falls
    ''' back to Sabitler.VarsayilanCari.
    ''' </summary>
    Private Sub Hesapla()
        Using dt As DataTable = _dbl.GetDataTable("SELECT MASA, ISNULL(ID,0) AS ID,ISNULL(CARI," & Sabitler.VarsayilanCari & ") AS CARI,ISNULL(GECICI_GARSONIYE,0) AS GECICI_GARSONIYE,ISNULL(KISI,1) AS KISI FROM POS_GECICI  WHERE KAPANDI=0 AND  ID=" & _id)
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                _masaIdGarsoniyeIcin = Sabitler.Clng_(dt.Rows(0)("MASA"), 0)
                _id = Sabitler.Clng_(dt.Rows(0)("ID").ToString(), 0)
                _cari.Id = Sabitler.Clng_(dt.Rows(0)("CARI").ToString(), 0)
                _geciciGarsoniye = Sabitler.CDec_(dt.Rows(0)("GECICI_GARSONIYE").ToString(), 0)
                _kisiSayisi = Sabitler.CInt_(dt.Rows(0)("KISI").ToString(), 0)

                ' A converted ID of zero skips the line load. The receipt then has no lines, so no
                ' recalculation or save happens.
                If _id <> 0 Then
                    Using dt1 As DataTable = _dbl.GetDataTable("EXEC POS_GECICI_DETAY_VER @POS_GECICI=" & _id)
                        If Not IsNothing(dt1) Then
                            For i As Integer = 0 To dt1.Rows.Count - 1
                                Dim S As New SatirClas
                                S.SatirBilgisiniDatadanOku(dt1.Rows(i))
                                _urunler.Add(S)
                            Next
                        End If
                    End Using
                End If

                ' A receipt without lines is neither recalculated nor saved. AltToplamAl either
                ' returns True or throws, so Kaydet runs whenever it completes.
                If _urunler.Count > 0 Then
                    If AltToplamAl() Then
                        Kaydet()
                    End If

                End If
            End If
        End Using

    End Sub
    ''' <summary>
    ''' Both lookups are keyed only on today's date, so promotions are judged by the current day and
    ''' not by the receipt's date.
    ''' </summary>
    Private Sub PromosyonVarmiKotrol()
        Dim hs As New Hashtable
        hs.Add("TARIH", DateTime.Now.[Date])
        _promasyonVarmi = _dbl.IsFind("PROMASYON_VARMI", hs)
        _promasyonVarmiToplam = _dbl.IsFind("PROMASYON_VARMI_TOPLAM", hs)
        hs.Clear()
    End Sub
    ''' <summary>
    ''' With no active promotion, only the service charge and totals are refreshed. Otherwise every
    ''' line's old promotion is cleared first, so promotions are rebuilt from scratch on each run.
    ''' </summary>
    Private Function AltToplamAl() As Boolean
        Try
            PromosyonVarmiKotrol()
            If Me._promasyonVarmi OrElse Me._promasyonVarmiToplam Then
                Dim hs As New Hashtable()
                hs.Add("ID", Me._id)
                hs.Add("TARIH", DateTime.Now.Date)
                For Each SATIR As SatirClas In Me._urunler
                    SATIR.PromasyonuSil()
                Next
                If _promasyonVarmi Then
                    ' Each result row grants a promoted quantity ADET of barcode BARKOD at price
                    ' FIYAT, spread over matching lines in list order. For example, with ADET 3, a
                    ' first line of Miktar 2 at Fiyat 10 and a promo price of 7, Promasyon is
                    ' 2*10-2*7=6 and 1 unit is left. The next matching line then takes 1*10-1*7=3
                    ' and the quantity reaches 0.
                    Dim DT As DataTable = _dbl.GetDataTable("POS_PROMASYONLAR", hs)
                    If Not IsNothing(DT) AndAlso DT.Rows.Count > 0 Then
                        For i As Integer = 0 To DT.Rows.Count - 1
                            Dim adet As Decimal = CDec_(DT.Rows(i)("ADET"), 0)
                            Dim barkod As String = DT.Rows(i)("BARKOD").ToString
                            Dim fiyat As Decimal = CDec_(DT.Rows(i)("FIYAT"), 0)
                            For Each Satir As SatirClas In Me._urunler
                                If adet > 0 AndAlso Satir.Barkod = barkod Then
                                    If adet <= Satir.Miktar Then
                                        Satir.Promasyon = adet * Satir.Fiyat - adet * fiyat
                                        adet = 0
                                        Satir.KaydetSatir()
                                    ElseIf adet > Satir.Miktar Then
                                        Satir.Promasyon = Satir.Miktar * Satir.Fiyat - Satir.Miktar * fiyat
                                        adet = adet - Satir.Miktar
                                        Satir.KaydetSatir()
                                    End If
                                    ' Stops scanning lines once the promoted quantity is used up.
                                    If adet <= 0 Then
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                        ToplamAl()
                    End If
                End If

                If _promasyonVarmiToplam Then
                    ' Totals are refreshed first so that the subtotal passed as TUTAR includes the
                    ' line promotions just applied.
                    ToplamAl()
                    hs.Add("TUTAR", Me._toplamlar.Tutar)
                    Dim DT As DataTable = _dbl.GetDataTable("POS_PROMASYONLAR_ALT", hs)
                    If Not IsNothing(DT) AndAlso DT.Rows.Count > 0 Then
                        For i As Integer = 0 To DT.Rows.Count - 1
                            Dim adet As Decimal = CDec_(DT.Rows(i)("ADET"), 0)
                            Dim barkod As String = DT.Rows(i)("BARKOD").ToString
                            Dim fiyat As Decimal = CDec_(DT.Rows(i)("FIYAT"), 0)
                            ' Works the same way as the line promotions. Without an Exit For the
                            ' remaining lines are still visited, but the adet > 0 test skips them.
                            For Each Satir As SatirClas In Me._urunler
                                If adet > 0 AndAlso Satir.Barkod = barkod Then
                                    If adet <= Satir.Miktar Then
                                        Satir.Promasyon = adet * Satir.Fiyat - adet * fiyat
                                        adet = 0
                                        Satir.KaydetSatir()
                                    ElseIf adet > Satir.Miktar Then
                                        Satir.Promasyon = Satir.Miktar * Satir.Fiyat - Satir.Miktar * fiyat
                                        adet = adet - Satir.Miktar
                                        Satir.KaydetSatir()
                                    End If

                                End If
                            Next
                        Next
                        ToplamAl()
                    End If
                End If
                ' The service charge is added after promotions, and ToplamAl runs again so the
                ' totals include the new service line.
                Garsoniye()
                ToplamAl()
            Else
                Garsoniye()
                ToplamAl()
            End If
            Return True
        Catch ex As Exception
            ' The exception is passed on to the caller, so Kaydet is skipped.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Totals are rebuilt from zero: ToplamBoslat clears them and every line feeds its values in
    ''' through the Toplamlar setters, each line counting as one in SatirSayisi. AdetSayisi is the
    ''' integer quantity times the integer multiplier.
    ''' </summary>
    Private Sub ToplamAl()
        _cariIndirimTutari = 0
        Me._toplamlar.ToplamBoslat()
        For Each Satir As SatirClas In Me._urunler
            Me._toplamlar.SatirSayisi = 1
            Me._toplamlar.KabSayisi = Satir.Kab
            Me._toplamlar.UrunSayisi = Satir.MiktarInt
            Me._toplamlar.AdetSayisi = Satir.MiktarInt * Satir.CarpanInt
            Me._toplamlar.Tutar = Satir.Tutar
            Me._toplamlar.Puan = New Decimal(Satir.Puan)
            Me._toplamlar.Ikram = Satir.IkramIslemi
            Me._toplamlar.Zayi = Satir.ZayiIslemi
            Me._toplamlar.IskontoSatir = Satir.IskontoTutar
            Me._toplamlar.IskontoSatir = Satir.Promasyon
        Next
        ' The customer discount is a percentage of the line total. For example, Tutar 250 with
        ' IndirimYuzdesi returning 10 gives 25.
        _cariIndirimTutari = (_toplamlar.Tutar / 100) * Sabitler.IndirimYuzdesi(_cari.Iskonto)


        Me._toplamlar.SetTahsilatToDataRefres(_id)

    End Sub
    ''' <summary>
    ''' Builds one header record for POS_GECICI. The saved TUTAR is the line total minus the
    ''' customer discount and the collection discount.
    ''' </summary>
    Private Function Kaydet() As Boolean
        If _urunler.Count > 0 Then
            Dim hs As New Hashtable
            hs.Add("ID", _id)
            hs.Add("TABLO", "POS_GECICI")
            hs.Add("IS", "S")
            hs.Add("CARI", _cari.Id)
            hs.Add("VADE", _cari.Vade)
            hs.Add("VADE_SECENEKLERI", _cari.VadeSecenekleri)
            hs.Add("CARI_ADRES", _cari.CariAdres)
            hs.Add("FIS_TIPI", 0)
            hs.Add("ISKONTO", Me._cari.Iskonto)
            hs.Add("ODENEN_TUTAR", _toplamlar.GetTahsilatTotal)
            hs.Add("IKRAM", _toplamlar.Ikram)
            hs.Add("ZAYI", _toplamlar.Zayi)
            hs.Add("CARI_INDIRIM_TOPLAMI", Me._cariIndirimTutari)
            Dim satirIskontoToplam As Decimal = _toplamlar.IskontoSatir
            hs.Add("SATIR_ISKONTO_TOPLAMI", satirIskontoToplam)

            hs.Add("TAHSILAT_INDIRIM_TOPLAMI", _toplamlar.GetTahsilatIndirimiTotal)
            Dim tutar As Decimal = (_toplamlar.Tutar - _cariIndirimTutari - _toplamlar.GetTahsilatIndirimiTotal)
            hs.Add("TUTAR", tutar)
            hs.Add("LOKASYON", Sabitler.Lokasyon)
            hs.Add("GECICI_ISKONTO", _cari.GeciciIskonto)
            hs.Add("MARKET_KASA_TERAZI_MARKALARI", 300)
            Dim isk As Decimal = _cariIndirimTutari + _toplamlar.GetTahsilatIndirimiTotal
            Dim oran As Decimal
            ' Header discounts become a percentage of the pre-discount amount, line discounts
            ' included. For example, Tutar 200, customer discount 20, collection discount 0 and
            ' line discounts 30 give tutar 180, isk 20 and oran 20*100/230, about 8.70. A zero
            ' denominator yields 0 instead of a division error.
            If (tutar + isk + satirIskontoToplam) <> 0 Then
                oran = ((isk * 100) / (tutar + isk + satirIskontoToplam))
            Else
                oran = 0
            End If
            ' Every line gets the same receipt-level rate. With a zero rate the lines keep
            ' whatever value they already had.
            If oran <> 0 Then
                For Each S As SatirClas In Me._urunler
                    S.FisIskontoOran = oran
                Next
            End If

            ' The list is handed to GetTahsilatIsSave before Save, so anything it adds is saved in
            ' the same call as the header.
            Dim kayitlar As New ArrayList
            kayitlar.Add(hs)
            _toplamlar.GetTahsilatIsSave(kayitlar)
            _dbl.Save(kayitlar, "FIS")
            ' Returns False when the DataLayer records an error for this save. True also covers
            ' the case of a receipt with no lines.
            If _dbl.KayitDurumu.Hatavarmi Then
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Applies only in restaurant mode, for a receipt with lines on a non-zero table. The service
    ''' charge must also be enabled, and the table's parent section (USTID) must be in
    ''' GarsoniyeUygulananBolumler.
    ''' </summary>
    Public Sub Garsoniye()


        If Sabitler.RestorantMi AndAlso Me._urunler.Count <> 0 AndAlso Sabitler.Clng_(_masaIdGarsoniyeIcin, 0) <> 0 Then
            Dim SatisBolumu As Long = _dbl.GetLong("SELECT USTID FROM POS_MASA WHERE ID=" & _masaIdGarsoniyeIcin)
            If GarsoniyeVarmi And GarsoniyeUygulananBolumler.Contains(SatisBolumu) Then
                Dim fisGarsoniyeTutari As Decimal = 0
                Dim garsoniye As Decimal
                If _geciciGarsoniye > 0 Then
                    garsoniye = _geciciGarsoniye
                Else
                    garsoniye = PosGarsoniyeFiyati()
                End If
                ' Walks backwards so that removing a line does not shift the items still to be
                ' visited. Old service lines are deleted through Sil and dropped from the list
                ' only when that succeeds, so re-running the method does not stack charges. Other
                ' lines flagged Garsoniye and not Paket make up the charge base.
                For i As Integer = Me._urunler.Count - 1 To 0 Step -1
                    If Not IsNothing(Me._urunler(i)) Then
                        If Me._urunler(i).Barkod.Trim = PosGarsoniyeUrunu() Then
                            If Not IsNothing(Me._urunler(i)) AndAlso Me._urunler(i).Sil() Then
                                Me._urunler.Remove(Me._urunler(i))
                            End If
                        Else
                            If Me._urunler(i).Garsoniye AndAlso Not Me._urunler(i).Paket Then
                                fisGarsoniyeTutari = fisGarsoniyeTutari + Me._urunler(i).Tutar
                            End If
                        End If
                    End If
                Next
                ' Totals are rebuilt without the removed service line before the new one is added.
                ToplamAl()
                If fisGarsoniyeTutari > 0 Then
                    Dim s As New SatirClas
                    Dim GarsoniyeTutari As Decimal
                    ' Per person, 4 guests at rate 15 give 60. Otherwise the rate is a percentage
                    ' of the base, rounded by YuvarlaSatir, so a base of 400 at rate 10 gives 40.
                    If PosGarsoniyeKisiSayisindan() Then
                        GarsoniyeTutari = New Decimal(Sabitler.CInt_(Me._kisiSayisi, 0)) * garsoniye
                    Else
                        GarsoniyeTutari = Sabitler.YuvarlaSatir(fisGarsoniyeTutari / 100 * garsoniye)
                    End If
                    ' The service product is looked up by its barcode in the default price list.
                    ' If it is not found, no service line is added, but the old one stays removed.
                    Dim dt As DataTable = _dbl.GetDataTable(PosStokArama, New Hashtable From {{"FIYAT_AD", VarsayilanFiyatId}, {"BARKOD", PosGarsoniyeUrunu}, {"SUREDEN", 0}})
                    Try
                        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                            s.Yeni(dt, 1, Me._id, GarsoniyeTutari, 1, 0, Nothing, False, Nothing, 1, 0, "", Nothing, Me._cari)
                            Me._urunler.Add(s)
                            ' Adds only the new line's amount to the totals instead of rebuilding
                            ' them.
                            Me._toplamlar.Tutar = s.Tutar
                        End If
                    Finally
                        If Not IsNothing(dt) Then
                            dt.Dispose()
                        End If
                    End Try
                End If
            End If
        End If
    End Sub

#Region "IDisposable Support"
    ' To detect redundant calls
    Private _disposed As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Disposes the DataLayer and clears the fields, so the object cannot be used afterwards. A
        ' second call does nothing.
        If Not _disposed Then
            If disposing Then
                _id = 0
                _toplamlar = Nothing
                _masaIdGarsoniyeIcin = 0
                _cari = Nothing

                _urunler = Nothing

                _cariIndirimTutari = 0
                _dbl.Dispose()
                _dbl = Nothing
                _promasyonVarmi = False
                _promasyonVarmiToplam = False
                _geciciGarsoniye = 0
                _kisiSayisi = 0
            End If
            _disposed = True
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
