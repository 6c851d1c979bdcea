' Implements part of the point-of-sale form: arrow-key row selection, finishing a paid receipt,
' turning a ticket into an expense voucher, design-mode printing from a context menu, parking and
' taking back waiting tickets, copying lines from a central package order or a past order, and
' importing scale CSV lines. Ticket lines are Satir controls in urunlerPanel. Most paths change
' those rows, call AltToplamAlGoster to recompute the totals shown in LabelKalan, and persist with
' Kaydet. The field _downTusuIleKimSecilmis holds the arrow-selected row index, with -1 meaning
' none. Bulk loads set _bulDanGeldi while rows are built, and the central and repeat loads also
' switch _urunlerAdd off until a Finally block restores it.
Imports System.IO
Imports CashRegister.Pelnovan507
Imports CoreAudio
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports System.Text
Imports P_POS.DigerBakiyeTopla
Imports EntegrasyonDto
Imports System.Deployment.Application
Imports YemekSepetiDto
Imports System.Data.SqlClient
Imports DeliveryHero
Imports Extensions
Imports Trendyol

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "Degiskenler"

    'aşağı yukarı tuşuna basılarak seçim yapmak için spin tuşuna basıca seçiliyi buraya atıyor

    'rm60 hatalı barkodlı tartımlı ürünler insert edilen excel dosyalar varsa fiş kapanınca silinecek bilgii burada

#End Region

#Region "Uruleri Asagı Yukarı Sec"
    ''' <summary>
    ''' Moves the arrow-key selection one row down (asagi True) or up. The loop deselects the
    ''' current row, then selects its neighbour and stores that row's index. Example with 3 rows
    ''' going down from index 1: i=0 matches nothing, i=1 is deselected and is not last, i=2 equals
    ''' 1+1 so it is selected and the index becomes 2. Rows already collected are not highlighted,
    ''' but the index still lands on them.
    ''' </summary>
    Private Sub Urun_Secim_Asagi(ByVal asagi As Boolean)

        If urunlerPanel.Controls.Count > 0 Then

            ' Index of the last row; the downward walk wraps to "none" past it.
            Dim sonExcelIndex As Integer = urunlerPanel.Controls.Count - 1
            Dim u As Satir
            If asagi Then

                For i As Integer = 0 To sonExcelIndex

                    u = TryCast(urunlerPanel.Controls(i), Satir)
                    If _downTusuIleKimSecilmis = -1 Then

                        If Not u.TahsilEdildi Then _
                    u.Secilimi = True

                        ' From no selection, moving down always starts at the first row.
                        _downTusuIleKimSecilmis = 0

                        SeciliUrunYokMenuyuDuzenle(u)

                        Exit Sub

                    ElseIf _downTusuIleKimSecilmis = i Then
                        u.Secilimi = False

                        ' Leaving the last row clears the selection instead of wrapping to the
                        ' first row.
                        If i = sonExcelIndex Then
                            _downTusuIleKimSecilmis = -1
                            SeciliUrunYokMenuyuDuzenle(Nothing)
                            Exit Sub
                        End If

                    ElseIf _downTusuIleKimSecilmis + 1 = i Then
                        If Not u.TahsilEdildi Then _
                             u.Secilimi = True

                        _downTusuIleKimSecilmis = i

                        SeciliUrunYokMenuyuDuzenle(u)
                        Exit Sub
                    End If
                Next
            Else

                ' The upward walk runs from the end so that the row before the current one is met
                ' after the current one has been deselected.
                For i As Integer = sonExcelIndex To 0 Step -1

                    u = TryCast(urunlerPanel.Controls(i), Satir)

                    If _downTusuIleKimSecilmis = -1 Then

                        If Not u.TahsilEdildi Then _
                    u.Secilimi = True

                        ' From no selection, moving up starts at the last row, because the first
                        ' iteration has i = sonExcelIndex.
                        _downTusuIleKimSecilmis = i
                        SeciliUrunYokMenuyuDuzenle(u)
                        Exit Sub

                    ElseIf _downTusuIleKimSecilmis = i Then

                        u.Secilimi = False
                        If i = 0 Then
                            _downTusuIleKimSecilmis = -1
                            SeciliUrunYokMenuyuDuzenle(Nothing)
                            Exit Sub
                        End If
                    ElseIf _downTusuIleKimSecilmis - 1 = i Then
                        If Not u.TahsilEdildi Then _
                             u.Secilimi = True

                        _downTusuIleKimSecilmis = i
                        SeciliUrunYokMenuyuDuzenle(u)
                        Exit Sub
                    End If
                Next
            End If
        Else
            ' An empty panel resets the stored index, so the next key press starts fresh.
            _downTusuIleKimSecilmis = -1
        End If

        ' Reached for an empty panel or when the loop finds no index to act on, so the menus are
        ' reset as if nothing were selected.
        SeciliUrunYokMenuyuDuzenle(Nothing)
    End Sub
#End Region

    ''' <summary>
    ''' When the panel reports no selected row, the left button panel is reset. Otherwise the given
    ''' row is scrolled into view and AltUstOrta runs. Passing Nothing while a selection exists
    ''' changes nothing.
    ''' </summary>
    Private Sub SeciliUrunYokMenuyuDuzenle(urun As Satir)
        If Not urunlerPanel.SecilenVarmi Then

            SolButonPaneliniDuzenle(1, 0)

        Else
            If Not IsNothing(urun) Then
                UrunuGorunurYap(urun)
                AltUstOrta()
            End If
        End If
    End Sub

#Region "Fişi ödeme ile bitirirken"

    ''' <summary>
    ''' Returns False only when saving fails. With more than 0.02 still due, the selected rows are
    ''' marked as collected and the function returns True without saving, so partial payments keep
    ''' the ticket open. Example: 0.01 left closes and prints the document; 0.05 left leaves it
    ''' open.
    ''' </summary>
    Public Function YazarKasaBelgesiniBitir(belgeBilgi As BelgeTipi, Optional departmanSatisimi As Boolean = False, Optional financialDocument As FinancialDocument = Nothing) As Boolean

        ' The voucher conversion runs first so the rows are already returns when they are marked
        ' and totalled.
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            GiderPusulasiIslem()
            AltToplamAlGoster(False, False, 1, False)
        End If

        ' Only selected rows are marked as collected. With nothing selected, no row changes here.
        If urunlerPanel.SeciliUrunSayisi > 0 Then

            For Each sat As Satir In urunlerPanel.Controls
                If sat.Secilimi Then
                    sat.TahsilEdildi = True
                    sat.Degisti(False)
                    sat.Secilimi = False
                End If
            Next

        End If
        ' Totals are recomputed after marking, so LabelKalan reflects the payment just applied.
        AltToplamAlGoster(False, False, 1, False)

        ' The 0.02 tolerance lets rounding leftovers count as fully paid.
        If CDbl(LabelKalan.NumericValue) <= 0.02 Then

            ' Only named customers take part. An expense voucher has already taken its points back
            ' in GiderPusulasiIslem; any other document calls KaydetPuan with 1.
            If Carii.Id <> Sabitler.VarsayilanCari AndAlso belgeBilgi.Tipi <> BelgeTipi.Tip.GIDER_PUSULASI Then
                KaydetPuan(1D)
            End If
            ' Flags the document as a cash-register receipt before Kaydet stores it.
            belgeBilgi.YazarKasa = True

            If Kaydet(1, belgeBilgi, "KasaBelgesiniBitir", financialDocument) Then

                Dim mutfagaYaz As Boolean
                ' Kitchen output at the end happens only when departmental receipts go to an
                ' external printer and the caller says this is a departmental sale.
                If Sabitler.DepFisleriniHariciYaziciyaYaz Then
                    If departmanSatisimi Then mutfagaYaz = True
                End If

                YazFisBitiminde(belgeBilgi, True, mutfagaYaz)

                ' With this permission the rows are cleared and the form closes after a fresh
                ' ticket is started; otherwise the form stays open on the fresh ticket.
                If Sabitler.Yetki.TahsilattaMasayiKapat Then
                    UrunleriTemizle()
                    Yeni(Nothing, 0L, 0L, -1, "", "")
                    Close()
                Else
                    Yeni(Nothing, 0L, 0L, -1, "", "")
                End If
            Else
                ' On save failure the rows stay marked as collected and the ticket stays open.
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                YazarKasaBelgesiniBitir = False
                Exit Function
            End If
        End If

        YazarKasaBelgesiniBitir = True
    End Function

#End Region

    ''' <summary>
    ''' Id of the document already converted to an expense voucher; -1 means none yet.
    ''' </summary>
    Private _giderPusulasiId As Long = -1

    ''' <summary>
    ''' Turns the ticket into an expense voucher. Every row whose IslemDurumu is not 1 becomes a
    ''' return, and each payment's discount changes sign. A second run would flip the discounts
    ''' back, so it runs once per saved document.
    ''' </summary>
    Private Sub GiderPusulasiIslem()

        ' The guard only holds for a saved document (Id > 0); for an unsaved one each call
        ' converts again.
        If Id > 0 AndAlso _giderPusulasiId = Id Then Exit Sub
        _giderPusulasiId = Id

        If Carii.Id <> Sabitler.VarsayilanCari Then KaydetPuan(-1D)

        For Each Sat As Satir In urunlerPanel.Controls
            ' Rows with IslemDurumu 1 are left as they are.
            If Sat.IslemDurumu <> 1 Then
                Sat.Iade()
                Sat.Degisti(False)
            End If

        Next

        For Each o As Tahsilat In Toplamlar.Tahsilatlar
            o.Indirim = o.Indirim * -1
        Next

    End Sub
#Region "Dizayn Basınca"
    ''' <summary>
    ''' The name of the control the context menu was opened from picks the layout. Most branches
    ''' first save with Kaydet, tagging the source, so the designer works on the stored ticket. Each
    ''' print call is made in design mode (True).
    ''' </summary>
    Private Sub DizaynClick(sender As Object, e As EventArgs) Handles DIZAYN.Click


        Select Case sender.owner.SourceControl.name.ToString

            Case "ADISYON"

                Kaydet(0, Nothing, NameOf(DizaynClick) & " ADISYON", Nothing)

                ' With no table (GetId 0) the fourth argument is True, otherwise False; the fiscal
                ' layout below uses the same split.
                If _masa.GetId = 0 Then
                    Sabitler.PrintFastReport.AdisyonYaz(Id, _masa.GetId, True, True, False, 0L, 0)
                Else
                    Sabitler.PrintFastReport.AdisyonYaz(Id, _masa.GetId, True, False, False, 0L, 0)
                End If

            Case "MALI_ADISYON"
                Kaydet(0, Nothing, NameOf(DizaynClick) & " MALI_ADISYON", Nothing)

                If _masa.GetId = 0 Then
                    Sabitler.PrintFastReport.AdisyonYazMali(Id, _masa.GetId, True, True)
                Else
                    Sabitler.PrintFastReport.AdisyonYazMali(Id, _masa.GetId, True, False)
                End If

            Case "MUTFAK"
                Kaydet(0, Nothing, NameOf(DizaynClick) & " MUTFAK", Nothing)
                Sabitler.PrintFastReport.MutfagaYaz(Id, True, 0)
                Exit Sub

            Case "MUTFAK_NOT"
                MutfagaNotYaz(True)

            Case "FK_MUTFAK"
                ' With MarsVar set the kitchen reprint runs without saving first.
                If Not Sabitler.MarsVar Then
                    Kaydet(0, Nothing, NameOf(DizaynClick) & " FK_MUTFAK", Nothing)
                    YazMutfagaTekrar(True)
                Else
                    YazMutfagaMarsVar(True)
                End If

            Case "FK_ADISYON"
                Kaydet(0, Nothing, NameOf(DizaynClick) & " FK_ADISYON", Nothing)
                YazAdisyonSecilenler(True)

            ' Label and kitchen-note design skip the save step.
            Case "ETIKET"
                YazEtiket(True)

            Case "FIS_IPTAL"

                ' Needs rows and a table that KontrolMasaKapandi does not report as closed. The
                ' ticket cancellation print depends on IptalAdisyonu; the kitchen cancellation
                ' always prints.
                If urunlerPanel.Controls.Count > 0 AndAlso Not KontrolMasaKapandi() Then
                    If Sabitler.IptalAdisyonu Then _
                           Sabitler.PrintFastReport.AdisyonYazIptal(Id, _masa.GetId(), True)

                    Sabitler.PrintFastReport.MutfagaYazIptalMasa(Id, True, "")
                End If

            ' Any other source control saves and opens the change-receipt design.
            Case Else
                Kaydet(0, Nothing, NameOf(DizaynClick), Nothing)
                YazDegisimFisi(True)

        End Select


    End Sub
#End Region

#Region "Satiri Sec- texti degis"
    ''' <summary>
    ''' Handles two kinds of row. A labelless weighed row (Tag "T", a 7-character barcode whose
    ''' first two characters are in TeraziTartimBayragi) opens the scale form to re-enter the
    ''' weight, if the user may change weights. A time-billed row whose timer still runs asks
    ''' whether to stop it.
    ''' </summary>
    Private Sub SatirMouseCaptureChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim Satir As Satir = TryCast(sender, Satir)

        If Not Satir.PostaTutarSuredenHesaplanir AndAlso Sabitler.Yetki.TartimDegeriDegistirme Then
            If Satir.Tag.ToString = "T" AndAlso Satir.Barkod.Length = 7 AndAlso Sabitler.TeraziTartimBayragi.Contains(Satir.Barkod.Substring(0, 2)) Then
                'labelsiz kalem durumu

                Using fm = New TeraziTartimFormu
                    If IsNumeric(LabelKalan.Text) Then
                        ' Passes the rest of the ticket without this row. Example: 50 remaining
                        ' and a 12 row give 38.
                        fm.FisTutar = LabelKalan.NumericValue - Satir.Tutar
                    End If
                    fm.txtKapSayisi.Text = Satir.Kab.ToString
                    fm.Barkod = Satir.Barkod
                    fm.Carii = Carii
                    fm.ShowDialog()

                    ' A blank or unreadable weight becomes 0 and leaves the quantity unchanged.
                    Dim Agirlk = Sabitler.CDec_(Sabitler.TeraziUcHane(fm.txtAgirlik.Text), 0)
                    If Agirlk > 0 Then
                        ' The quantity is zeroed first, so Artir replaces the weight instead of
                        ' adding to it.
                        Satir.Miktar = 0D
                        Satir.Artir(Agirlk, 0)
                    End If
                End Using

                ' The row is refreshed and totals recomputed even when the dialog was cancelled.
                Satir.Degisti(False)
                Aranan.Text = String.Empty
                AltToplamAlGoster(True, True, 1, True)
                Exit Sub

            End If

        ElseIf Not Satir.SureDurdur AndAlso Satir.PostaTutarSuredenHesaplanir Then
            If Sabitler.SorSoru("URUNDE_SURE_DURDURULACAK", Satir.Ad, "", False, False, True, "EVET", "HAYIR", 0) Then
                Satir.SureDurdur = True
                Satir.Secilimi = False
                Satir.Degisti(False)
            End If
        End If


    End Sub


    ''' <summary>
    ''' Passes the changed row to the second-screen refresh.
    ''' </summary>
    Private Sub SatirTextChangedEvent(sender As Object, e As EventArgs)
        XIkinciEkraniYenile(TryCast(sender, Satir))
    End Sub
#End Region

#Region "Masada Ürün Varken Egerki Bekleyendekini Cagirdiysan"

    ''' <summary>
    ''' With an empty panel the waiting ticket becomes the current one through Bul and its date is
    ''' refreshed. Otherwise its lines are merged into the current ticket, subject to permission and
    ''' an optional question, and saved. Each step runs only if the previous one returned True; any
    ''' failure returns False.
    ''' </summary>
    Public Function BekleyenAl(posgecici As Long) As Boolean
        If urunlerPanel.Controls.Count = 0 Then
            If HasBekleyen(posgecici) Then
                If BekleyenlerdenSil(posgecici) Then
                    If Bul(posgecici) Then

                        masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = True
                        'bekleyenden al yapıldıgında bunu dısarı posgecı acı sının secıldıgı gunceller
                        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET TARIH=GETDATE() WHERE ID=" & posgecici, True)

                        BekleyenButonRenk()
                        BarkodTemizle(True)
                        Return True
                    End If
                End If
            End If
        Else
            ' If merging is forbidden, a restricted message is shown and nothing changes.
            If Not Sabitler.BekleyenleriBirlestirYapilmaz Then
                ' The confirmation is asked only when BekleyenleriBirlestirmeSorusu is set.
                If Not Sabitler.BekleyenleriBirlestirmeSorusu OrElse Sabitler.SorSoru("FISLERI_BITSSTRIMEK_ISTIYORMUSUNUZ", "DIKKAT", "", False, True, True, "EVET", "HAYIR", 0) Then
                    If HasBekleyen(posgecici) Then
                        If BekleyenlerdenSil(posgecici) Then
                            ' BekleyendenAlFisIcerigi repeats the delete before copying, so the
                            ' merge goes on only if that second SaveRow also returns True.
                            If BekleyendenAlFisIcerigi(posgecici) Then

                                BekleyenButonRenk()
                                BarkodTemizle(True)
                                Kaydet(0, Nothing, NameOf(BekleyenAl), Nothing)
                                Return True
                            End If
                        End If
                    End If
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BEKLEYENLERI_BIRLESTIRME_YETKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If

        Return False

    End Function


    ''' <summary>
    ''' Removes the waiting-list entry and returns SaveRow's result.
    ''' </summary>
    Private Function BekleyenlerdenSil(posgecici As Long) As Boolean
        Return Sabitler.DblLocal.SaveRow("DELETE FROM POS_BEKLEYENLER WHERE POS_GECICI=" & posgecici, True)
    End Function

    ''' <summary>
    ''' True when the ticket is on the waiting list.
    ''' </summary>
    Private Function HasBekleyen(posgecici As Long) As Boolean
        Return Sabitler.DblLocal.HasResult("SELECT POS_GECICI FROM POS_BEKLEYENLER WHERE POS_GECICI=" & posgecici).Value
    End Function

    ''' <summary>
    ''' Runs PosSatirMasaTasima with the source and current Id and keeps only returned lines now
    ''' carrying the current Id. The source is recorded in _birlestirilenMasalar and its payments
    ''' are carried over. Returns True only if at least one line was added. A source of 0 returns
    ''' False without recomputing totals.
    ''' </summary>
    Private Function FisIceriginiAl(posGecici As Long) As Boolean

        If posGecici <> 0 Then
            Dim poslar = DataDapper.GetList(Of PosSatir)("EXEC PosSatirMasaTasima @POS_GECICI=" & posGecici & ",@YENI_POS_GECICI=" & Id)

            If Not IsNothing(poslar) AndAlso poslar.Count > 0 Then

                If IsNothing(_birlestirilenMasalar) Then _
                         _birlestirilenMasalar = New List(Of Long)
                _birlestirilenMasalar.Add(posGecici)

                _bulDanGeldi = True
                Dim l As New List(Of Satir)

                urunlerPanel.SuspendLayout()

                For Each p As PosSatir In poslar
                    If p.PosGecici = Id Then

                        Dim u As New Satir
                        u.DatadanOkuSatir(p)

                        l.Add(u)
                        FisIceriginiAl = True

                    End If

                Next

                ' Rows are added in one AddRange inside Suspend/ResumeLayout, so the panel lays
                ' out once.
                urunlerPanel.Controls.AddRange(l.ToArray)
                urunlerPanel.ResumeLayout()

                _bulDanGeldi = False

                XIkinciEkranaTumUrunleriEkle()


                Toplamlar.SetTahsilatToData(posGecici)
            End If

            ' Totals are recomputed even when the procedure returned no lines.
            AltToplamAlGoster(True, True, 1, True)

        End If

    End Function

    ''' <summary>
    ''' Returns False for source 0 or when the delete fails, before copying anything.
    ''' </summary>
    Private Function BekleyendenAlFisIcerigi(posgecici As Long) As Boolean

        If posgecici = 0 OrElse Not BekleyenlerdenSil(posgecici) Then
            Return False
        End If

        Return FisIceriginiAl(posgecici)

    End Function

    ''' <summary>
    ''' Parks the current ticket. Only a saved ticket (Id &gt; 0) is saved, put on POS_BEKLEYENLER
    ''' with its remaining amount and note, and replaced by a fresh one. The button colour and
    ''' optional exit check run either way.
    ''' </summary>
    Private Sub BekleyeneEkle()

        If Id > 0 Then

            Sabitler.KaydetPosYetkiIslemleri(Id, GetMasaId(), False, "Bekletme", Sabitler.Kullanici, "", "")

            If Sabitler.Yetki.PosBekletteYazdirmaSorusu Then
                masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = True
                MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

                Using frm As New SorMesajciFrm
                    frm.MesajMetni = "FIS_YAZDIRMAK_ISTERMISINIZ"
                    frm.NotGirilirmi = True

                    If Carii.Id <> Sabitler.VarsayilanCari Then
                        frm.TxtNotu.Text = Carii.Ad
                    End If

                    BelgeNotuGuncelle()

                    Dim notu As String = Sabitler.DblLocal.GetString("EXEC POS_NOTLARI_ADSIZ @POS_GECICI=" & Id)

                    ' The customer name already placed in the box is removed from the stored note
                    ' so it is not shown twice. Example: name "A" and note "A door" append "
                    ' door".
                    If notu.ExNotEmpty AndAlso Carii.Ad.ExNotEmpty Then
                        frm.TxtNotu.Text += notu.Replace(Carii.Ad, "")

                    ElseIf notu.ExNotEmpty Then
                        frm.TxtNotu.Text += notu
                    End If

                    frm.ShowDialog()

                    Dim yeniNot As New Notlar()
                    ' The old document note is deleted before the edited text is saved, leaving
                    ' one note.
                    Notlar.Delete(Id, Notlar.Tip.BELGE_NOTU)
                    yeniNot.NewSave(Id, frm.TxtNotu.Text, Notlar.Tip.BELGE_NOTU)
                    BelgeNotuGuncelle()

                    ' The ticket is saved whatever the dialog result; it prints only on OK.
                    Kaydet(0, Nothing, "BekletFis", Nothing)

                    If frm.DialogResult = Windows.Forms.DialogResult.OK Then Sabitler.PrintFastReport.FisYaz(Id, False, Carii.Id, True, 0L)
                End Using
            Else
                If Sabitler.Yetki.BekletteSoruSormadanFizYaz Then
                    Kaydet(0, Nothing, "BekletFis", Nothing)
                    Sabitler.PrintFastReport.FisYaz(Id, False, Carii.Id, True, 0L)
                Else
                    Kaydet(0, Nothing, "BekletFis", Nothing)
                End If

            End If

            ' The amount passes through BolgeselSayi, and the note is cut to 250 characters,
            ' trimmed and has its quotes doubled for the SQL literal.
            Sabitler.DblLocal.SaveRow("INSERT INTO POS_BEKLEYENLER (POS_GECICI,PC_ID,TUTAR,NOTU) VALUES (" & Id & "," & Sabitler.PcId & "," & Sabitler.BolgeselSayi(LabelKalan.NumericValue.ToString) & ",'" & Mid(GetBelgeNotu, 1, 250).Trim.Replace("'", "''") & "')", True)

            Yeni(Nothing, 0L, 0L, -1, "", "")


        End If

        BekleyenBotunuRenkKotrolu()

        ' In restaurant mode with this permission, parking goes on to the exit routine.
        If Sabitler.IsRestorant AndAlso Sabitler.Yetki.MasaCikisindeSifreEkraniniAc Then
            CikisIslemi(True, False)
        End If

    End Sub

    Private Sub BekleyenButonRenk()
        BekleyenBotunuRenkKotrolu()

        ' A non-blank customer button text is written as the document note and the note display is
        ' refreshed.
        If Not String.IsNullOrWhiteSpace(CariSecBtn.Text) Then
            Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, CariSecBtn.Text)

            BelgeNotuGuncelle()
        End If


    End Sub
#End Region

#Region "Kişi Sayısı Gir"

    ''' <summary>
    ''' Asks for the head count only for a real table (GetId &gt; 0) in restaurant mode with the
    ''' count required.
    ''' </summary>
    Private Sub KisiSayisiSorMasaDegitsi()
        If _masa.GetId > 0 AndAlso (Sabitler.IsRestorant And Sabitler.PosKisisayisiZorunlu) Then
            KisiSayisiSor()
        End If
    End Sub

    ''' <summary>
    ''' Same check as above but only when the ticket has no rows yet, so reopening a table with
    ''' items does not ask again.
    ''' </summary>
    Private Sub KisiSayisiSorShown()
        If _masa.GetId > 0 AndAlso (Sabitler.IsRestorant And Sabitler.PosKisisayisiZorunlu) AndAlso urunlerPanel.Controls.Count = 0 Then
            KisiSayisiSor()
        End If

    End Sub

    ''' <summary>
    ''' OK stores the entered count; cancel closes the whole form. Totals are recomputed in both
    ''' cases.
    ''' </summary>
    Private Sub KisiSayisiSor()
        Using KisiSayisiFrm As New KisiSayisiFrm
            KisiSayisiFrm.ShowDialog()

            If KisiSayisiFrm.DialogResult = Windows.Forms.DialogResult.OK Then
                KISI_SAYISI.Text = KisiSayisiFrm.sayi.Text.Trim
            Else
                Close()
            End If
            AltToplamAlGoster(True, True, 1, True)
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Loads the central package order MerkezId from the server into a fresh ticket. The header
    ''' sets customer, address, discount, price list, head count, order type, status and integration
    ''' ids. The lines are copied after KaydetIlkSatir succeeds, and the central record is marked
    ''' POS_PAKET_DURUMU=2. Returns True only at the end of that path. Exceptions are not caught
    ''' here; the Finally block still restores _urunlerAdd.
    ''' </summary>
    Public Function MerkezdenPaketAl() As Boolean

        Try
            ' MerkezId is held across Yeni and written back, so the lookups below use the value
            ' set before the reset.
            Dim MerkezCalistimi As Long = MerkezId

            Yeni(Nothing, 0L, 0L, -1, "", "")

            MerkezId = MerkezCalistimi


            Dim masabul As PosMasabul = DataDapper.GetValueServer(Of PosMasabul)("POS_MASA_BUL @VARSAYILAN_CARI=" & Sabitler.VarsayilanCari & ",@ID=" & MerkezId & ",@MASA=0", False, 120, "SERVER")

            If Not IsNothing(masabul) Then
                Carii.Id = masabul.Cari
                CariDegisti()
                Carii.CariAdresId = masabul.CariAdres
                CariGeciciIndirimiUygulaOran(masabul.GeciciIskonto)

                ' A named customer's own price list applies; the default customer uses 0.
                If Carii.Id <> Sabitler.VarsayilanCari Then

                    GeciciFiyatId = Carii.StokFiyatId
                Else
                    GeciciFiyatId = 0
                End If


                KISI_SAYISI.Text = masabul.KisiSayisi.ToString


                PosSiparisTipi = 3
                _redSebebi = masabul.RedSebebi

                _posPaketDurumu = masabul.PosPaketDurumu

                _geciciGarsoniye = masabul.GeciciGarsoniye
                ENT_ID = masabul.EntId
                ENT_FIRMA_ID = masabul.EntFirmaId
                ' The "Not:" prefix is stripped before the text is stored as the document note.
                Dim MerkezNotu = masabul.Notu.Replace("Not:", "")

                If Sabitler.IsRestorant AndAlso KontrolAdisyonYazdirildi() Then AdisyonYazildiEkraniAyarla()

                If MerkezId <> 0 Then

                    _urunlerAdd = False

                    Dim Poslar As List(Of PosSatir) = DataDapper.GetListServer(Of PosSatir)("EXEC PosSatir @POS_GECICI=" & MerkezId, False, 120, "SERVER")

                    If Not IsNothing(Poslar) AndAlso Poslar.Count > 0 Then

                        ' The ticket's first record must be saved before rows referring to its Id
                        ' are built.
                        If KaydetIlkSatir("PAKET_MERKEZDEN_AL") Then

                            Dim l As New List(Of Satir)

                            _bulDanGeldi = True

                            For Each p As PosSatir In Poslar
                                Dim u As New Satir
                                u.DatadanOkuPaketTekrarSatir(p, Id, False)
                                l.Add(u)
                                u.Degisti(False)
                                ' Each row is refreshed and passed to UrunEvent before the whole
                                ' list is added to the panel.
                                UrunEvent(u)
                            Next

                            urunlerPanel.Controls.AddRange(l.ToArray)
                            _urunlerAdd = True

                            SonaKonumlan()

                            _bulDanGeldi = False

                            XIkinciEkranaTumUrunleriEkle()

                            AltToplamAlGoster(True, True, 1, True)

                            PERSONEL.Tag = Sabitler.Kullanici
                            PERSONEL.Text = Sabitler.KullaniciAd

                            ' The status is set both in this form and on the server record.
                            _posPaketDurumu = 2
                            Sabitler.DblServer.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=2 WHERE ID=" & MerkezId.ToString, True)


                            Gosterge.GetInstance.PosMerkeziPaket(MasaSecBtn.Text, LabelKalan.Text)

                            If MerkezNotu.ExNotEmpty Then
                                Dim yeniNot As New Notlar
                                yeniNot.NewSave(Id, MerkezNotu, Notlar.Tip.BELGE_NOTU)
                                SetBelgeNotu(MerkezNotu)
                            End If

                            Return True
                        End If
                    End If
                End If
            End If
        Finally
            _urunlerAdd = True
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Copies the lines of a past ticket from the local database into the current one. Errors are
    ''' logged and return False. The Finally block always resets TekrarlanacakSiparisId to 0, so a
    ''' repeat request is used up whether or not it worked.
    ''' </summary>
    Public Function EskiSiparisiTekrarla(gelenId As Long) As Boolean
        Try

            _urunlerAdd = False

            If gelenId <> 0 Then

                Dim Poslar As List(Of PosSatir) = DataDapper.GetList(Of PosSatir)("EXEC PosSatir @POS_GECICI=" & gelenId)

                If Not IsNothing(Poslar) AndAlso Poslar.Count > 0 Then

                    If KaydetIlkSatir("Tekrarla") Then

                        Dim l As New List(Of Satir)

                        _bulDanGeldi = True

                        For Each p As PosSatir In Poslar
                            Dim u As New Satir
                            u.DatadanOkuPaketTekrarSatir(p, Id, True)
                            l.Add(u)
                            u.Degisti(False)
                            UrunEvent(u)
                        Next

                        urunlerPanel.Controls.AddRange(l.ToArray)
                        _bulDanGeldi = False

                        XIkinciEkranaTumUrunleriEkle()

                        _urunlerAdd = True
                        SonaKonumlan()

                        AltToplamAlGoster(True, True, 1, True)

                        PERSONEL.Tag = Sabitler.Kullanici
                        PERSONEL.Text = Sabitler.KullaniciAd

                        Return True
                    End If
                End If
            End If

            ' Focus returns to the search box only on the paths that copied nothing.
            Aranan.Focus()

            Return False
        Catch ex As Exception

            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)

            Return False
        Finally
            _urunlerAdd = True
            TekrarlanacakSiparisId = 0
        End Try


    End Function

#Region "Manuel Eklenen Menu Itemlarini Tasarımla Degistir"

    ''' <summary>
    ''' A disabled button turns CornflowerBlue. When the table button is enabled again, its look is
    ''' rebuilt by MasaYazisiDegisti; any other enabled button turns CornflowerBlue.
    ''' </summary>
    Private Sub Button_EnabledChanged(sender As Object, e As EventArgs) Handles MasaSecBtn.EnabledChanged, PAKET_SERVIS_SEC.EnabledChanged
        Dim butona As Button = sender

        If butona.Enabled = False Then
            butona.BackColor = Color.CornflowerBlue
        Else
            Select Case butona.Name
                Case MasaSecBtn.Name
                    MasaYazisiDegisti()

                Case CariSecBtn.Name
                    CariYazisiDegisti()

                Case Else
                    butona.BackColor = Color.CornflowerBlue
            End Select
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Writes a log line only when LogWrite is on. It compares the table stored for this ticket in
    ''' POS_GECICI with the table held in the form. An unsaved ticket logs previous table 0 with an
    ''' empty name.
    ''' </summary>
    Private Sub LogKaydetMasa(nerden As String)
        If Sabitler.GetLog.LogWrite Then
            Dim eskiMasaId As Long = 0
            Dim masaAdi As String = String.Empty
            If Id > 0 Then

                eskiMasaId = Sabitler.DblLocal.GetLong("SELECT TOP 1 MASA FROM POS_GECICI  WHERE ID=" & Id.ToString())

                If eskiMasaId > 0 Then
                    masaAdi = Sabitler.DblLocal.GetString("POS_MASA_ADI_VER @ID=" & eskiMasaId)
                End If

            End If
            Sabitler.GetLog(Me.GetType.Name).WriteLog("POS_GECICI : " & Id.ToString & " - İşlem: " & nerden & "  Önceki Masa Id: " & eskiMasaId.ToString() & "  Ad: " & masaAdi & "  Şimdiki Masa Id: " & _masa.GetId().ToString() & "  Ad: " & _masa.ToString)
        End If


    End Sub

#Region "Rm60"

    ''' <summary>
    ''' Finds the first file in DigiDosyaYolu whose name, after the first dash and without ".csv",
    ''' ends in the five digits at positions 3–7 of gelen. Example: gelen "RM00042" gives 42, and
    ''' "x-ab00042.csv" gives "ab00042", right five "00042", so 42 matches. Only that first match is
    ''' imported.
    ''' </summary>
    Public Sub Rm60Dosyalar(gelen As String)

        Dim rm As Integer

        Dim dizi(5000) As String

        dizi = Directory.GetFiles(Sabitler.DigiDosyaYolu)
        For i As Integer = 0 To UBound(dizi)

            Dim baranR() As String = Split(dizi(i).ToString, "-")

            rm = Sabitler.CInt_(Mid(gelen, 3, 5), 0)

            ' Names without a dash are skipped. A non-numeric tail becomes 0 and matches only when
            ' gelen also yields 0.
            If baranR.Length > 1 AndAlso Sabitler.CInt_(Microsoft.VisualBasic.Strings.Right(Replace(baranR(1), ".csv", "").Trim, 5), 0) = rm Then
                Rm60(dizi(i))
                Exit For
            End If
        Next


    End Sub

    ''' <summary>
    ''' Reads each CSV line. Lines with 28–31 fields and "51" in field 27 become a barcode made of a
    ''' scale flag plus field 10's first five characters, zero-padded. Field 25 "0" uses the
    ''' weighing flag with field 11 divided by 1000; any other value uses the count flag with field
    ''' 11 as is. Example: "123" and "1250" give "00123" at 1.25.
    ''' </summary>
    Public Sub Rm60(dosyam As String)
        ' Errors are skipped statement by statement and logged, and the file is not queued for
        ' deletion when lines failed.
        On Error Resume Next

        Dim s As String
        Dim hataVar As Boolean



        Using binaryReader = New StreamReader(dosyam)
            Dim Dizi() As String
            s = binaryReader.ReadLine

            While Not IsNothing(s)
                Dizi = Split(s, ",")
                ' The field-count check keeps index 27 in range before it is read.
                If Dizi.Count() > 27 AndAlso Dizi.Count() <= 31 Then
                    If Dizi(27).ToString.Trim = "51" Then
                        Dim barkod As String
                        If Dizi(25).ToString.Trim = "0" Then
                            barkod = Sabitler.TeraziTartimBayragi(0).ToString & Trim(Mid(Dizi(10), 1, 5)).PadLeft(5, "0"c)
                            BarkoddanAra(barkod.Trim, False, 0, Sabitler.CDec_(Dizi(11), 0) / 1000, False, True, "")
                        Else
                            barkod = Sabitler.TeraziAdetBayragi.ToString & Trim(Mid(Dizi(10), 1, 5)).PadLeft(5, "0"c)
                            BarkoddanAra(barkod.Trim, False, 0, Sabitler.CDec_(Dizi(11), 0), False, True, "")
                        End If
                    End If
                End If

                ' Errors are checked and cleared after every line, so one bad line does not hide
                ' the later ones.
                If Err.Number <> 0 Then
                    Sabitler.GetLog(Me.GetType.Name).WriteError(Err.GetException())
                    hataVar = True
                    Err.Clear()
                End If

                s = binaryReader.ReadLine
            End While
        End Using

        ' A file with any failed line stays in place; only clean files are queued in
        ' _silinecekDosyalar.
        If hataVar OrElse Err.Number <> 0 Then
            Err.Clear()
            Exit Sub
        End If


        If IsNothing(_silinecekDosyalar) Then
            _silinecekDosyalar = New List(Of String)
        End If

        _silinecekDosyalar.Add(dosyam)
        Err.Clear()

    End Sub


#End Region


End Class
