' Keeps the sale screen's totals current and guards edits to the open document. AltToplamAlGoster
' drives the refresh: it may run AddPromosyon and GarsoniyeyiHesapla, which add or remove lines in
' urunlerPanel. ToplamlariDoldur then feeds every Satir into Toplamlar, and AltToplamGoster draws
' the labels and sends the remaining amount to Gosterge. The Kontrol functions check the local or
' server database and the current lines. They decide whether a table is closed or printed, whether
' a permission needs a password, whether stock suffices, and whether a reduction, cancel or Ikram
' would exceed what is still uncollected. Most return True to stop the action.
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports CashRegister.ScreenOutPut
Imports Utility
Imports System.Math
Imports Extensions
Imports P_POS.ProvizyonVarmi
Imports Getir.Api
Imports Yemeksepeti
Imports DeliveryHero
Imports Trendyol
Imports P_POS.Pos_Ekrani_BasketServices
Imports P_POS.Pos_Ekrani_Method
Imports Barkod
Imports DevExpress.XtraEditors.Controls
Imports System.Net.Http
Imports CashRegister
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports IntegrationCore
Imports MigrosYemek
Imports Trendyol.Api
Imports System.Environment
Imports P_POS.AdisyonIslemleri.AdisyonCrud
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports Dapper
Imports P_POS.Urunler
Imports P_POS.IskontoTipiSinif
Imports SeriNo
Imports P_POS.AdisyonIslemleri
Imports DevExpress.XtraEditors.TextEdit

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "Form Degiskenlerı"

#End Region

#Region "Methodlar"

    ''' <summary>
    ''' Removes the existing Garsoniye lines and sums the amounts of the lines eligible for it. If
    ''' that sum reaches Sabitler.GarsoniyeUygulamaAltSiniri, it appends one new Garsoniye line,
    ''' priced either per person or as a percentage. ilkUrunuSatan and ilkUrunuSatanAd are ByRef, so
    ''' the caller gets back the waiter of the first panel line for later use.
    ''' </summary>
    Private Sub GarsoniyeHesaplaNormal(masaId As Long, sifir As Decimal, ByRef ilkUrunuSatan As Long, ByRef ilkUrunuSatanAd As String)

        Dim satisFisVeyaAdisyonTutar As Decimal = 0
        Dim YuzdeOrani As Decimal

        ' A sifir of 0 forces a zero rate, so garsonFiyat stays 0 and no new line is added, but
        ' old Garsoniye lines are still removed. Otherwise a _geciciGarsoniye above zero overrides
        ' the configured Sabitler.GarsoniyeFiyati.
        Select Case sifir
            Case 0
                YuzdeOrani = 0
            Case Else
                If _geciciGarsoniye > 0 Then
                    YuzdeOrani = _geciciGarsoniye
                Else
                    YuzdeOrani = Sabitler.GarsoniyeFiyati
                End If
        End Select

        _urunlerRemove = False

        ' The loop walks backwards because removing a control shifts the indexes of later
        ' controls. A forward loop would skip the line that moves into the freed slot.
        For sira = urunlerPanel.Controls.Count - 1 To 0 Step -1

            Dim sat As Satir = TryCast(urunlerPanel.Controls(sira), Satir)

            If (Not IsNothing(sat)) Then

                If ExGarsoniyeUrunu(sat.Barkod) Then

                    ' UrunDispose runs only when Sil reports success. A Garsoniye line whose
                    ' deletion fails stays in the panel, and it is neither summed nor disposed.
                    If sat.Sil(New DeleteInfo("Garsoniye", "GsrsoniyrHesapla") With {.Yaz = False}) Then

                        UrunDispose(sat)

                    End If
                ElseIf UruneGarsoniyeHesalanir(sat) Then
                    satisFisVeyaAdisyonTutar += sat.Tutar

                    ' Index 0 is visited last and is still the first control after the removals.
                    ' The waiter is recorded only if that first line is itself eligible; otherwise
                    ' the ByRef values keep whatever the caller passed.
                    If sira = 0 Then
                        ilkUrunuSatan = sat.Garson
                        ilkUrunuSatanAd = sat.GarsonAd
                    End If
                End If

            End If

        Next
        _urunlerRemove = True
        If satisFisVeyaAdisyonTutar >= Sabitler.GarsoniyeUygulamaAltSiniri Then

            If urunlerPanel.Controls.Count() > 0 Then

                Dim garsonFiyat As Decimal
                Dim kisiSayisi As Integer

                Dim garsoniyeUrunu As StokArama

                ' In per-person mode, an empty or zero KISI_SAYISI is written back as 1, so the
                ' price becomes 1 × rate. For example, 3 persons at rate 10 gives 30.
                If Sabitler.GarsoniyeKisiSayisindan Then
                    kisiSayisi = Sabitler.CInt_(KISI_SAYISI.Text, 0)
                    If kisiSayisi = 0 Then
                        KISI_SAYISI.Text = "1"
                    End If
                    garsonFiyat = Sabitler.CInt_(KISI_SAYISI.Text, 1) * YuzdeOrani
                Else
                    ' In percentage mode, an eligible total of 250 at rate 10 gives 250 / 100 × 10
                    ' = 25, rounded by YuvarlaSatir.
                    garsonFiyat = Sabitler.YuvarlaSatir((satisFisVeyaAdisyonTutar / 100) * YuzdeOrani)
                End If

                If garsonFiyat > 0 Then

                    ' The Garsoniye stock item is looked up locally by Sabitler.GarsoniyeBarkodu
                    ' against the default price list. If it is not found, an error message is
                    ' shown instead of adding a line.
                    garsoniyeUrunu = DataDapper.GetValue(Of StokArama)(New StokAramaParametter(Sabitler.PosStokArama, Sabitler.GarsoniyeBarkodu) With {.Sureden = False, .FiyatId = Sabitler.VarsayilanFiyatId}.ToString(), True, 5, "LOCAL")

                    If Not IsNothing(garsoniyeUrunu) Then

                        Dim yeniSat As New Satir

                        ' The new line takes the waiter found above only when one was found;
                        ' otherwise Satir keeps its own default.
                        If ilkUrunuSatan > 0 Then
                            yeniSat.Garson = ilkUrunuSatan
                        End If
                        If Not String.IsNullOrWhiteSpace(ilkUrunuSatanAd) Then
                            yeniSat.GarsonAd = ilkUrunuSatanAd
                        End If

                        Using param As New SatirYeniParameter
                            param.StokInfo = garsoniyeUrunu
                            param.Miktar = 1
                            param.PosGecici = Id
                            ' Fiyat carries the computed amount, so the line price comes from
                            ' garsonFiyat rather than the stock record, with a quantity of 1.
                            param.Fiyat = garsonFiyat
                            param.FiyatCarpani = FIYAT_CARPANI.NumericValue(1)
                            param.Sandalye = 0
                            param.Masa = masaId

                            yeniSat.Yeni(param, "")
                        End Using

                        UrunEvent(yeniSat)

                        urunlerPanel.Controls.Add(yeniSat)
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GARSONIYE_URUNU_BULUNAMADI", Sabitler.GarsoniyeBarkodu, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    End If
                End If
                ' The label shows the first character of the Garsoniye caption, a colon and the
                ' rate. It is set whenever the threshold is met and the panel has lines, even if
                ' garsonFiyat was 0.
                GARSONIYE_UYGULA.Text = Mid(Sabitler.SabitText.Garsoniye, 1, 1) & ":" & YuzdeOrani

            End If
        End If

    End Sub

    ''' <summary>
    ''' A line counts toward Garsoniye only if it is flagged Garsoniye and is not Paket. When the
    ''' happy-hours setting is on, any line with active HapyHours is excluded before that test.
    ''' </summary>
    Private Function UruneGarsoniyeHesalanir(urun As Satir) As Boolean

        If Sabitler.GarsoniyeUrundeHapyHoursVarsaUygulanmaz AndAlso urun.HapyHours.IsVarmi Then
            Return False
        Else
            Return urun.Garsoniye AndAlso Not urun.Paket
        End If

    End Function

    ''' <summary>
    ''' Runs only when Garsoniye is not per person and a separate per-person barcode is configured.
    ''' It removes at most one existing per-person line and adds a fresh one whose quantity is the
    ''' person count. The sale total threshold is not checked here.
    ''' </summary>
    Private Sub KisiSayisindanBarkodluGarsoniyeHesapla(masaId As Long, ilkUrunuSatan As Long, ilkUrunuSatanAd As String)

        If Sabitler.GarsoniyeKisiSayisindan Then
            Exit Sub
        End If

        If ExEmptyOrZero(Sabitler.GarsoniyeKisiSayisiBarkodu) Then
            Exit Sub
        End If

        Dim kisiSayisi As Integer
        kisiSayisi = Sabitler.CInt_(KISI_SAYISI.Text, 0)
        ' A zero or unreadable KISI_SAYISI counts as one person, but unlike GarsoniyeHesaplaNormal
        ' the text box is left unchanged.
        If kisiSayisi = 0 Then
            kisiSayisi = 1
        End If


        For sira = urunlerPanel.Controls.Count - 1 To 0 Step -1

            Dim sat As Satir = TryCast(urunlerPanel.Controls(sira), Satir)

            If (Not IsNothing(sat)) Then

                If ExGarsoniyeUrunuKisiSayisindan(sat.Barkod) Then

                    If sat.Sil(New DeleteInfo("Garsoniye", "GsrsoniyrHesapla") With {.Yaz = False}) Then
                        UrunDispose(sat)
                        ' Exit For stops after the first successful removal, so each call replaces
                        ' only one per-person line. A new line is added even if none existed
                        ' before.
                        Exit For
                    End If

                End If

            End If
        Next

        Dim garsoniyeUrunu As StokArama

        garsoniyeUrunu = DataDapper.GetValue(Of StokArama)(New StokAramaParametter(Sabitler.PosStokArama, Sabitler.GarsoniyeKisiSayisiBarkodu) With {.Sureden = False, .FiyatId = Sabitler.VarsayilanFiyatId}.ToString(), True, 5, "LOCAL")

        If Not IsNothing(garsoniyeUrunu) Then

            Dim yeniSat As New Satir

            If ilkUrunuSatan > 0 Then
                yeniSat.Garson = ilkUrunuSatan
            End If

            If Not String.IsNullOrWhiteSpace(ilkUrunuSatanAd) Then
                yeniSat.GarsonAd = ilkUrunuSatanAd
            End If

            Using param As New SatirYeniParameter
                param.StokInfo = garsoniyeUrunu
                ' No Fiyat is set here, so the price comes from the stock record, and the quantity
                ' carries the person count (4 persons gives Miktar 4). FiyatCarpani is fixed at 1
                ' instead of reading FIYAT_CARPANI.
                param.Miktar = kisiSayisi
                param.PosGecici = Id
                param.FiyatCarpani = 1
                param.Sandalye = 0
                param.Masa = masaId

                yeniSat.Yeni(param, "")

            End Using

            UrunEvent(yeniSat)

            urunlerPanel.Controls.Add(yeniSat)

        End If

    End Sub

    ''' <summary>
    ''' Resets Toplamlar, passes each line's values to its properties, then derives the account
    ''' discount. Each line assigns its own values, and the Toplamlar property setters decide how
    ''' these combine. The For Each casts every control to Satir, so urunlerPanel must hold only
    ''' Satir controls here.
    ''' </summary>
    Private Sub ToplamlariDoldur()

        Toplamlar.ToplamBoslat()

        For Each sat As Satir In urunlerPanel.Controls
            Toplamlar.SatirSayisi = 1
            Toplamlar.KabSayisi = sat.Kab
            Toplamlar.UrunSayisi = sat.MiktarInt
            Toplamlar.AdetSayisi = sat.MiktarInt * sat.CarpanInt
            Toplamlar.Tutar = sat.Tutar
            Toplamlar.Puan = sat.PuanToplam
            Toplamlar.Ikram = sat.IkramHesap
            Toplamlar.Zayi = sat.ZayiHesap
            Toplamlar.IskontoSatir = sat.IskontoTutar
            Toplamlar.IskontoSatir = sat.Promasyon
            Toplamlar.IndirimYapilaBilirTutar = sat.Tutar
        Next

        ' The account discount applies only when the absolute discountable amount reaches
        ' CariIskontosuIcinFisAltLimiti, so negative totals can qualify too. For example, 200 with
        ' an IndirimYuzdesi of 5 gives 200 / 100 × 5 = 10 before Yuvarla.
        If System.Math.Abs(Toplamlar.IndirimYapilaBilirTutar) >= Sabitler.CariIskontosuIcinFisAltLimiti Then
            Toplamlar.CariIndirimTutari = Sabitler.Yuvarla((Toplamlar.IndirimYapilaBilirTutar / 100) * Util.IndirimYuzdesi(Carii.Iskonto))
        Else
            Toplamlar.CariIndirimTutari = 0
        End If

    End Sub


    ''' <summary>
    ''' Promotions and Garsoniye are recalculated before ToplamlariDoldur because both change the
    ''' panel lines that the totals must include. They are skipped on an empty panel, but the totals
    ''' are still reset and redrawn. garsoniyeSifir is passed straight through to
    ''' GarsoniyeyiHesapla.
    ''' </summary>
    Public Sub AltToplamAlGoster(Optional promasyonHesapla As Boolean = True, Optional garsoniyeHesapla As Boolean = True, Optional garsoniyeSifir As Integer = 1, Optional toplamiGostergedeGoster As Boolean = True)

        If urunlerPanel.Controls.Count > 0 Then

            If promasyonHesapla Then
                AddPromosyon()
            End If

            If garsoniyeHesapla Then
                GarsoniyeyiHesapla(garsoniyeSifir)
            End If

        End If

        ToplamlariDoldur()
        AltToplamGoster(toplamiGostergedeGoster)
        PersonelDegisimKotrol()
        GunlukLimitleriGoster()

    End Sub

    Private Sub PersonelDegisimKotrol()

        ' Degisti is set only for a restaurant setup with a tracked object whose Tutar is positive
        ' and whose Kotrol flag is on. This check runs on every total refresh.
        If Sabitler.IsRestorant AndAlso Not IsNothing(_personelIcinDegisimKotrol) AndAlso _personelIcinDegisimKotrol.Tutar > 0 AndAlso _personelIcinDegisimKotrol.Kotrol Then
            _personelIcinDegisimKotrol.Degisti = True
        End If

    End Sub

    Private Sub AltToplamGoster(toplamiGostergedeGoster As Boolean)

        ' The shown total is the line total minus the account discount. For example, Tutar 200 and
        ' CariIndirimTutari 10 gives 190, and with 50 already collected LabelKalan shows 140.
        Dim iskontoTutarToplami As Decimal = Toplamlar.Tutar - (Toplamlar.CariIndirimTutari)

        ' Row 1 of TOPLAMLAR_PANEL holds the discount labels. It gets a height of 20 when any
        ' discount exists and is collapsed to an absolute 0 otherwise. The discount figure adds
        ' the account, payment/gift-voucher and line discounts, and the pre-discount figure adds
        ' the line discounts back to Tutar.
        If BelgedeIndirimVarmi() Then

            TOPLAMLAR_PANEL.RowStyles(1).Height = 20
            LabelYapilanIskonto.Text = (Sabitler.SabitText.IskontoToplami) & " : " & CDec(Sabitler.Yuvarla(Toplamlar.CariIndirimTutari + Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal + Toplamlar.IskontoSatir))

            LabelIskontoOncesiToplam.Text = (Sabitler.SabitText.IskontoOncesiToplam) & " : " & CDec(Sabitler.Yuvarla(Toplamlar.Tutar + Toplamlar.IskontoSatir))

        Else

            LabelYapilanIskonto.Text = "0"
            LabelIskontoOncesiToplam.Text = "0"
            TOPLAMLAR_PANEL.RowStyles(1) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0)

        End If

        LabelToplam.NumericValue = iskontoTutarToplami
        LabelKalan.NumericValue = iskontoTutarToplami - Toplamlar.GetTahsilatTotal

        ' With this permission, the total and remaining labels are hidden and their rows
        ' collapsed. Their values are still assigned above, and the remaining text is still sent
        ' to Gosterge.
        If Sabitler.Yetki.PosEkranindaTutarVeFiyatGorunmez Then
            LabelToplam.Visible = False
            LabelKalan.Visible = False
            TOPLAMLAR_PANEL.RowStyles(0).Height = 0
            SATIS_PANEL.RowStyles(7).Height = 0

        End If

        ' The second figure is the container count when any line has Kab, and the product count
        ' otherwise.
        If Toplamlar.KabSayisi > 0 Then
            LabelBilgi.Text = " " & Sabitler.SabitText.SatirSayisi & Toplamlar.SatirSayisi & "  /  " & Sabitler.SabitText.KabSayisi & Toplamlar.KabSayisi & "  /  " & Sabitler.SabitText.CarpanToplami & Toplamlar.AdetSayisi
        Else
            LabelBilgi.Text = " " & Sabitler.SabitText.SatirSayisi & Toplamlar.SatirSayisi & "  /  " & Sabitler.SabitText.UrunSayisi & Toplamlar.UrunSayisi & "  /  " & Sabitler.SabitText.CarpanToplami & Toplamlar.AdetSayisi
        End If

        ' Gosterge receives LabelKalan's text, so the display shows the remaining amount rather
        ' than the full total.
        Gosterge.GetInstance.PosToplamlar(toplamiGostergedeGoster, LabelKalan.Text)

    End Sub

    Private Function BelgedeIndirimVarmi() As Boolean

        ' True when any of the payment discount/gift voucher, the account discount or the line
        ' discount is positive. Or evaluates all three terms, and negative values never count.
        Return (Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal > 0 Or Toplamlar.CariIndirimTutari > 0 Or Toplamlar.IskontoSatir > 0)

    End Function

    ''' <summary>
    ''' Returns the Garsoniye share belonging to an amount; callers add it to the amount being taken
    ''' off the document. It returns zero unless all of these hold: restaurant mode, an open table,
    ''' a non-empty panel, Garsoniye enabled, and the table's UstId listed in
    ''' GarsoniyeUygulananBolumler.
    ''' </summary>
    Private Function UrununGarsoniyePayiniVer(garsoniyeToplami As Decimal) As Decimal

        If Not Sabitler.IsRestorant OrElse _masa.GetId = 0 OrElse urunlerPanel.Controls.Count = 0 Then Return 0

        If Sabitler.GarsoniyeVarmi AndAlso Sabitler.GarsoniyeUygulananBolumler.Contains(_masa.UstId) Then
            'garsoniye varsa personelin sattığı üründen garsoniye eklendiğinden dolayı kendisinden almaz
            If garsoniyeToplami <> 0 Then

                Dim garsonFiyat As Decimal
                Dim kisiSayisi As Integer
                Dim YuzdeOrani As Decimal

                If _geciciGarsoniye > 0 Then
                    YuzdeOrani = _geciciGarsoniye
                Else
                    YuzdeOrani = Sabitler.GarsoniyeFiyati
                End If

                ' Uses the same rate choice as GarsoniyeHesaplaNormal but without the sifir
                ' override. Per-person mode ignores garsoniyeToplami and returns persons × rate (2
                ' × 10 = 20). Percentage mode on 80 at rate 10 returns 8. A negative input gives a
                ' negative share in percentage mode.
                If Sabitler.GarsoniyeKisiSayisindan Then
                    kisiSayisi = Sabitler.CInt_(KISI_SAYISI.Text, 0)
                    If kisiSayisi = 0 Then
                        kisiSayisi = 1
                    End If
                    garsonFiyat = kisiSayisi * YuzdeOrani
                Else
                    garsonFiyat = Sabitler.Yuvarla((garsoniyeToplami / 100) * YuzdeOrani)
                End If

                Return garsonFiyat
            End If
            Return 0
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' True means the table's Adisyon is already printed and edits must stop. The in-memory _masa
    ''' flag is checked first. The database is asked only when a table is open or the account is not
    ''' the default one, and the screen layout is switched to match the answer. Non-restaurant
    ''' setups and documents whose Id is not above zero always pass.
    ''' </summary>
    Private Function KontrolAdisyonYazdirildi() As Boolean

        If Sabitler.IsRestorant AndAlso Id > 0 Then

            If _masa.AdisyonYazildi Then

                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

                Return True

            ElseIf _masa.GetId() > 0 OrElse Carii.Id <> Sabitler.VarsayilanCari Then

                If Sabitler.DblLocal.HasResult("EXEC POS_ADISYON_YAZDIRILDIMI @ID=" & Id).Value Then

                    AdisyonYazildiEkraniAyarla()

                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

                    Return True

                Else

                    AdisyonYazilMadiEkraniAyarla()

                End If

            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Asks the local database whether another user closed or cancelled this document's table. In
    ''' either case it shows a message and runs Yeni with empty arguments before returning True, so
    ''' callers should stop working with the current lines.
    ''' </summary>
    Private Function KontrolMasaKapandi() As Boolean

        If Id > 0 Then

            If Sabitler.DblLocal.HasResult("EXEC POS_MASA_KAPANDIMI @ID=" & Id).Value Then

                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "MASA_DIGER_KULLANICI_TARINDAN_KAPATILDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

                Yeni(Nothing, 0, 0, -1, "", "")

                Return True

            ElseIf Sabitler.DblLocal.HasResult("EXEC POS_MASA_IPTAL_EDILDIMI @ID=" & Id).Value Then

                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "MASA_DIGER_KULLANICI_TARINDAN_IPTAL_EDILDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

                Yeni(Nothing, 0, 0, -1, "", "")

                Return True

            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' The closed-or-cancelled check runs first, so the printed check is reached only for a table
    ''' that is still open. barkodTemizlenecekMi lets the caller also clear the barcode box on
    ''' refusal.
    ''' </summary>
    Private Function KontrolBelgeIslemeKapadi(Optional barkodTemizlenecekMi As Boolean = False) As Boolean

        If Sabitler.IsRestorant AndAlso Id > 0 Then

            If KontrolMasaKapandi() Then

                If barkodTemizlenecekMi Then
                    BarkodTemizle(True)
                End If

                Return True

            ElseIf KontrolAdisyonYazdirildi() Then

                If barkodTemizlenecekMi Then
                    BarkodTemizle(True)
                End If

                Return True

            End If

        End If

        Return False

    End Function


    ''' <summary>
    ''' Returns True when the user already has the permission, or when the password dialog returns a
    ''' user name. With SifreSorEkraniAcilmaz set, a missing permission is refused without a dialog.
    ''' A refusal clears the selection, and every outcome is logged through KaydetPosYetkiIslemleri
    ''' with the acting user.
    ''' </summary>
    Private Function KontrolEkSifreIleYetkisiVarmi(sorunalYetki As String, satirMi As Boolean, yetkiVarmi As Boolean, Optional ekbilgi As String = "") As Boolean

        Aranan.Focus()
        Dim sonuc As Boolean
        Dim islemYapan As Long

        islemYapan = Sabitler.Kullanici

        If yetkiVarmi = False Then

            If Sabitler.Yetki.SifreSorEkraniAcilmaz Then
                sonuc = False
            Else

                Using sifreSor As New SifreSorFrm

                    sifreSor.SorulanYetki = sorunalYetki
                    sifreSor.PosGecici = Id
                    sifreSor.EkBilgi = ekbilgi

                    sifreSor.ShowDialog()

                    ' A blank Ad means no one authorised, so sonuc stays False. On success, a
                    ' SIFRE_SOR note is saved and the temporary discount, markup and
                    ' out-of-definition limits come from the authorising user, who is also logged
                    ' as islemYapan.
                    If Not String.IsNullOrWhiteSpace(sifreSor.Ad) Then

                        Dim notu As New Notlar

                        notu.NewSave(Id, sifreSor.Ad, Notlar.Tip.SIFRE_SOR)

                        BelgeNotuGuncelle()

                        _geciciPosIskontoUstLimit = sifreSor.PosIskontoUstLimit
                        _geciciPosArtirimUstLimit = sifreSor.PosArtirimUstLimit
                        islemYapan = sifreSor.Id
                        _geciciPosTanimdisiIndirim = sifreSor.PosTanimdisiIndirim
                        sonuc = True

                    End If

                End Using

            End If

        Else
            sonuc = True
        End If

        If Not sonuc Then
            SecimiKaldir()
        End If

        Sabitler.KaydetPosYetkiIslemleri(Id,
                                GetMasaId(),
                                satirMi,
                                sorunalYetki,
                                islemYapan,
                                ekbilgi,
                                "")

        Return sonuc

    End Function

    ''' <summary>
    ''' Returns False only when StokSeviyeUyarisi is 3 and the sale would push stock below zero.
    ''' Mode 2 only warns, and other modes skip the check. Expense-voucher documents and stock items
    ''' marked exempt pass at once.
    ''' </summary>
    Public Function KontrolStokSeviyeAsilmiyor(barkod As String, miktar As Decimal, stokId As Long) As Boolean

        If _geciciBelgeTipiGiderPusulasimi Then Return True

        If Sabitler.StokSeviyeUyarisi = 2 OrElse Sabitler.StokSeviyeUyarisi = 3 Then

            Dim masaStok As Decimal = 0
            Dim fisStok As Decimal = 0
            Dim miktarCarpani As Decimal = 1
            Dim icBarkod As String
            icBarkod = barkod

            If stokId > 0 Then
                If Sabitler.DblLocal.GetBoolean("SELECT EKSI_BAKIYE_KOTROLUNDEN_MUAF FROM STOK WHERE ID =" & stokId) Then Return True
            Else
                ' The barcode is placed inside the SQL text with single quotes doubled, so it
                ' stays within the quoted literal.
                If Sabitler.DblLocal.GetBoolean("EXEC POS_EKSI_BAKIYE_KOTROLUNDEN_MUAF @BARKOD='" & Replace(barkod, "'", "''") & "'") Then Return True
            End If

            ' With synchronisation, the stock on hand comes from the server and the quantities on
            ' open tables come from the local database; an unreachable server lets the sale pass.
            ' Without it, a single local query gives fisStok and masaStok stays 0.
            If Sabitler.HasEszamanlama Then
                If Not Sabitler.DblServer.HasConnectDatabase() Then
                    Return True
                End If

                Dim seviye As StokSeviye
                seviye = DataDapper.GetValue(Of StokSeviye)("EXEC POS_STOK_SEVIYE_KOTROL_IC_BARKODLAR @BARKOD='" & Replace(barkod, "'", "''") & "'", False, 120, "LOCAL")
                If Not IsNothing(seviye) Then
                    ' A barcode mapped to an inner barcode has the inner barcode's stock checked,
                    ' scaled by Carpan. masaStok still uses the original barcode.
                    If seviye.IcBarkod.ExNotEmpty() Then
                        icBarkod = seviye.IcBarkod.Trim()
                    End If
                    miktarCarpani = seviye.Carpan
                End If

                fisStok = Sabitler.DblServer.GetDecimal("EXEC POS_FIS_STOK_KOTROL @LOKASYON = " & Sabitler.Lokasyon & ",@BARKOD = '" & Replace(icBarkod, "'", "''") & "'")
                masaStok = Sabitler.DblLocal.GetDecimal("EXEC POS_STOK_KOTROL @BARKOD='" & Replace(barkod, "'", "''") & "'")
            Else
                Dim seviye As StokSeviye
                seviye = DataDapper.GetValue(Of StokSeviye)("EXEC POS_STOK_SEVIYE_KOTROL_IC_BARKODLAR @BARKOD='" & Replace(barkod, "'", "''") & "'", False, 120, "LOCAL")
                If Not IsNothing(seviye) Then
                    If seviye.IcBarkod.ExNotEmpty() Then
                        icBarkod = seviye.IcBarkod.Trim()
                    End If
                    miktarCarpani = seviye.Carpan
                End If

                fisStok = Sabitler.DblLocal.GetDecimal("EXEC POS_STOK_KOTROL_ONLINE @LOKASYON = " & Sabitler.Lokasyon & ",@BARKOD = '" & Replace(icBarkod, "'", "''") & "'")
            End If

            Dim sonuc As Decimal
            ' With fisStok 10, masaStok 4, Carpan 6 and miktar 1, the result is 0: STOK_BITTI is
            ' shown but the sale continues. With miktar 2 the result is -2, which warns in mode 2
            ' and refuses in mode 3 with the barcode cleared.
            sonuc = fisStok - masaStok - (miktarCarpani * miktar)

            Select Case Sabitler.StokSeviyeUyarisi

                Case 2
                    Select Case sonuc
                        Case Is < 0
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "YETERSIZ_STOK_MIKTARI", "", True, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Case 0
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "STOK_BITTI", "", False, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    End Select

                Case 3
                    Select Case sonuc
                        Case Is < 0
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "YETERSIZ_STOK_MIKTARI_SATISA_IZIN_VERILMEZ", "", True, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            BarkodTemizle(True)
                            Return False
                        Case 0
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "STOK_BITTI", "", False, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    End Select

            End Select

        End If

        Return True

    End Function

    ''' <summary>
    ''' Matters only once payments exist: reducing selected lines must not push the document total
    ''' below what has been collected. True means refused. When not called from quantity entry,
    ''' sonuc stays -1, so each selected line is treated as losing one unit.
    ''' </summary>
    Private Function KontrolMiktarAzaltilabilir(Optional miktardanmiGeldi As Boolean = False) As Boolean

        Dim seciliOlanToplam As Decimal

        If Toplamlar.GetTahsilatTotal > 0 Then
            Dim sonuc As Decimal = -1

            For Each sat As Satir In urunlerPanel.Controls
                If sat.Secilimi Then

                    If miktardanmiGeldi = True Then

                        ' ArananDecimal is the new quantity, so reducing 5 to 3 gives -2.
                        sonuc = ArananDecimal - sat.Miktar

                    End If

                    If sonuc < 0 Then

                        If Sabitler.GarsoniyeKisiSayisindan Then

                            If sat.Secilimi OrElse ExGarsoniyeUrunu(sat.Barkod) Then
                                ' The unit price times the negative difference gives the amount
                                ' removed: Tutar 50 over Miktar 5 with sonuc -2 gives -20. In
                                ' per-person mode, no Garsoniye share is added.
                                Dim fiyat As Decimal = (sat.Tutar / sat.Miktar) * sonuc
                                seciliOlanToplam += fiyat
                            End If

                        ElseIf sat.Secilimi Then

                            Dim tutar As Decimal
                            tutar = (sat.Tutar / sat.Miktar) * sonuc

                            seciliOlanToplam += tutar

                            ' The share is computed on the negative tutar, so it is negative too
                            ' and lowers seciliOlanToplam further.
                            If sat.Garsoniye Then
                                ' Fisin garsoniyesinden almaz ama uygun olan ürünlerden alır
                                seciliOlanToplam += UrununGarsoniyePayiniVer(tutar)
                            End If

                        End If
                    End If
                End If
            Next

            ' For example, GenelToplam 100, 90 collected and seciliOlanToplam -20 gives 100 - 90 -
            ' 20 = -10. That is below zero, so the change is refused.
            If Toplamlar.GenelToplam - Toplamlar.GetTahsilatTotal + seciliOlanToplam < 0 Then
                SecimiKaldir()
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                BarkodTemizle(True)
                Return True
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Guards cancel, Ikram and split actions. At least one line must remain, and after payments
    ''' the removed amount must not exceed what is still uncollected. True means refused.
    ''' yazdirilmisVarmi is only ever set to True, when a counted line was already printed.
    ''' </summary>
    Private Function KontrolIptalIkramBol(mesaj As String, Optional ByRef yazdirilmisVarmi As Boolean = False, Optional iptal As Boolean = False) As Boolean

        'Tahsilat işlemi görmüs ise seçildigin miktar kadar iptal yapabilirsin

        Dim seciliOlanToplam As Integer
        Dim garsoniyeEksikAdeti As Integer
        Dim garsoniyeToplamTutari As Decimal

        ' With no payments, a line counts as affected if it is selected, is a Garsoniye line, or
        ' (for non-cancel actions) is already an Ikram. If every line counts, nothing would be
        ' left, so the action is refused.
        If Toplamlar.GetTahsilatTotal <= 0 Then

            For Each sat As Satir In urunlerPanel.Controls
                If sat.Secilimi OrElse ExGarsoniyeUrunu(sat.Barkod) OrElse (Not iptal AndAlso sat.IkramOncesiFiyat > 0) Then
                    seciliOlanToplam += 1
                    If sat.Yazildi Then
                        yazdirilmisVarmi = True
                    End If
                End If
            Next

            If seciliOlanToplam < urunlerPanel.Controls.Count Then
                Return False
            Else
                SecimiKaldir()

                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

                BarkodTemizle(True)
                Return True
            End If

        End If

        ' With payments, selected lines are counted and summed, plus Garsoniye lines in per-person
        ' mode. In percentage mode, each selected line's Garsoniye share is added on top.
        For Each sat As Satir In urunlerPanel.Controls
            If Sabitler.GarsoniyeKisiSayisindan Then
                If sat.Secilimi OrElse ExGarsoniyeUrunu(sat.Barkod) Then
                    garsoniyeEksikAdeti += 1
                    garsoniyeToplamTutari += sat.Tutar
                    If sat.Yazildi Then
                        yazdirilmisVarmi = True
                    End If
                End If
            Else
                If sat.Secilimi Then
                    garsoniyeEksikAdeti += 1
                    garsoniyeToplamTutari += sat.Tutar
                    garsoniyeToplamTutari += UrununGarsoniyePayiniVer(sat.Tutar)

                    If sat.Yazildi Then
                        yazdirilmisVarmi = True
                    End If
                End If
            End If
        Next

        ' The all-lines test runs before the amount test. For example, GenelToplam 100 with 60
        ' collected and a selected total of 45 is refused, because 45 exceeds 40.
        If garsoniyeEksikAdeti >= urunlerPanel.Controls.Count() Then
            SecimiKaldir()

            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            BarkodTemizle(True)
            Return True
        ElseIf garsoniyeToplamTutari > Toplamlar.GenelToplam - Toplamlar.GetTahsilatTotal Then
            SecimiKaldir()

            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            BarkodTemizle(True)
            Return True
        End If

        Return False

    End Function
#End Region

End Class
