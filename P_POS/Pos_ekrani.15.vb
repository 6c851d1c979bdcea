Imports System.Data.SqlClient
Imports Dapper
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Extensions
Imports Newtonsoft.Json
Imports P_POS.BankaEntegrasyon.ParamsPanel
Imports P_POS.MasaParam
Imports P_POS.MigrosParam
Imports P_POS.UrunlerParam
Imports P_POS.Utility
Imports SESSION = Entegrasyon.Session
Imports UtilityParam = P_POS.Utility.Util

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves collected rows to the bottom of the panel while keeping their order. Rows already
    ''' moved keep TahsilattanSiralandi, so a later call stops at the first one of them. Flags on
    ''' rows that are no longer collected are cleared so they can be moved again.
    ''' </summary>
    Private Sub TahsilEdilenleriAltaAl()
        Dim index As Integer = -1
        For i = 0 To urunlerPanel.Controls.Count - 1
            index += 1
            Dim urun As Satir = TryCast(urunlerPanel.Controls(index), Satir)
            If urun.TahsilEdildi Then
                If urun.TahsilattanSiralandi = False Then

                    ' SetChildIndex to the last position shifts every later row up by one. The
                    ' index is therefore stepped back so the row that now sits at this position is
                    ' also examined.
                    urunlerPanel.Controls.SetChildIndex(urun, urunlerPanel.Controls.Count - 1)
                    urun.TahsilattanSiralandi = True
                    index -= 1
                Else
                    ' A collected row that was already moved marks the start of the block at the
                    ' bottom. Everything after it is in place, so the scan ends here.
                    Exit For
                End If
            End If
        Next

        For Each c As Satir In urunlerPanel.Controls
            If Not c.TahsilEdildi Then c.TahsilattanSiralandi = False
        Next
        ' The second screen repeats the same reordering so both views show collected rows last.
        XTahsilEdilenleriAltaAlIkinciEkran()
    End Sub

    ''' <summary>
    ''' Removes one service charge row, searching from the bottom of the panel. It does nothing
    ''' outside restaurant mode or on an empty bill.
    ''' </summary>
    Private Sub GarsoniyeBosalt()
        If Not Sabitler.IsRestorant Then Return
        If urunlerPanel.Controls.Count = 0 Then Return
        Dim garsoniyeMI = Sabitler.GarsoniyeVarmi
        Dim satir As Satir
        If garsoniyeMI Then

            For index As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1

                satir = TryCast(urunlerPanel.Controls(index), Satir)
                If Not IsNothing(satir) Then
                    If Pos_Ekrani_Method.ExGarsoniyeUrunu(satir.Barkod) Then
                        ' Yaz = False is passed to Sil for automatic service charge removals, and
                        ' the row is disposed only when Sil reports success.
                        If satir.Sil(New DeleteInfo("Garsoniye", "GarsoniyeBosalt") With {.Yaz = False}) Then
                            UrunDispose(satir)
                            ' Only the first matching row found from the bottom is removed. Any
                            ' further service charge rows stay on the bill.
                            Exit For
                        End If
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Entry point for the service charge. A sifir value of 0 makes the percentage or per-person
    ''' charge zero, so no charge row is added.
    ''' </summary>
    Private Sub GarsoniyeyiHesapla(Optional ByVal sifir As Decimal = 1D)
        Dim garsonMasaId = _masa.GetId()
        ' AndAlso binds tighter than OrElse. The last test therefore exits only for a sale without
        ' a table when service charge is not allowed on delivery sales.
        If Not Sabitler.IsRestorant OrElse Not Sabitler.GarsoniyeVarmi OrElse urunlerPanel.Controls.Count = 0 OrElse (Not Sabitler.PaketServisindeGarsoniyeUygulanir) AndAlso garsonMasaId = 0 Then Exit Sub
        'fiş yazıldı ise artık garsoniye eklenmesin
        If KontrolAdisyonYazdirildi(Nothing) Then Exit Sub

        Dim garsonId As Long
        ' Charges apply when the table's section is listed for service charge, or when it is a
        ' delivery sale with a non-default customer and delivery charges are enabled.
        If Sabitler.GarsoniyeUygulananBolumler.Contains(_masa.UstId) OrElse (Sabitler.PaketServisindeGarsoniyeUygulanir AndAlso garsonMasaId = 0 AndAlso Not Carii.Id = Sabitler.VarsayilanCari) Then
            Dim garsonAd As String = String.Empty
            GarsoniyeHesaplaNormal(garsonMasaId, sifir, garsonId, garsonAd)
            ' The per-person barcode charge is added only for real tables, after the normal
            ' charge.
            If garsonMasaId > 0 Then KisiSayisindanBarkodluGarsoniyeHesapla(garsonMasaId, garsonId, garsonAd)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the normal service charge. It deletes every existing charge row and sums the
    ''' eligible rows in the same backward pass. If the sum reaches
    ''' Sabitler.GarsoniyeUygulamaAltSiniri, it adds one new charge row. The waiter of row 0 is
    ''' returned ByRef so the per-person charge can reuse it.
    ''' </summary>
    Private Sub GarsoniyeHesaplaNormal(ByVal masaId As Long, ByVal sifir As Decimal, ByRef ilkUrunuSatan As Long, ByRef ilkUrunuSatanAd As String)
        Dim toplamTutar = New Decimal(0)
        Dim garsoniyeFiyati As Decimal
        If sifir = 0 Then
            garsoniyeFiyati = 0D

        Else
            If _geciciGarsoniye > 0 Then
                garsoniyeFiyati = _geciciGarsoniye
            Else
                garsoniyeFiyati = Sabitler.GarsoniyeFiyati
            End If

        End If
        Dim satir As Satir
        _urunlerRemove = False
        ' The loop runs from the last row to the first, so deleting a row does not shift the
        ' indexes still to be visited.
        For index As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1

            satir = TryCast(urunlerPanel.Controls(index), Satir)
            If IsNothing(satir) Then Continue For
            If Pos_Ekrani_Method.ExGarsoniyeUrunu(satir.Barkod) Then
                If satir.Sil(New DeleteInfo("Garsoniye", "GsrsoniyrHesapla") With {.Yaz = False}) Then
                    UrunDispose(satir)
                End If
            Else
                If UruneGarsoniyeHesalanir(satir) Then
                    toplamTutar += satir.Tutar
                    ' Index 0 is the top row and is visited last. Its waiter is taken only when
                    ' that row itself is eligible, otherwise ilkUrunuSatan keeps its incoming
                    ' value.
                    If index = 0 Then
                        ilkUrunuSatan = satir.Garson
                        ilkUrunuSatanAd = satir.GarsonAd
                    End If
                End If
            End If

        Next
        _urunlerRemove = True
        ' Below the minimum amount, the old charge rows are already removed and no new one is
        ' added, so the bill ends up with no service charge.
        If toplamTutar < Sabitler.GarsoniyeUygulamaAltSiniri Then
            Exit Sub
        End If
        ' Deleting the charge rows may have emptied the panel. In that case nothing is added, and
        ' the button text keeps its old value.
        If urunlerPanel.Controls.Count > 0 Then


            Dim garsoniyeSonuc As Decimal
            ' In per-person mode the rate is a fixed amount per guest, so 3 guests at 10 give 30.
            ' Otherwise it is a percentage of the eligible total, so 250 at 10 gives 25, rounded
            ' by YuvarlaSatir.
            If Sabitler.GarsoniyeKisiSayisindan Then
                ' An empty or zero guest count is written back to the button as 1, so the charge
                ' and the display agree.
                If Sabitler.CInt_(KISI_SAYISI.Text, 0) = 0 Then KISI_SAYISI.Text = 1.ToString
                garsoniyeSonuc = Sabitler.CInt_(KISI_SAYISI.Text, 1) * garsoniyeFiyati
            Else
                garsoniyeSonuc = Sabitler.YuvarlaSatir(toplamTutar / 100 * garsoniyeFiyati)
            End If

            If garsoniyeSonuc > 0 Then

                Dim stokAramaParametter = New StokAramaParametter(Sabitler.PosStokArama, Sabitler.GarsoniyeBarkodu) With {.Sureden = False, .FiyatId = Sabitler.VarsayilanFiyatId}
                ' The service charge product is looked up by its barcode at the default price
                ' list. A null result means the barcode has no stock card, and a message is shown
                ' instead.
                Dim garsoniyeStokInfo As StokArama = DataDapper.GetValue(Of StokArama)(stokAramaParametter.ToString, True, 5, "LOCAL")
                If Not IsNothing(garsoniyeStokInfo) Then
                    Dim garsoniye As New Satir
                    If ilkUrunuSatan > 0 Then garsoniye.Garson = ilkUrunuSatan
                    If Not String.IsNullOrWhiteSpace(ilkUrunuSatanAd) Then garsoniye.GarsonAd = ilkUrunuSatanAd
                    Using satirParam As New SatirYeniParameter
                        satirParam.StokInfo = garsoniyeStokInfo
                        satirParam.Miktar = 1D
                        satirParam.PosGecici = Id
                        ' The calculated charge overrides the product's list price, and the row
                        ' quantity is always 1.
                        satirParam.Fiyat = garsoniyeSonuc
                        satirParam.FiyatCarpani = FIYAT_CARPANI.NumericValue(1D)
                        satirParam.Sandalye = 0
                        satirParam.Masa = masaId
                        garsoniye.Yeni(satirParam, "")
                    End Using
                    ' UrunEvent is called before the row is added to the panel, so its handlers
                    ' are in place when the row appears.
                    UrunEvent(garsoniye)
                    urunlerPanel.Controls.Add(garsoniye)
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GARSONIYE_URUNU_BULUNAMADI", Sabitler.GarsoniyeBarkodu, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            End If
            ' The button shows the first character of the service charge text, a colon and the
            ' rate used, for example "G:10".
            GARSONIYE_UYGULA.Text = Mid(Sabitler.SabitText.Garsoniye, 1, 1) & ":" & garsoniyeFiyati
        End If
    End Sub
    ''' <summary>
    ''' A row earns service charge only when its Garsoniye flag is set and it is not a package item.
    ''' When the matching setting is on, rows with an active happy hour are also excluded.
    ''' </summary>
    Private Function UruneGarsoniyeHesalanir(ByVal urun As Satir) As Boolean
        If Sabitler.GarsoniyeUrundeHapyHoursVarsaUygulanmaz AndAlso urun.HapyHours.IsVarmi Then Return False
        Return urun.Garsoniye AndAlso Not urun.Paket
    End Function

    ''' <summary>
    ''' Adds a per-guest charge as a separate product row, with quantity equal to the guest count
    ''' and the product's own price. It is skipped in per-person rate mode, since the normal charge
    ''' already counts guests there, and when no per-person barcode is set.
    ''' </summary>
    Private Sub KisiSayisindanBarkodluGarsoniyeHesapla(ByVal masaId As Long, ByVal ilkUrunuSatan As Long, ByVal ilkUrunuSatanAd As String)
        If Sabitler.GarsoniyeKisiSayisindan OrElse Pos_Ekrani_Method.ExEmptyOrZero(Sabitler.GarsoniyeKisiSayisiBarkodu) Then Exit Sub
        Dim kisisSayisi As Integer = Sabitler.CInt_(KISI_SAYISI.Text, 0)
        If kisisSayisi = 0 Then kisisSayisi = 1
        Dim satir As Satir
        For index As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1

            satir = TryCast(urunlerPanel.Controls(index), Satir)
            If IsNothing(satir) Then Continue For
            ' Only the first existing per-person row found from the bottom is deleted before the
            ' new one is added.
            If Pos_Ekrani_Method.ExGarsoniyeUrunuKisiSayisindan(satir.Barkod) Then
                If satir.Sil(New DeleteInfo("Garsoniye", "GsrsoniyrHesapla") With {.Yaz = False}) Then
                    UrunDispose(satir)
                    Exit For
                End If
            End If
        Next
        Dim stokAramaParametter = New StokAramaParametter(Sabitler.PosStokArama, Sabitler.GarsoniyeKisiSayisiBarkodu) With {.Sureden = False, .FiyatId = Sabitler.VarsayilanFiyatId}
        Dim garsoniyeStokInfo As StokArama = DataDapper.GetValue(Of StokArama)(stokAramaParametter.ToString, True, 5, "LOCAL")
        If Not IsNothing(garsoniyeStokInfo) Then
            Dim garsoniye As New Satir
            If ilkUrunuSatan > 0 Then garsoniye.Garson = ilkUrunuSatan
            If Not String.IsNullOrWhiteSpace(ilkUrunuSatanAd) Then garsoniye.GarsonAd = ilkUrunuSatanAd

            Using satirParam As New SatirYeniParameter
                satirParam.StokInfo = garsoniyeStokInfo
                ' The guest count becomes the quantity, with a zero count treated as 1. No Fiyat
                ' is set, so the price comes from the stock lookup.
                satirParam.Miktar = kisisSayisi
                satirParam.PosGecici = Id
                satirParam.FiyatCarpani = 1D
                satirParam.Sandalye = 0
                satirParam.Masa = masaId
                garsoniye.Yeni(satirParam, "")
            End Using
            UrunEvent(garsoniye)
            urunlerPanel.Controls.Add(garsoniye)

        End If
    End Sub

    ''' <summary>
    ''' Recalculates every total from the rows. It also works out the customer discount on the
    ''' amount that can be discounted and lowers the earned points by the overall discount rate.
    ''' </summary>
    Private Sub ToplamlariDoldur()
        Toplamlar.ToplamBoslat()
        ' Converts the customer's Iskonto value into the percentage used for the customer
        ' discount.
        Dim tlm As Decimal = Utility.Util.IndirimYuzdesi(Carii.Iskonto)
        Dim satirPuan As Decimal
        For Each satir As Satir In urunlerPanel.Controls
            Toplamlar.SatirSayisi = 1
            Toplamlar.KabSayisi = satir.Kab
            Toplamlar.UrunSayisi = satir.MiktarInt
            Toplamlar.AdetSayisi = satir.MiktarInt * satir.CarpanInt
            Toplamlar.Tutar = satir.Tutar
            Toplamlar.Puan = satir.PuanToplam
            Toplamlar.Ikram = satir.IkramHesap
            Toplamlar.Zayi = satir.ZayiHesap
            Toplamlar.IskontoSatir = satir.IskontoTutar
            Toplamlar.IskontoSatir = satir.Promasyon
            ' Products listed in IndirimYapilamazUrunler are left out of the discountable amount
            ' unless ENT_FIRMA_ID is set.
            If ENT_FIRMA_ID > 0 OrElse Not Sabitler.IndirimYapilamazUrunler.Contains(satir.Stok) Then
                Toplamlar.IndirimYapilaBilirTutar = satir.Tutar
            End If
        Next
        ' Math.Abs lets a negative bill, such as a return, also qualify. For example, 200
        ' discountable at 10 percent gives a customer discount of 20, applied only when 200
        ' reaches the minimum or ENT_FIRMA_ID is set.
        If ENT_FIRMA_ID > 0 OrElse Math.Abs(Toplamlar.IndirimYapilaBilirTutar) >= Sabitler.CariIskontosuIcinFisAltLimiti Then
            Toplamlar.CariIndirimTutari = Sabitler.Yuvarla(Toplamlar.IndirimYapilaBilirTutar / 100 * tlm)
        Else
            Toplamlar.CariIndirimTutari = 0D
        End If

        'satırlardaki  indirimler olsa  puanlar eşit miktarda  düşecektir
        satirPuan = Toplamlar.Puan / 100 * (100 - Toplamlar.ToplamIndirimOrani)  'hesapladığım indirim oranları  yerine geçti
        ' For example, 50 points with a 10 percent overall discount rate become 45.
        Toplamlar.SetPuan(satirPuan)
    End Sub

    ''' <summary>
    ''' Order matters here. Promotions and the service charge add or remove rows, so they must run
    ''' before the totals are rebuilt and shown. Both are skipped on an empty bill.
    ''' </summary>
    Public Sub AltToplamAlGoster(Optional ByVal promasyonHesapla As Boolean = True, Optional ByVal garsoniyeHesapla As Boolean = True, Optional garsoniyeSifir As Integer = 1, Optional ByVal toplamiGostergedeGoster As Boolean = True)
        If urunlerPanel.Controls.Count > 0 Then
            If promasyonHesapla Then AddPromosyon()
            If garsoniyeHesapla Then GarsoniyeyiHesapla(garsoniyeSifir)
        End If
        ToplamlariDoldur()
        AltToplamGoster(toplamiGostergedeGoster)
        PersonelDegisimKotrol()
        GunlukLimitleriGoster()
    End Sub

    Private Sub PersonelDegisimKotrol()
        If Sabitler.IsRestorant AndAlso Not IsNothing(_personelIcinDegisimKotrol) Then
            If _personelIcinDegisimKotrol.Tutar > 0 Then
                If _personelIcinDegisimKotrol.Kotrol Then _personelIcinDegisimKotrol.Degisti = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the total, remaining, discount and count labels. The remaining amount is the total
    ''' after the customer discount minus everything already collected.
    ''' </summary>
    Private Sub AltToplamGoster(ByVal toplamiGostergedeGoster As Boolean)
        Dim toplam = Toplamlar.Tutar - Toplamlar.CariIndirimTutari
        ' The discount row is shown at 20 pixels only when some discount exists. Otherwise it is
        ' collapsed to zero height.
        If BelgedeIndirimVarmi() Then
            'boyutu geri açıyoruz toplam mevcutsa 
            TOPLAMLAR_PANEL.RowStyles(1).Height = 20
            ' The discount sum includes the customer discount, collection discounts and gift
            ' vouchers, and line discounts.
            LabelYapilanIskonto.Text = Sabitler.SabitText.IskontoToplami & " : " & (Sabitler.Yuvarla(Toplamlar.CariIndirimTutari + Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal + Toplamlar.IskontoSatir))
            LabelIskontoOncesiToplam.Text = Sabitler.SabitText.IskontoOncesiToplam & " : " & (Sabitler.Yuvarla(Toplamlar.Tutar + Toplamlar.IskontoSatir))
        Else
            LabelYapilanIskonto.Text = "0"
            LabelIskontoOncesiToplam.Text = "0"
            'boyutu küçültüyoruz
            TOPLAMLAR_PANEL.RowStyles(1) = New RowStyle(SizeType.Absolute, 0.0!) 'http://www.vbforums.com/showthread.php?396876-TableLayoutPanel-PLEASE-help
        End If

        LabelToplam.NumericValue = toplam
        LabelKalan.NumericValue = toplam - Toplamlar.GetTahsilatTotal

        ' Users without permission to see prices get the total and remaining labels hidden, and
        ' their layout rows collapsed.
        If Sabitler.Yetki.PosEkranindaTutarVeFiyatGorunmez Then
            LabelToplam.Visible = False
            LabelKalan.Visible = False
            TOPLAMLAR_PANEL.RowStyles(0).Height = 0
            SATIS_PANEL.RowStyles(7).Height = 0
        End If

        ' When container counts exist, the container count is shown in place of the product count.
        If Toplamlar.KabSayisi > 0 Then
            LabelBilgi.Text = " " & Sabitler.SabitText.SatirSayisi & Toplamlar.SatirSayisi & "  /  " & Sabitler.SabitText.KabSayisi & Toplamlar.KabSayisi & "  /  " & Sabitler.SabitText.CarpanToplami & Toplamlar.AdetSayisi
        Else
            LabelBilgi.Text = " " & Sabitler.SabitText.SatirSayisi & Toplamlar.SatirSayisi & "  /  " & Sabitler.SabitText.UrunSayisi & Toplamlar.UrunSayisi & "  /  " & Sabitler.SabitText.CarpanToplami & Toplamlar.AdetSayisi
        End If
        ' The customer display receives the remaining amount as already formatted by LabelKalan.
        Gosterge.GetInstance.PosToplamlar(toplamiGostergedeGoster, LabelKalan.Text)

    End Sub

    ''' <summary>
    ''' True when any of the three discount kinds is positive. Negative values do not count.
    ''' </summary>
    Private Function BelgedeIndirimVarmi() As Boolean
        Return Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal > 0D Or Toplamlar.CariIndirimTutari > 0D Or Toplamlar.IskontoSatir > 0D
    End Function

    ''' <summary>
    ''' Returns the service charge that belongs to an amount, used to include the charge when rows
    ''' are reduced, cancelled or collected. It is 0 for sales without a table, sections without
    ''' service charge, and a zero amount. The charge is percentage based unless per-person mode is
    ''' on.
    ''' </summary>
    Private Function UrununGarsoniyePayiniVer(ByVal garsoniyeToplami As Decimal) As Decimal
        If Not Sabitler.IsRestorant OrElse _masa.GetId() = 0 OrElse urunlerPanel.Controls.Count = 0 Then Return 0
        If Sabitler.GarsoniyeVarmi AndAlso Sabitler.GarsoniyeUygulananBolumler.Contains(_masa.UstId) Then
            If Not garsoniyeToplami = 0 Then


                Dim garsoniyeFiyati As Decimal
                If _geciciGarsoniye > 0 Then
                    garsoniyeFiyati = _geciciGarsoniye
                Else
                    garsoniyeFiyati = Sabitler.GarsoniyeFiyati
                End If

                If Sabitler.GarsoniyeKisiSayisindan Then
                    Dim kisiSayisi = Sabitler.CInt_(KISI_SAYISI.Text, 0)
                    If kisiSayisi = 0 Then kisiSayisi = 1
                    ' In per-person mode the result is guests times rate whatever amount is passed
                    ' in, for example 2 guests at 10 give 20.
                    Return (kisiSayisi * (garsoniyeFiyati))
                Else
                    ' For example, an amount of 40 at a 10 percent rate gives 4.
                    Return Sabitler.Yuvarla((garsoniyeToplami / 100 * (garsoniyeFiyati)))
                End If

            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns True when the bill has been printed and the table is locked for changes. A durum
    ''' passed in avoids a database query. Without one, POS_ADISYON_YAZDIRILDIMI is queried. The
    ''' screen is also switched to its printed or not-printed state as a side effect.
    ''' </summary>
    Private Function KontrolAdisyonYazdirildi(Optional ByVal durum As BelgeDurum = Nothing) As Boolean
        If Sabitler.IsRestorant AndAlso Id > 0 Then
            'Bazen adisyo yazdırıldı ise garsoniye ekleniyor o kodlamada sorun var. Adisyon almış geçmiş bir avantaj diye düşünüyorum bakamıyoruz
            If _masa.AdisyonYazildi Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return True
            ElseIf _masa.GetId() > 0 OrElse Not Carii.Id = Sabitler.VarsayilanCari Then
                Dim adisyonYazildi As Boolean = If(IsNothing(durum), Sabitler.DblLocal.HasResult("EXEC POS_ADISYON_YAZDIRILDIMI @ID=" & Id).Value, durum.AdisyonYazildi)
                If adisyonYazildi Then
                    AdisyonYazildiEkraniAyarla()
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Return True
                Else
                    AdisyonYazilMadiEkraniAyarla()
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when another user has closed or cancelled the document. The screen is then
    ''' reset with Yeni, so callers must stop working on the old rows. Closed is checked before
    ''' cancelled.
    ''' </summary>
    Private Function KontrolMasaKapandi(Optional ByVal durum As BelgeDurum = Nothing) As Boolean
        If Id > 0 Then
            Dim masaKapandi As Boolean = If(IsNothing(durum), Sabitler.DblLocal.HasResult("EXEC POS_MASA_KAPANDIMI @ID=" & Id).Value, durum.Kapandi)
            If masaKapandi Then '--------> KOD: 15664
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "MASA_DIGER_KULLANICI_TARINDAN_KAPATILDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Yeni(Nothing, 0L, 0L, -1, "", "", False)
                Return True
            Else
                Dim masaIptalEdilmis As Boolean = If(IsNothing(durum), Sabitler.DblLocal.HasResult("EXEC POS_MASA_IPTAL_EDILDIMI @ID=" & Id).Value, durum.IptalEdildi)

                If masaIptalEdilmis Then '--------> KOD: 15664
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "MASA_DIGER_KULLANICI_TARINDAN_IPTAL_EDILDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Yeni(Nothing, 0L, 0L, -1, "", "", False)
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads the closed, cancelled and printed flags in one query. An empty BelgeDurum is returned
    ''' when the document has no Id or the query gives no row.
    ''' </summary>
    Private Function BelgeDurumuOku() As BelgeDurum
        If Not Id > 0 Then
            Return New BelgeDurum
        End If
        Dim durumListe = DataDapper.GetList(Of BelgeDurum)("EXEC POS_BELGE_DURUM @ID=" & Id)
        Dim durum = If(durumListe IsNot Nothing, durumListe.FirstOrDefault, Nothing)
        If durum Is Nothing Then
            durum = New BelgeDurum()
        End If
        Return durum
    End Function
    ''' <summary>
    ''' Reads the document state once and passes it to both checks, so only one query is made. A
    ''' True result means the caller must not change the document, and the barcode box is cleared
    ''' when requested.
    ''' </summary>
    Private Function KontrolBelgeIslemeKapadi(Optional ByVal barkodTemizlenecekMi As Boolean = False) As Boolean
        If Sabitler.IsRestorant AndAlso Id > 0 Then
            Dim durum = BelgeDurumuOku()

            If KontrolMasaKapandi(durum) Then
                If barkodTemizlenecekMi Then BarkodTemizle(True)
                Return True
            End If
            If KontrolAdisyonYazdirildi(durum) Then
                If barkodTemizlenecekMi Then BarkodTemizle(True)
                Return True
            End If

        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns whether an action may go ahead. Users who hold the permission pass at once. Others
    ''' are asked for another user's password unless password prompts are disabled for them. A
    ''' non-empty name from the dialog means it was accepted. The attempt is always logged, with the
    ''' authorizing user when there is one.
    ''' </summary>
    Private Function KontrolEkSifreIleYetkisiVarmi(ByVal sorunalYetki As String, ByVal satirMi As Boolean, ByVal yetkiVarmi As Boolean, Optional ByVal ekbilgi As String = "") As Boolean
        Aranan.Focus()
        Dim sonuc As Boolean
        Dim yetkiKullanici As Long = Sabitler.Kullanici
        If Not yetkiVarmi Then
            If Sabitler.Yetki.SifreSorEkraniAcilmaz Then
                sonuc = False
            Else
                Using sifreSor As New SifreSorFrm
                    sifreSor.SorulanYetki = sorunalYetki
                    sifreSor.PosGecici = Id
                    sifreSor.EkBilgi = ekbilgi
                    sifreSor.ShowDialog()
                    If Not String.IsNullOrWhiteSpace(sifreSor.Ad) Then
                        Dim yeniNot As New Notlar
                        ' A note is saved on the document with the authorizer's name, and the note
                        ' display is refreshed.
                        yeniNot.NewSave(Id, sifreSor.Ad, Notlar.Tip.SIFRE_SOR)
                        BelgeNotuGuncelle()
                        _geciciPosIskontoUstLimit = sifreSor.PosIskontoUstLimit
                        _geciciPosArtirimUstLimit = sifreSor.PosArtirimUstLimit
                        ' The authorizer's id, limits and undefined-discount right replace the
                        ' current user's for this action and for the logging below.
                        yetkiKullanici = sifreSor.Id
                        _geciciPosTanimdisiIndirim = sifreSor.PosTanimdisiIndirim
                        sonuc = True
                    End If
                End Using
            End If
        Else
            sonuc = True
        End If
        ' A refused action clears the row selection so nothing stays selected for it.
        If Not sonuc Then SecimiKaldir()
        Sabitler.KaydetPosYetkiIslemleri(Id, GetMasaId(), satirMi, sorunalYetki, yetkiKullanici, ekbilgi, "")
        Return sonuc
    End Function

    ''' <summary>
    ''' Checks that selling miktar of a product does not run stock below zero. Setting 2 only warns.
    ''' Setting 3 blocks sales that go negative and returns False. Products marked exempt, expense
    ''' voucher documents, other settings and an unreachable server all return True.
    ''' </summary>
    Public Function KontrolStokSeviyeAsilmiyor(ByVal barkod As String, ByVal miktar As Decimal, ByVal stokId As Long) As Boolean
        If Not _geciciBelgeTipiGiderPusulasimi AndAlso (Sabitler.StokSeviyeUyarisi = 2 OrElse Sabitler.StokSeviyeUyarisi = 3) Then

            Dim stokMiktari As Decimal = 0
            Dim carpan As Decimal = 1
            Dim icBarkod = barkod

            If stokId > 0 Then
                Dim eksiBakiyeKontroludnanMuaf = Sabitler.DblLocal.GetBoolean("SELECT EKSI_BAKIYE_KOTROLUNDEN_MUAF FROM STOK WHERE ID =" & stokId)
                If eksiBakiyeKontroludnanMuaf Then Return True
            Else
                If Sabitler.DblLocal.GetBoolean("EXEC POS_EKSI_BAKIYE_KOTROLUNDEN_MUAF @BARKOD='" & Replace(barkod, "'", "''") & "'") Then Return True

            End If
            Dim stokSayisi As Decimal

            ' With synchronisation, stock is read from the server. What is already on local
            ' receipts, read by POS_STOK_KOTROL, is subtracted because the server does not see it
            ' yet.
            If Sabitler.HasEszamanlama Then
                If Not Sabitler.DblServer.HasConnectDatabase() Then
                    Return True
                End If
                'entegrasyon ve farklı database
                Dim stokSeviye = DataDapper.GetValue(Of StokSeviye)("EXEC POS_STOK_SEVIYE_KOTROL_IC_BARKODLAR @BARKOD='" & Replace(barkod, "'", "''") & "'", False, 120, "LOCAL")
                If Not IsNothing(stokSeviye) Then
                    ' A product with an inner barcode is checked through that barcode, and its
                    ' Carpan converts the sold quantity into inner units.
                    If stokSeviye.IcBarkod.ExNotEmpty Then icBarkod = stokSeviye.IcBarkod.Trim
                    carpan = stokSeviye.Carpan
                End If
                stokSayisi = Sabitler.DblServer.GetDecimal("EXEC POS_FIS_STOK_KOTROL @LOKASYON = " & Sabitler.Lokasyon & ",@BARKOD = '" & Replace(icBarkod, "'", "''") & "'")
                stokMiktari = Sabitler.DblLocal.GetDecimal("EXEC POS_STOK_KOTROL @BARKOD='" & Replace(barkod, "'", "''") & "'") 'eşzamanlama çalışmıyorsa online kontrol edecek,satış eklendikten sonra cari isleyis  stok drop ediyor  
            Else
                'entegrasyon ama eş zamanlama yoksa; siparişte eğer varsa fişte netleşmemiştir bu sebeple fişteki miktar bilgisinide  kontrol ederek 
                'tüm sistem dışı satışları db de görünen stoğu inmemiş bu sebep le direkt ürün satılmadan olanı kontrol ediyoruz.
                'bizde stok sayısı varsa alttaki kodlama ile  online kontrolden kurtuluyoruz.
                Dim stokSeviye = DataDapper.GetValue(Of StokSeviye)("EXEC POS_STOK_SEVIYE_KOTROL_IC_BARKODLAR @BARKOD='" & Replace(barkod, "'", "''") & "'", False, 120, "LOCAL")
                If Not IsNothing(stokSeviye) Then
                    If stokSeviye.IcBarkod.ExNotEmpty Then icBarkod = stokSeviye.IcBarkod.Trim
                    carpan = stokSeviye.Carpan
                End If
                stokSayisi = Sabitler.DblLocal.GetDecimal("EXEC POS_STOK_KOTROL_ONLINE @LOKASYON = " & Sabitler.Lokasyon & ",@BARKOD = '" & Replace(icBarkod, "'", "''") & "'") 'eşzamanlama olmadan  satışsonrasında stok düşer
            End If

            ' For example, 10 in stock, 2 already on receipts and 3 units with a Carpan of 2 leave
            ' 10 - 2 - 6 = 2.
            Dim bakiye = stokSayisi - stokMiktari - (carpan * miktar)
            Select Case Sabitler.StokSeviyeUyarisi
                Case 2
                    Select Case bakiye
                        Case Is < 0
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "YETERSIZ_STOK_MIKTARI", "", True, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        ' A balance of exactly zero only shows that the stock has run out. It
                        ' never blocks, even under setting 3.
                        Case 0
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "STOK_BITTI", "", False, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)

                    End Select

                Case 3
                    Select Case bakiye
                        Case Is < 0
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "YETERSIZ_STOK_MIKTARI_SATISA_IZIN_VERILMEZ", "", True, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            BarkodTemizle(True)
                            Return False
                        Case 0
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "STOK_BITTI", "", False, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End Select


            End Select

            Return True
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns True to block lowering a quantity when payments have been taken and the lowered bill
    ''' would be less than the amount already collected. The default change is minus one unit. When
    ''' the call comes from the quantity entry, the change is the entered quantity minus the current
    ''' one.
    ''' </summary>
    Private Function KontrolMiktarAzaltilabilir(Optional ByVal miktardanmiGeldi As Boolean = False) As Boolean
        Dim tahsilatTotal = Toplamlar.GetTahsilatTotal
        If tahsilatTotal > 0 Then
            Dim eksilecekMiktar As Decimal = -1
            Dim azalanTutarToplam As Decimal = 0
            For Each satir As Satir In urunlerPanel.Controls
                If satir.Secilimi Then
                    If miktardanmiGeldi Then
                        eksilecekMiktar = ArananDecimal - satir.Miktar
                    End If

                    If eksilecekMiktar < 0 Then
                        If Sabitler.GarsoniyeKisiSayisindan Then
                            If satir.Secilimi OrElse Pos_Ekrani_Method.ExGarsoniyeUrunu(satir.Barkod) Then
                                ' The amount removed is unit price times the change. For example,
                                ' Tutar 30, Miktar 3 and a new quantity of 1 give 10 times -2,
                                ' which is -20.
                                azalanTutarToplam += ((satir.Tutar / satir.Miktar) * eksilecekMiktar)
                            End If
                        Else
                            If satir.Secilimi Then
                                Dim satirEksilen = ((satir.Tutar / satir.Miktar) * eksilecekMiktar)
                                azalanTutarToplam += satirEksilen
                                If satir.Garsoniye Then
                                    ' For rows that earn service charge, the charge on the removed
                                    ' amount is also taken off.
                                    azalanTutarToplam += UrununGarsoniyePayiniVer(satirEksilen)

                                End If
                            End If
                        End If

                    End If
                End If
            Next
            ' The check uses the remaining amount after collections plus the negative reduction. A
            ' result below zero means more has been paid than the bill would then be.
            If ((Toplamlar.GenelToplam - Toplamlar.GetTahsilatTotal) + azalanTutarToplam) < 0 Then
                SecimiKaldir()
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                BarkodTemizle(True)
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns True to block cancelling, complimenting or splitting when the selection would cover
    ''' every row on the bill. After payments, it also blocks when the selected amount, service
    ''' charge included, is more than the remaining amount. yazdirilmisVarmi is set when any counted
    ''' row was already printed.
    ''' </summary>
    Private Function KontrolIptalIkramBol(ByVal mesaj As String, Optional ByRef yazdirilmisVarmi As Boolean = False, Optional iptal As Boolean = False) As Boolean
        Dim tahsilatTotal = Toplamlar.GetTahsilatTotal
        If tahsilatTotal <= 0 Then
            Dim adet As Integer
            For Each satir As Satir In urunlerPanel.Controls
                ' The test counts selected rows and service charge rows. When the action is not a
                ' cancel, it also counts rows already made complimentary, since those no longer
                ' add to the bill.
                If Not (Not satir.Secilimi AndAlso Not Pos_Ekrani_Method.ExGarsoniyeUrunu(satir.Barkod)) OrElse
               (Not iptal AndAlso satir.IkramOncesiFiyat > 0) Then
                    adet += 1
                    If satir.Yazildi Then yazdirilmisVarmi = True
                End If
            Next
            ' If every row is selected, service charge or already complimentary, nothing would
            ' stay on the bill, so the action is blocked.
            If adet >= urunlerPanel.Controls.Count Then
                SecimiKaldir()
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                BarkodTemizle(True)
                Return True
            End If
        Else
            Dim adet As Integer
            Dim secilenTutarToplam As Decimal
            For Each satir As Satir In urunlerPanel.Controls
                ' In per-person mode the charge rows count towards both the row count and the
                ' selected amount. Otherwise the charge on each selected row is added to the
                ' amount.
                If Sabitler.GarsoniyeKisiSayisindan Then
                    If satir.Secilimi OrElse Pos_Ekrani_Method.ExGarsoniyeUrunu(satir.Barkod) Then
                        adet += 1
                        secilenTutarToplam += satir.Tutar
                        If satir.Yazildi Then yazdirilmisVarmi = True
                    End If
                Else
                    If satir.Secilimi Then
                        adet += 1
                        secilenTutarToplam += satir.Tutar
                        secilenTutarToplam += UrununGarsoniyePayiniVer(satir.Tutar)
                        If satir.Yazildi Then yazdirilmisVarmi = True

                    End If
                End If

            Next
            If adet >= urunlerPanel.Controls.Count Then
                SecimiKaldir()
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                BarkodTemizle(True)
                Return True
            End If
            ' For example, with 100 remaining after collections, a selection worth 90 plus 9
            ' service charge passes, while one worth 95 plus 9.50 is blocked.
            If secilenTutarToplam > ((Toplamlar.GenelToplam - Toplamlar.GetTahsilatTotal)) Then
                SecimiKaldir()
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                BarkodTemizle(True)
                Return True
            End If
        End If
        Return False
    End Function

End Class
