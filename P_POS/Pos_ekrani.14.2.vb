' Runs the payment, park and exit flows of the sales form and keeps its product-row panel in
' order. The cash and credit buttons go through NakitIslemiTahsilatIslemi or
' VeresiyeTahsilatIslemi. These pick either a direct close or the general collection screen, based
' on the customer card, whether a fiscal register is present, and the receipt limit.
' TahsilataGidebilirmi gates collection, ending with DataEkranlaAynimi, which compares the stored
' detail rows with the panel. FisiBitirTahsilatTamamlandi saves, prints and resets the form, while
' Azer and Omni send a sale or refund to their services before finishing the register document.
' CikisIslemi saves an open sale as a table or delivery order on park or exit, then resets or
' closes the form.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Entegrasyon
Imports Extensions
Imports ExtensionMethods.Enumerable
Imports IntegrationCore
Imports TaxManager
Imports TaxManager.Response
Imports YemekSepetiDto.YemekSepeti

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when a complimentary reason is recorded or confirmed. If the reason table
    ''' loads, the reason typed in IkramSebebiFrm is saved as an IKRAM note; if the table does not
    ''' load, a plain yes/no confirmation decides instead.
    ''' </summary>
    Private Function FisIkramSebebiOnaylandi() As Boolean
        ' Both GetCache and SetCache are set, so the reason list is read from the local database
        ' once and served from the cache afterwards.
        Dim ikramSebebleri = Sabitler.DblLocal.GetDataTableWithCache(New QueryParameter With {.Sql = "SELECT ID, AD FROM POS_IKRAM_SEBEBI", .GetCache = True, .SetCache = True})
        If ikramSebebleri.NotNothing Then

            Dim ikramSebebi As String = String.Empty
            Using frm As New IkramSebebiFrm
                frm.Dt = ikramSebebleri.Value
                frm.ShowDialog()

                ' ikramSebebi is filled only on OK, so a cancelled dialog leaves it empty and the
                ' function returns False below.
                If frm.DialogResult = DialogResult.OK Then ikramSebebi = frm.nottext.Text

                If ikramSebebi.ExNotEmpty Then
                    Dim gecici As New Notlar
                    ' The note is stored against the current document Id, and BelgeNotuGuncelle
                    ' then refreshes the note display so it shows the new IKRAM note.
                    gecici.NewSave(Id, frm.nottext.Text, Notlar.Tip.IKRAM)
                    BelgeNotuGuncelle()
                    Return True

                Else
                    Return False
                End If

            End Using
        Else
            Using SorMesajciFrm
                SorMesajciFrm.MesajMetni = "IKRAM_ONAYI"
                If SorMesajciFrm.ShowDialog = DialogResult.OK Then
                    Return True

                Else
                    Return False
                End If
            End Using
        End If
    End Function

    ''' <summary>
    ''' The general collection call, with zeros for both numeric arguments; the cash and credit
    ''' handlers fall back to this same call when a direct close is not allowed.
    ''' </summary>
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
    ''' Picks a direct cash close or the general screen. A prepaid card always goes to the general
    ''' screen. Otherwise a cash close uses the user's cash box when there is no fiscal register, or
    ''' when the total is within the receipt limit. Example: a limit of 200 with a total of 150
    ''' gives a cash close; a total of 250 opens the general screen.
    ''' </summary>
    Private Sub NakitIslemiTahsilatIslemi()
        ' A document already paid online cannot be closed with this payment type, so the handler
        ' stops after the message.
        If UtilityModule.EntBelgeOnlineTahsilEdildi(ENT_FIRMA_ID, Id) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_TAHSILAT_TURU_ILE_ONLINE_BIR_BELGEYI_KAPATAMAZSINIZ", "", False, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)
            Return
        End If

        If Carii.OnOdemeliKart Then
            TahsilatIslemi(KT_TAHSILAT, 0, 0)
        ElseIf YazarKasaUtil.Marka.NoKasa Then
            TahsilatIslemi(KT_NAKIT, 0, Sabitler.KullaniciKasasi)
        ElseIf Toplamlar.GenelToplam <= YazarKasaUtil.FisLimiti Then
            TahsilatIslemi(KT_NAKIT, 0, Sabitler.KullaniciKasasi)
        Else
            TahsilatIslemi(KT_TAHSILAT, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Credit sales are only possible for a customer other than the default one who is not barred
    ''' from credit; in any other case nothing happens. A prepaid card also needs its balance to
    ''' cover the remaining amount. Example: a balance of 80 against 100 remaining opens the general
    ''' screen instead. A direct credit close passes -1 as the cash box.
    ''' </summary>
    Private Sub VeresiyeTahsilatIslemi()
        If UtilityModule.EntBelgeOnlineTahsilEdildi(ENT_FIRMA_ID, Id) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_TAHSILAT_TURU_ILE_ONLINE_BIR_BELGEYI_KAPATAMAZSINIZ", "", False, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)
            Return
        End If

        If Carii.NotVasayilanCari AndAlso Not Carii.VeresiyeVerilmez Then
            If Carii.OnOdemeliKart Then
                If Carii.OnOdemeBakiyesi >= LabelKalan.NumericValue Then
                    If YazarKasaUtil.Marka.NoKasa OrElse Toplamlar.GenelToplam <= YazarKasaUtil.FisLimiti Then
                        TahsilatIslemi(KT_VERESIYE, 0, -1)
                    Else
                        TahsilatIslemi(KT_TAHSILAT, 0, 0)
                    End If
                Else
                    TahsilatIslemi(KT_TAHSILAT, 0, 0)
                End If
            ElseIf YazarKasaUtil.Marka.NoKasa OrElse
                    Toplamlar.GenelToplam <= YazarKasaUtil.FisLimiti Then
                TahsilatIslemi(KT_VERESIYE, 0, -1)
            Else
                TahsilatIslemi(KT_TAHSILAT, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order and the first failure returns False. Cheap in-memory checks come
    ''' first, then the database, table-state and order-print checks, and last the
    ''' stored-versus-screen row comparison, which may cancel the receipt.
    ''' </summary>
    Private Function TahsilataGidebilirmi() As Boolean
        If urunlerPanel.Controls.Count = 0 Then Return False
        If Toplamlar.Tutar <= 0 Then Return False
        If Id <= 0 Then Return False
        If Not KontrolDatabaseBaglantisi() Then Return False
        If KontrolMasaKapandi() Then Return False
        ' When open-table checking on closing is enabled for a restaurant, a True result from
        ' KontrolMasaAcikVeDolu for the current table blocks the payment.
        If Sabitler.IsRestorant AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 Then
            If Sabitler.KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then Return False
        End If
        If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Return False
        If Not DataEkranlaAynimi() Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Compares the number of POS_GECICI_DETAY rows stored for Id with the number of rows on the
    ''' panel, and a query error fails the check. On a mismatch the counts are logged. Panel rows
    ''' whose Id is 0 are then flagged as changed, unless the special receipt-cancel case below
    ''' applies.
    ''' </summary>
    Private Function DataEkranlaAynimi() As Boolean
        Dim tempBelge = DataDapper.GetResultLocal(Of Integer)("SELECT Count(ID) As SAYI FROM POS_GECICI_DETAY WHERE POS_GECICI = " & Id)
        If tempBelge.IsError Then Return False

        If tempBelge.Value <> urunlerPanel.Controls.Count Then
            ErrorLogDataAynimi(tempBelge)
            ' Example: with no table, the default customer, 5 stored rows and 3 on screen, the
            ' user is asked to rescan and the receipt is cancelled with the count message as its
            ' reason. The answer to the question is not read, so the cancellation happens either
            ' way.
            If _masa.GetId = 0 AndAlso Carii.Id = Sabitler.VarsayilanCari AndAlso tempBelge.Value > urunlerPanel.Controls.Count Then
                Sabitler.SorSoru("FIS_IPTAL_EDILECEK_URUNLERI_YENIDEN_OKUTUNUZ", Sabitler.Dil.Cevir("DIKKAT", False), "", False, False, False, "EVET", "HAYIR", 0)
                FisiIptalEt(New CancelDto With {.Ad = ErrorLogDataMesaji(tempBelge)})
                Return False
            Else
                For Each item As Satir In urunlerPanel.Controls
                    ' A row with Id 0 has no stored counterpart, so marking it changed goes
                    ' through the row's own change handling.
                    If item.Id = 0 Then item.Degisti(False)
                Next
            End If
        End If

        ' The zero test uses the first count. The count is then read once more, and if it is still
        ' zero or the read fails, each panel row is logged and the check fails.
        If tempBelge.Value = 0 Then
            tempBelge = DataDapper.GetResultLocal(Of Integer)("SELECT Count(ID) As SAYI FROM POS_GECICI_DETAY WHERE POS_GECICI = " & Id)

            If tempBelge.IsError OrElse tempBelge.Value = 0 Then
                For Each item As Satir In urunlerPanel.Controls
                    Sabitler.GetLog(Me.GetType.Name).WriteError("DATADA URUN SAYISI O :" & item.ToString)
                Next
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub ErrorLogDataAynimi(data As Utility.Result(Of Integer))
        Sabitler.GetLog(Me.GetType.Name).WriteError(ErrorLogDataMesaji(data))
    End Sub

    ''' <summary>
    ''' The same text serves as both the log entry and the cancel reason in DataEkranlaAynimi, e.g.
    ''' stored 5, screen 3, plus the document Id.
    ''' </summary>
    Private Function ErrorLogDataMesaji(data As Utility.Result(Of Integer)) As String
        Return "Datadaki  urun sayisi : " & data.Value & " Ekrandaki urun sayisi :" & urunlerPanel.Controls.Count & " Id : " & Id
    End Function

    ''' <summary>
    ''' Users with drawer permission always open the drawer; without it, the drawer opens only when
    ''' the totals include a cash payment.
    ''' </summary>
    Private Sub CekmeceAc()
        If Sabitler.Yetki.Cekmece Then
            Sabitler.CashBoxOpen()

        ElseIf Not Sabitler.Yetki.Cekmece AndAlso Toplamlar.HasNakit Then
            Sabitler.CashBoxOpen()
        End If
    End Sub

    ''' <summary>
    ''' Only for tables whose parent section is listed in MasaAdiSorulacakBolumler. The table name
    ''' is cut to its first 149 characters and its single quotes are doubled before it is written to
    ''' GECICI_MASA_AD.
    ''' </summary>
    Private Sub SetAdsorunMasalarIcinMasaAdi()
        If _masa.GetId > 0 AndAlso Sabitler.MasaAdiSorulacakBolumler.Contains(_masa.UstId) Then
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET GECICI_MASA_AD = '" & Replace(Mid(_masa.Ad, 1, 149), "'", "''") & "' WHERE ID = " & Id, True)
        End If
    End Sub

    ''' <summary>
    ''' Marks the selected rows as paid, flags them changed and clears their selection, so a partial
    ''' payment covers exactly the selected rows.
    ''' </summary>
    Private Sub SatirTahsilEdildi()
        For Each item As Satir In urunlerPanel.Controls
            If item.Secilimi Then
                item.TahsilEdildi = True
                item.Degisti(False)
                item.Secilimi = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reverses SatirTahsilEdildi for every paid row, whether or not it is selected.
    ''' </summary>
    Private Sub SatisTahsilEdilmedi()
        For Each item As Satir In urunlerPanel.Controls
            If item.TahsilEdildi Then
                item.TahsilEdildi = False
                item.Degisti(False)
                item.Secilimi = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Expense-voucher documents run GiderPusulasiIslem and redraw the totals; other documents
    ''' award points, but only to a customer other than the default one. The document is then saved
    ''' with Kaydet. On success it is printed and a new document started, and the form closes if
    ''' TahsilattaMasayiKapat is granted. On failure only a not-saved message is shown and the sale
    ''' stays on screen.
    ''' </summary>
    Private Sub FisiBitirTahsilatTamamlandi(belgeBilgi As BelgeTipi)
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            GiderPusulasiIslem()
            AltToplamAlGoster(False, False, 1, False)
        Else
            If Carii.Id <> Sabitler.VarsayilanCari Then
                KaydetPuan(1D)
            End If
        End If

        If belgeBilgi.Tipi <> BelgeTipi.Tip.GIDER_PUSULASI Then
            ' With an e-receipt sender and a meal voucher in the totals, the document type is
            ' switched to PAREKEDE_FIS and a TAHSILAT note is stored. This happens before Kaydet,
            ' so the save uses the switched type.
            If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Toplamlar.HasYemekCeki Then
                belgeBilgi.Tipi = BelgeTipi.Tip.PAREKEDE_FIS
                Dim geciciNot As New Notlar
                geciciNot.NewSave(Id, "Yemek Çeki", Notlar.Tip.TAHSILAT)
            End If
        End If


        If Kaydet(1, belgeBilgi, "TahsilatIslemi", Nothing) Then
            YazFisBitiminde(belgeBilgi, False, True)
            If Sabitler.Yetki.TahsilattaMasayiKapat Then
                UrunleriTemizle()
                Yeni(Nothing, 0, 0, -1, "", "")
                Me.Close()
            Else
                Yeni(Nothing, 0, 0, -1, "", "")
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

    Private Sub MaliBilgileriPosGeciciyeYaz()

        ' Only sets KASA_LOG to 1 on the current POS_GECICI row.
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 WHERE ID =" & Me.Id, True)
    End Sub

    ''' <summary>
    ''' For an expense voucher, FisNumarasi holds the original document id. It must be longer than
    ''' 12 characters, and its first 12 characters go with the full id to Rollback once
    ''' OmniIadeKotrol allows the refund. Example: a 20-character id gives a 12-character belgeId. A
    ''' sale is sent with Order(Id) instead. On success the register document is finished; on
    ''' failure the service message is shown and False returned.
    ''' </summary>
    Private Function Azer(belgeBilgi As BelgeTipi) As Boolean
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            If belgeBilgi.FisNumarasi.Length <= 12 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GECERSIZ_ESKI_FIS_ID", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If

            Dim oldBelgeId As String = belgeBilgi.FisNumarasi
            Dim belgeId = belgeBilgi.FisNumarasi.Substring(0, 12)

            If Not OmniIadeKotrol(oldBelgeId) Then Return False

            Dim result As MBAResponse = ManageAzer.GetInstance.Rollback(belgeId, oldBelgeId)
            If result.IsSucces Then
                ' The refund has already been handled by the service, so the expense-voucher print
                ' is turned off before the register document is finished.
                belgeBilgi.GiderPusulasiYazilacacMi = False
                YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing)
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, result.Mesage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If

        Else
            Dim response As MBAResponse = ManageAzer.GetInstance.Order(Id)

            If response.IsSucces Then
                YazarKasaBelgesiniBitir(belgeBilgi, Sabitler.DepFisleriniHariciYaziciyaYaz, Nothing)

                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, response.ResponseString, response.Mesage, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Works like Azer but uses the ManageOmni service. For a refund, any scanned text up to the
    ''' first marker found is dropped, with the markers tried in the order shown. The cash receipt
    ''' stored for the original sale is also looked up. A cancelled sale returns True without
    ''' contacting the service or finishing the register document.
    ''' </summary>
    Private Function Omni(belgeBilgi As BelgeTipi) As Boolean

        Dim response As IOmniResult

        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then

            If belgeBilgi.FisNumarasi.Contains("?doc=") Then
                ' Split index 1 keeps the text between the first marker and any second one.
                ' Example: "x?doc=ABC" becomes "ABC".
                belgeBilgi.FisNumarasi = Split(belgeBilgi.FisNumarasi, "?doc=")(1)
            ElseIf belgeBilgi.FisNumarasi.Contains(",doc=") Then
                belgeBilgi.FisNumarasi = Split(belgeBilgi.FisNumarasi, ",doc=")(1)
            ElseIf belgeBilgi.FisNumarasi.Contains(":doc-") Then
                belgeBilgi.FisNumarasi = Split(belgeBilgi.FisNumarasi, ":doc-")(1)
            ElseIf belgeBilgi.FisNumarasi.Contains(vbNewLine) Then
                belgeBilgi.FisNumarasi = Split(belgeBilgi.FisNumarasi, vbNewLine)(1)
            End If

            ' The length rule is applied after stripping, so a marker followed by 12 or fewer
            ' characters is rejected.
            If belgeBilgi.FisNumarasi.Length <= 12 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GECERSIZ_ESKI_FIS_ID", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If

            Dim oldBelgeId As String = belgeBilgi.FisNumarasi
            Dim belgeId = belgeBilgi.FisNumarasi.Substring(0, 12)

            If Not OmniIadeKotrol(oldBelgeId) Then Return False

            ' The KASA_FIS of the POS_GECICI row whose OMNI equals the original id goes to
            ' MoneyBack together with both ids.
            Dim kasaFis As String = Sabitler.DblLocal.GetString($"SELECT KASA_FIS FROM POS_GECICI WHERE OMNI='{oldBelgeId.Replace("'", "''")}'")

            response = ManageOmni.GetInstance.MoneyBack(Id, oldBelgeId, belgeId, kasaFis)
            If response.Success Then
                belgeBilgi.GiderPusulasiYazilacacMi = False
                YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing)
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, response.ResponseString, response.ErrorMessage, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
        Else
            If belgeBilgi.Iptal Then
                Return True
            End If
            response = ManageOmni.GetInstance.Order(Id)

            If response.Success Then
                YazarKasaBelgesiniBitir(belgeBilgi, Sabitler.DepFisleriniHariciYaziciyaYaz, Nothing)
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, response.ResponseString, response.ErrorMessage, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
        End If

    End Function


    ''' <summary>
    ''' POS_IADE_EDILEMEZ lists the items of the original sale that cannot be refunded against this
    ''' document. Any result shows them in an info dialog and blocks the refund; an empty or Nothing
    ''' result allows it. Both Azer and Omni call this before contacting their service.
    ''' </summary>
    Private Function OmniIadeKotrol(refundLongDocumentId As String) As Boolean

        Dim kalanIadeSatisList As List(Of OmniIade) = DataDapper.GetList(Of OmniIade)($"EXEC POS_IADE_EDILEMEZ @OMNI='{Replace(refundLongDocumentId, "'", "''")}',@BELGEID={Id}")
        If Not IsNothing(kalanIadeSatisList) AndAlso kalanIadeSatisList.Count() > 0 Then
            ' Each item becomes its rounded remaining amount, an arrow and its name, with a <br>
            ' between items for the formatted label.
            Dim allIade As String = kalanIadeSatisList.Aggregate(String.Empty,
                                                                  Function(current, item) current & Sabitler.YuvarlaSatir(item.Kalan).ToString & " --> " & item.Ad & "<br>")

            Using frm As New BilgilendirFrm
                frm.baslikLabel.Text = Sabitler.Dil.Cevir("BU_URUNLER_IADE_ALINAMAZ", False)
                frm.metinLabel.Text = "<size=16>" & allIade & "<size>"
                frm.ShowDialog()
            End Using

            Return False
        End If

        Return True
    End Function

    Private Sub Park_Click(sender As Object, e As EventArgs) Handles PARK.Click
        ParkIslemi()
    End Sub

    ''' <summary>
    ''' Parking passes cik as False, so the sale is stored and the form stays open on a new
    ''' document.
    ''' </summary>
    Public Sub ParkIslemi()
        CikisIslemi(False, False)
    End Sub

    Public Sub ParkIslemi(Optional adisyonYazdanmiGeldi As Boolean = False)
        CikisIslemi(False, adisyonYazdanmiGeldi)
    End Sub

    ''' <summary>
    ''' The delivery-order selector is enabled again, and the form closes after the sale is stored.
    ''' </summary>
    Private Sub Cikis_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        PAKET_SERVIS_SEC.Enabled = True
        CikisIslemi(True, False)
    End Sub

    Private Sub CikisIslemi(cik As Boolean, adisyonYazdanmiGeldi As Boolean, birSaniyeBekle As Boolean)
        ' the form Pos_ekrani.4.vb and .17.vb call (as in the left-out Pos_ekrani.24.vb): an
        ' optional one-second pause before the exit
        If birSaniyeBekle Then Bekle(1000)
        CikisIslemi(cik, adisyonYazdanmiGeldi)
    End Sub

    ''' <summary>
    ''' Waits sure milliseconds while keeping the UI responsive (joined from Pos_ekrani.14.vb).
    ''' </summary>
    Private Shared Sub Bekle(Optional sure As Integer = 1000)
        ' With the default 1000 ms this makes roughly 100 passes of a 10 ms sleep, and queued
        ' window messages, clicks included, are processed on each pass.
        Dim w = New Stopwatch()
        w.Start()
        While w.ElapsedMilliseconds < sure
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' PARK and CIKIS are disabled while the exit runs, and the Finally block enables them again on
    ''' every path, including the early returns. Finally also resets Sabitler.Lokasyon to the login
    ''' location, so a location chosen in LokasyonSecEvent lasts only for this save.
    ''' </summary>
    Private Sub CikisIslemi(Optional cik As Boolean = True, Optional adisyonYazdanmiGeldi As Boolean = False)
        Try
            PARK.Enabled = False
            CIKIS.Enabled = False

            ' Without BekleyenVarkenEkranKapanir permission, leaving is refused while
            ' POS_BEKLEYEN_VARMI reports pending receipts for this PC.
            If Not Sabitler.Yetki.BekleyenVarkenEkranKapanir AndAlso Sabitler.DblLocal.HasResult("EXEC POS_BEKLEYEN_VARMI @PC_ID=" & Sabitler.PcId).Value Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BEKLEYEN_FISLER_VAR_CIKIS_YAPAMAZSINIZ", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return
            End If

            If KontrolMasaKapandi() Then Return
            ' The content is reloaded if another station changed the table, so the save below
            ' works on current rows.
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

            ' Anything left to pay, or any row on screen, must be stored as an order. An empty
            ' sale only resets or closes the form.
            If Toplamlar.Kalan > 0 OrElse urunlerPanel.Controls.Count > 0 Then
                LokasyonSecimiIslem()
                If Sabitler.IsRestorant Then
                    ' In a restaurant: with no table and no delivery option, an error is shown and
                    ' the order type is 1. With no table but a delivery option, the order type is
                    ' 3. With a table, the order type is 2.
                    If _masa.GetId = 0 AndAlso Not PaketeAktarilabilirMi() Then 'cari masa secilmedi
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "CARI_MASA_SECILMEDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        PosSiparisTipi = 1
                    ElseIf _masa.GetId = 0 And PaketeAktarilabilirMi() Then ' paket servise ektarılabilir
                        PosSiparisTipi = 3
                        If Kaydet(0, Nothing, "CikisIslemi", Nothing) Then
                            If Sabitler.Yetki.MasaCikisindaMutfagaOtomatikYazdir AndAlso IsSistemLokasyonu() Then YazMutfak(True, True)
                            PaketAlindigindaFisYaz(adisyonYazdanmiGeldi)
                            WbKontrol()
                            ParkKapat(cik)
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    ElseIf _masa.GetId > 0 Then
                        PosSiparisTipi = 2
                        If Kaydet(0, Nothing, "CikisIslemi", Nothing) Then
                            If Sabitler.Yetki.MasaCikisindaMutfagaOtomatikYazdir AndAlso IsSistemLokasyonu() Then YazMutfak(True, True)
                            MasaCikisindaAdisyonYaz(adisyonYazdanmiGeldi)
                            ' The service slip is printed once for a table newly opened in this
                            ' session and at the login location, and the flag is then cleared.
                            If _masaYenimi AndAlso IsSistemLokasyonu() Then
                                Sabitler.PrintFastReport.ServisYaz(Id, False)
                                _masaYenimi = False
                            End If
                            WbKontrol()
                            ParkKapat(cik)
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    End If
                Else
                    ' Outside restaurants only a delivery order can be left open; otherwise the
                    ' user must finish the sale first and the form stays as it is.
                    If PaketeAktarilabilirMi() Then ' paket servise ektarılabilir
                        PosSiparisTipi = 3
                        If Kaydet(0, Nothing, "CikisISlemi", Nothing) Then
                            If Not KontrolAdisyonYazdirildi() Then
                                PaketAlindigindaFisYaz(adisyonYazdanmiGeldi)
                            End If
                            WbKontrol()
                            ParkKapat(cik)
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATIS_BITRILMEDEN_EKRANDAN_ÇIKILMAZ", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        PosSiparisTipi = 1
                        Return
                    End If
                End If
            Else
                ' An empty document for a prepaid card is cancelled as an empty receipt before the
                ' form resets.
                If Id > 0 AndAlso urunlerPanel.Controls.Count = 0 AndAlso (Carii.OnOdemeliKart = True) Then
                    Kaydetiptal("BosFiş", New ArrayList, False, 0, Nothing)
                End If
                WbKontrol()
                ParkKapat(cik)
            End If

        Catch ex As Exception
            Sabitler.GetLog("Pos_ekrani").WriteError("CikisIslemi", ex)
        Finally
            ParkEnable()
            CIKIS.Enabled = True

            Sabitler.Lokasyon = Sabitler.LokasyonGiris
        End Try
    End Sub

    ''' <summary>
    ''' The order is printed for the table object only once, because the AdisyonYazildi flag is set
    ''' afterwards. This happens only when the call did not come from an order print, the permission
    ''' is granted, and the location is the login one. The document is also sent to the mobile POS.
    ''' </summary>
    Private Sub PaketAlindigindaFisYaz(adisyonYazDanmiGeldi As Boolean)
        If _masa.AdisyonYazildi = False AndAlso Not adisyonYazDanmiGeldi AndAlso Sabitler.Yetki.PaketAlindigindaFisBas AndAlso IsSistemLokasyonu() Then
            Sabitler.PrintFastReport.AdisyonYaz(Id, _masa.GetId, False, True, False, 0, 0)
            MobilKasaManage.Instance.MobilPosaGonder(Id)
            _masa.AdisyonYazildi = True
        End If
    End Sub

    Private Sub MasaCikisindaAdisyonYaz(adisyonYazdanmiGeldi As Boolean)
        If adisyonYazdanmiGeldi = False AndAlso Sabitler.Yetki.MasaCikisindaAdisyonYaz AndAlso IsSistemLokasyonu() Then YazAdisyon()
    End Sub

    Private Sub LokasyonSecimiIslem()
        If Sabitler.LokasyonSecimi AndAlso Sabitler.Yetki.LokasyonSecimi Then
            LokasyonSecEvent()
        End If
    End Sub

    ''' <summary>
    ''' Offered only for delivery customers: no table and a customer other than the default one. A
    ''' choice greater than 0 becomes the current location, clears the rejection reason and sets the
    ''' package state to 1. An empty list only shows a message.
    ''' </summary>
    Private Sub LokasyonSecEvent()
        If _masa.GetId = 0 AndAlso Carii.Id <> 0 AndAlso
           Carii.Id <> Sabitler.VarsayilanCari Then
            'Lokasyon seçimi yapılırken sabitler.yetki.lokasyonsecimi eklenti yapıyor çünkü default lokasyon seçimi mangada olmalı
            Dim lokasyonListesi = DataDapper.GetList(Of PaketLokasyonInfo)("SELECT * FROM PAKET_LOKASYON_LISTESI", True, 120, "LOCAL", False)
            If Not IsNothing(lokasyonListesi) AndAlso lokasyonListesi.Count > 0 Then
                Using lokasyonFrm As New FK_LokasyonSecimi
                    lokasyonFrm.Aktiflokasyon = Sabitler.Lokasyon
                    lokasyonFrm.Lokasyonlar = lokasyonListesi
                    lokasyonFrm.ShowDialog()
                    If lokasyonFrm.SecilenLokasyon > 0 Then
                        Sabitler.Lokasyon = lokasyonFrm.SecilenLokasyon
                        _redSebebi = String.Empty
                        _posPaketDurumu = 1
                    End If
                End Using
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PAKET_LOKASYONU_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Printing is skipped in the exit flow when the sale was routed to a location other than the
    ''' one logged in with.
    ''' </summary>
    Private Function IsSistemLokasyonu() As Boolean
        Return Sabitler.LokasyonGiris = Sabitler.Lokasyon
    End Function

    ''' <summary>
    ''' Delivery needs PaketServis permission and a real customer, meaning neither 0 nor the default
    ''' customer.
    ''' </summary>
    Private Function PaketeAktarilabilirMi() As Boolean
        Return Sabitler.Yetki.PaketServis AndAlso Carii.Id <> 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari
    End Function

    ''' <summary>
    ''' The WB navigation is cancelled twice with messages processed after each cancel, and any
    ''' error raised here is cleared and ignored.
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
    ''' Always starts a new empty document; when closing, the product rows are also cleared before
    ''' the form closes.
    ''' </summary>
    Private Sub ParkKapat(cik As Boolean)
        If cik Then
            Yeni(Nothing, 0, 0, -1, "", "")
            UrunleriTemizle()
            Me.Close()
        Else
            Yeni(Nothing, 0, 0, -1, "", "")
        End If
    End Sub

    ''' <summary>
    ''' With no rows selected, the selected-total row is hidden by setting its height to 0.
    ''' Otherwise it shows the selected total at height 18, and the left button panel is laid out
    ''' for the selection.
    ''' </summary>
    Private Sub UrunlerPanelUrunSayisiDegisti(sender As Object) Handles urunlerPanel.UrunSayisiDegisti
        If urunlerPanel.SeciliUrunSayisi = 0 Then
            If ToplamPanel.RowCount > 0 Then
                secilenToplamLbl.Visible = False
                ToplamPanel.RowStyles(0).Height = 0
            End If
            LabelToplam.SizeLabelFontNoOldValueCheck()
            SolButonPaneliniDuzenle(1, 0)
        Else
            secilenToplamLbl.Text = urunlerPanel.SecilenlerToplami.ToString
            secilenToplamLbl.Visible = True
            ToplamPanel.RowStyles(0).Height = 18
            LabelToplam.SizeLabelFontNoOldValueCheck()
            SolButonPaneliniDuzenle(0, 1)
        End If
    End Sub

    Private Sub Urunler_ControlRemoved(sender As Object, e As ControlEventArgs) Handles urunlerPanel.ControlRemoved
        If _urunlerRemove Then SonaKonumlan()
    End Sub

    ''' <summary>
    ''' Skipped while _bulDanGeldi is set. A new row clears the kitchen-printed flag and is moved to
    ''' IlkTahsilEdilmisUrunSira, so it sits before any paid rows. Unless it is a service-charge
    ''' product, the nearest earlier row that is not white is scanned backwards from the second-last
    ''' row and returned to normal. Only that first match is changed.
    ''' </summary>
    Private Sub Urunler_ControlAdded(sender As Object, e As ControlEventArgs) Handles urunlerPanel.ControlAdded
        If Not _bulDanGeldi Then
            _mutfagaYazildi = False

            If urunlerPanel.Controls.Count > 1 Then
                urunlerPanel.Controls.SetChildIndex(e.Control, urunlerPanel.IlkTahsilEdilmisUrunSira)

                If ExGarsoniyeUrunuDegil(TryCast(e.Control, Satir).Barkod) Then
                    For index = urunlerPanel.Controls.Count - 2 To 0 Step -1
                        Dim item = TryCast(urunlerPanel.Controls(index), Satir)
                        If Not IsNothing(item) Then
                            If item.GetBackColorTxt.Name <> Color.White.Name Then
                                item.Normal()
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            If _urunlerAdd Then SonaKonumlan()

            XIkinciEkranaUrunEkle(e)
        End If
    End Sub

    ''' <summary>
    ''' Moves each paid row to the end of the panel and marks it sorted. After a move the index
    ''' steps back one, because the next row slides into the freed position. The walk stops at the
    ''' first paid row that is already sorted. Example: rows A paid, B, C paid become B, C, A, then
    ''' B, A, C.
    ''' </summary>
    Private Sub TahsilEdilenleriAltaAl()
        Dim tahsilEdilmeyenIndex As Integer = -1
        For index = 0 To urunlerPanel.Controls.Count - 1
            tahsilEdilmeyenIndex += 1
            Dim satirItem = TryCast(urunlerPanel.Controls(tahsilEdilmeyenIndex), Satir)
            If satirItem.TahsilEdildi Then
                If satirItem.TahsilattanSiralandi Then
                    Exit For
                End If
                urunlerPanel.Controls.SetChildIndex(satirItem, urunlerPanel.Controls.Count - 1)
                satirItem.TahsilattanSiralandi = True
                tahsilEdilmeyenIndex -= 1
            End If
        Next

        ' Unpaid rows lose the sorted mark, so a row paid later is moved again on the next call.
        For Each item As Satir In urunlerPanel.Controls
            If Not item.TahsilEdildi Then
                item.TahsilattanSiralandi = False
            End If
        Next
        XTahsilEdilenleriAltaAlIkinciEkran()
    End Sub

    ''' <summary>
    ''' Scans from the end for a service-charge row and deletes it without printing the deletion.
    ''' The loop stops after the first successful delete, so only one row is removed per call.
    ''' </summary>
    Private Sub GarsoniyeBosalt()
        If Not Sabitler.IsRestorant OrElse urunlerPanel.Controls.Count = 0 Then Return

        If Sabitler.GarsoniyeVarmi Then
            For index = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim item = TryCast(urunlerPanel.Controls(index), Satir)
                If Not IsNothing(item) AndAlso ExGarsoniyeUrunu(item.Barkod) Then
                    If item.Sil(New DeleteInfo("Garsoniye", "GarsoniyeBosalt") With {.Yaz = False}) Then
                        UrunDispose(item)
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns early outside restaurants, without service charge, with an empty panel, for delivery
    ''' when delivery charge is off, or once the order has been printed. The table's section must be
    ''' listed in GarsoniyeUygulananBolumler, or the sale must be a delivery for a real customer.
    ''' sifir defaults to 1.
    ''' </summary>
    Private Sub GarsoniyeyiHesapla(Optional sifir As Decimal = 1)
        Dim masaId As Long = _masa.GetId

        If Not Sabitler.IsRestorant OrElse Not Sabitler.GarsoniyeVarmi OrElse urunlerPanel.Controls.Count = 0 OrElse
                (Not Sabitler.PaketServisindeGarsoniyeUygulanir AndAlso masaId = 0) OrElse KontrolAdisyonYazdirildi() Then Return

        If Not (Sabitler.GarsoniyeUygulananBolumler.Contains(_masa.UstId) OrElse
                (Sabitler.PaketServisindeGarsoniyeUygulanir AndAlso masaId = 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari)) Then Return

        Dim kalanOlcusu As Long
        Dim girilenDegerText As String = String.Empty

        ' kalanOlcusu and girilenDegerText are passed from here to the per-guest barcode
        ' calculation, which runs only for a real table.
        GarsoniyeHesaplaNormal(masaId, sifir, kalanOlcusu, girilenDegerText)

        If masaId > 0 Then KisiSayisindanBarkodluGarsoniyeHesapla(masaId, kalanOlcusu, girilenDegerText)
    End Sub

End Class
