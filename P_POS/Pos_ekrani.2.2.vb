' Mirrors the order lines held as Satir controls in urunlerPanel, and the totals labels, onto the
' IkinciEkranFrm form. It also applies the customer's product and total promotions to those lines.
' Most mirror methods return early when only one screen is attached, when _bulDanGeldi is set, or
' when Sabitler.IkinciEkranIslemiYapilirmi is False, so both screens can drift apart while those
' guards hold. AddPromosyon always clears existing discounts before reapplying them. It then lets
' ToplamUrunPromasyonunuUygula and UruneUrunPromosyonuUygula use up each promotion's Adet line by
' line.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports System.Linq
Imports P_POS.IslemTipi
Imports Entegrasyon.Trendyol
Imports Entegrasyon.YemekSepeti
Imports Entegrasyon.TrendyolGo
Imports Entegrasyon.DeliveryHero
Imports Entegrasyon.Getir
Imports Entegrasyon.Klavye
Imports Entegrasyon.SecMarket
Imports Entegrasyon.Migros
Imports Extensions


Partial Public Class Pos_ekrani
    Inherits Form

#Region "DEĞİŞKENLER"
#End Region

    'Required by the Windows Form Designer

#Region "İKİNCİ EKRAN İŞLEMLERİ"
#Region "SİPARİŞ ALIRKEN"

    ''' <summary>
    ''' Builds one mirror row without adding it anywhere. Tag carries the source line's Id, and the
    ''' height is the sum of the two child controls' heights, so the row fits both texts stacked.
    ''' </summary>
    Private Function IkinciEkranUrunuVer(anaEkranSatiri As Satir) As IkinciEkranSatir
        Dim yeni As New IkinciEkranSatir(anaEkranSatiri.Stok) With {.Tag = anaEkranSatiri.Id, .TahsilEdildi = anaEkranSatiri.TahsilEdildi}
        yeni.Txt.Text = anaEkranSatiri.GetTextTxt
        yeni.Rkm.Text = anaEkranSatiri.GetTextRakam
        yeni.Barkod = anaEkranSatiri.Barkod
        yeni.Height = yeni.Rkm.Height + yeni.Txt.Height
        Return yeni
    End Function

    ''' <summary>
    ''' Builds the same row as IkinciEkranUrunuVer but adds it straight to URUNLER, with none of the
    ''' screen-count or setting guards the other methods apply.
    ''' </summary>
    Private Sub XIkinciEkranaYeniUrunEkle(anaEkranSatiri As Satir)
        Dim yeni As New IkinciEkranSatir(anaEkranSatiri.Stok) With {.Tag = anaEkranSatiri.Id, .TahsilEdildi = anaEkranSatiri.TahsilEdildi}
        yeni.Txt.Text = anaEkranSatiri.GetTextTxt
        yeni.Rkm.Text = anaEkranSatiri.GetTextRakam
        yeni.Barkod = anaEkranSatiri.Barkod
        yeni.Height = yeni.Rkm.Height + yeni.Txt.Height
        IkinciEkranFrm.URUNLER.Controls.Add(yeni)
    End Sub

    ''' <summary>
    ''' Rebuilds the whole mirror from urunlerPanel in panel order. Layout is suspended and the rows
    ''' are added in one AddRange so the form lays out once rather than once per line.
    ''' </summary>
    Private Sub XIkinciEkranaTumUrunleriEkle()
        If Screen.AllScreens.Count <= 1 Then Return
        If _bulDanGeldi Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return
        Dim yeniler As New List(Of Control)
        IkinciEkranFrm.URUNLER.SuspendLayout()
        ' Runs before the new rows are built, so the mirror is refilled from the current lines.
        IkinciEkranFrm.UrunlerIptal()
        For Each urun As Satir In urunlerPanel.Controls
            yeniler.Add(IkinciEkranUrunuVer(urun))
        Next
        IkinciEkranFrm.URUNLER.Controls.AddRange(yeniler.ToArray)
        IkinciEkranFrm.URUNLER.ResumeLayout()
        IkinciEkranFrm.IkincilEkranKonumlan()
    End Sub

    ''' <summary>
    ''' Drops the mirror row by the line's Id and detaches the handler attached in
    ''' XIkinciEkranSatirinaEventEkle. RemoveHandler on a handler that was never attached does
    ''' nothing.
    ''' </summary>
    Private Sub XIkinciEkranUrunDispose(urun As Satir)
        If Screen.AllScreens.Count <= 1 Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return
        IkinciEkranFrm.UrunIptal(urun.Id)
        RemoveHandler urun.TextChangedEvent, AddressOf SatirTextChangedEvent
    End Sub

    Private Shared Sub XIkinciEkrandanUrunleriTemizle()
        If Screen.AllScreens.Count <= 1 Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return
        IkinciEkranFrm.URUNLER.Controls.Clear()
    End Sub

    Private Sub XIkinciEkranaUrunEkle(e As ControlEventArgs)
        If Screen.AllScreens.Count <= 1 Then Return
        If _bulDanGeldi Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return

        Dim urun As Satir = TryCast(e.Control, Satir)
        XIkinciEkraniYenile(urun)
    End Sub

    Private Sub XIkinciEkranaSonSatiriGonder()
        If Screen.AllScreens.Count <= 1 Then Return
        If _bulDanGeldi Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return
        IkinciEkranFrm.SON_SATIR.Text = SON_SATIR.Text
    End Sub

    Private Sub XTahsilEdilenleriAltaAlIkinciEkran()
        If Screen.AllScreens.Count <= 1 Then Return
        If _bulDanGeldi Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return
        IkinciEkranFrm.TahsilEdilenleriAltaAl()
    End Sub

    ''' <summary>
    ''' Copies every totals label and the remaining amount's colour. Any exception is swallowed, so
    ''' a failure part way through leaves the later fields unchanged.
    ''' </summary>
    Private Sub XIkinciEkranaAltToplamlariGonder()
        If Screen.AllScreens.Count <= 1 Then Return
        If _bulDanGeldi Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return
        Try
            IkinciEkranFrm.ISKONTO_ONCESI_TOPLAM.Text = LabelIskontoOncesiToplam.Text
            IkinciEkranFrm.YAPILAN_ISKONTO.Text = LabelYapilanIskonto.Text
            IkinciEkranFrm.TOPLAM.Text = LabelToplam.Text
            IkinciEkranFrm.KALAN.Text = LabelKalan.Text
            IkinciEkranFrm.KALAN.ForeColor = LabelKalan.ForeColor
            IkinciEkranFrm.bilgi.Text = LabelBilgi.Text
            ' Keeps the second row of the totals panel the same height as on the main screen.
            IkinciEkranFrm.TOPLAMLAR_PANEL.RowStyles.Item(1).Height = TOPLAMLAR_PANEL.RowStyles.Item(1).Height
        Catch ex As Exception

        End Try
    End Sub

    Private Sub XIkinciEkranSatirinaEventEkle(urun As Satir)
        If Screen.AllScreens.Count <= 1 Then Return
        If _bulDanGeldi Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return
        AddHandler urun.TextChangedEvent, AddressOf SatirTextChangedEvent
    End Sub

    ''' <summary>
    ''' Clears the mirror rows and fields. TOPLAM shows "0.00" rather than staying empty.
    ''' </summary>
    Private Sub XIkinciEkranAltToplamlariBosalt()
        If Screen.AllScreens.Count <= 1 Then Return
        If _bulDanGeldi Then Return
        If Not Sabitler.IkinciEkranIslemiYapilirmi() Then Return
        IkinciEkranFrm.URUNLER.Controls.Clear()
        IkinciEkranFrm.ISKONTO_ONCESI_TOPLAM.Text = String.Empty
        IkinciEkranFrm.YAPILAN_ISKONTO.Text = String.Empty
        IkinciEkranFrm.TOPLAM.Text = "0.00"
        IkinciEkranFrm.KALAN.Text = String.Empty
        IkinciEkranFrm.bilgi.Text = String.Empty
        IkinciEkranFrm.SON_SATIR.Text = String.Empty
    End Sub

#End Region
#Region "PROMOSYON"

    ''' <summary>
    ''' Recomputes promotions from scratch on each call. After KontrolAdisyonYazdirildi returns
    ''' True, the lines are not touched.
    ''' </summary>
    Private Sub AddPromosyon()
        If KontrolAdisyonYazdirildi() Then Return
        ' A customer who gets neither kind of promotion, or an order with an integration, only has
        ' existing discounts removed.
        If Not (Carii.ToplamaUrunPromosyonundanYararlanir OrElse Carii.UruneUrunPromasyonundanYararlanir) Then
            Call RomovePromosyon()
            Return
        ElseIf UtilPromosyon.HasEntagrasyon(Id) Then
            Call RomovePromosyon()
            Return
        Else
            Call HasPromosyon()
        End If

        ' Removing first stops a discount applied on an earlier call from being stacked onto a new
        ' one.
        Call RomovePromosyon()

        If _hasPromosyonUrun AndAlso Carii.UruneUrunPromasyonundanYararlanir Then
            Dim UrunPromosyonlari As List(Of UrunPromosyonu) = UtilPromosyon.GetUrunPromosyonlari(Id)
            If IsNothing(UrunPromosyonlari) Then Exit Sub
            ' Holds Ids of lines on which some promotion's count ran out. Later promotions skip
            ' those lines, but lines that only partly used a count stay available.
            Dim kullanilmis = New List(Of Long)()
            For Each promasyon As UrunPromosyonu In UrunPromosyonlari
                If promasyon.Adet <= 0 Then Continue For
                For Each urun2 As Satir In urunlerPanel.Controls
                    If kullanilmis.Contains(urun2.Id) Then Continue For
                    ' Lines added outside the promotion's start–end window are skipped.
                    If urun2.Saat < promasyon.BaslangicTarihi OrElse urun2.Saat > promasyon.BitisTarihi Then Continue For

                    ' With a gift barcode, lines match by barcode. Otherwise they match by Stok.
                    If promasyon.HediyeUrunBarkodu.ExNotEmpty Then
                        If urun2.Barkod <> promasyon.HediyeUrunBarkodu Then Continue For

                        UruneUrunPromosyonuUygula(promasyon, urun2)

                        If promasyon.Adet <= 0 Then
                            kullanilmis.Add(urun2.Id)
                            ' Once the count is used up, the scan moves on to the next promotion.
                            Exit For
                        End If
                    ElseIf urun2.Stok = promasyon.Stok Then

                        UruneUrunPromosyonuUygula(promasyon, urun2)

                        If promasyon.Adet <= 0 Then
                            kullanilmis.Add(urun2.Id)
                            Exit For
                        End If

                    End If
                Next urun2
            Next
        End If

        ' Total promotions run only after product promotions.
        If _hasPromosyonToplam AndAlso Carii.ToplamaUrunPromosyonundanYararlanir Then
            Dim ToplamPromosyonlari As List(Of ToplamPromasyonu) = UtilPromosyon.GetToplamPromosyonlari(Id)
            If IsNothing(ToplamPromosyonlari) Then Exit Sub
            For Each promasyon As ToplamPromasyonu In ToplamPromosyonlari
                If promasyon.Adet = 0 Then Continue For
                For Each urun2 As Satir In urunlerPanel.Controls
                    ' Lines that already carry a discount from a product promotion are skipped.
                    If urun2.Promasyon <> 0 Then Continue For
                    If urun2.Barkod <> promasyon.HediyeUrunBarkodu Then Continue For
                    ' The inner loop does not stop at Adet = 0. Later matching lines get uygulanan
                    ' = 0, so their discount is set to zero.
                    ToplamUrunPromasyonunuUygula(promasyon, urun2)
                Next urun2
            Next
        End If
    End Sub

    ''' <summary>
    ''' Discounts at most Adet units of the line and lowers Adet by what was used. The two branches
    ''' cover every case, so uygulanan is always set.
    ''' </summary>
    Private Shared Sub ToplamUrunPromasyonunuUygula(ByVal promasyon As ToplamPromasyonu, ByRef urun As Satir)

        ' The promotion price is capped at this line's price only, so the discount is never
        ' negative and the next lines still get the promotion's own price.
        Dim promasyonFiyat As Decimal = If(promasyon.Fiyat > urun.Fiyat, urun.Fiyat, promasyon.Fiyat)


        Dim uygulanan As Decimal
        If promasyon.Adet <= urun.Miktar Then

            uygulanan = promasyon.Adet
            promasyon.Adet = 0
        ElseIf promasyon.Adet > urun.Miktar Then

            uygulanan = urun.Miktar
            promasyon.Adet -= urun.Miktar
        End If


        ' Example: price 10, promotion price 4, Adet 3, Miktar 2 gives uygulanan 2, Adet left at
        ' 1, and a discount of 20 − 8 = 12 before YuvarlaSatir.
        urun.Promasyon = Sabitler.YuvarlaSatir((uygulanan * urun.Fiyat) - (uygulanan * promasyonFiyat))
        urun.Degisti(False)
    End Sub

    Private Shared Sub UruneUrunPromosyonuUygula(ByVal promasyon As UrunPromosyonu, ByRef urun As Satir)
        ' A fixed promotional price is capped at this line's price only, so the discount is never
        ' negative and the next lines still get the promotion's own price.
        Dim promasyonFiyat As Decimal = If(promasyon.Fiyat > urun.Fiyat, urun.Fiyat, promasyon.Fiyat)
        ' With IndirimMi, Fiyat is a percentage that replaces the capped price. For example, price
        ' 50 and Fiyat 20 give 50 − 10 = 40.
        If promasyon.IndirimMi Then promasyonFiyat = Sabitler.YuvarlaSatir(urun.Fiyat - ((urun.Fiyat / 100) * promasyon.Fiyat))

        Dim uygulanan As Decimal
        If promasyon.Adet <= urun.Miktar Then

            uygulanan = promasyon.Adet
            promasyon.Adet = 0
        ElseIf promasyon.Adet > urun.Miktar Then

            uygulanan = urun.Miktar
            promasyon.Adet -= urun.Miktar
        End If


        ' Example: price 40 → 40 with Miktar 3 and Adet 5 uses 3 units, leaves Adet 2, and
        ' discounts 3 × 10 = 30 at promotion price 30.
        urun.Promasyon = Sabitler.YuvarlaSatir((uygulanan * urun.Fiyat) - (uygulanan * promasyonFiyat))
        urun.Degisti(False)
    End Sub

    ''' <summary>
    ''' Only lines with a positive discount are reset and refreshed through Degisti(False).
    ''' </summary>
    Private Sub RomovePromosyon()
        For Each urun As Satir In urunlerPanel.Controls
            If urun.Promasyon <= 0D Then Continue For
            urun.RemovePromosyon()
            urun.Degisti(False)
        Next
    End Sub

    ''' <summary>
    ''' Hands the two flags that AddPromosyon reads afterwards to UtilPromosyon.HasPromosyon.
    ''' </summary>
    Private Sub HasPromosyon()
        Call UtilPromosyon.HasPromosyon(_hasPromosyonUrun, _hasPromosyonToplam)
    End Sub

#End Region
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Dispose runs even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
