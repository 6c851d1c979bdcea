' Handles the product rows of the sale screen: clearing them, selecting them, scroll counters,
' discount and markup, cancelling the receipt, serving it free (ikram) and starting payment. Each
' button handler first runs guard checks for closed documents, closed tables and permissions. It
' then changes each Satir in urunlerPanel.Controls and calls AltToplamAlGoster once to recompute
' the totals, and most handlers end with TahsilatMenuDegis. The temporary limits
' _geciciPosIskontoUstLimit, _geciciPosArtirimUstLimit and _geciciPosTanimdisiIndirim are cleared
' after every discount or markup attempt, so they hold for one attempt only. FIS_IPTAL and
' FIS_IKRAM are disabled while their handlers run and enabled again in Finally, which blocks a
' second click from starting the flow twice.
Imports DevExpress.XtraEditors
Imports Hugin.POS.CompactPrinter.FP300
Imports System.Drawing.Printing
Imports System.Management
Imports Microsoft.VisualBasic.PowerPacks
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports System.ServiceModel
Imports AxInterop.RealSvrOcxTcpLib
Imports System.Data.OleDb
Imports SYBENO
Imports Ortak
Imports System.Data.SqlClient

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region " Degiskenler "
#End Region

#Region " 'URUN' panelinin kontrolleriyle calisan fonksiyonlar "
    Private Sub UrunleriTemizle()
        Try
            ' The flag stays False while the controls are removed, and Finally sets it back to
            ' True even if clearing throws.
            _urunlerRemove = False

            urunlerPanel.Controls.Clear()
            urunlerPanel.SeciliUrunSayisi = 0

            ' The second-screen list is cleared only when more than one screen exists and that
            ' form is open.
            If Screen.AllScreens.Count > 1 AndAlso FormAcikmi(IkinciEkranFrm.Name) Then
                IkinciEkranFrm.URUNLER.Controls.Clear()
            End If
        Catch ex As Exception
            GetLog(GetType(Pos_ekrani).ToString()).WriteError(ex)
        Finally
            _urunlerRemove = True
        End Try
    End Sub

    Private Sub FiyatCarpaniText(ByVal gelen As String)
        ' When the multiplier label carries an image, its text is blanked so the image shows
        ' alone.
        If IsNothing(FIYAT_CARPANI.Image) Then
            FIYAT_CARPANI.Text = BOLGESEL_SAYI(gelen)
        Else
            FIYAT_CARPANI.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Resets quantity and multiplier to 1 and returns focus to the search box, ready for the next
    ''' scan.
    ''' </summary>
    Private Sub BarkodTemizle()
        ADET.Text = "1"
        FiyatCarpaniText("1")
        Aranan.Text = ""
        Aranan.Focus()
    End Sub

#End Region

#Region " Scroll kitlama islemleri "

    Private Sub ScrolBasaKonumlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCROL_BASA_KONUMLAN.Click
        ' Reading AutoScrollPosition gives negative offsets while setting it needs positive ones,
        ' hence Math.Abs. The horizontal offset is kept and the vertical one goes to 0.
        urunlerPanel.ResumeLayout(True)
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), 0)
        AltUstOrta()
    End Sub
    ''' <summary>
    ''' Counts the rows above the visible area, inside it and below it, in Controls order, and
    ''' writes the counts on the three scroll buttons (blank for zero). A row counts as above only
    ''' while no visible row has been met and its Bottom is below 0. A row counts as below only if
    ''' it is not the last row, at least two rows are already counted as visible, and its Bottom is
    ''' past the panel height. Every other row, including the last, counts as visible. Example: 10
    ''' rows with 3 above, 4 shown and 3 beyond give 3 / 5 / 2.
    ''' </summary>
    Private Sub AltUstOrta()
        Dim yukarda As Integer
        Dim ortada As Integer
        Dim asagida As Integer
        Dim satirSayisi As Integer

        For Each c As Satir In urunlerPanel.Controls
            satirSayisi += 1

            If ortada = 0 AndAlso c.Bottom < 0 Then
                yukarda += 1
                Continue For
            ElseIf satirSayisi <> urunlerPanel.Controls.Count AndAlso ortada > 1 AndAlso c.Bottom > urunlerPanel.Height Then
                asagida += 1
                Continue For
            Else
                ortada += 1
                Continue For
            End If
        Next

        If yukarda > 0 Then
            SCROL_BASA_KONUMLAN.Text = yukarda.ToString
        Else
            SCROL_BASA_KONUMLAN.Text = ""
        End If

        If asagida > 0 Then
            SCROL_SONA_KONUMLAN.Text = asagida.ToString
        Else
            SCROL_SONA_KONUMLAN.Text = ""
        End If

        If ortada > 0 Then
            SCROL_ORTAYA_KONUMLAN.Text = ortada.ToString
        Else
            SCROL_ORTAYA_KONUMLAN.Text = ""
        End If
    End Sub
    Private Sub ScrolYukari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCROL_YUKARI.Click
        urunlerPanel.ResumeLayout(True)
        ' Moves the view 50 pixels up from the current offset.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.AutoScrollPosition.Y) - 50)
        AltUstOrta()
    End Sub
    ''' <summary>
    ''' In restaurant mode only, a double click selects every unpaid row that has the clicked row's
    ''' Sandalye, after clearing the previous selection. Rows whose trimmed Barkod equals
    ''' PosGarsoniyeUrunu are skipped. The chair number is then shown in SANDALYE_X.
    ''' </summary>
    Private Sub Satir_Double_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If RestorantMi = False Then Exit Sub

        Dim s As Satir = TryCast(sender, Satir)
        SecimiKaldir()

        For Each c As Satir In urunlerPanel.Controls
            If c.TahsilEdildi Then Continue For
            If c.Sandalye = s.Sandalye AndAlso c.Barkod.Trim.Equals(PosGarsoniyeUrunu.Trim) = False Then
                c.Secilimi = True
            End If
        Next

        SANDALYE_X.Text = s.Sandalye.ToString
    End Sub

    Private Sub TumunuSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TUMUNU_SEC.Click
        ' Restaurant screens with Mars on use the Mars selection; all others select by group or
        ' select everything.
        If RestorantMi AndAlso MarsVar Then
            MarslanacaklariSec()
        Else
            TumnuVeyaGurubuSec()
        End If
    End Sub

    ''' <summary>
    ''' Selects every row whose Mars is not 2, except the PosGarsoniyeUrunu row. Unlike the other
    ''' selectors, it does not skip paid rows.
    ''' </summary>
    Private Sub MarslanacaklariSec()
        SecimiKaldir()

        For Each c As Satir In urunlerPanel.Controls
            If c.Mars <> 2 AndAlso c.Barkod.Trim.Equals(PosGarsoniyeUrunu.Trim) = False Then
                c.Secilimi = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' The Stok values of the selected rows are collected before SecimiKaldir, because clearing the
    ''' selection would lose them. With nothing selected, every unpaid row is selected. Otherwise
    ''' each collected Stok widens the selection to its group. Example: rows with Stok 5 and 7
    ''' selected lead to GrubuSec(5) and then GrubuSec(7), and their results add up.
    ''' </summary>
    Private Sub TumnuVeyaGurubuSec()
        Dim grupLer As New List(Of Long)
        For Each c As Satir In urunlerPanel.Controls
            If c.Secilimi = True AndAlso grupLer.Contains(c.Stok) = False Then
                grupLer.Add(c.Stok)
            End If
        Next
        SecimiKaldir()

        If grupLer.Count = 0 Then
            TumunuSec()
        Else
            For c As Integer = 0 To grupLer.Count - 1
                GrubuSec(grupLer(c))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills stokId from the local named query POS_AYNIGRUPTAN_URUNLERI_VER, using this document's
    ''' Id and the given stok. It then marks the unpaid rows whose Stok is in that list. Rows
    ''' already selected stay selected.
    ''' </summary>
    Private Sub GrubuSec(ByVal stok As Long)
        Dim stokId As New ArrayList
        Dim dict As New Hashtable
        dict.Add("POS_GECICI", Id)
        dict.Add("STOK", stok)
        DblLocal.SetControlData(stokId, "POS_AYNIGRUPTAN_URUNLERI_VER", dict)

        For Each c As Satir In urunlerPanel.Controls
            If c.TahsilEdildi Then Continue For
            If stokId.Contains(c.Stok) Then
                c.Secilimi = True
            End If
        Next
    End Sub

    Private Sub TumunuSec()
        For Each c As Satir In urunlerPanel.Controls
            If c.TahsilEdildi = False Then
                c.Secilimi = True
            End If
        Next
    End Sub

    Private Sub secimiKaldirBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles secimiKaldirBtn.Click
        SecimiKaldir()
    End Sub

    Private Sub ScrolOrtayaKonumlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCROL_ORTAYA_KONUMLAN.Click
        urunlerPanel.ResumeLayout(True)
        ' Centers the view: half of |VerticalScroll.Maximum − Height|. For example, Maximum 1000
        ' and Height 400 give a vertical offset of 300.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.VerticalScroll.Maximum - urunlerPanel.Height) \ 2)
        AltUstOrta()
    End Sub
    Private Sub ScrolAsagi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCROL_ASAGI.Click
        urunlerPanel.ResumeLayout(True)
        ' Moves the view 50 pixels down from the current offset.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.AutoScrollPosition.Y) + 50)
        AltUstOrta()
    End Sub
    Private Sub ScrolSonaKonumlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCROL_SONA_KONUMLAN.Click
        SonaKonumlan()
    End Sub
    Private Sub SonaKonumlan()
        urunlerPanel.ResumeLayout(True)
        ' Asks for the full VerticalScroll.Maximum as the vertical offset to reach the end of the
        ' list.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.VerticalScroll.Maximum))
        AltUstOrta()
    End Sub
#End Region

#Region " Fiyatlari duzenleyen fonksiyonlar "

    Private Sub FkIndirim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FK_INDIRIM.Click
        ' Nothing happens when the document is closed for editing or an open-table check stops the
        ' action. A refused permission check skips the dialog, but it still jumps to the label so
        ' the temporary limits are reset.
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If RestorantMi AndAlso MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 AndAlso KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then Exit Sub

        If KontrolIndirimYapabilir() = False Then
            GoTo indirim_yapilamadi
        End If
        SecimiKaldir()

        ' The customer's temporary discount is zeroed and totals are recomputed first, so
        ' ToplamLlb holds the undiscounted total the dialog starts from.
        Carii.GeciciIskonto = 0

        AltToplamAlGoster(True, True, 1, True)
        Using IndirimFrm As New IndirimFrm
            IndirimFrm.gelen.Text = ToplamLlb.Text
            IndirimFrm.PosIskontoUstLimit = _geciciPosIskontoUstLimit
            IndirimFrm.PosTanimdisiIndirim = _geciciPosTanimdisiIndirim
            IndirimFrm.ShowDialog()

            ' The dialog returns the target amount to pay, not the discount, and it is turned into
            ' a percentage off the total. Example: total 200, entered 150 gives (200−150)×100/200
            ' = 25. An empty, non-numeric or zero entry leaves the discount at 0.
            If IsNumeric(IndirimFrm.tutar.Text) AndAlso CDec_(IndirimFrm.tutar.Text, 0) > 0 Then
                Dim gelen2 = CDec_(IndirimFrm.tutar.Text, 0)

                Carii.GeciciIskonto = CDec(((CDec_(ToplamLlb.Text, 0) - gelen2) * 100) / CDec_(ToplamLlb.Text, 0))
            End If
            AltToplamAlGoster(True, True, 1, True)
        End Using
' Reached both after the dialog and from the failed permission check. The limits passed to the
' dialogs apply to a single attempt.
indirim_yapilamadi:
        _geciciPosIskontoUstLimit = 0
        _geciciPosArtirimUstLimit = 0
        _geciciPosTanimdisiIndirim = False

        TahsilatMenuDegis()
    End Sub

    Private Sub Arttirim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ARTTIRIM.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If RestorantMi AndAlso MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 AndAlso KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then Exit Sub

        If KontrolArttirimYapabilir() = False Then GoTo artirim_yapilamadi
        ' The markup on unpaid rows is reset to 0 before the dialog, so the totals it starts from
        ' carry no old markup.
        SecimiKaldir()
        ArttirimUygula(0)
        Dim yuzde As Decimal

        Using art As New ArtttirimFrm
            art.GeciciPosArtirimUstLimit = _geciciPosArtirimUstLimit
            art.PosTanimdisiIndirim = _geciciPosTanimdisiIndirim

            Dim toplamBedeli As Decimal
            ' The document total given to the dialog is the displayed total plus the displayed
            ' discount amount.
            toplamBedeli = CDec_(ToplamLlb.Text, 0) + CDec_(YAPILAN_ISKONTO.Text, 0)
            art.BelgeToplami = toplamBedeli
            art.ShowDialog()
            yuzde = art.Yuzde
        End Using

        ' A negative percentage from the dialog is applied as 0.
        If yuzde < 0 Then
            yuzde = 0
        End If

        ArttirimUygula(yuzde)
artirim_yapilamadi:
        _geciciPosArtirimUstLimit = 0
        _geciciPosIskontoUstLimit = 0
        _geciciPosTanimdisiIndirim = False

        TahsilatMenuDegis()
    End Sub

    ''' <summary>
    ''' Writes the same markup percentage on every unpaid row and calls Degisti on each. Totals are
    ''' recomputed once, after the loop.
    ''' </summary>
    Private Sub ArttirimUygula(ByVal yuzde As Decimal)
        For Each c As Satir In urunlerPanel.Controls
            If c.TahsilEdildi Then Continue For

            c.Arttirim = yuzde
            c.Degisti()
        Next
        AltToplamAlGoster(True, True, 1, True)
    End Sub

#End Region

#Region " Iptal Islemi "

    Private Sub FisIptal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FIS_IPTAL.Click
        Try
            ' An empty list or a non-positive total exits before the button is disabled. Finally
            ' still runs and enables it again.
            If urunlerPanel.Controls.Count = 0 Then Exit Sub
            If Toplamlar.Tutar <= 0 Then Exit Sub

            If FIS_IPTAL.Enabled = True Then
                FIS_IPTAL.Enabled = False
            Else
                Exit Sub
            End If

            ' A remaining amount below the total means part of the bill is already paid, and
            ' cancelling is then refused.
            If KalanLbl.Text.Trim <> "" AndAlso CDec_(KalanLbl.Text, 0) < CDec_(ToplamLlb.Text, 0) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "KISMI_TAHSILATVAR_IPTAL_EDEMEZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Exit Sub
            End If

            If KontrolMasaKapandi() Then Exit Sub
            If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Exit Sub

            Dim iptalYetkisiVarmi As Boolean

            ' A user without the general cancel right can still cancel an unprinted restaurant
            ' check when FisIptalRestoranYazdirilmamis is granted. That applies only if no item on
            ' it was sent to the kitchen. Otherwise the extra password check gets the plain
            ' FisIptal right.
            If Yetki.FisIptal = False AndAlso RestorantMi AndAlso _masa.AdisyonYazildi = False AndAlso Yetki.FisIptalRestoranYazdirilmamis Then
                If urunlerPanel.FisteMutfagaYazdirilmisUrunVarmi = False Then
                    iptalYetkisiVarmi = KontrolEkSifreYetkisiVarmi("FIS_IPTAL", False, True, "")
                Else
                    iptalYetkisiVarmi = KontrolEkSifreYetkisiVarmi("FIS_IPTAL", False, Yetki.FisIptal, "")
                End If
            Else
                iptalYetkisiVarmi = KontrolEkSifreYetkisiVarmi("FIS_IPTAL", False, Yetki.FisIptal, "")
            End If

            If iptalYetkisiVarmi = False Then
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Exit Sub
            End If

            Dim zayimi As Boolean
            ' The table content is refreshed before cancelling, in case another terminal changed
            ' it.
            MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()

            Dim iptalSebebi As String = ""
            ' When cancel reasons are defined, the reason dialog decides. OK takes its note,
            ' Cancel continues with no reason, and any other result aborts. The waste flag comes
            ' only from this dialog. Without defined reasons, a yes/no confirmation is shown
            ' instead.
            Dim dt As DataTable = DblLocal.GetDataTable("SELECT ID, AD FROM POS_IPTAL_SEBEBI ")
            If IsNothing(dt) = False AndAlso dt.Rows.Count > 0 Then
                Using f As New iptalsebebiFRM
                    f.Dt = dt
                    f.ShowDialog()
                    Select Case f.DialogResult
                        Case System.Windows.Forms.DialogResult.OK
                            iptalSebebi = f.nottext.Text
                        Case System.Windows.Forms.DialogResult.Cancel
                            iptalSebebi = ""
                        Case Else
                            Exit Sub
                    End Select
                    zayimi = CBool_(f.ZAYI.Checked, False)
                End Using
            Else
                Using sor As New SorMesajciFrm
                    sor.MesajMetni = "IPTAL_ONAYI"
                    If sor.ShowDialog <> DialogResult.OK Then
                        Exit Sub
                    End If
                End Using
            End If

            ' The document is saved before any cancel step, so the cancel works on a stored
            ' record.
            Kaydet(0, Nothing, "FisIptalClick")

            If zayimi = False Then
                ' With a cash-register brand set, the cancel document goes to the device first.
                ' The receipt is cancelled in the program only if the device call succeeds, and
                ' the device's reason gets a prefix.
                If YazarkasaMarkasi <> 0 Then
                    Dim y As New BelgeTipi With {.Rpi = Me.Id.ToString, .Iptal = True, .Not1 = GetBelgeNotu(), .IptalSebebi = iptalSebebi}
                    y.Tipi = BelgeTipi.Tip.Fis
                    If YeniNesilKasayaYaz(y) Then
                        iptalSebebi = "Kasada iptal edildi / " & y.IptalSebebi
                        FisiIptalEt(iptalSebebi)
                    End If
                Else
                    FisiIptalEt(iptalSebebi)
                End If
            Else
                ' Waste path: every row whose IslemDurumu is not 7 is marked Zayi. Without a cash
                ' register, the document is then closed through IkramKapat instead of being
                ' cancelled.
                For Each c As Satir In urunlerPanel.Controls
                    If c.IslemDurumu <> 7 Then
                        c.Zayi()
                        c.Degisti()
                    End If
                Next

                AltToplamAlGoster(True, True, 1, True)
                If YazarkasaMarkasi <> 0 Then
                    Dim y As New BelgeTipi With {.Rpi = Me.Id.ToString, .Iptal = True, .Not1 = GetBelgeNotu(), .IptalSebebi = iptalSebebi}
                    y.Tipi = BelgeTipi.Tip.Fis
                    If YeniNesilKasayaYaz(y) Then
                        iptalSebebi = "Kasada iptal edildi / " & y.IptalSebebi
                        FisiIptalEt(iptalSebebi)
                    End If
                Else
                    IkramKapat()
                End If
            End If
        Finally
            FIS_IPTAL.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The total before deletion is kept for Kaydetiptal, because removing the rows changes
    ''' Toplamlar.
    ''' </summary>
    Private Sub FisiIptalEt(iptalSebebi As String)
        Dim eskiTutar = Toplamlar.Tutar
        Dim kayitSetiVerIptal As New ArrayList

        If urunlerPanel.Controls.Count > 0 Then
            If KontrolMasaKapandi() Then Exit Sub

            ' In restaurant mode a kitchen cancel slip is printed. When IptalAdisyonu is on and a
            ' table is linked, a check cancel is printed as well.
            If RestorantMi Then
                Using fr As New FastreportClas
                    fr.MutfagaYazIptalMasa(Id, False, iptalSebebi)
                    If IptalAdisyonu AndAlso _masa.GetId > 0 Then
                        fr.AdisyonYazIptal(Id, _masa.GetId, False)
                    End If
                End Using
            End If
        End If

        ' Runs from the last index down, so a control UrunDisponse takes out of the collection
        ' does not shift the indexes still to be visited. Only rows whose Sil returns True add
        ' their KayitSetiVerIptal and are disposed.
        For s As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim c As Satir = TryCast(urunlerPanel.Controls.Item(s), Satir)
            If IsNothing(c) Then Continue For

            If c.Sil(False, "") Then
                kayitSetiVerIptal.Add(c.KayitSetiVerIptal)
                UrunDisponse(c)
            End If
        Next

        AltToplamAlGoster(True, True, 1, True)
        urunlerPanel.SeciliUrunSayisi = 0

        SolButonPaneliniDuzenle(1, 0)
        KaydetBirlestirilenMasalariSil()
        ' With the package integration on and a package id above 0, that package is marked as
        ' cancelled.
        If NorsatiaPaketEntegrasyonuVarmi AndAlso NorsatiaPaketId > 0 Then
            NorsatiaPaketSync.GetInstance.PaketStatusDegistir(NorsatiaPaketId, NorsatiaPaketSync.Status.IptalEdildi, "", 0)
        End If

        Kaydetiptal(iptalSebebi, kayitSetiVerIptal, False, eskiTutar)

    End Sub

    ''' <summary>
    ''' Works only without a cash register. It books the remaining amount as cash and then closes
    ''' the document if nothing is left to pay.
    ''' </summary>
    Private Sub IkramKapat()
        Dim diziynagirmedi As Boolean

        If YazarkasaMarkasi = 0 Then
            Dim tutar = CDec_(KalanLbl.Text, 0)
            ' The cash entry is capped at the document total. For example, a remaining 120 on a
            ' total of 100 books 100 to KullaniciKasasi, with rate 1 on both sides.
            If tutar > Toplamlar.Tutar Then
                tutar = Toplamlar.Tutar
            End If

            If tutar <> 0 Then
                Dim tahsilat = New Tahsilat With {.Id = 0, .KartId = KullaniciKasasi, .Ad = SabitText.Nakit, .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .DovizAdBorc = DovizAdId, .KurBorc = 1, .Alacak = tutar, .Borc = 0, .Indirim = 0, .ParaUstu = 0}
                Toplamlar.SetTahsilat = tahsilat
            End If

            AltToplamAlGoster(True, False, 1, True)
            tutar = CDec_(KalanLbl.Text, 0)
            Dim kaydetbasarili = True
            ' An unsaved document (Id 0) is saved here first. diziynagirmedi then skips the second
            ' save below, so the record is not written twice.
            If Id = 0 Then
                kaydetbasarili = Kaydet(0, Nothing, "IkramKapat-1")
                diziynagirmedi = True
            End If

            If kaydetbasarili = True Then
                ' If money is still due after the cash entry, nothing further happens. Otherwise
                ' points are recorded for a non-default customer, the document is saved in mode 1,
                ' and printing runs. After that, the form closes or a new document starts,
                ' depending on TahsilattaMasayiKapat.
                If tutar <= 0 Then
                    If Carii.Id <> VarsayilanCari Then KaydetPuan(1)
                    If diziynagirmedi = False Then kaydetbasarili = Kaydet(1, Nothing, "IkramKapat-2")
                    If kaydetbasarili = True Then
                        Dim belgeBilgi As New BelgeTipi
                        YazFisBitiminde(belgeBilgi, False, True)

                        If Yetki.TahsilattaMasayiKapat Then
                            UrunleriTemizle()
                            Me.Close()
                        Else
                            Yeni(Nothing, 0, 0, -1, "")
                        End If
                    Else
                        Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
                End If
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints at the end of a document. An expense voucher also prints its coupon. The
    ''' cash-register path prints whenever printers are defined. Otherwise PosFisBitimindeAdisyon
    ''' decides: 2 prints automatically, 3 asks through YaziciSorFrm, and any other value prints
    ''' nothing. Both 2 and 3 need printer "1" to exist.
    ''' </summary>
    Private Sub YazFisBitiminde(ByVal belgeBilgi As BelgeTipi, yazarkasami As Boolean, fisIseYazilacakmi As Boolean)
        If TahsilattanSonraKasayaYaz Then YazMutfagaTahsilatSonrasi()
        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
            KuponYaz()
        End If

        If yazarkasami Then
            If TanimliYazicilar.Count > 0 Then
                BelgeYaz(belgeBilgi, False, fisIseYazilacakmi, True)
            End If
        Else
            Select Case Yetki.PosFisBitimindeAdisyon
                Case 2
                    If TanimliYazicilar.Count > 0 AndAlso FindYazici("1") Then
                        BelgeYaz(belgeBilgi, False, fisIseYazilacakmi, False)
                    End If
                Case 3
                    If TanimliYazicilar.Count > 0 AndAlso FindYazici("1") Then
                        Using yaziciSor As New YaziciSorFrm
                            If yaziciSor.ShowDialog = Windows.Forms.DialogResult.OK Then
                                BelgeYaz(belgeBilgi, yaziciSor.Dizaynmi, fisIseYazilacakmi, False)
                            End If
                        End Using
                    End If
            End Select
        End If
    End Sub

    Private Sub KuponYaz()
        ' Prints only when the totals contain a coupon.
        If Toplamlar.IsThereKupon Then
            Using fr As New FastreportClas
                fr.Kupon(Id, False)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Picks the printout by document type. Fatura and EArsiv use FaturaYaz, EFatura uses the
    ''' receipt layout, and the expense voucher and the dispatch note have their own printers. A
    ''' plain receipt prints only when printers are defined and fisIseYazilacakmi is set, and the
    ''' kitchen copy follows if that setting is on.
    ''' </summary>
    Private Sub BelgeYaz(ByVal belgeBilgi As BelgeTipi, ByVal dizaynMi As Boolean, ByVal fisIseYazilacakmi As Boolean, Optional ByVal yazarkasami As Boolean = False)
        If urunlerPanel.Controls.Count = 0 Then Exit Sub

        Dim fisYazildi = False
        If belgeBilgi.Tipi = BelgeTipi.Tip.Fatura Then
            FaturaYaz(belgeBilgi, dizaynMi)
        ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.EFatura Then
            Using fr As New FastreportClas
                fr.FisYaz(Id, dizaynMi, Carii.Id, False, 0)
            End Using
        ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.EArsiv Then
            FaturaYaz(belgeBilgi, dizaynMi)
        ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
            GiderPusulasiYaz(dizaynMi, False)
        ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.Irsaliye Then
            IrsaliyeYaz(dizaynMi, False)
        ElseIf TanimliYazicilar.Count > 0 Then
            If fisIseYazilacakmi Then
                fisYazildi = True
                Using fr As New FastreportClas
                    fr.FisYaz(Id, dizaynMi, Carii.Id, False, 0)
                    If Yetki.PosFisBitimindeMutfagaOtomatikYazdir Then
                        fr.MutfagaYaz(Id, dizaynMi, 1)
                    End If
                End Using
            End If
        End If

        ' fisYazildi stays False for every non-receipt type. So on the cash-register path with
        ' setting 3, the user is also offered a receipt after those documents.
        If TanimliYazicilar.Count > 0 AndAlso fisYazildi = False Then

            If yazarkasami AndAlso Yetki.PosFisBitimindeAdisyon = 3 Then
                Using yaziciSor As New YaziciSorFrm
                    If yaziciSor.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Using fr As New FastreportClas
                            fr.FisYaz(Id, yaziciSor.Dizaynmi, Carii.Id, False, 0)
                            If Yetki.PosFisBitimindeMutfagaOtomatikYazdir Then
                                fr.MutfagaYaz(Id, dizaynMi, 1)
                            End If

                        End Using
                    End If
                End Using
            End If
        End If
    End Sub

#End Region

#Region " Ikram Islemi"

    Private Sub FisIkram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FIS_IKRAM.Click
        Try
            ' Same guards as cancelling: a non-empty list, a positive total, an open table and an
            ' open-table check. The button is then disabled until Finally.
            If urunlerPanel.Controls.Count = 0 Then Exit Sub
            If Toplamlar.Tutar <= 0 Then Exit Sub
            If KontrolMasaKapandi() Then Exit Sub
            If RestorantMi AndAlso MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 AndAlso KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then Exit Sub

            If FIS_IKRAM.Enabled = True Then
                FIS_IKRAM.Enabled = False
            Else
                Exit Sub
            End If

            ' On a refused permission, the message is shown and the handler exits. Finally enables
            ' the button and refreshes the payment menu.
            If KontrolEkSifreYetkisiVarmi("IKRAM", False, Yetki.Ikram, "") = False Then
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "IKRAM_YETKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                FIS_IKRAM.Enabled = True
                Exit Sub
            End If

            If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Exit Sub
            MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()

            ' True means the user aborted the reason or confirmation dialog.
            If IkramSebebiSorCik() Then Exit Sub

            ' With no payment taken yet, every unpaid row with a price above 0 becomes ikram. A
            ' row with IslemDurumu 2 first goes through Iade, and promotions are removed before
            ' Ikram.
            If Toplamlar.GetTahsilatTotal = 0 Then
                For s As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
                    Dim c As Satir = TryCast(urunlerPanel.Controls.Item(s), Satir)

                    If IsNothing(c) = False AndAlso (c.Fiyat > 0 And c.TahsilEdildi = False) Then
                        If c.IslemDurumu = 2 Then
                            c.Iade()
                        End If

                        c.PromasyonuSil()
                        c.Ikram()
                        c.Degisti()
                    End If
                Next
            Else
                ' With payments already taken, the rows are kept and a temporary discount brings
                ' the total down to the amount already paid. Example: total 200 with 50 paid gives
                ' (200−50)×100/200 = 75%.
                Carii.GeciciIskonto = CDec(((CDec_(ToplamLlb.Text, 0) - CDec_(Toplamlar.GetTahsilatTotal, 0)) * 100) / CDec_(ToplamLlb.Text, 0))
            End If
            ' IkramKapat then books any remainder as cash and closes the document. Merged tables
            ' are removed and the selection is reset.
            AltToplamAlGoster(True, False, 1, True)
            IkramKapat()
            KaydetBirlestirilenMasalariSil()
            urunlerPanel.SeciliUrunSayisi = 0
            SolButonPaneliniDuzenle(1, 0)
        Finally
            FIS_IKRAM.Enabled = True
            TahsilatMenuDegis()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the ikram must be aborted. With reasons defined, OK saves the chosen text
    ''' as an IKRAM note and refreshes the document note, Cancel continues without a note, and any
    ''' other result aborts. Without reasons, only an OK on the confirmation form lets it continue.
    ''' </summary>
    Private Function IkramSebebiSorCik() As Boolean
        Dim dt As DataTable = DblLocal.GetDataTable("SELECT ID, AD FROM POS_IKRAM_SEBEBI ")
        If IsNothing(dt) = False AndAlso dt.Rows.Count > 0 Then
            Using f As New IkramSebebiFrm
                f.Dt = dt
                f.ShowDialog()
                Select Case f.DialogResult
                    Case System.Windows.Forms.DialogResult.OK
                        Dim n As New Notlar
                        n.NewSave(Id, f.nottext.Text, Notlar.Tip.IKRAM)
                        BelgeNotuGuncelle()
                    Case System.Windows.Forms.DialogResult.Cancel
                    Case Else
                        Return True
                End Select
            End Using
        Else
            Using SorMesajciFrm
                SorMesajciFrm.MesajMetni = "IKRAM_ONAYI"
                If SorMesajciFrm.ShowDialog <> DialogResult.OK Then
                    Return True
                End If
            End Using
        End If
        Return False
    End Function

#End Region

#Region " Tahsilat islemleri "

    Private Sub GiderPusulasi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GIDER_PUSULASI.Click
        ' When old-receipt scanning is required for returns, the button works only if the document
        ' type was already set to expense voucher.
        If EskiFisBarkoduOkutulmadanIadeYapilmaz Then
            If _geciciBelgeTipiGiderPusulasimi = False Then
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ESKI_FIS_BARKODU_OKUTULMADAN_IADE", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Exit Sub
            End If
        End If

        Dim guncellenecekmi As Boolean = True
        Try
            ' With no sale on screen, the button only switches the document type, based on the
            ' user's answer, and recolors the panel. Answering yes also skips the payment-menu
            ' refresh in Finally.
            If urunlerPanel.Controls.Count = 0 OrElse Toplamlar.Tutar <= 0 Then
                If SorSoru("BELGE_TIPINI_GIDER_PUSULASI_OLARAK_AYARLA", "DIKKAT", "", False, True, True) Then
                    _geciciBelgeTipiGiderPusulasimi = True
                    guncellenecekmi = False
                Else
                    _geciciBelgeTipiGiderPusulasimi = False
                End If
                UrunlerPanelZeminRengi()
                Exit Sub
            End If

            If KontrolMasaKapandi() Then Exit Sub
            If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Exit Sub
            If RestorantMi AndAlso MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 AndAlso KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then Exit Sub
            MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()

            ' Mode 2 starts payment as an expense voucher. Errors are logged and shown, and the
            ' payment button is enabled again in Finally.
            TahsilatIslemi(GIDER_PUSULASI, 2, False)
        Catch ex As Exception
            GetLog(GetType(Pos_ekrani).ToString()).WriteError(ex)
            Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        Finally
            KT_TAHSILAT.Enabled = True
            If guncellenecekmi Then TahsilatMenuDegis()
        End Try
    End Sub

    Private Sub Tahsilat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KT_TAHSILAT.Click
        ' Mode 0 starts a normal payment.
        TahsilatIslemi(KT_TAHSILAT, 0, False)
    End Sub

#End Region

End Class
