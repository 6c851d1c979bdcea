Imports Utility
Imports Extensions
Public Class SatirClas
#Region "LocalSatir"
    ''' <summary>
    ''' Raw discount text as last normalised by the Iskonto setter, without any happy-hour rate; the
    ''' Iskonto getter appends that rate on read.
    ''' </summary>
    Private _iskonto As String = String.Empty
    Private _fiyat As Decimal = 0
    Property Miktar As Decimal
    ''' <summary>
    ''' Cached line total, written only by TutarHesapla; the Tutar property recalculates it on every
    ''' read.
    ''' </summary>
    Private _tutar As Decimal
    ''' <summary>
    ''' Add-on items (UrunEki) of this line; the Urunekleri setter recomputes their price and amount
    ''' totals.
    ''' </summary>
    Private _urunekleri As New ArrayList
    ''' <summary>
    ''' Items sold together with this line (BirlikteSatilan); the UrunekleriBirlikteSatilanlar
    ''' setter recomputes their totals.
    ''' </summary>
    Private _uruneklerBirlikteSatilanlar As New ArrayList
    Property TahsilEdildi As Boolean
    ''' <summary>
    ''' Defaults to 1, and the Sandalye setter leaves it there unless Sabitler.IsRestorant is set.
    ''' </summary>
    Private _sandalye As Long = 1
    Private _mars As Integer = 0
    ''' <summary>
    ''' Promotion amount subtracted from the total at the end of TutarHesapla; see the Promasyon
    ''' setter for how assignments combine.
    ''' </summary>
    Private _promasyon As Decimal = 0
    ''' <summary>
    ''' Markup percentage already applied to Fiyat; the Arttirim setter undoes the old markup before
    ''' applying a new one.
    ''' </summary>
    Private _arttirim As Decimal = 0
    ''' <summary>
    ''' Backing value for MasaFis; once it is non-zero, later assignments are ignored.
    ''' </summary>
    Private _masa As Long = 0
    Private _ad As String
    Property StokBirim As String
    Property Garsoniye As Boolean
    Property SeriNo As String
    Property PartiNo As String = String.Empty
    Property Zaman As DateTime
    Property PostaTutarSuredenHesaplanir As Boolean
    Property Sira As Integer = 0
    Property ListeFiyati As Decimal

    Property PosGeciciId As Long
    Property Yazildi As Boolean
    Property IkramOncesiFiyat As Decimal = 0
    Property Saat As DateTime
    Property IslemDurumu As Long = 0
    Property StokBirimId As Long
    Property Carpan As Decimal
    Property FiyatCarpani As Decimal
    ''' <summary>
    ''' Takes the current user from Sabitler when the object is created; SetRowProperty overwrites
    ''' it for loaded lines.
    ''' </summary>
    Property Garson As Long = Sabitler.Kullanici
    Property GarsonAd As String = Sabitler.KullaniciAd
    Property IskontoTutar As Decimal
    ''' <summary>
    ''' When True, SetRowProperty no longer recomputes Miktar from elapsed time for time-charged
    ''' lines.
    ''' </summary>
    Public SureDurdur As Boolean = False
    Property Id As Long
    Property Stok As Long
    Property Barkod As String
    Property Yazici As Integer
    Property Yazici2 As Integer
    Property Yazici3 As Integer

    Property SerinoZorunlu As Boolean
    Property PartiNoZorunlu As Boolean
    Property KdvParekende As Decimal
    Property DovizAd As Long
    Property KdvDahilmi As Boolean
    Property SonAlisFiyat As Decimal
    Property Departman As Long
    Property BirlikteSatilanlarinFiyati As Decimal
    Property BirliketeSatilanlatTutari As Decimal
    Property UrunEklerininFiyati As Decimal = 0
    Property UruneklerininTutari As Decimal = 0

    Public PuanVeremez As Boolean = False

    Property FiyatId As Long
    Property HapyHours As HapyHouse
    Property Paket As Boolean
    Property Kab As Integer
    Property Puan As Decimal
    Property Ad As String
        Get
            Return _ad
        End Get
        Set(ByVal value As String)
            ' Nothing becomes an empty string. Each pair of spaces is replaced once, left to
            ' right, so four spaces shrink to two rather than one, and the result is then trimmed.
            If Not IsNothing(value) Then
                _ad = value.Replace("  ", " ").Trim
            Else
                _ad = String.Empty
            End If
        End Set
    End Property

    Property MasaFis As Long
        Get
            Return _masa
        End Get
        Set(ByVal value As Long)
            ' The table/receipt is fixed on first non-zero assignment; this also decides whether
            ' Mars can hold a value.
            If _masa = 0 Then _masa = value
        End Set
    End Property

    Public Property Arttirim As Decimal
        Get
            Return _arttirim
        End Get
        Set(ByVal value As Decimal)
            If _arttirim > 0 Then Fiyat = Fiyat / (100 + _arttirim) * 100
            _arttirim = value
            If _arttirim > 0 Then Fiyat = Fiyat / 100 * (100 + _arttirim)
        End Set
    End Property

    Public Property Promasyon As Decimal
        Get
            Return _promasyon
        End Get
        Set(ByVal value As Decimal)
            ' Assignments accumulate: the incoming value is added to the current promotion rather
            ' than replacing it. RemovePromosyon is the only way back to zero.
            _promasyon += value
            If _promasyon > 0 AndAlso _promasyon > Tutar + Promasyon Then _promasyon = _tutar + Promasyon
        End Set
    End Property

    Public Sub RemovePromosyon()
        If _promasyon > 0 Then _promasyon = 0
    End Sub

    Public Property Mars As Integer
        Get
            Return _mars
        End Get
        Set(ByVal value As Integer)
            ' Mars keeps a value only when the feature is enabled in Sabitler and a table is
            ' already set. Otherwise it is forced to 0, so MasaFis must be assigned first.
            If Sabitler.MarsVar AndAlso _masa > 0 Then
                _mars = value
            Else
                _mars = 0
            End If
        End Set
    End Property

    Public Function Sil(deleteinfo As DeleteInfo) As Boolean
        ' A Long in an If is true for any non-zero value. A line with Id 0 was never saved, so
        ' there is nothing to delete and the method reports success.
        If Me.Id Then
            ' Sends a kitchen cancellation only for restaurant mode, for lines already printed,
            ' and only when the caller asks for it via deleteinfo.Yaz.
            If Sabitler.IsRestorant AndAlso Me.Yazildi And deleteinfo.Yaz Then Sabitler.PrintFastReport.MutfagaYazIptal(Id, deleteinfo.SilmeSebebi)
            ' Reads the stored timestamp before the row is removed, because the row is gone once
            ' the procedure has run.
            Zaman = Sabitler.DblLocal.GetDate("SELECT ZAMAN FROM POS_GECICI_DETAY WHERE ID=" & Id)
            ' The log entry is written only when the delete procedure reports success. It goes
            ' through WriteError and uses DeleteLog for the text.
            If Sabitler.DblLocal.SaveRow("EXEC POS_SATIR_SIL @ID=" & Id, True) Then Sabitler.GetLog(GetType(Satir).ToString).WriteError(DeleteLog(deleteinfo))

            ' Success is judged by re-querying: the method returns True only if no row with this
            ' Id remains.
            Return Not Sabitler.DblLocal.HasResult("SELECT ID FROM POS_GECICI_DETAY WHERE ID=" & Id).Value
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Builds key:value strings from the line's current in-memory state, joined by
    ''' Sabitler.ListToString. ISKONTO is read through the getter, so any active happy-hour rate is
    ''' included.
    ''' </summary>
    Private Function DeleteLog(deleteInfo As DeleteInfo) As String
        Dim sildilerData As New List(Of String)
        sildilerData.Add("SilmeSebebi:" & deleteInfo.SilmeSebebi)
        sildilerData.Add("NerdenSilindi:" & deleteInfo.NerdenSilindi)
        sildilerData.Add("ID:" & Id)
        sildilerData.Add("POS_GECICI:" & PosGeciciId)
        sildilerData.Add("STOK:" & Stok)
        sildilerData.Add("BARKOD:" & Barkod)
        sildilerData.Add("FIYAT:" & Fiyat())
        sildilerData.Add("FIYAT_CARPANI:" & FiyatCarpani)
        sildilerData.Add("ISKONTO:" & Iskonto)
        sildilerData.Add("MIKTAR:" & Miktar)
        sildilerData.Add("CARPAN:" & Carpan)
        sildilerData.Add("YAZILDI:" & Yazildi)
        sildilerData.Add("GARSON:" & Garson)
        sildilerData.Add("SAAT:" & Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
        Return Sabitler.ListToString(sildilerData)
    End Function

    ''' <summary>
    ''' Initialises the line from a stock search row and saves it at once. Its result is the result
    ''' of KaydetSatir, and it returns False when row is Nothing.
    ''' </summary>
    Public Function Yeni(row As StokArama, miktarx As Decimal, posGeciciIdm As Long, Optional yeniFiyati As Decimal = 0, Optional fiyatCarpaniGelen As Decimal = 1, Optional sandalyeG As Integer = 1, Optional degisecekYazicilar As Hashtable = Nothing, Optional fiyatSifirOlabilir As Boolean = False, Optional kapGelen As Integer = 1, Optional masaGelen As Long = 0, Optional seriNoGelen As String = "", Optional hapyHous As HapyHouse = Nothing, Optional carii As Cari = Nothing) As Boolean
        PosGeciciId = posGeciciIdm
        If Not IsNothing(row) Then
            FiyatId = row.FiyatAd
            ' A happy-hour object passed in wins over one already on the line. A new empty one is
            ' created only when neither exists, so later code can read HapyHours without a null
            ' check.
            If Not IsNothing(hapyHous) Then
                HapyHours = hapyHous
            ElseIf IsNothing(HapyHours) Then
                HapyHours = New HapyHouse
            End If

            PostaTutarSuredenHesaplanir = row.TutarSuredenHesaplanir
            ' A zero multiplier would zero the whole total, so 0 is replaced by 1.
            FiyatCarpani = If(fiyatCarpaniGelen <> 0, fiyatCarpaniGelen, 1)
            Stok = row.Id

            If row.Mars Then
                Mars = 1
            Else
                Mars = 0
            End If

            Saat = DateTime.Now
            Sandalye = sandalyeG
            Barkod = row.Barkod
            Puan = row.Puan
            Yazici = row.Yazici
            Yazici2 = row.Yazici2
            Yazici3 = row.Yazici3
            SerinoZorunlu = row.SerinoZorunlu
            PartiNoZorunlu = row.PartiNoZorunlu
            KdvParekende = row.KdvParekende
            DovizAd = row.DovizAd
            Sira = row.Sira

            Carpan = row.Carpan
            ' New lines are always stored tax-inclusive. A tax-exclusive stock price is therefore
            ' converted here.
            KdvDahilmi = True
            If Not row.KdvDahilmi Then
                ' Converts to a tax-inclusive price. Example: price 100 with KdvParekende 18
                ' becomes 100/100 times 118, rounded, which is 118.
                ListeFiyati = CDec_(YuvarlaSatir(row.Fiyat / 100 * (100 + row.KdvParekende)), 0)
            Else
                ListeFiyati = row.Fiyat
            End If
            ' A price in any DovizAd other than 1 is multiplied by the rate from GetKur. DovizAd
            ' is then set to 1, so the line is never converted again.
            If DovizAd <> 1 Then
                ListeFiyati = YuvarlaSatir(Sabitler.DblLocal.GetKur(DovizAd, 0) * ListeFiyati)
                DovizAd = 1
            End If

            ' A zero price falls back to the list price unless the caller allows a zero price
            ' through fiyatSifirOlabilir.
            If yeniFiyati = 0 AndAlso Not fiyatSifirOlabilir Then
                Fiyat = ListeFiyati

            Else
                Fiyat = yeniFiyati
            End If

            SonAlisFiyat = row.SonAlisFiyati
            Departman = row.Depaertman
            StokBirim = row.StokBirimAd

            If PostaTutarSuredenHesaplanir Then
                ' The expression evaluates to one sixtieth before rounding. Time-charged lines
                ' start from that quantity regardless of miktarx.
                miktarx = YuvarlaSatir(CDec_(1 / 60 * 60 / 60, 0))
            End If

            Miktar = miktarx
            StokBirimId = row.StokBirimId
            Yazildi = False
            Garsoniye = row.Garsoniye
            PuanVeremez = row.PuanVermez
            ' Stock-level discounts apply when discount definitions are off or the receipt is an
            ' ENT order.
            If Not Sabitler.IskontoTanimlariKullanilirmi OrElse isEntSiparis() Then
                Iskonto = row.Iskonto
                ' A fixed discount amount is turned into a percentage and chained onto the
                ' existing discount. Example: Fiyat 50, IskontoTutar 10 gives indirimliFiyat 40 and iskontoOrani
                ' 100 − 80 = 20, producing "20" or, with an existing discount, "x+20". A discount
                ' equal to or above the price is ignored.
                If row.IskontoTutar > 0 AndAlso Not Sabitler.FiyatSorulacakBirim.Contains(row.StokBirimId) Then
                    Dim indirimliFiyat = Fiyat - row.IskontoTutar
                    If indirimliFiyat > 0 Then
                        Dim iskontoOrani = Yuvarla15(100 - (indirimliFiyat * 100 / Fiyat))
                        If Util.IndirimYuzdesi(_iskonto) = 0 Then
                            Iskonto = iskontoOrani.ToString
                        Else
                            Iskonto = _iskonto & "+" & iskontoOrani.ToString
                        End If
                    End If
                End If
            End If
            ' Runs after Fiyat and Iskonto are set, because customer agreements can overwrite
            ' both.
            IskontolariAl(carii)
            Kab = kapGelen
            MasaFis = masaGelen
            If row.Mars Then Mars = 1
            SeriNo = seriNoGelen
            ' Written to the field directly, so the Ad setter's space handling is not applied to
            ' new lines.
            _ad = row.Ad
            TutarHesapla()
            Return KaydetSatir(degisecekYazicilar)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Customer-specific pricing is skipped for ENT orders. Otherwise the first agreement matching
    ''' this barcode is used, where CariAdres 0 applies to every address of the customer. An agreed
    ''' price replaces Fiyat only when positive, but the agreed discount always replaces Iskonto.
    ''' </summary>
    Private Sub IskontolariAl(carii As Cari)
        If isEntSiparis() Then Return
        If Not IsNothing(carii) AndAlso Not IsNothing(carii.AnlasmaliUrunler) AndAlso carii.AnlasmaliUrunler.Count > 0 Then
            Dim anlUrun = carii.AnlasmaliUrunler.Find(Function(anlasmaliUrun As AnlasmaliUrun) anlasmaliUrun.Barkod = Me.Barkod AndAlso (anlasmaliUrun.CariAdres = 0 OrElse anlasmaliUrun.CariAdres = carii.CariAdresId))
            If anlUrun IsNot Nothing Then
                If anlUrun.Fiyat > 0 Then Me.Fiyat = anlUrun.Fiyat
                Me.Iskonto = anlUrun.Iskonto
            Else
                ' No matching agreement, so the discount definitions from the database are tried
                ' instead.
                IskontolarKontrol(carii)
            End If
        Else
            IskontolarKontrol(carii)
        End If
    End Sub

    Private Function isEntSiparis() As Boolean
        ' True when the receipt header for PosGeciciId has an ENT_FIRMA_ID above zero.
        Return Sabitler.DblLocal.Has("SELECT ENT_FIRMA_ID FROM POS_GECICI WHERE ID= " & PosGeciciId & " AND ENT_FIRMA_ID > 0", True, 120, "LOCAL")
    End Function

    Private Sub IskontolarKontrol(carii As Cari)
        ' Defined discounts are fetched only when the current happy hour allows them and
        ' definitions are enabled globally. HapyHours must not be Nothing here, which Yeni
        ' ensures.
        If HapyHours.IsTanimliIndirimleriAlirmi AndAlso Sabitler.IskontoTanimlariKullanilirmi Then
            Dim iskontoSonuc As String = Sabitler.DblLocal.GetStringProcedure("ISKONTO_GETIR", New Hashtable From {
                                    {"BELGE_YONU", 2},
                                    {"TARIH", DateTime.Now},
                                    {"CARI", If(IsNothing(carii), 0, carii.Id)},
                                    {"STOK", Stok},
                                    {"FIYAT_AD", FiyatId},
                                    {"MIKTAR", Miktar * Carpan}})

            ' The result replaces Iskonto only when it yields a non-zero percentage, so an
            ' existing discount survives an empty result.
            If Util.IndirimYuzdesi(iskontoSonuc) <> 0 Then Iskonto = Util.IskontoDuzenle(iskontoSonuc)
        End If

    End Sub

    ''' <summary>
    ''' Writes the line's own percentage plus a receipt-wide percentage straight to ISKONTO_HESAP,
    ''' for example 10 + 5 = 15. The in-memory discount and totals are not changed.
    ''' </summary>
    Public WriteOnly Property FisIskontoOran As Decimal
        Set(value As Decimal)
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET ISKONTO_HESAP =" & Sabitler.BolgeselSayi((Util.IndirimYuzdesi(Iskonto) + value).ToString) & " WHERE ID=" & Id, True)
        End Set

    End Property

    ''' <summary>
    ''' Persists the whole line as one POS_GECICI_DETAY row and takes the Id assigned by the save.
    ''' The add-ons and sold-together items are then rewritten under that Id. Any exception or save
    ''' error yields False.
    ''' </summary>
    Public Function KaydetSatir(Optional degisecekYazicilar As Hashtable = Nothing) As Boolean
        Try
            Dim row As New Hashtable
            row.Add("ID", Id)
            row.Add("SANDALYE", Sandalye)
            row.Add("TAHSIL_EDILDI", TahsilEdildi)
            row.Add("POS_GECICI", PosGeciciId)
            row.Add("STOK", Stok)
            row.Add("BARKOD", Barkod)
            row.Add("FIYAT_CARPANI", FiyatCarpani)
            row.Add("ISKONTO", _iskonto)
            row.Add("PUAN", Puan)
            ' Printer columns are added only while Id is 0, so printer assignments are stored only
            ' on the first save.
            SetYazici(degisecekYazicilar, row)
            row.Add("ISKONTO_HESAP", Util.IndirimYuzdesi(Iskonto))
            row.Add("SERINO_ZORUNLU", SerinoZorunlu)
            row.Add("PARTI_NO_ZORUNLU", PartiNoZorunlu)
            row.Add("KDV_PAREKENDE", KdvParekende)
            row.Add("DOVIZ_AD", DovizAd)
            row.Add("FIYAT", Fiyat)
            row.Add("EK_FIYAT", UrunEklerininFiyati + BirlikteSatilanlarinFiyati)
            row.Add("KDV_DAHILMI", KdvDahilmi)
            row.Add("SON_ALIS_FIYAT", SonAlisFiyat)
            row.Add("DEPARTMAN", Departman)
            row.Add("STOK_BIRIM_AD", StokBirim)
            row.Add("MIKTAR", Miktar)
            row.Add("YAZILDI", Yazildi)
            row.Add("IKRAM_ONCESI_FIYAT", IkramOncesiFiyat)
            row.Add("ISLEM_DURUMU", IslemDurumu)
            row.Add("GARSON", Garson)
            row.Add("SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            row.Add("CARPAN", Carpan)
            row.Add("STOK_BIRIM", StokBirimId)
            ' Reading Tutar recalculates the total, and through the Iskonto setter the discount
            ' amount, so the saved figures match the current fields.
            row.Add("TUTAR", Tutar)
            row.Add("ISKONTO_TUTAR", IskontoTutar)
            row.Add("LISTE_FIYATI", ListeFiyati)
            row.Add("SIRA", Sira)
            row.Add("PAKET", Paket)
            row.Add("MARS", Mars)
            row.Add("MASA", MasaFis)
            row.Add("KAB", Kab)
            row.Add("SERI_NO", SeriNo)
            row.Add("PARTI_NO", PartiNo)
            row.Add("POSTA_TUTAR_SUREDEN_HESAPLANIR", PostaTutarSuredenHesaplanir)
            row.Add("SURE_DURDUR", SureDurdur)
            row.Add("PROMASYON", Promasyon)
            row.Add("ARTTIRIM", Arttirim)
            row.Add("GARSONIYE", Garsoniye)
            row.Add("FIYAT_ID", FiyatId)
            row.Add("AD", Ad)
            row.Add("PUAN_VEREMEZ", PuanVeremez)
            Try
                Dim hapys As New List(Of HapyHouse)
                ' Stored as a one-element JSON list; SetRowProperty reads element 0 back. On a
                ' serialization error an empty string is saved, and loading then falls back to a
                ' new HapyHouse.
                hapys.Add(HapyHours)
                row.Add("HAYP_HOURS", (New System.Web.Script.Serialization.JavaScriptSerializer).Serialize(hapys))
            Catch ex As Exception
                row.Add("HAYP_HOURS", "")
            End Try

            ' The flags are sent only when there are children. The child save methods reset and
            ' set them again anyway.
            If Not IsNothing(Urunekleri) AndAlso Urunekleri.Count > 0 Then
                row.Add("URUN_EKLERI_VAR_MI", 1)
            End If
            If Not IsNothing(UrunekleriBirlikteSatilanlar) AndAlso UrunekleriBirlikteSatilanlar.Count > 0 Then
                row.Add("BIRLIKTE_SATILANLAR_MI", 1)
            End If
            row.Add("TABLO", "POS_GECICI_DETAY")
            row.Add("IS", "S")
            Dim rows As New ArrayList
            rows.Add(row)
            Using localDb As LocalDataLayer = New LocalDataLayer()
                localDb.Save(rows, "SATIR", Nothing)
                If Not localDb.KayitDurumu.Hatavarmi Then
                    ' The Id must be known before the child rows are written, since they reference
                    ' it through POS_GECICI_DETAY.
                    Id = localDb.KayitDurumu.Id
                    If Not KaydetUrunEkleri() Then
                        MsgBox("Bize bildirin - 1")
                        Return False
                    End If
                    If Not KaydetBirlikteSatilanlar() Then
                        MsgBox("Bize bildirin - 2")
                        Return False
                    End If
                    Return True
                Else
                    Return False
                End If

            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' degisecekYazicilar maps a printer number to its replacement and is looked up by the current
    ''' value. Example: an entry 3→5 turns Yazici 3 into 5. Values are converted with CInt_ with 0
    ''' as the fallback argument.
    ''' </summary>
    Private Sub SetYazici(degisecekYazicilar As Hashtable, value As Hashtable)
        If Id = 0 Then
            If Not IsNothing(degisecekYazicilar) Then
                If degisecekYazicilar.Contains(Yazici) Then Yazici = Sabitler.Conv.CInt_(degisecekYazicilar(Yazici), 0)
                If degisecekYazicilar.Contains(Yazici2) Then Yazici2 = Sabitler.Conv.CInt_(degisecekYazicilar(Yazici2), 0)
                If degisecekYazicilar.Contains(Yazici3) Then Yazici3 = Sabitler.Conv.CInt_(degisecekYazicilar(Yazici3), 0)
            End If
            value.Add("YAZICI", Yazici)
            value.Add("YAZICI_2", Yazici2)
            value.Add("YAZICI_3", Yazici3)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites all add-on rows for this line: it deletes the existing ones and clears the flag,
    ''' then inserts each item.
    ''' </summary>
    Private Function KaydetUrunEkleri() As Boolean
        Using Dbl As LocalDataLayer = New LocalDataLayer()
            Dbl.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id, True)
            Dbl.SaveRow("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=0 WHERE ID=" & Id, True)
            If Not IsNothing(Urunekleri) Then
                Dim basarili = True
                For Each item As UrunEki In Urunekleri

                    Dim row As New ArrayList
                    row.Add(New Hashtable From {
                            {"ID", CObj(0)},
                            {"POS_GECICI_DETAY", Id},
                            {"IND", item.Ind},
                            {"FIYAT", item.Fiyat},
                            {"IKRAM_ONCESI_FIYAT", item.IkramOncesiFiyat},
                            {"AD", item.Ad},
                            {"MIKTAR", If(item.Miktar <= 0, Miktar, item.Miktar)},
                            {"TABLO", "POS_GECICI_DETAY_URUN_EKLERI"},
                            {"IS", "S"}
                            })
                    Dbl.AddSql("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=1 WHERE ID=" & Id)

                    Dbl.Save(row, "POS_GECICI_DETAY_URUN_EKLERI", Nothing)
                    If Dbl.KayitDurumu.Hatavarmi Then
                        basarili = False
                    Else
                        item.Id = Dbl.KayitDurumu.Id
                    End If

                Next
                ' After any failed insert, every add-on row for the line is deleted again, so the
                ' stored set is either complete or empty. The method then returns False.
                If Not basarili Then Dbl.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id, True)
                Return basarili
            Else
                Return True
            End If
        End Using
    End Function

    ''' <summary>
    ''' Same rewrite pattern as KaydetUrunEkleri, but quantities are stored exactly as held, with no
    ''' fallback to the line quantity.
    ''' </summary>
    Private Function KaydetBirlikteSatilanlar() As Boolean

        Using Dbl As LocalDataLayer = New LocalDataLayer()
            Dbl.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id, True)
            Dbl.SaveRow("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=0 WHERE ID=" & Id, True)
            If Not IsNothing(UrunekleriBirlikteSatilanlar) Then
                Dim basarili = True
                For Each item As BirlikteSatilan In UrunekleriBirlikteSatilanlar

                    Dim row As New ArrayList
                    row.Add(New Hashtable From {
                    {"ID", CObj(0)},
                    {"POS_GECICI_DETAY", Id},
                    {"IND", item.Ind},
                    {"FIYAT", item.Fiyat},
                    {"IKRAM_ONCESI_FIYAT", item.IkramOncesiFiyat},
                    {"MIKTAR", item.Miktar},
                    {"SECIM_GRUBU", item.SecimGrubu},
                    {"TABLO", "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR"},
                    {"IS", "S"}
                    })
                    Dbl.AddSql("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=1 WHERE ID=" & Id)

                    Dbl.Save(row, "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR", Nothing)
                    If Dbl.KayitDurumu.Hatavarmi Then
                        basarili = False
                    Else
                        item.Id = Dbl.KayitDurumu.Id
                    End If

                Next
                If Not basarili Then Dbl.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id, True)
                Return basarili
            Else
                Return True
            End If
        End Using
    End Function

    ''' <summary>
    ''' Only for IslemDurumu 1. Values the line at IkramOncesiFiyat with the same discount and
    ''' add-on terms as TutarHesapla, grossing up by KdvParekende when the price excludes tax. No
    ''' promotion is subtracted.
    ''' </summary>
    Private Function IkramHesapla() As Decimal
        If IslemDurumu = 1 Then
            If KdvDahilmi Then

                Return YuvarlaSatir((Miktar * IkramOncesiFiyat * FiyatCarpani) - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari)
            Else
                Return YuvarlaSatir(((Miktar * IkramOncesiFiyat * FiyatCarpani) - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) / 100 * (100 + KdvParekende))
            End If
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property IkramIslemi As Decimal
        Get
            Return IkramHesapla()
        End Get
    End Property

    ''' <summary>
    ''' Same valuation as IkramHesapla, but for IslemDurumu 7. TutarHesapla returns 0 for such
    ''' lines, so this property is where their value is reported.
    ''' </summary>
    Private Function ZayiHesapla() As Decimal
        If IslemDurumu = 7 Then
            If KdvDahilmi Then
                Return YuvarlaSatir((Miktar * IkramOncesiFiyat * FiyatCarpani) - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari)
            Else
                Return YuvarlaSatir(((Miktar * IkramOncesiFiyat * FiyatCarpani) - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) / 100 * (100 + KdvParekende))
            End If
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property ZayiIslemi As Decimal
        Get
            Return ZayiHesapla()
        End Get
    End Property

    Public Property Sandalye As Long
        Get
            Return _sandalye
        End Get
        Set(ByVal value As Long)
            ' Outside restaurant mode the seat stays at its default of 1.
            If Sabitler.IsRestorant Then _sandalye = value
        End Set
    End Property

    Public ReadOnly Property CarpanInt() As Integer
        Get
            ' A fractional multiplier is reported as 1, so 2.5 gives 1 and 3 gives 3. Negative
            ' fractions give a negative remainder and fall through to CInt_.
            If Carpan Mod 1 > 0 Then Return 1
            Return CInt_(Carpan, 0)

        End Get
    End Property

    Public Property Urunekleri() As ArrayList
        Get
            Return _urunekleri
        End Get
        Set(ByVal value As ArrayList)
            _urunekleri = value
            UrunEkleriniHesapla()
        End Set
    End Property

    ''' <summary>
    ''' The price total adds each add-on's unit price once. The amount total multiplies by the
    ''' add-on's own quantity, or the line quantity when that is zero or less, always taken as
    ''' positive, and by FiyatCarpani. Example: price 3, quantity 0, line Miktar 2, multiplier 1
    ''' gives 6.
    ''' </summary>
    Private Sub UrunEkleriniHesapla()
        UrunEklerininFiyati = 0
        UruneklerininTutari = 0
        If Not IsNothing(_urunekleri) AndAlso _urunekleri.Count > 0 Then
            For Each urunEki As UrunEki In _urunekleri
                UrunEklerininFiyati += urunEki.Fiyat
                UruneklerininTutari += (urunEki.Fiyat * Math.Abs(If(urunEki.Miktar > 0, urunEki.Miktar, Miktar))) * FiyatCarpani
            Next
        End If
    End Sub

    Public Property UrunekleriBirlikteSatilanlar() As ArrayList
        Get
            Return _uruneklerBirlikteSatilanlar
        End Get
        Set(ByVal value As ArrayList)
            _uruneklerBirlikteSatilanlar = value
            BirlikteSatilanlarHesap()
        End Set
    End Property

    ''' <summary>
    ''' Unlike add-ons, these amounts use each item's own quantity as is, without FiyatCarpani.
    ''' </summary>
    Private Sub BirlikteSatilanlarHesap()
        BirlikteSatilanlarinFiyati = 0
        BirliketeSatilanlatTutari = 0
        If Not IsNothing(_uruneklerBirlikteSatilanlar) AndAlso _uruneklerBirlikteSatilanlar.Count > 0 Then
            For Each urunEki As BirlikteSatilan In _uruneklerBirlikteSatilanlar
                BirlikteSatilanlarinFiyati += urunEki.Fiyat
                BirliketeSatilanlatTutari += urunEki.Fiyat * urunEki.Miktar
            Next
        End If
    End Sub

    Public ReadOnly Property MiktarInt() As Integer
        Get
            ' Any fractional quantity is reported as 1.
            If Miktar Mod 1 > 0 Then Return 1
            Return CInt_(Miktar, 0)
        End Get
    End Property

    Public Sub TutarHesapla()
        ' IslemDurumu 7 lines contribute nothing to the total; ZayiIslemi reports their value.
        If IslemDurumu = 7 Then
            _tutar = 0
            Return
        End If
        UrunEkleriniHesapla()

        BirlikteSatilanlarHesap()
        Iskonto = _iskonto
        If Not IsNothing(_fiyat) AndAlso Not IsNothing(Miktar) Then
            If Miktar >= 0 Then
                If KdvDahilmi Then
                    _tutar = ((Miktar * _fiyat * FiyatCarpani) - IskontoTutar) + UruneklerininTutari + BirliketeSatilanlatTutari
                Else
                    _tutar = ((Miktar * _fiyat * FiyatCarpani) - IskontoTutar) + UruneklerininTutari + BirliketeSatilanlatTutari
                    ' A tax-exclusive total is grossed up, for example 22.5 with KdvParekende 18
                    ' becomes 26.55.
                    _tutar = _tutar / 100 * (100 + KdvParekende)
                End If


            Else
                If KdvDahilmi Then
                    ' For negative quantities IskontoTutar is already negative, while the add-on
                    ' totals are positive, so all three are negated. Example: Miktar −2, Fiyat 10,
                    ' 10%, add-ons 10 gives IskontoTutar −3 and a total of −20 − (−3 + 10) = −27.
                    _tutar = ((Miktar * _fiyat * FiyatCarpani)) + (-1 * (IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari))
                Else
                    _tutar = ((Miktar * _fiyat * FiyatCarpani)) + (-1 * (IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari))
                    _tutar = _tutar / 100 * (100 + KdvParekende)
                End If

            End If
            _tutar -= Promasyon
            _tutar = YuvarlaSatir(_tutar)
        Else
            _tutar = 0
        End If
    End Sub

    Public ReadOnly Property Tutar As Decimal
        Get
            TutarHesapla()
            Return _tutar
        End Get
    End Property

    ''' <summary>
    ''' The getter adds the happy-hour rate only while a happy hour is active for this line's
    ''' FiyatId with a positive rate. Otherwise it returns the stored text unchanged.
    ''' </summary>
    Public Property Iskonto As String
        Get
            If Not IsNothing(HapyHours) Then
                If HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
                    Return Util.IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
                Else
                    Return _iskonto
                End If
            Else
                Return _iskonto
            End If

        End Get

        Set(value As String)
            If IsNothing(value) Then value = String.Empty
            _iskonto = Util.IskontoDuzenle(value)

            ' Every assignment also recomputes IskontoTutar. That amount is 0 unless the input is
            ' non-empty or a happy hour with a positive rate is active.
            If value.ExNotEmpty OrElse (Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.Oran > 0) Then
                Dim toplamIskonto As String
                'hapy hours varsa bulundugu muddette verelecek iskonto toplami alinir
                If Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
                    toplamIskonto = Util.IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
                Else
                    toplamIskonto = _iskonto
                End If
                ' The normalised discount is used as a percentage of the base: quantity × price ×
                ' multiplier plus the add-on and sold-together totals.
                Dim iskontoYuzdesi As Decimal = Util.IndirimYuzdesi(toplamIskonto)
                If iskontoYuzdesi <> 0 Then
                    Dim isaret As Integer = 1
                    ' The percentage is applied to the absolute quantity, and the sign is applied
                    ' afterwards. The discount amount therefore carries the quantity's sign, which
                    ' the negative branch of TutarHesapla expects.
                    If Miktar < 0 Then isaret = -1

                    If KdvDahilmi Then
                        IskontoTutar = CDec_(YuvarlaSatir(((((Math.Abs(Miktar) * _fiyat * FiyatCarpani) + UruneklerininTutari + BirliketeSatilanlatTutari)) / 100) * iskontoYuzdesi), 0)
                    Else
                        ' For tax-exclusive prices the base is grossed up by KdvParekende before
                        ' the percentage is taken. Example: base 20, tax 18, 10% gives 2.36.
                        IskontoTutar = CDec_(YuvarlaSatir((((((Math.Abs(Miktar) * _fiyat * FiyatCarpani) + UruneklerininTutari + BirliketeSatilanlatTutari) / 100) * (100 + KdvParekende)) / 100) * iskontoYuzdesi), 0)
                    End If
                    IskontoTutar *= isaret
                Else
                    IskontoTutar = 0
                End If

            Else
                IskontoTutar = 0
            End If
        End Set
    End Property

    Public ReadOnly Property PuanToplam() As Decimal
        Get
            Try
                ' Points are Puan per unit times the quantity. Lines flagged PuanVeremez always
                ' give 0.
                If Not PuanVeremez Then Return Puan * Miktar
                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    Public Property Fiyat() As Decimal
        Get
            Return _fiyat
        End Get
        Set(ByVal value As Decimal)
            ' Every price assignment is rounded with YuvarlaSatir, including the intermediate
            ' steps of the Arttirim setter.
            _fiyat = YuvarlaSatir((value))
        End Set
    End Property

    ''' <summary>
    ''' Loads a saved line. Child lists are refilled from their procedures only when the row's flags
    ''' say they exist. They are reassigned through the property setters so that their totals are
    ''' recomputed, and the line total is then recalculated.
    ''' </summary>
    Function SatirBilgisiniDatadanOku(row As PosSatir) As Boolean
        SetRowProperty(row)
        If row.UrunEkleriVarMi Then
            ' Cleared and refilled in place, so the same ArrayList instance is handed back to the
            ' setter.
            _urunekleri.Clear()
            Dim satirUrunEkleri As List(Of PosSatirUrunEkleri) = DataDapper.GetList(Of PosSatirUrunEkleri)("EXEC PosSatirUrunEkleri @POS_GECICI_DETAY=" & row.Id)
            SetUrunEkleri(satirUrunEkleri)
            If _urunekleri.Count > 0 Then Urunekleri = _urunekleri
        End If
        If row.BirlikteSatilanlarMi Then
            _uruneklerBirlikteSatilanlar.Clear()
            Dim bsatilanlar As List(Of PosSatirBirlikteSatilanlar) = DataDapper.GetList(Of PosSatirBirlikteSatilanlar)("EXEC PosSatirBirlikteSatilanlar @POS_GECICI_DETAY=" & row.Id)
            SetBirlikteSatilanlar(bsatilanlar)
            If _uruneklerBirlikteSatilanlar.Count > 0 Then UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        End If
        TutarHesapla()
        ' Unpaid time-charged lines are saved again, so the stored quantity and total follow the
        ' elapsed time computed in SetRowProperty.
        If PostaTutarSuredenHesaplanir Then
            If Not TahsilEdildi AndAlso PostaTutarSuredenHesaplanir Then
                KaydetSatir()
            End If
        End If
        Return True
    End Function

    Private Sub SetBirlikteSatilanlar(birlikteSatilanlarInfo As List(Of PosSatirBirlikteSatilanlar))
        If Not IsNothing(birlikteSatilanlarInfo) AndAlso birlikteSatilanlarInfo.Count > 0 Then
            For Each item In birlikteSatilanlarInfo
                _uruneklerBirlikteSatilanlar.Add(New BirlikteSatilan With {
                                                 .Id = item.Id,
                                                 .Ind = item.Ind,
                                                 .Ad = item.Ad,
                                                 .Fiyat = item.Fiyat,
                                                 .IkramOncesiFiyat = item.IkramOncesiFiyat,
                                                 .Barkod = item.Barkod,
                                                 .Miktar = item.Miktar,
                                                 .SecimGrubu = item.SecimGrubu})
            Next
        End If
    End Sub
    Private Sub SetUrunEkleri(urunEkleriInfo As List(Of PosSatirUrunEkleri))
        If Not IsNothing(urunEkleriInfo) AndAlso urunEkleriInfo.Count > 0 Then
            For Each item In urunEkleriInfo
                _urunekleri.Add(New UrunEki With {
                                    .Id = item.Id,
                                    .Ind = item.Ind,
                                    .Ad = item.Ad,
                                    .Fiyat = item.Fiyat,
                                    .IkramOncesiFiyat = item.IkramOncesiFiyat,
                                    .Miktar = item.Miktar
                                    })
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies a stored row into the properties. MasaFis must precede Mars, because the Mars setter
    ''' reads the table. The IskontoTutar computed at the Iskonto assignment is refreshed later by
    ''' TutarHesapla, once HapyHours and the children are loaded.
    ''' </summary>
    Private Sub SetRowProperty(row As PosSatir)
        Me.Id = row.Id
        Me.Saat = row.Saat
        Me.PostaTutarSuredenHesaplanir = row.PostaTutarSuredenHesaplanir
        Me.MasaFis = row.Masa
        Me.Mars = row.Mars
        Me.TahsilEdildi = row.TahsilEdildi
        Me.Sandalye = row.Sandalye
        Me.Stok = row.Stok
        Me.Barkod = row.Barkod
        Me.FiyatCarpani = row.FiyatCarpani
        Me.Puan = row.Puan
        Me.Yazici = row.Yazici
        Me.Yazici2 = row.Yazici2
        Me.Yazici3 = row.Yazici3
        Me.SerinoZorunlu = row.SerinoZorunlu
        Me.PartiNoZorunlu = row.PartiNoZorunlu
        Me.KdvParekende = row.KdvParekende
        Me.DovizAd = row.DovizAd
        Me.Fiyat = row.Fiyat
        Me.KdvDahilmi = row.KdvDahilmi
        Me.SonAlisFiyat = row.SonAlisFiyat
        Me.Departman = row.Departman
        Me.StokBirim = row.StokBirimAd
        Me.Miktar = row.Miktar
        Me.PosGeciciId = row.PosGecici
        Me.Carpan = row.Carpan
        Me.StokBirimId = row.StokBirim
        Me.IkramOncesiFiyat = row.IkramOncesiFiyat
        Me.IslemDurumu = row.IslemDurumu
        Me.Garson = row.Garson
        Me.GarsonAd = row.GarsonAd
        Me.ListeFiyati = row.ListeFiyati
        Me.Iskonto = row.Iskonto
        Me.Sira = row.Sira
        Me._Paket = row.Paket
        Me.Yazildi = row.Yazildi
        Me.SureDurdur = row.SureDurdur
        Me.Promasyon = row.Promasyon
        ' Assigned to the field, not the property, because the stored Fiyat already includes the
        ' markup and the setter would apply it again.
        Me._arttirim = row.Arttirim

        Me.IslemDurumu = row.IslemDurumu
        Me.SeriNo = row.SeriNo
        Me.PartiNo = If(row.PartiNo, String.Empty)
        Me.Garsoniye = row.Garsoniye
        FiyatId = row.FiyatId

        PuanVeremez = row.PuanVeremez

        Ad = row.Ad
        Try
            Dim hapys As List(Of HapyHouse) = (New System.Web.Script.Serialization.JavaScriptSerializer).Deserialize(Of List(Of HapyHouse))(row.HaypHours)
            If Not IsNothing(hapys) AndAlso hapys.Count > 0 Then
                ' The first element of the stored list becomes the happy hour. An empty, missing
                ' or unreadable value leaves an existing one in place or creates an empty one.
                HapyHours = hapys(0)
            ElseIf IsNothing(HapyHours) Then
                HapyHours = New HapyHouse
            End If
        Catch ex As Exception
            If IsNothing(HapyHours) Then HapyHours = New HapyHouse
        End Try
        If PostaTutarSuredenHesaplanir Then
            If Not SureDurdur Then


                If Not TahsilEdildi Then
                    ' For a running, unpaid time-charged line the quantity is derived from the
                    ' time since Saat. Example: a difference of 90 gives 90/60 = 1.5. A zero
                    ' difference is counted as 1, and a quantity that rounds to zero falls back to
                    ' one sixtieth.
                    Dim sure As Long = TarihCikar(DateTime.Now, Saat, Utility.Enumlar.ZamanAd.DAKIKA)
                    If sure = 0 Then sure = 1
                    Miktar = YuvarlaSatir(CDec_((1 / 60) * sure, 0))
                    If Miktar = 0 Then Miktar = YuvarlaSatir(CDec_(1 / 60, 0))
                End If
            End If

        End If
        Kab = row.Kab
    End Sub


#End Region
End Class
