' Handles three whole-receipt actions on the POS form: cancelling the current receipt, marking it
' complimentary, and switching to or collecting as an expense voucher. Cancelling runs only after
' SendIptalToCom succeeds. It then removes each row control and collects its cancel record,
' refreshes totals and left buttons, awaits the integration cancel, and hands everything to
' Kaydetiptal. The complimentary and voucher handlers first pass the same gates (table closed,
' adisyon not printed, open-table check). Each re-enables its button in Finally.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO.Ports
Imports Newtonsoft.Json
Imports DevExpress.XtraBars

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless SendIptalToCom returns True. A missing reason is replaced by an empty
    ''' CancelDto so that iptalSebebi.Ad can be read further down.
    ''' </summary>
    Private Async Sub FisiIptalEt(iptalSebebi As Entegrasyon.CancelDto, Optional teraziFisleriSatildi As Boolean = False)
        If SendIptalToCom() Then
            If IsNothing(iptalSebebi) Then iptalSebebi = New Entegrasyon.CancelDto
            Dim red As Hashtable = New Hashtable
            SecMarketManage.GetInstance.Json(New BelgeTipi With {.Iptal = True, .Rpi = Id.ToString}, red)
            ' The total is read before any row is deleted and before totals are refreshed, so
            ' Kaydetiptal receives the amount as it stood before the cancel.
            Dim rounded = Toplamlar.Tutar
            Dim array As ArrayList = New ArrayList
            If Me.urunlerPanel.Controls.Count > 0 Then
                ' Returns here if the table is already closed; by then the Json call has run but
                ' no row has been deleted.
                If KontrolMasaKapandi() Then Exit Sub
                If IsRestorant Then
                    Sabitler.PrintFastReport.MutfagaYazIptalMasa(Id, False, iptalSebebi.Ad)
                    If Sabitler.IptalAdisyonu Then
                        Sabitler.PrintFastReport.AdisyonYazIptal(Id, _masa.GetId, False)
                    End If
                End If
            End If
            ' Walks from the last control down to index 0, so that a disposed row leaving the
            ' collection does not shift the indices still to be visited.
            For i As Integer = Me.urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim urun = TryCast(Me.urunlerPanel.Controls(i), Satir)
                If Not IsNothing(urun) Then
                    ' Only rows whose Sil returns True get their cancel record kept and are
                    ' disposed; Yaz is set to False for each of them.
                    If urun.Sil(New DeleteInfo(iptalSebebi.Ad, "FisIptal") With {.Yaz = False}) Then
                        array.Add(urun.KayitSetiVerIptal)
                        UrunDispose(urun)
                    End If
                End If
            Next
            AltToplamAlGoster(False, False, 1, False)
            urunlerPanel.SeciliUrunSayisi = 0
            SolButonPaneliniDuzenle(1, 0)
            KaydetBirlestirilenMasalariSil()
            ' The integration cancel is awaited first, so the local cancel record is saved only
            ' after it completes.
            Await EntegrasyonIptal(iptalSebebi)
            Kaydetiptal(iptalSebebi.Ad, array, False, rounded, red, teraziFisleriSatildi)
        End If
    End Sub
    Private Async Function EntegrasyonIptal(iptalSebebi As Entegrasyon.CancelDto) As Task
        ' Calls the integration only for a positive ENT_FIRMA_ID; otherwise the task completes at
        ' once.
        If ENT_FIRMA_ID > 0 Then
            Await ManageEntegrasyon.GetInstance.Iptal(ENT_FIRMA_ID, ENT_ID, iptalSebebi)
        End If
    End Function
    Private Async Sub FisIkram_Click(sender As Object, e As EventArgs) Handles FIS_IKRAM.Click
        Try
            If urunlerPanel.Controls.Count > 0 AndAlso Toplamlar.Tutar > 0 AndAlso Not KontrolMasaKapandi() Then
                ' Kabul starts a new receipt and Red does nothing; any other answer runs the
                ' complimentary flow.
                Select Case MobilTahsilatCheck()
                    Case TahsilatCevap.Kabul
                        Yeni(Nothing, 0, 0, -1, "", "")
                    Case TahsilatCevap.Red

                    Case Else
                        If IsRestorant Then
                            If MasaKapatmadaAcikMasaKotrolu Then
                                If _masa.GetId > 0 Then
                                    If Sabitler.KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then Exit Sub
                                End If
                            End If
                        End If
                        ' Disabling the button guards against a second click entering while this
                        ' one runs; Finally turns it back on on every path.
                        If Me.FIS_IKRAM.Enabled Then
                            Me.FIS_IKRAM.Enabled = False
                        Else
                            Exit Sub
                        End If
                        If KontrolEkSifreIleYetkisiVarmi("IKRAM", False, Yetki.Ikram, "") = False Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IKRAM_YETKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            FIS_IKRAM.Enabled = True
                            Exit Sub
                        End If
                        If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Exit Sub

                        MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

                        If Not FisIkramSebebiOnaylandi() Then Exit Sub


                        ' With nothing collected yet, each unpaid row with a positive price
                        ' becomes complimentary, and rows with IslemDurumu 2 are returned first.
                        ' Otherwise the uncollected share becomes a discount rate: for a total of
                        ' 200 with 50 collected, (150*100)/200 gives 75.
                        If Toplamlar.GetTahsilatTotal = 0 Then
                            For i As Integer = Me.urunlerPanel.Controls.Count - 1 To 0 Step -1
                                Dim item = TryCast(urunlerPanel.Controls(i), Satir)
                                If Not IsNothing(item) Then
                                    If (item.Fiyat > 0) And item.TahsilEdildi = False Then
                                        If item.IslemDurumu = 2 Then
                                            item.Iade()
                                        End If
                                        item.RemovePromosyon()
                                        item.Ikram()
                                        item.Degisti(False)
                                    End If
                                End If
                            Next
                        Else
                            CariGeciciIndirimiUygulaOran(((Me.LabelToplam.NumericValue - Toplamlar.GetTahsilatTotal) * 100) / LabelToplam.NumericValue)
                        End If
                        AltToplamAlGoster(True, False, 1, True)
                        IkramKapat(False)
                        KaydetBirlestirilenMasalariSil()
                        urunlerPanel.SeciliUrunSayisi = 0
                        SolButonPaneliniDuzenle(1, 0)
                End Select
            End If
        Finally
            FIS_IKRAM.Enabled = True
            TahsilatMenuDegis()
        End Try
    End Sub
    Private Async Sub GiderPusulasi_Click(sender As Object, e As EventArgs) Handles GIDER_PUSULASI.Click
        ' Unless voucher mode is already on, this setting blocks the action and shows a message.
        If EskiFisBarkoduOkutulmadanIadeYapilmaz AndAlso Not _geciciBelgeTipiGiderPusulasimi Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ESKI_FIS_BARKODU_OKUTULMADAN_IADE", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        Dim ikinciTahsilataGerekYok As Boolean = True
        Try
            ' On an empty receipt or a non-positive total, the button only turns voucher mode on
            ' or off through a yes/no question. A yes clears ikinciTahsilataGerekYok, so Finally
            ' skips TahsilatMenuDegis.
            If urunlerPanel.Controls.Count = 0 OrElse Toplamlar.Tutar <= 0 Then
                Dim sor = Sabitler.SorSoru("BELGE_TIPINI_GIDER_PUSULASI_OLARAK_AYARLA", "DIKKAT", "", False, True, True, "EVET", "HAYIR", 0)
                If sor Then
                    _geciciBelgeTipiGiderPusulasimi = True
                    ikinciTahsilataGerekYok = False
                Else
                    _geciciBelgeTipiGiderPusulasimi = False
                End If
                UrunlerPanelZeminRengi()
                Exit Sub
            Else
                If KontrolMasaKapandi() Then Exit Sub
                If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Exit Sub
                If IsRestorant AndAlso MasaKapatmadaAcikMasaKotrolu Then
                    If _masa.GetId > 0 Then
                        If Sabitler.KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then Exit Sub
                    End If
                End If
                MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
                ' With rows present and all gates passed, collection runs with this button as its
                ' source and arguments 2 and 0.
                TahsilatIslemi(Me.GIDER_PUSULASI, 2, 0)
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            ' The collection button is re-enabled even after an early exit or a caught exception.
            KT_TAHSILAT.Enabled = True
            If ikinciTahsilataGerekYok Then
                TahsilatMenuDegis()
            End If
        End Try

    End Sub
End Class
