Imports System.IO
Imports Quarerel.Pos.Models
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports EFaturaUtil
Imports InposMobil
Imports Jarvis
Imports Newtonsoft.Json
Imports PcPosOkcModel
Imports P_POS.Islemler
Imports Utility
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form


#Region "BARKOD HAFIZASI KONTROLLERI"

#Region "NBA Barkodu Fiş No Kontrolü"

    ''' <summary>
    ''' Only for the AzerNba register brand, and only for codes of at least 44 characters that are
    ''' not numeric. The text after the first marker found in the list order is sent to NBA_FIS_ID.
    ''' A positive id replaces the barcode, for example "...doc_id=XYZ" becomes the id returned for
    ''' "XYZ". If no marker matches, the whole code is sent. Anything else comes back unchanged.
    ''' </summary>
    Private Shared Function AzerNBAFisNoKontrol(barkod As String) As String
        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
            If barkod.Length >= 44 AndAlso Not IsNumeric(barkod) Then
                Dim parsed As String = barkod
                For Each s As String In {"doc_id=", "?doc=", ",doc=", ":doc-"}
                    Dim retval = parsed.IndexOf(s, StringComparison.Ordinal)
                    If retval < 0 Then Continue For
                    parsed = parsed.Substring(retval + s.Length)
                    Exit For
                Next
                ' A marker at the very end leaves nothing to look up, so the original code is
                ' kept.
                If parsed.Trim().Length = 0 Then Return barkod

                Dim val As Long = DblLocal.GetLong("EXEC NBA_FIS_ID '" & parsed.Replace("'", "''") & "'")
                ' The Long id is implicitly converted to its decimal string, so callers receive a
                ' numeric barcode.
                If val > 0 Then barkod = val
            End If
        End If
        Return barkod
    End Function

#End Region

#Region "Koli içi barkod içeren barkodu dış koli"

    ''' <summary>
    ''' Returns True when the code is a carton whose inner barcodes were found in the local database
    ''' and already added to the receipt. False means the caller should treat it as an ordinary
    ''' barcode.
    ''' </summary>
    Private Function DisKoliBarkodKontrol(barkod As String) As Boolean
        Dim icBarkodlar As List(Of KoliIciBarkod) = DataDapper.GetList(Of KoliIciBarkod)("EXEC KOLI_BARKODUNDAN_ARA @BARKOD = '" & Replace(barkod, "'", "''") & "'", True, 120, "LOCAL", False)
        If icBarkodlar.Count > 0 Then
            _icBarkodlariEkle(icBarkodlar)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds each inner barcode with its pack quantity scaled by the quantity the cashier entered.
    ''' For example, ADET 3 and an inner MIKTAR of 6 give 18. The multiplier is read once, before
    ''' the loop, because every iteration overwrites ADET. ADET is left at 1 afterwards, even when
    ''' nothing was added.
    ''' </summary>
    Private Sub _icBarkodlariEkle(icBarkodlar As List(Of KoliIciBarkod))
        Dim carpi As Decimal = ADET.NumericValue(1)
        For Each kibs As KoliIciBarkod In icBarkodlar
            ' Rows with an empty barcode are skipped and do not change ADET.
            If kibs.BARKOD.ExNotEmpty Then
                ADET.SetText = (carpi * kibs.MIKTAR).ToString()
                BarkoddanAra(kibs.BARKOD, False, 0, 0, False, True, "")
            End If
        Next
        ADET.SetText = "1"
    End Sub

#End Region

#Region "Grup barkodu içeren barkodu gönder"

    ''' <summary>
    ''' Same expansion as for outer cartons, but only when the setting to sell sub-barcodes of
    ''' assorted products is on. Otherwise the code is never treated as an assorted pack.
    ''' </summary>
    Private Function AsortiliDisKoliBarkoduMu(barkod As String) As Boolean
        If Not Sabitler.AsortiliUrunSatilincaAltBarkodlarSatilir Then Return False
        Dim icBarkodlar As List(Of KoliIciBarkod) = DataDapper.GetList(Of KoliIciBarkod)("EXEC ASORTI_KOLI_BARKODUNDAN_ARA @BARKOD = '" & Replace(barkod, "'", "''") & "'")
        If icBarkodlar.Count > 0 Then
            _icBarkodlariEkle(icBarkodlar)
            Return True
        End If
        Return False
    End Function

#End Region

#Region "-"

    Private Sub AzaltIptal(nerden As String, miktarIptal As Decimal, urun As Satir)
        Dim iptalFiyat As Decimal
        ' The absolute value lets a negative reduction amount cancel a positive quantity. The
        ' cancellation record is wrapped in a one-item list because Kaydetiptal takes a list of
        ' records.
        Dim urunIptalValueArray As Collections.ArrayList = New Collections.ArrayList From {
            urun.KayitSetiVerIptal(Math.Abs(miktarIptal), iptalFiyat)
        }
        Kaydetiptal(nerden, urunIptalValueArray, True, iptalFiyat, Nothing, False, False)
    End Sub

#End Region

    ''' <summary>
    ''' Blocks the sale with a modal dialog: the barcode is cleared first, then the localised text
    ''' is filled with the barcode and the per-receipt maximum.
    ''' </summary>
    Private Sub FistekiMaximumSatisAdetiniAsti(barkod As String, maxAdet As Int32)
        BarkodTemizle(True)
        Using bilgilendir As New BilgilendirFrm
            bilgilendir.metinLabel.Text = String.Format(Sabitler.Dil.Cevir("BIR_FISTEKI_MAX_ADET", False), barkod, maxAdet)
            bilgilendir.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Non-blocking variant: the same limit is shown as a restricted message at the top of the
    ''' screen that closes after 2000 ms.
    ''' </summary>
    Private Sub FistekiMaximumSatisAdetiniAstiMsg(barkod As String, maxAdet As Int32)
        BarkodTemizle(True)
        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BIR_FISTEKI_MAX_ADET_AD", "", True, 2000, barkod, maxAdet.ToString, "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
    End Sub

    Private Sub SetObbevexCari(item As ApiCariDto)

        ' The customer discount is zeroed before anything else, so a member without a discount
        ' never keeps an earlier one.
        Carii.SetIskonto(0)
        If item.Indirim > 0 Then

            Carii.AidatIndirim = item.Indirim
            Carii.AidatAdi = item.UyeNo + " " + item.Adi
            Carii.AidatBorcu = item.AidatBorcu
            ' The dues discount is applied only while the member's dues debt is below the API's
            ' limit. For example, with a limit of 100 a debt of 40 gets the discount and a debt of
            ' 150 gets rate 0.
            If FactoryApiCari.GetInstance.Api.IndirimLimit > item.AidatBorcu Then
                CariGeciciIndirimiUygulaOran(Carii.AidatIndirim)
            Else
                CariGeciciIndirimiUygulaOran(0)
            End If
            CariSecBtn.Text = Carii.AidatAdi

        End If
    End Sub

    Private Function UrunSatisaKapali(barkod As String) As Boolean
        ' Checked only in restaurant mode and per location. The query waits at most 5 seconds.
        ' When it returns True the barcode is cleared and the caller must stop adding the item.
        If Sabitler.IsRestorant AndAlso DblLocal.Has("EXEC POS_URUN_SATISA_KAPALIMI @BARKOD ='" & Replace(barkod, "'", "''") & "',@LOKASYON=" & Sabitler.Lokasyon, True, 5, "LOCAL") Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "URUN_SATISA_KAPATILMIS", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            BarkodTemizle(True)
            Return True
        End If
        Return False
    End Function


#Region "BirlesmeKontrol"

    Private Function UrunBirlestirilebelirmi(
        barkod As String,
        fiyatCarpani As Decimal,
        garsonGecici As Long,
        ByRef posUrunEkiVarmiKontrolEdildi As Int32,
        urun As Satir) As Boolean
        ' A new scan is merged into an existing line only if that line is a plain, unprinted,
        ' unpaid line with the same barcode, price multiplier, waiter and chair. It must also have
        ' no extras, no treat price, no package, no unit that asks for a price, no duration-based
        ' price and no serial or batch requirement. The last test runs only if all the others
        ' pass, so posUrunEkiVarmiKontrolEdildi is set to 1 or 0 only in that case and is
        ' otherwise left as it was.
        Return urun.Barkod.Equals(barkod) AndAlso
               urun.Urunekleri.Count = 0 AndAlso
               urun.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso
               urun.IkramOncesiFiyat = 0 AndAlso
               urun.Paket = False AndAlso
               Not Sabitler.FiyatSorulacakBirim.Contains(urun.StokBirimId) AndAlso
               Not urun.PostaTutarSuredenHesaplanir AndAlso
               urun.Mars = 0 AndAlso urun.TahsilEdildi = False AndAlso
               urun.FiyatCarpani = fiyatCarpani AndAlso
               Not urun.Yazildi AndAlso
               urun.Garson = garsonGecici AndAlso
               urun.Sandalye = CInt_(SANDALYE_X.Text, 0) AndAlso
               Not urun.SerinoZorunlu AndAlso
               Not urun.PartiNoZorunlu AndAlso
               Not BirlikteSatilanlarVarmi(urun, posUrunEkiVarmiKontrolEdildi)
    End Function


#End Region

    Private Sub UrunuGorunurYap(urun As Satir)
        ' The vertical position is reset to 0 first so that urun.Top, read in the next line,
        ' measures the offset from the top of the unscrolled panel. Scrolling to its absolute
        ' value then brings the line into view. Math.Abs is needed because Windows Forms reports
        ' AutoScrollPosition as negative numbers but expects positive ones when set.
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), 0)
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urun.Top))
    End Sub

    Private Function PosTakipliUrunSatilamaz(miktar As Decimal, fiyatCarpani As Decimal, barkod As String) As Boolean
        ' Applies only to items with a positive tracked on-hand amount. Untracked items return
        ' False without querying the database.
        Dim elde As Int32 = TakipliUrunler.GetInstance.GetMiktar(barkod)
        If elde > 0 Then
            Dim sektordeki As Int32 = DblLocal.GetInt("EXEC POS_TAKIPLI_STOK @BARKOD='" & Replace(barkod, "'", "''") & "'")
            ' Example: on hand 10, already recorded 8, new quantity 3 with multiplier 1 gives 11.
            ' That is more than 10, so the sale is refused and the message shows 2 remaining.
            Dim toplamMiktar As Decimal = sektordeki + (miktar * fiyatCarpani)
            Dim kalan As Int32 = elde - sektordeki
            If toplamMiktar > elde Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ELDE_YETERLI_MIKTARDA_URUN_YOK", Sabitler.Dil.Cevir("ELDEKI_URUN_SAYISI", True) & " = " & kalan, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                BarkodTemizle(True)
                Return True
            End If
        End If
        Return False
    End Function

#Region "BizerbaTerazi"

    Private Function IsBizerba(barkod As String) As Boolean
        ' A Bizerba scale code is recognised by being a path to a file that exists.
        Return File.Exists(barkod)
    End Function

#End Region

    ''' <summary>
    ''' A Digi code must be non-numeric, start with "RM60", and a Digi file folder must be
    ''' configured.
    ''' </summary>
    Private Function IsDigiBarkod(barkod As String) As Boolean
        Return Not IsNumeric(barkod) _
            AndAlso barkod.StartsWith("RM60") _
            AndAlso Not String.IsNullOrWhiteSpace(Sabitler.DigiDosyaYolu)
    End Function

    ''' <summary>
    ''' The configured Digi prefix must itself be numeric, and the folder must be set, before any
    ''' barcode can match it.
    ''' </summary>
    Private Function IsDigiRm60(barkod As String) As Boolean
        Return IsNumeric(Sabitler.DigiDosyaBaslangici) _
            AndAlso barkod.StartsWith(Sabitler.DigiDosyaBaslangici) _
            AndAlso Not String.IsNullOrWhiteSpace(Sabitler.DigiDosyaYolu)
    End Function

    ''' <summary>
    ''' A value wrapped in dots, such as ".123.", has the dots removed. It is converted to a Long (0
    ''' if it does not parse) and 8000000000000000000 is added, giving 8000000000000000123 in
    ''' eskiPosGeciciId. Any other value is copied through as it is and counts only when it is
    ''' numeric and greater than that offset. Any exception, such as overflow on a large number,
    ''' returns False.
    ''' </summary>
    Private Function IsPosGeciciId(value As String, ByRef eskiPosGeciciId As String) As String
        Try
            If value.ToUpper.StartsWith(".") AndAlso value.ToUpper.EndsWith(".") Then
                eskiPosGeciciId = (Conv.Clng_(value.Substring(1, value.Length - 2), 0) + 8000000000000000000).ToString()
                Return IsNumeric(value.Substring(1))
            Else
                eskiPosGeciciId = value
                Return IsNumeric(value) AndAlso (Clng_(value, 0) - 8000000000000000000) > 0
            End If
        Catch
            Return False
        End Try
    End Function

    Private Sub OnOdemeliKartRiskAsimiVarmi(satir As Satir)
        ' Prepaid-card check: the outstanding amount may not exceed the card's risk value. The
        ' line just added is deleted, and if the deletion goes through the totals are
        ' recalculated.
        If Toplamlar.Kalan > Carii.Risk Then
            Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & CStr(Sabitler.Yuvarla(Carii.Risk)) & "} " & vbNewLine & Carii.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            If satir.Sil(New DeleteInfo("RiskAsimi", NameOf(OnOdemeliKartRiskAsimiVarmi))) Then
                UrunDispose(satir)
                ' Pending UI messages are processed before the totals are redrawn.
                Application.DoEvents()
                AltToplamAlGoster(True, True, 1, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The daily limit is checked first. The monthly limit is checked only if the daily one was not
    ''' exceeded, and the risk-behaviour-2 warning only if neither was. For example, with 50 left
    ''' for the day and a grand total of 60, the line is removed and the monthly limit is not
    ''' checked.
    ''' </summary>
    Private Sub LimitAsimKotrol(urun As Satir)
        Dim limitAsildi As Boolean = False
        If Carii.GunlukSatisLimitKontrollu Then
            Dim kalanGunlukLimitBiter As Decimal = Carii.KalanGunlukSatisBakiyesi(Me.Id)
            If Toplamlar.GenelToplam > kalanGunlukLimitBiter Then
                limitAsildi = True
                Msg.ShowMessage(Mesajci.MesajTuru.GUNLUKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & CStr(Sabitler.Yuvarla(kalanGunlukLimitBiter)) & "} " & vbNewLine & CariSecBtn.Text, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                If urun.Sil(New DeleteInfo("GunlukLimitAsimi", NameOf(LimitAsimKotrol))) Then
                    Dim urunlerIptal As Collections.ArrayList = New Collections.ArrayList
                    ' The cancellation record is taken before UrunDispose, while the line still
                    ' exists.
                    urunlerIptal.Add(urun.KayitSetiVerIptal())
                    Dim urunIptalValueArray As Collections.ArrayList = urunlerIptal
                    UrunDispose(urun)
                    ' May cancel the whole receipt if removing this line left it empty.
                    LimitAsimKotrolFisIptal(urunIptalValueArray, NameOf(Carii.GunlukSatisLimitKontrollu))
                End If
            End If

        End If
        If Not limitAsildi AndAlso Carii.AylikSatisLimitKontrolu Then
            Dim kalanAylikLimit As Decimal = Carii.KalanAylikSatisBakiyesi(Me.Id)
            If Toplamlar.GenelToplam > kalanAylikLimit Then
                limitAsildi = True
                Msg.ShowMessage(Mesajci.MesajTuru.AYLIKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & CStr(Sabitler.Yuvarla(kalanAylikLimit)) & "} " & vbNewLine & CariSecBtn.Text, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                If urun.Sil(New DeleteInfo("AylikLimitAsimi", NameOf(LimitAsimKotrol))) Then
                    Dim urunlerIptal As Collections.ArrayList = New Collections.ArrayList
                    urunlerIptal.Add(urun.KayitSetiVerIptal())
                    Dim urunIptalValueArray As Collections.ArrayList = urunlerIptal
                    UrunDispose(urun)
                    LimitAsimKotrolFisIptal(urunIptalValueArray, NameOf(Carii.AylikSatisLimitKontrolu))
                End If
            End If
        End If
        If Not limitAsildi AndAlso Carii.RiskDavranisi = 2 Then
            AltToplamAlGoster(True, True, 1, False)
            VeresiyeTahsilatLimitiUyarisi()

        End If

        ' After a removal the totals are redrawn once, whichever limit triggered it.
        If limitAsildi Then AltToplamAlGoster(True, True, 1, True)


    End Sub

    ''' <summary>
    ''' Shown only for customers with daily limit control. It displays the balance, then the balance
    ''' minus the current total, then the remaining daily allowance minus the current total. For
    ''' example, balance 500, daily remaining 200 and total 60 show 500, 440 and 140.
    ''' </summary>
    Private Sub GunlukLimitleriGoster()
        If Not Carii.GunlukSatisLimitKontrollu Then Return
        Dim kalanGunlukLimitBiter As Decimal = Carii.KalanGunlukSatisBakiyesi(Me.Id)
        Dim bakiye As String = Sabitler.Yuvarla(Carii.Bakiye).ToString()
        Dim kalan As String = "<size=15>" & Sabitler.Yuvarla(Carii.Bakiye - Toplamlar.GenelToplam).ToString + "</size>"
        Dim gunuKalan As String = "<size=15>" & Sabitler.Yuvarla(kalanGunlukLimitBiter - Toplamlar.GenelToplam).ToString + "</size>"
        ' The size tags are DevExpress label formatting markup, not literal text.
        SON_SATIR.Text = "<size=10>" & Sabitler.Dil.Cevir("BAKIYE", False) & " : " & bakiye & " </size><br><size=12>" & Sabitler.Dil.Cevir("KALAN", False) & "</size> : " & kalan & "<size=12> " & Sabitler.Dil.Cevir("GUNLUK_KALAN", False) & "</size> : " & gunuKalan
    End Sub

    Private Sub LimitAsimKotrolFisIptal(urunIptalValueArray As Collections.ArrayList, nerden As String)

        ' With no lines left, the receipt is cancelled only if no detail rows for this temporary
        ' receipt are stored locally. The customer is captured beforehand and selected again
        ' afterwards so the screen keeps the same customer.
        If urunlerPanel.Controls.Count = 0 Then
            Dim eskiVarmi As Boolean = DblLocal.HasResult("SELECT ID FROM POS_GECICI_DETAY WHERE POS_GECICI=" & Id).Value
            If Not eskiVarmi Then
                Dim c As Cari = Carii
                Kaydetiptal(nerden, urunIptalValueArray, False, 0, Nothing, False, True)
                CariSecildi(c.Id, c.Kartno, c.CariAdresId)
            End If
        ElseIf urunlerPanel.Controls.Count = 1 Then
            Dim garsoniyUrunu As Satir = TryCast(urunlerPanel.Controls(0), Satir)

            If Not IsNothing(garsoniyUrunu) Then
                If ExGarsoniyeUrunuEski(garsoniyUrunu.Barkod) Then SilLimitAsimKotrolFisIptal(Sabitler.GarsoniyeBarkodu, garsoniyUrunu, urunIptalValueArray, nerden)
                If ExGarsoniyeUrunuKisiSayisindan(garsoniyUrunu.Barkod) Then SilLimitAsimKotrolFisIptal(Sabitler.GarsoniyeKisiSayisiBarkodu, garsoniyUrunu, urunIptalValueArray, nerden)
            End If

        End If

    End Sub

    Private Sub SilLimitAsimKotrolFisIptal(barkod As String, urun As Satir, urunIptalValueArray As Collections.ArrayList, nerden As String)
        ' Acts only if exactly one detail row with this barcode is stored for the current
        ' temporary receipt.
        Dim garsonVarmi As Int32 = DblLocal.GetInt("SELECT COUNT(ID) AS SAYI FROM POS_GECICI_DETAY WHERE BARKOD ='" & Replace(barkod, "'", "''") & "' AND POS_GECICI=" & Me.Id)
        If garsonVarmi = 1 Then
            If urun.Sil(New DeleteInfo("AylikLimitAsimi", NameOf(LimitAsimKotrol))) Then
                ' The service line's cancellation record joins the removed item's record, so both
                ' are cancelled in a single Kaydetiptal call.
                urunIptalValueArray.Add(urun.KayitSetiVerIptal())
                Dim cariTemp As Cari = Carii
                Kaydetiptal(nerden, urunIptalValueArray, False, 0, Nothing, False, True)
                CariSecildi(cariTemp.Id, cariTemp.Kartno, cariTemp.CariAdresId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decides whether the line should prompt for notes or items sold together. Barcodes on the
    ''' no-notes list always return False. When notes are enabled, stocks with notes return True,
    ''' and so do stocks in the group list if group notes open automatically. Stocks that have items
    ''' sold together also return True.
    ''' </summary>
    Private Function BirlikteSatilanlarVarmi(urun As Satir) As Boolean
        If Sabitler.NotlarinGosterilmeyecegiBarkodlar.Contains(urun.Barkod) Then Return False
        If Sabitler.StokEkNotuVarmi Then
            If Sabitler.StokEkNotuOlanStoklar.Contains(urun.Stok) Then Return True
            If Sabitler.GrupNotlariOtomatikAcilir Then
                If Sabitler.StokEkNotuOlanGruplar.Contains(urun.Stok) Then Return True
            End If
        End If
        If Sabitler.StokBirlikteSatilaniOlanStoklar.Contains(urun.Stok) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Button variant: whenever stock notes are enabled it returns True for every stock. Otherwise
    ''' it checks only the list of stocks with items sold together.
    ''' </summary>
    Private Function BirlikteSatilanlarVarmiBtn(stok As Long) As Boolean
        If Sabitler.StokEkNotuVarmi Then
            Return True
        Else
            If Sabitler.StokBirlikteSatilaniOlanStoklar.Contains(stok) Then Return True
        End If
        Return False
    End Function

#Region "Urun birlestirme kontrolu"

    ''' <summary>
    ''' Same test, but it also records the result as 1 or 0 in kontrol.
    ''' </summary>
    Private Function BirlikteSatilanlarVarmi(urun As Satir, ByRef kontrol As Int32) As Boolean
        Dim var As Boolean = BirlikteSatilanlarVarmi(urun)
        kontrol = If(var, 1, 0)
        Return var
    End Function
#End Region

    Private Sub FiyatGor(barkod As String)
        ' Every price check is logged as a permission action with the barcode before anything is
        ' looked up.
        Sabitler.KaydetPosYetkiIslemleri(Id, _masa.GetId, False, "", Sabitler.Kullanici, "Fiyat Gör", barkod)
        SesVerEnt.GetInstance.SesVerDing()

        Dim terazibarkoduMu As Boolean
        If barkod.Length = 13 Then terazibarkoduMu = BarkodChecksumEan13(barkod)
        Dim bayrak As String = Mid(barkod, 1, 2)

        ' A 13-digit barcode with a valid EAN-13 checksum and a scale flag is cut to its first
        ' seven characters, the flag plus item code. This way, weight, price and count labels look
        ' up the item's own price.
        If IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso TeraziTartimBayragi.Contains(bayrak) AndAlso terazibarkoduMu Then
            barkod = barkod.Substring(0, 7)

        ElseIf IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso bayrak = TeraziTutarBayragi AndAlso terazibarkoduMu Then
            barkod = barkod.Substring(0, 7)

        ElseIf IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso bayrak = TeraziAdetBayragi AndAlso terazibarkoduMu Then
            barkod = barkod.Substring(0, 7)
        End If

        Dim fiyatBilgi As New FiyatGor
        ' Price lookup falls back in order: the temporary price list, if set, then the user's
        ' price list, then the default price list, but only if it differs from the user's. A
        ' missing or non-positive price moves to the next step.
        If GeciciFiyatId > 0 Then fiyatBilgi = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & GeciciFiyatId & ",@BARKOD='" & Replace(barkod, "'", "''") & "'", False, 120, "LOCAL")
        If IsNothing(fiyatBilgi) OrElse fiyatBilgi.Fiyat <= 0 Then fiyatBilgi = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & KullaniciFiyatId & ",@BARKOD='" & Replace(barkod, "'", "''") & "'", False, 120, "LOCAL")
        If IsNothing(fiyatBilgi) OrElse fiyatBilgi.Fiyat <= 0 Then
            If KullaniciFiyatId <> VarsayilanFiyatId Then fiyatBilgi = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & VarsayilanFiyatId & ",@BARKOD='" & Replace(barkod, "'", "''") & "'", False, 120, "LOCAL")
        End If

        If Not IsNothing(fiyatBilgi) AndAlso fiyatBilgi.Fiyat > 0 Then

            Dim tutar As Decimal
            If Not fiyatBilgi.KdvDahilmi Then
                ' A net price is grossed up by VAT. For example, 100 with VAT 18 becomes 100 / 100
                ' * 118 = 118.
                tutar = fiyatBilgi.Fiyat / 100 * (100 + fiyatBilgi.KdvParekende)
            Else
                tutar = fiyatBilgi.Fiyat
            End If
            Dim dovizId As Long = fiyatBilgi.DovizId
            ' Currency id 1 is used as is. Any other currency is converted with the local exchange
            ' rate.
            If dovizId <> 1 Then
                tutar = YuvarlaSatir(DblLocal.GetKur(dovizId, 0) * tutar)
            End If

            ' The discount is a percentage of the gross price plus a fixed amount. For example,
            ' 118 with 10% plus 2 gives 11.8 + 2 = 13.8, so 104.2 is shown as the discounted
            ' price.
            Dim indirimTutari As Decimal = YuvarlaSatir(tutar / 100 * Util.IndirimYuzdesi(fiyatBilgi.Iskonto))
            indirimTutari = indirimTutari + fiyatBilgi.IskontoTutar
            Dim indirimli As Decimal = YuvarlaSatir(tutar - indirimTutari)

            If fiyatBilgi.Fiyat > 0 Then
                If tutar = indirimli Then
                    SON_SATIR.Text = SonsatirBilgiKisalt(fiyatBilgi.Ad) & vbNewLine & SabitText.Fiyat & " : " & YuvarlaSatir(tutar) & " " & SabitText.Ytl
                Else
                    SON_SATIR.Text = SonsatirBilgiKisalt(fiyatBilgi.Ad) & vbNewLine & SabitText.Fiyat & " : " & YuvarlaSatir(tutar) & " " & SabitText.IskontoluFiyat & " : " & indirimli & " " & SabitText.Ytl
                End If

                Dim miktar As Decimal
                miktar = ADET.NumericValue()
                ' A quantity of 1 or less on the button falls back to a number typed in the search
                ' box. The line total is added only when the quantity is above 1.
                If miktar <= 1 Then
                    miktar = Conv.CDec_(Aranan.Text, 0)
                End If

                If miktar > 1 Then
                    Dim tutar2 As Decimal
                    If indirimli > 0 Then
                        tutar2 = miktar * indirimli
                    Else
                        tutar2 = miktar * tutar
                    End If
                    SON_SATIR.Text += " " & Sabitler.Dil.Cevir("MIKTAR", False) & " : " & miktar & " "
                    SON_SATIR.Text += " " & SabitText.Tutar & " : " & YuvarlaSatir(tutar2) & " " & SabitText.Ytl
                End If
            End If

        Else
            ' No price found in any list: only an error sound is played.
            SesVerEnt.GetInstance.SesVer("")
        End If
        ' The price-check mode is switched off on every path, so the next scan is sold normally.
        _fiyatGor = False
    End Sub

    ''' <summary>
    ''' Requires a connection to the server database. It returns True whenever lines for the old
    ''' receipt were found, even if the selection dialog was cancelled. It returns False when
    ''' nothing was found or the server is unreachable, and shows a connection message in the second
    ''' case.
    ''' </summary>
    Private Function IadeIcinEskiFisiBul(eskiFisId As Long) As Boolean
        If DblServer.HasConnectDatabase() Then
            Using dt = DblServer.GetDataTableServer("POS_IADE_FIS_SECIMI_FIS_NO", New Hashtable From {{"FISNO", eskiFisId.ToString()}})
                If dt.NotNothing Then
                    Using iade As New IadeSecimiFrm()
                        iade.Dt = dt.Value
                        iade.BelgeNo = eskiFisId.ToString()
                        iade.ShowDialog()
                        If iade.DialogResult = System.Windows.Forms.DialogResult.OK Then
                            ' Marks the document as a return while the selected lines are being
                            ' added.
                            _geciciBelgeTipiGiderPusulasimi = True
                            Dim miktar As Decimal
                            For Each secim As IadeSecim In iade.Arr
                                ADET.SetText = secim.Miktar.ToString()
                                miktar = 0
                                ' Scale items are added with ADET set to 1 and the returned
                                ' quantity passed as a separate argument. Other items carry their
                                ' quantity in ADET.
                                If TeraziUrunumu(secim.Barkod) Then
                                    ADET.SetText = "1"
                                    miktar = secim.Miktar
                                End If
                                BarkoddanAra(secim.Barkod.Trim(), False, secim.Fiyat, miktar, True, True, "")
                                ' The old receipt number note is deleted and saved again on every
                                ' iteration, so only one such note remains.
                                Notlar.DeleteEskiFisNo(Id)
                                Dim notlar_ As New Notlar
                                notlar_.NewSave(Id, eskiFisId.ToString(), Notlar.Tip.ESKI_FIS_NO)
                                BelgeNotuGuncelle()
                            Next
                            ' If nothing was actually added, the return flag is cleared again.
                            ' Otherwise the payment menu is switched.
                            If urunlerPanel.Controls.Count > 0 Then
                                TahsilatMenuDegis()
                            Else
                                _geciciBelgeTipiGiderPusulasimi = False
                            End If
                            UrunlerPanelZeminRengi()
                            Application.DoEvents()
                        End If
                    End Using
                    Return True
                End If
            End Using
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Looks only at the first two characters of codes of at least 7 characters. Unlike the price
    ''' check, it does not require a valid checksum or a numeric code.
    ''' </summary>
    Private Function TeraziUrunumu(barkod As String) As Boolean
        If barkod.Length >= 7 Then
            Dim bayrak As String = Mid(barkod, 1, 2)
            If TeraziTartimBayragi.Contains(bayrak) OrElse bayrak.In(TeraziTutarBayragi, TeraziAdetBayragi) Then
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub PersonelBulKartNodan(kartNo As String)
        ' In personnel mode 6 the logged-in user becomes the seller with no card lookup and no
        ' permission check.
        If Sabitler.PersonelTur = 6 Then
            PERSONEL.Text = KullaniciAd
            PERSONEL.Tag = Kullanici
            Return
        End If
        ' The card lookup also requires that document processing is open and that the
        ' seller-select permission passes. The first matching row supplies the name and id.
        If KontrolBelgeIslemeKapadi(False) Then Return
        If Not KontrolEkSifreIleYetkisiVarmi("SATICI_SEC", False, Sabitler.Yetki.SaticiSec, "") Then Return
        Using dt As Utility.ResultDataTable = DblLocal.GetDataTable("EXEC POS_KARTNODAN_PERSONEL_BUL @LOKASYON=" & Lokasyon & ",@KARTNO ='" & Replace(kartNo.Trim, "'", "''") & "'")
            If dt.NotNothing Then
                PERSONEL.Text = dt.Value.Rows(0)("AD").ToString()
                PERSONEL.Tag = dt.Value.Rows(0)("ID")
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End Using
    End Sub

    Private Sub FiyatCarpani_Click(sender As System.Object, e As System.EventArgs) Handles FiyatCarpani05.Click, FiyatCarpani1.Click, FiyatCarpani15.Click, FiyatCarpani2.Click, FiyatCarpani0200.Click, FiyatCarpani0350.Click, FiyatCarpani0750.Click
        Dim btn As System.Windows.Forms.Button = TryCast(sender, System.Windows.Forms.Button)
        ' A button whose caption is numeric sets the price multiplier. Focus returns to the search
        ' box so scanning can continue.
        If IsNumeric(btn.Text) Then FiyatCarpaniText(btn.Text)
        Aranan.Focus()
    End Sub

    Private Sub Rakam_Click(sender As System.Object, e As EventArgs) Handles r6.Click, r5.Click, r4.Click, r3.Click, r2.Click, r1.Click, r0.Click, r9.Click, r8.Click, r7.Click, rN.Click
        Aranan.Text += TryCast(sender, Button).Text
        Aranan.Focus()
        ' The cursor is moved to the end so the next keystroke or scan appends.
        Aranan.SelectionStart = Aranan.Text.Length
    End Sub

    Private Sub Yildiz_Click(sender As Object, e As EventArgs) Handles Yildiz.Click
        ' A numeric entry becomes the quantity for the next scan. Any other text opens product
        ' search, if allowed, and each barcode chosen there is added. The box is cleared either
        ' way.
        If IsNumeric(Aranan.Text.Trim) Then
            ADET.SetText = Aranan.Text
        Else

            If Sabitler.Yetki.UrunArama Then
                Using stokAra As New StokAramafrm()
                    stokAra.Aranan = Aranan.Text.Trim()
                    stokAra.ShowDialog()
                    If stokAra.Barkod.Count > 0 Then
                        For Each bar As String In stokAra.Barkod
                            BarkoddanAra(bar.Trim(), False, 0, 0, False, True, "")
                        Next
                    End If
                End Using
            End If
        End If
        Aranan.Text = String.Empty
    End Sub

    Private Sub RClear_Click(sender As Object, e As EventArgs) Handles RClear.Click
        ' Quantity and price multiplier go back to 1, and the last character of the typed text is
        ' removed.
        ADET.SetOne()
        FiyatCarpaniText("1".ToString())
        If Aranan.Text.Trim.Length > 0 Then Aranan.Text = Mid(Aranan.Text, 1, Aranan.Text.Length - 1)
    End Sub

#End Region

End Class
