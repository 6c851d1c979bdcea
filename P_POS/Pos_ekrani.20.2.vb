' Implements the row and cash actions of the point-of-sale screen: reprinting the last receipt,
' splitting rows off for a partial collection, the row-menu dispatcher, opening the cash drawer,
' holding tickets, checking and clearing mobile terminals, handling the card reader port, printing
' the bill and cancelling rows. Most actions work on the Satir controls inside urunlerPanel, using
' each row's Secilimi flag as the selection and urunlerPanel.SeciliUrunSayisi as the selection
' count, then refresh totals or the second screen. Actions that print call Kaydet first and stop
' with a message if saving fails. Guard checks such as KontrolBelgeIslemeKapadi,
' KontrolMasaKapandi and the permission checks run before any row is changed, and they end the
' action when they block it.
Imports Utility.Dapper
Imports Ortak
Imports Extensions
Imports P_POS.PaymentService
Imports FastReport.Math
Imports System.Web.UI.WebControls
Imports FastReport.Barcode
Imports System.ServiceModel
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraVerticalGrid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports CashRegister
Imports DevExpress.XtraEditors
Imports TaxManager

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first because the labels, shortcuts and permission-dependent
    ''' controls set up below are created there; the screen then starts with edit mode switched off.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LabelKalan.Appearance.Font = New Font("Segoe UI Semibold", 40.0F, FontStyle.Bold)
        LabelToplam.Appearance.Font = New Font("Segoe UI Semibold", 40.0F, FontStyle.Bold)
        Kisayollar()
        YetkiKontrol()
        DuzenlemeModu(False)
    End Sub

    ''' <summary>
    ''' Does nothing unless the printer keyed "1" exists. The query takes the newest POS_GECICI row
    ''' for this PC by TARIH, and its ticket id and customer id are passed to the receipt printer.
    ''' If no row comes back, nothing is printed.
    ''' </summary>
    Private Sub SonFisiTekrarYaz()
        If HasYazici("1") Then
            Dim row As FisIdCariId = DataDapper.GetValue(Of FisIdCariId)("SELECT TOP 1 ID AS FisId," &
                                                        "CARI AS CariId " &
                                                        "FROM POS_GECICI WHERE PC_ID = " & PcId & " " &
                                                        "ORDER BY TARIH DESC", False, 120, "LOCAL")
            If Not IsNothing(row) Then
                PrintFastReport.FisYaz(row.FisId, False, row.CariId, False, 0L)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds copies of the unpaid rows that pass ExGarsoniyeUrunuDegil. The dialog receives these
    ''' copies, not the live controls. As soon as any eligible row has a promotion, the loop stops
    ''' and the whole action is refused with a message. If no row is eligible, the dialog is not
    ''' shown and no message appears.
    ''' </summary>
    Private Sub TahsilatIcinSecEvent()
        Dim tahsilatIcinHazirla As List(Of Satir) = New List(Of Satir)

        Dim promasyon As Boolean = False
        For Each satir As Satir In urunlerPanel.Controls
            If satir.TahsilEdildi Then
                Continue For
            End If
            If Not Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(satir.Barkod) Then
                Continue For
            End If
            Dim kopyala As Satir = New Satir()
            Pos_Ekrani_Method.UrunKopyala(Id, satir, kopyala, Nothing, 0D, Nothing)
            If satir.Promasyon > 0 Then
                promasyon = True
                Exit For
            End If
            ' Each copy keeps the selection state of its source row, so the dialog opens with the
            ' user's current selection.
            kopyala.Secilimi = satir.Secilimi
            tahsilatIcinHazirla.Add(kopyala)
        Next
        If promasyon Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PROMASYON_VARSA_BU_ISLEM_KULLANILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        Else
            If tahsilatIcinHazirla.Count > 0 Then
                Using tahsilatIcinUrunSec As TahsilatIcinUrunSec = New TahsilatIcinUrunSec(tahsilatIcinHazirla, Id)
                    tahsilatIcinUrunSec.ShowDialog()
                    If tahsilatIcinUrunSec.DialogResult = DialogResult.OK Then
                        Dim info As ParcalamaInfo = tahsilatIcinUrunSec.Info
                        If Not IsNothing(info) Then
                            TahsilatIsinParcalaSec(info)
                        End If
                    End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the dialog's split. It removes the rows listed in info.Silinecekler and re-adds both
    ''' the unselected and the selected rows as new copies. It then selects only the new copies of
    ''' the selected rows and starts a collection on them.
    ''' </summary>
    Private Sub TahsilatIsinParcalaSec(info As ParcalamaInfo)
        Dim i As Integer


        ' Walks the controls from the end because deleting a row removes it from the collection,
        ' which would shift the indexes of a forward loop.
        For i = urunlerPanel.Controls.Count - 1 To 0 Step -1

            Dim silinecekSatir As Satir = TryCast(urunlerPanel.Controls(i), Satir)
            For Each silinecek In info.Silinecekler
                If silinecek = silinecekSatir.Id Then
                    ' Rows are matched to Silinecekler by Id. Each delete is tagged with the split
                    ' reason and Yaz set to False, and a row is disposed only when Sil returns
                    ' True.
                    If silinecekSatir.Sil(New DeleteInfo("TahsilatIcinParcalama", "TahsilatIcinParcalama") With {.Yaz = False}) Then
                        UrunDispose(silinecekSatir)
                    End If
                End If
            Next
        Next
        For Each bolunecek As Satir In info.SecilMEyecekler
            bolunecek.Secilimi = False
            Dim kopyala As Satir = New Satir()
            Pos_Ekrani_Method.UrunKopyala(Id, bolunecek, kopyala, Nothing, 0D, Nothing)
            urunlerPanel.Controls.Add(kopyala)
            kopyala.Degisti(False)
        Next
        ' The copies get their own Id, so the ids of the new selected copies are kept here to find
        ' and reselect them after every row has been deselected.
        Dim secilecekIdleri As List(Of Long) = New List(Of Long)

        For Each bolunecek As Satir In info.Secilecekler
            bolunecek.Secilimi = False
            Dim kopyala As Satir = New Satir()
            Pos_Ekrani_Method.UrunKopyala(Id, bolunecek, kopyala, Nothing, 0D, Nothing)
            urunlerPanel.Controls.Add(kopyala)
            kopyala.Degisti(False)
            secilecekIdleri.Add(kopyala.Id)
        Next
        XIkinciEkranaTumUrunleriEkle()
        ' Clears every selection and zeroes the count before the reselection pass. Afterwards,
        ' only the rows whose Id is in secilecekIdleri are selected.
        urunlerPanel.SeciliUrunSayisi = 0
        For Each sat As Satir In urunlerPanel.Controls
            sat.Secilimi = False
        Next
        urunlerPanel.SeciliUrunSayisi = 0
        For Each sat As Satir In urunlerPanel.Controls
            If secilecekIdleri.Contains(sat.Id) Then
                sat.Secilimi = True
            End If
        Next
        ' The collection runs only if the reselection left the count above zero; otherwise the
        ' split rows just stay on the screen.
        If urunlerPanel.SeciliUrunSayisi > 0 Then
            TahsilatIslemi(KT_TAHSILAT, 0, 0L)
        End If

        ' Refreshes the second screen again after the collection, because TahsilatIslemi may have
        ' changed the rows shown.
        XIkinciEkranaTumUrunleriEkle()
    End Sub

    ''' <summary>
    ''' SelectedEvent is preset to DEGISIM_FISI before the dialog opens. If the dialog closes
    ''' without changing it, the exchange slip runs. KAPAT deliberately does nothing.
    ''' </summary>
    Private Sub SatirStar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SATIR_STAR.Click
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
            Case ButtonsSatir.ButtonsSatirEvent.KAPAT
        End Select

    End Sub
    ''' <summary>
    ''' A name left blank after trimming ends the action before the table check or any save.
    ''' Otherwise the ticket is saved, and only then is the name label printed, in design mode when
    ''' dizaynMi is True.
    ''' </summary>
    Private Sub AdEtiketi(Optional dizaynMi As Boolean = False)
        Dim ad As String = ""
        Using frm As EtiketAd = New EtiketAd()
            frm.ShowDialog()
            ad = frm.AD.Text.Trim()
        End Using
        If ad.ExEmpty() Then
            Return
        End If
        If KontrolMasaKapandi() Then
            Return
        End If
        If Not Kaydet(0, Nothing, "AdEtiketi", Nothing) Then
            Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return
        Else
            YazAdEtiketi(dizaynMi, ad)
        End If

    End Sub
    ''' <summary>
    ''' Cancels the waiter request on each selected row and deselects it. Totals are not
    ''' recalculated here.
    ''' </summary>
    Private Sub GarsonIstegiIptal()
        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If

        For Each satir As Satir In urunlerPanel.Controls
            If satir.Secilimi Then
                satir.GarsonIstegiIptal()
                satir.Secilimi = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Flips the package flag of each selected row and marks the row changed, then recalculates the
    ''' totals. The selection is kept.
    ''' </summary>
    Private Sub PaketIslem()
        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If
        For Each satir As Satir In urunlerPanel.Controls
            If satir.Secilimi Then
                satir.Paket = Not satir.Paket
                satir.Degisti(False)
            End If
        Next
        AltToplamAlGoster(False, True, 1, True)
    End Sub

    ''' <summary>
    ''' Saves the ticket and prints the exchange slip only if the save succeeds. When the table is
    ''' already closed, nothing is saved or printed.
    ''' </summary>
    Private Sub DegisimFisiIslem(Optional dizaynMi As Boolean = False)
        If KontrolMasaKapandi() Then Exit Sub
        If Not Kaydet(0, Nothing, "DegisimFisi_Click", Nothing) Then
            Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        Else
            YazDegisimFisi(dizaynMi)
        End If
    End Sub

    Private Sub CEKMECE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CEKMECE.Click

        CekmeceEvent()
    End Sub

    ''' <summary>
    ''' A user without drawer permission can still pass with the extra-password check. With
    ''' OncelikliCekmece, CashBoxOpen is used directly for every register brand. Otherwise Vera,
    ''' Hugin and Mx registers open their own drawer. A generic register that has a drawer falls
    ''' back to CashBoxOpen when its own open fails, and any other setup uses CashBoxOpen. Every
    ''' path that opens a drawer calls CekmeceAcildi. The barcode field is cleared whether the
    ''' request was allowed or refused.
    ''' </summary>
    Private Sub CekmeceEvent()
        Dim kontrol As Boolean = True
        If Not Yetki.Cekmece Then kontrol = KontrolEkSifreIleYetkisiVarmi("CEKMECE", True, Yetki.Cekmece, "")
        If kontrol Then
            If Yetki.OncelikliCekmece Then
                CashBoxOpen()
                CekmeceAcildi()
            Else
                Select Case YazarKasaUtil.Marka
                    Case YazarKasaUtil.Markalar.Vera
                        VeraMain.GetInstance().ParaCekmecesiniAc()
                        CekmeceAcildi()
                    Case YazarKasaUtil.Markalar.Hugin
                        HuginMain.GetInstance().ParaCekmecesiniAc()
                        CekmeceAcildi()
                    Case YazarKasaUtil.Markalar.Mx
                        VerifonMxMain.GetInstance().ParaCekmecesiniAc()
                        CekmeceAcildi()
                    Case Else
                If YazarKasaUtil.Marka.IsGeneric() AndAlso YazarKasaUtil.Marka.HasCekmece() Then
                    Dim cashDrawerResult = GenericCashRegister.GetInstance().CashDrawerOpen()
                    If cashDrawerResult.IsFail Then
                        CashBoxOpen()
                    End If
                    CekmeceAcildi()
                Else
                    CashBoxOpen()
                    CekmeceAcildi()
                End If
                End Select
            End If
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If

        BarkodTemizle(True)
    End Sub

    ''' <summary>
    ''' Putting a ticket on hold is allowed only when no table is selected, that is, when GetMasaId
    ''' returns zero or less.
    ''' </summary>
    Private Sub BEKLET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEKLET.Click
        If GetMasaId() <= 0 Then
            BekleyeneEkle()
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MASA_SECILI_IKEN_BUISLEM_YAPILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both the BEKLEYEN and BEKLEYENLER buttons. The form is disposed when the
    ''' dialog closes.
    ''' </summary>
    Private Sub BEKLEYEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEKLEYEN.Click, BEKLEYENLER.Click
        Using frm As BekleyenlerFrm = New BekleyenlerFrm()
            frm.ShowDialog()
        End Using
    End Sub



#Region "Mobil Numarataör Tahsilat Cevap"
    Private Function HasMobilKasa() As Boolean
        ' the mobile terminals SabitleriDatadanOku lists in Sabitler.MobilPosList
        Return MobilKasaManage.Instance.HasMobilKasa()
    End Function
#Region "Mobil Kasalardan Sil"

    ''' <summary>
    ''' MobilTahsilat kontrolü
    ''' </summary>
    Private Function MobilTahsilatCheck() As TahsilatCevap
        ' The terminals are polled only when mobile terminals exist and the totals are not already
        ' marked with HasMobilKasa; in every other case Devam is returned unchanged. If the final
        ' answer is Bos, the ticket is also removed from the terminals. For example, two terminals
        ' that both answer Bos lead to a removal and a Bos return.
        If HasMobilKasa() AndAlso Not Toplamlar.HasMobilKasa Then
            ' each terminal in turn; the first Kabul wins, else the last answer (as Pos_ekrani.20.vb)
            Dim cevap As TahsilatCevap = TahsilatCevap.Bos
            For Each mobilPos In Sabitler.MobilPosList
                cevap = mobilPos.TahsilatKotrol(Id)
                If cevap = TahsilatCevap.Kabul Then Exit For
            Next
            If cevap = TahsilatCevap.Bos Then
                MobilKasalardanFisiSil(Id)
            End If
            Return cevap
        End If
        Return TahsilatCevap.Devam
    End Function
#End Region
    ''' <summary>
    ''' An id of zero, or no mobile terminals, ends the call at once. The stored procedure returns
    ''' the ticket's terminal DTO. That DTO is removed from each terminal unless it equals
    ''' _sonIptalEdilen, the last DTO removed, so repeated calls for the same ticket send only one
    ''' removal.
    ''' </summary>
    Private Sub MobilKasalardanFisiSil(id As Long)
        If id = 0 OrElse Not HasMobilKasa() Then
            Exit Sub
        End If

        Dim kapatilacak As MobilIdDto = DataDapper.GetValue(Of MobilIdDto)("EXEC POS_PELNOVAN_OR_SYBENO_KAPALI @ID=" & id, True, 120, "LOCAL")
        If Extensions.Has(kapatilacak) Then

            If Extensions.IsNothing_(_sonIptalEdilen) OrElse Not Extensions.Equal(kapatilacak, _sonIptalEdilen) Then
                For Each mobilPos In Sabitler.MobilPosList
                    mobilPos.Remove(kapatilacak)
                Next
                _sonIptalEdilen = kapatilacak
            End If

        End If
    End Sub
    ''' <summary>
    ''' Works the same way as MobilKasalardanFisiSil but runs the other stored procedure. Both
    ''' methods share _sonIptalEdilen, so a DTO just removed by either one is skipped by the other.
    ''' </summary>
    Private Sub MobilKasalardanFisiSilAdisyonKilidiKladirildi(id As Long)
        If id = 0 OrElse Not HasMobilKasa() Then
            Exit Sub
        End If
        Dim kapatilacak As MobilIdDto = DataDapper.GetValue(Of MobilIdDto)("EXEC POS_PELNOVAN_OR_SYBENO_ACIK @ID=" & id, True, 120, "LOCAL")
        If Extensions.Has(kapatilacak) Then

            If Extensions.IsNothing_(_sonIptalEdilen) OrElse Not Extensions.Equal(kapatilacak, _sonIptalEdilen) Then
                For Each mobilPos In Sabitler.MobilPosList
                    mobilPos.Remove(kapatilacak)
                Next
                _sonIptalEdilen = kapatilacak
            End If

        End If
    End Sub
#End Region

    ''' <summary>
    ''' The card number can arrive from the reader's own thread, so BeginInvoke moves the label
    ''' update onto the UI thread.
    ''' </summary>
    Private Sub kartOkuyucuManage_ReadingCardNumber(ByVal CardNumber As Long)
        BeginInvoke(New EventHandler(Sub()
                                         LabelBilgi.Text = CardNumber.ToString() ' no bgAltToplam panel stands in any copy: the info label shows the read card
                                     End Sub))
    End Sub

    ''' <summary>
    ''' Does nothing unless a card reader is configured. The port name has "COM" stripped and is
    ''' converted with Conv.CInt_, with 0 given as the fallback. Any exception while creating or
    ''' opening the reader is swallowed, so a failing reader does not stop the screen.
    ''' </summary>
    Private Sub OpenKartOkuyucu()
        If Not kartOkuyucuVarmi Then Exit Sub

        Try

            kartOkuyucuManage = New ErgosisReader.Manage(Conv.CInt_(kartOkuyucuPortu.Replace("COM", ""), 0), 9600)
            AddHandler kartOkuyucuManage.ReadingCardNumber, AddressOf kartOkuyucuManage_ReadingCardNumber
            kartOkuyucuManage.OpenReaderPort()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The handler is removed before the port is closed, so no card event reaches the form after
    ''' closing. Errors are swallowed here as well.
    ''' </summary>
    Private Sub CloseKartOkuyucu()
        If Not kartOkuyucuVarmi Then Exit Sub
        Try
            RemoveHandler kartOkuyucuManage.ReadingCardNumber, AddressOf kartOkuyucuManage_ReadingCardNumber
            kartOkuyucuManage.CloseReaderPort()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Needs at least one row and an open document. In a restaurant with the open-table check on, a
    ''' table that KontrolMasaAcikVeDolu rejects ends the action. The ADISYON button is disabled for
    ''' the whole operation and re-enabled in Finally, even when an exception is thrown.
    ''' </summary>
    Private Async Sub YazAdisyon()
        If urunlerPanel.Controls.Count > 0 Then
            If KontrolBelgeIslemeKapadi(False) Then Exit Sub
            If IsRestorant AndAlso MasaKapatmadaAcikMasaKotrolu Then
                If _masa.GetId > 0 Then
                    If KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then Exit Sub
                End If
            End If
        Else
            Exit Sub
        End If
        ADISYON.Enabled = False
        Try
            ' Runs before Kaydet, so the save and the print use the table content as it is
            ' reloaded here.
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

            If Kaydet(0, Nothing, "Adisyon_Click", Nothing) Then
                Dim _cpm = AdisyonYazicisiSor()
                ' Both branches send the ticket to the mobile terminals before printing. They
                ' differ only in the fourth AdisyonYaz argument, which is True when no table is
                ' selected. The restaurant screen is adjusted only when printing reports success.
                If _masa.GetId = 0 Then
                    Await MobilKasaManage.Instance.MobilPosaGonder(Id)
                    Dim yazildi = PrintFastReport.AdisyonYaz(Id, _masa.GetId, False, True, False, 0L, _cpm)
                    If IsRestorant Then
                        If yazildi Then
                            AdisyonYazildiEkraniAyarla()
                        End If
                    End If
                Else
                    Await MobilKasaManage.Instance.MobilPosaGonder(Id)
                    Dim yazildi = PrintFastReport.AdisyonYaz(Id, _masa.GetId, False, False, False, 0L, _cpm)
                    If IsRestorant Then
                        If yazildi Then
                            AdisyonYazildiEkraniAyarla()
                        End If
                    End If
                End If
                ' Yetki.AdisyonYazdiktanSonra picks the follow-up. With 0, the ticket is parked
                ' only for a bill without a table whose customer is not the default one. With 1,
                ' it is always parked. With 2, the screen exits. Any other value leaves the screen
                ' as it is.
                Dim adisyonYazdi = Yetki.AdisyonYazdiktanSonra
                If adisyonYazdi = 0 Then
                    If PaketAdisyonundaParkEt AndAlso _masa.GetId = 0 AndAlso Not Carii.Id = VarsayilanCari Then
                        ParkIslemi(True)
                    End If
                ElseIf adisyonYazdi = 1 Then
                    ParkIslemi(True)
                ElseIf adisyonYazdi = 2 Then
                    CikisIslemi(True, True)
                End If
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        Finally
            ADISYON.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Cancels the selected rows. Outside a restaurant, line-cancel permission is required. In a
    ''' restaurant, a treat case needs line-cancel permission, while other rows need permission to
    ''' cancel items not yet sent to the kitchen, either granted directly or through the extra
    ''' password.
    ''' </summary>
    Private Async Sub SatirIptal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SATIR_IPTAL.Click
        ' Starts as False and is passed to KontrolIptalIkramBol before it is read.
        Dim _ikramMi As Boolean
        If KontrolBelgeIslemeKapadi(False) OrElse KontrolIptalIkramBol("SON_URUN_IPTALI", _ikramMi, True) Then Exit Sub
        Dim kontrol As Boolean

        If Not IsRestorant Then
            kontrol = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Yetki.SatirIptal, "")
        Else
            If _ikramMi Then
                kontrol = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Yetki.SatirIptal, "")
            Else
                If Not Yetki.MutfagaYazilmamisIptal Then
                    kontrol = KontrolEkSifreIleYetkisiVarmi("MUTFAGA_YAZILMAMIS_IPTAL", True, Yetki.MutfagaYazilmamisIptal, "")
                Else
                    kontrol = True
                End If
            End If
        End If

        If Not kontrol Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IPTAL_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        Dim iptalsebebi As String = String.Empty
        Dim ZayiMi As Boolean
        ' A cancel reason is asked for only in the treat case, and only when reasons are defined.
        ' If the dialog is cancelled or the reason is left blank, the selection is cleared and
        ' nothing is cancelled.
        If _ikramMi Then
            Dim sebepler As List(Of Entegrasyon.CancelDto) = Await GetIptalSebepleri()
            If Not IsNothing(sebepler) AndAlso sebepler.Count > 0 Then

                Using f As iptalsebebiFRM = New iptalsebebiFRM(sebepler, True)
                    f.ShowDialog()
                    If f.DialogResult = DialogResult.OK Then
                        iptalsebebi = f.nottext.Text
                        ZayiMi = f.ZAYI.Checked
                    End If
                    If iptalsebebi.ExEmpty Then
                        SecimiKaldir()
                        Exit Sub
                    End If
                End Using

            End If
        End If

        Dim objects As ArrayList = New ArrayList()
        Dim i As Integer
        Dim iptalTutari As Decimal = 0
        ' Loops from the end because deleted rows are removed from the panel during the loop.
        For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim satir As Satir = TryCast(urunlerPanel.Controls(i), Satir)
            If satir.Secilimi Then
                ' A row already written cannot be cancelled when it is the only row left. It is
                ' deselected and an error is shown.
                If satir.Yazildi AndAlso urunlerPanel.Controls.Count = 1 Then
                    satir.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Else
                    ' Any reason recorded by a terminal, followed by its waiter name, is appended
                    ' to the cancel reason text.
                    If satir.TerminalIptalSepep.ExNotEmpty Then
                        iptalsebebi &= " " & satir.TerminalIptalSepep
                        If satir.TerminalIptalGarsonAd.ExNotEmpty Then
                            iptalsebebi &= " " & satir.TerminalIptalGarsonAd
                        End If
                    End If

                    ' In the waste case, rows are marked as waste and kept rather than deleted;
                    ' treat rows are refused and deselected.
                    If ZayiMi Then
                        If satir.IslemDurumu <> Satir.SatirdakiIslem.Ikram Then
                            satir.Zayi(iptalsebebi)
                            satir.Degisti(False)
                        Else
                            satir.Secilimi = False
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IKRAM_URUNU_ZAYI_ISARETLENEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    Else

                        ' Only rows whose Sil succeeds add to the cancelled amount and the cancel
                        ' records. For example, deleting rows of 12.50 and 7.50 gives an
                        ' iptalTutari of 20.00 for Kaydetiptal.
                        If satir.Sil(New DeleteInfo(iptalsebebi, "SatirIptal")) Then
                            iptalTutari += satir.Tutar
                            objects.Add(satir.KayitSetiVerIptal())
                            UrunDispose(satir)
                        End If
                    End If

                End If
            End If
        Next
        ' After the loop, totals are recalculated, the selection count is reset and the left panel
        ' is rearranged. Kaydetiptal is then called with the reason, the collected records and the
        ' cancelled amount.
        Me.AltToplamAlGoster(True, True, 1, True)
        urunlerPanel.SeciliUrunSayisi = 0
        SolButonPaneliniDuzenle(1, 0)
        Kaydetiptal(iptalsebebi, objects, True, iptalTutari, Nothing)
    End Sub
End Class
