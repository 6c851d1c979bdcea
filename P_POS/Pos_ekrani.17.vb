Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports Dapper
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports Entegrasyon
Imports Entegrasyon.FaturaOkuBeyaz
Imports Entegrasyon.Daxil.ApiStructs
Imports CashRegister
Imports P_POS.Satir
Imports P_POS.PosSiparisTip
Imports P_POS.BelgeTipi
Imports P_POS.Tahsilat
Imports P_POS.Yetki
Imports P_POS.MasaPanel
Imports P_POS.Sabitler
Imports System.Linq
Imports System.Runtime.Caching
Imports P_POS.Cari
Imports P_POS.PosMasabul
Imports Extensions
Imports Entegrasyon.BilgeIslem.API_Metodlari
Imports Entegrasyon.API_Metodlari

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    Public Refnumber As New ULong

    ''' <summary>
    ''' Moves the arrow selection one row down when asagi is True, otherwise one row up. The stored
    ''' index follows the row even when that row is already paid (TahsilEdildi) and so is not
    ''' marked. Going down with three rows: from -1 it selects row 0; the next press clears row 0
    ''' and, as the loop reaches i = 1 (index + 1), selects it; on the last row a press clears it
    ''' and resets to -1 rather than wrapping.
    ''' </summary>
    Private Sub Urun_Secim_Asagi(asagi As Boolean)
        If urunlerPanel.Controls.Count > 0 Then
            Dim son = urunlerPanel.Controls.Count - 1
            If asagi Then
                For i = 0 To son
                    Dim urun = TryCast(urunlerPanel.Controls(i), Satir)
                    ' With nothing selected, the first pass of the loop (i = 0) always ends here,
                    ' so going down from no selection always starts at the top row.
                    If _downTusuIleKimSecilmis = -1 Then
                        If Not urun.TahsilEdildi Then
                            urun.Secilimi = True
                        End If
                        _downTusuIleKimSecilmis = 0
                        SeciliUrunYokMenuyuDuzenle(urun)
                        Exit Sub
                    Else
                        If _downTusuIleKimSecilmis = i Then
                            urun.Secilimi = False
                            ' Leaving the last row going down ends with no selection at all, which
                            ' also resets the left button panel.
                            If i = son Then
                                _downTusuIleKimSecilmis = -1
                                SeciliUrunYokMenuyuDuzenle(Nothing)
                                Exit Sub
                            End If
                        ElseIf _downTusuIleKimSecilmis + 1 = i Then
                            If Not urun.TahsilEdildi Then
                                urun.Secilimi = True
                            End If
                            _downTusuIleKimSecilmis = i
                            SeciliUrunYokMenuyuDuzenle(urun)
                            Exit Sub
                        End If
                    End If
                Next
            Else
                ' Going up mirrors going down: from -1 the first pass is the last row, and leaving
                ' row 0 returns to -1.
                For i = son To 0 Step -1
                    Dim urun = TryCast(urunlerPanel.Controls(i), Satir)
                    If _downTusuIleKimSecilmis = -1 Then
                        If Not urun.TahsilEdildi Then
                            urun.Secilimi = True
                        End If
                        _downTusuIleKimSecilmis = i
                        SeciliUrunYokMenuyuDuzenle(urun)
                        Exit Sub
                    Else
                        If _downTusuIleKimSecilmis = i Then
                            urun.Secilimi = False
                            If i = 0 Then
                                _downTusuIleKimSecilmis = -1
                                SeciliUrunYokMenuyuDuzenle(Nothing)
                                Exit Sub
                            End If
                        ElseIf _downTusuIleKimSecilmis - 1 = i Then
                            If Not urun.TahsilEdildi Then
                                urun.Secilimi = True
                            End If
                            _downTusuIleKimSecilmis = i
                            SeciliUrunYokMenuyuDuzenle(urun)
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Else
            ' An empty panel always resets the arrow index to no selection.
            _downTusuIleKimSecilmis = -1
        End If
        ' Reached when the loop finds no row to move to, for example when the stored index no
        ' longer matches any row in the panel.
        SeciliUrunYokMenuyuDuzenle(Nothing)
    End Sub

    ''' <summary>
    ''' When no row is selected, the left button panel is reset through SolButonPaneliniDuzenle(1,
    ''' 0). Otherwise the given row is scrolled into view and AltUstOrta runs. If rows are selected
    ''' but urun is Nothing, nothing changes.
    ''' </summary>
    Private Sub SeciliUrunYokMenuyuDuzenle(urun As Satir)
        If Not urunlerPanel.SecilenVarmi Then
            SolButonPaneliniDuzenle(1, 0)
        ElseIf Not IsNothing(urun) Then
            UrunuGorunurYap(urun)
            AltUstOrta()
        End If
    End Sub

    ''' <summary>
    ''' Closes the current receipt on the register once little or nothing is left to pay. Selected
    ''' rows are marked paid and totals are recalculated. Only when the remaining amount is at most
    ''' 0.02 does it award points, save with YazarKasa set, print and start a new receipt. It
    ''' returns False only when Kaydet fails; a remaining amount above 0.02 leaves the receipt open
    ''' and still returns True.
    ''' </summary>
    ' joined from Pos_ekrani.12.3.vb (left-out copy): called by SyritraMain when the receipt was cancelled at the till
    Public Function YazarkasaKasaBelgesiniBitirKasadanIptal(ByVal belgeBilgi As BelgeTipi) As Boolean
        ' A receipt cancelled at the till is cancelled here too, with the till's reason after a
        ' fixed prefix.
        If belgeBilgi.Iptal Then
            Dim iptalSebebi As String = "Kasada iptal edildi / " & belgeBilgi.IptalSebebi
            Me.FisiIptalEt(New Entegrasyon.CancelDto With {.Id = "", .Ad = iptalSebebi})
            Return True
        Else
            Return False
        End If
    End Function

    Public Function YazarKasaBelgesiniBitir(belgeBilgi As BelgeTipi, Optional departmanSatisimi As Boolean = False, Optional ByVal financialDocument As CashRegister.Pelnovan507.FinancialDocument = Nothing, Optional ByVal kapanisTarihi As DateTime = Nothing) As Boolean
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            GiderPusulasiIslem()
            ' Totals are refreshed right after the expense voucher reversal, and again below after
            ' the selected rows are marked paid.
            AltToplamAlGoster(False, False, 1, False)
        End If

        ' Paying for selected rows only marks those rows paid and clears their selection, so a
        ' partial payment lowers the remaining amount without closing the receipt.
        If urunlerPanel.SeciliUrunSayisi > 0 Then
            For Each kontrol As Satir In urunlerPanel.Controls
                If kontrol.Secilimi Then
                    kontrol.TahsilEdildi = True
                    kontrol.Degisti(False)
                    kontrol.Secilimi = False
                End If
            Next
        End If
        AltToplamAlGoster(False, False, 1, False)
        Dim kalan As Decimal = LabelKalan.NumericValue
        ' A remaining amount of 0.02 still closes the receipt; 0.03 does not.
        If kalan <= 0.02 Then
            ' No points are recorded for the default customer. Every document other than an
            ' expense voucher adds them (1); an expense voucher has already taken them away (-1) in
            ' GiderPusulasiIslem.
            If Carii.Id <> VarsayilanCari AndAlso belgeBilgi.Tipi <> BelgeTipi.Tip.GIDER_PUSULASI Then
                KaydetPuan(1)
            End If
            belgeBilgi.YazarKasa = True
            If Kaydet(1, belgeBilgi, "KasaBelgesiniBitir", financialDocument, kapanisTarihi, False) Then
                Dim departmanYaziciSatisimi As Boolean
                ' The department flag from the caller is only passed on when
                ' DepFisleriniHariciYaziciyaYaz is on; otherwise printing always gets False.
                If DepFisleriniHariciYaziciyaYaz Then
                    departmanYaziciSatisimi = departmanSatisimi
                End If
                Dim almaNotuSor As Boolean = True
                YazFisBitiminde(belgeBilgi, almaNotuSor, departmanYaziciSatisimi)
                ' With TahsilattaMasayiKapat set, the rows are cleared and the form closes after
                ' the new receipt is started. Without it, the screen stays open on an empty
                ' receipt.
                If Sabitler.Yetki.TahsilattaMasayiKapat Then
                    UrunleriTemizle()
                    Yeni(Nothing, 0, 0, -1, "", "", False)
                    Me.Close()
                Else
                    Yeni(Nothing, 0, 0, -1, "", "", False)
                End If
            Else
                ' Shown for 2000 ms at the top of the screen; the receipt stays as it is.
                Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
        End If
        Return True
    End Function

    Private _giderPusulasiId As Long = -1

    ''' <summary>
    ''' Turns the receipt into an expense voucher. Every row whose IslemDurumu is not 1 is reversed
    ''' through Iade, and each collection entry's Indirim changes sign. Because the discount is only
    ''' negated, a second call would bring the original sign back, so it runs once per saved
    ''' receipt.
    ''' </summary>
    Private Sub GiderPusulasiIslem()
        If Id > 0 AndAlso _giderPusulasiId = Id Then Exit Sub
        _giderPusulasiId = Id
        If Carii.Id <> VarsayilanCari Then
            KaydetPuan(-1)
        End If
        For Each kontrol As Satir In urunlerPanel.Controls
            If kontrol.IslemDurumu <> 1 Then
                kontrol.Iade()
                kontrol.Degisti(False)
            End If
        Next
        For Each item In Toplamlar.Tahsilatlar
            item.Indirim = item.Indirim * -1
        Next
    End Sub

    ''' <summary>
    ''' The print chosen comes from the name of the button that opened the design menu (the owner's
    ''' SourceControl). Most branches save the receipt with Kaydet mode 0 before printing.
    ''' </summary>
    Private Sub DizaynClick(sender As Object, e As EventArgs) Handles DIZAYN.Click
        Dim ad As String = sender.owner.SourceControl.name.ToString
        Select Case ad
            Case "ADISYON"
                Me.Kaydet(0, Nothing, "DizaynClick ADISYON", Nothing, Nothing, False)
                ' A receipt without a table (table id 0) passes True as the fourth argument, and a
                ' table receipt passes False.
                If _masa.GetId() = 0 Then
                    PrintFastReport.AdisyonYaz(Id, _masa.GetId, True, True, False, 0, 0)
                Else
                    PrintFastReport.AdisyonYaz(Id, _masa.GetId, True, False, False, 0, 0)
                End If
            Case "MALI_ADISYON"
                Me.Kaydet(0, Nothing, "DizaynClick MALI_ADISYON", Nothing, Nothing, False)
                If _masa.GetId() = 0 Then
                    PrintFastReport.AdisyonYazMali(Id, _masa.GetId, True, True)
                Else
                    PrintFastReport.AdisyonYazMali(Id, _masa.GetId, True, False)
                End If
            Case "MUTFAK"
                Me.Kaydet(0, Nothing, "DizaynClick MUTFAK", Nothing, Nothing, False)
                PrintFastReport.MutfagaYaz(Id, True, 0)
            Case "MUTFAK_NOT"
                MutfagaNotYaz(True)
            Case "FK_MUTFAK"
                ' Without MarsVar the receipt is saved and the kitchen order reprinted. With it,
                ' YazMutfagaMarsVar runs without saving first.
                If Not MarsVar Then
                    Me.Kaydet(0, Nothing, "DizaynClick FK_MUTFAK", Nothing, Nothing, False)
                    YazMutfagaTekrar(True)
                Else
                    YazMutfagaMarsVar(True)
                End If
            Case "FK_ADISYON"
                Me.Kaydet(0, Nothing, "DizaynClick FK_ADISYON", Nothing, Nothing, False)
                YazAdisyonSecilenler(True)
            Case "ETIKET"
                YazEtiket(True)
            Case "FIS_IPTAL"
                ' Cancel prints only happen when the receipt has rows, and they stop early when
                ' KontrolMasaKapandi reports the table closed for the current document state. The
                ' cancelled bill is printed only when IptalAdisyonu is set, while the kitchen
                ' cancel is printed every time.
                If urunlerPanel.Controls.Count > 0 Then
                    ' the built KontrolMasaKapandi reads the document state itself
                    If KontrolMasaKapandi() Then Exit Sub
                    If IptalAdisyonu Then
                        PrintFastReport.AdisyonYazIptal(Id, _masa.GetId, True)
                    End If
                    PrintFastReport.MutfagaYazIptalMasa(Id, True, "")
                End If
            ' Any other source button saves the receipt and prints the change slip.
            Case Else
                Me.Kaydet(0, Nothing, "DizaynClick", Nothing, Nothing, False)
                YazDegisimFisi(True)
        End Select
    End Sub

    ''' <summary>
    ''' For ordinary rows this opens the weighing form so a scale-labelled line can be reweighed. It
    ''' runs only with the TartimDegeriDegistirme permission, a Tag of "T", a 7-character barcode
    ''' and a first two characters listed in TeraziTartimBayragi. For rows priced by elapsed time,
    ''' it instead offers to stop the timer.
    ''' </summary>
    Private Sub SatirMouseCaptureChanged(sender As Object, e As EventArgs)
        Dim tusSatir As Satir = TryCast(sender, Satir)
        If Not tusSatir.PostaTutarSuredenHesaplanir Then
            If Sabitler.Yetki.TartimDegeriDegistirme Then
                If tusSatir.Tag.ToString = "T" AndAlso tusSatir.Barkod.Length = 7 Then
                    If TeraziTartimBayragi.Contains(tusSatir.Barkod.Substring(0, 2)) Then
                        Using tartimFrm As New TeraziTartimFormu
                            If IsNumeric(LabelKalan.Text) Then
                                ' The form is given the rest of the receipt, which is the
                                ' remaining amount minus this row's own amount.
                                tartimFrm.FisTutar = LabelKalan.NumericValue - tusSatir.Tutar
                            End If
                            tartimFrm.txtKapSayisi.Text = tusSatir.Kab.ToString
                            tartimFrm.Barkod = tusSatir.Barkod
                            tartimFrm.Carii = Carii
                            tartimFrm.ShowDialog()
                            ' The weight text goes through TeraziUcHane and is converted with 0 as
                            ' the fallback.
                            Dim yeniMiktar As Decimal = CDec_(TeraziUcHane(tartimFrm.txtAgirlik.Text), 0)
                            ' Only a positive weight replaces the quantity. The quantity is zeroed
                            ' and then raised by the new weight, so it ends up equal to the
                            ' weight. A zero or unreadable entry keeps the old quantity, but the
                            ' row is still refreshed and the totals recalculated.
                            If yeniMiktar > 0 Then
                                tusSatir.Miktar = 0
                                tusSatir.Artir(yeniMiktar, 0)
                            End If
                        End Using
                        tusSatir.Degisti(False)
                        Aranan.Text = String.Empty
                        AltToplamAlGoster(True, True, 1, True)
                    End If
                End If
            End If
        Else
            ' The question is asked only while the timer is still running. Answering yes stops it
            ' for good on this row and clears its selection.
            If Not tusSatir.SureDurdur Then
                If Sabitler.SorSoru("URUNDE_SURE_DURDURULACAK", tusSatir.Ad, "", False, False, True, "EVET", "HAYIR", 0, False) Then
                    tusSatir.SureDurdur = True
                    tusSatir.Secilimi = False
                    tusSatir.Degisti(False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the customer-facing second screen in step with the row whose text changed.
    ''' </summary>
    Private Sub SatirTextChangedEvent(sender As Object, e As EventArgs)
        XIkinciEkraniYenile(TryCast(sender, Satir))
    End Sub

    ''' <summary>
    ''' Resumes a parked receipt. When the current receipt has no rows, the parked one becomes the
    ''' current receipt through Bul and its TARIH is set to the server time. When rows already
    ''' exist, the parked rows are merged into the current receipt, unless merging is forbidden, and
    ''' the result is saved. The parking entry is deleted before loading, so a failed Bul or merge
    ''' still leaves the receipt off the waiting list while False is returned.
    ''' </summary>
    Public Function BekleyenAl(posgecici As Long) As Boolean
        If urunlerPanel.Controls.Count = 0 Then
            Try
                If HasBekleyen(posgecici) Then
                    If BekleyenlerdenSil(posgecici) Then
                        If Bul(posgecici) Then
                            Refnumber = Nothing
                            RefnumberText = String.Empty
                            masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = True
                            DblLocal.SaveRow("UPDATE POS_GECICI SET TARIH=GETDATE() WHERE ID=" & posgecici, True)
                            BekleyenButonRenk()
                            BarkodTemizle(True)
                            AdisyonKilidiniAc()
                            Return True
                        End If
                    End If
                End If
            Finally
            End Try
        Else
            If Not BekleyenleriBirlestirYapilmaz Then
                ' The confirmation is asked only when BekleyenleriBirlestirmeSorusu is on; OrElse
                ' skips the question otherwise.
                If Not BekleyenleriBirlestirmeSorusu OrElse
                    Sabitler.SorSoru("FISLERI_BITSSTRIMEK_ISTIYORMUSUNUZ", "DIKKAT", "", False, True, True, "EVET", "HAYIR", 0, False) Then
                    If HasBekleyen(posgecici) Then
                        If BekleyenlerdenSil(posgecici) Then
                            If BekleyendenAlFisIcerigi(posgecici) Then
                                Refnumber = Nothing
                                RefnumberText = String.Empty
                                BekleyenButonRenk()
                                BarkodTemizle(True)
                                Kaydet(0, Nothing, "BekleyenAl", Nothing, Nothing, False)
                                AdisyonKilidiniAc()
                                Return True
                            End If
                        End If
                    End If
                End If
            Else
                If BekleyenleriBirlestirYapilmaz Then
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BEKLEYENLERI_BIRLESTIRME_YETKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            End If

        End If
        Return False
    End Function

    ''' <summary>
    ''' Removes every parking entry for the receipt and returns SaveRow's result.
    ''' </summary>
    Private Function BekleyenlerdenSil(posgecici As Long) As Boolean
        If DblLocal.SaveRow("DELETE FROM POS_BEKLEYENLER WHERE POS_GECICI=" & posgecici, True) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Tells whether the receipt is still listed in POS_BEKLEYENLER.
    ''' </summary>
    Private Function HasBekleyen(posgecici As Long) As Boolean
        Return DblLocal.HasResult("SELECT POS_GECICI FROM POS_BEKLEYENLER WHERE POS_GECICI=" & posgecici).Value
    End Function

    ''' <summary>
    ''' Moves the rows of another receipt into the current one through PosSatirMasaTasima, which
    ''' receives both ids. Only returned rows whose PosGecici equals the current Id are turned into
    ''' Satir controls. It returns True only if at least one such row came back. Totals are
    ''' recalculated whenever posGecici is non-zero, even when nothing was moved.
    ''' </summary>
    Private Function FisIceriginiAl(posGecici As Long) As Boolean
        Dim cevap As Boolean
        If posGecici <> 0 Then
            Dim pgSatirlar As IEnumerable(Of PosSatir) = DataDapper.GetList(Of PosSatir)($"EXEC PosSatirMasaTasima @POS_GECICI={posGecici},@YENI_POS_GECICI={Id}")
            If Not IsNothing(pgSatirlar) Then
                If pgSatirlar.Count > 0 Then
                    If IsNothing(_birlestirilenMasalar) Then
                        _birlestirilenMasalar = New List(Of Long)
                    End If
                    ' Each successful merge appends the source id; duplicates are not checked.
                    _birlestirilenMasalar.Add(posGecici)
                    _bulDanGeldi = True
                    Try
                        Dim ls As New List(Of Satir)
                        urunlerPanel.SuspendLayout()
                        ' Row attachments are loaded once for all moved rows and passed to each
                        ' row, instead of one query per row.
                        Dim ekler As SatirEkleri = Satir.EkleriTopluYukle(Id, pgSatirlar.Where(Function(r) r.PosGecici = Id).ToList())
                        For Each urun In pgSatirlar
                            If urun.PosGecici = Id Then
                                Dim yeniSatir As New Satir
                                yeniSatir.DatadanOkuSatir(urun, ekler)
                                ls.Add(yeniSatir)
                                UrunEvent(yeniSatir)
                                cevap = True
                            End If
                        Next
                        ' All rows are added in one AddRange while layout is suspended, so the
                        ' panel is laid out once.
                        urunlerPanel.Controls.AddRange(ls.ToArray)
                        urunlerPanel.ResumeLayout()
                    Finally
                        _bulDanGeldi = False
                    End Try
                    XIkinciEkranaTumUrunleriEkle()
                    ' Payment entries are read for the source receipt id, not the current one.
                    Toplamlar.SetTahsilatToData(posGecici)
                End If
            End If
            AltToplamAlGoster(True, True, 1, True)
        End If
        Return cevap

    End Function

    ''' <summary>
    ''' A zero id always returns False without touching the database.
    ''' </summary>
    Private Function BekleyendenAlFisIcerigi(posgecici As Long) As Boolean
        If posgecici <> 0 Then
            If BekleyenlerdenSil(posgecici) Then
                Return FisIceriginiAl(posgecici)
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Parks the current receipt; nothing is parked when Id is 0. Depending on permissions, it
    ''' either asks with a note field whether to print, prints without asking, or only saves. The
    ''' receipt is always saved before its POS_BEKLEYENLER row is written, and then a new receipt is
    ''' started.
    ''' </summary>
    Private Sub BekleyeneEkle()
        If Id > 0 Then
            KaydetPosYetkiIslemleri(Id, GetMasaId(), False, "Bekletme", Sabitler.Kullanici, "", "")
            If Sabitler.Yetki.PosBekletteYazdirmaSorusu Then
                masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = True
                MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
                Using frm As New SorMesajciFrm
                    frm.MesajMetni = "FIS_YAZDIRMAK_ISTERMISINIZ"
                    frm.NotGirilirmi = True
                    ' The note starts with the customer name, and the stored notes are appended
                    ' with that name removed so it is not repeated. For a customer named "A" and
                    ' stored notes "A B", the note becomes "A" followed by " B".
                    If Carii.Id <> VarsayilanCari Then
                        frm.TxtNotu.Text = Carii.Ad
                    End If
                    BelgeNotuGuncelle()
                    Dim poste As String = DblLocal.GetString($"EXEC POS_NOTLARI_ADSIZ @POS_GECICI={Id}")
                    If poste.ExNotEmpty() AndAlso Carii.Ad.ExNotEmpty() Then
                        frm.TxtNotu.Text += poste.Replace(Carii.Ad, "")
                    ElseIf poste.ExNotEmpty() Then
                        frm.TxtNotu.Text += poste
                    End If
                    frm.ShowDialog()
                    ' The document note is replaced with the dialog text whatever the answer; only
                    ' printing depends on OK.
                    Dim notKaydi As New Notlar
                    Notlar.Delete(Id, Notlar.Tip.BELGE_NOTU)
                    notKaydi.NewSave(Id, frm.TxtNotu.Text, Notlar.Tip.BELGE_NOTU)

                    BelgeNotuGuncelle()
                    Me.Kaydet(0, Nothing, "BekletFis", Nothing, Nothing, False)
                    If frm.DialogResult = DialogResult.OK Then
                        PrintFastReport.FisYaz(Id, False, Carii.Id, True, 0)
                    End If
                End Using
            ElseIf Sabitler.Yetki.BekletteSoruSormadanFizYaz Then
                Me.Kaydet(0, Nothing, "BekletFis", Nothing, Nothing, False)
                PrintFastReport.FisYaz(Id, False, Carii.Id, True, 0)
            Else
                Me.Kaydet(0, Nothing, "BekletFis", Nothing, Nothing, False)
            End If

            ' The parking row stores the remaining amount and at most the first 250 characters of
            ' the note, with single quotes doubled so the SQL literal stays intact.
            DblLocal.SaveRow($"INSERT INTO POS_BEKLEYENLER (POS_GECICI,PC_ID,TUTAR,NOTU) VALUES ({Id},{PcId},{BolgeselSayi(LabelKalan.NumericValue.ToString)},N'{Mid(GetBelgeNotu(), 1, 250).Trim.Replace("'", "''")}')", True)
            Yeni(Nothing, 0, 0, -1, "", "", False)
        End If
        ' The button colour is checked even when nothing was parked.
        BekleyenBotunuRenkKotrolu()
        ' In restaurant mode with MasaCikisindeSifreEkraniniAc, parking ends with the exit
        ' routine.
        If IsRestorant AndAlso Sabitler.Yetki.MasaCikisindeSifreEkraniniAc Then
            CikisIslemi(True, False, False)
        End If
    End Sub

    ''' <summary>
    ''' After resuming, any text on the customer button is written into the document note, and the
    ''' note display is refreshed.
    ''' </summary>
    Private Sub BekleyenButonRenk()
        BekleyenBotunuRenkKotrolu()
        If Not String.IsNullOrWhiteSpace(CariSecBtn.Text) Then
            Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, CariSecBtn.Text)
            BelgeNotuGuncelle()
        End If
    End Sub

    ''' <summary>
    ''' Asks for the guest count only on a table receipt, in restaurant mode with
    ''' PosKisisayisiZorunlu, and while the count is at most 1 (non-numeric text counts as 0). The
    ''' receipt counts as empty when it has no rows, or when its rows are exactly the table group's
    ''' automatic items. For example, a group with 2 automatic items and a panel holding just those
    ''' 2 rows still triggers the question.
    ''' </summary>
    Private Sub KisiSayisiSorShown()
        If _masa.GetId > 0 Then
            If IsRestorant And PosKisisayisiZorunlu Then
                If Sabitler.Conv.CInt_(KISI_SAYISI.Text, 0) <= 1 Then
                    Dim bosUrunVarmi As Boolean = urunlerPanel.Controls.Count = 0
                    Dim otoUrun = MasayaOtomatikUrun.GetInstance
                    If Not bosUrunVarmi And otoUrun.Has(_masa.UstAd) Then
                        ' Both the row count and the barcodes must match the automatic items; one
                        ' extra row means the question is skipped.
                        If urunlerPanel.Controls.Count = otoUrun.Count Then
                            Dim barkodlar As New List(Of String)
                            For Each item As Satir In urunlerPanel.Controls
                                barkodlar.Add(item.Barkod)
                            Next
                            If otoUrun.OtomatikUrunBarkoduMu(barkodlar) Then
                                bosUrunVarmi = True
                            End If
                        End If
                    End If
                    If bosUrunVarmi Then
                        KisiSayisiSor()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' OK writes the trimmed count onto the button. Any other answer closes the sales form.
    ''' </summary>
    Private Sub KisiSayisiSor()
        Using frm As New KisiSayisiFrm
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                KISI_SAYISI.Text = frm.sayi.Text.Trim
            Else
                Close()
            End If
            AltToplamAlGoster(True, True, 1, True)
        End Using

    End Sub

    ''' <summary>
    ''' Pulls a delivery order from the central server into a fresh local receipt. The header read
    ''' through POS_MASA_BUL sets the customer, address, temporary discount, price list, guest count
    ''' and status fields. The server lines then become local rows after KaydetIlkSatir has created
    ''' the receipt. It returns True only when lines were loaded. There is no Catch, so errors reach
    ''' the caller, while Finally still restores _urunlerAdd.
    ''' </summary>
    Public Function MerkezdenPaketAl() As Boolean
        Try
            ' MerkezId is saved before Yeni and written back after it, so the server id is still
            ' known when the order is loaded.
            Dim posGecici = MerkezId
            Yeni(Nothing, 0, 0, -1, "", "", False)
            MerkezId = posGecici
            Dim pm As PosMasabul = Nothing
            pm = DataDapper.GetValueServer(Of PosMasabul)($"POS_MASA_BUL @VARSAYILAN_CARI={VarsayilanCari},@ID={MerkezId},@MASA=0", False, 120, "SERVER")
            If Not IsNothing(pm) Then
                Carii.Id = pm.Cari
                CariDegisti()
                Carii.CariAdresId = pm.CariAdres
                CariGeciciIndirimiUygulaOran(pm.GeciciIskonto)
                If Carii.Id <> VarsayilanCari Then
                    ' The customer's price list is used only for a customer other than the default
                    ' one; otherwise GeciciFiyatId is 0.
                    GeciciFiyatId = Carii.StokFiyatId
                Else
                    GeciciFiyatId = 0
                End If
                KISI_SAYISI.Text = pm.KisiSayisi.ToString
                PosSiparisTipi = 3
                _redSebebi = pm.RedSebebi
                _posPaketDurumu = pm.PosPaketDurumu
                _geciciGarsoniye = pm.GeciciGarsoniye
                ENT_ID = pm.EntId
                ENT_FIRMA_ID = pm.EntFirmaId
                ' Any "Not:" prefix is removed from the server note before it is saved as the
                ' document note.
                Dim posteNot = pm.Notu.Replace("Not:", "")

                If IsRestorant AndAlso KontrolAdisyonYazdirildi() Then
                    AdisyonYazildiEkraniAyarla()
                End If
                If Not MerkezId = 0 Then
                    _urunlerAdd = False
                    Dim pgSatirlar As IEnumerable(Of PosSatir) = DataDapper.GetListServer(Of PosSatir)($"EXEC PosSatir @POS_GECICI={MerkezId}", False, 120, "SERVER")
                    If Not IsNothing(pgSatirlar) Then
                        If pgSatirlar.Count > 0 Then
                            If KaydetIlkSatir("PAKET_MERKEZDEN_AL") Then
                                Dim ls As New List(Of Satir)
                                _bulDanGeldi = True
                                Dim yeniSatir As Satir
                                Try
                                    For Each urun In pgSatirlar
                                        yeniSatir = New Satir
                                        yeniSatir.DatadanOkuPaketTekrarSatir(urun, Id, False)
                                        ls.Add(yeniSatir)
                                        yeniSatir.Degisti(False)
                                        UrunEvent(yeniSatir)
                                    Next
                                    urunlerPanel.Controls.AddRange(ls.ToArray)
                                    _urunlerAdd = True
                                    SonaKonumlan()
                                Finally
                                    _bulDanGeldi = False
                                End Try
                                XIkinciEkranaTumUrunleriEkle()
                                AltToplamAlGoster(True, True, 1, True)
                                PERSONEL.Tag = Kullanici
                                PERSONEL.Text = KullaniciAd
                                ' The local field and the server's POS_PAKET_DURUMU are both set
                                ' to 2, so both sides show the order as taken.
                                _posPaketDurumu = 2
                                DblServer.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=2 WHERE ID=" & MerkezId.ToString, True)
                                Gosterge.GetInstance.PosMerkeziPaket(MasaSecBtn.Text, LabelKalan.Text)
                                If posteNot.ExNotEmpty() Then
                                    Dim notKaydi As New Notlar()
                                    notKaydi.NewSave(Id, posteNot, Notlar.Tip.BELGE_NOTU)
                                    SetBelgeNotu(posteNot)
                                End If
                                Return True
                            End If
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
    ''' Copies the rows of an earlier receipt from the local database into a new receipt. It follows
    ''' the same steps as MerkezdenPaketAl but passes True when reading each row. Errors are logged
    ''' and give False. Finally always restores _urunlerAdd and clears TekrarlanacakSiparisId, so a
    ''' repeat request is used only once. The search box gets focus only on paths that do not return
    ''' True.
    ''' </summary>
    Public Function EskiSiparisiTekrarla(gelenId As Long) As Boolean
        Try
            _urunlerAdd = False
            If gelenId <> 0 Then
                Dim pgSatirlar As IEnumerable(Of PosSatir) = DataDapper.GetList(Of PosSatir)($"EXEC PosSatir @POS_GECICI={gelenId}")
                If Not IsNothing(pgSatirlar) Then
                    If pgSatirlar.Count > 0 Then
                        If KaydetIlkSatir("Tekrarla") Then
                            Dim ls As New List(Of Satir)
                            _bulDanGeldi = True
                            Try
                                Dim yeniSatir As Satir
                                For Each urun In pgSatirlar
                                    yeniSatir = New Satir
                                    yeniSatir.DatadanOkuPaketTekrarSatir(urun, Id, True)
                                    ls.Add(yeniSatir)
                                    yeniSatir.Degisti(False)
                                    UrunEvent(yeniSatir)
                                Next
                                urunlerPanel.Controls.AddRange(ls.ToArray)
                            Finally
                                _bulDanGeldi = False
                            End Try
                            XIkinciEkranaTumUrunleriEkle()
                            _urunlerAdd = True
                            SonaKonumlan()
                            AltToplamAlGoster(True, True, 1, True)
                            PERSONEL.Tag = Kullanici
                            PERSONEL.Text = KullaniciAd
                            Return True
                        End If
                    End If
                End If

            End If
            Aranan.Focus()
        Catch ex As Exception
            P_POS.Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
            Return False
        Finally
            _urunlerAdd = True
            TekrarlanacakSiparisId = 0
        End Try
        Return False
    End Function

    ''' <summary>
    ''' A disabled button is always painted CornflowerBlue. Once enabled again, the table button
    ''' recolours itself through MasaYazisiDegisti, and other buttons go back to CornflowerBlue.
    ''' </summary>
    Private Sub Button_EnabledChanged(sender As Object, e As EventArgs) Handles MasaSecBtn.EnabledChanged, PAKET_SERVIS_SEC.EnabledChanged
        Dim btn = CType(sender, Button)
        If Not btn.Enabled Then
            btn.BackColor = Color.CornflowerBlue
        Else
            Select Case btn.Name
                Case MasaSecBtn.Name
                    MasaYazisiDegisti()
                Case CariSecBtn.Name
                    CariYazisiDegisti()
                Case Else
                    btn.BackColor = Color.CornflowerBlue
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Writes a log line that compares the table stored for the receipt in POS_GECICI with the
    ''' table now chosen. It does this only when logging is on. Without a saved receipt (Id not
    ''' positive), the previous table is logged as 0 with an empty name.
    ''' </summary>
    Private Sub LogKaydetMasa(nerden As String)
        If Sabitler.GetLog.LogWrite Then
            Dim _eskiMasaId As Long = 0
            Dim _eskiMasaAd As String = String.Empty
            If Id > 0 Then

                _eskiMasaId = Sabitler.DblLocal.GetLong("SELECT TOP 1 MASA FROM POS_GECICI  WHERE ID=" & Id.ToString)
                If _eskiMasaId > 0 Then
                    _eskiMasaAd = Sabitler.DblLocal.GetString("POS_MASA_ADI_VER @ID=" & _eskiMasaId)
                End If
            End If
            Sabitler.GetLog(Me.GetType.Name).WriteLog("POS_GECICI : " & Id.ToString & " - İşlem: " & nerden _
                                                & "  Önceki Masa Id: " & _eskiMasaId.ToString & "  Ad: " & _eskiMasaAd _
                                                      & "  Şimdiki Masa Id: " & _masa.GetId.ToString & "  Ad: " & _masa.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Finds the scale file whose number matches gelen and passes it to Rm60. The number is the
    ''' five characters from position 3 of gelen. Each file name is split at "-", and ".csv" is
    ''' stripped from the second part, whose last five characters give the file's number. For
    ''' example, gelen "AB01234" gives 1234, which matches a file ending "-01234.csv". Only the
    ''' first match is used.
    ''' </summary>
    Public Sub Rm60Dosyalar(gelen As String)
        Dim gelencek As Integer


        Dim eski As Integer
        Dim stDosyalar(5000) As String
        stDosyalar = IO.Directory.GetFiles(DigiDosyaYolu)
        ' Döngü kurarak bir bir ele alıyoruz
        Dim stDosya As String
        For i As Integer = 0 To UBound(stDosyalar)
            ' Dosya adındaki FuncID parçasını alıyoruz
            Dim AyirilanAd() = Split(stDosyalar(i).ToString, "-")
            If AyirilanAd.Length < 2 Then Continue For
            gelencek = CInt_(Mid(gelen, 3, 5), 0)
            ' FuncID numarasını alıyoruz

            stDosya = Replace(AyirilanAd(1), ".csv", "").Trim
            eski = CInt_(Strings.Right(stDosya, 5), 0)
            If eski = gelencek Then
                Rm60(stDosyalar(i))
                Exit For
            End If
        Next
    End Sub


End Class
