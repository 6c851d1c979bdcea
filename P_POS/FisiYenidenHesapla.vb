' Recalculates an open POS ticket and writes its header back as a receipt. Hesapla reads the open
' POS_GECICI row and its detail lines into _urunler. AltToplamAl then re-applies the day's item
' and basket promotions, rebuilds the service-charge line and refreshes _toplamlar through
' ToplamAl. Kaydet saves the header from _toplamlar and _cariIndirimTutari, so ToplamAl must run
' before it. JSONDocument only holds lists, and PosVade works out a due date for a card payment
' from the bank POS settings and the S_TATILMI calendar.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Net.Http
''' <summary>
''' Each list is created with the object, so callers can add items without a null check.
''' </summary>
Public Class JSONDocument

    Public FiscalItems As New List(Of JSONItem)
    Public Adjustments As New List(Of Adjustment)
    Public Payments As New List(Of PaymentInfo)
    Public FooterNotes As New List(Of String)

End Class
Public Class FisiYenidenHesapla
    Implements IDisposable
    Private _id As Long
    ''' <summary>
    ''' Rebuilt from _urunler by each ToplamAl call and read by Kaydet when it builds the saved
    ''' header.
    ''' </summary>
    Private _toplamlar As New Toplamlar
    ''' <summary>
    ''' Table id from the ticket header; Garsoniye uses it to find the table's parent section.
    ''' </summary>
    Private _masaIdGarsoniyeIcin As Long
    Private _cari As Cari
    Private _urunler As List(Of SatirClas)
    ''' <summary>
    ''' Account discount amount, set by ToplamAl from the current total and used by Kaydet.
    ''' </summary>
    Private _cariIndirimTutari As Decimal
    Private _dbl As DataLayer
    Private _promasyonVarmi As Boolean
    Private _promasyonVarmiToplam As Boolean
    ''' <summary>
    ''' Per-ticket service rate; when it is above zero it replaces PosGarsoniyeFiyati.
    ''' </summary>
    Private _geciciGarsoniye As Decimal
    Private _kisiSayisi As Integer
    ''' <summary>
    ''' An id of zero or less leaves an empty object with no database work. A positive id loads,
    ''' recalculates and saves at once, so failures surface from New.
    ''' </summary>
    Public Sub New(id As Long)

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
    Private Sub Hesapla()
        ' Only a ticket with KAPANDI=0 is read. ISNULL falls back to Sabitler.VarsayilanCari for
        ' the account and to 1 for the guest count. With no row, nothing is loaded or saved.
        Using satirlarDT As DataTable = _dbl.GetDataTable("SELECT MASA, ISNULL(ID,0) AS ID,ISNULL(CARI," & Sabitler.VarsayilanCari & ") AS CARI,ISNULL(GECICI_GARSONIYE,0) AS GECICI_GARSONIYE,ISNULL(KISI,1) AS KISI FROM POS_GECICI  WHERE KAPANDI=0 AND  ID=" & _id)
            If Not IsNothing(satirlarDT) Then
                If satirlarDT.Rows.Count > 0 Then
                    _masaIdGarsoniyeIcin = Clng_(satirlarDT.Rows(0)("MASA"), 0)
                    _id = Clng_(satirlarDT.Rows(0)("ID").ToString, 0)
                    _cari.Id = Clng_(satirlarDT.Rows(0)("CARI").ToString, 0)
                    _geciciGarsoniye = CDec_(satirlarDT.Rows(0)("GECICI_GARSONIYE").ToString, 0)
                    _kisiSayisi = CInt_(satirlarDT.Rows(0)("KISI").ToString, 0)
                    ' The id is re-read from the row, and a zero value skips loading the detail
                    ' lines.
                    If _id <> 0 Then
                        Using detayDT As DataTable = _dbl.GetDataTable("EXEC POS_GECICI_DETAY_VER @POS_GECICI=" & _id)
                            If Not IsNothing(detayDT) Then
                                For i = 0 To detayDT.Rows.Count - 1
                                    Dim tmp As SatirClas = New SatirClas()
                                    tmp.SatirBilgisiniDatadanOku(detayDT.Rows(i))
                                    _urunler.Add(tmp)
                                Next
                            End If
                        End Using
                    End If
                    ' A ticket with no lines is neither recalculated nor saved.
                    If _urunler.Count > 0 Then
                        ' AltToplamAl passes any exception on, so a failed recalculation is never
                        ' saved as a receipt and the caller sees the failure.
                        If AltToplamAl() Then
                            If Not Kaydet() Then
                                Throw New InvalidOperationException("Receipt header could not be saved.")
                            End If
                        End If
                    End If
                End If
            End If
        End Using
    End Sub
    Private Sub PromosyonVarmiKotrol()
        Dim ht As New Hashtable
        ht.Add("TARIH", Date.Now.Date)
        ' Both flags are looked up for today's date, and they choose the branches taken in
        ' AltToplamAl.
        _promasyonVarmi = _dbl.IsFind("PROMASYON_VARMI", ht)
        _promasyonVarmiToplam = _dbl.IsFind("PROMASYON_VARMI_TOPLAM", ht)
        ht.Clear()
    End Sub
    Private Function AltToplamAl() As Boolean
        Try
            PromosyonVarmiKotrol()
            If (_promasyonVarmi = True Or _promasyonVarmiToplam = True) Then
                Dim ht As New Hashtable
                ht.Add("ID", _id)
                ht.Add("TARIH", Date.Now.Date)
                ' Existing promotion amounts are cleared first, so a discount from an earlier run
                ' is not kept when today's rules no longer match.
                For Each item In _urunler
                    item.PromasyonuSil()
                Next
                If _promasyonVarmi Then
                    Dim dt As DataTable = _dbl.GetDataTable("POS_PROMASYONLAR", ht)
                    If Not IsNothing(dt) Then
                        If dt.Rows.Count > 0 Then
                            ' Each promo row spreads ADET units over lines with the same barcode.
                            ' Example: ADET 3, FIYAT 8, then lines of 2 and 5 units at 10. The
                            ' first line gets 2*10-2*8=4 and 1 unit is left. The second gets
                            ' 1*10-1*8=2, and the loop stops.
                            For x = 0 To dt.Rows.Count - 1
                                Dim adet As Decimal = CDec_(dt.Rows(x)("ADET"), 0)
                                Dim barkod As String = dt.Rows(x)("BARKOD").ToString
                                Dim fiyat As Decimal = CDec_(dt.Rows(x)("FIYAT"), 0)
                                For Each ur In _urunler
                                    If (adet > 0 AndAlso ur.Barkod = barkod) Then
                                        If adet <= ur.Miktar Then
                                            ur.Promasyon = (adet * ur.Fiyat) - (adet * fiyat)
                                            adet = 0
                                            ur.KaydetSatir(Nothing)
                                        ElseIf adet > ur.Miktar Then
                                            ur.Promasyon = (ur.Miktar * ur.Fiyat) - (ur.Miktar * fiyat)
                                            adet -= ur.Miktar
                                            ur.KaydetSatir(Nothing)
                                        End If
                                        If adet <= 0 Then Exit For
                                    End If
                                Next
                            Next
                            ToplamAl()
                        End If
                    End If
                End If

                If _promasyonVarmiToplam Then
                    ' ToplamAl runs first, so the basket promotion lookup sees the total after any
                    ' item discounts.
                    ToplamAl()
                    ht.Add("TUTAR", _toplamlar.Tutar)
                    Dim dt As DataTable = _dbl.GetDataTable("POS_PROMASYONLAR_ALT", ht)
                    If Not IsNothing(dt) Then
                        If dt.Rows.Count > 0 Then
                            For x = 0 To dt.Rows.Count - 1
                                Dim adet As Decimal = CDec_(dt.Rows(x)("ADET"), 0)
                                Dim barkod As String = dt.Rows(x)("BARKOD").ToString
                                Dim fiyat As Decimal = CDec_(dt.Rows(x)("FIYAT"), 0)
                                ' This loop has no Exit For, but once adet reaches 0 the adet > 0
                                ' test skips the remaining lines.
                                For Each ur In _urunler
                                    If (adet > 0 AndAlso ur.Barkod = barkod) Then
                                        If adet <= ur.Miktar Then
                                            ur.Promasyon = (adet * ur.Fiyat) - (adet * fiyat)
                                            adet = 0
                                            ur.KaydetSatir(Nothing)
                                        ElseIf adet > ur.Miktar Then
                                            ur.Promasyon = (ur.Miktar * ur.Fiyat) - (ur.Miktar * fiyat)
                                            adet -= ur.Miktar
                                            ur.KaydetSatir(Nothing)
                                        End If
                                    End If
                                Next
                            Next
                            ToplamAl()
                        End If
                    End If
                End If
                ' Garsoniye runs after the promotions, and ToplamAl runs last so the totals
                ' include the service-charge line it may add.
                Garsoniye()
                ToplamAl()
            Else
                Garsoniye()
                ToplamAl()
            End If
        Catch ex As Exception
            ' Lines already written with KaydetSatir stay saved when a later step throws, so the
            ' exception goes on to the caller instead of being dropped.
            Throw
        End Try
        ' The only exit without an exception, so a caller gets either True or the exception.
        Return True
    End Function
    Private Sub ToplamAl()

        ' Totals are cleared and rebuilt from every line. Each line's values go to the Toplamlar
        ' setters, with SatirSayisi set to 1 per line.
        _cariIndirimTutari = 0
        _toplamlar.ToplamBoslat()
        For Each urn In _urunler
            _toplamlar.SatirSayisi = 1
            _toplamlar.KabSayisi = urn.Kab
            _toplamlar.UrunSayisi = urn.MiktarInt
            _toplamlar.AdetSayisi = (urn.MiktarInt * urn.CarpanInt)
            _toplamlar.Tutar = urn.Tutar
            _toplamlar.Puan = urn.Puan
            _toplamlar.Ikram = urn.IkramIslemi
            _toplamlar.Zayi = urn.ZayiIslemi
            _toplamlar.IskontoSatir = urn.IskontoTutar
            _toplamlar.IskontoSatir = urn.Promasyon
        Next
        ' The percentage is applied to the rebuilt total. Example: Tutar 250 and a 10 percent rate
        ' give (250/100)*10 = 25.
        _cariIndirimTutari = ((_toplamlar.Tutar / 100) * Sabitler.IndirimYuzdesi(_cari.Iskonto))
        ' The totals object is given the ticket id so its payment data matches this ticket.
        _toplamlar.SetTahsilatToDataRefres(_id)
    End Sub
    ''' <summary>
    ''' Saves the POS_GECICI header only when there are lines; with none it returns True without
    ''' writing.
    ''' </summary>
    Private Function Kaydet() As Boolean
        If _urunler.Count > 0 Then
            Dim ht As New Hashtable()
            ht.Add("ID", _id)
            ht.Add("TABLO", "POS_GECICI")
            ht.Add("IS", "S")
            ht.Add("CARI", _cari.Id)
            ht.Add("VADE", _cari.Vade)
            ht.Add("VADE_SECENEKLERI", _cari.VadeSecenekleri)
            ht.Add("CARI_ADRES", _cari.CariAdres)
            ht.Add("FIS_TIPI", 0)
            ht.Add("ISKONTO", _cari.Iskonto)
            ht.Add("ODENEN_TUTAR", _toplamlar.GetTahsilatTotal)
            ht.Add("IKRAM", _toplamlar.Ikram)
            ht.Add("ZAYI", _toplamlar.Zayi)
            ht.Add("CARI_INDIRIM_TOPLAMI", _cariIndirimTutari)
            Dim ft As Decimal = _toplamlar.IskontoSatir
            ht.Add("SATIR_ISKONTO_TOPLAMI", ft)
            ht.Add("TAHSILAT_INDIRIM_TOPLAMI", _toplamlar.GetTahsilatIndirimiTotal)
            ' The saved amount is the line total minus the account discount and the payment
            ' discount.
            Dim geciciT As Decimal = ((_toplamlar.Tutar - _cariIndirimTutari) - _toplamlar.GetTahsilatIndirimiTotal)
            ht.Add("TUTAR", geciciT)
            ht.Add("LOKASYON", Lokasyon)
            ht.Add("GECICI_ISKONTO", _cari.GeciciIskonto)
            ht.Add("MARKET_KASA_TERAZI_MARKALARI", 300)
            Dim oran As Decimal = 0
            Dim tahsilatIndirim As Decimal = (_cariIndirimTutari + _toplamlar.GetTahsilatIndirimiTotal)
            Dim topIndi As Decimal = (geciciT + tahsilatIndirim + ft)
            ' The rate is the share of header discounts in the total before any discount: geciciT
            ' plus tahsilatIndirim equals Tutar, so topIndi is Tutar plus line discounts. Example:
            ' Tutar 200, account discount 20, payment discount 0 and line discounts 50 give
            ' 20*100/250 = 8.
            If topIndi <> 0 Then oran = ((tahsilatIndirim * 100) / topIndi)
            ' A zero rate leaves each line's FisIskontoOran unchanged.
            If oran <> 0 Then
                For Each ur In _urunler
                    ur.FisIskontoOran = oran
                Next
            End If
            Dim htKur As New ArrayList
            htKur.Add(ht)
            ' The header table is first in the list handed to GetTahsilatIsSave, and the list is
            ' then saved together under "FIS".
            _toplamlar.GetTahsilatIsSave(htKur)
            _dbl.Save(htKur, "FIS", Nothing)
            ' Hesapla throws when this returns False, so a failed save reaches the caller.
            If _dbl.KayitDurumu.Hatavarmi Then
                Return False
            End If
        End If
        Return True
    End Function
    Public Sub Garsoniye()
        ' Runs only in restaurant mode, with lines, and for a ticket tied to a table.
        If RestorantMi AndAlso _urunler.Count <> 0 AndAlso Clng_(_masaIdGarsoniyeIcin, 0) <> 0 Then
            ' The charge applies only when the table's parent section is in
            ' GarsoniyeUygulananBolumler and GarsoniyeVarmi is set.
            Dim masaUstIdGarsoniyeIcin As Long = _dbl.GetLong("SELECT USTID FROM POS_MASA WHERE ID=" & _masaIdGarsoniyeIcin)
            If (GarsoniyeVarmi And GarsoniyeUygulananBolumler.Contains(masaUstIdGarsoniyeIcin)) Then
                Dim toplamTutarYemekler As Decimal = 0
                Dim garsFiyat As Decimal
                If _geciciGarsoniye > 0 Then
                    garsFiyat = _geciciGarsoniye
                Else
                    garsFiyat = PosGarsoniyeFiyati
                End If
                ' The loop runs backwards so removing a service-charge line does not shift the
                ' lines still to be visited. A line is dropped from the list only if Sil reports
                ' success.
                For i = _urunler.Count - 1 To 0 Step -1
                    If Not IsNothing(_urunler(i)) Then
                        If _urunler(i).Barkod = PosGarsoniyeUrunBarkodu Then
                            If Not IsNothing(_urunler(i)) Then
                                If _urunler(i).Sil(False, "") Then
                                    _urunler.Remove(_urunler(i))
                                End If
                            End If
                        Else
                            ' Only lines flagged for the charge that are not Paket go into the
                            ' base amount.
                            If _urunler(i).Garsoniye AndAlso Not _urunler(i).Paket Then
                                toplamTutarYemekler += _urunler(i).Tutar
                            End If
                        End If
                    End If
                Next
                ' Totals are rebuilt after the old service line is removed, so it is not counted.
                ToplamAl()
                If toplamTutarYemekler > 0 Then
                    Dim GarSatir As New SatirClas
                    Dim GarTutar As Decimal
                    ' Per-guest mode multiplies the guest count by the rate. Otherwise the rate is
                    ' a percentage of the base: base 400 and rate 10 give YuvarlaSatir(40).
                    If PosGarsoniyeKisiSayisindan Then
                        GarTutar = (CInt_(_kisiSayisi, 0) * garsFiyat)
                    Else
                        GarTutar = YuvarlaSatir((toplamTutarYemekler / 100) * garsFiyat)
                    End If
                    ' The charge line is built from the stock record found by the service barcode.
                    ' If the lookup returns no row, no charge line is added.
                    Using GarUrun As DataTable = _dbl.GetDataTable(PosStokArama, New Hashtable From {{"FIYAT_AD", VarsayilanFiyatId}, {"BARKOD", PosGarsoniyeUrunBarkodu}, {"SUREDEN", 0}})
                        If Not IsNothing(GarUrun) Then
                            If GarUrun.Rows.Count > 0 Then
                                GarSatir.Yeni(GarUrun, 1, _id, GarTutar, 1, 0, Nothing, False, Nothing, 1, 0, "", Nothing, _cari)
                                _urunler.Add(GarSatir)
                                ' The new line's amount goes to the totals directly, and
                                ' AltToplamAl's following ToplamAl rebuilds them from all lines.
                                _toplamlar.Tutar = GarSatir.Tutar
                            End If
                        End If
                    End Using
                End If
            End If

        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs the cleanup and skips finalization, since no finalizer work remains.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean = False
    ''' <summary>
    ''' The _disposed flag makes repeated calls do nothing. Managed fields are released only when
    ''' disposing is True.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)

        If Not _disposed Then
            If disposing Then
                _id = 0
                _toplamlar = Nothing
                _masaIdGarsoniyeIcin = 0
                _cari = Nothing
                _urunler = Nothing
                _cariIndirimTutari = 0
                ' The DataLayer is disposed before its reference is cleared; the object cannot run
                ' queries afterwards.
                _dbl.Dispose()
                _dbl = Nothing
                _promasyonVarmi = False
                _promasyonVarmiToplam = False
                _geciciGarsoniye = 0
                _kisiSayisi = 0

            End If

            ' Bu asamada tum dispose edilmesi gireken objeler denir.
            ' Veritabani baglantlari, external dll'ler, varsa
            ' native dosyalar vs. 
        End If
        _disposed = True
    End Sub

End Class

Public Class PosVade
    ''' <summary>
    ''' The due date is the ekGun-th day after today in S_TATILMI. ekGun defaults to 30 when the
    ''' card has no row or a zero GECIS_GUNU.
    ''' </summary>
    Public Shared Function PosVadesiVer(kartId As Long) As Date
        Using dt As DataTable = Sabitler.DblLocal.GetDataTable("SELECT GECIS_GUNU, BANKA_GECIS_SEKLI FROM BANKA_POS  WHERE ID =" & kartId)
            Dim ekGun As Integer = 30
            Dim gecisSekli As Integer = 1
            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    ekGun = CInt_(dt.Rows(0)("GECIS_GUNU"), 0)
                    If ekGun = 0 Then ekGun = 30
                    gecisSekli = CInt_(dt.Rows(0)("BANKA_GECIS_SEKLI"), 0)
                End If
            End If
            Dim sorgu As String
            ' Mode 2 counts only days with TATILMI=0, while other modes count every calendar row.
            ' Example: ekGun 3 in mode 2 gives the third non-holiday day after today.
            If gecisSekli = 2 Then
                sorgu = "SELECT TOP " & ekGun & " GUNAY FROM S_TATILMI WHERE (GUNAY >" & TarihiCevir(Date.Now.Date.ToString) & ") And TATILMI=0 ORDER BY GUNAY"
            Else
                sorgu = "SELECT TOP " & ekGun & " GUNAY FROM S_TATILMI WHERE (GUNAY >" & TarihiCevir(Date.Now.Date.ToString) & ") ORDER BY GUNAY"
            End If

            ' The query lists the days in ascending order, so its last row is the target day, and
            ' that text is converted back to a Date.
            Return TariheCevir(Sabitler.DblLocal.GetTextSonsatir(sorgu))
        End Using

    End Function
End Class
