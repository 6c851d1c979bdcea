' Keeps the running totals of one POS sale (line, product and quantity counts, amount, points,
' treats, waste, line discounts) together with the list of payments (Tahsilat) taken for it. Most
' numeric setters add to their field instead of replacing it, so callers feed in increments, and
' ToplamBoslat zeroes them between sales. Payments are added in memory, loaded from or cancelled
' in the local database by posGecici, and turned into Hashtable rows for saving. Derived totals
' (GenelToplam, GetTahsilatTotal, Kalan) are recomputed from the list on each read. The Ozet
' summary is built lazily and cached until _ozet is set back to Nothing.
Imports P_POS
Namespace Global.QUALALIA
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
    ''' Cached payment summary; Nothing means OzetAl must rebuild it on the next Ozet read.
    ''' </summary>
    Private _ozet As TahsilatOzet
    Private _indirimYapilaBilirTutar As Decimal = 0
    Private _CariIndirimTutari As Decimal


    ''' <summary>
    ''' Unlike the other numeric properties, this setter replaces the value rather than accumulating
    ''' it.
    ''' </summary>
    Public Property CariIndirimTutari As Decimal
        Get
            Return _CariIndirimTutari
        End Get
        Set(value As Decimal)
            _CariIndirimTutari = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing to an Integer or Decimal field gives 0, so every counter here ends at
    ''' zero. CariIndirimTutari and the payment list are left as they are.
    ''' </summary>
    Public Sub ToplamBoslat()
        _satirSayisi = 0
        _urunSayisi = 0
        _adetSayisi = Nothing
        _tutar = 0
        _indirimYapilaBilirTutar = 0
        _puan = 0
        _ikram = Nothing
        _zayi = Nothing
        _iskontoSatir = Nothing
        _kabSayisi = Nothing
        _ozet = Nothing
    End Sub

    ''' <summary>
    ''' Setter accumulates: setting 3 and then 2 leaves SatirSayisi at 5. The same holds for every
    ''' numeric property below except CariIndirimTutari.
    ''' </summary>
    Public Property SatirSayisi As Integer
        Get
            Return _satirSayisi
        End Get
        Set(value As Integer)
            _satirSayisi += value
        End Set
    End Property


    Public Property KabSayisi As Integer
        Get
            Return _kabSayisi
        End Get
        Set(value As Integer)
            _kabSayisi += value
        End Set
    End Property

    Public Property Puan As Decimal
        Get
            Return _puan

        End Get
        Set(value As Decimal)
            _puan += value
        End Set
    End Property




    Public Property UrunSayisi As Integer
        Get
            Return _urunSayisi
        End Get
        Set(value As Integer)
            _urunSayisi += value
        End Set
    End Property

    Public Property AdetSayisi As Integer
        Get
            Return _adetSayisi
        End Get
        Set(value As Integer)
            _adetSayisi += value
        End Set
    End Property

    Public Property Ikram As Decimal
        Get
            Return _ikram
        End Get
        Set(value As Decimal)
            _ikram += value
        End Set
    End Property

    Public Property Zayi As Decimal
        Get
            Return _zayi
        End Get
        Set(value As Decimal)
            _zayi += value
        End Set
    End Property

    Public Property IskontoSatir As Decimal
        Get
            Return _iskontoSatir
        End Get
        Set(value As Decimal)
            _iskontoSatir += value
        End Set
    End Property


    Public Property Tutar As Decimal
        Get
            Return _tutar
        End Get
        Set(value As Decimal)
            _tutar += value
        End Set
    End Property

    Public Property IndirimYapilaBilirTutar As Decimal
        Get
            Return _indirimYapilaBilirTutar
        End Get
        Set(value As Decimal)
            _indirimYapilaBilirTutar += value
        End Set
    End Property

    Private _Tahsilatlar As List(Of Tahsilat) = New List(Of Tahsilat)

    Public ReadOnly Property Tahsilatlar As List(Of Tahsilat)
        Get
            Return _Tahsilatlar
        End Get
    End Property

    ''' <summary>
    ''' Drops in-memory payments that are neither gift cheque rows nor point card rows, clears the
    ''' cached summary, then runs the cancel procedure for the given posGecici and returns its
    ''' SaveRow result.
    ''' </summary>
    Public Function DeleteToDataTahsilat(ByVal posGecici As Long) As Boolean
        If Tahsilatlar.Count > 0 Then
            ' Walks backwards so that RemoveAt does not shift the indexes still to be visited.
            For i As Integer = Tahsilatlar.Count - 1 To 0 Step -1
                Dim t = Tahsilatlar(i)
                If t.HediyeCekiId = 0 AndAlso t.KartId <> Sabitler.PuanKartId Then
                    Tahsilatlar.RemoveAt(i)
                End If
            Next
        End If
        _ozet = Nothing
        Return DblLocal.SaveRow("EXEC POS_TAHSILAT_IPTAL @POS_GECICI=" & posGecici, True)

    End Function

    ''' <summary>
    ''' Sum, in local currency, of payments whose card is a mobile POS; returns 0 when no mobile POS
    ''' is configured. Example: Alacak 10 at KurAlacak 30 adds 300.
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

    ''' <summary>
    ''' Returns a new list with the mobile POS payments in their original order, or an empty list
    ''' when no mobile POS exists.
    ''' </summary>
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

    ''' <summary>
    ''' Builds the same result as MobilPosTahsilatlar, by the same filter.
    ''' </summary>
    Public Function MobilPosTahsilatilari() As List(Of Tahsilat)
        Dim ret As New List(Of Tahsilat)
        If YazarKasaUtil.HasMobilPos = False Then Return ret
        For Each item In Tahsilatlar
            If YazarKasaUtil.IsMobilPos(item.KartId) Then
                ret.Add(item)
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Write-only way to append one payment; it does not clear the cached Ozet.
    ''' </summary>
    Public WriteOnly Property SetTahsilat As Tahsilat
        Set(value As Tahsilat)
            Me.Tahsilatlar.Add(value)
        End Set
    End Property

    ''' <summary>
    ''' Removes payments whose Id is 0, the ones not loaded with a database ID, and resets the
    ''' summary only if the list was not empty.
    ''' </summary>
    Public Sub ClearKayitsizlar()

        If Me.Tahsilatlar.Count > 0 Then
            For i As Integer = Me.Tahsilatlar.Count - 1 To 0 Step -1
                If Me.Tahsilatlar(i).Id = 0 Then
                    Me.Tahsilatlar.RemoveAt(i)
                End If
            Next
            _ozet = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Net local-currency amount paid with the point card: credit times its rate minus debit times
    ''' its rate.
    ''' </summary>
    Public ReadOnly Property GetPuanTotal As Decimal
        Get
            Dim t As Decimal = Nothing
            For Each item In Tahsilatlar
                If item.KartId = Sabitler.PuanKartId Then
                    t += item.Alacak * item.KurAlacak - item.Borc * item.KurBorc
                End If
            Next
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Payment discounts converted with the credit rate, plus gift cheque amounts, which are added
    ''' without a rate.
    ''' </summary>
    Public ReadOnly Property GetTahsilatIndirimiVeHediyecekiTotal As Decimal
        Get
            Dim t As Decimal = 0
            For Each item In Tahsilatlar
                t += item.Indirim * item.KurAlacak + item.HediyeCekiTutar
            Next
            Return t
        End Get
    End Property

    Public ReadOnly Property ToplamTahsilatIndirimi As Decimal
        Get
            Dim t As Decimal = Nothing
            For Each item In Tahsilatlar
                t += item.Indirim * item.KurAlacak
            Next
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Same as the discount and gift cheque total, plus the full local amount of every payment
    ''' flagged Muafiyet.
    ''' </summary>
    Public ReadOnly Property YazarkasaIcinIndirimToplami As Decimal
        Get
            Dim t As Decimal = Nothing
            For Each item In Tahsilatlar
                t += item.Indirim * item.KurAlacak + item.HediyeCekiTutar
                If item.Muafiyet Then
                    t += item.Alacak * item.KurAlacak
                End If
            Next
            Return t
        End Get
    End Property


    ''' <summary>
    ''' Net of all payments, then adds discounts and gift cheques so they count as paid, then
    ''' rounds. Example: Alacak 100, Borc 10, Indirim 5, HediyeCekiTutar 20, all rates 1, gives 90 +
    ''' 25 = 115.
    ''' </summary>
    Public ReadOnly Property GetTahsilatTotal As Decimal
        Get
            Dim t As Decimal = Nothing
            For Each item In Tahsilatlar
                t += item.Alacak * item.KurAlacak - item.Borc * item.KurBorc

            Next
            t += GetTahsilatIndirimiVeHediyecekiTotal
            ' CDec_ falls back to 0 if the rounded value cannot be converted.
            t = CDec_(Yuvarla(t), 0)
            Return t
        End Get
    End Property

    Public ReadOnly Property GetHediyeCekiTotal As Decimal
        Get
            Dim t As Decimal = 0
            For Each item In Tahsilatlar
                t += item.HediyeCekiTutar
            Next
            Return t
        End Get
    End Property

    ''' <summary>
    ''' True when any payment carries gift cheque id hc.
    ''' </summary>
    Function HasHediyeCeki(ByVal hc As Long) As Boolean
        For Each item In Tahsilatlar
            If item.HediyeCekiId = hc Then Return True
        Next
        Return False
    End Function

    Function HasHediyecekiTahsilati() As Boolean
        For Each item In Tahsilatlar
            If item.HediyeCekiId > 0 Then Return True
        Next
        Return False
    End Function

    Function HasKupon() As Boolean
        For Each item In Tahsilatlar
            If item.Kupon > 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Cash is recognised by KartId matching the user's cash register constant.
    ''' </summary>
    Function HasNakit() As Boolean
        For Each item In Tahsilatlar
            If item.KartId = Sabitler.KullaniciKasasi Then Return True
        Next
        Return False
    End Function

    Function HasMobilKasa() As Boolean
        For Each item In Tahsilatlar
            If item.MobilKasa = True Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Meal voucher payments are those with KartId below -2 that are not Muafiyet; returns the name
    ''' of the first one, or an empty string.
    ''' </summary>
    Function GetYemekCekiName() As String
        For Each item In Tahsilatlar
            If item.KartId < -2 AndAlso (item.Muafiyet = False) Then
                Return item.Ad

            End If
        Next
        Return String.Empty
    End Function

    Function HasYemekCeki() As Boolean
        For Each item In Tahsilatlar
            If item.KartId < -2 AndAlso (item.Muafiyet = False) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Sale amount after the customer-account discount; Tutar 200 with CariIndirimTutari 20 gives
    ''' 180.
    ''' </summary>
    Public ReadOnly Property GenelToplam As Decimal
        Get
            Return Tutar - CariIndirimTutari
        End Get
    End Property

    Public ReadOnly Property GenelToplamTahsilatIndirimli As Decimal
        Get
            Return GenelToplam - ToplamTahsilatIndirimi
        End Get
    End Property

    ''' <summary>
    ''' Amount still due; with GenelToplam 180 and GetTahsilatTotal 115 it is 65, and it goes
    ''' negative when overpaid.
    ''' </summary>
    Public ReadOnly Property Kalan As Decimal
        Get
            Return GenelToplam - GetTahsilatTotal
        End Get
    End Property

    ''' <summary>
    ''' Appends one Hashtable per payment to eklenecek, tagged with table POS_TAHSILATLAR and IS
    ''' "S". POS_GECICI is always the placeholder text "FOREGEN_KEY".
    ''' </summary>
    Sub GetTahsilatIsSave(ByRef eklenecek As ArrayList)
        For Each item In Tahsilatlar
            Dim b As New Hashtable
            b.Add("ID", item.Id)
            b.Add("POS_GECICI", "FOREGEN_KEY")
            b.Add("KART_ID", item.KartId)
            b.Add("AD", item.Ad)
            b.Add("DOVIZ_AD_ALACAK", item.DovizAdAlacak)
            b.Add("KUR_ALACAK", item.KurAlacak)
            b.Add("ALACAK", item.Alacak)
            b.Add("DOVIZ_AD_BORC", item.DovizAdBorc)
            b.Add("KUR_BORC", item.KurBorc)
            b.Add("BORC", item.Borc)
            b.Add("YEREL_BORC", item.YerelBorc)
            b.Add("INDIRIM", item.Indirim)
            b.Add("HEDIYE_CEKI_TUTAR", item.HediyeCekiTutar)
            b.Add("HEDIYE_CEKI_ID", item.HediyeCekiId)
            b.Add("PARA_USTU", item.ParaUstu)
            b.Add("KUPON", item.Kupon)
            b.Add("GERI_ODENECK_TUTAR", item.GeriOdenecekTutar)
            b.Add("ISLEM_NAKIT_KASA", Sabitler.KullaniciKasasi)
            b.Add("MUAFIYET", item.Muafiyet)
            b.Add("MOBIL_KASA", item.MobilKasa)
            b.Add("TABLO", "POS_TAHSILATLAR")
            b.Add("IS", "S")
            ' Only rows with an amount to refund get the refund register fields, set to the user's
            ' cash register.
            If item.GeriOdenecekTutar > 0 Then
                b.Add("GERI_ODEME_KASA", Sabitler.KullaniciKasasi)
                b.Add("GERI_ODEME_KASA_AD", Sabitler.SabitText.Nakit)
            End If
            eklenecek.Add(b)

        Next
    End Sub


    ''' <summary>
    ''' Same rows as the overload above, but POS_GECICI carries the real id when posGecici is
    ''' positive and the placeholder otherwise.
    ''' </summary>
    Sub GetTahsilatIsSave(ByRef eklenecek As ArrayList, posGecici As Long)
        For Each item In Tahsilatlar
            Dim b As New Hashtable
            b.Add("ID", item.Id)
            b.Add("POS_GECICI", If(posGecici > 0, posGecici.ToString, "FOREGEN_KEY"))
            b.Add("KART_ID", item.KartId)
            b.Add("AD", item.Ad)
            b.Add("DOVIZ_AD_ALACAK", item.DovizAdAlacak)
            b.Add("KUR_ALACAK", item.KurAlacak)
            b.Add("ALACAK", item.Alacak)
            b.Add("DOVIZ_AD_BORC", item.DovizAdBorc)
            b.Add("KUR_BORC", item.KurBorc)
            b.Add("BORC", item.Borc)
            b.Add("YEREL_BORC", item.YerelBorc)
            b.Add("INDIRIM", item.Indirim)
            b.Add("HEDIYE_CEKI_TUTAR", item.HediyeCekiTutar)
            b.Add("HEDIYE_CEKI_ID", item.HediyeCekiId)
            b.Add("PARA_USTU", item.ParaUstu)
            b.Add("KUPON", item.Kupon)
            b.Add("GERI_ODENECK_TUTAR", item.GeriOdenecekTutar)
            b.Add("ISLEM_NAKIT_KASA", Sabitler.KullaniciKasasi)
            b.Add("MUAFIYET", item.Muafiyet)
            b.Add("MOBIL_KASA", item.MobilKasa)
            b.Add("TABLO", "POS_TAHSILATLAR")
            b.Add("IS", "S")
            If item.GeriOdenecekTutar > 0 Then
                b.Add("GERI_ODEME_KASA", Sabitler.KullaniciKasasi)
                b.Add("GERI_ODEME_KASA_AD", Sabitler.SabitText.Nakit)
            End If
            eklenecek.Add(b)

        Next
    End Sub


    ''' <summary>
    ''' Loads saved payments for posGecici and appends them without clearing the list, so calling it
    ''' twice duplicates rows; 0 means no saved sale and returns at once.
    ''' </summary>
    Public Sub SetTahsilatToData(ByVal posGecici As Long)
        If posGecici = 0 Then Exit Sub
        Using dt = DblLocal.GetDataTable("POS_KAYITLI_TAHSILATLARI_VER @POS_GECICI=" & posGecici)
            If dt.NotNothing Then

                ' Each column is converted with a default (0 or False) so null or bad values do
                ' not throw.
                For i As Integer = 0 To dt.Value.Rows.Count - 1
                    Dim item As New Tahsilat
                    item.Id = Clng_(dt.Value.Rows(i)("ID"), 0)
                    item.KartId = Clng_(dt.Value.Rows(i)("KART_ID"), 0)
                    item.Ad = dt.Value.Rows(i)("AD").ToString
                    item.DovizAdAlacak = Clng_(dt.Value.Rows(i)("DOVIZ_AD_ALACAK"), 0)
                    item.KurAlacak = CDec_(dt.Value.Rows(i)("KUR_ALACAK"), 0)
                    item.Alacak = CDec_(dt.Value.Rows(i)("ALACAK"), 0)
                    item.DovizAdBorc = Clng_(dt.Value.Rows(i)("DOVIZ_AD_BORC"), 0)
                    item.KurBorc = CDec_(dt.Value.Rows(i)("KUR_BORC"), 0)
                    item.Borc = CDec_(dt.Value.Rows(i)("BORC"), 0)
                    item.Indirim = CDec_(dt.Value.Rows(i)("INDIRIM"), 0)
                    item.HediyeCekiTutar = CDec_(dt.Value.Rows(i)("HEDIYE_CEKI_TUTAR"), 0)
                    item.HediyeCekiId = Clng_(dt.Value.Rows(i)("HEDIYE_CEKI_ID"), 0)
                    item.ParaUstu = CDec_(dt.Value.Rows(i)("PARA_USTU"), 0)
                    item.Kupon = Clng_(dt.Value.Rows(i)("KUPON"), 0)
                    item.GeriOdenecekTutar = CDec_(dt.Value.Rows(i)("GERI_ODENECK_TUTAR"), 0)
                    item.Muafiyet = CBool_(dt.Value.Rows(i)("MUAFIYET"), False)
                    item.MobilKasa = CBool_(dt.Value.Rows(i)("MOBIL_KASA"), False)
                    Me.SetTahsilat = item
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Clears the in-memory list before loading, so the list matches the database; the cached Ozet
    ''' is not reset here.
    ''' </summary>
    Public Sub SetTahsilatToDataRefres(ByVal posGecici As Long)
        Me.Tahsilatlar.Clear()
        Me.SetTahsilatToData(posGecici)
    End Sub

    ''' <summary>
    ''' Lazy getter: builds the summary on first read after _ozet was cleared, otherwise returns the
    ''' cached one.
    ''' </summary>
    Public Property Ozet As TahsilatOzet
        Get
            If IsNothing(_ozet) Then OzetAl()
            Return _ozet
        End Get
        Set(value As TahsilatOzet)
            _ozet = value
        End Set
    End Property

    ''' <summary>
    ''' Sorts positive-credit payments into cash, credit account (KartId -1), meal voucher, exempt,
    ''' points and card buckets using raw Alacak with no exchange rate. _ozet is assigned first so
    ''' the Ozet reads below return it without rebuilding.
    ''' </summary>
    Private Sub OzetAl()
        _ozet = New TahsilatOzet
        For Each item In Me.Tahsilatlar
            If item.Alacak > 0 Then
                If item.KartId = Sabitler.KullaniciKasasi Then
                    Ozet.Nakit += item.Alacak
                    Ozet.NakitIslemSayisi += 1
                ElseIf item.KartId = -1 Then
                    Ozet.Veresiye += item.Alacak
                Else
                    ' A non-exempt meal voucher takes over the whole summary: its amount is
                    ' GenelToplam, the other buckets are cleared (KrediKartlari becomes Nothing)
                    ' and the loop stops, so later rows are ignored.
                    If item.KartId < -2 AndAlso item.Muafiyet = False Then
                        Ozet.YemekCeki.Id = item.KartId
                        Ozet.YemekCeki.Ad = item.Ad
                        Ozet.YemekCeki.Tutar = GenelToplam
                        Ozet.Nakit = Nothing
                        Ozet.Veresiye = Nothing
                        Ozet.Kredi = Nothing
                        Ozet.KrediKartlari = Nothing
                        Exit Sub
                    End If
                    If item.KartId < -2 AndAlso item.Muafiyet = True Then
                        Ozet.Muafiyet += item.Alacak
                    Else
                        If item.KartId = Sabitler.PuanKartId Then
                            Ozet.Puan += item.Alacak
                        Else
                            ' Any other card gets its own entry, keeping its instalment count, and
                            ' also adds to the Kredi total.
                            Ozet.KrediKartlari.Add(New TahsilatBilgi With {.Id = item.KartId, .Ad = item.Ad, .Tutar = (item.Alacak), .TaksitSayisi = item.TaksitSayisi})
                            Ozet.Kredi += item.Alacak
                        End If
                    End If
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Returns a clone of the first credit account payment (KartId -1), or Nothing if there is
    ''' none.
    ''' </summary>
    Function GetVeresiyeTahsilat() As Tahsilat
        For Each item In Tahsilatlar
            If item.KartId = -1 Then Return item.Clone
        Next
        Return Nothing
    End Function

End Class
End Namespace
