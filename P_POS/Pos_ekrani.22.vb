Imports System.Runtime.CompilerServices
Imports P_POS.BelgeTipi.Tip
Imports P_POS.ReceteDetay
Imports P_POS.Sabitler
Imports Dapper
Imports System.Linq
Imports System.Management
Imports System.Math
Imports System.Net.Http
Imports System.Security.Cryptography
Imports Entegrasyon
Imports P_POS.Kampanya.Kampanya
Partial Public Class Pos_ekrani
    Inherits Form

#Region "Butonlar"
    ''' <summary>
    ''' Cancels the whole receipt. The shared _tahsilatSuruyor flag makes a second press return at
    ''' once while this or a collection is running. The Finally always clears the flag and
    ''' re-enables the button, even after an early exit.
    ''' </summary>
    Private Async Sub FisiEptalEt(buton As Button)
        If _tahsilatSuruyor Then Exit Sub
        _tahsilatSuruyor = True
        Try
            ' An empty receipt with no positive total has nothing to cancel, so the screen is only
            ' reset for a new receipt.
            If urunlerPanel.Controls.Count = 0 AndAlso Toplamlar.Tutar <= 0 Then
                Yeni()
                Exit Sub
            Else
                ' A pending mobile collection decides first. If it is accepted, the receipt is
                ' settled and the screen is reset. If it is rejected, the cancel stops. Any other
                ' answer falls through to the normal cancel path.
                Select Case MobilTahsilatCheck()
                    Case TahsilatCevap.Kabul
                        Yeni()
                        Exit Sub
                    Case TahsilatCevap.Red
                        Exit Sub
                End Select
            End If
            ' Disabling the button blocks a repeated click. If the button is already disabled,
            ' another run owns it and this one stops.
            If buton.Enabled Then
                buton.Enabled = False
            Else
                Exit Sub
            End If
            ' A remaining amount below the total means part of the receipt has already been
            ' collected, for example a total of 100 with 60 remaining, and such a receipt cannot
            ' be cancelled.
            If LabelKalan.NotEmpty AndAlso LabelKalan.NumericValue < LabelToplam.NumericValue Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.Kisitli, "KISMI_TAHSILATVAR_IPTAL_EDEMEZSINIZ")
                Exit Sub
            End If

            ' The document state is read once and shared by both checks. They stop the cancel if
            ' the table was closed elsewhere, or if the bill must be printed before collection.
            Dim belgeDurumu = BelgeDurumuOku()
            If KontrolMasaKapandi(belgeDurumu) Then
                Exit Sub
            End If
            If KontrolAdisyonYazilmadanTahsilatYapilamaz(belgeDurumu) Then
                Exit Sub
            End If
            Dim YetkisiVar As Boolean
            ' The general cancel right grants permission directly. In a restaurant, an already
            ' printed bill always asks for the extra password. An unprinted bill can be cancelled
            ' freely under the unprinted-restaurant right, unless some item was already sent to
            ' the kitchen. Outside restaurants the extra password is always asked.
            If Sabitler.Yetki.FisIptal Then
                YetkisiVar = True
            Else
                If IsRestorant Then
                    If _masa.AdisyonYazildi = True Then
                        YetkisiVar = KontrolEkSifreIleYetkisiVarmi("FIS_IPTAL", False, Sabitler.Yetki.FisIptal)
                    Else
                        If Sabitler.Yetki.FisIptalRestoranYazdirilmamis = True Then
                            If urunlerPanel.MutfagaYazdirilmisUrunVarmi Then
                                YetkisiVar = KontrolEkSifreIleYetkisiVarmi("FIS_IPTAL", False, Sabitler.Yetki.FisIptal)
                            Else
                                YetkisiVar = True
                            End If
                        Else
                            YetkisiVar = KontrolEkSifreIleYetkisiVarmi("FIS_IPTAL", False, Sabitler.Yetki.FisIptal)
                        End If
                    End If
                Else
                    YetkisiVar = KontrolEkSifreIleYetkisiVarmi("FIS_IPTAL", False, Sabitler.Yetki.FisIptal)
                End If
            End If

            If Not YetkisiVar Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.Kisitli)
                Exit Sub
            End If
            ' Reloads the table if another terminal changed it, so the cancel acts on the current
            ' items.
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
            ' When reasons exist, the user picks one or types a free note, which is stored with an
            ' empty Id. Closing the dialog without a reason aborts. With no reasons, a plain
            ' confirmation is asked instead, leaving the reason Nothing and the waste option off.
            Dim iptalsebepleri As List(Of CancelDto) = Await GetIptalSebepleri()
            Dim iptalsebebi As CancelDto
            Dim ZAYIyazilsin As Boolean

            If Not IsNothing(iptalsebepleri) AndAlso iptalsebepleri.Count > 0 Then
                Using iptalfrm As New iptalsebebiFRM(iptalsebepleri)
                    iptalfrm.IptalSebepleri = iptalsebepleri
                    iptalfrm.ShowDialog()
                    If iptalfrm.DialogResult = Windows.Forms.DialogResult.OK Then
                        iptalsebebi = iptalfrm.IptalSebebi
                        If IsNothing(iptalsebebi) Then
                            iptalsebebi = New CancelDto With {.Id = "", .Ad = iptalfrm.nottext.Text.ToString}
                        End If
                    End If
                    If IsNothing(iptalsebebi) Then Exit Sub
                    ' The waste checkbox chooses between deleting the lines and booking them as
                    ' waste.
                    ZAYIyazilsin = CBool_(iptalfrm.ZAYI.Checked)
                End Using
            Else
                Using SorMesajciFrm As New SorMesajciFrm With {.MesajMetni = "IPTAL_ONAYI"}
                    If SorMesajciFrm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                End Using
            End If
            ' The receipt is saved before either branch runs.
            Kaydet(0, Nothing, "FisIptalClick")
            If Not ZAYIyazilsin Then
                ' On a fiscal cash register, a cancel document with the receipt id and the reason
                ' is sent first. The local cancel runs only if the register accepts it, and the
                ' stored reason is then prefixed to show that the register cancelled it.
                If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                    Dim iptalFis = New BelgeTipi With {.Rpi = "" & Id.ToString, .Iptal = True, .Not1 = GetBelgeNotu(), .IptalSebebi = If(Not IsNothing(iptalsebebi), iptalsebebi.Ad, ""), .Tipi = PAREKEDE_FIS}
                    If Await YazarKasayaYaz(iptalFis) Then
                        iptalsebebi = New CancelDto With {.Id = "", .Ad = "Kasada iptal edildi / " & iptalFis.IptalSebebi}
                        FisiIptalEt(iptalsebebi)
                    End If
                Else
                    FisiIptalEt(iptalsebebi)
                End If
            Else
                ' On the waste path, every line not in state 7 is marked as waste with the reason
                ' and flagged as changed, and the totals are recalculated. The receipt is then
                ' closed as complimentary; on a fiscal register this happens only after the
                ' register accepts the cancel document.
                For Each urun As Satir In urunlerPanel.Controls

                    If urun.IslemDurumu <> 7 Then
                        urun.Zayi(iptalsebebi.Ad)
                        urun.Degisti()
                    End If

                Next
                AltToplamAlGoster(True, True, 1, True)
                If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                    Dim iptalFis = New BelgeTipi With {.Rpi = "" & Id.ToString, .Iptal = True, .Not1 = GetBelgeNotu(), .IptalSebebi = iptalsebebi.Ad, .Tipi = PAREKEDE_FIS}
                    If Await YazarKasayaYaz(iptalFis) Then
                        IkramKapat(True)
                    End If
                Else
                    IkramKapat(False)
                End If
            End If

        Finally
            _tahsilatSuruyor = False
            buton.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every line and records the cancellation. Nothing happens unless SendIptalToCom
    ''' returns True. A Nothing reason is replaced by an empty CancelDto so that its Ad can be read
    ''' below.
    ''' </summary>
    Private Async Sub FisiIptalEt(iptalSebebi As CancelDto, Optional teraziFisleriSatildi As Boolean = False)
        Try
            If SendIptalToCom() Then
                If IsNothing(iptalSebebi) Then
                    iptalSebebi = New CancelDto
                End If
                Dim urunKasiyerId As Hashtable = New Hashtable
                ' The total must be captured here because deleting the lines changes Toplamlar.
                Dim toplamTutar = Toplamlar.Tutar ' fiş silinmeden önce tutar değerini al
                Dim eskiBirimFiyatlar = New ArrayList()
                ' Kitchen and bill cancellation slips print only when lines exist and the table is
                ' still open. A closed table stops the whole cancel.
                If urunlerPanel.Controls.Count > 0 Then
                    If KontrolMasaKapandi(BelgeDurumuOku()) Then Exit Sub
                    If IsRestorant Then
                        PrintFastReport.MutfagaYazIptalMasa(Id, False, iptalSebebi.Ad)
                    End If
                    If IptalAdisyonu Then
                        PrintFastReport.AdisyonYazIptal(Id, _masa.GetId)
                    End If
                End If
                ' Counting down keeps the indexes still to be visited valid if a line leaves the
                ' panel during the loop. Only lines whose Sil succeeds have their record set kept
                ' for the cancel record, and only those are disposed.
                For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1

                    Dim uruns As Satir = TryCast(urunlerPanel.Controls(i), Satir)
                    If Not IsNothing(uruns) Then
                        If uruns.Sil(New DeleteInfo(iptalSebebi.Ad, "FisIptal") With {.Yaz = False}) Then
                            eskiBirimFiyatlar.Add(uruns.KayitSetiVerIptal)
                            UrunDispose(uruns)
                        End If
                    End If
                Next

                ' After deletion, the totals, selection count and left button panel are reset to
                ' an empty receipt and merged tables are cleared. The delivery platform is then
                ' notified, and Kaydetiptal stores the reason, the old line records, the total
                ' from before deletion and the scale-receipt flag.
                AltToplamAlGoster(False, False, 1, False)
                urunlerPanel.SeciliUrunSayisi = 0
                SolButonPaneliniDuzenle(1, 0)
                KaydetBirlestirilenMasalariSil()
                Await EntegrasyonIptal(iptalSebebi)
                Kaydetiptal(iptalSebebi.Ad, eskiBirimFiyatlar, False, toplamTutar, urunKasiyerId, teraziFisleriSatildi)
            End If

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the cancellation to the integration only when ENT_FIRMA_ID is positive; otherwise
    ''' it returns at once.
    ''' </summary>
    Private Async Function EntegrasyonIptal(iptalSebebi As CancelDto) As Task
        If ENT_FIRMA_ID > 0 Then
            Await ManageEntegrasyon.GetInstance.Iptal(ENT_FIRMA_ID, ENT_ID, iptalSebebi)
        End If
    End Function

    ''' <summary>
    ''' Marks the whole receipt as complimentary. It does not set _tahsilatSuruyor; it disables its
    ''' own button instead, which the Finally re-enables before refreshing the collection menu.
    ''' </summary>
    Private Async Sub FisIkram_Click(sender As Object, e As EventArgs) Handles FIS_IKRAM.Click
        If _tahsilatSuruyor Then Exit Sub
        Try
            ' Requires at least one line and a positive total.
            If urunlerPanel.Controls.Count = 0 OrElse Toplamlar.Tutar <= 0 Then Exit Sub
            If KontrolMasaKapandi(BelgeDurumuOku()) Then Exit Sub
            Select Case MobilTahsilatCheck()
                Case TahsilatCevap.Kabul
                    Yeni()
                    Exit Sub
                Case TahsilatCevap.Red
                    Exit Sub
            End Select

            ' In restaurant mode with the open-table check on, a real table (id above 0) that is
            ' open and occupied blocks the action.
            If IsRestorant AndAlso MasaKapatmadaAcikMasaKotrolu AndAlso _masa.getId > 0 Then
                If KontrolMasaAcikVeDolu(_masa.getId, _masa.toString) Then
                    Exit Sub
                End If
            End If
            If Not FIS_IKRAM.Enabled Then
                Exit Sub
            Else
                FIS_IKRAM.Enabled = False
            End If
            Dim YetkisiVar As Boolean = KontrolEkSifreIleYetkisiVarmi("IKRAM", False, Sabitler.Yetki.Ikram)
            If YetkisiVar = False Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.Kisitli, "IKRAM_YETKINIZ_YOK")
                FIS_IKRAM.Enabled = True
                Exit Sub
            End If
            If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Exit Sub
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
            If Not FisIkramSebebiOnaylandi() Then
                Exit Sub
            End If

            ' If nothing has been collected yet, every priced and uncollected line becomes
            ' complimentary. Lines in state 2 are reversed first and promotions are removed. Once
            ' part is collected, a percentage discount covers the rest: a total of 200 with 50
            ' collected gives (200 − 50) × 100 / 200 = 75 percent.
            If Toplamlar.GetTahsilatTotal = 0 Then
                For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
                    Dim uruns As Satir = TryCast(urunlerPanel.Controls(i), Satir)
                    If Not IsNothing(uruns) Then
                        If uruns.Fiyat > 0 And uruns.TahsilEdildi = False Then
                            If uruns.IslemDurumu = 2 Then uruns.Iade()
                            uruns.RemovePromosyon()
                            uruns.Ikram()
                            uruns.Degisti()
                        End If
                    End If
                Next
            Else
                CariGeciciIndirimiUygulaOran(((LabelToplam.NumericValue - Toplamlar.GetTahsilatTotal) * 100) / LabelToplam.NumericValue)
            End If

            SetAdsorunMasalarIcinMasaAdi()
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
    ''' Sets the receipt type to expense voucher, or starts collection with it. It is blocked during
    ''' a collection. It is also blocked when returns require an old receipt barcode, unless the
    ''' temporary expense type is already on.
    ''' </summary>
    Private Async Sub GiderPusulasi_Click(sender As Object, e As EventArgs) Handles GIDER_PUSULASI.Click
        If _tahsilatSuruyor Then Exit Sub
        If EskiFisBarkoduOkutulmadanIadeYapilmaz AndAlso Not _geciciBelgeTipiGiderPusulasimi Then
            Msg.ShowMessage(Mesajci.MesajTuru.Kisitli, "ESKI_FIS_BARKODU_OKUTULMADAN_IADE")
            Exit Sub
        End If
        Dim TahsilatmenuDegisti As Boolean = True
        Try
            Try
                ' On an empty receipt, the answer only toggles the temporary document type and
                ' recolours the panel. Choosing expense voucher skips the menu refresh in the
                ' Finally.
                If urunlerPanel.Controls.Count = 0 OrElse Toplamlar.Tutar <= 0 Then


                    If SorSoru("BELGE_TIPINI_GIDER_PUSULASI_OLARAK_AYARLA", "DIKKAT") Then
                        _geciciBelgeTipiGiderPusulasimi = True
                        TahsilatmenuDegisti = False
                    Else
                        _geciciBelgeTipiGiderPusulasimi = False
                    End If
                    UrunlerPanelZeminRengi()
                Else


                    ' With items present, the same table and bill checks as cancellation apply,
                    ' plus the open-table check. Collection then starts on GIDER_PUSULASI with
                    ' mode 2, and any exception is shown to the user.
                    Dim belgeDurumu = BelgeDurumuOku()
                    If KontrolMasaKapandi(belgeDurumu) Then
                        Exit Sub
                    End If
                    If KontrolAdisyonYazilmadanTahsilatYapilamaz(belgeDurumu) Then
                        Exit Sub
                    End If
                    If IsRestorant AndAlso MasaKapatmadaAcikMasaKotrolu AndAlso _masa.getId > 0 Then

                        If KontrolMasaAcikVeDolu(_masa.getId, _masa.toString) Then
                            Exit Sub
                        End If

                    End If

                    MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
                    TahsilatIslemi(GIDER_PUSULASI, 2, 0)
                End If
            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        Finally

            ' The collection button is always re-evaluated, even after an error or an early exit.
            KT_TAHSILAT.Enabled = TahsilatEkraniAcilabilir()
            If TahsilatmenuDegisti Then TahsilatMenuDegis()
        End Try
    End Sub
#End Region

End Class
