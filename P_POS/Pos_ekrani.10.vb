Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports PrivateCard
Imports MigrosYemek
Imports WMPLib
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports DeliveryHero
Imports System.Runtime.InteropServices
Imports Extensions

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns one scanned or typed code into an action on the open receipt. Special codes are
    ''' checked first and sent to their own handlers, after which the method stops: phone numbers,
    ''' the gift voucher code, table cards, held receipt numbers, scale files, and staff and
    ''' customer cards. Otherwise it decodes scale barcodes into a quantity or price, runs the
    ''' stock, sale-quantity, restriction and cancellation checks, and then either reduces existing
    ''' lines, merges into a matching line, or looks the product up through a chain of price lists
    ''' and adds it as a new Satir. Almost every exit calls BarkodTemizle, and the Finally block
    ''' keeps _barkodAskiDerinligi balanced.
    ''' </summary>
    Public Sub BarkoddanAra(barkod As String, Optional arananAdetmi As Boolean = False, Optional iadeFiyati As Decimal = 0, Optional teraziMiktar As Decimal = 0, Optional iademi As Boolean = False, Optional arananTextiniTemizle As Boolean = True, Optional serNo As String = "")

        ' This check runs before the Try block, so leaving here does not touch
        ' _barkodAskiDerinligi or the panel layout.
        If LisansYokVeUrunSayisi3UAsti() Then
            Exit Sub
        End If

        '------------------------'
        '-  tarım/kasap barkod  -'
        barkod = GetTarimBarkod(barkod)
        '------------------------'



        barkod = Extensions.Extensions.TrimControlChar(barkod)
        ' Defaults to 1 when the field holds no number. The value is later used to match lines for
        ' merging and is stored on the new line's parameters.
        Dim fiyatCarpani As Decimal = FIYAT_CARPANI.NumericValue(1)
        '------------------'
        '- Belge İşleme açık mı?-' 
        If KontrolBelgeIslemeKapadi(False) Then
            ' Like the licence check, this exit comes before the Try block, so nothing has been
            ' suspended yet and nothing needs restoring.
            Exit Sub
        End If
        '------------------'


        barkod = barkod.Trim()
        ' An empty or whitespace-only code skips all processing and goes straight to
        ' BarkodBulunaMadiAsync in the Else branch at the end.
        If barkod.ExNotEmpty Then

            ' Layout is suspended for the whole scan so that lines added, merged or removed do not
            ' redraw one by one. The Finally block always resumes it, including on every Exit Sub
            ' inside the Try.
            urunlerPanel.SuspendLayout()
            ' Normalises the decimal separator in the quantity field before its numeric value is
            ' read further down.
            ADET.CheckDecimalPoint()
            Try

                With Me
                    ' The counter is raised inside the Try so the decrement in Finally always
                    ' matches it, even when a dialog opened below calls back into this method.
                    _barkodAskiDerinligi += 1

                    ' When a salesperson must be chosen, the picker opens before any code is
                    ' interpreted. The chosen staff member is read later from PERSONEL.Tag.
                    If .IsSaticiSecilecek() Then
                        .PersonelSec()
                    End If

                    '-----------------------------
                    '- TELEFON NUMARASI İLE ÇAĞRI AÇ-
                    If .IsTelefon(barkod) Then
                        ' A code that looks like a phone number opens a caller record and never
                        ' reaches product lookup.
                        CallerManeger.GetInstance.Open(barkod, False, Nothing, Nothing, 1, Nothing)
                        .BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If
                    '-----------------------------
                    '- hediye çeki seçimi -
                    If Sabitler.HediyeCekiBarkodu.ExNotEmpty() AndAlso Sabitler.HediyeCekiBarkodu = barkod Then
                        ' The input is cleared before the voucher dialog opens, so the dialog
                        ' starts with an empty search box.
                        .BarkodTemizle(arananTextiniTemizle)
                        .HediyeCekiSecimi()
                        Exit Sub
                    End If
                    '-----------------------------
                    '- Masa kart seçimi -
                    If Sabitler.IsRestorant Then
                        ' Table cards are only recognised in restaurant mode. A non-null result
                        ' means the code belongs to a table, and that table is opened instead of a
                        ' product being sold.
                        Dim MasaInfo = MasaKartNo.GetInstance.Has(barkod)
                        If Not IsNothing(MasaInfo) Then
                            .MasaSecimTusunaBasildi(MasaInfo)
                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If
                    End If
                    '-----------------------------


                    Dim fisNo As String = ""

                    ' May rewrite the code before it is tested as a held receipt number, so every
                    ' later test sees the returned value.
                    barkod = .AzerNBAFisNoKontrol(barkod)

                    ' A held receipt number is handled completely here. The parsed number falls
                    ' back to 0 when it is not numeric.
                    If .IsPosGeciciId(barkod, fisNo) Then
                        .Aranan.Text = String.Empty
                        ' The code first tries to resume the held receipt. Only if that fails, and
                        ' no receipt is open on screen (Id = 0), is the number looked up again.
                        If Not .BekleyenAl(Sabitler.Clng_(fisNo, 0)) Then
                            If .Id = 0 Then
                                ' Bul reports whether someone else changed the table's contents.
                                ' If nobody did, the number is next tried as an old receipt to be
                                ' returned, and the not-found message appears only when that also
                                ' fails.
                                Dim masaIceriginiBaskasiDegistirdi As Boolean = Bul(Sabitler.Conv.Clng_(fisNo, 0))
                                If Not masaIceriginiBaskasiDegistirdi Then
                                    Dim is_iade = IadeIcinEskiFisiBul(Sabitler.Clng_(fisNo, 0))
                                    If Not is_iade Then Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                Else
                                    ' When the table content was changed elsewhere, only this flag
                                    ' is set and no message is shown here.
                                    masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = True
                                End If
                            End If
                        End If
                        .BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If

                    ' In price-check mode a scan only shows the price and never touches the
                    ' receipt.
                    If _fiyatGor Then
                        FiyatGor(barkod)
                        .BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If

                    ' Resets the last-line display colour before any scale or product handling
                    ' writes to it.
                    .SON_SATIR.BackColor = Color.Black

                    ' Scale-related codes are tested in this order: RM60 files, scale labels with
                    ' the RM60 text removed, then Bizerba. The first match handles the code and
                    ' ends the scan.
                    If .IsDigiRm60(barkod) Then
                        .Rm60Dosyalar(barkod)
                        .BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If

                    If .IsDigiBarkod(barkod) Then
                        .Rm60(barkod.Replace("RM60", ""))
                        .BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If

                    If .IsBizerba(barkod) Then
                        .Bizerba(barkod)
                        .BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If

                    ' Staff cards select a staff member rather than selling anything.
                    If .IsPersonel(barkod) Then
                        .PersonelBulKartNodan(barkod)
                        .BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If

                    ' With a card prefix required, only codes that IsCari recognises are treated
                    ' as customer cards. In the Else branch, every code is first tried as a
                    ' customer code and falls through to product lookup only when no customer is
                    ' found.
                    If Not Sabitler.CariKartBaslangicKoduOlmadanCariArama Then
                        If .IsCari(barkod) Then
                            .CariBulKartNodan(barkod)
                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If
                    Else
                        'Kart başlangıç numarası gerekmeden cari koduna göre arama yapılıyor.
                        If .CariBulKartNodan(barkod) Then
                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If
                    End If

                    ' When a customer is mandatory and the default customer is still selected,
                    ' selling is refused. If face recognition is on, the customer picker button is
                    ' also clicked.
                    If Sabitler.Yetki.CariSecmekZorunlu AndAlso .Carii.Id = Sabitler.VarsayilanCari Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "CARI_SECMELISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        .BarkodTemizle(arananTextiniTemizle)
                        If Sabitler.YuzTanima Then
                            CariSecBtn.PerformClick()
                        End If
                        Exit Sub
                    End If

                    ' A zero quantity is reset to one so a scan never adds nothing. Otherwise,
                    ' when the caller marks the search text as a quantity and it parses above
                    ' zero, that text becomes the quantity.
                    If .ADET.NumericValue = 0 Then
                        .ADET.SetOne()
                    Else
                        If arananAdetmi AndAlso ArananDecimal > 0 Then
                            .ADET.SetText = .Aranan.Text
                        End If
                    End If

                    ' The first two characters of the code form the prefix that is compared with
                    ' the scale flags below.
                    Dim miktarBarkoduOnEkLimiti As Integer = 2  '08,09,etc

                    ' The checksum is only evaluated for 13-digit numeric codes. Every other code
                    ' keeps ChecksumOK false and cannot take the embedded-value branches.
                    Dim ChecksumOK As Boolean = False
                    If IsNumeric(barkod) AndAlso barkod.Length = 13 Then
                        ChecksumOK = Sabitler.BarkodChecksumEan13(barkod)
                    End If

                    Dim ib As String = Mid(barkod, 1, miktarBarkoduOnEkLimiti)

                    ' Set true whenever the quantity or price came from a scale. Scale lines skip
                    ' the outer-case check and are never merged into existing lines.
                    Dim havasayilmis As Boolean = False
                    Dim iStokInfo As New SatirYeniParameter

                    ' For a valid 13-digit code with a weight prefix, characters 8–12 are divided
                    ' by 1000. For example, a block of 01250 gives a quantity of 1.25. The code is
                    ' cut to its first 7 characters, which are then used as the product code.
                    If ChecksumOK AndAlso Sabitler.TeraziTartimBayragi.Contains(ib) Then
                        iStokInfo.Miktar = Sabitler.CDec_(barkod.Substring(7, 5), 0) / 1000
                        barkod = barkod.Substring(0, 7)
                        havasayilmis = True
                    ElseIf ChecksumOK AndAlso ib = Sabitler.TeraziTutarBayragi Then
                        iStokInfo.Miktar = 1
                        iStokInfo.Fiyat = Sabitler.CDec_(barkod.Substring(7, 5), 0) / 100
                        barkod = barkod.Substring(0, 7)
                        havasayilmis = True
                    ElseIf ChecksumOK AndAlso ib = Sabitler.TeraziAdetBayragi Then
                        iStokInfo.Miktar = Sabitler.CDec_(barkod.Substring(7, 5), 0)
                        If iStokInfo.Miktar = 0 Then
                            SesVerEnt.GetInstance.Bep_()
                            iStokInfo.Miktar = 1
                        End If
                        barkod = barkod.Substring(0, 7)
                        havasayilmis = True
                    ElseIf IsNumeric(barkod) AndAlso barkod.Length = 7 AndAlso Sabitler.TeraziTartimBayragi.Contains(ib) Then
                        If teraziMiktar = 0 Then
                            SesVerEnt.GetInstance.Bep_()
                            .SON_SATIR.Text = barkod
                            ' Without a scale screen, the weight is taken from the teraziInfo
                            ' text. Only if that reads as zero is the number-entry dialog shown,
                            ' and a weight that is still zero afterwards abandons the scan.
                            If Sabitler.TeraziyiEkransizKullan AndAlso Sabitler.TeraziEkransizKullanilaBilirmi Then '2.terazi ekransız
                                iStokInfo.Miktar = Sabitler.CDec_(teraziInfo.Text, 0)
                                iStokInfo.Kap = 0
                                If iStokInfo.Miktar = 0 Then

                                    Using BdForm = New SayiGirisiFrm
                                        BdForm.Barkod = barkod
                                        BdForm.ACIKLAMA_LBL.Text = ""
                                        BdForm.BASLIK_LBL.Name = "MIKTAR_GIRISI"
                                        BdForm.ShowDialog()

                                        Dim deger As Decimal = Sabitler.CDec_(BdForm.girilenDeger.Text, 0)
                                        iStokInfo.Miktar = deger


                                    End Using
                                End If
                                If iStokInfo.Miktar = 0 Then
                                    .BarkodTemizle(arananTextiniTemizle)
                                    Exit Sub
                                End If
                            Else
                                ' Otherwise the weighing form is shown, with the remaining amount
                                ' and the current customer passed in. Closing it without a
                                ' weighing clears quantity, container, tare and label printing,
                                ' and a zero quantity abandons the scan.
                                Using ana = New TeraziTartimFormu
                                    If IsNumeric(.LabelKalan.Text) Then ana.FisTutar = LabelKalan.NumericValue
                                    ana.Barkod = barkod
                                    ana.Carii = .Carii
                                    ana.ShowDialog()

                                    If Not IsNothing(ana.Tartim) Then
                                        iStokInfo.Miktar = ana.Tartim.Miktar
                                        iStokInfo.Kap = ana.Tartim.Kap
                                        iStokInfo.Dara = ana.Tartim.Dara
                                        iStokInfo.EtiketYaz = ana.Tartim.EtiketYaz
                                    Else
                                        iStokInfo.Miktar = 0
                                        iStokInfo.Kap = 0
                                        iStokInfo.EtiketYaz = False
                                        iStokInfo.Dara = 0
                                    End If

                                    If iStokInfo.Miktar = 0 Then
                                        .BarkodTemizle(arananTextiniTemizle)
                                        Exit Sub
                                    End If
                                End Using
                            End If
                        Else
                            iStokInfo.Miktar = teraziMiktar
                        End If
                        havasayilmis = True
                    ElseIf IsNumeric(barkod) AndAlso barkod.Length = 7 AndAlso Sabitler.TeraziAdetBayragi = ib AndAlso teraziMiktar > 0 Then
                        iStokInfo.Miktar = teraziMiktar
                        havasayilmis = True
                    End If

                    If Not havasayilmis Then
                        ' Only non-scale codes are checked as assorted outer-case codes. When one
                        ' matches, the scan ends here.
                        If .AsortiliDisKoliBarkoduMu(barkod) Then Exit Sub
                    End If

                    ' The decoded or default quantity is multiplied by the quantity field. For
                    ' example, a weight of 1.25 with the field at 2 gives 2.5, and a negative
                    ' field value turns the scan into a cancellation handled further down.
                    iStokInfo.Miktar *= ADET.NumericValue(1)
                    '--------------------------------------------------------------------------------------
                    '-Satışı kapalı olan ürünü satma ve birleştirmeye çalış
                    If UrunSatisaKapali(barkod) Then
                        Exit Sub
                    End If
                    ' The stock check receives the final signed quantity, so a cancellation is
                    ' checked with its negative amount.
                    If Not .KontrolStokSeviyeAsilmiyor(barkod, iStokInfo.Miktar, 0) Then Exit Sub
                    '--------------------------------------------------------------------------------------
                    Dim sonuc As ResultMS = Sabitler.MaximumSatisAdetKotrolu.Max(barkod, .Carii.Id, .UniqId)
                    If sonuc.Has Then
                        If .urunlerPanel.FistekiKacAdetVar(barkod) + iStokInfo.Miktar > sonuc.Miktar Then
                            .FistekiMaximumSatisAdetiniAsti(barkod, sonuc.Miktar)
                            Exit Sub
                        End If
                    End If

                    'iptal için aşağıdaki blok kullanılıyor
                    If iStokInfo.Miktar < 0 Then
                        ' Before any line is changed, the quantity of this code is totalled across
                        ' all lines. For example, lines of 3 and 2 give 5, so a cancellation of up
                        ' to 5 can pass.
                        Dim iptalAdet As Decimal = 0
                        Dim iptalAdAdi As String = String.Empty


                        ' Every control on the panel is cast to Satir here, so the panel is
                        ' expected to hold only receipt lines.
                        For Each k As Satir In .urunlerPanel.Controls
                            If k.Barkod = barkod Then
                                iptalAdet += k.Miktar
                                iptalAdAdi = k.Ad
                            End If
                        Next

                        ' Cancelling is refused in three cases: the code is not on the receipt,
                        ' the receipt holds less than the requested amount, or the request would
                        ' remove the whole quantity while the panel has only one line, which would
                        ' empty the receipt.
                        If iptalAdet = 0 Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FISTEKI_OLMAYAN_URUN_IPTAL_EDILEMEZ", "", False, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        ElseIf iptalAdet < Math.Abs(iStokInfo.Miktar) Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FISTEKI_ADET_DAHA_AZ", "", False, 2000, iptalAdAdi, Math.Abs(iStokInfo.Miktar).ToString, iptalAdet.ToString, Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        ElseIf iptalAdet = Math.Abs(iStokInfo.Miktar) And .urunlerPanel.Controls.Count = 1 Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", barkod, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If
                    End If

                    ' Normalises the chair number to an integer, using 1 when the field is empty
                    ' or not numeric. It is later copied to the new line.
                    .SANDALYE_X.Text = Sabitler.CInt_(.SANDALYE_X.Text, 1).ToString

                    ' Lines are credited to the logged-in user unless PERSONEL.Tag holds a
                    ' different positive staff id. In that case that staff member's id and trimmed
                    ' name are used instead.
                    Dim x_kullanici As Long = Sabitler.Kullanici
                    Dim x_kullaniciAd As String = Sabitler.KullaniciAd
                    If Sabitler.Clng_(.PERSONEL.Tag, 0) > 0 AndAlso Sabitler.Clng_(.PERSONEL.Tag, 0) <> Sabitler.Kullanici Then
                        x_kullanici = Sabitler.Clng_(.PERSONEL.Tag, 0)
                        x_kullaniciAd = .PERSONEL.Text.Trim
                    End If


                    '--------------------------
                    '- TEKRAR KISMI BAŞLANGIC -
                    If .urunlerPanel.SeciliUrunSayisi <> 0 Then
                        ' Any selected lines are deselected before the receipt is changed, so the
                        ' merge and cancel logic below does not act on a stale selection.
                        .SecimiKaldir()
                    End If

                    ' Tracked products that cannot be sold stop the scan here, before any line is
                    ' merged or created.
                    If .PosTakipliUrunSatilamaz(iStokInfo.Miktar, fiyatCarpani, barkod) Then
                        Exit Sub
                    End If

                    '----Postaya satır birleştirme varsa----

                    Dim postaSatirBirlestirme As Boolean = Sabitler.PostaSatirBirlestirme

                    ' Merging is switched off for a non-default customer whose sales are checked
                    ' against a daily or monthly limit, or whose RiskDavranisi is 2. Such
                    ' customers always get separate lines.
                    If postaSatirBirlestirme AndAlso .Carii.Id <> Sabitler.VarsayilanCari AndAlso (.Carii.GunlukSatisLimitKontrollu OrElse .Carii.AylikSatisLimitKontrolu OrElse .Carii.RiskDavranisi = 2) Then
                        postaSatirBirlestirme = False
                    End If
                    ' Passed to UrunBirlestirilebelirmi. After the loop, a value other than -1
                    ' decides whether bundled items are opened for a new line.
                    Dim degiskenIndex As Integer = -1
                    ' Merging is only attempted when the receipt already has lines, the quantity
                    ' is positive and did not come from a scale, and merging is enabled. Negative
                    ' quantities always go to the Else branch.
                    If .urunlerPanel.Controls.Count > 0 AndAlso (Not havasayilmis AndAlso iStokInfo.Miktar > 0 AndAlso Sabitler.PostaSatirBirlestirme AndAlso postaSatirBirlestirme) Then

                        Dim birlestirme As Boolean = False
                        ' The loop walks from the newest line to the oldest, so the most recently
                        ' added matching line is the one that gets increased.
                        For i As Integer = .urunlerPanel.Controls.Count - 1 To 0 Step -1

                            Dim urun As Satir = TryCast(.urunlerPanel.Controls(i), Satir)

                            If .UrunBirlestirilebelirmi(barkod, fiyatCarpani, x_kullanici, degiskenIndex, urun) Then
                                ' Units that do not allow fractions reject a non-whole quantity.
                                ' For example, 1.5 differs from its integer conversion, so the
                                ' NOKTASIZ_BIRIM message is shown and the scan ends.
                                If Not NoktasizBirim.GetInstance.IsContinue(urun) AndAlso iStokInfo.Miktar <> Sabitler.CInt_(iStokInfo.Miktar, 0) Then
                                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOKTASIZ_BIRIM", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                    Exit Sub
                                End If
                                ' Once a matching line is found, the flag ensures the scan ends
                                ' after the loop without creating a new line.
                                birlestirme = True

                                ' All lines are returned to normal size, then the matched one is
                                ' enlarged, scrolled into view and its name shown in the last-line
                                ' display.
                                urunlerPanel.UrunlerNormal()

                                urun.Buyuk()

                                .UrunuGorunurYap(urun)

                                SON_SATIR.Text = urun.AdLabel

                                ' On a fiscal register the receipt limit is tested with the price
                                ' multiplied by the quantity field. For example, a total of 990
                                ' plus 15 × 1 is 1005, which exceeds a limit of 1000, so approval
                                ' is asked. Approval is stored in FisLimitiAsmaOnayi and is not
                                ' asked again for later scans.
                                If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                                    Dim URUN_GENEL_TOPLAMI_LIMIT_ASTIMI As Boolean = Toplamlar.GenelToplam + (urun.Fiyat * ADET.NumericValue(1)) > YazarKasaUtil.FisLimiti
                                    If Not FisLimitiAsmaOnayi AndAlso URUN_GENEL_TOPLAMI_LIMIT_ASTIMI Then

                                        If Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True, "EVET", "HAYIR", 0, True) Then
                                            FisLimitiAsmaOnayi = True
                                        End If
                                    End If

                                    ' When approval is refused, the line keeps its quantity and
                                    ' only an error is shown. Because birlestirme is already true,
                                    ' no new line is created either.
                                    If Not FisLimitiAsmaOnayi AndAlso URUN_GENEL_TOPLAMI_LIMIT_ASTIMI Then
                                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                    Else
                                        ' The quantity is added to the matched line. A line that
                                        ' ends at zero is disposed only if Sil succeeds; otherwise
                                        ' it is marked as changed.
                                        urun.Artir(iStokInfo.Miktar, iStokInfo.Kap)

                                        If urun.Miktar = 0 Then
                                            If urun.Sil(New DeleteInfo("MiktarSifiraDustu", "BarkoddanAra")) Then
                                                UrunDispose(urun)
                                            End If
                                        Else
                                            urun.Degisti(False)
                                        End If

                                        ' Totals are recalculated after the quantity changes, and
                                        ' the loop stops at the first line that was merged.
                                        AltToplamAlGoster(True, True, 1, True)
                                        Exit For

                                    End If
                                Else
                                    ' Without a fiscal register there is no receipt limit, so the
                                    ' quantity is added straight away with the same zero-quantity
                                    ' removal.
                                    urun.Artir(iStokInfo.Miktar, iStokInfo.Kap)
                                    If urun.Miktar = 0 Then
                                        If urun.Sil(New DeleteInfo("MiktarSifiraDustu", "BarkoddanAraFalse")) Then
                                            UrunDispose(urun)
                                        End If
                                    Else
                                        urun.Degisti(False)
                                    End If

                                    AltToplamAlGoster(True, True, 1, True)
                                    Exit For
                                End If
                            End If
                        Next

                        '- TEKRAR KISMI BİTİŞTE -
                        '------------------------


                        If birlestirme Then
                            ' A successful merge plays the scan sound, clears the input and ends
                            ' the scan. If no line matched, execution continues to product lookup
                            ' and a new line.
                            SesVerEnt.GetInstance.SesverBarkodOkundu()

                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If
                    Else
                        ' This branch spreads a cancellation over existing lines, starting from
                        ' the newest. iptalAdet holds the remaining negative amount still to be
                        ' removed.
                        If iStokInfo.Miktar < 0 Then
                            Dim iptalAdet As Decimal = iStokInfo.Miktar

                            'SON EKLENEN ÜRÜN BAŞA ALINIYOR
                            For i As Integer = .urunlerPanel.Controls.Count - 1 To 0 Step -1
                                ' Once the remaining amount reaches zero, the rest of the lines
                                ' are skipped.
                                If iptalAdet < 0 Then

                                    Dim r As Satir = TryCast(.urunlerPanel.Controls(i), Satir)
                                    If r.Barkod = barkod Then

                                        ' When the line holds more than the remaining amount, it
                                        ' is only reduced. For example, a line of 5 with a
                                        ' remaining -2 is left at 3.
                                        If r.Miktar > Math.Abs(iptalAdet) Then

                                            ' The whole-number quantity is captured before the
                                            ' reduction so that bundled items can be reopened
                                            ' against the old count.
                                            Dim altSatirlar As Integer = r.MiktarInt
                                            'Önce restdianda hesaplayıp kısmi iptale izin verilmiyor.
                                            If Sabitler.IsRestorant Then

                                                'mutfakyazdirildi geçiciyi sorgulat
                                                If r.Yazildi Then
                                                    ' In restaurant mode, a line already printed to the
                                                    ' kitchen cannot be partly cancelled, and the scan
                                                    ' ends with a message.
                                                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MUTFAGA_YAZILIMIS_IPTAL", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                                    .BarkodTemizle(arananTextiniTemizle)
                                                    Exit Sub
                                                End If

                                            End If

                                            'Urundan adetlini azaltıyoruz.
                                            r.Artir(iptalAdet, iStokInfo.Kap)
                                            ' The reduction is recorded as a cancellation with the
                                            ' negative amount, after the line has already been
                                            ' changed.
                                            .AzaltIptal("- Miktar girilerek", iptalAdet, r)

                                            If r.Miktar = 0 Then
                                                If r.Sil(New DeleteInfo("MiktarSifiraDustu", "BarkoddanAraArtir")) Then
                                                    .UrunDispose(r)
                                                End If
                                            Else
                                                r.Degisti(False)
                                                ' A line that still has a quantity but carries
                                                ' add-ons or items sold with it gets those reopened,
                                                ' using the quantity captured before the reduction.
                                                If r.Urunekleri.Count > 0 OrElse r.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                                    BirlikteSatilanlariAc(r, altSatirlar, False)
                                                End If
                                            End If
                                            Exit For
                                        ElseIf r.Miktar = Math.Abs(iptalAdet) Then
                                            ' An exact match deletes the whole line, but only
                                            ' while other lines remain. If it is the last line,
                                            ' the quantity field goes back to one and the
                                            ' cancellation is refused.
                                            If .urunlerPanel.Controls.Count > 1 Then
                                                'iptali satılabilecek miktara gore yap
                                                If r.Sil(New DeleteInfo("MiktarIptalMiktarinaEsit", "BarkoddanAraaiptal")) Then
                                                    .AzaltIptal("- Miktar girilerek", iptalAdet, r)
                                                    .UrunDispose(r)
                                                End If
                                                Exit For
                                            Else
                                                .ADET.SetOne()
                                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                                Exit For
                                            End If
                                        Else
                                            ' When the line holds less than the remaining amount,
                                            ' its quantity is added to the remainder and the line
                                            ' is deleted, and the loop moves on to older lines.
                                            ' For example, newer 2 and older 3 with -4: the newer
                                            ' line is deleted leaving -2, and the older line is
                                            ' reduced to 1.
                                            If .urunlerPanel.Controls.Count > 1 Then
                                                Dim silinenAdet As Decimal = -r.Miktar
                                                iptalAdet += r.Miktar
                                                If r.Sil(New DeleteInfo("azalt", "BarkoddanAra")) Then
                                                    .AzaltIptal("- Miktar girilerek", silinenAdet, r)
                                                    .UrunDispose(r)
                                                End If
                                            Else
                                                .ADET.SetOne()
                                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                            ' After any cancellation attempt, totals are refreshed and the scan
                            ' ends; a negative quantity never creates a new line.
                            .AltToplamAlGoster(True, True, 1, True)
                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If
                    End If

                    '----------------------------------------------
                    Dim hhyps As New HapyHouse(barkod, .Carii.Id)

                    ' The HapyHouse object for this code and customer is kept with the parameters.
                    ' Its FiyatId, when non-zero, decides which price list is tried first.
                    iStokInfo.HapyHours = hhyps

                    '----------------------------------------------
                    Dim StkSrc As New StokAramaParametter(Sabitler.PosStokArama, barkod) With {.Sureden = Sabitler.IsRestorant, .FiyatId = Sabitler.KullaniciFiyatId}

                    'Geçici fiyat Id varmi stok fiyat cek kullanıcı fiyat cek varsayilan fiyat cek
                    If hhyps.FiyatId = 0 Then
                        ' hhyps den fiyat cekmemek için
                        If GeciciFiyatId = 0 Then
                            'kullanicinin fiyati neyse onu cek
                            iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                            'kullanicinin kullanmak istedigi fiyat listesinden fiyat yok ise varsayilan fiyattan baslayarak fiyatsiya uzan
                            If IsNothing(iStokInfo.StokInfo) Then
                                ' Fallback order without a happy-hour price: user list, then
                                ' default list. The default list is only queried when the user
                                ' list returned nothing and its id differs.
                                If Sabitler.KullaniciFiyatId <> Sabitler.VarsayilanFiyatId Then
                                    StkSrc.FiyatId = Sabitler.VarsayilanFiyatId
                                    iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                                End If
                            End If
                        Else
                            ' With a temporary price list set, that list is tried first.
                            StkSrc.FiyatId = GeciciFiyatId
                            'kullanicinin fiyati neyse onu cek
                            iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                            'kullanicinin kullanmak istedigi fiyat listesinden fiyat yok ise varsayilan fiyattan baslayarak fiyatsiya uzan
                            If IsNothing(iStokInfo.StokInfo) Then
                                ' The user list, then the default list, are tried only if the
                                ' temporary list differs from both. For example, with temporary 7,
                                ' user 3 and default 1, the lists are tried as 7, 3, 1. If the
                                ' temporary list equals the user or default list, no further list
                                ' is tried.
                                If GeciciFiyatId <> Sabitler.KullaniciFiyatId And GeciciFiyatId <> Sabitler.VarsayilanFiyatId Then
                                    StkSrc.FiyatId = Sabitler.KullaniciFiyatId
                                    iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                                    If IsNothing(iStokInfo.StokInfo) Then
                                        If Sabitler.KullaniciFiyatId <> Sabitler.VarsayilanFiyatId Then
                                            StkSrc.FiyatId = Sabitler.VarsayilanFiyatId
                                            iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Else
                        ' During happy hour, its price list is tried first, and only an empty
                        ' result falls back to the temporary, user and default chain below.
                        StkSrc.FiyatId = hhyps.FiyatId
                        iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                        'geçici fiyat yok ise kullanıcı fiyatına bak orzaya uzan
                        If IsNothing(iStokInfo.StokInfo) Then
                            ' Without a temporary list, the fallback runs user list, then default
                            ' list, the latter only if the ids differ.
                            If GeciciFiyatId = 0 Then
                                StkSrc.FiyatId = Sabitler.KullaniciFiyatId
                                iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                                If IsNothing(iStokInfo.StokInfo) Then
                                    If Sabitler.KullaniciFiyatId <> Sabitler.VarsayilanFiyatId Then
                                        StkSrc.FiyatId = Sabitler.VarsayilanFiyatId
                                        iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                                    End If
                                End If
                            Else
                                ' With a temporary list, it is tried next, followed by the user
                                ' and default lists under the same id comparisons as the
                                ' non-happy-hour path.
                                StkSrc.FiyatId = GeciciFiyatId
                                iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                                If IsNothing(iStokInfo.StokInfo) Then
                                    If GeciciFiyatId <> Sabitler.KullaniciFiyatId And GeciciFiyatId <> Sabitler.VarsayilanFiyatId Then
                                        StkSrc.FiyatId = Sabitler.KullaniciFiyatId
                                        iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                                        If IsNothing(iStokInfo.StokInfo) Then
                                            If Sabitler.KullaniciFiyatId <> Sabitler.VarsayilanFiyatId Then
                                                StkSrc.FiyatId = Sabitler.VarsayilanFiyatId
                                                iStokInfo.StokInfo = DataDapper.GetValue(Of StokArama)(StkSrc.ToString, True, 5, "LOCAL")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Everything from here to the final Else runs only when some price list
                    ' returned the product.
                    If Not IsNothing(iStokInfo.StokInfo) Then
                        ' During happy hour, a product that should not earn points has its points
                        ' set to zero before the line is built.
                        If hhyps.IsVarmi Then
                            If Not hhyps.IsPuanKazanma Then
                                iStokInfo.StokInfo.Puan = 0
                            End If
                        End If

                        If Sabitler.IsRestorant Then
                            ' For a restaurant table with an id, and when the kitchen printer is
                            ' not asked for each order, the printers for the table's parent
                            ' section are attached to the line.
                            If _masa.GetId > 0 AndAlso Not Sabitler.Yetki.SecimliMutfakYazicisiSor Then
                                iStokInfo.DegisecekYazicilar = BolumYazicilari.GetInstance.GetDegisecekYazicilar(_masa.UstId)
                            End If
                        End If

                        ' A non-default customer can be barred from whole stock groups or single
                        ' products. The dictionary value for the group or product is shown in the
                        ' message, and the scan ends.
                        If .Carii.Id <> Sabitler.VarsayilanCari Then
                            If .Carii.SatisDisiGruplar.Contains(iStokInfo.StokInfo.StokGrup) Then

                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.GRUP_DISI_SATIS, "", .Carii.SatisDisiGruplar(iStokInfo.StokInfo.StokGrup).ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                .BarkodTemizle(arananTextiniTemizle)
                                Exit Sub

                            ElseIf .Carii.SatisDisiUrunler.Contains(iStokInfo.StokInfo.Id) Then
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SATIS_DISI_URUN, "", .Carii.SatisDisiUrunler(iStokInfo.StokInfo.Id).ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                .BarkodTemizle(arananTextiniTemizle)
                                Exit Sub
                            End If
                        End If

                        ' The first line of a receipt triggers KaydetIlkSatir. If that save fails,
                        ' the scan ends without adding the product.
                        If .urunlerPanel.Controls.Count = 0 Then
                            If Not .KaydetIlkSatir("BARKODDAN_ARA") Then
                                .BarkodTemizle(arananTextiniTemizle)
                                Exit Sub
                            End If

                        End If

                        ' A positive return price replaces the looked-up price; zero keeps the
                        ' list price.
                        If iadeFiyati > 0 Then
                            iStokInfo.Fiyat = iadeFiyati
                        End If

                        ' Serial-numbered products open a dialog prefilled with serNo. Cancelling
                        ' the dialog abandons the scan, and confirming it caps the quantity at 1
                        ' with a message, since one serial covers one unit.
                        If Sabitler.CBool_(iStokInfo.StokInfo.SerinoZorunlu, False) Then

                            Using SeriNoSorFrm As New SeriNoSorFrm(_geciciBelgeTipiGiderPusulasimi, serNo)
                                SeriNoSorFrm.Id = iStokInfo.StokInfo.Id
                                SeriNoSorFrm.CariId = .Carii.Id
                                SeriNoSorFrm.ShowDialog()
                                If SeriNoSorFrm.DialogResult = DialogResult.OK Then
                                    iStokInfo.SeriNo = SeriNoSorFrm.SERI_NO.Text

                                    If iStokInfo.Miktar > 1 Then
                                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SERINOLU_URUN_MIKTARLI_SATILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                        iStokInfo.Miktar = 1
                                    End If
                                Else
                                    .BarkodTemizle(arananTextiniTemizle)
                                    Exit Sub
                                End If
                            End Using

                        End If

                        ' Lot-numbered products need a lot number from the dialog; cancelling it
                        ' abandons the scan.
                        If Sabitler.CBool_(iStokInfo.StokInfo.PartiNoZorunlu, False) Then

                            Using abc = New PartiNoSorFrm("")
                                abc.Id = iStokInfo.StokInfo.Id
                                abc.CariId = .Carii.Id
                                abc.ShowDialog()
                                If abc.DialogResult = DialogResult.OK Then
                                    iStokInfo.PartiNo = abc.PARTI_NO.Text
                                Else
                                    .BarkodTemizle(arananTextiniTemizle)
                                    Exit Sub
                                End If
                            End Using

                        End If

                        ' Ties the line to the open receipt, the table, the chair number, the
                        ' price multiplier and the customer's agreed-price products.
                        iStokInfo.PosGecici = .Id
                        iStokInfo.Masa = _masa.GetId
                        iStokInfo.Sandalye = Sabitler.CInt_(Me.SANDALYE_X.Text, 1)
                        iStokInfo.FiyatCarpani = fiyatCarpani
                        iStokInfo.Anlasmalar = .Carii.AnlasmaliUrunler

                        ' The new line is credited to the staff member chosen above, which may
                        ' differ from the logged-in user.
                        Dim urun As New Satir With {.TabStop = False, .Garson = x_kullanici, .GarsonAd = x_kullaniciAd}

                        Dim hata = String.Empty

                        ' Yeni builds and saves the line and may return an error text. When it
                        ' fails, that text, or the save_error key if there is none, is shown, and
                        ' both the line and the parameters are disposed.
                        If IsNothing(iStokInfo.StokInfo) OrElse Not urun.Yeni(iStokInfo, hata) Then

                            Using Mesaj = New BilgilendirFrm
                                Mesaj.EkAcikalama = barkod
                                Mesaj.metinLabel.Text = If(hata.ExNotEmpty, hata, "save_error")
                                Mesaj.ShowDialog()
                            End Using

                            .UrunDispose(urun)
                            .BarkodTemizle(arananTextiniTemizle)
                            iStokInfo.Dispose()
                            Exit Sub
                        Else
                            If Not IsNothing(iStokInfo) Then
                                ' Products marked as complimentary are turned into complimentary
                                ' lines right after creation, before the line is added to the
                                ' panel.
                                If iStokInfo.StokInfo.PosIkram Then
                                    urun.Ikram()
                                    urun.Degisti(False)
                                End If
                                iStokInfo.Dispose()
                            End If
                        End If

                        ' For returns, any discount on the line is cleared.
                        If iademi Then urun.Iskonto = String.Empty

                        ' An Id of zero means the line was not saved, so it is never added to the
                        ' panel.
                        If urun.Id <> 0 Then

                            '----otomatik açma kapalıysa ve birlestirilemedi ekliyse aç
                            If Not Sabitler.BirlikteSatlanlariOtomatikAcma Then

                                If degiskenIndex <> -1 Then
                                    If degiskenIndex = 1 Then
                                        BirlikteSatilanlariAc(urun, 0, False)
                                    End If
                                Else
                                    If BirlikteSatilanlarVarmi(urun) Then
                                        BirlikteSatilanlariAc(urun, 0, False)
                                    End If
                                End If

                            End If
                            '-------------------------------------------------


                            '--TAMAM Kısmı--
                            .urunlerPanel.Controls.Add(urun)
                            .UrunEvent(urun)
                            .StokIstihbaratiGoster(urun)

                            ' A label is printed only when the weighing form asked for one.
                            If iStokInfo.EtiketYaz Then
                                .EtiketYaz(urun, False)
                            End If

                        Else
                            ' An unsaved line is only reported, and the scan ends.
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            .BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If

                        ' Shows the shortened product name and the price label in the last-line
                        ' display.
                        .SON_SATIR.Text = SonsatirBilgiKisalt(urun.Ad) & vbNewLine & urun.FiyatLabel

                        ' The totals are recalculated first, so the check below sees a total that
                        ' already includes the new line.
                        .AltToplamAlGoster(True, True, 1, False)

                        ' On a fiscal register, a total over the receipt limit without earlier
                        ' approval asks once. Refusing deletes the new line and refreshes the
                        ' totals; approving sets FisLimitiAsmaOnayi for the rest of the receipt.
                        If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) AndAlso Not FisLimitiAsmaOnayi AndAlso .Toplamlar.GenelToplam > YazarKasaUtil.FisLimiti Then
                            If Not Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True, "EVET", "HAYIR", 0, True) Then
                                If urun.Sil(New DeleteInfo("FisLimitiAsimi", "BarkoddanAra")) Then
                                    .UrunDispose(urun)
                                    .AltToplamAlGoster(True, True, 1, True)
                                    .BarkodTemizle(arananTextiniTemizle)
                                    Exit Sub
                                End If
                                .AltToplamAlGoster(True, True, 1, True)
                            Else
                                FisLimitiAsmaOnayi = True
                            End If
                        End If

                        SesVerEnt.GetInstance.SesverBarkodOkundu()

                        '----------------------------------------------
                        GostergePusUrun(urun)
                        '----------------------------------------------
                        If .Carii.Id <> Sabitler.VarsayilanCari Then
                            'Limitaşma kotrolu
                            If .Carii.OnOdemeliKart Then
                                ' Prepaid card customers are checked against their card risk, and
                                ' other non-default customers against their sales limit. Both
                                ' checks run after the line has been added.
                                .OnOdemeliKartRiskAsimiVarmi(urun)

                            Else
                                .LimitAsimKotrol(urun)

                            End If

                        End If

                    Else
                        'ürün tablosunda yoksa ve disi kolibarkodu de degilse
                        If Not DisKoliBarkodKontrol(barkod) Then
                            ' A code missing from the product table that is also not an outer-case
                            ' code is reported through BarkodBulunaMadiAsync.
                            BarkodBulunaMadiAsync(barkod)
                        End If

                    End If

                    ' Clears the input at the end of every path that reaches this point, whether
                    ' the product was found or not.
                    .BarkodTemizle(arananTextiniTemizle)
                End With
            Catch ex As Exception
                ' Any failure is logged and the totals are redrawn, so the screen matches whatever
                ' lines remain. The exception is not rethrown.
                Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
                AltToplamAlGoster(True, True, 1, False)
            Finally
                ' Runs on every exit from the Try, including each Exit Sub. Layout is resumed for
                ' each call, and a positioning request postponed during nested calls runs only
                ' when the outermost call finishes.
                _barkodAskiDerinligi -= 1
                urunlerPanel.ResumeLayout()
                If _barkodAskiDerinligi = 0 AndAlso _sonaKonumlanBekliyor Then
                    _sonaKonumlanBekliyor = False
                    Try
                        ' A failure while positioning is logged separately so that it cannot
                        ' escape the Finally block.
                        SonaKonumlan()
                    Catch ex As Exception
                        Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
                    End Try
                End If
            End Try
        Else
            ' An empty code never reaches any lookup and goes straight to the not-found handling.
            BarkodBulunaMadiAsync(barkod)
        End If
    End Sub
End Class
