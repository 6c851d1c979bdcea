' Part of the Pos_ekrani POS form. It recomputes and shows document totals and discounts, and
' sends the remaining amount to a serial pole display. It also recalculates promotion discounts on
' the line rows in urunlerPanel and works out the garsoniye share for an amount. It mirrors a line
' onto a second-screen form. The Kontrol region holds guard checks run before edits: printed or
' closed restaurant tables, password authorization, stock levels, and limits that stop collections
' from exceeding the receipt total.
Imports Newtonsoft.Json
Imports DevExpress.XtraEditors
Imports System.IO.Ports
Imports System.Management
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Controls

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the totals area from Toplamlar and CariIndirimTutari. The shown total is Tutar
    ''' minus the customer discount, and the remaining amount is that total minus collections. When
    ''' toplamiGostergedeGoster is True, the remaining amount is also pushed to the pole display.
    ''' </summary>
    Private Sub AltToplamGoster(toplamiGostergedeGoster As Boolean)
        Dim toplam As Decimal = Toplamlar.Tutar - CariIndirimTutari

        ' Row 1 of TOPLAMLAR_PANEL holds the discount lines. It is shown at 20 pixels only when
        ' some discount exists; otherwise it collapses to zero height and both labels are reset to
        ' "0".
        If BelgedeIndirimVarmi() Then
            TOPLAMLAR_PANEL.RowStyles(1).Height = 20
            ' The discount total adds all three sources (customer, collection and line discounts).
            ' The pre-discount total adds the line discounts back onto Tutar.
            YAPILAN_ISKONTO.Text = SabitText.IskontoToplami & " : ".ToString & Sabitler.YuvarlaAlt(CariIndirimTutari + Toplamlar.GetTahsilatIndirimiTotal + Toplamlar.IskontoSatir)
            ISKONTO_ONCESI_TOPLAM.Text = SabitText.IskontoOncesiToplam & " : ".ToString & Sabitler.YuvarlaAlt(Toplamlar.Tutar + Toplamlar.IskontoSatir)
        Else
            YAPILAN_ISKONTO.Text = "0".ToString
            ISKONTO_ONCESI_TOPLAM.Text = "0".ToString
            TOPLAMLAR_PANEL.RowStyles(1) = New RowStyle(SizeType.Absolute, 0)
        End If

        ToplamLlb.Text = (Sabitler.YuvarlaAlt(toplam)).ToString
        KalanLbl.Text = (Sabitler.YuvarlaAlt(toplam - Toplamlar.GetTahsilatTotal)).ToString

        ' When container counts exist, the info line shows KabSayisi in place of UrunSayisi; the
        ' line count and multiplier total are always shown.
        If Toplamlar.KabSayisi > 0 Then
            bilgi.Text = " ".ToString & SabitText.SatirSayisi & Toplamlar.SatirSayisi & "  /  ".ToString & SabitText.KabSayisi & Toplamlar.KabSayisi & "  /  ".ToString & SabitText.CarpanToplami & Toplamlar.AdetSayisi
        Else
            bilgi.Text = " ".ToString & SabitText.SatirSayisi & Toplamlar.SatirSayisi & "  /  ".ToString & SabitText.UrunSayisi & Toplamlar.UrunSayisi & "  /  ".ToString & SabitText.CarpanToplami & Toplamlar.AdetSayisi
        End If

        If toplamiGostergedeGoster = True Then
            ' And binds tighter than Or, so this branch runs when the display port is listed and
            ' set to 40 characters, or whenever YazarkasaMarkasi is 2, regardless of port.
            If Sabitler.Portlar.Contains(Sabitler.PosGostergePortu) And Sabitler.PosGostergeKacKarekter = 40 Or Sabitler.YazarkasaMarkasi = 2 Then
                ' The 40-character frame is 20 blanks, then the label padded to 10, then the first
                ' 10 characters of KalanLbl right-aligned in 10. PadRight does not truncate, so a
                ' label longer than 10 shifts the amount.
                Dim ilksatiIcerik As String = " ".PadRight(20, " ") & SabitText.GostergeToplam.ToString.PadRight(10, " ")
                Dim ikincisatirIcerik As String = Mid(KalanLbl.Text, 1, 10).PadLeft(10, " ")
                Sabitler.SendSerialData(ilksatiIcerik & ikincisatirIcerik)
            ElseIf Sabitler.Portlar.Contains(Sabitler.PosGostergePortu) And Sabitler.PosGostergeKacKarekter = 8 Then
                Sabitler.SendSerialData(KalanLbl.Text)
            End If
        End If



    End Sub
    ''' <summary>
    ''' True if any of the three discount sources is positive; Or evaluates all three operands.
    ''' </summary>
    Private Function BelgedeIndirimVarmi() As Boolean
        Return Toplamlar.GetTahsilatIndirimiTotal > 0 Or CariIndirimTutari > 0 Or Toplamlar.IskontoSatir > 0
    End Function
    ''' <summary>
    ''' Clears every existing promotion on the lines, then reapplies line-level promotions and
    ''' receipt-total promotions from the local database. Nothing changes once
    ''' KontrolAdisyonYazdirildi reports the bill as printed.
    ''' </summary>
    Private Sub PromasyonlariHesapla()
        If KontrolAdisyonYazdirildi() Then
            Exit Sub
        End If
        ' Existing promotions are removed first, so a line that no longer qualifies does not keep
        ' an old discount.
        For Each tmpUrun As Satir In urunlerPanel.Controls
            If tmpUrun.Promasyon > 0 Then
                tmpUrun.PromasyonuSil()
                tmpUrun.Degisti()
            End If
        Next

        If _promasyonVarmi Then
            Using myTable As DataTable = Sabitler.DblLocal.GetDataTable("POS_PROMASYONLAR", New Hashtable From {
                {"ID", Id},
                {"TARIH", Date.Now.Date},
                {"LOKASYON", Lokasyon}})
                If IsNothing(myTable) = False Then
                    If myTable.Rows.Count > 0 Then
                        For Each dr As DataRow In myTable.Rows
                            ' ADET is a pool of units the promotion covers. It is spent across
                            ' matching lines in panel order until it reaches zero.
                            Dim kalancarpan As Decimal = Sabitler.CDec_(dr("ADET"), 0)
                            Dim tmpStok As Long = Sabitler.Clng_(dr("STOK"), 0)
                            Dim tmpFiyat As Decimal = Sabitler.CDec_(dr("FIYAT"), 0)
                            Dim tmpindirimmi As Boolean = Sabitler.CBool_(dr("INDIRIMMI"), 0)
                            Dim promobarkod As String = dr("HEDIYE_URUN_BARKODU").ToString.Trim
                            For Each tmpUrun As Satir In urunlerPanel.Controls
                                ' A non-empty HEDIYE_URUN_BARKODU matches lines by barcode;
                                ' otherwise lines are matched by STOK id.
                                If promobarkod <> String.Empty Then 'txt promosyon
                                    If kalancarpan > 0 AndAlso tmpUrun.Barkod = promobarkod Then
                                        Dim tpFiyat As Decimal = tmpFiyat
                                        If tmpindirimmi = True Then
                                            ' With INDIRIMMI set, FIYAT is a percentage off the
                                            ' line price rather than a fixed promo price. Example:
                                            ' Fiyat 50, FIYAT 20 gives tpFiyat 40.
                                            tpFiyat = Sabitler.YuvarlaSatir(tmpUrun.Fiyat - ((tmpUrun.Fiyat / 100) * tmpFiyat))
                                        End If
                                        If kalancarpan <= tmpUrun.Miktar Then
                                            ' The discount is the covered units times the gap
                                            ' between line price and promo price. Example: pool 3,
                                            ' Miktar 2, Fiyat 50, tpFiyat 40 gives Promasyon 20
                                            ' and leaves 1 unit for the next matching line.
                                            tmpUrun.Promasyon = Sabitler.YuvarlaSatir((kalancarpan * tmpUrun.Fiyat) - (kalancarpan * tpFiyat))
                                            kalancarpan = 0
                                        ElseIf kalancarpan > tmpUrun.Miktar Then
                                            tmpUrun.Promasyon = Sabitler.YuvarlaSatir((tmpUrun.Miktar * tmpUrun.Fiyat) - (tmpUrun.Miktar * tpFiyat))
                                            kalancarpan = kalancarpan - tmpUrun.Miktar
                                        End If
                                        tmpUrun.Degisti()
                                        If kalancarpan <= 0 Then
                                            Exit For
                                        End If
                                    End If
                                Else
                                    If kalancarpan > 0 AndAlso tmpUrun.Stok = tmpStok Then
                                        Dim tpFiyat As Decimal = tmpFiyat
                                        If tmpindirimmi = True Then
                                            tpFiyat = Sabitler.YuvarlaSatir(tmpUrun.Fiyat - ((tmpUrun.Fiyat / 100) * tmpFiyat))
                                        End If
                                        If kalancarpan <= tmpUrun.Miktar Then
                                            tmpUrun.Promasyon = Sabitler.YuvarlaSatir((kalancarpan * tmpUrun.Fiyat) - (kalancarpan * tpFiyat))
                                            kalancarpan = 0
                                        ElseIf kalancarpan > tmpUrun.Miktar Then
                                            tmpUrun.Promasyon = Sabitler.YuvarlaSatir((tmpUrun.Miktar * tmpUrun.Fiyat) - (tmpUrun.Miktar * tpFiyat))
                                            kalancarpan = kalancarpan - tmpUrun.Miktar
                                        End If
                                        tmpUrun.Degisti()
                                        If kalancarpan <= 0 Then
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
            End Using
        End If

        'toplam hesabi
        If _promasyonVarmiToplam Then
            ' The receipt-level promotion query is fed the current promotion total for this
            ' document, so which rows POS_PROMASYONLAR_ALT returns depends on that amount.
            Dim promosyontoplam As Decimal = Sabitler.DblLocal.GetDecimal("EXEC PROMASYON_TOPLAMI_VER @ID =" & Id)
            Using myTable As DataTable = Sabitler.DblLocal.GetDataTable("POS_PROMASYONLAR_ALT", New Hashtable From {
                    {"ID", Id},
                    {"TARIH", Date.Now.Date},
                    {"TUTAR", promosyontoplam},
                    {"LOKASYON", Lokasyon}})
                If myTable.Rows.Count > 0 Then
                    For Each dr As DataRow In myTable.Rows
                        Dim adet As Decimal = Sabitler.CDec_(dr("ADET"), 0)
                        Dim barkod As String = dr("BARKOD").ToString
                        Dim fiyat As Decimal = Sabitler.CDec_(dr("FIYAT"), 0)
                        ' Same pool consumption as the line promotions, matched by BARKOD with
                        ' FIYAT as a fixed promo price. The loop does not exit early, but the adet
                        ' > 0 test skips lines once the pool is spent.
                        For Each tmpUrun As Satir In urunlerPanel.Controls
                            If adet > 0 AndAlso tmpUrun.Barkod = barkod Then
                                If adet <= tmpUrun.Miktar Then
                                    tmpUrun.Promasyon = Sabitler.YuvarlaSatir((adet * tmpUrun.Fiyat) - (adet * fiyat))
                                    adet = 0
                                ElseIf adet > tmpUrun.Miktar Then
                                    tmpUrun.Promasyon = Sabitler.YuvarlaSatir((tmpUrun.Miktar * tmpUrun.Fiyat) - (tmpUrun.Miktar * fiyat))
                                    adet = adet - tmpUrun.Miktar
                                End If
                                tmpUrun.Degisti()
                            End If
                        Next
                    Next
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Returns the garsoniye charge for garsoniyeToplami. It is zero unless this is a restaurant
    ''' sale on a table with lines, garsoniye is enabled and the table's section is in
    ''' GarsoniyeUygulananBolumler, and the amount is non-zero.
    ''' </summary>
    Private Function UrununGarsoniyePayiniVer(garsoniyeToplami As Decimal) As Decimal
        If Sabitler.RestorantMi = False OrElse _masa.GetId = 0 OrElse urunlerPanel.Controls.Count = 0 Then
            Return 0
        Else
            If GarsoniyeVarmi = True AndAlso Sabitler.GarsoniyeUygulananBolumler.Contains(_masa.BolumId) Then
                If garsoniyeToplami <> 0 Then
                    Dim garsoniyeFiyati As Decimal
                    ' A positive _geciciGarsoniye overrides the configured PosGarsoniyeFiyati for
                    ' this document.
                    If _geciciGarsoniye > 0 Then
                        garsoniyeFiyati = _geciciGarsoniye
                    Else
                        garsoniyeFiyati = PosGarsoniyeFiyati
                    End If
                    ' In per-person mode the amount passed in is ignored; the charge is head count
                    ' times price. An empty or zero KISI_SAYISI counts as 1 person.
                    If PosGarsoniyeKisiSayisindan Then
                        Dim garsoniyeKisiSayisi As Integer = CInt_(KISI_SAYISI.Text, 0)
                        If garsoniyeKisiSayisi = 0 Then garsoniyeKisiSayisi = 1
                        Return garsoniyeKisiSayisi * garsoniyeFiyati
                    Else
                        ' Percentage mode: an amount of 250 with a rate of 10 gives 25, rounded by
                        ' YuvarlaAlt.
                        Return YuvarlaAlt((garsoniyeToplami / 100) * garsoniyeFiyati)
                    End If
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End If
    End Function
    ''' <summary>
    ''' Mirrors one main-screen line onto IkinciEkranFrm, matching rows by Tag equal to the line Id.
    ''' It only acts when more than one screen exists and that form is open.
    ''' </summary>
    Private Sub IkinciEkraniYenile(anaEkranSatiri As Satir)
        If Screen.AllScreens.Count > 1 AndAlso FormAcikmi(IkinciEkranFrm.Name) Then
            Dim urunVarmi As Boolean
            ' For an ordinary line, the matching row is updated, and every other row that is not
            ' in the selected colour is reset with Normal. For the garsoniye line or a line
            ' without a barcode, only existence is checked, so an existing row is left untouched.
            If IsNothing(anaEkranSatiri.Barkod) = False AndAlso anaEkranSatiri.Barkod.Equals(Sabitler.PosGarsoniyeUrunu) = False Then
                For Each tmpUrun As IkinciEkranSatir In IkinciEkranFrm.URUNLER.Controls
                    If Clng_(tmpUrun.Tag, 0) = anaEkranSatiri.Id Then
                        urunVarmi = True
                        tmpUrun.Tag = anaEkranSatiri.Id
                        tmpUrun.TahsilEdildi = anaEkranSatiri.TahsilEdildi
                        tmpUrun.Txt.Text = anaEkranSatiri.GetTextTxt
                        tmpUrun.Rkm.Text = anaEkranSatiri.GetTextRakam
                        tmpUrun.Rkm.BackColor = anaEkranSatiri.GetBackColorRakam
                        tmpUrun.Txt.BackColor = anaEkranSatiri.GetBackColorTxt
                        tmpUrun.TahsilattanSiralandi = anaEkranSatiri.TahsilattanSiralandi
                        tmpUrun.Height = anaEkranSatiri.Height
                    Else
                        If tmpUrun.Rkm.BackColor <> Sabitler.SeciliUrunRenk Then
                            tmpUrun.Normal()
                        End If
                    End If
                Next
            Else
                For Each tmpUrun As IkinciEkranSatir In IkinciEkranFrm.URUNLER.Controls
                    If Clng_(tmpUrun.Tag, 0) = anaEkranSatiri.Id Then
                        urunVarmi = True
                        Exit For
                    End If
                Next
            End If
            ' When no row carries this Id, a new row is built with the line's text, colours,
            ' height and barcode and appended.
            If urunVarmi = False Then
                Dim yeniSatir As New IkinciEkranSatir
                yeniSatir.Tag = anaEkranSatiri.Id
                yeniSatir.TahsilEdildi = anaEkranSatiri.TahsilEdildi
                yeniSatir.Height = anaEkranSatiri.Height
                yeniSatir.Txt.Text = anaEkranSatiri.GetTextTxt
                yeniSatir.Rkm.Text = anaEkranSatiri.GetTextRakam
                yeniSatir.Rkm.BackColor = anaEkranSatiri.GetBackColorRakam
                yeniSatir.Txt.BackColor = anaEkranSatiri.GetBackColorTxt
                yeniSatir.Barkod = anaEkranSatiri.Barkod

                If IsNothing(yeniSatir) = False Then
                    IkinciEkranFrm.URUNLER.Controls.Add(yeniSatir)
                End If


            End If
        End If
    End Sub

#Region "Kontrol"
    ''' <summary>
    ''' Returns True when edits must stop because the restaurant bill has already been printed. The
    ''' cached _masa.AdisyonYazildi flag is checked before the database. The database result also
    ''' switches the screen into printed or not-printed mode, so calling this has UI side effects.
    ''' </summary>
    Private Function KontrolAdisyonYazdirildi() As Boolean
        If Sabitler.RestorantMi AndAlso Id > 0 Then
            If _masa.AdisyonYazildi Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI", , , , , , , Mesajci.MesajKonumu.Ustte)
                Return True
            End If
            ' The database check only runs for a real table or a non-default customer; other
            ' documents fall through as not printed.
            If _masa.GetId > 0 OrElse Carii.Id <> Sabitler.VarsayilanCari Then
                If DblLocal.IsFind("EXEC POS_ADISYON_YAZDIRILDIMI @ID=" & Id) Then
                    AdisyonYazildiEkraniAyarla()
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI", , , , , , , Mesajci.MesajKonumu.Ustte)
                    Return True
                End If
                AdisyonYazildiMadiEkraniAyarla()
                Return False
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Checks whether another user closed or cancelled this table, in that order. Either case shows
    ''' a message, resets the screen through Yeni with -1, and returns True.
    ''' </summary>
    Private Function KontrolMasaKapandi() As Boolean
        If Sabitler.RestorantMi AndAlso Id > 0 Then
            If DblLocal.IsFind("EXEC POS_MASA_KAPANDIMI @ID=" & Id) Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "MASA_DIGER_KULLANICI_TARINDAN_KAPATILDI", , , , , , , Mesajci.MesajKonumu.Ustte)
                Yeni(Nothing, Nothing, Nothing, -1, "")
                Return True
            End If
            If DblLocal.IsFind("EXEC POS_MASA_IPTAL_EDILDIMI @ID=" & Id) Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "MASA_DIGER_KULLANICI_TARINDAN_IPTAL_EDILDI", , , , , , , Mesajci.MesajKonumu.Ustte)
                Yeni(Nothing, Nothing, Nothing, -1, "")
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Runs the closed-table check before the printed-bill check, so a table closed elsewhere
    ''' resets the screen before any print state is examined. Optionally clears the barcode input
    ''' when blocking.
    ''' </summary>
    Private Function KontrolBelgeIslemeKapadi(Optional barkodTemizlenecekMi As Boolean = False) As Boolean
        If Sabitler.RestorantMi AndAlso Id > 0 Then
            If KontrolMasaKapandi() Then
                If barkodTemizlenecekMi Then BarkodTemizle()
                Return True
            End If
            If KontrolAdisyonYazdirildi() Then
                If barkodTemizlenecekMi Then BarkodTemizle()
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns True when the user already holds the permission or another user authorizes it in
    ''' SifreSorFrm. A non-empty Ad from the dialog means authorization was given.
    ''' </summary>
    Private Function KontrolEkSifreYetkisiVarmi(sorunalYetki As String, satirMi As Boolean, yetkiVarmi As Boolean, Optional ekbilgi As String = "") As Boolean
        Aranan.Focus()
        Dim yetkimanagerdanMi As Boolean
        Dim tmpkullanici As Long = Sabitler.Kullanici
        If yetkiVarmi = False Then
            Using tmpfrm As New SifreSorFrm
                With tmpfrm
                    .SorulanYetki = sorunalYetki
                    .PosGecici = Id
                    tmpfrm.ShowDialog()
                    If tmpfrm.Ad <> "" Then
                        ' On authorization a note is stored and the authorizer's discount limits
                        ' are copied into the temporary fields. The authorizer's id replaces the
                        ' current user in the log written below.
                        Dim notid As Long = New Notlar().NewSave(Id, tmpfrm.Ad, Notlar.Tip.SIFRE_SOR)
                        BelgeNotuGuncelle()
                        _geciciPosIskontoUstLimit = tmpfrm.PosIskontoUstLimit
                        _geciciPosArtirimUstLimit = tmpfrm.PosArtirimUstLimit
                        tmpkullanici = tmpfrm.Id
                        _geciciPosTanimdisiIndirim = tmpfrm.PosTanimdisiIndirim
                        yetkimanagerdanMi = True
                    End If
                End With
            End Using
        Else
            yetkimanagerdanMi = True
        End If
        ' The selection is dropped when authorization fails. The attempt is logged either way,
        ' with Nothing as table id when _masa is not set.
        If yetkimanagerdanMi = False Then
            SecimiKaldir()
        End If
        Sabitler.KaydetPosYetkiIslemleri(Id, If(IsNothing(_masa) = False, _masa.GetId, Nothing), satirMi, sorunalYetki, tmpkullanici, ekbilgi)
        Return yetkimanagerdanMi
    End Function
    ''' <summary>
    ''' Only matters once collections exist. The loop exits after its first pass, so only the last
    ''' row in the panel is compared against the unpaid balance (fis total minus collections).
    ''' </summary>
    Private Function KontrolDuzelt() As Boolean
        If Toplamlar.GetTahsilatTotal > 0 Then
            Dim satirtutari As Decimal

            For index As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim tmpurun As Satir = TryCast(urunlerPanel.Controls(index), Satir)
                satirtutari = satirtutari + tmpurun.Tutar
                Exit For
            Next
            If satirtutari > Toplamlar.GetFisTotal - Toplamlar.GetTahsilatTotal Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", , , , , , , Mesajci.MesajKonumu.Ustte)
                BarkodTemizle()
                Return False
            Else
                Return True
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns False only to block a sale, which happens at warning level 3 when stock would go
    ''' negative. Level 2 only warns, and other levels or expense receipts skip the check entirely.
    ''' </summary>
    Public Function KontrolStokSeviyeAsilmiyor(barkod As String, miktar As Decimal) As Boolean
        If _geciciBelgeTipiGiderPusulasimi = False AndAlso (Sabitler.StokSeviyeUyarisi = 2 OrElse Sabitler.StokSeviyeUyarisi = 3) Then
            Dim satirdakimiktar As Decimal = 0
            Dim ambardakimiktar As Decimal = 0
            Dim carpan As Decimal = 1
            Dim tempbarkod As String = barkod

            ' With sync enabled and the server unreachable, the check is skipped and the sale is
            ' allowed.
            If Sabitler.EszamanlamaVarmi Then
                If Sabitler.DblServer.IsConnetDatabase = False Then
                    Return True
                End If
                ' An inner barcode, when present, replaces the scanned one for the warehouse
                ' lookup. CARPAN converts one scanned unit into stock units and defaults to 1.
                Using StokTable As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_STOK_SEVIYE_KOTROL_IC_BARKODLAR @BARKOD='" & Replace(barkod, "'", "''") & "'")
                    If IsNothing(StokTable) = False AndAlso StokTable.Rows.Count > 0 Then
                        If StokTable.Rows(0)("IC_BARKOD").ToString.Trim <> "" Then
                            tempbarkod = StokTable.Rows(0)("IC_BARKOD").ToString.Trim
                        End If
                        carpan = Sabitler.CDec_(StokTable.Rows(0)("CARPAN"), 1)
                    End If
                End Using
                ambardakimiktar = Sabitler.DblServer.GetDecimal("EXEC POS_FIS_STOK_KOTROL @LOKASYON = " & Lokasyon & ",@BARKOD = '" & Replace(tempbarkod, "'", "''") & "'")
                ' The quantity already on the receipt is read only in the synced path; in the
                ' local path it stays 0.
                satirdakimiktar = Sabitler.DblLocal.GetDecimal("EXEC POS_STOK_KOTROL @BARKOD='" & Replace(barkod, "'", "''") & "'")
            Else
                Using StokTable As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_STOK_SEVIYE_KOTROL_IC_BARKODLAR @BARKOD='" & Replace(barkod, "'", "''") & "'")
                    If IsNothing(StokTable) = False AndAlso StokTable.Rows.Count > 0 Then
                        If StokTable.Rows(0)("IC_BARKOD").ToString.Trim <> "" Then
                            tempbarkod = StokTable.Rows(0)("IC_BARKOD").ToString.Trim
                        End If
                        carpan = Sabitler.CDec_(StokTable.Rows(0)("CARPAN"), 1)
                    End If
                End Using

                ambardakimiktar = Sabitler.DblLocal.GetDecimal("EXEC POS_STOK_KOTROL_ONLINE @LOKASYON = " & Lokasyon & ",@BARKOD = '" & Replace(tempbarkod, "'", "''") & "'")

            End If

            Dim ambarsonmiktar As Decimal = (ambardakimiktar - satirdakimiktar) - (carpan * miktar)

            Select Case Sabitler.StokSeviyeUyarisi
                Case 2
                    Select Case ambarsonmiktar
                        Case Is < 0
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "YETERSIZ_STOK_MIKTARI", , True, , barkod, , , Mesajci.MesajKonumu.Ustte)
                        Case Is = 0
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "STOK_BITTI", , , , barkod, , , Mesajci.MesajKonumu.Ustte)
                    End Select
                Case 3
                    Select Case ambarsonmiktar
                        Case Is < 0
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "YETERSIZ_STOK_MIKTARI_SATISA_IZIN_VERILMEZ", , True, , barkod, , , Mesajci.MesajKonumu.Ustte)
                            BarkodTemizle()
                            Return False
                        Case Is = 0
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "STOK_BITTI", , , , barkod, , , Mesajci.MesajKonumu.Ustte)
                    End Select
            End Select
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns True when the change must be blocked, meaning removing quantity would push
    ''' collections above the receipt total. The selection is then cleared, a message is shown and
    ''' the barcode input is cleared.
    ''' </summary>
    Private Function KontrolMiktarAzaltilabilir(Optional miktardanmiGeldi As Boolean = False) As Boolean
        If (Toplamlar.GetTahsilatTotal) > 0 Then
            ' kalanIade starts at -1, so without miktardanmiGeldi one unit is assumed removed.
            ' With it, the new quantity from Aranan minus the current Miktar is used; a negative
            ' value means a reduction.
            Dim kalanIade As Decimal = -1
            Dim seciliUrununTutariToplamm As Decimal
            For Each urun As Satir In urunlerPanel.Controls
                If urun.Secilimi Then
                    If miktardanmiGeldi Then
                        kalanIade = CDec_(Aranan.Text, 0) - urun.Miktar
                    End If
                    If kalanIade < 0 Then  'iade var
                        If Sabitler.PosGarsoniyeKisiSayisindan Then
                            If urun.Secilimi OrElse urun.Barkod.Trim = Sabitler.PosGarsoniyeUrunu Then
                                ' The removed value is unit price times the negative kalanIade.
                                ' Example: Tutar 30, Miktar 3, new quantity 1 gives -20.
                                seciliUrununTutariToplamm = seciliUrununTutariToplamm + ((urun.Tutar / urun.Miktar) * kalanIade)
                            End If
                        Else
                            If urun.Secilimi Then
                                Dim Tutar As Decimal = ((urun.Tutar / urun.Miktar) * kalanIade)
                                seciliUrununTutariToplamm = seciliUrununTutariToplamm + Tutar
                                ' In percentage garsoniye mode, the line's garsoniye share of the
                                ' removed amount is added as well.
                                If urun.Garsoniye = True Then
                                    seciliUrununTutariToplamm = seciliUrununTutariToplamm + UrununGarsoniyePayiniVer(Tutar)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Example: fis 100, collected 90, removed -20 gives 10 - 20 = -10, which blocks the
            ' change.
            If ((Toplamlar.GetFisTotal - Toplamlar.GetTahsilatTotal) + seciliUrununTutariToplamm) < 0 Then
                SecimiKaldir()
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", , , , , , , Mesajci.MesajKonumu.Ustte)
                BarkodTemizle()
                Return True
            End If
        End If
        Return False
    End Function
#End Region
End Class
