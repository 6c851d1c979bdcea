Public Class Toplamlar
    ''' <summary>
    ''' Counters and amounts below are only ever increased through their property setters;
    ''' ToplamBoslat is the only place that sets them back to zero.
    ''' </summary>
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
    ''' Cached payment summary, built lazily by OzetAl on first read of Ozet. ToplamBoslat,
    ''' DeleteToDataTahsilat, ClearKayitsizlar and SetTahsilatToDataRefres set it to Nothing so the
    ''' next read rebuilds it,
    ''' but adding a payment through SetTahsilat does not.
    ''' </summary>
    Private _ozet As TahsilatOzet
    Private _indirimYapilaBilirTutar As Decimal = 0

    'CariIndirim indirim yapýldýðýnda arttýrma indirim yapýldýðýnda azaltýlýr.Indirim tuþlarý ekranýndan yapýlan 
    'indirim kayýtlarý dýþlanýr çünkü o kayýtlar künye i?leminden bir kere yazdýrýlýr daha sonra yeniden yazdýrýlmaz 
    Public Property CariIndirimTutari As Decimal

    ''' <summary>
    ''' Resets every counter, amount and the cached summary for a new receipt. The Tahsilatlar list
    ''' and CariIndirimTutari are left as they are, so callers that need a clean payment list must
    ''' clear it separately.
    ''' </summary>
    Public Sub ToplamBoslat()
        _satirSayisi = 0
        _urunSayisi = 0
        _adetSayisi = 0
        _tutar = 0
        _indirimYapilaBilirTutar = 0
        _puan = 0
        _ikram = 0
        _zayi = 0
        _iskontoSatir = 0
        _kabSayisi = 0
        _ozet = Nothing

    End Sub


    Public Property SatirSayisi() As Integer
        Get
            Return _satirSayisi
        End Get
        Set(ByVal value As Integer)
            ' Assignment adds to the running count instead of replacing it: setting 3 when the
            ' count is 2 leaves 5. Removing lines needs a negative value.
            _satirSayisi += value
        End Set
    End Property

    Public Property KabSayisi() As Integer
        Get
            Return _kabSayisi
        End Get
        Set(ByVal value As Integer)
            ' Accumulates like SatirSayisi: the assigned value is added to the current count.
            _kabSayisi += value
        End Set
    End Property

    Public Property Puan() As Decimal
        Get
            Return _puan
        End Get
        Set(ByVal value As Decimal)
            ' Adds to the stored points; use SetPuan when the total must be replaced.
            _puan += value
        End Set
    End Property

    Public Sub SetPuan(ByRef value As Decimal)
        ' Overwrites the points total outright, unlike the Puan setter, which adds. The ByRef
        ' argument is only read.
        _puan = value
    End Sub



    Public Property UrunSayisi() As Integer
        Get
            Return _urunSayisi
        End Get
        Set(ByVal value As Integer)
            ' Adds the assigned value to the product count; a negative value decrements it.
            _urunSayisi += value
        End Set
    End Property

    Public Property AdetSayisi() As Integer
        Get
            Return _adetSayisi
        End Get
        Set(ByVal value As Integer)
            ' Adds the assigned quantity to the running quantity total.
            _adetSayisi += value
        End Set
    End Property

    Public Property Ikram() As Decimal
        Get
            Return _ikram
        End Get
        Set(ByVal value As Decimal)
            ' Accumulates complimentary amounts; each assignment is added to the total.
            _ikram += value
        End Set
    End Property

    Public Property Zayi() As Decimal
        Get
            Return _zayi
        End Get
        Set(ByVal value As Decimal)
            ' Accumulates waste amounts; each assignment is added to the total.
            _zayi += value
        End Set
    End Property

    Public Property IskontoSatir() As Decimal
        Get
            Return _iskontoSatir
        End Get
        Set(ByVal value As Decimal)
            ' Adds line-level discount. IskontoOncesiToplam adds this back onto Tutar, and
            ' IskontoToplami includes it.
            _iskontoSatir += value
        End Set
    End Property

    Public Property Tutar() As Decimal
        Get
            Return _tutar
        End Get
        Set(ByVal value As Decimal)
            ' Adds to the receipt amount. GenelToplam, Kalan and the discount ratio are all
            ' derived from this running sum.
            _tutar += value
        End Set
    End Property

    Public Property IndirimYapilaBilirTutar() As Decimal
        Get
            Return _indirimYapilaBilirTutar
        End Get
        Set(ByVal value As Decimal)
            ' Adds to the discountable amount rather than replacing it.
            _indirimYapilaBilirTutar += value
        End Set
    End Property

    Private _Tahsilatlar As New List(Of Tahsilat)
    Public ReadOnly Property Tahsilatlar As List(Of Tahsilat)
        Get
            Return _Tahsilatlar
        End Get
    End Property

    ''' <summary>
    ''' Walks the list backwards so RemoveAt does not shift entries that have not been checked yet.
    ''' Entries with a gift voucher id or the points card are kept in memory and all others are
    ''' dropped. The summary cache is then cleared, and the stored procedure cancels the receipt's
    ''' payments in the database. The result of SaveRow is returned.
    ''' </summary>
    Public Function DeleteToDataTahsilat(ByVal posGecici As Long) As Boolean

        If Tahsilatlar.Count > 0 Then
            For i As Integer = Tahsilatlar.Count - 1 To 0 Step -1
                Dim tahsilat As Tahsilat = Tahsilatlar(i)
                If tahsilat.HediyeCekiId = 0 AndAlso
                        tahsilat.KartId <> Sabitler.PuanKartId Then Tahsilatlar.RemoveAt(i)
            Next
        End If

        _ozet = Nothing

        Return Sabitler.DblLocal.SaveRow("EXEC POS_TAHSILAT_IPTAL @POS_GECICI=" & posGecici, True)

    End Function

    Public Function KuponTahsilatiToplami() As Decimal
        KuponTahsilatiToplami = 0
        For Each tahsilat As Tahsilat In Tahsilatlar
            ' Only entries with KartId 119 count here. Each adds Alacak multiplied by its rate, so
            ' 50 at rate 1 plus 10 at rate 2 gives 70.
            If tahsilat.KartId = 119 Then KuponTahsilatiToplami += tahsilat.Alacak * tahsilat.KurAlacak
        Next

    End Function

    Public Function KuponTahsilatlar() As List(Of Tahsilat)
        KuponTahsilatlar = New List(Of Tahsilat)()
        For Each tahsilat As Tahsilat In Tahsilatlar
            ' Returns a new list holding only the KartId 119 entries; an empty list when there are
            ' none.
            If tahsilat.KartId = 119 Then KuponTahsilatlar.Add(tahsilat)
        Next

    End Function

    Public WriteOnly Property SetTahsilat() As Tahsilat
        Set(ByVal value As Tahsilat)
            ' Appends the payment without touching _ozet, so a summary already built does not
            ' include it until the cache is cleared.
            Tahsilatlar.Add(value)
        End Set
    End Property

    ''' <summary>
    ''' Removes entries whose Id is 0, backwards for the same index reason as DeleteToDataTahsilat.
    ''' The summary cache is reset only when the list was not empty.
    ''' </summary>
    Public Sub ClearKayitsizlar()
        If Tahsilatlar.Count > 0 Then
            For i As Integer = Tahsilatlar.Count - 1 To 0 Step -1
                Dim tahsilat As Tahsilat = Tahsilatlar(i)
                If tahsilat.Id = 0 Then Tahsilatlar.RemoveAt(i)
            Next
            _ozet = Nothing
        End If

    End Sub

    Public ReadOnly Property GetPuanTotal As Decimal
        Get
            GetPuanTotal = 0
            For Each tahsilat As Tahsilat In Tahsilatlar
                If tahsilat.KartId = Sabitler.PuanKartId Then
                    ' Net points: the rate-converted credit minus the rate-converted debit, for
                    ' points-card entries only.
                    GetPuanTotal += (tahsilat.Alacak * tahsilat.KurAlacak) - (tahsilat.Borc * tahsilat.KurBorc)
                End If
            Next

        End Get
    End Property

    Public ReadOnly Property GetTahsilatIndirimiVeHediyecekiTotal As Decimal
        Get
            GetTahsilatIndirimiVeHediyecekiTotal = 0
            For Each tahsilat As Tahsilat In Tahsilatlar
                ' Sums every entry's discount converted by its credit rate, plus its gift voucher
                ' amount, which is added without conversion.
                GetTahsilatIndirimiVeHediyecekiTotal += (tahsilat.Indirim * tahsilat.KurAlacak) + tahsilat.HediyeCekiTutar
            Next
        End Get
    End Property


    Public ReadOnly Property ToplamTahsilatIndirimi As Decimal
        Get
            ToplamTahsilatIndirimi = 0
            For Each tahsilat As Tahsilat In Tahsilatlar
                ' Same as the discount part of GetTahsilatIndirimiVeHediyecekiTotal, without gift
                ' voucher amounts.
                ToplamTahsilatIndirimi += tahsilat.Indirim * tahsilat.KurAlacak
            Next
        End Get
    End Property

    ''' <summary>
    ''' Yazar kasa daki indirim alanýna yollamak için girildi
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property YazarkasaIcinIndirimToplami As Decimal
        Get
            YazarkasaIcinIndirimToplami = 0
            For Each tahsilat As Tahsilat In Tahsilatlar
                ' Starts from the same per-entry discount plus gift voucher value as
                ' GetTahsilatIndirimiVeHediyecekiTotal.
                YazarkasaIcinIndirimToplami += tahsilat.Indirim * tahsilat.KurAlacak + tahsilat.HediyeCekiTutar
                'Muafiyetlilerde alacak toplanýyor yani satir baþýna düþen tutar vs.


                If tahsilat.Muafiyet Then
                    ' For exempt entries the whole converted credit also counts as discount.
                    ' Example: Indirim 5, rate 1, HediyeCekiTutar 0, Muafiyet with Alacak 20 gives
                    ' 25.
                    YazarkasaIcinIndirimToplami += tahsilat.Alacak * tahsilat.KurAlacak
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property GetTahsilatTotal As Decimal
        Get
            GetTahsilatTotal = 0
            For Each tahsilat As Tahsilat In Tahsilatlar
                ' Net paid per entry is the converted credit minus the converted debit.
                GetTahsilatTotal += (tahsilat.Alacak * tahsilat.KurAlacak) - (tahsilat.Borc * tahsilat.KurBorc)
            Next
            ' Discounts and gift vouchers count as paid. Example: Alacak 100, Borc 20, Indirim 5,
            ' HediyeCekiTutar 10, all at rate 1, gives 80 + 15 = 95.
            GetTahsilatTotal = GetTahsilatTotal + GetTahsilatIndirimiVeHediyecekiTotal
            ' The sum is rounded with Sabitler.Yuvarla, and CDec_ falls back to 0 if the result
            ' cannot be converted.
            GetTahsilatTotal = Sabitler.CDec_(Sabitler.Yuvarla(GetTahsilatTotal), 0D)
        End Get
    End Property

    Public ReadOnly Property GetHediyeCekiTotal As Decimal
        Get
            GetHediyeCekiTotal = 0
            For Each tahsilat As Tahsilat In Tahsilatlar
                ' Raw sum of gift voucher amounts, with no rate applied.
                GetHediyeCekiTotal += tahsilat.HediyeCekiTutar
            Next
        End Get
    End Property


    Public ReadOnly Property GetPrivateKartNakitOlmayanToplam As Decimal
        Get
            GetPrivateKartNakitOlmayanToplam = 0
            For Each tahsilat As Tahsilat In Tahsilatlar
                ' Counts only private-card entries that have a gift voucher id and KartId below
                ' -2. Entries that YazarKasaUtil marks as cash-printed meal vouchers are skipped,
                ' and Alacak is summed without its rate.
                If tahsilat.KartId < -2 AndAlso tahsilat.Ad = Sabitler.PrivateCardType AndAlso tahsilat.HediyeCekiId > 0 Then
                    If Not YazarKasaUtil.IsNakitKesilecekYemekCeki(tahsilat.KartId) Then
                        GetPrivateKartNakitOlmayanToplam += tahsilat.Alacak
                    End If
                End If
            Next
        End Get
    End Property

    Public Function HasHediyeCeki(ByVal hc As Long) As Boolean
        Dim returnval As Boolean = False
        For Each tahsilat As Tahsilat In Tahsilatlar
            ' Returns on the first match. Passing 0 matches any entry that carries no gift
            ' voucher.
            If tahsilat.HediyeCekiId = hc Then
                Return True
            End If
        Next
        Return returnval
    End Function

    Public Function HasHediyecekiTahsilati() As Boolean
        For Each tahsilat As Tahsilat In Tahsilatlar
            If tahsilat.HediyeCekiId > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function HasKupon() As Boolean
        For Each tahsilat As Tahsilat In Tahsilatlar
            If tahsilat.Kupon > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function TumTahsilatlarKuponluMu() As Boolean
        ' An empty list yields False, so "all coupon" is never true for a receipt with no
        ' payments.
        If Tahsilatlar.Count = 0 Then Return False
        For Each tahsilat As Tahsilat In Tahsilatlar
            ' A single entry with Kupon 0 makes the whole answer False.
            If tahsilat.Kupon = 0 Then Return False
        Next
        Return True
    End Function

    Public Function HasNakit() As Boolean
        For Each tahsilat As Tahsilat In Tahsilatlar
            ' Cash is recognised by KartId equal to the user's cash register id, the same test
            ' OzetAl uses for Nakit.
            If tahsilat.KartId = Sabitler.KullaniciKasasi Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function HasMobilKasa() As Boolean
        For Each tahsilat As Tahsilat In Tahsilatlar
            If tahsilat.MobilKasa Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function GetYemekCekiName() As String
        For Each tahsilat As Tahsilat In Tahsilatlar
            ' Meal-voucher test shared with HasYemekCeki and OzetAl: KartId below -2 and not
            ' exempt. The first match's name is returned, otherwise an empty string.
            If tahsilat.KartId < -2 AndAlso Not tahsilat.Muafiyet Then
                Return tahsilat.Ad
            End If
        Next
        Return String.Empty
    End Function

    Public Function HasYemekCeki() As Boolean
        For Each tahsilat As Tahsilat In Tahsilatlar
            If tahsilat.KartId < -2 AndAlso Not tahsilat.Muafiyet Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function HasNakitOlmayanYemekCeki() As Boolean
        For Each tahsilat As Tahsilat In Tahsilatlar
            If tahsilat.KartId < -2 AndAlso Not tahsilat.Muafiyet Then
                ' Among non-exempt meal-voucher entries, only those that YazarKasaUtil does not
                ' mark as cash-printed make this True.
                If Not YazarKasaUtil.IsNakitKesilecekYemekCeki(tahsilat.KartId) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    Public ReadOnly Property GenelToplam As Decimal
        Get
            ' Receipt total after the account discount, but before any discount carried on
            ' payments.
            Return _tutar - CariIndirimTutari
        End Get
    End Property

    Public ReadOnly Property GenelToplamTahsilatIndirimli As Decimal
        Get
            ' Further reduces GenelToplam by payment-level discounts, without gift vouchers.
            Return GenelToplam - ToplamTahsilatIndirimi
        End Get
    End Property

    Public ReadOnly Property Kalan As Decimal
        Get
            ' Still to be paid. Example: Tutar 120 and CariIndirimTutari 5 give GenelToplam 115;
            ' with GetTahsilatTotal 95, Kalan is 20. The value goes negative when more has been
            ' paid than is owed.
            Return GenelToplam - GetTahsilatTotal()
        End Get
    End Property

    Public ReadOnly Property IskontoToplami As Decimal
        Get
            ' Every kind of reduction together: account discount, payment discounts with gift
            ' vouchers, and line discounts.
            Return CariIndirimTutari + GetTahsilatIndirimiVeHediyecekiTotal + IskontoSatir
        End Get
    End Property

    Public ReadOnly Property IskontoOncesiToplam As Decimal
        Get
            ' Tutar is held after line discounts, so adding IskontoSatir back gives the
            ' pre-discount amount.
            Return _tutar + IskontoSatir
        End Get
    End Property

    Public ReadOnly Property ToplamIndirimOrani As Decimal
        Get
            ' Guards the division for an empty or zero-value receipt.
            If IskontoOncesiToplam = 0 Then Return 0
            ' Percentage of the pre-discount total. Example: Tutar 90, IskontoSatir 10 and no
            ' other discounts give 10 × 100 / 100 = 10.
            Return Sabitler.Yuvarla((IskontoToplami * 100) / IskontoOncesiToplam)
        End Get
    End Property

    ''' <summary>
    ''' Appends one Hashtable per payment to the caller's list. Keys are column names of
    ''' POS_TAHSILATLAR, with TABLO naming the table and IS set to "S".
    ''' </summary>
    Public Sub GetTahsilatIsSave(ByRef eklenecek As ArrayList)
        For Each tahsilat As Tahsilat In Tahsilatlar

            Dim h As New Hashtable()

            h.Add("ID", tahsilat.Id)
            ' This overload always writes the literal text "FOREGEN_KEY" into POS_GECICI rather
            ' than an id.
            h.Add("POS_GECICI", "FOREGEN_KEY")
            h.Add("KART_ID", tahsilat.KartId)
            h.Add("AD", tahsilat.Ad)
            h.Add("DOVIZ_AD_ALACAK", tahsilat.DovizAdAlacak)
            h.Add("KUR_ALACAK", tahsilat.KurAlacak)
            h.Add("ALACAK", tahsilat.Alacak)
            h.Add("DOVIZ_AD_BORC", tahsilat.DovizAdBorc)
            h.Add("KUR_BORC", tahsilat.KurBorc)
            h.Add("BORC", tahsilat.Borc)
            h.Add("YEREL_BORC", tahsilat.YerelBorc)
            h.Add("INDIRIM", tahsilat.Indirim)
            h.Add("HEDIYE_CEKI_TUTAR", tahsilat.HediyeCekiTutar)
            h.Add("HEDIYE_CEKI_ID", tahsilat.HediyeCekiId)
            h.Add("PARA_USTU", tahsilat.ParaUstu)
            h.Add("KUPON", tahsilat.Kupon)
            ' The key spelling GERI_ODENECK_TUTAR matches the column read back in
            ' SetTahsilatToData; both must change together.
            h.Add("GERI_ODENECK_TUTAR", tahsilat.GeriOdenecekTutar)
            ' Filled from the current user's cash register for every entry, whatever its card.
            h.Add("ISLEM_NAKIT_KASA", Sabitler.KullaniciKasasi)
            h.Add("MUAFIYET", tahsilat.Muafiyet)
            h.Add("MOBIL_KASA", tahsilat.MobilKasa)
            h.Add("TABLO", "POS_TAHSILATLAR")
            h.Add("IS", "S")

            ' Refund register keys are present only when an amount is to be paid back, so
            ' consumers cannot assume these keys exist.
            If (tahsilat.GeriOdenecekTutar > 0) Then
                With h
                    .Add("GERI_ODEME_KASA", Sabitler.KullaniciKasasi)
                    .Add("GERI_ODEME_KASA_AD", Sabitler.SabitText.Nakit)
                End With
            End If

            eklenecek.Add(h)
        Next
    End Sub

    ''' <summary>
    ''' Same row layout as the other overload, except that POS_GECICI is filled from the given id.
    ''' </summary>
    Public Sub GetTahsilatIsSave(ByRef eklenecek As ArrayList, ByVal posGecici As Long)
        For Each tahsilat As Tahsilat In Tahsilatlar

            ' A positive id is written as text, while 0 or a negative value falls back to the same
            ' literal as the one-argument overload.
            Dim posGeciciKey As String = If(posGecici > 0, posGecici.ToString(), "FOREGEN_KEY")
            Dim h As New Hashtable()

            h.Add("ID", tahsilat.Id)
            h.Add("POS_GECICI", posGeciciKey)
            h.Add("KART_ID", tahsilat.KartId)
            h.Add("AD", tahsilat.Ad)
            h.Add("DOVIZ_AD_ALACAK", tahsilat.DovizAdAlacak)
            h.Add("KUR_ALACAK", tahsilat.KurAlacak)
            h.Add("ALACAK", tahsilat.Alacak)
            h.Add("DOVIZ_AD_BORC", tahsilat.DovizAdBorc)
            h.Add("KUR_BORC", tahsilat.KurBorc)
            h.Add("BORC", tahsilat.Borc)
            h.Add("YEREL_BORC", tahsilat.YerelBorc)
            h.Add("INDIRIM", tahsilat.Indirim)
            h.Add("HEDIYE_CEKI_TUTAR", tahsilat.HediyeCekiTutar)
            h.Add("HEDIYE_CEKI_ID", tahsilat.HediyeCekiId)
            h.Add("PARA_USTU", tahsilat.ParaUstu)
            h.Add("KUPON", tahsilat.Kupon)
            h.Add("GERI_ODENECK_TUTAR", tahsilat.GeriOdenecekTutar)
            h.Add("ISLEM_NAKIT_KASA", Sabitler.KullaniciKasasi)
            h.Add("MUAFIYET", tahsilat.Muafiyet)
            h.Add("MOBIL_KASA", tahsilat.MobilKasa)
            h.Add("TABLO", "POS_TAHSILATLAR")
            h.Add("IS", "S")

            ' As above, refund register keys are added only for a positive refund amount.
            If (tahsilat.GeriOdenecekTutar > 0) Then
                With h
                    .Add("GERI_ODEME_KASA", Sabitler.KullaniciKasasi)
                    .Add("GERI_ODEME_KASA_AD", Sabitler.SabitText.Nakit)
                End With
            End If

            eklenecek.Add(h)
        Next
    End Sub

    ''' <summary>
    ''' A zero id returns immediately and leaves the list unchanged. Loaded rows are appended to
    ''' whatever is already in Tahsilatlar, and _ozet is not reset here.
    ''' </summary>
    Public Sub SetTahsilatToData(ByVal posGecici As Long)

        If posGecici = 0 Then Return

        ' The Using block disposes the result table after the rows are read.
        Using dt As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("POS_KAYITLI_TAHSILATLARI_VER @POS_GECICI=" & posGecici)

            ' When the result holds no table, nothing is added.
            If dt.NotNothing() Then
                For i As Integer = 0 To dt.Value.Rows.Count - 1

                    ' Each column goes through a Sabitler converter with a fallback (0, 0D, or
                    ' False), so empty or unconvertible cells become those defaults instead of
                    ' failing.
                    Dim tahsilat As New Tahsilat() With {
                    .Id = Sabitler.Clng_(dt.Value.Rows(i)("ID"), 0L),
                    .KartId = Sabitler.Clng_(dt.Value.Rows(i)("KART_ID"), 0L),
                    .Ad = dt.Value.Rows(i)("AD").ToString(),
                    .DovizAdAlacak = Sabitler.Clng_(dt.Value.Rows(i)("DOVIZ_AD_ALACAK"), 0L),
                    .KurAlacak = Sabitler.CDec_(dt.Value.Rows(i)("KUR_ALACAK"), 0D),
                    .Alacak = Sabitler.CDec_(dt.Value.Rows(i)("ALACAK"), 0D),
                    .DovizAdBorc = Sabitler.Clng_(dt.Value.Rows(i)("DOVIZ_AD_BORC"), 0L),
                    .KurBorc = Sabitler.CDec_(dt.Value.Rows(i)("KUR_BORC"), 0D),
                    .Borc = Sabitler.CDec_(dt.Value.Rows(i)("BORC"), 0D),
                    .Indirim = Sabitler.CDec_(dt.Value.Rows(i)("INDIRIM"), 0D),
                    .HediyeCekiTutar = Sabitler.CDec_(dt.Value.Rows(i)("HEDIYE_CEKI_TUTAR"), 0D),
                    .HediyeCekiId = Sabitler.Clng_(dt.Value.Rows(i)("HEDIYE_CEKI_ID"), 0L),
                    .ParaUstu = Sabitler.CDec_(dt.Value.Rows(i)("PARA_USTU"), 0D),
                    .Kupon = Sabitler.Clng_(dt.Value.Rows(i)("KUPON"), 0L),
                    .GeriOdenecekTutar = Sabitler.CDec_(dt.Value.Rows(i)("GERI_ODENECK_TUTAR"), 0D),
                    .Muafiyet = Sabitler.CBool_(dt.Value.Rows(i)("MUAFIYET"), False),
                    .MobilKasa = Sabitler.CBool_(dt.Value.Rows(i)("MOBIL_KASA"), False)
            }

                    ' Goes through SetTahsilat, so loading follows the same append path as a newly
                    ' entered payment.
                    Me.SetTahsilat = tahsilat
                Next i

            End If

        End Using
    End Sub

    Public Sub SetTahsilatToDataRefres(ByVal posGecici As Long)
        ' Clearing first keeps the reload from duplicating entries that SetTahsilatToData would
        ' otherwise append. The summary cache is reset so Ozet is rebuilt from the reloaded list.
        Me.Tahsilatlar.Clear()
        Me.SetTahsilatToData(posGecici)
        _ozet = Nothing
    End Sub

    Public Property Ozet() As TahsilatOzet
        Get
            ' Builds the summary lazily. Assigning Nothing through the setter forces a rebuild on
            ' the next read.
            If IsNothing(_ozet) Then OzetAl()
            Return _ozet
        End Get
        Set(value As TahsilatOzet)
            _ozet = value
        End Set
    End Property
    Private Sub OzetAl()

        ' _ozet is assigned before the loop, so the Me.Ozet reads below return this object instead
        ' of calling OzetAl again.
        _ozet = New TahsilatOzet

        For Each tahsilat As Tahsilat In Tahsilatlar
            ' Only entries with a positive credit are summarised; pure change or debit rows are
            ' ignored.
            If tahsilat.Alacak > 0 Then
                If tahsilat.KartId = Sabitler.KullaniciKasasi Then
                    ' Cash uses YerelTahsilatTutari and also counts transactions and change given.
                    ' Veresiye and card totals below use raw Alacak.
                    Me.Ozet.Nakit += tahsilat.YerelTahsilatTutari()
                    Me.Ozet.NakitIslemSayisi += 1
                    Me.Ozet.ParaUstu += tahsilat.ParaUstu
                ElseIf tahsilat.KartId = -1 Then
                    Me.Ozet.Veresiye += tahsilat.Alacak
                Else
                    'Yemek Kartý
                    If tahsilat.KartId < -2 AndAlso Not tahsilat.Muafiyet AndAlso Not Sabitler.HariciOdemeIdleri.Contains(tahsilat.BkmId) Then
                        ' A non-exempt meal card that is not an external payment takes over the
                        ' summary. The whole GenelToplam is booked to it, and totals gathered so
                        ' far for cash, Veresiye and credit are cleared.
                        Me.Ozet.YemekCeki.Id = tahsilat.KartId
                        Me.Ozet.YemekCeki.Ad = tahsilat.Ad
                        Me.Ozet.YemekCeki.Tutar = Me.GenelToplam
                        Me.Ozet.Nakit = 0
                        Me.Ozet.Veresiye = 0
                        Me.Ozet.Kredi = 0
                        Me.Ozet.KrediKartlari = Nothing
                        ' The loop stops here, so payments after the meal card are not summarised
                        ' at all.
                        Exit For
                    ElseIf tahsilat.KartId < -2 AndAlso tahsilat.Muafiyet AndAlso Not Sabitler.HariciOdemeIdleri.Contains(tahsilat.BkmId) Then
                        ' Exempt entries below -2 are only added to Muafiyet.
                        Me.Ozet.Muafiyet += tahsilat.Alacak
                    ElseIf tahsilat.KartId < -2 AndAlso Not tahsilat.Muafiyet AndAlso Sabitler.HariciOdemeIdleri.Contains(tahsilat.BkmId) Then
                        ' External payments keep a per-entry record with instalments and bank id,
                        ' as well as a running total.
                        Me.Ozet.HariciOdemeler.Add(New TahsilatBilgi() With {
                                                   .Id = tahsilat.KartId,
                                                   .Ad = tahsilat.Ad,
                                                   .Tutar = tahsilat.Alacak,
                                                   .TaksitSayisi = tahsilat.TaksitSayisi,
                                                   .BankId = tahsilat.BkmId
                                                   })
                        Me.Ozet.HariciOdeme += tahsilat.Alacak
                    ElseIf tahsilat.KartId = Sabitler.PuanKartId Then
                        ' Points-card credit goes to the Puan total.
                        Me.Ozet.Puan += tahsilat.Alacak
                    ElseIf tahsilat.KartId = 119 Then
                        ' KartId 119 is also added to the Puan total, the same value
                        ' KuponTahsilatiToplami sums.
                        Me.Ozet.Puan += tahsilat.Alacak
                    Else
                        ' Every remaining card becomes a credit card record and is added to Kredi.
                        Me.Ozet.KrediKartlari.Add(New TahsilatBilgi() With {
                                                  .Id = tahsilat.KartId,
                                                  .Ad = tahsilat.Ad,
                                                  .Tutar = tahsilat.Alacak,
                                                  .TaksitSayisi = tahsilat.TaksitSayisi,
                                                   .BankId = tahsilat.BkmId
                                                  })
                        Me.Ozet.Kredi += tahsilat.Alacak
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns Clone() of the first entry with KartId -1, the same id OzetAl books as Veresiye, or
    ''' Nothing when there is none.
    ''' </summary>
    Public Function GetVeresiyeTahsilat() As Tahsilat
        For Each tahsilat As Tahsilat In Tahsilatlar
            If tahsilat.KartId = -1 Then
                Return tahsilat.Clone()
            End If
        Next
        Return Nothing
    End Function


    ' joined from Toplamlar.2.vb (left-out copy): members the built program calls
    Public ReadOnly Property GetTahsilatIndirimiTotal() As Decimal
        Get
            Dim tahsilatTutar As Decimal = 0
            For Each tahsilat In Tahsilatlar
                ' Indirim is multiplied by the receipt rate, but HediyeCekiTutar is added without
                ' a rate.
                tahsilatTutar += (tahsilat.Indirim * tahsilat.KurAlacak) + tahsilat.HediyeCekiTutar
            Next
            Return tahsilatTutar
        End Get
    End Property
    Public ReadOnly Property GetFisTotal() As Decimal
        Get
            Return Tutar - CariIndirimTutari
        End Get
    End Property
    ' joined from Toplamlar.2.vb (left-out copy): called by BekoMain
    Public ReadOnly Property GetFisTotalDouble() As Double
        Get
            Return Tutar - CariIndirimTutari
        End Get
    End Property
    ' joined from Toplamlar.vb (left-out copy): members the built program calls
    ''' <summary>
    ''' Returns 0 when no mobile POS is configured. Amounts are converted with KurAlacak.
    ''' </summary>
    Public Function MobilPosTahsilatiToplami() As Decimal
        If YazarKasaUtil.HasMobilPos = False Then Return Nothing
        Dim t As Decimal = Nothing
        For Each item In Tahsilatlar
            If YazarKasaUtil.IsMobilPos(item.KartId) Then
                t += (item.Alacak * item.KurAlacak)
            End If
        Next
        Return t
    End Function

    Public Function MobilPosTahsilatlar() As List(Of Tahsilat)
        Dim ret As New List(Of Tahsilat)
        If YazarKasaUtil.HasMobilPos = False Then Return ret
        For Each item In Tahsilatlar
            If YazarKasaUtil.IsMobilPos(item.KartId) Then
                ret.Add(item)
            End If
        Next
        Return ret
    End Function
End Class
