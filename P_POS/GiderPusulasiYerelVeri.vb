Imports Utility
Imports Extensions

''' <summary>
''' e-Gider pusulası belge verisini yerel veritabanından (POS_GECICI) okur.
''' </summary>
Public NotInheritable Class GiderPusulasiYerelVeri
    ''' <summary>
    ''' Fallback currency name that DovizAdi returns when the DOVIZ_AD lookup gives null, empty
    ''' or whitespace text.
    ''' </summary>
    Private Const VarsayilanDovizAd As String = "TRY"

    ''' <summary>
    ''' All members are Shared, and the private constructor keeps the class from being
    ''' instantiated.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Reads the header row, detail lines and collection discount first, and lets
    ''' GiderPusulasiHesabi.Hesapla derive every total and per-line figure from them. It then
    ''' turns each computed line into a voucher line, followed by that line's bundled items. One
    ''' LocalDataLayer serves every helper and is disposed when the Using block ends.
    ''' </summary>
    Public Shared Function Oku(posGeciciId As Long) As EFaturaUtil.GiderPusulasiBelgeVerisi
        Using localData = New LocalDataLayer()
            Dim baslik = BaslikOku(localData, posGeciciId)
            Dim satirlar = SatirlariOku(localData, posGeciciId)
            Dim tahsilatIskontoToplami = localData.GetDecimal("EXEC POS_FISI_KAPAT_TAHSILAT_ISKONTO_TOPLAMI @POS_GECICI=" & posGeciciId)
            Dim hesap = GiderPusulasiHesabi.Hesapla(baslik, satirlar, tahsilatIskontoToplami)

            ' Ettn runs inside this initializer. A receipt with no ETTN has one written back
            ' to POS_GECICI before any line is built, and an invalid ETTN throws so no voucher
            ' is returned.
            Dim veri As New EFaturaUtil.GiderPusulasiBelgeVerisi() With {
                .Id = posGeciciId,
                .Ettn = Ettn(localData, posGeciciId, baslik("E_FATURA_GIDIS_KODU_GECICI").ToString()),
                .FisTarihi = Sabitler.CDate_(baslik("KAPANIS_TARIHI")),
                .Aciklama = baslik("NOTU").ToString(),
                .DovizAd = DovizAdi(localData),
                .MusteriAd = baslik("MUSTERI_AD").ToString(),
                .Adres = baslik("ADRES").ToString(),
                .Ulke = UlkeKodu(localData, Sabitler.Clng_(baslik("ULKE"))),
                .VergiNumarasi = baslik("VERGI_NUMARASI").ToString(),
                .VergiDairesi = baslik("VERGI_DAIRESI").ToString(),
                .Email = baslik("EMAIL").ToString(),
                .SatirToplam = hesap.SatirlarToplami,
                .SatirIskontoToplam = hesap.SatirIskontoToplam,
                .FisIskontoToplam = hesap.FisIskontoToplam,
                .KdvToplam = hesap.KdvToplam,
                .Yuvarlama = hesap.Yuvarlama,
                .Geneltoplam = hesap.Geneltoplam
            }

            ' The cache is keyed by stock id and shared by main and bundled lines for this one
            ' call, so each stock's exemption is queried at most once per receipt.
            Dim muafiyetler = New Dictionary(Of Long, Muafiyet)()
            For Each satir In hesap.Satirlar
                Dim detay = satir.Detay
                ' Only a zero retail VAT rate leads MuafiyetBul to look up an exemption; any
                ' other rate yields an empty code and description.
                Dim kdvOran = Sabitler.CDec_(detay("KDV_PAREKENDE"))
                Dim muafiyet = MuafiyetBul(localData, muafiyetler, Sabitler.Clng_(detay("STOK")), kdvOran)
                veri.Satirlar.Add(New EFaturaUtil.GiderPusulasiSatirVerisi() With {
                    .Ad = detay("AD").ToString().ExTrimTwoSpace(),
                    .BirimKodu = PosAdisyonXml.GetBirim(detay("BARKOD").ToString()),
                    .Miktar = satir.Miktar,
                    .Fiyat = satir.HaricFiyat,
                    .Tutar = satir.HaricFiyat * satir.Miktar,
                    .IskontoHesap = hesap.MerkezIskontoHesap(satir),
                    .ToplamSatirIskontosu = satir.Iskontosu,
                    .ToplamFisIskontosu = satir.FisIskontosu,
                    .KdvOran = kdvOran,
                    .ToplamKdv = satir.Kdvsi,
                    .KdvMatrahi = satir.KdvMatrahi,
                    .MuafiyetKodu = muafiyet.Kod,
                    .MuafiyetAciklama = muafiyet.Aciklama
                })
                ' Bundled items are appended right after their parent line, so the voucher
                ' lists each parent followed by its own bundled items.
                BirlikteSatilanlariEkle(localData, muafiyetler, detay, veri)
            Next

            Return veri
        End Using
    End Function

    ''' <summary>
    ''' Returns the first row of the closing procedure's result. A null result or zero rows
    ''' means the receipt is missing or not yet closed, and a cashier-facing error is thrown.
    ''' </summary>
    Private Shared Function BaslikOku(localData As LocalDataLayer, posGeciciId As Long) As DataRow
        Using result = localData.GetDataTable("EXEC POS_GIDER_PUSULASI_KAPAT_POS_GECICI @ID=" & posGeciciId)
            If Not result.NotNothing OrElse result.Value.Rows.Count = 0 Then
                Throw KasiyerHatasi("fiş bulunamadı ya da henüz kapanmadı", posGeciciId, "BaslikOku")
            End If
            Return result.Value.Rows(0)
        End Using
    End Function

    Private Shared Function SatirlariOku(localData As LocalDataLayer, posGeciciId As Long) As DataTable
        ' Sabitler.PosRenkBeden selects the colour/size variant of the detail procedure; both
        ' variants get only the POS_GECICI parameter.
        Dim prcName = If(Sabitler.PosRenkBeden, "POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN", "POS_GECICI_DETAY_PROCEDURE")
        Dim prmList As Hashtable = New Hashtable() From {
            {"POS_GECICI", posGeciciId}
        }
        Using result = localData.GetDataTable(prcName, prmList)
            ' A receipt with no lines is rejected here, so Hesapla always receives at least
            ' one row.
            If Not result.NotNothing OrElse result.Value.Rows.Count = 0 Then
                Throw KasiyerHatasi("fişin satırları okunamadı", posGeciciId, "SatirlariOku")
            End If
            Return result.Value
        End Using
    End Function

    ''' <summary>
    ''' Passes the detail line's ID, STOK and MIKTAR to the transfer procedure and adds one
    ''' voucher line per returned row. These lines set only name, unit, quantity and exemption,
    ''' so price, discount and VAT keep their defaults. A null result adds nothing.
    ''' </summary>
    Private Shared Sub BirlikteSatilanlariEkle(localData As LocalDataLayer, muafiyetler As Dictionary(Of Long, Muafiyet), detay As DataRow, veri As EFaturaUtil.GiderPusulasiBelgeVerisi)
        Dim prmList As Hashtable = New Hashtable() From {
            {"POS_GECICI_DETAY", detay("ID")},
            {"STOK", detay("STOK")},
            {"MIKTAR", detay("MIKTAR")}
        }
        Using bsResult = localData.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", prmList)
            If Not bsResult.NotNothing Then Exit Sub
            For Each bsDetay As DataRow In bsResult.Value.Rows
                ' A rate of 0 is passed, so every bundled item goes through the exemption
                ' lookup.
                Dim muafiyet = MuafiyetBul(localData, muafiyetler, Sabitler.Clng_(bsDetay("STOK")), 0D)
                veri.Satirlar.Add(New EFaturaUtil.GiderPusulasiSatirVerisi() With {
                    .Ad = bsDetay("ACIKLAMA").ToString().ExTrimTwoSpace(),
                    .BirimKodu = PosAdisyonXml.GetBirim(bsDetay("BARKOD").ToString()),
                    .Miktar = Math.Abs(Sabitler.CDec_(bsDetay("MIKTAR"))),
                    .MuafiyetKodu = muafiyet.Kod,
                    .MuafiyetAciklama = muafiyet.Aciklama
                })
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A non-zero rate returns an empty exemption without touching the cache or database. For a
    ''' zero rate, a cached entry is returned if present. Otherwise the exemption id comes from
    ''' GET_MUAFIYET_KODU, and KOD and AD are read from FK_VERGI_MUAFIYET_KODU. A stock with no
    ''' exemption (id 0 or no row) is cached as Kod 0 with an empty Aciklama, so it is not
    ''' queried again.
    ''' </summary>
    Private Shared Function MuafiyetBul(localData As LocalDataLayer, muafiyetler As Dictionary(Of Long, Muafiyet), stok As Long, kdvOran As Decimal) As Muafiyet
        If kdvOran <> 0D Then Return New Muafiyet() With {.Aciklama = ""}

        Dim t As New Muafiyet() : t.Aciklama = ""
        If muafiyetler.TryGetValue(stok, t) Then Return t

        ' A failed TryGetValue leaves t at its default with a Nothing Aciklama, so it is
        ' rebuilt here with an empty description.
        t = New Muafiyet() With {.Aciklama = ""}
        Dim muafiyetId = localData.GetLong("EXEC GET_MUAFIYET_KODU @ID=" & stok)
        If muafiyetId > 0 Then
            Using result = localData.GetDataTable("SELECT KOD, AD FROM FK_VERGI_MUAFIYET_KODU WHERE ID=" & muafiyetId)
                If result.NotNothing AndAlso result.Value.Rows.Count > 0 Then
                    t.Kod = Sabitler.CInt_(result.Value.Rows(0)("KOD"))
                    t.Aciklama = result.Value.Rows(0)("AD").ToString().Trim()
                End If
            End Using
        End If

        muafiyetler(stok) = t
        Return t
    End Function

    ''' <summary>
    ''' A valid GUID already on the receipt is kept, and non-empty text that is not a GUID
    ''' throws. Only a blank value leads to a new GUID being generated and stored.
    ''' </summary>
    Private Shared Function Ettn(localData As LocalDataLayer, posGeciciId As Long, mevcut As String) As String
        Dim t = If(mevcut, "").Trim()
        Dim g As Guid
        If Guid.TryParse(t, g) Then Return t
        If t.Length > 0 Then
            Throw KasiyerHatasi("fişteki belge kimliği (ETTN) geçersiz", posGeciciId, "Ettn")
        End If

        Dim yeni = Guid.NewGuid().ToString()
        ' The ISNULL(...)='' condition lets the update fill only an empty field. If another
        ' writer stored an ETTN first, that value survives, which is why the stored value is
        ' read back and returned instead of yeni.
        localData.SaveRow("UPDATE POS_GECICI SET E_FATURA_GIDIS_KODU_GECICI='" & yeni & "' WHERE ID=" & posGeciciId & " AND ISNULL(E_FATURA_GIDIS_KODU_GECICI,'')=''", True)

        Dim kayitli = If(localData.GetString("SELECT ISNULL(E_FATURA_GIDIS_KODU_GECICI,'') FROM POS_GECICI WHERE ID=" & posGeciciId), "").Trim()
        If Not Guid.TryParse(kayitli, g) Then
            Throw KasiyerHatasi("belge kimliği (ETTN) kaydedilemedi", posGeciciId, "Ettn")
        End If
        Return kayitli
    End Function

    ''' <summary>
    ''' Only builds the exception, and callers throw it. The message carries the reason and
    ''' record number, and the source is "GiderPusulasiYerelVeri." plus the calling method's
    ''' name.
    ''' </summary>
    Private Shared Function KasiyerHatasi(neden As String, posGeciciId As Long, yer As String) As UtilityException
        Return New UtilityException(
            "e-Gider Pusulası hazırlanamadı: " & neden & " (kayıt no: " & posGeciciId & "). Yöneticinize bildirin.",
            "GiderPusulasiYerelVeri." & yer)
    End Function

    Private Shared Function UlkeKodu(localData As LocalDataLayer, ulkeId As Long) As String
        ' Ids of zero or below return an empty code without a query, and a missing country row
        ' also gives an empty string.
        If ulkeId <= 0 Then Return ""
        Return If(localData.GetString("SELECT KOD FROM ULKE WHERE ID=" & ulkeId), "").Trim()
    End Function

    Private Shared Function DovizAdi(localData As LocalDataLayer) As String
        Dim d = localData.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=" & Sabitler.DovizAdId)
        Return If(String.IsNullOrWhiteSpace(d), VarsayilanDovizAd, d.Trim())
    End Function

    ''' <summary>
    ''' The default value has Kod 0, which stands for no exemption code on the voucher line.
    ''' </summary>
    Private Structure Muafiyet
        Public Kod As Integer
        Public Aciklama As String
    End Structure
End Class
