Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles
Imports System.Xml
Imports CashRegister
Imports CashRegister.Model
Imports Dapper
Imports DeliveryHero
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports EFaturaUtil
Imports Entegrasyon
Imports Entegrasyon.Uyumsoft
Imports ErgosisReader
Imports FastReport
Imports Hugin.POS
Imports Hugin.POS.CompactPrinter.FP300
Imports ImpProSimDLLNet
Imports SybenoMobil
Imports Inpos.KafeSoft.Model
Imports IntegrationCore.Integrators
Imports IntegrationCore.Integrators.BeMid
Imports IntegrationCore.Integrators.DeliveryHero
Imports IntegrationCore.Integrators.Dtos
Imports IntegrationCore.Integrators.Entegratorler
Imports IntegrationCore.Integrators.Migros
Imports IntegrationCore.Integrators.Model
Imports IntegrationCore.Integrators.Sinyform
Imports IntegrationCore.Integrators.Super
Imports IntegrationCore.Integrators.Trendyol
Imports IntegrationCore.Integrators.YemekSepeti
Imports IntegrationCore.YemekSepeti.YemekSepetiDto
Imports InposMobil
Imports Migros
Imports Ortak
Imports Ortak.Model
Imports PCPOSOKC
Imports PrivateCard
Imports SeriNo
Imports TaxManager
Imports Trendyol
Imports UretimDll
Imports Utility
Imports Utility.Enumlar
Imports Utility.Model
Imports Yazarkasa
Imports YemekSepetiDto
Imports YurticiLojistik.POS
Imports System.Linq.Expressions

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the remaining amount; its font is replaced in the constructor after
    ''' InitializeComponent.
    ''' </summary>
    Friend WithEvents LabelKalan As P_POS.MyNumericLabelControl
    Friend WithEvents LabelToplam As P_POS.MyNumericLabelControl
    Friend WithEvents LabelBelgeNotu As DevExpress.XtraEditors.LabelControl
    Friend WithEvents KT_TAHSILAT As P_POS.MyPosTahsilatButon
    Friend WithEvents PERSONEL As System.Windows.Forms.Button
    Friend WithEvents urunlerPanel As P_POS.MyUrunlerPanel
    Friend WithEvents CEKMECE As System.Windows.Forms.Button
    Friend WithEvents SATIS_PANEL As P_POS.MyTableLayoutPanel

    ''' <summary>
    ''' Several of the fields below are initialised with Nothing; for Long and Decimal that is zero
    ''' in Visual Basic, so they all start at 0, the same as an explicit 0.
    ''' </summary>
    Public GeciciFiyatId As Long = 0
    Public Toplamlar As Toplamlar
    Public MasalardanGeldi As Boolean = False
    Private _masa As masaBtn
    Public PuanPara As Decimal = Nothing
    Public PosSiparisTipi As Long = 1
    Public PakettenGelenCari As Long = Nothing
    Public PakettenGelenAdres As Long = Nothing
    Public Refnumber As UInt64 = 0
    Public FisLimitiAsmaOnayi As Boolean = False
    Public MerkezId As Long = Nothing

    Public Carii As Cari
    Dim _fiyatGor As Boolean = False
    Dim _mutfagaYazildi As Boolean = False
    Dim _masaYenimi As Boolean = False
    Dim _geciciGarsoniye As Decimal = Nothing

    Dim _hasPromosyonUrun As Boolean = False
    Dim _hasPromosyonToplam As Boolean = False
    Dim _geciciPosIskontoUstLimit As Decimal = Nothing
    Dim _geciciPosArtirimUstLimit As Decimal = Nothing
    Dim _geciciPosTanimdisiIndirim As Boolean = False
    Private _posPaketDurumu As Integer = 1
    Private _redSebebi As String = String.Empty
    Dim _urunlerRemove As Boolean = True
    Dim _urunlerAdd As Boolean = True
    Private _downTusuIleKimSecilmis As Integer = -1

    Private _duzenlemeModunaGecildi As Boolean = False
    Public YenimiAcildi As Boolean = True
    Private _isVisibleMenuButonmuTahsilat As Boolean = True

    ''' <summary>
    ''' Keys are compared with StringComparer.OrdinalIgnoreCase, so two paths differing only in
    ''' letter case share one counter entry.
    ''' </summary>
    ReadOnly _islenemeyenDosyalar As System.Collections.Generic.Dictionary(Of String, Integer) = New System.Collections.Generic.Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Private _geciciBelgeTipiGiderPusulasimi As Boolean = False
    Private _geciciSandalye As Integer = -1

    Public ENT_ID As String = String.Empty
    Public ENT_FIRMA_ID As Long = 0
    ''' <summary>
    ''' Computed once when the form is created from Sabitler.ScreenH, so a later change to that
    ''' value does not move the payment panel.
    ''' </summary>
    Private ReadOnly _tahsilatPanelY As Integer = Sabitler.ScreenH - 76
    Private ReadOnly _enterdanAranacaklar As New Queue(Of String)
    Private panelDictionary As New Dictionary(Of String, RowStyle)
    Private _tahsilatWidth As Integer = 0
    Private _tahsilatHeight As Integer = 0
    Private _tahsilatSuruyor As Boolean
    Private _bulDanGeldi As Boolean = False
    Private _ikinciEkranKurulacak As Boolean = False
    Private masaIceriginiBaskasiDegistirdiKoroluBekleyenYap As Boolean = False


    ''' <summary>
    ''' Opens the shared Buttons dialog and then runs the action it reports. SelectedEvent is preset
    ''' to BIRLESTIR, so if the dialog leaves it unchanged, the merge branch runs.
    ''' </summary>
    Private Sub StarButons_Click(sender As Object, e As EventArgs) Handles StarButons.Click


        Buttons.SelectedEvent = Buttons.ButtonsEvent.BIRLESTIR
        ' Carii.Id <> Nothing compares against 0, so a sale counts as a package only when it has a
        ' real customer other than Sabitler.VarsayilanCari.
        Buttons.PaketMi = Carii.Id <> Nothing AndAlso Carii.Id <> Sabitler.VarsayilanCari
        Buttons.MasaMi = GetMasaId() > 0
        Buttons.AdisyonYazidimi = _masa.AdisyonYazildi


        Buttons.ShowDialog()
        Select Case Buttons.SelectedEvent
            Case Buttons.ButtonsEvent.BIRLESTIR

                BirlestirEvent()
            Case Buttons.ButtonsEvent.MUTFAK_NOT
                MutfagaNotYaz(Buttons.Dizaynmi)
            Case Buttons.ButtonsEvent.MALI_ADISYON
                MaliAdisyonYaz(Buttons.Dizaynmi)
            Case Buttons.ButtonsEvent.LOKASYON_SEC
                LokasyonSecEvent()
            Case Buttons.ButtonsEvent.MASAYI_ISLEME_AC
                MasaKilidiniAc()
            Case Buttons.ButtonsEvent.MASAYI_ISLEME_KAPAT
                ' The stored procedure receives this sale's Id; the screen is then re-laid out for
                ' the printed state without reloading the lines.
                Sabitler.DblLocal.SaveRow($"EXEC POS_MASAYI_ISLEM_KAPAT @ID={Id}", True)
                AdisyonYazildiEkraniAyarla()
            Case Buttons.ButtonsEvent.TAHSILAT_ICIN_SEC
                TahsilatIcinSecEvent()
            Case Buttons.ButtonsEvent.SON_FISI_TEKRAR_YAZ
                SonFisiTekrarYaz()
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Reprints the last receipt, but only when printer "1" is configured; without a matching
    ''' POS_GECICI row nothing is printed and no message appears.
    ''' </summary>
    Private Sub SonFisiTekrarYaz()
        If Sabitler.HasYazici("1") Then
            ' Takes the newest POS_GECICI row for this PC by TARIH from the LOCAL connection, with
            ' a 120 second timeout, returning its ID and CARI.
            Dim fisUrun = DataDapper.GetValue(Of FisIdCariId)($"SELECT TOP 1 ID AS FisId,CARI AS CariId FROM POS_GECICI WHERE PC_ID = {Sabitler.PcId} ORDER BY TARIH DESC", False, 120, "LOCAL")
            If Not IsNothing(fisUrun) Then
                Sabitler.PrintFastReport.FisYaz(fisUrun.FisId, False, fisUrun.CariId, False, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds copies of the unpaid lines and lets the user pick some of them, either to take
    ''' payment for them or to split the table. The original lines are changed only in
    ''' TahsilatIsinParcalaSec, after the dialog returns OK.
    ''' </summary>
    Private Sub TahsilatIcinSecEvent()
        ' Returns at once while a payment is already in progress, so the picker cannot start a
        ' second one.
        If _tahsilatSuruyor Then Exit Sub
        Dim siralanacaklar As New List(Of Satir)
        Dim promasyonUyarisi As Boolean = False
        Try
            For Each ct As Control In urunlerPanel.Controls
                Dim satir = CType(ct, Satir)
                ' Lines already paid and service-charge lines returned by ExGarsoniyeUrunuDegil
                ' are left out of the picker.
                If Not satir.TahsilEdildi AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(satir.Barkod) Then

                    If Not IsNothing(satir.Urunekleri) Then
                        For Each ekUrun In satir.Urunekleri
                            ' Sets the add-on quantities on the original line to the line quantity
                            ' before copying. This happens even if a later promotion line aborts
                            ' the operation.
                            ekUrun.Miktar = satir.Miktar
                        Next
                    End If


                    ' One promoted line blocks the whole operation. The loop stops here and a
                    ' message is shown instead of the dialog.
                    If satir.Promasyon > 0 Then
                        promasyonUyarisi = True
                        Exit For
                    End If

                    Dim kopyaSatir = New Satir
                    ' The copy carries the bundled-item copies and add-on copies, so the dialog
                    ' sees each line complete; the selection state is copied separately on the
                    ' next line.
                    Pos_Ekrani_Method.UrunKopyala(Id, satir, kopyaSatir, Pos_Ekrani_Method.BirlikteSatilanKopyalari(satir), 0, Pos_Ekrani_Method.UrunEkiKopyalari(satir, 0))
                    kopyaSatir.Secilimi = satir.Secilimi
                    siralanacaklar.Add(kopyaSatir)
                End If
            Next

            If promasyonUyarisi Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PROMASYON_VARSA_BU_ISLEM_KULLANILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If

            If siralanacaklar.Count > 0 Then
                Using ff As New TahsilatIcinUrunSec(siralanacaklar, Id, GetMasaId() > 0)
                    ff.ShowDialog()
                    If ff.DialogResult = DialogResult.OK Then
                        Dim info = ff.Info
                        If Not IsNothing(info) Then
                            ' The permission check applies only to the payment path; a table split
                            ' (IsMasaBol) goes ahead without TahsilatEkraniAcilabilir.
                            If Not info.IsMasaBol AndAlso Not TahsilatEkraniAcilabilir() Then
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                Exit Sub
                            End If
                            TahsilatIsinParcalaSec(info)
                        End If
                    End If
                End Using
            End If
        Finally
            ' The copies are never added to urunlerPanel, so they are disposed here on every exit
            ' path, including the early Exit Sub returns.
            For Each item In siralanacaklar
                If Not item.IsDisposed Then
                    item.Dispose()
                End If
            Next
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the panel's lines with the pieces the dialog produced. It deletes the lines in
    ''' Silinecekler, adds the unselected pieces, then the selected ones, and finally selects only
    ''' the new selected pieces before running BolMethod or TahsilatIslemi.
    ''' </summary>
    Private Sub TahsilatIsinParcalaSec(info As ParcalamaInfo)

        ' Walks backwards because deleting and disposing a line removes it from Controls, which
        ' would shift the indexes of a forward loop.
        For n = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim satir = TryCast(urunlerPanel.Controls(n), Satir)
            For Each dId In info.Silinecekler
                If dId = satir.Id Then
                    ' Yaz = False is passed with the delete info; UrunDispose runs only when Sil
                    ' returns True, so a refused delete leaves the line in place.
                    If satir.Sil(New DeleteInfo("TahsilatIcinParcalama", "TahsilatIcinParcalama") With {.Yaz = False}) Then
                        UrunDispose(satir)
                    End If
                End If
            Next
        Next
        For Each newid In info.SecilMEyecekler
            newid.Secilimi = False
            Dim satir = New Satir()
            ' The dialog's objects are copied into fresh Satir controls. Secilimi is cleared
            ' first, so the copies enter the panel unselected.
            Pos_Ekrani_Method.UrunKopyala(Me.Id, newid, satir, Nothing, 0, Nothing)
            urunlerPanel.Controls.Add(satir)
            satir.Degisti(False)
            UrunEvent(satir)
        Next

        Dim idler = New List(Of Long)
        For Each newid In info.Secilecekler
            newid.Secilimi = False
            Dim satir = New Satir()
            Pos_Ekrani_Method.UrunKopyala(Me.Id, newid, satir, Nothing, 0, Nothing)
            urunlerPanel.Controls.Add(satir)
            satir.Degisti(False)
            UrunEvent(satir)
            ' Records the Ids of the new lines that must end up selected; they are compared after
            ' every line has been deselected.
            idler.Add(satir.Id)
        Next
        XIkinciEkranaTumUrunleriEkle()
        ' Selection is reset to zero, every line is deselected, and the count is reset again
        ' before only the recorded Ids are reselected below.
        urunlerPanel.SeciliUrunSayisi = 0
        For Each xsatir As Satir In urunlerPanel.Controls
            xsatir.Secilimi = False
        Next
        urunlerPanel.SeciliUrunSayisi = 0
        For Each cntrl As Control In urunlerPanel.Controls
            Dim xsata As Satir = cntrl

            If idler.Contains(xsata.Id) Then
                xsata.Secilimi = True
            End If

        Next
        ' If no new line ends up selected, neither the split nor the payment starts; the second
        ' screen is still refreshed at the end.
        If urunlerPanel.SeciliUrunSayisi > 0 Then
            If info.IsMasaBol Then
                BolMethod()
            Else
                TahsilatIslemi(KT_TAHSILAT, 0, 0)
            End If

        End If
        XIkinciEkranaTumUrunleriEkle()
    End Sub

    ''' <summary>
    ''' Row-level version of the extras menu, with the currently selected product passed in.
    ''' DEGISIM_FISI is preset, so an unchanged choice prints an exchange slip.
    ''' </summary>
    Private Sub SatirStar_Click(sender As Object, e As EventArgs) Handles SATIR_STAR.Click
        Try

            ButtonsSatir.SelectedEvent = ButtonsSatir.ButtonsSatirEvent.DEGISIM_FISI
            ButtonsSatir.Stok = urunlerPanel.SeciliUrun()
            ButtonsSatir.ShowDialog()
            Select Case ButtonsSatir.SelectedEvent
                Case ButtonsSatir.ButtonsSatirEvent.DEGISIM_FISI
                    DegisimFisiIslem()
                Case ButtonsSatir.ButtonsSatirEvent.DEGISIM_FISI_DIZAYN
                    DegisimFisiIslem(True)
                Case ButtonsSatir.ButtonsSatirEvent.PAKET
                    PaketIslem()
                Case ButtonsSatir.ButtonsSatirEvent.PERSONEL
                    PersonelIslem()
                Case ButtonsSatir.ButtonsSatirEvent.GARSON_ISTEGI_IPTAL
                    GarsonIstegiIptal()
                Case ButtonsSatir.ButtonsSatirEvent.TAHSILAT_ICIN_SEC
                    TahsilatIcinSecEvent()
                Case ButtonsSatir.ButtonsSatirEvent.AD_ETIKETI
                    AdEtiketi()
                Case ButtonsSatir.ButtonsSatirEvent.AD_ETIKETI_DIZAYN
                    AdEtiketi(True)
                Case Else

            End Select
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Asks for a name and prints a name label for the sale. A blank name, or a table that is
    ''' already closed, ends the method before anything is saved.
    ''' </summary>
    Private Sub AdEtiketi(Optional dizaynMi As Boolean = False)
        Dim ad As String
        Using f As New EtiketAd
            f.ShowDialog()
            ad = f.AD.Text.Trim
        End Using
        If ad.ExEmpty() Then Exit Sub
        If KontrolMasaKapandi(BelgeDurumuOku()) Then Exit Sub
        ' The label is printed only after Kaydet returns True; otherwise the KAYIT_YAPILA_MADI
        ' message is shown and nothing is printed.
        If Kaydet(0, Nothing, "AdEtiketi", Nothing, DateTime.MinValue, False) Then
            YazAdEtiketi(dizaynMi, ad)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Cancels the waiter request on each selected line and deselects it, unless the document is
    ''' closed for editing.
    ''' </summary>
    Private Sub GarsonIstegiIptal()
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        For Each cntrl As Control In urunlerPanel.Controls
            ' Each control is cast directly to Satir, so the panel is expected to hold only Satir
            ' controls.
            Dim satir As Satir = cntrl
            If satir.Secilimi Then
                satir.GarsonIstegiIptal()
                satir.Secilimi = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Flips the package flag of each selected line; a line toggled twice returns to its previous
    ''' state.
    ''' </summary>
    Private Sub PaketIslem()
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        For Each cntrl As Control In urunlerPanel.Controls
            Dim satir As Satir = cntrl
            If satir.Secilimi Then
                satir.Paket = Not satir.Paket
                satir.Degisti(False)
            End If
        Next
        ' Totals are recalculated once after the loop rather than per line.
        AltToplamAlGoster(False, True, 1, True)
    End Sub

    ''' <summary>
    ''' Saves the sale and then prints an exchange slip, using the design mode when dizaynMi is
    ''' True; a closed table stops it before saving.
    ''' </summary>
    Private Sub DegisimFisiIslem(Optional dizaynMi As Boolean = False)
        If KontrolMasaKapandi(BelgeDurumuOku()) Then Exit Sub
        If Kaydet(0, Nothing, "DegisimFisi_Click", Nothing, DateTime.MinValue, False) Then
            YazDegisimFisi(dizaynMi)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    Private Sub CEKMECE_Click(sender As Object, e As EventArgs) Handles CEKMECE.Click
        CekmeceEvent()
    End Sub

    ''' <summary>
    ''' Opens the cash drawer after a permission check. A user without the Cekmece right can still
    ''' go ahead through KontrolEkSifreIleYetkisiVarmi.
    ''' </summary>
    Private Sub CekmeceEvent()
        Dim kontrolEt = True
        If Not Sabitler.Yetki.Cekmece Then
            kontrolEt = KontrolEkSifreIleYetkisiVarmi("CEKMECE", True, Sabitler.Yetki.Cekmece, "")
        End If
        If kontrolEt Then
            ' With OncelikliCekmece only the default drawer command runs and the cash-register
            ' path is skipped.
            If Sabitler.Yetki.OncelikliCekmece Then
                Sabitler.CashBoxOpen()
                CekmeceAcildi()
            Else
                ' Sends the open command through the register of the recognised brand, if there is
                ' one.
                Select Case YazarKasaUtil.Marka
                    Case YazarKasaUtil.Markalar.Vera
                        VeraMain.GetInstance.ParaCekmecesiniAc()
                        CekmeceAcildi()
                    Case YazarKasaUtil.Markalar.Hugin
                        HuginMain.GetInstance.ParaCekmecesiniAc()
                        CekmeceAcildi()
                    Case YazarKasaUtil.Markalar.Mx
                        VerifonMxMain.GetInstance.ParaCekmecesiniAc()
                        CekmeceAcildi()
                    Case Else
                ' This block runs only when no brand above matched. A generic register with a
                ' drawer is tried first and Sabitler.CashBoxOpen is the fallback when it fails;
                ' any other case uses CashBoxOpen directly.
                If YazarKasaUtil.Marka.IsGeneric AndAlso YazarKasaUtil.Marka.HasCekmece Then
                    Dim retn As CashRegister.Result(Of String) = GenericCashRegister.GetInstance.CashDrawerOpen()
                    If retn.IsFail Then
                        Sabitler.CashBoxOpen()
                    End If
                    CekmeceAcildi()
                Else
                    Sabitler.CashBoxOpen()
                    CekmeceAcildi()
                End If
                End Select
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)

        End If
        ' Runs on every path, including a refused permission, so the barcode input is always
        ' cleared.
        BarkodTemizle(True)
    End Sub

    Private Sub BEKLET_Click(sender As Object, e As EventArgs) Handles BEKLET.Click
        ' Parking a sale is allowed only when no table is attached (GetMasaId() <= 0).
        If GetMasaId() <= 0 Then
            BekleyeneEkle()
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MASA_SECILI_IKEN_BUISLEM_YAPILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    Private Sub BEKLEYEN_Click(sender As Object, e As EventArgs) Handles BEKLEYEN.Click, BEKLEYENLER.Click
        Using f As New BekleyenlerFrm()
            f.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The font changes and the setup calls must come after InitializeComponent, because they use
    ''' controls that it creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LabelKalan.Appearance.Font = New Drawing.Font("Segoe UI Semibold", 40.0!, FontStyle.Bold)
        LabelToplam.Appearance.Font = New Drawing.Font("Segoe UI Semibold", 40.0!, FontStyle.Bold)
        Kisayollar()
        YetkiKontrol()
        DuzenlemeModu(False)
    End Sub

    ''' <summary>
    ''' True when at least one mobile terminal is listed in Sabitler.MobilPosList.
    ''' </summary>
    Private Function HasMobilKasa() As Boolean
        Return Not Sabitler.MobilPosList.ExEmptyList
    End Function

    ''' <summary>
    ''' Runs the mobile-terminal payment check only when terminals exist and the totals have no
    ''' mobile register yet; in every other case it returns Devam.
    ''' </summary>
    Private Function MobilTahsilatCheck() As TahsilatCevap
        If HasMobilKasa() AndAlso Not Toplamlar.HasMobilKasa() Then
            Dim result = MobilTahsilatX()
            If result = TahsilatCevap.Bos Then
                ' A Bos answer means no terminal accepted the sale, so the receipt is removed from
                ' all mobile terminals.
                MobilKasaManage.Instance.MobilKasalardanFisiSil(Id)
            End If
            Return result
        End If
        Return TahsilatCevap.Devam
    End Function

    ''' <summary>
    ''' Asks each terminal in order and returns the first Kabul. If none accepts, it returns the
    ''' last terminal's answer, or Bos for an empty list.
    ''' </summary>
    Private Function MobilTahsilatX() As TahsilatCevap
        Dim hasError = TahsilatCevap.Bos
        For Each ac In Sabitler.MobilPosList
            hasError = ac.TahsilatKotrol(Id)
            If hasError = TahsilatCevap.Kabul Then
                Return hasError
            End If
        Next
        Return hasError
    End Function

    ''' <summary>
    ''' Created in OpenKartOkuyucu; the handler is attached with AddHandler rather than a Handles
    ''' clause.
    ''' </summary>
    Private WithEvents kartOkuyucuManage As ErgosisReader.Manage


    ''' <summary>
    ''' The first BeginInvoke moves the work onto the form's UI thread, so the reader may raise this
    ''' event from another thread. The card number is checked against the integrator of the current
    ''' firm, and only a non-empty search code is entered, through a second queued call.
    ''' </summary>
    Private Sub kartOkuyucuManage_ReadingCardNumber(ByVal CardNumber As Long)
        Me.BeginInvoke(New EventHandler(Sub(s, e)
                                            Dim aramaKodu = Sabitler.IntegratorGetir(KartNoInfoPublisher.GetFirmaId()).KartNoIceriyorMu(CardNumber.ToString)
                                            If Not String.IsNullOrEmpty(aramaKodu) Then
                                                BeginInvoke(New Action(Sub()
                                                                           YeniGiris(aramaKodu, True)
#If Not DEBUG Then
                                                                           ' The confirmation sound is compiled only into
                                                                           ' non-DEBUG builds.
                                                                           Dim snd As New Media.SoundPlayer("POS.E.wav")
                                                                           snd.Play()
#End If
                                                                       End Sub))
                                            End If
                                        End Sub))
    End Sub

    Private Sub OpenKartOkuyucu()
        If Not Sabitler.kartOkuyucuVarmi Then Exit Sub
        Try
            ' The port number comes from the setting with "COM" removed, so "COM3" becomes 3.
            kartOkuyucuManage = New ErgosisReader.Manage(Sabitler.Conv.CInt_(Sabitler.kartOkuyucuPortu.Replace("COM", ""), 0), 9600)
            AddHandler kartOkuyucuManage.ReadingCardNumber, AddressOf kartOkuyucuManage_ReadingCardNumber
            ' Any exception while creating or opening the reader is caught and ignored, so the
            ' form keeps working without a card reader.
            kartOkuyucuManage.OpenReaderPort()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Must pair with OpenKartOkuyucu: it detaches the same handler and closes the port, and it
    ''' also ignores exceptions.
    ''' </summary>
    Private Sub CloseKartOkuyucu()
        If Not Sabitler.kartOkuyucuVarmi Then Exit Sub
        Try
            RemoveHandler kartOkuyucuManage.ReadingCardNumber, AddressOf kartOkuyucuManage_ReadingCardNumber
            kartOkuyucuManage.CloseReaderPort()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets the height of row 5 of SATIS_PANEL from the note text at 20 pixels per line. Text
    ''' longer than 60 characters gains an extra line for every full 60 characters. For example, 2
    ''' lines with 130 characters give 2 + 2 = 4 lines, capped at 3 by default, so the row is 60
    ''' high; with lineCount 10 it would be 80.
    ''' </summary>
    Private Sub LabelBelgeNotuBoyAyarla(Optional lineCount As Integer = 3)
        If LabelBelgeNotu.Text.ExEmpty() Then
            ' An empty note hides the row entirely by giving it a height of zero.
            SATIS_PANEL.RowStyles(5) = New RowStyle(SizeType.Absolute, 0)
        Else
            Dim satirsayisi As Integer = Split(LabelBelgeNotu.Text.Trim, vbCrLf).Count
            If satirsayisi = 0 Then satirsayisi = 1
            If LabelBelgeNotu.Text.Length > 60 Then
                satirsayisi += LabelBelgeNotu.Text.Length \ 60
            End If
            If satirsayisi > lineCount Then
                satirsayisi = lineCount
            End If
            SATIS_PANEL.RowStyles(5) = New RowStyle(SizeType.Absolute, 20 * satirsayisi)
        End If
    End Sub

    ''' <summary>
    ''' Toggles between the short and tall note views. At 75 or less (3 lines make 60) the row
    ''' expands to up to 10 lines; a taller row returns to the 3-line cap.
    ''' </summary>
    Private Sub LabelBelgeNotu_Click(sender As Object, e As EventArgs) Handles LabelBelgeNotu.Click
        If SATIS_PANEL.RowStyles(5).Height <= 75 Then
            LabelBelgeNotuBoyAyarla(10)
        Else
            LabelBelgeNotuBoyAyarla()
        End If
    End Sub

    ''' <summary>
    ''' Async Sub: it saves the sale, optionally sends an electronic bill, sends the sale to mobile
    ''' terminals, prints the bill, and then parks or exits depending on AdisyonYazdiktanSonra.
    ''' Nothing happens when the panel has no lines.
    ''' </summary>
    Private Async Sub YazAdisyon()

        If (urunlerPanel.Controls.Count > 0) Then
            If KontrolBelgeIslemeKapadi(False) Then Exit Sub
            Dim masaId As Long = _masa.GetId()
            Dim modelId As Long = Id
            If Sabitler.IsRestorant AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso masaId > 0 Then
                ' With the restaurant and closing-check settings on, an open and occupied table
                ' found by KontrolMasaAcikVeDolu stops the print.
                If Sabitler.KontrolMasaAcikVeDolu(masaId, _masa.ToString(), "") Then Exit Sub
            End If
            ' The bill button stays disabled until the Finally block, so repeated clicks cannot
            ' start overlapping prints while the awaits run.
            ADISYON.Enabled = False

            Try


                ' The table content is reloaded if another terminal changed it, so Kaydet and the
                ' printout use current lines.
                MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()


                If Kaydet(0, Nothing, "Adisyon_Click", Nothing, DateTime.MinValue, False) Then
                    ' The electronic bill is attempted only when a sender is configured and
                    ' EAdisyon is on. Its errors are logged inside the inner Try and never stop
                    ' the printing below.
                    If Not IsNothing(FactoryFatura.GetInstance.Gonderici) AndAlso Sabitler.EAdisyon Then
                        Try
                            Dim carfk = FactoryFatura.GetInstance.Gonderici
                            Dim xmlreturns = PosAdisyonXml.Olustur(urunlerPanel.Controls, Toplamlar, Carii, carfk, Id, _masa.ToString())
                            If Not IsNothing(xmlreturns) AndAlso Not IsNothing(xmlreturns.Xml) Then
                                Dim retntest As EbelgeDonus = Nothing

                                ' Only the two integrator types handled here can send; with any
                                ' other integrator retntest stays Nothing and POS_GECICI is not
                                ' updated.
                                If (carfk.Entegrator).In(Entegratorler.Uyumsoft) Then
                                    Dim en = TryCast(FactoryFatura.GetInstance.Instance(), Uyumsoft)
                                    If Not IsNothing(en) Then
                                        retntest = en.SendAdisyonWithXml(Id, xmlreturns)
                                    End If
                                ElseIf (carfk.Entegrator).In(Entegratorler.Super) Then
                                    Dim en = TryCast(FactoryFatura.GetInstance.Instance(), Super)
                                    If Not IsNothing(en) Then
                                        retntest = en.SendAdisyonWithXml(Id, xmlreturns)
                                    End If
                                End If
                                If Not IsNothing(retntest) Then
                                    If retntest.ErrorCode = 0 Then
                                        ' Error code 0 stores the document URL and number, with
                                        ' status 1 and an empty error message; quotes are escaped
                                        ' with ReplaceTirnak because the values are built into the
                                        ' SQL text.
                                        Sabitler.DblLocal.SaveRow($"UPDATE POS_GECICI SET ADISYON_URL ='{retntest.DocumentUrl.ReplaceTirnak()}' , ADISYON_BELGE_NO='{retntest.BelgeNo.ReplaceTirnak()}' ,ADISYON_STATUS =1 ,ADISYON_ERROR_MESSAGE='' WHERE ID = {Id}", True)
                                    Else
                                        ' Any other code is stored as the status, and the message
                                        ' is cut to its first 499 characters by Mid before it is
                                        ' saved.
                                        Sabitler.DblLocal.SaveRow($"UPDATE POS_GECICI SET ADISYON_STATUS ={retntest.ErrorCode},ADISYON_ERROR_MESSAGE='{Mid(retntest.ErrorMesage, 1, 499).ReplaceTirnak()}' WHERE ID = {Id}", True)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
                        End Try
                    End If


#Region "FastReport Nasıl Yazıldıi"
                    Dim printFast As Boolean
                    Dim printerGet = AdisyonYazicisiSor()
                    ' The sale reaches the mobile terminals before printing starts, because the
                    ' await finishes first.
                    Await MobilKasaManage.Instance.MobilPosaGonder(Id)

                    ' Without a table (masaId 0), the fourth AdisyonYaz argument is True; a table
                    ' sale passes False.
                    If masaId = 0 Then
                        printFast = Sabitler.PrintFastReport.AdisyonYaz(modelId, masaId, False, True, False, 0, printerGet)
                    Else
                        printFast = Sabitler.PrintFastReport.AdisyonYaz(modelId, masaId, False, False, False, 0, printerGet)
                    End If

                    ' The printed-state layout is applied only in restaurant mode and only when
                    ' AdisyonYaz reported success.
                    If Sabitler.IsRestorant AndAlso printFast Then
                        AdisyonYazildiEkraniAyarla()
                    End If

                    ' After printing, 0 parks only package bills that have no table, a non-default
                    ' customer and PaketAdisyonundaParkEt set. 1 always parks, 2 exits the screen,
                    ' and any other value leaves the sale open.
                    If Sabitler.Yetki.AdisyonYazdiktanSonra = 0 Then
                        If Sabitler.PaketAdisyonundaParkEt AndAlso masaId = 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari Then ParkIslemi(True)
                    ElseIf Sabitler.Yetki.AdisyonYazdiktanSonra = 1 Then
                        ParkIslemi(True)
                    ElseIf Sabitler.Yetki.AdisyonYazdiktanSonra = 2 Then
                        CikisIslemi(True, True, False)
                    End If
#End Region
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            Finally
                ' Runs even when Kaydet fails or an exception escapes, so the button is always
                ' re-enabled.
                ADISYON.Enabled = True
            End Try

        End If
    End Sub


End Class
