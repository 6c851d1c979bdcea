Imports AxWMPLib
Imports DevExpress.RichEdit.Core
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraLayout
Imports ErgosisReader
Imports FastReport
Imports Hugin.POS.CompactPrinter.FP300
Imports SybenoMobil
Imports IniFile
Imports InposMobil
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports PCPOSOKC
Imports PrivateCard
Imports ProsimDLL
Imports SeriNo
Imports System.Drawing.Printing
Imports System.Management
Imports System.Security.Cryptography
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports DeliveryHero
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.TextEditController
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports MigrosYemek
Imports System.Data.SqlClient
Imports Extensions
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Linq.Expressions
Imports Utility

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the payment step for the sale on screen. It blocks a second run, checks permissions and
    ''' any mobile payment, and disables the button. It works out the amount to collect from the
    ''' selected rows, service charge and temporary discount, then opens TahsilatFrm modally. On OK
    ''' it records each payment, moves collected rows down and, once nothing remains, either prints
    ''' on the fiscal register through YazarKasayaYaz or finishes the sale and opens the drawer.
    ''' Errors are logged and not rethrown, and the Finally block always releases the guard.
    ''' </summary>
    <DebuggerStepThrough>
    Private Async Sub TahsilatIslemi(ByVal buton As Button, Optional varayilanBasimTipi As Integer = 0, Optional tahsilatiOtomatikKapatanKart As Long = 0)
        ' Re-entry guard. A click that arrives while a payment is already running returns here,
        ' and the Finally block at the end clears the flag again.
        If _tahsilatSuruyor = True Then Exit Sub
        _tahsilatSuruyor = True

        ' Application.DoEvents lets queued UI messages run, so a second click can land during it
        ' and is stopped by the guard. This Try comes before the main Try, so it has to clear the
        ' flag itself if DoEvents throws.
        Try
            Application.DoEvents()
        Catch
            _tahsilatSuruyor = False
            Throw
        End Try

        Dim butonDegistiriliyor As Boolean
        Try

            ' These early exits happen inside the main Try, so the flag is still reset.
            ' butonDegistiriliyor is still False at this point, so the button is left as it is.
            If Not TahsilataGidebilirmi() Then Exit Sub
            ' The payment-screen permission is checked when no auto-closing card was passed, or
            ' whenever the sender's EFis setting is on. Otherwise an auto-closing card skips the
            ' check.
            If (tahsilatiOtomatikKapatanKart = 0 OrElse FactoryFatura.GetInstance.Gonderici.EFis) AndAlso Not TahsilatEkraniAcilabilir() Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            Dim BelgeBilgi As New BelgeTipi
            ' Kabul means the mobile payment already settled the bill: the receipt is finished and
            ' the screen either clears and closes or starts a new sale. Red stops here. Any other
            ' answer falls through to the normal payment flow.
            Select Case MobilTahsilatCheck()
                Case TahsilatCevap.Kabul
                    Me.YazFisBitiminde(BelgeBilgi, True, False)
                    If Sabitler.Yetki.TahsilattaMasayiKapat Then
                        Me.UrunleriTemizle()
                        Me.Yeni(Nothing, 0, 0, -1, "", "", False)
                        Me.Close()
                    Else
                        Me.Yeni(Nothing, 0, 0, -1, "", "", False)
                    End If
                    Exit Sub
                Case TahsilatCevap.Red
                    Exit Sub
                Case Else
            End Select

            ' The button is disabled only by the call that finds it enabled. The flag records this
            ' so that only that call enables it again in Finally. A button that is already
            ' disabled ends the attempt.
            If buton.Enabled Then
                buton.Enabled = False
                butonDegistiriliyor = True
            Else
                Exit Sub
            End If


            ' Reloads the table contents if another user changed them, so the totals below use
            ' current rows.
            Me.MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

            ' A default receipt type is filled in only when the caller gave none, the brand has no
            ' fiscal register, and the customer is not the default customer.
            If varayilanBasimTipi = 0 AndAlso YazarKasaUtil.Marka.NoKasa AndAlso Me.Carii.Id <> Sabitler.VarsayilanCari Then
                varayilanBasimTipi = Sabitler.PosSatislarindaVarsayilanFisTuru
            End If

            Dim tahsilatToplam As Decimal = 0
            Dim garsolyePayi As Decimal = 0
            Dim eskiFisBarkoduOkutuldu As Boolean


            ' With nothing selected, the whole remaining amount shown in LabelKalan is collected.
            If Me.urunlerPanel.SeciliUrunSayisi = 0 Then
                tahsilatToplam = Me.LabelKalan.NumericValue
                eskiFisBarkoduOkutuldu = False
            Else
                ' When selection-based payment is forbidden, the selection is dropped and the full
                ' remainder is collected.
                If Sabitler.UrunSecilerekTahsilatYapilamaz Then
                    Me.urunlerPanel.SecimiKaldir()
                    tahsilatToplam = Me.LabelKalan.NumericValue
                    eskiFisBarkoduOkutuldu = False
                Else
                    ' The flag starts True for a selection-based total. It is cleared again
                    ' whenever the code falls back to the full remainder, and when True it locks
                    ' the receipt type field in the dialog.
                    eskiFisBarkoduOkutuldu = True
                    If Sabitler.IsRestorant Then
                        ' Percentage service charge applies only to a real table whose parent
                        ' section is in the applied list, and only when charging per person is
                        ' off. A temporary rate overrides the default. Example: a 50.00 row at 10
                        ' adds 5.00 after YuvarlaSatir, giving 55.00. Rows marked Paket get no
                        ' charge.
                        If Me._masa.GetId > 0 AndAlso Sabitler.GarsoniyeVarmi AndAlso Not Sabitler.GarsoniyeKisiSayisindan AndAlso Sabitler.GarsoniyeUygulananBolumler.Contains(Me._masa.UstId) Then
                            Dim garsoniyeYuzdesi As Decimal
                            If Me._geciciGarsoniye > 0 Then
                                garsoniyeYuzdesi = Me._geciciGarsoniye
                            Else
                                garsoniyeYuzdesi = Sabitler.GarsoniyeFiyati
                            End If
                            For Each satir As Satir In Me.urunlerPanel.Controls
                                If satir.Secilimi Then
                                    If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(satir.Barkod) Then
                                        tahsilatToplam += satir.Tutar
                                        If satir.Garsoniye AndAlso Not satir.Paket Then
                                            Dim garsoniyePart As Decimal = Sabitler.YuvarlaSatir((satir.Tutar / 100D) * garsoniyeYuzdesi)
                                            tahsilatToplam += garsoniyePart
                                        End If
                                    Else
                                        ' Selected service-charge rows are deselected and never
                                        ' counted in a partial total.
                                        satir.Secilimi = False
                                    End If
                                End If
                            Next
                        ElseIf Me._masa.GetId > 0 AndAlso Sabitler.GarsoniyeVarmi AndAlso Sabitler.GarsoniyeKisiSayisindan Then
                            For Each satir As Satir In Me.urunlerPanel.Controls
                                If satir.Secilimi Then
                                    If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(satir.Barkod) Then
                                        tahsilatToplam += satir.Tutar
                                    Else
                                        satir.Secilimi = False
                                    End If
                                End If
                            Next
                            Dim kalan As Decimal = Me.LabelKalan.NumericValue
                            If tahsilatToplam <> 0 Then
                                If tahsilatToplam < kalan Then
                                    ' The share is added only when the selection plus the fixed
                                    ' price is still below the remainder, a service-charge product
                                    ' is on the receipt, and the user agrees. In every other
                                    ' nonzero case the full remainder is taken instead.
                                    If tahsilatToplam + Sabitler.GarsoniyeFiyati < kalan Then
                                        If Me.KontrolFisteGarsoniyeUrunuEklimi() AndAlso Sabitler.SorSoru("GARSONIYE_PAYI_ALINSIN_MI", "", "", False, False, True, "EVET", "HAYIR", 0, False) Then

                                            If (Sabitler.GarsoniyeKisiSayisiBarkodu.ExNotEmpty) Then
                                                For Each satir As Satir In Me.urunlerPanel.Controls
                                                    If Pos_Ekrani_Method.ExGarsoniyeUrunuKisiSayisindan(satir.Barkod) Then
                                                        ' Each per-person service-charge row is split by the
                                                        ' guest count, and an empty or non-positive count
                                                        ' counts as 1. Example: a 40.00 row with 4 guests
                                                        ' adds 10.00.
                                                        tahsilatToplam += satir.Tutar / If(Sabitler.CDec_(KISI_SAYISI.Text, 0) > 0, Sabitler.CDec_(KISI_SAYISI.Text, 0), 1D)
                                                    End If
                                                Next
                                            End If
                                            ' The fixed price is then added once more and kept in
                                            ' garsolyePayi, which is passed to the dialog later.
                                            tahsilatToplam += Sabitler.GarsoniyeFiyati
                                            garsolyePayi = Sabitler.GarsoniyeFiyati
                                        End If
                                    Else
                                        tahsilatToplam = kalan
                                    End If
                                Else
                                    tahsilatToplam = kalan
                                End If
                            Else
                                ' If no counted row was selected, the selection is cleared and the
                                ' total stays 0, so the full remainder is used below.
                                Me.SecimiKaldir()
                            End If
                        Else
                            For Each satir As Satir In Me.urunlerPanel.Controls
                                If satir.Secilimi Then
                                    If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(satir.Barkod) Then
                                        tahsilatToplam += satir.Tutar
                                    Else
                                        satir.Secilimi = False
                                    End If
                                End If
                            Next
                        End If
                    Else
                        For Each satir As Satir In Me.urunlerPanel.Controls
                            If satir.Secilimi Then
                                If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(satir.Barkod) Then
                                    tahsilatToplam += satir.Tutar
                                Else
                                    satir.Secilimi = False
                                End If
                            End If
                        Next
                    End If

                    ' A selection total above the remainder is capped to the remainder and is no
                    ' longer treated as selection-based.
                    If Me.LabelKalan.NumericValue < tahsilatToplam Then
                        eskiFisBarkoduOkutuldu = False
                        tahsilatToplam = Me.LabelKalan.NumericValue
                    End If
                End If
            End If

            ' The temporary customer discount is taken off only a partial amount that differs from
            ' the remainder. Example: 80.00 with a discount of 10 becomes 72.00.
            If tahsilatToplam = 0 Then
                eskiFisBarkoduOkutuldu = False
                tahsilatToplam = Me.LabelKalan.NumericValue
            Else
                If tahsilatToplam <> Me.LabelKalan.NumericValue Then
                    If Me.Carii.GeciciIskonto > 0 Then
                        tahsilatToplam -= tahsilatToplam / 100D * Me.Carii.GeciciIskonto
                    End If
                End If
            End If


            ' The start of the payment is saved before the dialog opens.
            Me.KaydetPosTahsilatBasladi()

            TahsilatFrm.Yeni()
            If Sabitler.EskiFisBarkoduOkutulmadanIadeYapilmaz AndAlso Not Me._geciciBelgeTipiGiderPusulasimi Then TahsilatFrm.GiderPusulasiYapilaMaz = True Else TahsilatFrm.GiderPusulasiYapilaMaz = False

            ' For a gider pusulası the dialog is forced to print type 2 and the document type is
            ' locked.
            If Me._geciciBelgeTipiGiderPusulasimi Then 'gider pusulası
                TahsilatFrm.VarsayilanBasimTipi = 2
                TahsilatFrm.GelenBelgeTipiSabit = True
            Else
                TahsilatFrm.VarsayilanBasimTipi = varayilanBasimTipi
                TahsilatFrm.GelenBelgeTipiSabit = False
            End If


            If Me.Carii.GeciciIskonto <> 0 Then
                TahsilatFrm.PosEkranindaGeciciIskontoVarmi = True
            Else
                TahsilatFrm.PosEkranindaGeciciIskontoVarmi = False
            End If

            If eskiFisBarkoduOkutuldu Then
                TahsilatFrm.FisTipiTxt.Enabled = False
            Else
                TahsilatFrm.FisTipiTxt.Enabled = True
            End If


            ' The dialog receives the total already rounded by Sabitler.Yuvarla.
            TahsilatFrm.txtTahsilatTutari.Text = Sabitler.Yuvarla(tahsilatToplam).ToString

            TahsilatFrm.Carii = Carii

            TahsilatFrm.txtVergiNumarasiTxt.Text = Me.Carii.VergiNumarasi
            TahsilatFrm.txtMusteriAdiTxt.Text = Me.Carii.Ad
            TahsilatFrm.txtAdresTxt.Text = Me.Carii.AdresString
            TahsilatFrm.txtVergiDairesiTxt.Text = Me.Carii.VergiDairesi
            TahsilatFrm.txtEmailTxt.Text = Me.Carii.Email
            TahsilatFrm.TahsilatiOtomatikKapatanKart = tahsilatiOtomatikKapatanKart
            ' garsolyePayi is nonzero only when the per-person branch added the service charge,
            ' and it is passed on only in that mode.
            If Sabitler.GarsoniyeKisiSayisindan Then
                TahsilatFrm.TahsilattakiGarsoniyeTutari = garsolyePayi
            End If

            ' The dialog is modal, so its DialogResult and Tahsilatlar are final when it returns.
            TahsilatFrm.ShowDialog()

            Dim dialog As DialogResult = TahsilatFrm.DialogResult

            Dim eklenenTahsilatSayisi As Integer
            ' On OK the document info from the dialog gets the receipt note and this sale's Id.
            ' Each payment is then handed to Toplamlar.SetTahsilat one at a time.
            If dialog = DialogResult.OK Then
                eklenenTahsilatSayisi = TahsilatFrm.Tahsilatlar.Count

                BelgeBilgi = TahsilatFrm.BelgeBilgi
                BelgeBilgi.Not1 = Me.GetBelgeNotu
                BelgeBilgi.Rpi = Me.Id.ToString()

                For Each tahsilat As Tahsilat In TahsilatFrm.Tahsilatlar
                    Me.Toplamlar.SetTahsilat = tahsilat
                Next
            End If

            ' The sale is saved as open on every path, including after a cancelled dialog.
            Me.KaydetPosAcik(False)

            ' Selected rows are marked as collected and moved to the bottom only when at least one
            ' payment was added.
            If eklenenTahsilatSayisi > 0 AndAlso Me.urunlerPanel.SeciliUrunSayisi > 0 Then
                Me.SatirTahsilEdildi()
                Me.TahsilEdilenleriAltaAl()
            End If


            ' Totals are recalculated after the payments. The sale is closed only when nothing
            ' remains to be paid.
            If dialog = DialogResult.OK Then
                Me.AltToplamAlGoster(False, False, 1, False)
                tahsilatToplam = Me.LabelKalan.NumericValue
                If tahsilatToplam <= 0 Then

                    If Me.ENT_FIRMA_ID > 0 Then Task.Run(
                             Async Function()
                             End Function)


                    Me.SetAdsorunMasalarIcinMasaAdi()
                    ' A fiscal register prints unless the receipt was already written. If a
                    ' private card type is set and its non-cash total covers the whole grand
                    ' total, the sale is finished without printing.
                    If YazarKasaUtil.Marka.IsKasa AndAlso Not Me._fisOncedenKasayaYazildimi Then

                        Dim kalanTutar As Decimal = Me.Toplamlar.GenelToplam
                        If Sabitler.PrivateCardType.ExNotEmpty AndAlso Me.Toplamlar.GetPrivateKartNakitOlmayanToplam = kalanTutar Then
                            Me.FisiBitirTahsilatTamamlandi(BelgeBilgi)
                        Else
                            ' If the print fails, payments are reloaded from stored data, the sale
                            ' is marked uncollected, and the totals are shown again.
                            If Not Await Me.YazarKasayaYaz(BelgeBilgi) Then
                                Me.Toplamlar.SetTahsilatToDataRefres(Me.Id)
                                Me.SatisTahsilEdilmedi()
                                Me.AltToplamAlGoster(False, False, 1, False)
                            End If
                        End If
                    Else
                        ' Without a fiscal register, a setting decides whether the drawer opens
                        ' before or after the sale is finished.
                        If Sabitler.CekmeceYazildiktanSonraAcilir Then
                            Me.FisiBitirTahsilatTamamlandi(BelgeBilgi)
                            Me.CekmeceAc()
                        Else
                            Me.CekmeceAc()
                            Me.FisiBitirTahsilatTamamlandi(BelgeBilgi)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            Me._tahsilatSuruyor = False
            If butonDegistiriliyor Then
                buton.Enabled = True
            End If
            Me.VeresiyeButonKotrol()
            Me.ArananFocus()
        End Try


    End Sub

    ''' <summary>
    ''' Sends the document to the licensed fiscal register brand and returns whether it counts as
    ''' done. A failed license check on the register serial shows a message and returns False. Some
    ''' brand and document combinations are finished directly, without printing, and still return
    ''' True. Unknown brands that are not generic return False.
    ''' </summary>
    <DebuggerStepThrough>
    Private Async Function YazarKasayaYaz(ByVal belgeBilgi As BelgeTipi) As Task(Of Boolean)

        Dim kasaLisansi As ExBoolean = Sabitler.YazarKasaLisans.Check(YazarKasaUtil.Serino)
        If Not kasaLisansi.Value Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YAZARKASA_LISNANSI_KAYITLI_DEGIL_BAYINIZI_ARAYINIZ", kasaLisansi.Message, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return False
        Else
            Select Case YazarKasaUtil.Marka
                Case YazarKasaUtil.Markalar.Vera
                    ' On Vera, a gider pusulası is finished directly instead of printed.
                    If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
                        Me.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, DateTime.MinValue)
                        Return True
                    Else
                        Return VeraMain.GetInstance.Fis(belgeBilgi)
                    End If

                Case YazarKasaUtil.Markalar.Hugin
                    Return HuginMain.GetInstance.Fis(belgeBilgi)

                Case YazarKasaUtil.Markalar.Mx
                    Return VerifonMxMain.GetInstance.Fis(belgeBilgi)

                Case YazarKasaUtil.Markalar.Omni
                    Return Me.Omni(belgeBilgi)

                Case YazarKasaUtil.Markalar.Azer
                    Return Me.Azer(belgeBilgi)
                Case Else
                    ' Generic registers finish without printing in three cases: a gider pusulası
                    ' on brands without one, a gider pusulası when a coupon is present, and Inpos
                    ' when every payment is a coupon. Everything else goes to GenericCashRegister.
                    If YazarKasaUtil.Marka.IsGeneric Then
                        'giderpusulası olmayanlra dogrudan bitir denecek
                        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI AndAlso YazarKasaUtil.Marka.GiderPusulasiOlmayanlar Then
                            Me.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, DateTime.MinValue)
                            Return True
                        End If

                        'kupon varsa giderpusulasi yok
                        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI AndAlso Me.Toplamlar.HasKupon Then
                            Me.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, DateTime.MinValue)
                            Return True
                        End If

                        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Inpos AndAlso
                       Me.Toplamlar.TumTahsilatlarKuponluMu Then

                            Me.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, DateTime.MinValue)
                            Return True
                        End If

                        Return GenericCashRegister.GetInstance.Print(belgeBilgi)
                    Else
                        Return False
                    End If
            End Select
        End If

    End Function

End Class
