''' <summary>
''' Keeps the running totals of a sale together with its list of payment entries (Tahsilat) and
''' answers sums and checks over those entries. The numeric setters add to their totals instead of
''' replacing them, and ToplamBoslat is the only way to zero them. Payments enter through
''' SetTahsilat, either one at a time or row by row from SetTahsilatToData, and leave through
''' GetTahsilatIsSave as one Hashtable per entry. The payment summary in _ozet is built lazily by
''' the Ozet getter and set back to Nothing by the methods that remove or reload entries, so the
''' next read rebuilds it.
''' </summary>
Public Class Toplamlar
    Private _satirSayisi As Integer = 0
    Private _urunSayisi As Integer = 0
    Private _adetSayisi As Integer
    Private _tutar As Decimal = 0
    Private _puan As Decimal
    Private _ikram As Decimal
    Private _zayi As Decimal
    Private _iskontoSatir As Decimal
    Private _kabSayisi As Integer
    ''' <summary>
    ''' Cached payment summary; Nothing means OzetAl must run again on the next read of Ozet.
    ''' </summary>
    Private _ozet As TahsilatOzet
    ''' <summary>
    ''' A plain value, unlike the totals below: it is assigned rather than added to, and
    ''' ToplamBoslat leaves it as it is.
    ''' </summary>
    Private _CariIndirimTutari As Decimal

    Public Property CariIndirimTutari() As Decimal
        Get
            Return _CariIndirimTutari
        End Get
        Set(ByVal value As Decimal)
            _CariIndirimTutari = value
        End Set
    End Property
    ''' <summary>
    ''' Zeroes the counters and amounts and drops the cached summary, but leaves CariIndirimTutari
    ''' and the Tahsilatlar list as they are.
    ''' </summary>
    Public Sub ToplamBoslat()
        _satirSayisi = 0
        _urunSayisi = 0
        _adetSayisi = 0
        _tutar = 0
        _puan = 0
        _ikram = 0
        _zayi = 0
        _iskontoSatir = 0
        _kabSayisi = 0
        'Tahsilat ile ilgili olmasına rağmen tahsilat aşamasına göre toplamalara eklememe sebebim:
        '-Birçok formu etkilemesi.
        '-Özellikleri kullanmadan tahsilatsız işlem yaptığı için.
        _ozet = Nothing
    End Sub
    Public Property SatirSayisi() As Integer
        Get
            Return _satirSayisi
        End Get
        Set(ByVal value As Integer)
            ' Adds to the total rather than replacing it: setting 1 and then 2 makes the getter
            ' return 3, and setting a negative value subtracts. The same holds for every setter
            ' below down to Tutar.
            _satirSayisi += value
        End Set
    End Property

    Public Property KabSayisi() As Integer
        Get
            Return _kabSayisi
        End Get
        Set(ByVal value As Integer)
            _kabSayisi += value
        End Set
    End Property
    Public Property Puan() As Decimal
        Get
            Return _puan
        End Get
        Set(ByVal value As Decimal)
            _puan += value
        End Set
    End Property

    Public Property UrunSayisi() As Integer
        Get
            Return _urunSayisi
        End Get
        Set(ByVal value As Integer)
            _urunSayisi += value
        End Set
    End Property

    Public Property AdetSayisi() As Integer
        Get
            Return _adetSayisi
        End Get
        Set(ByVal value As Integer)
            _adetSayisi += value
        End Set
    End Property
    Public Property Ikram() As Decimal
        Get
            Return _ikram
        End Get
        Set(ByVal value As Decimal)
            _ikram += value
        End Set
    End Property
    Public Property Zayi() As Decimal
        Get
            Return _zayi
        End Get
        Set(ByVal value As Decimal)
            _zayi += value
        End Set
    End Property

    Public Property IskontoSatir() As Decimal
        Get
            Return _iskontoSatir
        End Get
        Set(ByVal value As Decimal)
            _iskontoSatir += value
        End Set
    End Property

    Public Property Tutar() As Decimal
        Get
            Return _tutar
        End Get
        Set(ByVal value As Decimal)
            _tutar += value
        End Set
    End Property

    ''' <summary>
    ''' Payment entries of the current receipt; the Ozet summary and all Get...Total properties are
    ''' computed from this list.
    ''' </summary>
    Private _Tahsilatlar As New List(Of Tahsilat)
    Public ReadOnly Property Tahsilatlar As List(Of Tahsilat)
        Get
            Return _Tahsilatlar
        End Get
    End Property
    Public Function DeleteToDataTahsilat(ByVal posGecici As Long) As Boolean
        If Tahsilatlar.Count > 0 Then
            ' Walks backwards so that RemoveAt does not shift the entries that are still to be
            ' visited.
            For i = Tahsilatlar.Count - 1 To 0 Step -1
                Dim tahsilat = Tahsilatlar(i)
                'hediyeceki ve puan dan baska birsey varsa silme
                If (tahsilat.HediyeCekiId = 0 AndAlso tahsilat.KartId <> Sabitler.PuanKartId) Then
                    Tahsilatlar.RemoveAt(i)
                End If
            Next
        End If
        _ozet = Nothing
        ' The list is trimmed before the stored procedure runs, and the result of SaveRow is
        ' returned unchanged.
        Return Sabitler.DblLocal.SaveRow("EXEC POS_TAHSILAT_IPTAL @POS_GECICI=" & posGecici, True)
    End Function
    ''' <summary>
    ''' Appends the given entry without setting the cached summary to Nothing.
    ''' </summary>
    Public WriteOnly Property SetTahsilat() As Tahsilat
        Set(ByVal value As Tahsilat)
            Tahsilatlar.Add(value)
        End Set
    End Property

    ''' <summary>
    ''' Drops the entries with an Id of 0, meaning rows that have no stored Id yet. The summary is
    ''' reset only when the list was not empty.
    ''' </summary>
    Public Sub ClearKayitsizlar()
        If Tahsilatlar.Count > 0 Then
            For i = Tahsilatlar.Count - 1 To 0 Step -1
                If Tahsilatlar(i).Id = 0 Then
                    Tahsilatlar.RemoveAt(i)
                End If
            Next
            _ozet = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Net local amount paid with the points card: credit times its rate minus debit times its
    ''' rate.
    ''' </summary>
    Public ReadOnly Property GetPuanTotal() As Decimal
        Get
            Dim t As Decimal = 0
            For Each tahsilat In Tahsilatlar
                If tahsilat.KartId = Sabitler.PuanKartId Then
                    t += (tahsilat.Alacak * tahsilat.KurAlacak) - (tahsilat.Borc * tahsilat.KurBorc)
                End If
            Next
            Return t
        End Get
    End Property
    ''' <summary>
    ''' Net local amount of all entries, with discounts and gift voucher amounts added back. For
    ''' example, one entry with Alacak 100, KurAlacak 1, Borc 0, Indirim 5 and HediyeCekiTutar 10
    ''' gives 100 + 15 = 115 before rounding.
    ''' </summary>
    Public ReadOnly Property GetTahsilatTotal() As Decimal
        Get
            Dim tahsilatTutar As Decimal = 0
            For Each tahsilat In Tahsilatlar
                tahsilatTutar += (tahsilat.Alacak * tahsilat.KurAlacak) - (tahsilat.Borc * tahsilat.KurBorc)
            Next
            tahsilatTutar += GetTahsilatIndirimiTotal
            ' The sum goes through YuvarlaAlt, and CDec_ then turns the result into a Decimal,
            ' with 0 as its fallback value.
            tahsilatTutar = CDec_(YuvarlaAlt(tahsilatTutar), 0)
            Return tahsilatTutar
        End Get
    End Property
    ''' <summary>
    ''' The discount is converted with the credit rate, while the gift voucher amount is added as it
    ''' stands, with no rate applied.
    ''' </summary>
    Public ReadOnly Property GetTahsilatIndirimiTotal() As Decimal
        Get
            Dim tahsilatTutar As Decimal = 0
            For Each tahsilat In Tahsilatlar
                tahsilatTutar += (tahsilat.Indirim * tahsilat.KurAlacak) + tahsilat.HediyeCekiTutar
            Next
            Return tahsilatTutar
        End Get
    End Property
    Public ReadOnly Property GetHediyeCekiTotal() As Decimal
        Get
            Dim tahsilatTutar As Decimal = 0
            For Each tahsilat In Tahsilatlar
                tahsilatTutar += tahsilat.HediyeCekiTutar
            Next
            Return tahsilatTutar
        End Get
    End Property
    ''' <summary>
    ''' True as soon as any entry carries the given gift voucher id.
    ''' </summary>
    Public Function IsThereHediyeCeki(ByVal hc As Long) As Boolean
        For Each tahsilat In Tahsilatlar
            If tahsilat.HediyeCekiId = hc Then Return True
        Next
        Return False
    End Function
    Public Function IsThereHediyecekiTahsilati() As Boolean
        For Each tahsilat In Tahsilatlar
            If tahsilat.HediyeCekiId > 0 Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' True when any entry has a coupon value above zero.
    ''' </summary>
    Public Function IsThereKupon() As Boolean
        For Each tahsilat In Tahsilatlar
            If tahsilat.Kupon > 0 Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Entries with a card id below -1 are meal vouchers. The name of the first such entry is
    ''' returned, or an empty string if there is none.
    ''' </summary>
    Public Function IsThereYemekCeki() As String
        For Each tahsilat In Tahsilatlar
            If tahsilat.KartId < -1 Then Return tahsilat.Ad
        Next
        Return String.Empty
    End Function
    ''' <summary>
    ''' Receipt total after the account discount. It is the sale total alone and does not depend on
    ''' the payments.
    ''' </summary>
    Public ReadOnly Property GetFisTotal() As Decimal
        Get
            Return Tutar - CariIndirimTutari
        End Get
    End Property
    ''' <summary>
    ''' The same difference, widened to Double for callers that need that type.
    ''' </summary>
    Public ReadOnly Property GetFisTotalDouble() As Double
        Get
            Return Tutar - CariIndirimTutari
        End Get
    End Property
    ''' <summary>
    ''' Adds one Hashtable per entry to eklenecek, with the column names as keys. POS_GECICI holds
    ''' the literal text FOREGEN_KEY here, not a receipt number.
    ''' </summary>
    Public Sub GetTahsilatIsSave(ByRef eklenecek As ArrayList)
        For Each tahsilat In Tahsilatlar
            Dim hs As New Hashtable From {
               {"ID", tahsilat.Id},
               {"POS_GECICI", "FOREGEN_KEY"},
               {"KART_ID", tahsilat.KartId},
               {"AD", tahsilat.Ad},
               {"DOVIZ_AD_ALACAK", tahsilat.DovizAdAlacak},
               {"KUR_ALACAK", tahsilat.KurAlacak},
               {"ALACAK", tahsilat.Alacak},
               {"DOVIZ_AD_BORC", tahsilat.DovizAdBorc},
               {"KUR_BORC", tahsilat.KurBorc},
               {"BORC", tahsilat.Borc},
               {"YEREL_BORC", tahsilat.YerelBorc},
               {"INDIRIM", tahsilat.Indirim},
               {"HEDIYE_CEKI_TUTAR", tahsilat.HediyeCekiTutar},
               {"HEDIYE_CEKI_ID", tahsilat.HediyeCekiId},
               {"PARA_USTU", tahsilat.ParaUstu},
               {"KUPON", tahsilat.Kupon},
                {"GERI_ODENECK_TUTAR", tahsilat.GeriOdenecekTutar},
               {"TABLO", "POS_TAHSILATLAR"}, ' beraber kaydedilmesi içindi kaldirilabilir
               {"IS", "S"}
           }
            ' The refund cash box id and its name are written only for entries with something to
            ' pay back.
            If tahsilat.GeriOdenecekTutar > 0 Then
                hs.Add("GERI_ODEME_KASA", Sabitler.KullaniciKasasi)
                hs.Add("GERI_ODEME_KASA_AD", Sabitler.SabitText.Nakit)
            End If
            eklenecek.Add(hs)
        Next
    End Sub
    ''' <summary>
    ''' Same rows as the other overload, but when posGecici is above zero, for example 42, the
    ''' POS_GECICI key holds the text "42".
    ''' </summary>
    Public Sub GetTahsilatIsSave(ByRef eklenecek As ArrayList, ByVal posGecici As Long)
        For Each tahsilat In Tahsilatlar
            Dim hs As New Hashtable From{
                {"ID", tahsilat.Id},
                {"POS_GECICI", If(posGecici > 0, posGecici.ToString, "FOREGEN_KEY")},
                {"KART_ID", tahsilat.KartId},
                {"AD", tahsilat.Ad},
                {"DOVIZ_AD_ALACAK", tahsilat.DovizAdAlacak},
                {"KUR_ALACAK", tahsilat.KurAlacak},
                {"ALACAK", tahsilat.Alacak},
                {"DOVIZ_AD_BORC", tahsilat.DovizAdBorc},
                {"KUR_BORC", tahsilat.KurBorc},
                {"BORC", tahsilat.Borc},
                {"YEREL_BORC", tahsilat.YerelBorc},
                {"INDIRIM", tahsilat.Indirim},
                {"HEDIYE_CEKI_TUTAR", tahsilat.HediyeCekiTutar},
                {"HEDIYE_CEKI_ID", tahsilat.HediyeCekiId},
                {"PARA_USTU", tahsilat.ParaUstu},
                {"KUPON", tahsilat.Kupon},
                {"GERI_ODENECK_TUTAR", tahsilat.GeriOdenecekTutar},
                {"TABLO", "POS_TAHSILATLAR"}, ' beraber kaydedilmesi içindi kaldirilabilir
               {"IS", "S"}
               }
            If tahsilat.GeriOdenecekTutar > 0 Then
                hs.Add("GERI_ODEME_KASA", Sabitler.KullaniciKasasi)
                hs.Add("GERI_ODEME_KASA_AD", Sabitler.SabitText.Nakit)
            End If
            eklenecek.Add(hs)
        Next
    End Sub
    ''' <summary>
    ''' Appends the stored payments of the given receipt to the current list without clearing it
    ''' first, so calling it twice duplicates the entries.
    ''' </summary>
    Public Sub SetTahsilatToData(posGecici As Long)
        Using dt As DataTable = Sabitler.DblLocal.GetDataTable("POS_KAYITLI_TAHSILATLARI_VER @POS_GECICI=" & posGecici)
            ' A Nothing table from the query ends the method with nothing added.
            If IsNothing(dt) Then Exit Sub
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Each column goes through Clng_ or CDec_ with 0 as its fallback, so an empty or
                ' unreadable value becomes 0.
                Dim t As New Tahsilat With {
                    .Id = Clng_(dt.Rows(i)("ID"), 0),
                    .KartId = Clng_(dt.Rows(i)("KART_ID"), 0),
                    .Ad = dt.Rows(i)("AD").ToString,
                    .DovizAdAlacak = Clng_(dt.Rows(i)("DOVIZ_AD_ALACAK"), 0),
                    .KurAlacak = CDec_(dt.Rows(i)("KUR_ALACAK"), 0),
                    .Alacak = CDec_(dt.Rows(i)("ALACAK"), 0),
                    .DovizAdBorc = Clng_(dt.Rows(i)("DOVIZ_AD_BORC"), 0),
                    .KurBorc = CDec_(dt.Rows(i)("KUR_BORC"), 0),
                    .Borc = CDec_(dt.Rows(i)("BORC"), 0),
                    .Indirim = CDec_(dt.Rows(i)("INDIRIM"), 0),
                    .HediyeCekiTutar = CDec_(dt.Rows(i)("HEDIYE_CEKI_TUTAR"), 0),
                    .HediyeCekiId = Clng_(dt.Rows(i)("HEDIYE_CEKI_ID"), 0),
                    .ParaUstu = CDec_(dt.Rows(i)("PARA_USTU"), 0),
                    .Kupon = Clng_(dt.Rows(i)("KUPON"), 0),
                    .GeriOdenecekTutar = CDec_(dt.Rows(i)("GERI_ODENECK_TUTAR"), 0)
                }
                SetTahsilat = t
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Clears the list before loading, so the list matches the stored rows exactly; the summary is
    ''' reset afterwards.
    ''' </summary>
    Public Sub SetTahsilatToDataRefres(ByVal posGecici As Long)
        _Tahsilatlar.Clear()
        SetTahsilatToData(posGecici)
        _ozet = Nothing
    End Sub
    ''' <summary>
    ''' The getter builds the summary on first use. A value set through the setter is kept until a
    ''' method sets it back to Nothing.
    ''' </summary>
    Public Property Ozet() As TahsilatOzet
        Get
            If IsNothing(_ozet) Then OzetAl()
            Return _ozet
        End Get
        Set(ByVal value As TahsilatOzet)
            _ozet = value
        End Set
    End Property
    ''' <summary>
    ''' A fresh summary is stored in _ozet first, so the Ozet reads below return it directly instead
    ''' of calling OzetAl again.
    ''' </summary>
    Private Sub OzetAl()
        _ozet = New TahsilatOzet
        For Each t In Tahsilatlar
            ' Only entries with a credit amount above zero count; change and refund rows with only
            ' a debit are skipped.
            If t.Alacak > 0 Then
                ' The user's cash box id is checked first, so it is counted as cash before the -1
                ' and below -1 tests.
                If t.KartId = Sabitler.KullaniciKasasi Then
                    Ozet.Nakit += t.Alacak
                    Ozet.NakitIslemSayisi += 1
                ElseIf t.KartId = -1 Then 'Veresiye
                    Ozet.Veresiye += t.Alacak
                ElseIf t.KartId < -1 Then 'Yemek Çeki
                    Ozet.YemekCeki.Id = t.KartId
                    Ozet.YemekCeki.Ad = t.Ad
                    Ozet.YemekCeki.Tutar = GetFisTotal
                    Ozet.Nakit = 0
                    Ozet.Veresiye = 0
                    Ozet.Kredi = 0
                    Ozet.KrediKartlari = Nothing
                    Exit Sub
                ElseIf t.KartId <> Sabitler.PuanKartId Then 'Kredi Kartları
                    Ozet.KrediKartlari.Add(New TahsilatBilgi With {.Id = t.KartId, .Ad = t.Ad, .Tutar = t.Alacak, .TaksitSayisi = t.TaksitSayisi})
                    Ozet.Kredi += t.Alacak
                End If
            End If
        Next
    End Sub

End Class
