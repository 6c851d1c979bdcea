Imports System.ComponentModel
Imports System.Threading
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Entegrasyon
Imports Extensions
Imports Hugin.POS.CompactPrinter.FP300
Imports InposMobil
Imports ManageModule
Imports TaxManager
Imports TaxManager.Request
Imports TaxManager.Response
Imports Utility


Partial Public Class Pos_ekrani
    Inherits Form

    Public Property Id As Long

    ''' <summary>
    ''' Runs after a payment is saved (FisiBitirTahsilatTamamlandi passes yazarkasami False and
    ''' yazarkasaDepartmanli True). It may write to the kitchen, sends the credit SMS, prints
    ''' coupons for refunds, and then prints the document. The register path applies only when
    ''' printers are defined and the document is departmental or an invoice/waybill type, for brands
    ''' other than Azer, AzerNba and Omni. Otherwise PosFisBitimindeAdisyon decides: 2 prints
    ''' directly, 3 asks through YaziciSorFrm, and any other value prints nothing.
    ''' </summary>
    Private Sub YazFisBitiminde(belgeBilgi As BelgeTipi, yazarkasami As Boolean, yazarkasaDepartmanli As Boolean)
        If (Sabitler.TahsilattanSonraKasayaYaz) Then
            YazMutfagaTahsilatSonrasi()
        End If
        SmsSendVeresiye()
        If (belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI) Then
            KuponYaz()
        End If
        ' Example: an E_FATURA with yazarkasami True on any other brand and at least one printer
        ' goes straight to BelgeYaz with design mode off.
        If (yazarkasami AndAlso Sabitler.TanimliYazicilar.Count > 0 AndAlso (yazarkasaDepartmanli OrElse belgeBilgi.Tipi.In(BelgeTipi.Tip.FATURA, BelgeTipi.Tip.E_FATURA, BelgeTipi.Tip.E_ARSIV_KAGIT, BelgeTipi.Tip.E_ARSIV_ELEKTRONIK, BelgeTipi.Tip.IRSALIYE, BelgeTipi.Tip.E_IRSALIYE, BelgeTipi.Tip.E_IRSALIYE_ARSIV)) AndAlso (Not YazarKasaUtil.Marka.In(YazarKasaUtil.Markalar.AzerNba, YazarKasaUtil.Markalar.Azer, YazarKasaUtil.Markalar.Omni))) Then
            BelgeYaz(belgeBilgi, False, True, True)
        Else
            Select Case Sabitler.Yetki.PosFisBitimindeAdisyon
                Case 2
                    If (Sabitler.HasYazici("1")) Then
                        BelgeYaz(belgeBilgi, False, yazarkasaDepartmanli, yazarkasami)
                    End If
                Case 3
                    If (Sabitler.HasYazici("1")) Then
                        ' The dialog's IsDizayn choice becomes the design flag passed to BelgeYaz.
                        Using secim = New YaziciSorFrm
                            If (secim.ShowDialog() = DialogResult.OK) Then
                                BelgeYaz(belgeBilgi, secim.IsDizayn, yazarkasaDepartmanli, yazarkasami)
                            End If
                        End Using
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sends the credit-sale SMS only when the feature is on, the customer accepts SMS, the number
    ''' is a mobile one and the payment has a credit part. Any exception from the lookup or the send
    ''' is swallowed, so the caller always carries on.
    ''' </summary>
    Private Sub SmsSendVeresiye()
        Try
            If (Sabitler.VeresiyeSms) AndAlso (Not Carii.SmsAlmaz) AndAlso (Carii.TelefonSms.ExIsTelefonMobil) AndAlso (Toplamlar.Ozet.Veresiye > 0) Then
                ' The amount comes from the saved POS_GECICI row, rounded, not from the totals on
                ' screen.
                Dim _tutar As Decimal = Sabitler.Yuvarla(Sabitler.DblLocal.GetDecimal("SELECT TUTAR FROM POS_GECICI WHERE ID=" & Id))
                ' VeresiyeMesaj is a format string whose placeholders 0, 1 and 2 receive the
                ' customer name, today's short date and the amount.
                Dim message As String = String.Format(Sabitler.VeresiyeMesaj, Carii.Ad, DateTime.Now.ToShortDateString(), _tutar)
                SmsClass.GetInstance.Send(Carii.TelefonSms, message)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub KuponYaz()
        If Toplamlar.HasKupon Then
            Sabitler.PrintFastReport.Kupon(Id, False)
        End If
    End Sub

    ''' <summary>
    ''' Returns at once when the panel has no rows. It picks the output by document type.
    ''' E_ARSIV_ELEKTRONIK and E_FATURA print only when the sender's EFis flag or the matching send
    ''' flag is set; otherwise they fall to the receipt branch. That branch prints only with defined
    ''' printers and a departmental sale. It uses the meal-voucher layout under EFis when vouchers
    ''' exist and can add a kitchen ticket.
    ''' </summary>
    Private Sub BelgeYaz(belgeBilgi As BelgeTipi, isDizayn As Boolean, yazarkasaDepartmanli As Boolean, Optional yazarkasaMi As Boolean = False)
        If (Not urunlerPanel.Controls.Count > 0) Then Return

        Dim yazarkasaMesajiYazildi As Boolean = False
        If (belgeBilgi.Tipi = BelgeTipi.Tip.FATURA) Then
            Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
        ElseIf (belgeBilgi.Tipi = BelgeTipi.Tip.E_ARSIV_KAGIT) Then
            Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
        ElseIf (belgeBilgi.Tipi = BelgeTipi.Tip.E_YOLCU_BERABERINDE) Then
            Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
        ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI AndAlso belgeBilgi.GiderPusulasiYazilacacMi Then
            Yaz.GetInstance.GiderPusulasi(Id, Carii.Id, False)
        ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.IRSALIYE OrElse belgeBilgi.Tipi = BelgeTipi.Tip.E_IRSALIYE OrElse belgeBilgi.Tipi = BelgeTipi.Tip.E_IRSALIYE_ARSIV Then
            Yaz.GetInstance.Irsaliye(Id, Carii.Id, False)
        ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.E_ARSIV_ELEKTRONIK AndAlso (FactoryFatura.GetInstance.Gonderici.EFis OrElse FactoryFatura.GetInstance.Gonderici.PostaElektornikArsivGonderilir) Then
            Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
        ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.E_FATURA AndAlso (FactoryFatura.GetInstance.Gonderici.EFis OrElse FactoryFatura.GetInstance.Gonderici.PosFaturaGonderir) Then
            Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
        Else
            If Sabitler.TanimliYazicilar.Count > 0 AndAlso yazarkasaDepartmanli Then
                ' Marks that a receipt was printed here, so the closing block does not print it a
                ' second time.
                yazarkasaMesajiYazildi = True
                If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Toplamlar.HasYemekCeki Then
                    Sabitler.PrintFastReport.YemekCeki(Id, isDizayn, Carii.Id, False, 0)
                Else
                    Sabitler.PrintFastReport.FisYaz(Id, isDizayn, Carii.Id, False, 0)
                End If
                If (Sabitler.Yetki.PosFisBitimindeMutfagaOtomatikYazdir) Then
                    Sabitler.PrintFastReport.MutfagaYaz(Id, isDizayn, 1)
                End If
            End If
        End If
        ' For register sales that printed no receipt above, modes 2 and 3 of
        ' PosFisBitimindeAdisyon print the receipt (and kitchen ticket) through _fisiYaz.
        If yazarkasaMi AndAlso Not yazarkasaMesajiYazildi AndAlso Sabitler.TanimliYazicilar.Count > 0 Then
            Select Case (Sabitler.Yetki.PosFisBitimindeAdisyon)
                Case 2, 3
                    Me._fisiYaz(isDizayn)
            End Select
        End If
    End Sub
    Private Sub _fisiYaz(isDizayn As Boolean)
        Sabitler.PrintFastReport.FisYaz(Id, isDizayn, Carii.Id, False, 0)
        If (Sabitler.Yetki.PosFisBitimindeMutfagaOtomatikYazdir) Then
            Sabitler.PrintFastReport.MutfagaYaz(Id, isDizayn, 1)
        End If
    End Sub
    ''' <summary>
    ''' Approves a complimentary (ikram) item. If reason records exist (cached query), the user must
    ''' choose or type a reason; a non-empty one is saved as an IKRAM note and the document note is
    ''' refreshed before returning True. Cancelling or an empty reason returns False. Without reason
    ''' data, a plain yes/no confirmation decides instead.
    ''' </summary>
    Private Function FisIkramSebebiOnaylandi() As Boolean
        Dim _data = Sabitler.DblLocal.GetDataTableWithCache(New QueryParameter() With {.Sql = "SELECT ID, AD FROM POS_IKRAM_SEBEBI", .GetCache = True, .SetCache = True})

        If _data.NotNothing Then
            Dim sebep As String = String.Empty

            Using _f As New IkramSebebiFrm
                _f.Dt = _data.Value
                _f.ShowDialog()
                If (_f.DialogResult = Windows.Forms.DialogResult.OK) Then
                    sebep = _f.nottext.Text
                End If

                If sebep.ExNotEmpty Then
                    Call New Notlar().NewSave(Me.Id, _f.nottext.Text, Notlar.Tip.IKRAM)
                    BelgeNotuGuncelle()
                    Return True
                Else
                    Return False
                End If
            End Using
        Else
            Using (SorMesajciFrm)
                SorMesajciFrm.MesajMetni = "IKRAM_ONAYI"
                If SorMesajciFrm.ShowDialog() = DialogResult.OK Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End If
    End Function

    Private Sub Tahsilat_Click(sender As Object, e As EventArgs) Handles KT_TAHSILAT.Click
        TahsilatIslemi(KT_TAHSILAT, 0, 0)
    End Sub

    Private Sub VERESIYE_Click(sender As Object, e As EventArgs) Handles KT_VERESIYE.Click
        VeresiyeTahsilatIslemi()
    End Sub

    Private Sub KT_NAKIT_Click(sender As Object, e As EventArgs) Handles KT_NAKIT.Click
        NakitIslemiTahsilatIslemi()
    End Sub
    ''' <summary>
    ''' General payment needs both the user's Tahsilat permission and the application-wide payment
    ''' switch.
    ''' </summary>
    Private Function TahsilatEkraniAcilabilir() As Boolean
        Return Sabitler.Yetki.Tahsilat AndAlso SabitlerConst.TahsilatYapabilirApp
    End Function
    ''' <summary>
    ''' Falls back to the general payment screen. Without permission it shows a restriction message
    ''' and returns without opening anything.
    ''' </summary>
    Private Sub TahsilatEkraninaYonlendir()
        If Not Me.TahsilatEkraniAcilabilir Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If

        TahsilatIslemi(KT_TAHSILAT, 0, 0)
    End Sub

    ''' <summary>
    ''' Cash takes the quick path only when no register is involved, or the grand total is within
    ''' YazarKasaUtil.FisLimiti. Prepaid-card customers and larger totals are sent to the general
    ''' payment screen. Example: a limit of 5000 and a total of 6000 redirects. Documents already
    ''' paid online cannot be closed with cash.
    ''' </summary>
    Private Sub NakitIslemiTahsilatIslemi()
        If _tahsilatSuruyor Then Exit Sub

        If UtilityModule.EntBelgeOnlineTahsilEdildi(Me.ENT_FIRMA_ID, Me.Id) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_TAHSILAT_TURU_ILE_ONLINE_BIR_BELGEYI_KAPATAMAZSINIZ", "", False, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If

        If Carii.OnOdemeliKart Then
            TahsilatEkraninaYonlendir()
            Return
        End If

        If YazarkasaMarkalariEctensions.NoKasa(YazarKasaUtil.Marka) Then
            ' The user's own cash box is passed as the third argument, unlike credit, which passes
            ' -1.
            TahsilatIslemi(KT_NAKIT, 0, Sabitler.KullaniciKasasi)

        Else

            If Toplamlar.GenelToplam <= YazarKasaUtil.FisLimiti Then
                TahsilatIslemi(KT_NAKIT, 0, Sabitler.KullaniciKasasi)
            Else
                TahsilatEkraninaYonlendir()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Closes the sale on the customer's account. It requires the payment switch and, unless
    ''' kartlaKapama is True, the VeresiyePosEkraninda permission. The default customer, or one
    ''' marked VeresiyeVerilmez, gets no action and no message. Prepaid-card customers go direct
    ''' only if their balance covers the remaining amount and the register limit allows it. Example:
    ''' balance 100 against 120 remaining is redirected to the general payment screen.
    ''' </summary>
    Private Sub VeresiyeTahsilatIslemi(Optional kartlaKapama As Boolean = False)
        If _tahsilatSuruyor Then Exit Sub

        If SabitlerConst.TahsilatYapabilirApp = False OrElse (kartlaKapama = False AndAlso Not Sabitler.Yetki.VeresiyePosEkraninda) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If

        If (UtilityModule.EntBelgeOnlineTahsilEdildi(Me.ENT_FIRMA_ID, Me.Id)) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_TAHSILAT_TURU_ILE_ONLINE_BIR_BELGEYI_KAPATAMAZSINIZ", "", False, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If

        If Carii.NotVasayilanCari AndAlso Not Carii.VeresiyeVerilmez Then
            If Carii.OnOdemeliKart Then
                If Carii.OnOdemeBakiyesi >= LabelKalan.NumericValue Then
                    'Bakiye gereklilikleri yerine getirilmis
                    If YazarkasaMarkalariEctensions.NoKasa(YazarKasaUtil.Marka) OrElse Not Toplamlar.GenelToplam > YazarKasaUtil.FisLimiti Then
                        TahsilatIslemi(KT_VERESIYE, 0, -1)
                        Exit Sub
                    End If
                End If
                TahsilatEkraninaYonlendir()
            Else

                If YazarkasaMarkalariEctensions.NoKasa(YazarKasaUtil.Marka) OrElse Toplamlar.GenelToplam <= YazarKasaUtil.FisLimiti Then
                    TahsilatIslemi(KT_VERESIYE, 0, -1)
                Else
                    TahsilatEkraninaYonlendir()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Gate for starting payment. It checks in this order: rows present, positive amount, a saved
    ''' Id, a live database, the table not already closed, the open-table check for restaurants, the
    ''' order-slip rule, and finally that screen and database rows agree. Any failure returns False
    ''' before payment begins.
    ''' </summary>
    Private Function TahsilataGidebilirmi() As Boolean
        If urunlerPanel.Controls.Count = 0 Then Return False
        If Toplamlar.Tutar <= 0 Then Return False
        If Id < 1 Then Return False
        If Not KontrolDatabaseBaglantisi() Then Return False

        Dim belgeDurum As BelgeDurum = BelgeDurumuOku()
        If KontrolMasaKapandi(belgeDurum) Then Return False
        If Sabitler.IsRestorant AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 Then
            If Sabitler.KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString(), "") Then Return False
        End If

        If KontrolAdisyonYazilmadanTahsilatYapilamaz(belgeDurum) Then Return False

        If Not DataEkranlaAynimi() Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Compares the database row count for Id with the panel's row count. On a mismatch it logs the
    ''' difference. With no table and the default customer, extra database rows make the user cancel
    ''' the receipt and returns False. Otherwise unsaved rows (Id 0) are pushed with Degisti(False),
    ''' and the second screen is rebuilt if any of them got an Id. Example: database 3, screen 5:
    ''' the two unsaved rows are retried and the method continues.
    ''' </summary>
    Private Function DataEkranlaAynimi() As Boolean
        Dim p1 = DataDapper.GetResultLocal(Of Integer)("SELECT Count(ID) As SAYI FROM POS_GECICI_DETAY WHERE POS_GECICI = " & Id)
        If p1.IsError Then Return False

        If (p1.Value <> urunlerPanel.Controls.Count) Then
            ErrorLogDataAynimi(p1)

            If _masa.GetId = 0 AndAlso Carii.Id = Sabitler.VarsayilanCari Then
                If (p1.Value > urunlerPanel.Controls.Count) Then
                    Sabitler.SorSoru("FIS_IPTAL_EDILECEK_URUNLERI_YENIDEN_OKUTUNUZ", Sabitler.Dil.Cevir("DIKKAT", False), "", False, False, False, "EVET", "HAYIR", 0, False)
                    FisiIptalEt(New CancelDto With {.Ad = ErrorLogDataMesaji(p1)}, False)
                    Return False
                End If
            End If

            Dim degistimi = False
            For Each UrunSatir As Satir In urunlerPanel.Controls
                If UrunSatir.Id = 0 Then
                    UrunSatir.Degisti(False)
                    If UrunSatir.Id <> 0 Then
                        degistimi = True
                    End If
                End If
            Next

            If degistimi Then
                XIkinciEkranaTumUrunleriEkle()
            End If

        End If

        ' A zero count is read again once; if it is still zero (or errors), each screen row is
        ' logged and payment is refused.
        If p1.Value = 0 Then
            p1 = DataDapper.GetResultLocal(Of Integer)("SELECT Count(ID) As SAYI FROM POS_GECICI_DETAY WHERE POS_GECICI = " & Id)
            If p1.IsError OrElse p1.Value = 0 Then
                For Each UrunSatir As Satir In urunlerPanel.Controls
                    Sabitler.GetLog(Me.GetType.Name).WriteError("DATADA URUN SAYISI O :" & UrunSatir.ToString())
                Next
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub ErrorLogDataAynimi(data As Result(Of Integer))
        Sabitler.GetLog(Me.GetType.Name).WriteError(ErrorLogDataMesaji(data))
    End Sub
    Private Function ErrorLogDataMesaji(data As Result(Of Integer)) As String
        Return "Datadaki  urun sayisi : " & data.Value & " Ekrandaki urun sayisi :" & urunlerPanel.Controls.Count & " Id : " & Id
    End Function
    ''' <summary>
    ''' True when the NAKIT_FIS_YAZILDI_MI procedure returns a result for this Id, using a
    ''' 120-second timeout on the LOCAL connection.
    ''' </summary>
    Private Function _fisOncedenKasayaYazildimi() As Boolean
        Return Sabitler.DblLocal.Has("EXEC NAKIT_FIS_YAZILDI_MI @ID=" & Me.Id, False, 120, "LOCAL")
    End Function
    ''' <summary>
    ''' Opens the cash drawer always when the Cekmece permission is set; without it, only when the
    ''' payment includes cash.
    ''' </summary>
    Private Sub CekmeceAc()
        If Sabitler.Yetki.Cekmece Then
            Sabitler.CashBoxOpen()
        ElseIf (Not Sabitler.Yetki.Cekmece) Then
            If (Toplamlar.HasNakit) Then Sabitler.CashBoxOpen()
        End If
    End Sub

    ''' <summary>
    ''' For tables in sections listed in MasaAdiSorulacakBolumler, stores the table name on the
    ''' document. The name is cut to 149 characters and apostrophes are doubled for the SQL literal,
    ''' so "Ali's" is saved as "Ali''s".
    ''' </summary>
    Private Sub SetAdsorunMasalarIcinMasaAdi()
        If _masa.GetId > 0 AndAlso Sabitler.MasaAdiSorulacakBolumler.Contains(_masa.UstId) Then
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET GECICI_MASA_AD = '" & Replace(Mid(_masa.Ad, 1, 149), "'", "''") & "' WHERE ID = " & Me.Id, True)
        End If
    End Sub

    ''' <summary>
    ''' Marks every selected row as paid, calls Degisti(False) on it and clears the selection; the
    ''' reverse below un-marks every paid row.
    ''' </summary>
    Private Sub SatirTahsilEdildi()
        For Each _tahsilSatir As Satir In urunlerPanel.Controls
            If _tahsilSatir.Secilimi Then
                _tahsilSatir.TahsilEdildi = True
                _tahsilSatir.Degisti(False)
                _tahsilSatir.Secilimi = False
            End If
        Next
    End Sub

    Private Sub SatisTahsilEdilmedi()
        For Each _tahsilSatir As Satir In urunlerPanel.Controls
            If _tahsilSatir.TahsilEdildi Then
                _tahsilSatir.TahsilEdildi = False
                _tahsilSatir.Degisti(False)
                _tahsilSatir.Secilimi = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finishes a paid document. A refund (GIDER_PUSULASI) runs its refund step and recomputes the
    ''' totals; other sales award points unless the customer is the default one. Under EFis,
    ''' non-cash meal vouchers turn the document into a retail receipt with a "Yemek Çeki" payment
    ''' note. Printing happens only after Kaydet succeeds. Then the screen is reset, and closed too
    ''' when TahsilattaMasayiKapat is set.
    ''' </summary>
    Private Sub FisiBitirTahsilatTamamlandi(belgeBilgi As BelgeTipi)
        If (belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI) Then
            GiderPusulasiIslem()
            AltToplamAlGoster(False, False, 1, False)
        Else
            If Carii.Id <> Sabitler.VarsayilanCari Then
                KaydetPuan(1D)
            End If
        End If

        If belgeBilgi.Tipi <> BelgeTipi.Tip.GIDER_PUSULASI Then
            If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Me.Toplamlar.HasNakitOlmayanYemekCeki Then
                belgeBilgi.Tipi = Pos_ekrani.BelgeTipi.Tip.PAREKEDE_FIS
                Dim nots As New Notlar
                nots.NewSave(Me.Id, "Yemek Çeki", Notlar.Tip.TAHSILAT)
            End If
        End If

        If Kaydet(1, belgeBilgi, "TahsilatIslemi", Nothing, Date.MinValue, False) Then
            YazFisBitiminde(belgeBilgi, False, True)
            If Sabitler.Yetki.TahsilattaMasayiKapat Then
                UrunleriTemizle()
                Yeni(Nothing, 0, 0, -1, "", "", False)
                Close()
            Else
                Yeni(Nothing, 0, 0, -1, "", "", False)
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub


    Private Sub MaliBilgileriPosGeciciyeYaz()
        ' Sets KASA_LOG to 1 on the document row.
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 WHERE ID =" & Id, True)
    End Sub


    ''' <summary>
    ''' Sends the sale or refund to the Azer register. A refund needs a receipt number longer than
    ''' 12 characters; its first 12 characters are the document ID to roll back and the full string
    ''' identifies the old receipt. Example: a 20-character number sends its first 12 as the ID.
    ''' Refunds go ahead only if OmniIadeKotrol finds nothing non-refundable. On success the
    ''' document is finished without the expense slip; on failure the register's message is shown
    ''' and False is returned.
    ''' </summary>
    Private Function Azer(belgeBilgi As BelgeTipi) As Boolean
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            If belgeBilgi.FisNumarasi.Length <= 12 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GECERSIZ_ESKI_FIS_ID", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If

            Dim eskiFisBelgeNo As String = belgeBilgi.FisNumarasi
            Dim silinmekIstenenFisID As String = belgeBilgi.FisNumarasi.Substring(0, 12)

            If Not OmniIadeKotrol(eskiFisBelgeNo) Then
                Return False
            End If

            Dim _response As MBAResponse = ManageAzer.GetInstance.Rollback(silinmekIstenenFisID, eskiFisBelgeNo)


            If _response.IsSucces Then
                belgeBilgi.GiderPusulasiYazilacacMi = False
                YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, Date.MinValue)
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, _response.Mesage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
        Else
            Dim _response As MBAResponse = ManageAzer.GetInstance.Order(Me.Id)
            If _response.IsSucces Then
                YazarKasaBelgesiniBitir(belgeBilgi, Sabitler.DepFisleriniHariciYaziciyaYaz, Nothing, Date.MinValue)
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, _response.ResponseString, _response.Mesage, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Omni version of the same flow. A scanned refund number is first cut to the part after the
    ''' "?doc=", ",doc=" or ":doc-" marker, or after the first line break. Example: "...?doc=ABC"
    ''' becomes "ABC". The original document's KASA_FIS is looked up by its OMNI value and sent
    ''' along with the refund.
    ''' </summary>
    Private Function Omni(belgeBilgi As BelgeTipi) As Boolean
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            If belgeBilgi.FisNumarasi.Contains("?doc=") Then
                belgeBilgi.FisNumarasi = Split(belgeBilgi.FisNumarasi, "?doc=")(1)
            ElseIf belgeBilgi.FisNumarasi.Contains(",doc=") Then
                belgeBilgi.FisNumarasi = Split(belgeBilgi.FisNumarasi, ",doc=")(1)
            ElseIf belgeBilgi.FisNumarasi.Contains(":doc-") Then
                belgeBilgi.FisNumarasi = Split(belgeBilgi.FisNumarasi, ":doc-")(1)
            ElseIf belgeBilgi.FisNumarasi.Contains(vbCrLf) Then
                belgeBilgi.FisNumarasi = Split(belgeBilgi.FisNumarasi, vbCrLf)(1)
            End If

            If belgeBilgi.FisNumarasi.Length <= 12 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GECERSIZ_ESKI_FIS_ID", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If

            Dim eskiFisBelgeNo As String = belgeBilgi.FisNumarasi
            Dim silinmekIstenenFisID As String = belgeBilgi.FisNumarasi.Substring(0, 12)

            If Not OmniIadeKotrol(eskiFisBelgeNo) Then
                Return False
            End If

            Dim ilkBelgeOmni As String = Sabitler.DblLocal.GetString("SELECT KASA_FIS FROM POS_GECICI WHERE OMNI='" & Replace(eskiFisBelgeNo, "'", "''") & "'")

            Dim _response As IOmniResult = ManageOmni.GetInstance.MoneyBack(Me.Id, eskiFisBelgeNo, silinmekIstenenFisID, ilkBelgeOmni)

            If _response.Success Then
                belgeBilgi.GiderPusulasiYazilacacMi = False
                YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, Date.MinValue)
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, _response.ResponseString, _response.ErrorMessage, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
        Else
            ' Cancelled documents return True without sending an order to the register.
            If belgeBilgi.Iptal Then Return True
            Dim _response As IOmniResult = ManageOmni.GetInstance.Order(Me.Id)
            If _response.Success Then
                YazarKasaBelgesiniBitir(belgeBilgi, Sabitler.DepFisleriniHariciYaziciyaYaz, Nothing, Date.MinValue)
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, _response.ResponseString, _response.ErrorMessage, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' The POS_IADE_EDILEMEZ procedure lists lines of the old receipt that cannot be refunded for
    ''' this document. If any come back, each is shown as its rounded remaining quantity, an arrow
    ''' and its name, one per line, and False is returned. A null or empty list returns True.
    ''' </summary>
    Private Function OmniIadeKotrol(refundLongDocumentId As String) As Boolean
        Dim data = DataDapper.GetList(Of OmniIade)("EXEC POS_IADE_EDILEMEZ @OMNI='" & Replace(refundLongDocumentId, "'", "''") & "',@BELGEID=" & Id)

        If (Not IsNothing(data)) AndAlso (data.Count > 0) Then
            Dim urunlerString As String = data.Aggregate(String.Empty, Function(current, item) current & Sabitler.YuvarlaSatir(item.Kalan).ToString & " --> " & item.Ad & "<br>")

            Using bf = New BilgilendirFrm
                bf.baslikLabel.Text = Sabitler.Dil.Cevir("BU_URUNLER_IADE_ALINAMAZ", False)
                bf.metinLabel.Text = "<size=16>" & urunlerString & "<size>"
                bf.ShowDialog()
            End Using

            Return False
        Else
            Return True
        End If
    End Function

    Private Sub Park_Click(sender As Object, e As EventArgs) Handles PARK.Click
        ParkIslemi()
    End Sub

    Public Sub ParkIslemi()
        CikisIslemi(False, False, False)
    End Sub

    ''' <summary>
    ''' Both overloads park the sale by leaving through CikisIslemi without closing; this one also
    ''' passes the flag saying the call came from order-slip printing.
    ''' </summary>
    Public Sub ParkIslemi(Optional adisyonYazdanmiGeldi As Boolean = False)
        CikisIslemi(False, adisyonYazdanmiGeldi, False)
    End Sub

    Private Sub Cikis_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        ' The delivery-select button is re-enabled before leaving through CikisIslemi.
        PAKET_SERVIS_SEC.Enabled = True
        CikisIslemi(True, False, False)
    End Sub

    ''' <summary>
    ''' Waits sure milliseconds (1000 by default) while keeping the UI responsive: it pumps messages
    ''' and sleeps 10 ms per loop, so other event handlers can run during the wait.
    ''' </summary>
    Private Shared Sub Bekle(Optional sure As Integer = 1000)
        Dim w = New Stopwatch()
        w.Start()
        While w.ElapsedMilliseconds < sure
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Private Sub MasaCikisindaAdisyonYaz(adisyonYazdanmiGeldi As Boolean)
        ' The order slip is printed on leaving a table only if it was not already printed by the
        ' caller, the permission is on, and the terminal is at its login location.
        If adisyonYazdanmiGeldi = False AndAlso Sabitler.Yetki.MasaCikisindaAdisyonYaz AndAlso IsSistemLokasyonu() Then YazAdisyon()
    End Sub

    Private Sub LokasyonSecimiIslem()
        If Sabitler.LokasyonSecimi AndAlso Sabitler.Yetki.LokasyonSecimi Then
            LokasyonSecEvent()
        End If
    End Sub

    ''' <summary>
    ''' Offered only for deliveries: no table, and a real customer that is not the default one. A
    ''' chosen location replaces the current one, clears the rejection reason and sets the package
    ''' status to 1. Closing the dialog without a choice (SecilenLokasyon 0) changes nothing. An
    ''' empty location list shows a message instead.
    ''' </summary>
    Private Sub LokasyonSecEvent()
        If (_masa.GetId = 0 AndAlso Carii.Id <> 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari) Then
            Dim _data = DataDapper.GetList(Of PaketLokasyonInfo)("SELECT * FROM PAKET_LOKASYON_LISTESI", True, 120, "LOCAL", False)

            If (Not IsNothing(_data)) AndAlso _data.Count > 0 Then
                Using _frm As New FK_LokasyonSecimi
                    _frm.Aktiflokasyon = Sabitler.Lokasyon
                    _frm.Lokasyonlar = _data
                    _frm.ShowDialog()

                    If _frm.SecilenLokasyon > 0 Then
                        Sabitler.Lokasyon = _frm.SecilenLokasyon
                        _redSebebi = String.Empty
                        _posPaketDurumu = 1
                    End If
                End Using
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PAKET_LOKASYONU_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
    End Sub

    Private Function IsSistemLokasyonu() As Boolean
        ' True when the current location is still the one the user logged in with;
        ' LokasyonSecEvent can change it.
        Return (Sabitler.LokasyonGiris = Sabitler.Lokasyon)
    End Function

    Private Function PaketeAktarilabilirMi() As Boolean
        ' Delivery needs the PaketServis permission and a real customer: not 0 and not the default
        ' one.
        Return (Sabitler.Yetki.PaketServis) AndAlso (Carii.Id <> 0) AndAlso (Carii.Id <> Sabitler.VarsayilanCari)
    End Function

    ''' <summary>
    ''' Requests cancellation twice, pumping messages after each request; On Error Resume Next
    ''' ignores every error and Err.Clear resets the error state.
    ''' </summary>
    Private Sub WbKontrol()
        On Error Resume Next
        WB.CancelAsync()
        Application.DoEvents()
        WB.CancelAsync()
        Application.DoEvents()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Starts a fresh document either way; only when cik is True are the product rows also cleared
    ''' and the form closed.
    ''' </summary>
    Private Sub ParkKapat(cik As Boolean)
        If cik Then
            Yeni(Nothing, 0, 0, -1, "", "", False)
            UrunleriTemizle()
            Close()
        Else
            Yeni(Nothing, 0, 0, -1, "", "", False)
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected rows' total in a row of ToplamPanel that is 18 pixels high when something
    ''' is selected and collapsed to 0 otherwise. It then resizes the main total's font and switches
    ''' the left button panel layout (1,0 for none selected, 0,1 otherwise).
    ''' </summary>
    Private Sub UrunlerPanelUrunSayisiDegisti(sender As Object) Handles urunlerPanel.UrunSayisiDegisti
        If urunlerPanel.SeciliUrunSayisi() = 0 Then
            If ToplamPanel.RowCount > 0 Then
                secilenToplamLbl.Visible = False
                ToplamPanel.RowStyles(0).Height = 0

            End If
            LabelToplam.SizeLabelFontNoOldValueCheck()
            SolButonPaneliniDuzenle(1, 0)
        Else
            secilenToplamLbl.Text = urunlerPanel.SecilenlerToplami().ToString
            secilenToplamLbl.Visible = True
            ToplamPanel.RowStyles(0).Height = 18

            LabelToplam.SizeLabelFontNoOldValueCheck()
            SolButonPaneliniDuzenle(0, 1)
        End If


    End Sub

    Private Sub Urunler_ControlRemoved(sender As Object, e As ControlEventArgs) Handles urunlerPanel.ControlRemoved
        If _urunlerRemove Then
            SonaKonumlan()
        End If
    End Sub

    ''' <summary>
    ''' A new row first resets the kitchen flag. With more than one row, it is moved to
    ''' IlkTahsilEdilmisUrunSira's index. Unless its barcode is the service-charge item, the scan
    ''' from the second-to-last index down to 0 restores the first non-white (highlighted) row to
    ''' Normal. The panel then optionally scrolls to the end, and the row is mirrored on the second
    ''' screen.
    ''' </summary>
    Private Sub Urunler_ControlAdded(sender As Object, e As ControlEventArgs) Handles urunlerPanel.ControlAdded


        If _bulDanGeldi Then
            Exit Sub
        End If


        _mutfagaYazildi = False


        If (urunlerPanel.Controls.Count > 1) Then
            urunlerPanel.Controls.SetChildIndex(e.Control, urunlerPanel.IlkTahsilEdilmisUrunSira())
            Dim _satir As Satir = TryCast(e.Control, Satir)

            If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(_satir.Barkod) Then
                For i = urunlerPanel.Controls.Count - 2 To 0 Step -1
                    Dim _s As Satir = TryCast(urunlerPanel.Controls(i), Satir)
                    If Not IsNothing(_s) Then
                        If _s.GetBackColorTxt.Name <> Color.White.Name Then
                            _s.Normal()
                            Exit For
                        End If

                    End If
                Next
            End If
        End If

        If _urunlerAdd Then
            SonaKonumlan()
        End If

        XIkinciEkranaUrunEkle(e)


    End Sub

End Class
