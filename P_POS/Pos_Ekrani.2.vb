Imports DevExpress.XtraEditors
Imports Entegrasyon

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "İkinci Ekran Entegrasyonu"

    ''' <summary>
    ''' Refreshes the row in place when it passes the barcode test; otherwise it only checks that
    ''' the row exists. Either way, a line with no row gets a new one, and the second screen is then
    ''' repositioned.
    ''' </summary>
    Public Sub XIkinciEkraniYenile(anaEkranSatiri As Satir)
        If Screen.AllScreens.Count > 1 AndAlso Not _bulDanGeldi AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            Dim bulundu As Boolean
            If anaEkranSatiri.Barkod.ExNotEmpty AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(anaEkranSatiri.Barkod) Then
                For Each control As Control In IkinciEkranFrm.URUNLER.Controls
                    ' Clng_ falls back to 0, so a control with no usable Tag only matches a line
                    ' whose Id is 0.
                    If Sabitler.Clng_(control.Tag, 0L) = anaEkranSatiri.Id Then
                        Dim urun = TryCast(control, IkinciEkranSatir)
                        bulundu = True
                        urun.TahsilEdildi = anaEkranSatiri.TahsilEdildi
                        urun.Txt.Text = anaEkranSatiri.GetTextTxt
                        urun.Rkm.Text = anaEkranSatiri.GetTextRakam
                        urun.TahsilattanSiralandi = anaEkranSatiri.TahsilattanSiralandi
                        ' Height is recomputed from the two text controls so the row fits its new
                        ' text.
                        control.Height = urun.Rkm.Height + urun.Txt.Height
                        IkinciEkranFrm.ActivSatirResmiErtele(urun.Stok)
                        Exit For
                    End If
                Next
            Else
                ' A line without a barcode, or one that fails ExGarsoniyeUrunuDegil, keeps its
                ' existing row unchanged; only a missing row is added.
                For Each control As Control In IkinciEkranFrm.URUNLER.Controls
                    If Sabitler.Clng_(control.Tag, 0L) = anaEkranSatiri.Id Then
                        bulundu = True
                        Exit For
                    End If
                Next
            End If
            If Not bulundu Then XIkinciEkranaYeniUrunEkle(anaEkranSatiri)

            IkinciEkranFrm.IkincilEkranKonumlan()
        End If
    End Sub

    ''' <summary>
    ''' Builds a row mirroring the line without adding it to the panel, so
    ''' XIkinciEkranaTumUrunleriEkle can add every row in one AddRange.
    ''' </summary>
    Private Function IkinciEkranUrunuVer(anaEkranSatiri As Satir) As IkinciEkranSatir
        Dim urun As New IkinciEkranSatir(anaEkranSatiri.Stok)
        urun.Tag = anaEkranSatiri.Id
        urun.TahsilEdildi = anaEkranSatiri.TahsilEdildi
        With urun
            .Txt.Text = anaEkranSatiri.GetTextTxt
            .Rkm.Text = anaEkranSatiri.GetTextRakam
            .Barkod = anaEkranSatiri.Barkod
            .Height = .Rkm.Height + .Txt.Height
        End With
        Return urun
    End Function

    Private Sub XIkinciEkranaYeniUrunEkle(anaEkranSatiri As Satir)
        Dim urun As New IkinciEkranSatir(anaEkranSatiri.Stok)
        urun.Tag = anaEkranSatiri.Id
        urun.TahsilEdildi = anaEkranSatiri.TahsilEdildi
        With urun
            .Txt.Text = anaEkranSatiri.GetTextTxt
            .Rkm.Text = anaEkranSatiri.GetTextRakam
            .Barkod = anaEkranSatiri.Barkod
            .Height = .Rkm.Height + .Txt.Height
        End With
        IkinciEkranFrm.URUNLER.Controls.Add(urun)
    End Sub

    ''' <summary>
    ''' Clears the second screen and rebuilds it in the same order as urunlerPanel. The Finally
    ''' block resumes layout and ends the batch even if building a row throws, so the second screen
    ''' is never left in batch mode.
    ''' </summary>
    Private Sub XIkinciEkranaTumUrunleriEkle()
        If Screen.AllScreens.Count > 1 AndAlso Not _bulDanGeldi AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            IkinciEkranFrm.TopluIslemBasla()
            IkinciEkranFrm.URUNLER.SuspendLayout()
            Try
                IkinciEkranFrm.UrunlerIptal()
                Dim tumu As New List(Of Control)
                ' Every control in urunlerPanel is cast to Satir, so the panel must hold only
                ' Satir controls.
                For Each control As Satir In urunlerPanel.Controls
                    tumu.Add(IkinciEkranUrunuVer(control))
                Next
                IkinciEkranFrm.URUNLER.Controls.AddRange(tumu.ToArray)
            Finally
                IkinciEkranFrm.URUNLER.ResumeLayout(False)
                IkinciEkranFrm.TopluIslemBitir()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Undoes XIkinciEkranSatirinaEventEkle. Like that method it ignores _bulDanGeldi, so every
    ''' attached handler can be removed.
    ''' </summary>
    Private Sub XIkinciEkranUrunDispose(urun As Satir)
        If Screen.AllScreens.Count > 1 AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            IkinciEkranFrm.UrunIptal(urun.Id)
            RemoveHandler urun.TextChangedEvent, AddressOf SatirTextChangedEvent
        End If
    End Sub

    Private Shared Sub XIkinciEkrandanUrunleriTemizle()
        If Screen.AllScreens.Count > 1 AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            IkinciEkranFrm.UrunlerIptal()
        End If
    End Sub

    ''' <summary>
    ''' Runs for a control added to the main panel and routes it through XIkinciEkraniYenile, which
    ''' updates or adds its row.
    ''' </summary>
    Private Sub XIkinciEkranaUrunEkle(e As ControlEventArgs)
        If _ikinciEkranKurulacak Then Exit Sub
        If Screen.AllScreens.Count > 1 AndAlso Not _bulDanGeldi AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            Dim urun As Satir = TryCast(e.Control, Satir)
            XIkinciEkraniYenile(urun)
        End If
    End Sub

    Private Sub XIkinciEkranaSonSatiriGonder()
        If Screen.AllScreens.Count > 1 AndAlso Not _bulDanGeldi AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            IkinciEkranFrm.SON_SATIR.Text = SON_SATIR.Text
        End If
    End Sub

    Private Sub XTahsilEdilenleriAltaAlIkinciEkran()
        If Screen.AllScreens.Count > 1 AndAlso Not _bulDanGeldi AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            IkinciEkranFrm.TahsilEdilenleriAltaAl()
        End If
    End Sub

    ''' <summary>
    ''' Any exception here is swallowed, so a failure partway leaves the remaining labels as they
    ''' were. The row copy needs both panels to have at least two row styles.
    ''' </summary>
    Private Sub XIkinciEkranaAltToplamlariGonder()
        If Screen.AllScreens.Count > 1 AndAlso Not _bulDanGeldi AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            Try
                IkinciEkranFrm.ISKONTO_ONCESI_TOPLAM.Text = LabelIskontoOncesiToplam.Text
                IkinciEkranFrm.YAPILAN_ISKONTO.Text = LabelYapilanIskonto.Text
                IkinciEkranFrm.TOPLAM.Text = LabelToplam.Text
                IkinciEkranFrm.KALAN.Text = LabelKalan.Text
                IkinciEkranFrm.KALAN.ForeColor = LabelKalan.ForeColor
                IkinciEkranFrm.bilgi.Text = LabelBilgi.Text
                IkinciEkranFrm.TOPLAMLAR_PANEL.RowStyles(1).Height = TOPLAMLAR_PANEL.RowStyles(1).Height

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' The handler is attached without checking _bulDanGeldi, which keeps it paired with the
    ''' removal in XIkinciEkranUrunDispose.
    ''' </summary>
    Private Sub XIkinciEkranSatirinaEventEkle(urun As Satir)
        If Screen.AllScreens.Count > 1 AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            AddHandler urun.TextChangedEvent, AddressOf SatirTextChangedEvent
        End If
    End Sub

    ''' <summary>
    ''' Resets the second screen to an empty sale: the rows are removed, the total shows "0.00" and
    ''' the other labels are blanked.
    ''' </summary>
    Private Sub XIkinciEkranAltToplamlariBosalt()
        If Screen.AllScreens.Count > 1 AndAlso Not _bulDanGeldi AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            IkinciEkranFrm.UrunlerIptal()
            IkinciEkranFrm.ISKONTO_ONCESI_TOPLAM.Text = String.Empty
            IkinciEkranFrm.YAPILAN_ISKONTO.Text = String.Empty
            IkinciEkranFrm.TOPLAM.Text = "0.00".ToString
            IkinciEkranFrm.KALAN.Text = String.Empty
            IkinciEkranFrm.bilgi.Text = String.Empty
            IkinciEkranFrm.SON_SATIR.Text = String.Empty
        End If
    End Sub

#End Region

#Region "Promsyon Işlemleri"

    ''' <summary>
    ''' Returns early for a temporary expense document or a printed check. If the customer qualifies
    ''' for neither kind of promotion, or the sale Id has an integration, it only strips the
    ''' existing discounts. Otherwise it refreshes the promotion flags, strips all discounts and
    ''' reapplies them.
    ''' </summary>
    Private Sub AddPromosyon()
        If _geciciBelgeTipiGiderPusulasimi Then Exit Sub
        If KontrolAdisyonYazdirildi(Nothing) Then Exit Sub
        If Carii.ToplamaUrunPromosyonundanYararlanir OrElse Carii.UruneUrunPromasyonundanYararlanir Then
            If UtilPromosyon.HasEntagrasyon(Id) Then
                RomovePromosyon()
                Exit Sub
            Else
                HasPromosyon()
            End If
        Else
            RomovePromosyon()
            Exit Sub
        End If
        RomovePromosyon()
        If _hasPromosyonUrun AndAlso Carii.UruneUrunPromasyonundanYararlanir Then
            ' Each product promotion uses up its Adet across lines whose Saat falls inside its
            ' valid dates. A line is matched by the gift barcode when one is set, otherwise by
            ' Stok.
            Dim urunPromasyonlari = UtilPromosyon.GetUrunPromosyonlari(Id)
            If Not IsNothing(urunPromasyonlari) Then
                Dim urunler As New List(Of Long)
                For Each uPromasyon In urunPromasyonlari
                    If uPromasyon.Adet <= 0 Then Continue For
                    For Each urun As Satir In urunlerPanel.Controls
                        ' urunler holds the lines at which a promotion ran out, and later
                        ' promotions skip those lines.
                        If urunler.Contains(urun.Id) Then Continue For
                        If urun.Saat >= uPromasyon.BaslangicTarihi AndAlso urun.Saat <= uPromasyon.BitisTarihi Then
                            If uPromasyon.HediyeUrunBarkodu.ExNotEmpty Then
                                If urun.Barkod = uPromasyon.HediyeUrunBarkodu Then
                                    UruneUrunPromosyonuUygula(uPromasyon, urun)
                                    If uPromasyon.Adet <= 0 Then
                                        urunler.Add(urun.Id)
                                        Exit For
                                    End If
                                End If
                            Else
                                If urun.Stok = uPromasyon.Stok Then
                                    UruneUrunPromosyonuUygula(uPromasyon, urun)
                                    If uPromasyon.Adet <= 0 Then
                                        urunler.Add(urun.Id)
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        End If
        ' A sale-total promotion applies only to lines with no discount yet whose barcode equals
        ' the promotion's gift barcode.
        If _hasPromosyonToplam AndAlso Carii.ToplamaUrunPromosyonundanYararlanir Then
            Dim toplamPromosyonlari = UtilPromosyon.GetToplamPromosyonlari(Id)
            If Not IsNothing(toplamPromosyonlari) Then
                For Each toplamPromasyon In toplamPromosyonlari
                    If toplamPromasyon.Adet = 0 Then Continue For
                    For Each urun As Satir In urunlerPanel.Controls
                        If urun.Promasyon = 0 Then
                            If urun.Barkod = toplamPromasyon.HediyeUrunBarkodu Then
                                ToplamUrunPromasyonunuUygula(toplamPromasyon, urun)
                            End If
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adet is spread over lines until it reaches 0. For example, with Adet 3, Miktar 2, a line
    ''' price of 10 and a promotion price of 0: adet is 2, Adet becomes 1 and Promasyon is 20. The
    ''' ElseIf covers every other case, so adet is always assigned.
    ''' </summary>
    Private Shared Sub ToplamUrunPromasyonunuUygula(promasyon As ToplamPromasyonu, ByRef urun As Satir)
        ' Capped at this line's price only: the next lines still get the promotion's own price.
        Dim fiyat = promasyon.Fiyat
        If fiyat > urun.Fiyat Then
            fiyat = urun.Fiyat
        End If
        Dim adet As Decimal
        If promasyon.Adet <= urun.Miktar Then
            adet = promasyon.Adet
            promasyon.Adet = 0
        ElseIf promasyon.Adet > urun.Miktar Then
            adet = urun.Miktar
            promasyon.Adet -= urun.Miktar
        End If
        urun.Promasyon = Sabitler.YuvarlaSatir(adet * urun.Fiyat - adet * fiyat)
        urun.Degisti(False)
    End Sub

    ''' <summary>
    ''' When IndirimMi is set, Fiyat is a percentage. For example, a line price of 50 at 20 gives 50
    ''' - 10 = 40, so one unit yields a Promasyon of 10. Otherwise Fiyat is the promotion unit
    ''' price, and quantity is used up as in ToplamUrunPromasyonunuUygula.
    ''' </summary>
    Private Shared Sub UruneUrunPromosyonuUygula(promasyon As UrunPromosyonu, ByRef urun As Satir)
        ' A fixed-price promotion is capped at this line's unit price only, so the discount cannot
        ' go negative and the next lines still get the promotion's own price. For example, a
        ' promotion price of 12 on a line priced 10 becomes 10 and gives a discount of 0.
        Dim fiyat = If(promasyon.Fiyat > urun.Fiyat, urun.Fiyat, promasyon.Fiyat)
        If promasyon.IndirimMi Then
            fiyat = Sabitler.YuvarlaSatir(urun.Fiyat - (urun.Fiyat / 100 * promasyon.Fiyat))
        End If
        Dim adet As Decimal
        If promasyon.Adet <= urun.Miktar Then
            adet = promasyon.Adet
            promasyon.Adet = 0
        ElseIf promasyon.Adet > urun.Miktar Then
            adet = urun.Miktar
            promasyon.Adet -= urun.Miktar
        End If
        urun.Promasyon = Sabitler.YuvarlaSatir(adet * urun.Fiyat - adet * fiyat)
        urun.Degisti(False)
    End Sub

    ''' <summary>
    ''' Only lines with a positive discount are reset and marked changed. Degisti(False) is called
    ''' after each reset.
    ''' </summary>
    Private Sub RomovePromosyon()
        For Each urun As Satir In urunlerPanel.Controls
            If urun.Promasyon > 0 Then
                urun.RemovePromosyon()
                urun.Degisti(False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refreshes both promotion flags before AddPromosyon reads them.
    ''' </summary>
    Private Sub HasPromosyon()
        UtilPromosyon.HasPromosyon(_hasPromosyonUrun, _hasPromosyonToplam)
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer components are released only on an explicit dispose. The base class dispose
            ' still runs in Finally.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
