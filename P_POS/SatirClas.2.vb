' Keeps one line of a POS document stored in POS_GECICI_DETAY, with its price, quantity, discount
' and two attached child lists (add-ons and items sold together). Yeni builds a new line from a
' stock search row and saves it through KaydetSatir. SatirBilgisiniDatadanOku rebuilds a line from
' a stored PosSatir and reloads its child lists. Every read of Tutar recomputes the total from the
' price, FiyatCarpani and quantity, the discount amount that the Iskonto setter keeps in
' IskontoTutar, the child-list totals and Promasyon. KaydetSatir writes the header row first and
' the child rows only after it, because they need the Id that save returns.
Imports System.Web.Script.Serialization
Imports IntegrationCore.Base
Imports IntegrationCore.Service
Imports Extensions
Imports Integration.Base

Public Class SatirClas

    ''' <summary>
    ''' The discount expression, normalised by IskontoDuzenle and without the HapyHours rate.
    ''' Percentages are joined with "+", and the code passes the expression to IndirimYuzdesi to get
    ''' one effective percentage.
    ''' </summary>
    Private _iskonto As String = String.Empty
    ''' <summary>
    ''' Unit price. It is set only through the Fiyat setter, which rounds it. TutarHesapla and the
    ''' Iskonto setter read this field directly.
    ''' </summary>
    Private _fiyat As Decimal = 0
    ''' <summary>
    ''' Cached total, refilled by TutarHesapla on every read of Tutar. The Promasyon setter reads it
    ''' right after reading Tutar, so it is fresh there.
    ''' </summary>
    Private _tutar As Decimal
    Public Property Miktar As Decimal
    Public Property TahsilEdildi As Boolean
    Public Property StokBirim As String
    Public Property Garsoniye As Boolean
    Public Property SeriNo As String
    Public Property Zaman As Date
    Public Property PostaTutarSuredenHesaplanir As Boolean
    Public Property Sira As Integer = 0
    Public Property ListeFiyati As Decimal
    Public Property PosGeciciId As Long
    Public Property Yazildi As Boolean
    ''' <summary>
    ''' Price used by IkramHesapla and ZayiHesapla instead of Fiyat. Yeni never sets it, so it
    ''' carries a value only on lines loaded from storage.
    ''' </summary>
    Public Property IkramOncesiFiyat As Decimal = 0
    Public Property Saat As Date
    ''' <summary>
    ''' The shown code gives meaning to two values. With 1, IkramIslemi returns a value. With 7,
    ''' ZayiIslemi returns a value and TutarHesapla forces the total to 0.
    ''' </summary>
    Public Property IslemDurumu As Long = 0
    Public Property StokBirimId As Long
    Public Property Carpan As Decimal
    Public Property FiyatCarpani As Decimal
    ''' <summary>
    ''' Garson and GarsonAd default to the module-level kullanici and KullaniciAd values when the
    ''' instance is created. SetRowProperty overwrites both from the stored row.
    ''' </summary>
    Public Property Garson As Long = kullanici
    Public Property GarsonAd As String = KullaniciAd
    Public Property IskontoTutar As Decimal
    Public Property Id As Long
    Public Property Stok As Long
    Public Property Barkod As String
    Public Property Yazici As Integer
    Public Property Yazici2 As Integer
    Public Property Yazici3 As Integer
    Public Property SerinoZorunlu As Boolean
    Public Property KdvParekende As Decimal
    Public Property DovizAd As Long
    Public Property KdvDahilmi As Boolean
    Public Property SonAlisFiyat As Decimal
    Public Property Departman As Long
    Public Property BirlikteSatilanlarinFiyati As Decimal
    Public Property BirliketeSatilanlatTutari As Decimal
    Public Property UrunEklerininFiyati As Decimal = 0
    Public Property UruneklerininTutari As Decimal = 0
    ''' <summary>
    ''' When true, PuanToplam returns 0.
    ''' </summary>
    Public PuanVeremez As Boolean = False
    Public Property FiyatId As Long
    ''' <summary>
    ''' Its rate joins the discount only while IsVarmi is set, its FiyatId equals this line's
    ''' FiyatId and Oran is positive. KaydetSatir stores it as a one-element JSON list, and
    ''' SetRowProperty reads the first element back.
    ''' </summary>
    Public Property HapyHours As HapyHouse
    Public Property Paket As Boolean
    Public Property Kab As Integer
    Public Property Puan As Decimal
    ''' <summary>
    ''' SatirBilgisiniDatadanOku clears and refills these same list instances, then passes them back
    ''' through the setters so the totals are recomputed.
    ''' </summary>
    Private _urunekleri As New ArrayList
    Private _uruneklerBirlikteSatilanlar As New ArrayList
    Private _sandalye As Long = 1
    Public SureDurdur As Boolean = False


    ''' <summary>
    ''' Reports success by checking afterwards that the row is gone, not by the procedure's result.
    ''' A line never saved (Id 0) counts as deleted. MutfagaYazIptal runs first, and only in
    ''' restaurant mode, for a line already marked Yazildi, when the caller sets Yaz.
    ''' </summary>
    Public Function Sil(deleteinfo As DeleteInfo) As Boolean
        If Id = 0 Then Return True
        If IsRestorant AndAlso Yazildi And deleteinfo.Yaz Then
            PrintFastReport.MutfagaYazIptal(Me.Id, deleteinfo.SilmeSebebi)
        End If
        ' Read before the procedure runs, while the row still exists.
        Zaman = DblLocal.GetDate("SELECT ZAMAN FROM POS_GECICI_DETAY WHERE ID=" & Id)
        ' The deletion record is written only when the procedure call succeeds. It goes to the
        ' logger named after the Satir type, at error level.
        If DblLocal.SaveRow("EXEC POS_SATIR_SIL @ID=" & Id) Then
            GetLog(GetType(Satir).ToString).WriteError(DeleteLog(deleteinfo))
        End If
        Return Not DblLocal.HasResult("SELECT ID FROM POS_GECICI_DETAY WHERE ID=" & Id)
    End Function

    ''' <summary>
    ''' Joins the caller's reason and origin with the line's identifying fields as key:value pairs.
    ''' Saat uses the same format that KaydetSatir stores.
    ''' </summary>
    Private Function DeleteLog(deleteInfo As DeleteInfo) As String
        Return ListToString(
            New List(Of String) From {
                "SilmeSebebi:" & deleteInfo.SilmeSebebi,
                "NerdenSilindi:" & deleteInfo.NerdenSilindi,
                "ID:" & Id,
                "POS_GECICI:" & PosGeciciId, "STOK:" & Stok, "BARKOD:" & Barkod, "FIYAT:" & Fiyat, "FIYAT_CARPANI:" & FiyatCarpani,
                "ISKONTO:" & Iskonto, "MIKTAR:" & Miktar, "CARPAN:" & Carpan, "YAZILDI:" & Yazildi, "GARSON:" & Garson, "SAAT:" & Saat.ToString("yyyy-MM-dd HH:mm:ss.fff")})
    End Function

    ''' <summary>
    ''' Returns KaydetSatir's result. A null row returns False after only PosGeciciId is set. The
    ''' order of steps matters: HapyHours, Fiyat and Miktar must be set before Iskonto, because the
    ''' Iskonto setter computes IskontoTutar from them. The customer terms in IskontolariAl must
    ''' come after the stock defaults so they can override them.
    ''' </summary>
    Public Function Yeni(row As StokArama, miktarx As Decimal, posGeciciIdm As Long, Optional yeniFiyati As Decimal = 0, Optional fiyatCarpaniGelen As Decimal = 1, Optional sandalyeG As Integer = 1, Optional degisecekYazicilar As Hashtable = Nothing, Optional fiyatSifirOlabilir As Boolean = False, Optional kapGelen As Integer = 1, Optional masaGelen As Long = 0, Optional seriNoGelen As String = "", Optional hapyHous As HapyHouse = Nothing, Optional carii As Cari = Nothing) As Boolean
        PosGeciciId = posGeciciIdm
        If IsNothing(row) Then Return False
        FiyatId = row.FiyatAd
        ' Settled first because every Iskonto assignment below reads it. When no instance is
        ' passed, an existing one is kept.
        If Not IsNothing(hapyHous) Then
            HapyHours = hapyHous
        Else
            If IsNothing(HapyHours) Then HapyHours = New HapyHouse
        End If

        PostaTutarSuredenHesaplanir = row.TutarSuredenHesaplanir
        ' A zero multiplier is treated as 1, so it cannot wipe out the total.
        FiyatCarpani = If(fiyatCarpaniGelen = 0, 1, fiyatCarpaniGelen)

        Stok = row.Id
        If row.Mars Then
            Mars = 1
        Else
            Mars = 0
        End If
        ' Creation time. When the line is reloaded, a time-billed line derives its quantity from
        ' the minutes elapsed since this moment.
        Saat = Date.Now
        ' The Sandalye setter ignores the value outside restaurant mode.
        Sandalye = sandalyeG
        Barkod = row.Barkod
        Puan = row.Puan
        Yazici = row.Yazici
        Yazici2 = row.Yazici2
        Yazici3 = row.Yazici3
        SerinoZorunlu = row.SerinoZorunlu
        KdvParekende = row.KdvParekende
        DovizAd = row.DovizAd
        Sira = row.Sira
        Carpan = row.Carpan
        ' Prices are held tax-inclusive from here on. A net list price is grossed up by
        ' KdvParekende percent: a Fiyat of 200 with KdvParekende 18 gives 2 × 118 = 236.
        KdvDahilmi = True
        If row.KdvDahilmi = False Then
            ListeFiyati = CDec_(YuvarlaSatir(row.Fiyat / 100) * (100 + row.KdvParekende), 0)
        Else
            ListeFiyati = row.Fiyat
        End If
        ' Any currency other than 1 is converted once, using the rate from GetKur. The line is
        ' then marked as currency 1, so the stored line no longer carries the original currency.
        If DovizAd <> 1 Then
            ListeFiyati = YuvarlaSatir(DblLocal.GetKur(DovizAd) * ListeFiyati)
            DovizAd = 1
        End If
        ' The caller's price wins unless it is 0. A 0 is kept only when fiyatSifirOlabilir is set;
        ' otherwise the list price applies.
        Fiyat = If(yeniFiyati = 0 AndAlso fiyatSifirOlabilir = False, ListeFiyati, yeniFiyati)
        SonAlisFiyat = row.SonAlisFiyati
        Departman = row.Depaertman
        StokBirim = row.StokBirimAd
        ' For time-billed lines the quantity is forced to one minute's worth, 1/60, whatever the
        ' caller passed.
        If PostaTutarSuredenHesaplanir Then miktarx = YuvarlaSatir(CDec_(1 / 60, 0))
        Miktar = miktarx
        StokBirimId = row.StokBirimId
        Yazildi = False
        Garsoniye = row.Garsoniye
        PuanVeremez = row.PuanVermez
        ' Without central discount definitions, the stock's own discount applies. A fixed amount
        ' off is also turned into an extra percentage term, except for units listed in
        ' FiyatSorulacakBirim. Example: Fiyat 80 with an amount of 20 leaves 60, and 100 − 6000/80
        ' = 25; an existing "10" then becomes "10+25".
        If IskontoTanimlariKullanilirmi = False Then
            Iskonto = row.Iskonto
            If row.IskontoTutar > 0 AndAlso Not FiyatSorulacakBirim.Contains(row.StokBirimId) Then
                Dim iskontoliDeger = Fiyat - row.IskontoTutar
                ' A reduction that reaches or exceeds the price is ignored rather than producing
                ' 100 percent or more.
                If iskontoliDeger > 0 Then
                    Dim yeniIskonto = Yuvarla15(100 - ((iskontoliDeger * 100) / Fiyat))
                    If Utility.Util.IndirimYuzdesi(_iskonto) = 0 Then
                        Iskonto = yeniIskonto.ToString()
                    Else
                        Iskonto = _iskonto.ToString & "+" & yeniIskonto.ToString
                    End If
                End If
            End If

        End If
        IskontolariAl(carii)
        Kab = kapGelen
        MasaFis = masaGelen
        ' Mars is set again after MasaFis, because the Mars setter keeps the flag only when a
        ' table number is already set. With masaGelen 0 the flag stays 0.
        If row.Mars Then Mars = 1
        SeriNo = seriNoGelen
        ' Written to the backing field directly, so the Ad setter's whitespace cleanup is skipped.
        _ad = row.Ad
        TutarHesapla()
        Return KaydetSatir(degisecekYazicilar)
    End Function
    ''' <summary>
    ''' The first agreement in list order that matches this barcode, for address 0 or the customer's
    ''' current address, takes precedence. Without such a match, or without agreements, the central
    ''' discount lookup runs instead. Without a customer, nothing changes.
    ''' </summary>
    Private Sub IskontolariAl(carii As Cari)
        If IsNothing(carii) Then Return
        If Not IsNothing(carii.AnlasmaliUrunler) AndAlso carii.AnlasmaliUrunler.Count > 0 Then

            Dim enUygunUrun = carii.AnlasmaliUrunler.Find(Function(anlasmaliUrun)
                                                              Return anlasmaliUrun.Barkod = Barkod AndAlso
                                                                   (anlasmaliUrun.CariAdres = 0 OrElse anlasmaliUrun.CariAdres = carii.CariAdresId)
                                                          End Function)
            If Not IsNothing(enUygunUrun) Then
                ' Fiyat is changed before Iskonto, so the discount amount is recomputed on the
                ' agreed price. A zero agreed price keeps the current one. The agreed discount is
                ' applied even when it is empty.
                If enUygunUrun.Fiyat > 0 Then Fiyat = enUygunUrun.Fiyat
                Iskonto = enUygunUrun.Iskonto
            Else
                IskontolarKontrol(carii)
            End If
        Else
            IskontolarKontrol(carii)
        End If
    End Sub

    ''' <summary>
    ''' carii is not null here, because the only caller returns early on null. The quantity sent is
    ''' in base units, Miktar × Carpan. A result worth 0 percent leaves the current discount
    ''' untouched.
    ''' </summary>
    Private Sub IskontolarKontrol(carii As Cari)
        If HapyHours.IsTanimliIndirimleriAlirmi AndAlso IskontoTanimlariKullanilirmi Then
            Dim hayp As String = DblLocal.GetStringProcedure("ISKONTO_GETIR",
                    New Hashtable From {{"BELGE_YONU", 2},
                                         {"TARIH", Date.Now},
                                         {"CARI", carii.Id},
                                         {"STOK", Stok},
                                         {"FIYAT_AD", FiyatId},
                                         {"MIKTAR", Miktar * Carpan}})
            If Utility.Util.IndirimYuzdesi(hayp) <> 0 Then
                Iskonto = Utility.Util.IskontoDuzenle(hayp)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the line's own discount percentage plus a document-level rate into ISKONTO_HESAP of
    ''' the stored row. Example: Iskonto "10" with a value of 5 stores 15. This object, including
    ''' Tutar and IskontoTutar, is left as it was.
    ''' </summary>
    Public WriteOnly Property FisIskontoOran As Decimal
        Set(value As Decimal)
            DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET ISKONTO_HESAP =" & BolgeselSayi((Utility.Util.IndirimYuzdesi(Me.Iskonto) + value).ToString) & " WHERE ID=" & Me.Id)
        End Set
    End Property
    ''' <summary>
    ''' Any exception, a save error or a failed child save returns False; a failed child save also
    ''' shows a message box. ISKONTO holds the raw expression, while ISKONTO_HESAP holds the
    ''' effective percentage, which includes an applicable HapyHours rate.
    ''' </summary>
    Public Function KaydetSatir(Optional degisecekYazicilar As Hashtable = Nothing) As Boolean
        Try
            Dim value As New Hashtable From {
                {"ID", Id},
                {"SANDALYE", Sandalye},
                {"TAHSIL_EDILDI", tahsilEdildi},
                {"POS_GECICI", PosGeciciId},
                {"STOK", Stok},
                {"BARKOD", Barkod},
                {"FIYAT_CARPANI", FiyatCarpani},
                {"ISKONTO", _iskonto},
                {"PUAN", Puan}
           }
            ' Printer columns are added only for a new line (Id 0), so saving an existing line
            ' leaves its printers out of the row.
            SetYazici(degisecekYazicilar, value)
            value.Add("ISKONTO_HESAP", Utility.Util.IndirimYuzdesi(Iskonto))
            value.Add("SERINO_ZORUNLU", SerinoZorunlu)
            value.Add("KDV_PAREKENDE", KdvParekende)
            value.Add("DOVIZ_AD", DovizAd)
            value.Add("FIYAT", Fiyat)
            ' Holds the plain sum of the child unit prices, not their quantity-weighted totals.
            value.Add("EK_FIYAT", UrunEklerininFiyati + BirlikteSatilanlarinFiyati)
            value.Add("KDV_DAHILMI", KdvDahilmi)
            value.Add("SON_ALIS_FIYAT", SonAlisFiyat)
            value.Add("DEPARTMAN", Departman)
            value.Add("STOK_BIRIM_AD", StokBirim)
            value.Add("MIKTAR", Miktar)
            value.Add("YAZILDI", Yazildi)
            value.Add("IKRAM_ONCESI_FIYAT", IkramOncesiFiyat)
            value.Add("ISLEM_DURUMU", IslemDurumu)
            value.Add("GARSON", Garson)
            value.Add("SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            value.Add("CARPAN", Carpan)
            value.Add("STOK_BIRIM", StokBirimId)
            value.Add("TUTAR", Tutar)
            value.Add("ISKONTO_TUTAR", IskontoTutar)
            value.Add("LISTE_FIYATI", ListeFiyati)
            value.Add("SIRA", Sira)
            value.Add("PAKET", Paket)
            value.Add("MARS", Mars)
            value.Add("MASA", MasaFis)
            value.Add("KAB", Kab)
            value.Add("SERI_NO", SeriNo)
            value.Add("POSTA_TUTAR_SUREDEN_HESAPLANIR", PostaTutarSuredenHesaplanir)
            value.Add("SURE_DURDUR", SureDurdur)
            value.Add("PROMASYON", Promasyon)
            value.Add("ARTTIRIM", Arttirim)
            value.Add("GARSONIYE", Garsoniye)
            value.Add("FIYAT_ID", FiyatId)
            value.Add("AD", Ad)
            value.Add("PUAN_VEREMEZ", PuanVeremez)

            ' If serialisation fails, an empty string is stored and the save goes on.
            ' SetRowProperty falls back to a new HapyHouse when it cannot read the value.
            Try
                Dim hh As List(Of HapyHouse) = New List(Of HapyHouse)
                hh.Add(HapyHours)
                value.Add("HAYP_HOURS", New JavaScriptSerializer().Serialize(hh))
            Catch ex As Exception
                value.Add("HAYP_HOURS", "")
            End Try
            If Not IsNothing(Urunekleri) AndAlso Urunekleri.Count > 0 Then
                value.Add("URUN_EKLERI_VAR_MI", 1)
            End If
            If Not IsNothing(UrunekleriBirlikteSatilanlar) AndAlso UrunekleriBirlikteSatilanlar.Count > 0 Then
                value.Add("BIRLIKTE_SATILANLAR_MI", 1)
            End If
            value.Add("TABLO", "POS_GECICI_DETAY")
            value.Add("IS", "S")
            Dim list As ArrayList = New ArrayList From {value}
            Using _DL = New LocalDataLayer()
                _DL.Save(list, "SATIR")
                ' The child rows are saved only after the header row succeeds, because they
                ' reference its Id. Each child set is rewritten in full.
                If Not _DL.KayitDurumu.Hatavarmi Then
                    Id = _DL.KayitDurumu.Id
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
    ''' For a new line, degisecekYazicilar maps a printer number to a replacement, and each of the
    ''' three printers whose number is a key is swapped. Example: the map {3 → 5} turns a Yazici of
    ''' 3 into 5. Keys must be boxed Integer values to match, because Hashtable compares boxed
    ''' values with Equals.
    ''' </summary>
    Private Sub SetYazici(degisecekYazicilar As Hashtable, value As Hashtable)
        If Id = 0 Then
            If Not IsNothing(degisecekYazicilar) Then
                If degisecekYazicilar.Contains(Yazici) Then
                    Yazici = Conv.CInt_(degisecekYazicilar(Yazici), 0)
                End If
                If degisecekYazicilar.Contains(Yazici2) Then
                    Yazici2 = Conv.CInt_(degisecekYazicilar(Yazici2), 0)
                End If

                If degisecekYazicilar.Contains(Yazici3) Then
                    Yazici3 = Conv.CInt_(degisecekYazicilar(Yazici3), 0)
                End If
            End If
            value.Add("YAZICI", Yazici)
            value.Add("YAZICI_2", Yazici2)
            value.Add("YAZICI_3", Yazici3)
        End If
    End Sub
    ''' <summary>
    ''' Deletes every stored add-on of the line and clears its flag, then saves each add-on as a new
    ''' row (ID 0) and writes the new Id back into the object. A quantity of zero or less is stored
    ''' as the line quantity. If any save fails, the line's add-on rows are deleted again and False
    ''' is returned.
    ''' </summary>
    Private Function KaydetUrunEkleri() As Boolean
        Using _DL = New LocalDataLayer()
            _DL.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id)
            _DL.SaveRow("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=0 WHERE ID=" & Id)
            ' With no list, the stored add-ons stay deleted, the flag stays 0, and the method
            ' returns True.
            If Not IsNothing(Urunekleri) Then
                Dim sonuc As Boolean = True
                For Each u As UrunEki In Urunekleri
                    Dim list As ArrayList = New ArrayList From {
                        New Hashtable From {
                            {"ID", 0},
                            {"POS_GECICI_DETAY", Id},
                            {"IND", u.Ind},
                            {"FIYAT", u.Fiyat},
                            {"IKRAM_ONCESI_FIYAT", u.IkramOncesiFiyat},
                            {"AD", u.Ad},
                            {"MIKTAR", If(u.Miktar <= 0, Miktar, u.Miktar)},
                            {"TABLO", "POS_GECICI_DETAY_URUN_EKLERI"},
                            {"IS", "S"}
                            }
                        }
                    _DL.AddSql("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=1 WHERE ID=" & Id)
                    _DL.Save(list, "POS_GECICI_DETAY_URUN_EKLERI")
                    If _DL.KayitDurumu.Hatavarmi Then
                        sonuc = False
                    Else
                        u.Id = _DL.KayitDurumu.Id
                    End If
                Next
                If Not sonuc Then
                    _DL.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id)
                End If
                Return sonuc
            Else
                Return True
            End If

        End Using
    End Function
    ''' <summary>
    ''' Same replace-all pattern as KaydetUrunEkleri, with SECIM_GRUBU added. Quantities are stored
    ''' as given, with no fallback to the line quantity.
    ''' </summary>
    Private Function KaydetBirlikteSatilanlar() As Boolean
        Using _DL = New LocalDataLayer()

            _DL.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id)
            _DL.SaveRow("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=0 WHERE ID=" & Id)
            If Not IsNothing(UrunekleriBirlikteSatilanlar) Then
                Dim sonuc As Boolean = True
                For Each u As BirlikteSatilan In UrunekleriBirlikteSatilanlar
                    Dim list As ArrayList = New ArrayList From {
                        New Hashtable From {
                            {"ID", 0},
                            {"POS_GECICI_DETAY", Id},
                            {"IND", u.Ind},
                            {"FIYAT", u.Fiyat},
                            {"IKRAM_ONCESI_FIYAT", u.IkramOncesiFiyat},
                            {"MIKTAR", u.Miktar},
                            {"SECIM_GRUBU", u.SecimGrubu},
                            {"TABLO", "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR"},
                            {"IS", "S"}
                            }
                        }
                    _DL.AddSql("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=1 WHERE ID=" & Id)
                    _DL.Save(list, "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR")
                    If _DL.KayitDurumu.Hatavarmi Then
                        sonuc = False
                    Else
                        u.Id = _DL.KayitDurumu.Id
                    End If
                Next
                If Not sonuc Then
                    _dl.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id)
                End If
                Return sonuc
            Else
                Return True
            End If

        End Using
    End Function

    ''' <summary>
    ''' Uses the same formula as TutarHesapla, but with IkramOncesiFiyat and without Promasyon.
    ''' Example: Miktar 2, IkramOncesiFiyat 30 and FiyatCarpani 1, with nothing else on a
    ''' tax-inclusive line, gives 60.
    ''' </summary>
    Private Function IkramHesapla() As Decimal

        If Me.IslemDurumu = 1 Then
            If KdvDahilmi Then
                Return YuvarlaSatir((Miktar * IkramOncesiFiyat) * FiyatCarpani - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari)
            Else
                Return YuvarlaSatir((((Miktar * IkramOncesiFiyat) * FiyatCarpani - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) / 100) * (100 + KdvParekende))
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
    ''' Same formula for lines with IslemDurumu 7, whose own Tutar TutarHesapla forces to 0.
    ''' </summary>
    Private Function ZayiHesapla() As Decimal

        If Me.IslemDurumu = 7 Then
            If KdvDahilmi Then
                Return YuvarlaSatir((Miktar * IkramOncesiFiyat) * FiyatCarpani - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari)
            Else
                Return YuvarlaSatir((((Miktar * IkramOncesiFiyat) * FiyatCarpani - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) / 100) * (100 + KdvParekende))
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

    ''' <summary>
    ''' Outside restaurant mode, assignments are ignored, so a new line keeps 1.
    ''' </summary>
    Public Property Sandalye As Long
        Set(value As Long)
            If IsRestorant Then
                _sandalye = value
            End If
        End Set
        Get
            Return _sandalye
        End Get
    End Property

    ''' <summary>
    ''' A fractional value gives 1, so 2.5 gives 1 and 3 gives 3. A negative fraction has a negative
    ''' Mod result, so it goes to the conversion branch instead.
    ''' </summary>
    Public ReadOnly Property CarpanInt As Integer
        Get
            If Me.Carpan Mod 1 > 0 Then
                Return 1
            Else
                Return CInt_(Me.Carpan, 0)
            End If
        End Get
    End Property
    Public Property Urunekleri As ArrayList
        Set(value As ArrayList)
            _urunekleri = value
            ' Assigning Nothing leaves the previous totals in place. UrunEklerininFiyati sums unit
            ' prices without quantity or multiplier.
            If Not IsNothing(value) Then
                UrunEklerininFiyati = 0
                UruneklerininTutari = 0
                For Each u As UrunEki In value
                    UrunEklerininFiyati += u.Fiyat
                    ' An add-on without its own quantity follows the line quantity's size (a
                    ' return line's too, as TutarHesapla negates the total there), and it is
                    ' scaled by FiyatCarpani. Totals are computed only on assignment, so later
                    ' quantity changes need the list reassigned.
                    UruneklerininTutari += u.Fiyat * Math.Abs(If(u.Miktar > 0, u.Miktar, Miktar)) * FiyatCarpani
                Next
            End If

        End Set
        Get
            Return _urunekleri
        End Get
    End Property

    ''' <summary>
    ''' Totals use each stored quantity as it is, with no fallback to the line quantity, no
    ''' FiyatCarpani and no sign handling. Assigning Nothing leaves the previous totals in place.
    ''' </summary>
    Public Property UrunekleriBirlikteSatilanlar As ArrayList
        Set(value As ArrayList)
            _uruneklerBirlikteSatilanlar = value
            If Not IsNothing(value) Then
                BirlikteSatilanlarinFiyati = 0
                BirliketeSatilanlatTutari = 0
                For Each u As BirlikteSatilan In value
                    BirlikteSatilanlarinFiyati += u.Fiyat
                    BirliketeSatilanlatTutari += u.Fiyat * u.Miktar
                Next
            End If

        End Set
        Get
            Return _uruneklerBirlikteSatilanlar
        End Get
    End Property

    ''' <summary>
    ''' A fractional quantity gives 1, so a time-billed 1.5 or 1/60 both give 1.
    ''' </summary>
    Public ReadOnly Property MiktarInt As Integer
        Get
            If Miktar Mod 1 > 0 Then
                Return 1
            Else
                Return CInt_(Miktar, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Price × quantity × FiyatCarpani, less the discount, plus the child totals, grossed up by
    ''' KdvParekende when the price excludes tax, less Promasyon, then rounded. Example: Miktar 2,
    ''' Fiyat 10 and Iskonto "10" give 20 − 2 = 18. For a negative quantity, IskontoTutar is already
    ''' negative, so the line mirrors: −20 + 2 = −18.
    ''' </summary>
    Private Sub TutarHesapla()
        If IslemDurumu = 7 Then
            _Tutar = 0
            Return
        End If
        ' Reassigning the discount recomputes IskontoTutar from the current price, quantity and
        ' child totals.
        Iskonto = _iskonto
        If Not IsNothing(_fiyat) AndAlso Not IsNothing(Miktar) Then
            If Miktar >= 0 Then
                If KdvDahilmi Then
                    _tutar = ((Miktar * _fiyat) * FiyatCarpani) - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari
                Else
                    _tutar = ((Miktar * _fiyat) * FiyatCarpani) - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari
                    _tutar = (_tutar / 100) * (100 + KdvParekende)
                End If
            Else
                If KdvDahilmi Then
                    _tutar = ((Miktar * _fiyat) * FiyatCarpani) + ((IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) * -1)
                Else
                    _tutar = ((Miktar * _fiyat) * FiyatCarpani) + ((IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) * -1)
                    _tutar = (_tutar / 100) * (100 + KdvParekende)
                End If
            End If
            ' Subtracted after the tax gross-up, so the promotion is a tax-inclusive amount.
            _tutar -= Promasyon
            _Tutar = YuvarlaSatir(_Tutar)


        Else
            _tutar = 0
        End If
    End Sub

    ''' <summary>
    ''' Nothing becomes empty. A single Replace pass halves runs of spaces without collapsing them,
    ''' so three spaces become two.
    ''' </summary>
    Public Property Ad As String
        Get
            Return _ad
        End Get
        Set(value As String)
            If Not IsNothing(value) Then
                _ad = value.Replace("  ", " ").Trim()
            Else
                _ad = String.Empty
            End If


        End Set
    End Property

    Private _ad As String
    Public ReadOnly Property Tutar As Decimal
        Get
            TutarHesapla()
            Return _tutar

        End Get
    End Property
    Public Property Iskonto As String
        Get
            ' Appends an applicable HapyHours rate as one more term. Example: "10" with Oran 5
            ' gives IskontoDuzenle("10+5").
            If Not IsNothing(HapyHours) Then
                If HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
                    Return Utility.Util.IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
                Else
                    Return _iskonto
                End If
            Else
                Return _iskonto
            End If

        End Get
        Set(value As String)
            ' Computes IskontoTutar as the effective percentage of the gross value, |Miktar| ×
            ' price × FiyatCarpani plus child totals, grossed up by KdvParekende for net prices,
            ' rounded, then given Miktar's sign. Example: Miktar 3, Fiyat 20 and "10" give 6.
            If IsNothing(value) Then value = String.Empty
            _iskonto = Utility.Util.IskontoDuzenle(value)
            If value.ExNotEmpty OrElse (Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.Oran > 0) Then
                Dim iskontoValue As String
                If Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
                    iskontoValue = Utility.Util.IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
                Else
                    iskontoValue = _iskonto
                End If
                Dim iskontoOran = Utility.Util.IndirimYuzdesi(iskontoValue)
                If iskontoOran <> 0 Then
                    Dim mp As Integer = 1
                    If Miktar < 0 Then
                        mp = -1
                    End If
                    If KdvDahilmi Then
                        IskontoTutar = CDec_(YuvarlaSatir(((((Math.Abs(Miktar) * _fiyat) * FiyatCarpani) + UruneklerininTutari + BirliketeSatilanlatTutari) / 100) * iskontoOran), 0)
                    Else
                        IskontoTutar = CDec_(YuvarlaSatir(((((((Math.Abs(Miktar) * _fiyat) * FiyatCarpani) + UruneklerininTutari + BirliketeSatilanlatTutari) / 100) * (100 + KdvParekende)) / 100) * iskontoOran), 0)
                    End If
                    IskontoTutar *= mp
                Else
                    IskontoTutar = 0
                End If
            Else
                IskontoTutar = 0
            End If

        End Set
    End Property

    ''' <summary>
    ''' Points follow the signed quantity, so a negative quantity gives negative points.
    ''' </summary>
    Public ReadOnly Property PuanToplam As Decimal
        Get
            Try
                If Not PuanVeremez Then
                    Return Puan * Miktar
                End If
                Return 0

            Catch ex As Exception
                Return 0

            End Try
        End Get
    End Property
    ''' <summary>
    ''' A value is taken only while the table is still 0, so the first nonzero table number sticks.
    ''' </summary>
    Public Property MasaFis As Long
        Set(value As Long)

            If _masa = 0 Then _masa = value
        End Set
        Get
            Return _masa
        End Get
    End Property

    Private _masa As Long = 0
    ''' <summary>
    ''' A percentage markup built into Fiyat. The previous markup is divided out before the new one
    ''' is applied, so changes do not compound. Example: 100 with 10 gives 110; setting 20 then
    ''' gives 100 and then 120, rounded by the Fiyat setter at each step.
    ''' </summary>
    Public Property Arttirim As Decimal
        Set(value As Decimal)

            If _arttirim > 0 Then Fiyat = (Fiyat / (100 + _arttirim)) * 100
            _arttirim = value
            If _arttirim > 0 Then Fiyat = (Fiyat / 100) * (100 + _arttirim)
        End Set
        Get
            Return _arttirim
        End Get
    End Property
    Private _arttirim As Decimal = 0
    ''' <summary>
    ''' Assignments add to the current amount. A positive sum is capped at the total before
    ''' promotion: Tutar already subtracts it, so adding it back gives that total. Example: a line
    ''' worth 50, assigned 80, gives Tutar −30, −30 + 80 = 50, and the cap of 50 applies.
    ''' </summary>
    Public Property Promasyon As Decimal
        Set(value As Decimal)
            _promasyon += value
            If _promasyon > 0 AndAlso _promasyon > Tutar + Promasyon Then _promasyon = _tutar + Promasyon
        End Set
        Get
            Return _promasyon
        End Get
    End Property

    Public Sub RemovePromosyon()
        ' A negative accumulated amount is left in place.
        If _promasyon > 0 Then _promasyon = 0
    End Sub
    Private _promasyon As Decimal = 0
    Private _mars As Integer = 0
    ''' <summary>
    ''' A flag is kept only while MarsVar is on and a table number is already set; otherwise 0 is
    ''' stored. MasaFis must therefore be assigned first.
    ''' </summary>
    Public Property Mars As Integer
        Set(value As Integer)
            If MarsVar AndAlso _masa > 0 Then
                _mars = value
            Else
                _mars = 0
            End If
        End Set
        Get
            Return _mars
        End Get
    End Property

    Public Property Fiyat As Decimal
        Get
            Return _fiyat
        End Get
        Set(value As Decimal)
            _fiyat = YuvarlaSatir(value)
        End Set
    End Property
    ''' <summary>
    ''' Scalar fields come first, then each child list, loaded only when the row's flag says it
    ''' exists, then the total. An empty result keeps the previous totals. A time-billed, unpaid
    ''' line is saved straight back so its refreshed quantity reaches the table. Always returns
    ''' True.
    ''' </summary>
    Public Function SatirBilgisiniDatadanOku(row As PosSatir) As Boolean
        SetRowProperty(row)
        If row.UrunEkleriVarMi Then
            _urunekleri.Clear()
            Dim urunEkleriInfo = DataDapper.GetList(Of PosSatirUrunEkleri)("EXEC PosSatirUrunEkleri @POS_GECICI_DETAY=" & row.Id)
            SetUrunEkleri(urunEkleriInfo)
            If _urunekleri.Count > 0 Then Urunekleri = _urunekleri
        End If
        If row.BirlikteSatilanlarMi Then
            _uruneklerBirlikteSatilanlar.Clear()
            Dim urunEkleriInfo = DataDapper.GetList(Of PosSatirBirlikteSatilanlar)("EXEC PosSatirBirlikteSatilanlar @POS_GECICI_DETAY=" & row.Id)
            SetBirlikteSatilanlar(urunEkleriInfo)
            If _uruneklerBirlikteSatilanlar.Count > 0 Then UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        End If
        ' IskontoTutar was first computed before the child lists and HapyHours were restored.
        ' TutarHesapla reassigns Iskonto, which recomputes it with them.
        TutarHesapla()
        If PostaTutarSuredenHesaplanir AndAlso Not TahsilEdildi AndAlso PostaTutarSuredenHesaplanir Then
            KaydetSatir()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Appends to the list; the caller clears it first.
    ''' </summary>
    Private Sub SetBirlikteSatilanlar(birlikteSatilanlarInfo As List(Of PosSatirBirlikteSatilanlar))
        If Not IsNothing(birlikteSatilanlarInfo) AndAlso birlikteSatilanlarInfo.Count > 0 Then
            For Each itm In birlikteSatilanlarInfo
                _uruneklerBirlikteSatilanlar.Add(New BirlikteSatilan() With {.Id = itm.Id, .Ind = itm.Ind, .Ad = itm.Ad, .Fiyat = itm.Fiyat, .IkramOncesiFiyat = itm.IkramOncesiFiyat, .Barkod = itm.Barkod, .Miktar = itm.Miktar, .SecimGrubu = itm.SecimGrubu})
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends to the list; the caller clears it first.
    ''' </summary>
    Private Sub SetUrunEkleri(urunEkleriInfo As List(Of PosSatirUrunEkleri))
        If Not IsNothing(urunEkleriInfo) AndAlso urunEkleriInfo.Count > 0 Then
            For Each itm In urunEkleriInfo
                _urunekleri.Add(New UrunEki() With {.Id = itm.Id, .Ind = itm.Ind, .Ad = itm.Ad, .Fiyat = itm.Fiyat, .IkramOncesiFiyat = itm.IkramOncesiFiyat, .Miktar = itm.Miktar})
            Next
        End If
    End Sub

    ''' <summary>
    ''' MasaFis comes before Mars so the flag survives. Fiyat, FiyatCarpani, KdvParekende,
    ''' KdvDahilmi and Miktar come before Iskonto so the discount amount can be computed.
    ''' </summary>
    Private Sub SetRowProperty(row As PosSatir)
        Id = row.Id
        Saat = row.Saat
        PostaTutarSuredenHesaplanir = row.PostaTutarSuredenHesaplanir

        MasaFis = row.Masa
        Mars = row.Mars
        TahsilEdildi = row.TahsilEdildi
        Sandalye = row.Sandalye
        Stok = row.Stok
        Barkod = row.Barkod
        FiyatCarpani = row.FiyatCarpani
        Puan = row.Puan
        Yazici = row.Yazici
        Yazici2 = row.Yazici2
        Yazici3 = row.Yazici3
        SerinoZorunlu = row.SerinoZorunlu
        KdvParekende = row.KdvParekende
        DovizAd = row.DovizAd
        Fiyat = row.Fiyat
        KdvDahilmi = row.KdvDahilmi
        SonAlisFiyat = row.SonAlisFiyat
        Departman = row.Departman
        StokBirim = row.StokBirimAd
        Miktar = row.Miktar
        PosGeciciId = row.PosGecici
        Carpan = row.Carpan
        StokBirimId = row.StokBirim
        IkramOncesiFiyat = row.IkramOncesiFiyat
        IslemDurumu = row.IslemDurumu
        Garson = row.Garson
        GarsonAd = row.GarsonAd
        ListeFiyati = row.ListeFiyati
        Iskonto = row.Iskonto
        Sira = row.Sira
        Paket = row.Paket
        Yazildi = row.Yazildi
        SureDurdur = row.SureDurdur
        ' The stored promotion is added to whatever this instance already holds, through the
        ' backing field, because add-ons and the refreshed quantity are not loaded yet for the
        ' setter's cap. RemovePromosyon is the only reset.
        _promasyon += row.Promasyon
        ' Set through the field, so the stored price, which already includes the markup, is not
        ' raised a second time.
        _arttirim = row.Arttirim
        IslemDurumu = row.IslemDurumu
        SeriNo = row.SeriNo
        Garsoniye = row.Garsoniye
        FiyatId = row.FiyatId
        PuanVeremez = row.PuanVeremez
        Ad = row.Ad
        Try
            Dim x = New JavaScriptSerializer().Deserialize(Of List(Of HapyHouse))(row.HaypHours)
            If Not IsNothing(x) AndAlso x.Count > 0 Then
                HapyHours = x(0)
            Else
                If IsNothing(HapyHours) Then HapyHours = New HapyHouse
            End If

        Catch ex As Exception
            If IsNothing(HapyHours) Then HapyHours = New HapyHouse
        End Try
        ' For a running, unpaid time-billed line, the quantity becomes the minutes elapsed since
        ' Saat divided by 60, at least one minute. Example: 90 minutes gives 1.5.
        If PostaTutarSuredenHesaplanir AndAlso Not SureDurdur AndAlso Not TahsilEdildi Then
            Dim dakika = TarihCikar(Date.Now, Saat, Utility.Enumlar.ZamanAd.Dakika)
            If dakika = 0 Then dakika = 1
            Miktar = YuvarlaSatir(CDec_(dakika * (1 / 60), 0))
            ' If rounding leaves 0, one minute's worth is used.
            If Miktar = 0 Then
                Miktar = YuvarlaSatir(CDec_(1 / 60, 0))
            End If
        End If
        Kab = row.Kab
    End Sub
End Class
