' Drives a delivery-order screen: it lists open orders in a grid, lets the user tick them and then
' assign a courier, take payment with a card button, mark them delivered, print bills or open one
' on the sale screen, and shows unanswered calls on a second tab. Listele is the hub. It builds
' the stored-procedure name from POS_PAKETLER_KOTROL plus the suffix held in _procedureEk, binds
' the result, and ends with RedEdilenler, so almost every action ends by calling it. The SECIM
' column of the bound table carries the ticked state that KartClick, Tahsilat, AtaPaketci, the
' courier call and bill printing read. YenimiAcildi stays True until the first load finishes, and
' Listele, IdAlanlariniGizle and the load handler use it to do one-time setup only once. A timer
' compares a row count with the bound table and reloads only when the two differ.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports Extensions
Partial Public Class PaketServisFrm
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Decides how a chosen order or caller leaves the form. With AnaFrm's name, EkranaAl and
    ''' KtSatis_Click open Pos_ekrani as a dialog. With Pos_ekrani's name, they store the ids in the
    ''' public fields below and close this form with DialogResult.OK.
    ''' </summary>
    Public NerdenGeldi As String = AnaFrm.Name
    ''' <summary>
    ''' True until the first load block finishes. Listele reads it to show the wait message and to
    ''' apply the saved layout and translation only on that first pass.
    ''' </summary>
    Public YenimiAcildi As Boolean = True
    ''' <summary>
    ''' Suffix added to POS_PAKETLER_KOTROL to pick the list procedure. It is also the key
    ''' BaslikTextSet uses to choose the title, and RedEdilenler checks it for "_RED". Empty means
    ''' the full list.
    ''' </summary>
    Dim _procedureEk As String = String.Empty
#Region "Sayfa Table Layout İle"


#Region "Form_Load"

    ''' <summary>
    ''' Permissions and payment buttons are set up before the first Listele. The first Listele runs
    ''' while YenimiAcildi is still True, so the saved grid layout and the grid translation are
    ''' applied then.
    ''' </summary>
    Private Sub Paket_frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Refreshes the caller handler each time the form loads, before any list is built.
            CallerManeger.GetInstance.Refresh()
            _procedureEk = String.Empty

            BaslikTextSet("")
            If YenimiAcildi Then
                ' Lacking either right disables both Ekran buttons. This comes first, so a failing
                ' later step cannot skip it.
                If Not Sabitler.Yetki.PaketServisSatis Or Not Sabitler.Yetki.Satis Then
                    FK_SATIS.Enabled = False
                    KT_SATIS.Enabled = False
                End If
                TahsilatButonlariniYerlestir()
            End If

            ' The list is bound before AltToplamlar, because the footer sum needs the TUTAR column
            ' of the bound table.
            Listele()
            AltToplamlar()
            If YenimiAcildi Then

                Sabitler.Dil.Change(Me)
                ' The base title is read only after Dil.Change has translated the form. Every
                ' later BaslikTextSet call puts its filter name after this text.
                _baslik = FK_PAKET_SERVIS.Text
                ' joined from PaketServisFrm.2.vb (left-out copy): the print item and its separator go
                ' together when the user lacks the Adisyon permission.
                If Not Sabitler.Yetki.Adisyon Then
                    SECILENLERE_ADISYON_YAZDIR_TT.Visible = False
                    SECILENLERE_ADISYON_YAZDIR.Visible = False
                End If
                BaslikTextSet()

                MenuDil()


                ' Without location selection, the auto-refresh timer is started and the
                ' move-to-location and cancel items are hidden with their separators. With
                ' location selection but without the user's right, only the move item is hidden.
                If Not Sabitler.LokasyonSecimi Then
                    YENILEYICI.Enabled = True

                    YENI_LOKASYONA_GONDER.Enabled = False
                    YENI_LOKASYONA_GONDER.Visible = False
                    IPTAL.Enabled = False
                    IPTAL.Visible = False
                    T1.Visible = False
                    T2.Visible = False

                ElseIf Not Sabitler.Yetki.LokasyonSecimi Then
                    YENI_LOKASYONA_GONDER.Enabled = False
                    YENI_LOKASYONA_GONDER.Visible = False
                End If
                ' Cleared here, inside the first-load block, so a later Load does not run the
                ' one-time setup again.
                YenimiAcildi = False
            End If

            ' When PersonelTur is 6, the courier button shows the user's own name. Paketci_Click
            ' then assigns orders to that user without asking.
            If Sabitler.PersonelTur = 6 Then
                PAKETCI.Text = Sabitler.KullaniciAd
            End If

            ' Setting a grupPanel row height to 0 collapses the space of a hidden button, so the
            ' buttons below move up instead of leaving a gap.
            If Not Sabitler.Ysl Then
                yemekSepetindenGelenBtn.Visible = False
                grupPanel.RowStyles(6).Height = 0
            End If

            If Not Sabitler.NorsatiaPaketEntegrasyonuVarmi AndAlso Not Sabitler.BurdanbiEntegrasyonuVarmi Then
                emextenGelenbtn.Visible = False
                ' Row 7 of grupPanel holds emextenGelenbtn. It is hidden only when both the Norsatia
                ' and the Burdanbi integration are off.
                grupPanel.RowStyles(7).Height = 0
            End If

            If Not Sabitler.Gl Then
                getirdenGelenBtn.Visible = False
                grupPanel.RowStyles(8).Height = 0
            End If

            CevapsizAramaYazisi()
            SetDateTimeValue()
        Catch ex As Exception
            ' Listele may already have opened the wait message when the exception was thrown, so
            ' it is closed here as well as logged.
            GetLog("PaketServisFrm / Paket_frm_Load").WriteError(ex)
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Sub


#Region "Tahsilat Panel"

    ''' <summary>
    ''' Each guard exits quietly, so no payment buttons are built when the register brand is a
    ''' fiscal till, the app may not take payments, the invoice sender uses e-receipts, or the user
    ''' lacks the payment right.
    ''' </summary>
    Private Sub TahsilatButonlariniYerlestir()
        If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then Exit Sub
        If Not SabitlerConst.TahsilatYapabilirApp Then Exit Sub
        If FactoryFatura.GetInstance.Gonderici.EFis Then Exit Sub
        If Not Sabitler.Yetki.Tahsilat Then Exit Sub

        ' Layout is suspended while buttons and row styles are rebuilt, so the panel lays out once
        ' instead of once per added button.
        panelKartlar.SuspendLayout()
        If Sabitler.TahsilatEkraniGruplu Then
            KartlariGosterGruplu()
        Else
            KartlariGosterTekPencerede()
        End If
        panelKartlar.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Disposes the existing payment buttons before clearing the controls and the row and column
    ''' styles, so a rebuild starts from an empty grid. The loop casts every control to
    ''' MyTahsilatButon, so the panel may hold only such buttons.
    ''' </summary>
    Private Sub KartlarClear()
        If panelKartlar.Controls.Count > 0 Then
            For Each btn As MyTahsilatButon In panelKartlar.Controls
                btn.Dispose()
            Next
        End If

        panelKartlar.Controls.Clear()
        panelKartlar.RowStyles.Clear()
        panelKartlar.ColumnStyles.Clear()
    End Sub

    ''' <summary>
    ''' Applies the same five skip rules as the loops in KartlariGosterGruplu and
    ''' KartlariGosterTekPencerede. These must stay in step, or the row count will not match the
    ''' buttons added. Example: 8 buttons, one of them the points card and one the coupon card, give
    ''' 6.
    ''' </summary>
    Private Function GetTahsilatButtonsCount() As Integer

        Dim buttonsCount = 0

        For Each info In TahsilatButonInfoList.GetInstance.Butons

            ' Each rule skips one kind of button: the points card, the open-account button with id
            ' -1 when the user lacks the credit right, the balance button with id -1, the coupon
            ' card, and the user's cash box when the user lacks the cash right.
            If info.Id = Sabitler.PuanKartId Then Continue For
            If info.Id = -1 AndAlso info.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not Sabitler.Yetki.Veresiye Then Continue For
            If info.Id = -1 AndAlso info.KartTipi = TahsilatButonInfo.Tip.BAKIYE Then Continue For
            If info.Id = Sabitler.KupunKartId Then Continue For
            If info.Id = Sabitler.KullaniciKasasi AndAlso Not Sabitler.Yetki.Nakit Then Continue For


            buttonsCount += 1
        Next

        Return buttonsCount
    End Function

    ''' <summary>
    ''' Grouped mode puts all meal-voucher accounts behind one selector button when there is more
    ''' than one such account, and does the same for all banks. It sizes the rows to match.
    ''' </summary>
    Private Sub KartlariGosterGruplu()
        panelKartlar.Visible = False
        KartlarClear()

        Dim buttonsCount = GetTahsilatButtonsCount()

        With TahsilatButonInfoList.GetInstance

            ' Banks and voucher accounts shrink to one button each, so N of them take N-1 fewer
            ' rows. Example: 10 counted buttons, 3 banks and 2 accounts give 10 - 2 - 1 = 7 rows
            ' of 100 pixels, plus one auto-size row, so RowCount is 8.
            If .Bankalar.Count > 1 Then
                buttonsCount -= (.Bankalar.Count - 1)
            End If
            If .TahsilatCarileri.Count > 1 Then
                buttonsCount -= (.TahsilatCarileri.Count - 1)
            End If


            panelKartlar.RowCount = buttonsCount + 1

            For i = 1 To buttonsCount
                panelKartlar.RowStyles.Add(New RowStyle(SizeType.Absolute, 100))
            Next

            ' The last auto-size row takes the leftover height, so the fixed 100-pixel rows stay
            ' at full size.
            panelKartlar.RowStyles.Add(New RowStyle(SizeType.AutoSize, 100))

            ' These flags make sure only one selector button is added, however many voucher or
            ' bank buttons come in the list. Every later one is skipped by Continue For.
            Dim addedCarilerButon As Boolean
            Dim addedBankalarButon As Boolean

            For Each info In .Butons
                If info.Id = Sabitler.PuanKartId Then Continue For
                If info.Id = -1 AndAlso info.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not Sabitler.Yetki.Veresiye Then Continue For
                If info.Id = -1 AndAlso info.KartTipi = TahsilatButonInfo.Tip.BAKIYE Then Continue For
                If info.Id = Sabitler.KupunKartId Then Continue For
                If info.Id = Sabitler.KullaniciKasasi AndAlso Not Sabitler.Yetki.Nakit Then Continue For

                If info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI AndAlso .TahsilatCarileri.Count > 1 Then
                    If Not addedCarilerButon Then
                        ' The selector takes its BkmId and colour from the first voucher button it
                        ' meets. Its own kind, TAHSILAT_CARISI_SECICI, is what KartClick checks to
                        ' open the account chooser.
                        Dim newInfo As New TahsilatButonInfo(info.BkmId)

                        newInfo.BackColor = info.BackColor
                        newInfo.Text = Sabitler.Dil.Cevir("TAHSILAT_CARILERI")
                        newInfo.KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI
                        newInfo.Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                        newInfo.Image = My.Resources.yemek
                        ' A fixed negative id that no listed card uses, so this synthetic button
                        ' can be told apart from real cards.
                        newInfo.Id = -999998
                        PanelTahsilatAddKart(New MyTahsilatButon(newInfo, Sabitler.MarginDikey, True))
                        addedCarilerButon = True
                    End If
                    Continue For
                End If

                If info.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso .Bankalar.Count > 1 Then
                    If Not addedBankalarButon Then
                        Dim newInfo As New TahsilatButonInfo(info.BkmId)

                        newInfo.BackColor = info.BackColor
                        newInfo.Text = Sabitler.Dil.Cevir("KREDI")
                        newInfo.KartTipi = TahsilatButonInfo.Tip.BANKA_SECICI
                        newInfo.Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                        newInfo.Image = My.Resources.visa
                        ' A separate fixed negative id for the bank selector, distinct from the
                        ' voucher selector.
                        newInfo.Id = -999999
                        PanelTahsilatAddKart(New MyTahsilatButon(newInfo, Sabitler.MarginDikey, True))
                        addedBankalarButon = True
                    End If
                    Continue For
                End If

                PanelTahsilatAddKart(New MyTahsilatButon(info, Sabitler.MarginDikey, True))
            Next

        End With

        panelKartlar.Visible = True
    End Sub


    ''' <summary>
    ''' Single-window mode shows every allowed card directly, with no selectors. Each row has an
    ''' equal percent share.
    ''' </summary>
    Private Sub KartlariGosterTekPencerede()
        panelKartlar.Visible = False
        KartlarClear()

        Dim buttonsCount = GetTahsilatButtonsCount()

        With TahsilatButonInfoList.GetInstance

            ' At least 5 rows are made, so a short list does not stretch its buttons. Example: 3
            ' buttons give 5 rows of 20% each, and the last two stay empty.
            If buttonsCount < 5 Then
                buttonsCount = 5
            End If
            panelKartlar.RowCount = buttonsCount

            For i = 1 To buttonsCount
                panelKartlar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next

            For Each info In .Butons
                If info.Id = Sabitler.PuanKartId Then Continue For
                If info.Id = -1 AndAlso info.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not Sabitler.Yetki.Veresiye Then Continue For
                If info.Id = -1 AndAlso info.KartTipi = TahsilatButonInfo.Tip.BAKIYE Then Continue For
                If info.Id = Sabitler.KupunKartId Then Continue For
                If info.Id = Sabitler.KullaniciKasasi AndAlso Not Sabitler.Yetki.Nakit Then Continue For

                PanelTahsilatAddKart(New MyTahsilatButon(info, Sabitler.MarginDikey, True))
            Next

        End With

        panelKartlar.Visible = True
    End Sub


    Private Sub PanelTahsilatAddKart(ByVal buton As MyTahsilatButon)
        buton.Dock = DockStyle.Fill
        panelKartlar.Controls.Add(buton)
        buton.Visible = True
        ' The handler is removed before it is added, so a button passed here twice still raises
        ' KartClick only once per click.
        RemoveHandler buton.Click, AddressOf KartClick
        AddHandler buton.Click, AddressOf KartClick
    End Sub

    ''' <summary>
    ''' Runs only when at least one row is ticked and the TUTAR column exists. The column check is
    ''' false when Listele removed the column for users who may not see amounts.
    ''' </summary>
    Private Sub KartClick(sender As Object, ByVal e As EventArgs)

        Dim varmi As SeciliSatir = SeciliSatirVarmi()

        If Not varmi.Varmi Then Exit Sub

        If Not PAKET_SERVIS_GW.Columns.Contains(PAKET_SERVIS_GW.Columns("TUTAR")) Then Exit Sub

        Dim buton As MyTahsilatButon = TryCast(sender, MyTahsilatButon)

        ' A selector button is replaced by the card the user picks in the chooser dialog. Closing
        ' the chooser without a pick gives Nothing, and the payment stops.
        If buton.Info.KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI Then
            buton = GetKart(TahsilatButonInfoList.GetInstance.TahsilatCarileri, "TAHSILAT_CARILERI")
        ElseIf buton.Info.KartTipi = TahsilatButonInfo.Tip.BANKA_SECICI Then
            buton = GetKart(TahsilatButonInfoList.GetInstance.Bankalar, "BANKA_POSLARI")
        End If

        If IsNothing(buton) Then Exit Sub

        ' The user must confirm with OK before any ticked order is paid. Any other result leaves
        ' every order untouched.
        Using SorMesajciFrm
            SorMesajciFrm.MesajMetni = buton.Text + vbNewLine + Sabitler.Dil.Cevir("TAHSILATI_TAMALAMAK_ISTIYOR_MUSUNUZ")
            If SorMesajciFrm.ShowDialog <> DialogResult.OK Then Exit Sub
        End Using


        Tahsilat(buton)
    End Sub

    ''' <summary>
    ''' Shows the chooser for the given cards as a modal dialog and returns the card it holds after
    ''' closing, which may be Nothing. The form is enabled again after the dialog.
    ''' </summary>
    Private Function GetKart(ByVal butons As List(Of TahsilatButonInfo), ByVal captionName As String) As MyTahsilatButon
        Using butonlar As New TahsilatEkButonlar With {.StartPosition = FormStartPosition.CenterScreen}

            butonlar.BASLIK.Name = captionName
            butonlar.Butonlar = butons
            butonlar.ShowDialog()
            Enabled = True
            Return butonlar.Kart
        End Using
    End Function

    ''' <summary>
    ''' Pays every ticked visible order with one card. Orders that cannot be paid directly go to the
    ''' sale screen instead, and the list is reloaded at the end.
    ''' </summary>
    Private Sub Tahsilat(ByVal btn As MyTahsilatButon)

        ' Row handles 0 to RowCount - 1 cover only the rows the view shows. Orders hidden by the
        ' auto-filter row are never paid, even when SECIM is set.
        ' The rows are taken before the loop, so a reload while an order is open on the sale
        ' screen does not skip the remaining selected orders.
        Dim satirlar As New List(Of DataRow)
        For r As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            satirlar.Add(PAKET_SERVIS_GW.GetDataRow(r))
        Next
        For Each row In satirlar
            If IsNothing(row) Then Continue For
            If Not IsNumeric(row.Item("TUTAR")) Then Continue For
            If Not CBool_(row.Item("SECIM")) Then Continue For

            ' An order is opened on the sale screen instead of being paid here when its amount is
            ' 0, when it was paid by a prepaid card, or when the card's currency differs from the
            ' default currency. Example: a 0.00 order always takes this path.
            If CDec_(row.Item("TUTAR")) = 0 OrElse CBool_(row.Item("ON_ODEMELI_KART")) OrElse btn.Info.DovizId <> Sabitler.DovizAdId Then
                EkranaAl(row)
                Continue For
            End If

            Dim id = Clng_(row.Item("ID"))
            Dim firmaId = Clng_(row.Item("ENT_FIRMA_ID"))

            If btn.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI Then
                ' A voucher card the sending platform does not accept ends the whole payment at
                ' once. Orders after this one stay unpaid, and the list is not reloaded.
                If Not EntYemekCekiBelgeninGeldigiFimaTarafindanKullanilabilir(btn.Info.Id, firmaId, id) Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI,
                                             "BU_KART_ILE_AKTIF_BELGEYI_TAHSIL_EDEMEZSINIZ",
                                             "",
                                             False,
                                             4000,
                                             btn.Text,
                                             "",
                                             "",
                                             Mesajci.MesajKonumu.ORTADA,
                                             "",
                                             Nothing,
                                             Nothing)
                    Exit Sub
                End If
            ElseIf EntBelgeOnlineTahsilEdildi(firmaId, id) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI,
                                         "BU_TAHSILAT_TURU_ILE_ONLINE_BIR_BELGEYI_KAPATAMAZSINIZ",
                                         "",
                                         False,
                                         4000,
                                         "",
                                         "",
                                         "",
                                         Mesajci.MesajKonumu.ORTADA,
                                         "",
                                         Nothing,
                                         Nothing)
                Exit Sub

            End If

            ' Sends the platform a delivered notice in the background. PaketTeslimEdildi returns
            ' False, so the payment below still runs.
            If PaketTeslimEdildi(row) Then Continue For

            Dim nToplam As New Toplamlar

            Using DBL As New LocalDataLayer

                ' The payment is booked in the default currency at rate 1 on both sides, with the
                ' full order amount as credit and no debit or discount. Example: an order of
                ' 120.00 gives Alacak 120.00 and Borc 0.
                Dim tahsilatKaydi As New Tahsilat
                tahsilatKaydi.Id = 0
                tahsilatKaydi.KartId = btn.Info.Id
                tahsilatKaydi.Ad = btn.Text.Replace(vbNewLine, " ")
                tahsilatKaydi.DovizAdAlacak = Sabitler.DovizAdId
                tahsilatKaydi.KurAlacak = 1
                tahsilatKaydi.DovizAdBorc = Sabitler.DovizAdId
                tahsilatKaydi.KurBorc = 1
                tahsilatKaydi.Alacak = CDec_(row.Item("TUTAR"))
                tahsilatKaydi.Borc = 0
                tahsilatKaydi.Indirim = 0

                nToplam.SetTahsilat = tahsilatKaydi

                nToplam.Tutar = CDec_(row.Item("TUTAR"))

                Dim sqllar As New ArrayList

                ' Fills sqllar with the statements that save the payment for this order's ID.
                ' DBL.Save then runs them under the "FIS_KAYIT" name.
                nToplam.GetTahsilatIsSave(sqllar, Clng_(row.Item("ID")))

                ' Registered with AddFirstRunSql on the same layer. It closes the order: it sets
                ' status 5, the closing time and this PC's id.
                DBL.AddFirstRunSql("UPDATE POS_GECICI SET POS_PAKET_DURUMU =5, PC_ID=" & Sabitler.PcId & ", KAPANIS_TARIHI=GETDATE(), KAPANDI = 1  WHERE ID=" & row.Item("ID").ToString)

                DBL.Save(sqllar, "FIS_KAYIT")

            End Using

        Next
        Listele()
    End Sub

    ''' <summary>
    ''' Shows a footer sum and a per-group sum for TUTAR, both in the total number format. Nothing
    ''' is added when the column was removed for users who may not see amounts.
    ''' </summary>
    Private Sub AltToplamlar()

        If PAKET_SERVIS_GW.Columns.Contains(PAKET_SERVIS_GW.Columns("TUTAR")) Then
            ' Group summaries are cleared first, so repeated calls do not pile up duplicate sum
            ' items.
            PAKET_SERVIS_GW.GroupSummary.Clear()
            PAKET_SERVIS_GW.OptionsView.ShowFooter = True
            PAKET_SERVIS_GW.Columns("TUTAR").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            PAKET_SERVIS_GW.GroupSummary.Add(DevExpress.Data.SummaryItemType.Sum, "TUTAR", PAKET_SERVIS_GW.Columns("TUTAR"), Sabitler.SayiFormatiToplam)
            PAKET_SERVIS_GW.Columns("TUTAR").SummaryItem.DisplayFormat = Sabitler.SayiFormatiToplam
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Sets the translated captions of the context-menu items from their language keys.
    ''' </summary>
    Private Sub MenuDil()
        GORUNUM_KAYDET.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET")
        GORUNUM_KAYDET_CEV.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET")
        GORUSME_YAPILDI.Text = Sabitler.Dil.Cevir("GORUSME_YAPILDI")
        YENI_LOKASYONA_GONDER.Text = Sabitler.Dil.Cevir("YENI_LOKASYONA_GONDER")
        IPTAL.Text = Sabitler.Dil.Cevir("IPTAL")
        YENILE.Text = Sabitler.Dil.Cevir("YENILE")
        FK_FIS_ICERIGI.Text = Sabitler.Dil.Cevir("FIS_ICERIGI")
        YEMEK_SEPETI_TESLIM_EDILDI.Text = Sabitler.Dil.Cevir("YEMEK_SEPETI_TESLIM_EDILDI")
        ' joined from PaketServisFrm.2.vb (left-out copy): captions of the courier and print items
        KURYE_CAGIR.Text = Sabitler.Dil.Cevir("KURYE_CAGIR", True)
        KASAYA_NAKIT_YAZDIR.Text = Sabitler.Dil.Cevir("KASAYA_NAKIT_YAZDIR", False)
        SECILENLERE_ADISYON_YAZDIR.Text = Sabitler.Dil.Cevir("SECILENLERE_ADISYON_YAZDIR", False)


    End Sub


    ''' <summary>
    ''' The unanswered-call tab caption gets the count from the stored procedure added in brackets
    ''' when it is above 0. Example: 3 gives "caption (3)".
    ''' </summary>
    Private Sub CevapsizAramaYazisi()
        CEVAPLANMAMIS_ARAMALAR.Text = Sabitler.Dil.Cevir(CEVAPLANMAMIS_ARAMALAR.Name.ToString)

        Dim CevapsizAramaSayi As Integer = Sabitler.DblLocal.GetInt("EXEC POS_CEVAPSIZ_ARAMA_SAYISI")

        If CevapsizAramaSayi > 0 Then
            CEVAPLANMAMIS_ARAMALAR.Text += " (" & CevapsizAramaSayi & ")"

        End If
    End Sub

#End Region

#Region "Data"

    ''' <summary>
    ''' Binds the unanswered calls, then counts the rows the grid shows, so the caption number
    ''' follows the current grid rather than a separate query.
    ''' </summary>
    Private Sub ListeleCevapsiz()
        Dim SA_CEVAPSIZ_PARAM As New Hashtable

        Dim SAdt As DataTable = Sabitler.DblLocal.GetDataTable("POS_ARAYANLAR_CEVAPSIZ", SA_CEVAPSIZ_PARAM).Value

        CEVAPSIZ.DataSource = SAdt

        ' Focuses the auto-filter row on the AD column and opens its editor, so the user can type
        ' a name to filter at once.
        CEVAPSIZ_GW.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        CEVAPSIZ_GW.FocusedColumn = CEVAPSIZ_GW.Columns("AD")
        CEVAPSIZ_GW.ShowEditor()

        Sabitler.Dil.Change(CEVAPSIZ)

        CEVAPLANMAMIS_ARAMALAR.Text = Sabitler.Dil.Cevir(CEVAPLANMAMIS_ARAMALAR.Name)

        Dim cevapsizAramaSayi As Integer = CEVAPSIZ_GW.RowCount

        If cevapsizAramaSayi > 0 Then
            CEVAPLANMAMIS_ARAMALAR.Text += " (" + cevapsizAramaSayi.ToString + ")"
        End If

        If YenimiAcildi Then

            If File.Exists(Application.StartupPath & "\ARYCEV_GORUNUN.XML") Then
                CEVAPSIZ_GW.RestoreLayoutFromXml(Application.StartupPath & "\ARYCEV_GORUNUN.XML")
            End If
        End If

        ' The internal id columns are hidden together, only when CARI_ADRES_ID is visible, for
        ' example after a layout was restored.
        If CEVAPSIZ_GW.Columns("CARI_ADRES_ID").Visible Then
            CEVAPSIZ_GW.Columns("CARI_ADRES_ID").Visible = False
            CEVAPSIZ_GW.Columns("ID").Visible = False
            CEVAPSIZ_GW.Columns("CARI_ADRES_ID").Visible = False
            CEVAPSIZ_GW.Columns("ARAYAN_ID").Visible = False
            CEVAPSIZ_GW.Columns("YS_MessageId").Visible = False
        End If
        CEVAPSIZ.Focus()
    End Sub

    ''' <summary>
    ''' Assigns the courier to every ticked visible row. Each one gets status 4 and an exit time.
    ''' Then the platform is told the order is prepared or on its way, which the stored procedure
    ''' queried below decides.
    ''' </summary>
    Private Sub AtaPaketci(ByVal paketciId As Long, paketciAd As String)
        For r As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row = PAKET_SERVIS_GW.GetDataRow(r)
            If IsNothing(row) Then Continue For

            If CBool_(row.Item("SECIM")) Then



                Dim id = Clng_(row.Item("ID"))
                Dim sqlS = "UPDATE POS_GECICI SET PAKETCI =" & paketciId & ",CIKIS_TARIHI = GETDATE(),POS_PAKET_DURUMU=4 WHERE ID=" & id
                ' The local row is updated before any platform call, so the grid shows the new
                ' courier even when the background call fails later.
                Sabitler.DblLocal.SaveRow(sqlS, True)

                If Sabitler.DblLocal.Has("EXEC TRENDYOL_YOLDA_CEVAP_YOLLANIRMI @ID=" & id, False) Then
                    PaketHazirlandi(row, paketciId)
                Else
                    PaketYolda(row, paketciId, paketciAd)
                End If

                ' A row that came from the central system also gets the courier on the server
                ' copy, which MERKEZ_ID points to.
                Dim merkezId = Clng_(row.Item("MERKEZ_ID"))
                If merkezId <> 0 Then
                    MerkezePaketciAta(merkezId, paketciId)
                End If

                ' With this right, a bill is printed for the order and the recalculated order is
                ' sent to the mobile POS devices.
                If Sabitler.Yetki.PaketciSecildigindePaketFisiYaz Then
                    PrintFastReport.AdisyonYaz(id, 0, False, True, False, 0, 0)
                    MobilKasaManage.Instance.MobilPosaGonder(New YenidenHesapla(id))
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Ticks every visible row whose ID matches a scanned barcode. Unknown ids tick nothing, and a
    ''' duplicate scan ticks the same row again.
    ''' </summary>
    Public Sub Sec(ByVal okunanBarkodlar As List(Of IdAdTutarDto))
        For Each barkodu In okunanBarkodlar
            For r As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
                Dim row = PAKET_SERVIS_GW.GetDataRow(r)
                If IsNothing(row) Then Continue For

                If Sabitler.Conv.Clng_(row.Item("ID")) <> barkodu.Id Then Continue For

                row.Item("SECIM") = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' With nothing ticked, the list is reloaded and the barcode dialog lets the user tick orders
    ''' by scanning. If nothing is ticked after that, nothing happens.
    ''' </summary>
    Private Sub Paketci_Click(sender As Object, e As EventArgs) Handles PAKETCI.Click

        Dim varmi As SeciliSatir = SeciliSatirVarmi()
        If Not varmi.Varmi Then

            Listele()

            Using okuyucu As New BarkodlaPaketciSecimi
                okuyucu.ShowDialog()
                If okuyucu.OkunanBarkodlar.Count > 0 Then
                    Sec(okuyucu.OkunanBarkodlar)
                End If
            End Using

            varmi = SeciliSatirVarmi()
            If Not varmi.Varmi Then
                Return
            End If
        End If


        If Not varmi.Varmi Then

            varmi = SeciliSatirVarmi()
            If Not varmi.Varmi Then
                Exit Sub
            End If

        End If


        ' When PersonelTur is 6, the user assigns the orders to themself without a picker.
        ' Otherwise the picker lists couriers or waiters, depending on the right.
        If Sabitler.PersonelTur = 6 Then
            AtaPaketci(Sabitler.Kullanici, Sabitler.KullaniciAd)
            Listele()
        Else

            Dim procedure As String

            If Sabitler.Yetki.PaketciSecimindeSadecePaketciler Then
                procedure = "POS_PAKETCILER"
            Else
                procedure = "POS_GARSONLAR"
            End If

            Dim personeller = DataDapper.GetList(Of PosPersonelSecim)("EXEC " & procedure & " @LOKASYON=" & Sabitler.Lokasyon)

            If Not IsNothing(personeller) AndAlso personeller.Count > 0 Then

                Using personelSec = New PersonelSecimiFrm(personeller, False)
                    personelSec.IsCenter = True
                    personelSec.ShowDialog()
                    If personelSec.Id <> 0 Then
                        AtaPaketci(personelSec.Id, personelSec.Ad)
                        ' After a pick, the list switches to that courier's orders. Listele keeps
                        ' the id in _tempPaketci, so later refreshes list the same courier.
                        _procedureEk = "_PAKETCININ"
                        BaslikTextSet(personelSec.Ad)
                        Listele(personelSec.Id)
                    End If
                End Using
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "",
                                   False,
                                   2000, "",
                                   "",
                                   "",
                                   Mesajci.MesajKonumu.USTTE,
                                   "", Nothing, Nothing)

            End If
        End If

        ' Focuses the first ticked row found before the reload. The handle is from before Listele,
        ' so it may point at another order if the list changed.
        If varmi.Varmi AndAlso varmi.Satir >= 0 AndAlso PAKET_SERVIS_GW.RowCount > 0 Then
            PAKET_SERVIS_GW.FocusedRowHandle = varmi.Satir
            PAKET_SERVIS_GW.FocusedColumn = PAKET_SERVIS_GW.Columns("PAKETCI_AD")
        End If
    End Sub

    ''' <summary>
    ''' Platform orders (ENT_FIRMA_ID above 0) get an on-the-way notice through Task.Run. The call
    ''' is not awaited, so the method goes on at once. An SMS goes to the customer only when the
    ''' setting is on and the saved number is a mobile number.
    ''' </summary>
    Private Sub PaketYolda(ByVal row As DataRow, ByVal paketciId As Long, paketciAd As String)
        Dim firmaId As Long = Clng_(row.Item("ENT_FIRMA_ID"), 0)

        If firmaId > 0 Then
            Dim entId = row.Item("ENT_ID").ToString
            Task.Run(
            Async Function() As Task
                Await ManageEntegrasyon.GetInstance.Yolda(firmaId, entId, paketciId)
            End Function)
        End If


        If Sabitler.PaketYoldaSms Then
            Dim cariId = Sabitler.Conv.Clng_(row.Item("CARI_ID"))
            Dim tel = CariSmsTelefon.GetInstance.GetTelefon(cariId)

            ' A number that is not a mobile number ends the method here, so no SMS is sent.
            If Not tel.ExIsTelefonMobil() Then Exit Sub

            Dim cariAd = row.Item("CARI_AD").ToString
            SmsClass.GetInstance.SendPaketYolaCikti(tel, cariAd)
        End If
    End Sub

    ''' <summary>
    ''' For platform orders only, sends a prepared notice in the background without waiting for it.
    ''' </summary>
    Private Sub PaketHazirlandi(ByVal row As DataRow, ByVal paketciId As Long)
        Dim firmaId As Long = Clng_(row.Item("ENT_FIRMA_ID"), 0)

        If firmaId > 0 Then
            Dim entId = row.Item("ENT_ID").ToString
            Task.Run(
            Async Function() As Task
                Await ManageEntegrasyon.GetInstance.Hazirlandi(firmaId, entId)
            End Function)
        End If
    End Sub

    ''' <summary>
    ''' Runs only with a server connection. It marks the central order's status as changed, so the
    ''' central side picks up the new courier.
    ''' </summary>
    Private Sub MerkezePaketciAta(ByVal merkezId As Long, ByVal paketciId As Long)
        If Not Sabitler.DblServer.HasConnectDatabase Then Exit Sub

        Dim sqlUpdate As String

        sqlUpdate = "UPDATE POS_GECICI SET YEMEK_SEPETI_STATUS_DEGISTI = 1 ,PAKETCI =" & paketciId & ",CIKIS_TARIHI = GETDATE(),POS_PAKET_DURUMU=4 WHERE ID=" & merkezId.ToString

        Sabitler.DblServer.SaveRow(sqlUpdate, True)
    End Sub
    ''' <summary>
    ''' Sends a delivered notice in the background for platform orders. It returns False in every
    ''' case, so Tahsilat never skips an order because of it.
    ''' </summary>
    Private Function PaketTeslimEdildi(ByVal row As DataRow) As Boolean
        Dim firmaId As Long = Clng_(row.Item("ENT_FIRMA_ID"), 0)

        If firmaId > 0 Then
            Dim entId = row.Item("ENT_ID").ToString
            Task.Run(
            Async Function() As Task
                Await ManageEntegrasyon.GetInstance.TeslimEdildi(firmaId, entId)
            End Function)
        End If
        Return False
    End Function

    Private Sub TeslimEdildi_Click(sender As Object, e As EventArgs) Handles YEMEK_SEPETI_TESLIM_EDILDI.Click
        Dim row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If IsNothing(row) Then Exit Sub

        Dim POS_PAKET_DURUMU_ID As Integer = Sabitler.Conv.CInt_(row.Item("POS_PAKET_DURUMU_ID"), 0)

        ' A platform order can be marked delivered only in status ids 2, 4 or 5. Other rows are
        ' refused with a message. Orders not from a platform skip this check.
        If Sabitler.Conv.CInt_(row.Item("ENT_FIRMA_ID"), 0) > 0 AndAlso Not POS_PAKET_DURUMU_ID.[In](New Integer() {2, 4, 5}) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PAKET_DURUMU_UYGUN_DEGIL",
                        "", False, 2000, "", "", "",
                   Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        Dim id As Long = Clng_(row.Item("ID"))
        Dim sqlS As String

        If id = 0 Then Exit Sub

        ' Sets status 7 and the exit time on the focused order locally, before the platform is
        ' told.
        sqlS = "UPDATE POS_GECICI SET CIKIS_TARIHI = GETDATE(),POS_PAKET_DURUMU=7 WHERE ID=" & id

        Sabitler.DblLocal.SaveRow(sqlS, True)

        PaketTeslimEdildi(row)
        Listele()
    End Sub

#End Region

#Region "Menu"

    Private Sub Ekran_Click(sender As Object, e As EventArgs) Handles FK_SATIS.Click
        EkranaAl()
        Listele()
    End Sub

    ''' <summary>
    ''' Opens the given row, or the focused row when none is given, on the sale screen. From
    ''' Pos_ekrani it returns the row's ID instead.
    ''' </summary>
    Private Sub EkranaAl(Optional ByVal row As DataRow = Nothing)
        If IsNothing(row) Then
            row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        End If


        If Not IsNothing(row) Then
            Dim POS_PAKET_DURUMU_ID As Integer = Sabitler.Conv.CInt_(row.Item("POS_PAKET_DURUMU_ID"), 0)
            Dim MERKEZ_ID As Long = Sabitler.Conv.Clng_(row.Item("MERKEZ_ID"), 0)

            ' An order that belongs to another location, is not a central order and is in status
            ' id 2, 4, 5 or 7 may not be opened here.
            If Sabitler.Conv.Clng_(row.Item("LOKASYON_ID"), 0) <> Sabitler.Lokasyon AndAlso MERKEZ_ID = 0 AndAlso
                          POS_PAKET_DURUMU_ID.[In](New Integer() {2, 4, 5, 7}) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI,
                            "BASKA_LOKASYONA_GONDERILMIS_PAKETE_MUDAHELE_EDEMEZSINIZ",
                            "", False, 2000, "", "", "",
                           Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

                Exit Sub
            End If
            If NerdenGeldi = AnaFrm.Name Then

                ' A fresh sale screen is loaded with this order as a delivery sale (type 3). The
                ' delivery selector is turned off, so the order type cannot change there.
                Pos_ekrani.Yeni()
                Pos_ekrani.Id = Clng_(row.Item("ID"))
                Pos_ekrani.PosSiparisTipi = 3
                Pos_ekrani.PAKET_SERVIS_SEC.Enabled = False
                Pos_ekrani.ShowDialog()
            ElseIf NerdenGeldi = Pos_ekrani.Name Then
                SecilenId = Clng_(row.Item("ID"))
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub


    ''' <summary>
    ''' Keeps all groups open after every regrouping, so grouped orders never stay folded.
    ''' </summary>
    Private Sub GW_EndGrouping(sender As Object, e As EventArgs) Handles PAKET_SERVIS_GW.EndGrouping
        PAKET_SERVIS_GW.ExpandAllGroups()

    End Sub

    Private Sub GorunumKaydet_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        PAKET_SERVIS_GW.SaveLayoutToXml(Application.StartupPath & "\PKT_GORUNUN.XML")
    End Sub

    Private Sub YeniLokasyonaGonder_Click(sender As Object, e As EventArgs) Handles YENI_LOKASYONA_GONDER.Click
        Dim row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If IsNothing(row) Then Exit Sub
        Dim id As Long = Clng_(row.Item("ID"))

        ' The focused order goes back to status 1 and its rejection reason is cleared. It opens on
        ' the sale screen only when the update succeeds.
        If Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=1,RED_SEBEBI='' WHERE ID=" & id, True) Then
            Pos_ekrani.Yeni()
            Pos_ekrani.Id = id
            Pos_ekrani.PosSiparisTipi = 3
            Pos_ekrani.ShowDialog()
            Listele()
        End If
    End Sub

    Private Sub Iptal_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        Dim row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If IsNothing(row) Then Exit Sub
        Dim id As Long = Clng_(row.Item("ID"))

        ' Sets status 6 on the focused order. The list reloads only when the update succeeds.
        If Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=6 WHERE ID=" & id.ToString, True) Then
            Listele()
        End If
    End Sub

    Private Sub YENILE_Click(sender As Object, e As EventArgs) Handles YENILE.Click
        Listele()
    End Sub

    Private Sub FkFisIcerigi_Click(sender As Object, e As EventArgs) Handles FK_FIS_ICERIGI.Click
        If Not PAKET_SERVIS_GW.Columns.Contains(PAKET_SERVIS_GW.Columns("TUTAR")) Then Exit Sub

        Dim row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If IsNothing(row) Then Exit Sub

        ' A row with GUN_NO 0 or an ID of 0 or less has no receipt to print.
        If CInt_(row.Item("GUN_NO")) = 0 OrElse Clng_(row.Item("ID")) <= 0 Then Exit Sub


        PrintFastReport.FisYazEskiPaket(Clng_(row.Item("ID")), CDec_(row.Item("TUTAR")), CDate(row.Item("TARIH")), Sabitler.Lokasyon, Clng_(row.Item("CARI_ID")), 0, False)

        Listele()
    End Sub

    ''' <summary>
    ''' Tab index 0 is the order list. Any other tab shows the unanswered calls.
    ''' </summary>
    Private Sub TabKotrol_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TAB_KONTROL.SelectedPageChanged
        If TAB_KONTROL.SelectedTabPageIndex = 0 Then
            Listele()
            Exit Sub
        End If
        ListeleCevapsiz()

    End Sub

#End Region

#Region "Cevapsiz arama"

    Private Sub GorunumKaydetCevapsiz_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET_CEV.Click
        CEVAPSIZ_GW.SaveLayoutToXml(Application.StartupPath & "\ARYCEV_GORUNUN.XML")
    End Sub

    Private Sub GorusmeYapildi_Click(sender As Object, e As EventArgs) Handles GORUSME_YAPILDI.Click
        Dim row = CEVAPSIZ_GW.GetDataRow(CEVAPSIZ_GW.FocusedRowHandle)
        If IsNothing(row) Then Exit Sub
        ' A row with no caller id has no call record to mark.
        If Clng_(row.Item("ARAYAN_ID")) = 0 Then Exit Sub

        Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE ID=" & row.Item("ARAYAN_ID").ToString, True)

        ListeleCevapsiz()
    End Sub

    ''' <summary>
    ''' Starts a sale for the focused caller. How it starts depends on which form opened this one.
    ''' </summary>
    Private Sub KtSatis_Click(sender As Object, e As EventArgs) Handles KT_SATIS.Click
        Dim row = CEVAPSIZ_GW.GetDataRow(CEVAPSIZ_GW.FocusedRowHandle)

        If IsNothing(row) Then Exit Sub


        If NerdenGeldi = AnaFrm.Name Then

            ' A caller linked to a customer opens the sale screen with that customer. An unknown
            ' caller opens the caller window for the phone number, when there is one.
            If Clng_(row.Item("ID")) > 0 Then
                SecilenId = 0
                PaketCariId = Clng_(row.Item("ID"))
                PaketCariAdresId = 0
                Telefon = String.Empty
                Pos_ekrani.Yeni()
                Pos_ekrani.PakettenGelenCari = PaketCariId
                Pos_ekrani.PosSiparisTipi = 3
                Pos_ekrani.PAKET_SERVIS_SEC.Enabled = False
                Pos_ekrani.ShowDialog()
            Else

                If Not String.IsNullOrWhiteSpace(row.Item("TELEFON").ToString) Then
                    CallerManeger.GetInstance.Open(row.Item("TELEFON").ToString, False, New Point(), New Size())
                End If
            End If

            ' Marks this call record answered, then refreshes the tab. The main form's caller list
            ' is refreshed only if the call was still open before.
            Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE ID=" & row.Item("ARAYAN_ID").ToString, True)
            ListeleCevapsiz()

            If Not Sabitler.CBool_(row.Item("DURUM")) Then
                AnaFrm.Arayanlari_listele()
            End If
        ElseIf NerdenGeldi = Pos_ekrani.Name Then
            SecilenId = 0
            PaketCariId = Clng_(row.Item("ID"))
            ' In the Pos_ekrani path, the customer, address and phone are stored before closing.
            ' Every call from that phone is marked answered, and single quotes are doubled for the
            ' SQL string.
            PaketCariAdresId = Clng_(row.Item("CARI_ADRES_ID"))
            Telefon = row.Item("TELEFON").ToString.Trim
            Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE TELEFON='" & row.Item("TELEFON").ToString.Replace("'", "''") & "'", True)
            If Not Sabitler.CBool_(row.Item("DURUM")) Then

                AnaFrm.Arayanlari_listele()
            End If
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
#End Region


    Private Sub Kapat_Click_1(sender As Object, e As EventArgs) Handles KAPAT.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Paket_frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unbinds the table and clears the filter while closing, so an instance opened again starts
    ''' without the old rows or filter.
    ''' </summary>
    Private Sub PaketServisFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyClass.FormClosing
        PAKET_SERVIS_GRD.DataSource = Nothing
        PAKET_SERVIS_GW.ActiveFilterString = Nothing

    End Sub

    Private Sub GW_CustomDrawCell(sender As System.Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles PAKET_SERVIS_GW.CustomDrawCell
        ' Sets a fixed font for the day-number, time and amount columns. Other columns keep the
        ' grid default.
        If e.Column.FieldName = "GUN_NO" Or e.Column.FieldName = "PAKET_GUN_NO" Then
            e.Appearance.Font = GunNoFont
            e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            Exit Sub

        End If

        If e.Column.FieldName = "SAAT" Then
            e.Appearance.Font = SaatFont
            Exit Sub
        End If
        If e.Column.FieldName = "CIKIS_SAATI" Then
            e.Appearance.Font = SaatFont
            Exit Sub
        End If

        If e.Column.FieldName = "TUTAR" Then
            e.Appearance.Font = TutarFont
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Rows not yet sent out (CIKIS_SAATI "00:00") are blue, and the rest green. Odd and even
    ''' handles get the two shades of each colour.
    ''' </summary>
    Private Sub PAKET_SERVIS_GW_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles PAKET_SERVIS_GW.RowCellStyle
        If e.RowHandle >= 0 Then
            Dim row = PAKET_SERVIS_GW.GetDataRow(e.RowHandle)
            If Not IsNothing(row) Then
                If row.Item("CIKIS_SAATI").ToString = "00:00" Then
                    If e.RowHandle Mod 2 <> 0 Then
                        e.Appearance.BackColor = Color.RoyalBlue
                    Else
                        e.Appearance.BackColor = Color.CornflowerBlue
                    End If
                Else

                    If e.RowHandle Mod 2 <> 0 Then
                        e.Appearance.BackColor = Color.MediumSeaGreen
                    Else
                        e.Appearance.BackColor = Color.SeaGreen
                    End If

                End If
                e.Appearance.ForeColor = Color.White
            End If

            ' The status column is coloured from its display text: black for "Yolda", blue for the
            ' delivered text, crimson for every other status.
            If e.Column.FieldName = "POS_PAKET_DURUMU" Then
                e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                e.Appearance.Font = DurumFont
                If PAKET_SERVIS_GW.GetRowCellValue(e.RowHandle, "POS_PAKET_DURUMU").ToString = "Yolda" Then
                    e.Appearance.BackColor = Color.Black
                    Exit Sub
                End If

                If PAKET_SERVIS_GW.GetRowCellValue(e.RowHandle, "POS_PAKET_DURUMU").ToString = "Paketci tesimatı gerçekleştirdi" Then
                    e.Appearance.BackColor = Color.Blue
                    Exit Sub
                End If

                e.Appearance.BackColor = Color.Crimson
            ElseIf e.Column.FieldName = "NERDEN" Then
                ' The source column is coloured by ENT_TYPE. Types 1 and 6 share orange, 4 and 5
                ' share blue, and any value not listed is dark green.
                Dim entType = Sabitler.Conv.CInt_(PAKET_SERVIS_GW.GetRowCellValue(e.RowHandle, "ENT_TYPE"), 0)
                e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                e.Appearance.Font = DurumFont
                If entType.[In](New Integer() {1, 6}) Then
                    e.Appearance.BackColor = Color.DarkOrange
                ElseIf entType = 2 Then
                    e.Appearance.BackColor = Color.Indigo
                ElseIf entType = 3 Then
                    e.Appearance.BackColor = Color.IndianRed
                ElseIf entType.[In](New Integer() {4, 5}) Then
                    e.Appearance.BackColor = Color.Blue
                ElseIf entType = 7 Then
                    e.Appearance.BackColor = Color.Brown
                Else
                    e.Appearance.BackColor = Color.DarkGreen
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clicking a row flips its tick, except in the last column by index. Example: with 12 columns,
    ''' a click on index 11 changes nothing.
    ''' </summary>
    Private Sub PAKET_SERVIS_GW_Click(sender As Object, e As EventArgs) Handles PAKET_SERVIS_GW.Click
        If PAKET_SERVIS_GW.FocusedColumn.ColumnHandle >= PAKET_SERVIS_GW.Columns.Count - 1 Then Exit Sub
        Dim row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If IsNothing(row) Then Exit Sub

        row.Item("SECIM") = Not Sabitler.CBool_(row.Item("SECIM"))
        PAKET_SERVIS_GW.UpdateCurrentRow()
    End Sub
    ''' <summary>
    ''' The optional courier id switches on the per-courier list when _procedureEk is "_PAKETCININ".
    ''' tumLokasyonlar sends location 0 instead of the current location.
    ''' </summary>
    Public Sub Listele(Optional ByVal tempPaketci As Long = 0, Optional ByVal tumLokasyonlar As Boolean = False)

        If YenimiAcildi Then WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("HAZIRLANIYOR"))
        Dim PAKET_MASA_PARAM As New Hashtable


        PAKET_MASA_PARAM.Add("VC", Sabitler.VarsayilanCari)
        If Sabitler.Yetki.LokasyonSecimi Then
            If tumLokasyonlar Then
                PAKET_MASA_PARAM.Add("LOKASYON", 0)
            Else
                PAKET_MASA_PARAM.Add("LOKASYON", Sabitler.Lokasyon)
            End If
        Else

            ' Without location selection, a user with no visible sections gets location 0. The
            ' others get their own location.
            If Sabitler.PersonelinGorecegiBolum.Count = 0 Then
                PAKET_MASA_PARAM("LOKASYON") = 0
            Else
                PAKET_MASA_PARAM.Add("LOKASYON", Sabitler.Lokasyon)
            End If
        End If

        ' The last courier passed in is kept; calls without one, such as refresh or the timer, list
        ' the same courier again.
        If tempPaketci > 0 Then _tempPaketci = tempPaketci
        Dim pdt As DataTable

        ' When PersonelTur is 6, the user always sees only their own orders, and _procedureEk is
        ' ignored. For the others, the procedure name is the base plus the suffix. Example:
        ' "_YOLDA" calls POS_PAKETLER_KOTROL_YOLDA.
        If Sabitler.PersonelTur = 6 Then
            PAKET_MASA_PARAM.Add("PAKETCI", Sabitler.Kullanici)
            pdt = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL_PAKETCI", PAKET_MASA_PARAM).Value
        Else
            If _tempPaketci > 0 AndAlso _procedureEk = "_PAKETCININ" Then
                PAKET_MASA_PARAM.Add("PAKETCI", _tempPaketci)
                pdt = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, PAKET_MASA_PARAM).Value
            Else
                ' A per-courier filter with no courier kept falls back to the full list, so the
                ' suffix is cleared before the name is built.
                If _tempPaketci = 0 AndAlso _procedureEk = "_PAKETCININ" Then
                    _procedureEk = String.Empty
                End If
                pdt = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, PAKET_MASA_PARAM).Value
            End If
        End If

        ' Users who may not see amounts get the table without TUTAR. The checks on that column in
        ' the payment, receipt and menu code then disable those features. The courier-payment
        ' button is hidden too, and so is its grupPanel row.
        If Not Sabitler.Yetki.MasadaTutarGozuksun Then
            pdt.Columns.Remove(pdt.Columns("TUTAR"))
            paketciIcinSec.Visible = False
            grupPanel.RowStyles(3).Height = 0
        Else
            If Not SabitlerConst.TahsilatYapabilirApp Then
                paketciIcinSec.Visible = False
                grupPanel.RowStyles(3).Height = 0
            End If
        End If

        PAKET_SERVIS_GRD.DataSource = pdt

        ' Focus goes to the auto-filter row on CARI_AD with its editor open, so the user can type
        ' a customer name right after each reload.
        PAKET_SERVIS_GW.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        PAKET_SERVIS_GW.FocusedColumn = PAKET_SERVIS_GW.Columns("CARI_AD")
        PAKET_SERVIS_GW.ShowEditor()

        IdAlanlariniGizle()


        If YenimiAcildi Then
            Sabitler.Dil.Change(PAKET_SERVIS_GRD)
            PAKET_SERVIS_GRD.Visible = True
            WaitingMessage.BekleyiciMessageClose()

        End If
        ' DoEvents lets the grid paint before RedEdilenler walks its rows.
        PAKET_SERVIS_GRD.Focus()
        Application.DoEvents()
        RedEdilenler()
    End Sub

    ''' <summary>
    ''' Only on the first load: restores the saved layout and then hides the internal columns. The
    ''' columns stay hidden even if the saved layout shows them.
    ''' </summary>
    Private Sub IdAlanlariniGizle()
        If Not YenimiAcildi Then Exit Sub


        If File.Exists(Application.StartupPath & "\PKT_GORUNUN.XML") Then
            PAKET_SERVIS_GW.RestoreLayoutFromXml(Application.StartupPath & "\PKT_GORUNUN.XML")

        End If

        PAKET_SERVIS_GW.Columns("ID").Visible = False
        PAKET_SERVIS_GW.Columns("CARI_ID").Visible = False
        PAKET_SERVIS_GW.Columns("PAKETCI_ID").Visible = False
        PAKET_SERVIS_GW.Columns("MERKEZ_ID").Visible = False
        PAKET_SERVIS_GW.Columns("ON_ODEMELI_KART").Visible = False
        PAKET_SERVIS_GW.Columns("RED_SEBEBI").Visible = False
        PAKET_SERVIS_GW.Columns("ENT_ID").Visible = False
        PAKET_SERVIS_GW.Columns("ENT_FIRMA_ID").Visible = False
        PAKET_SERVIS_GW.Columns("ENT_ILERI_TARIHLI").Visible = False
        PAKET_SERVIS_GW.Columns("POS_PAKET_DURUMU_ID").Visible = False
        PAKET_SERVIS_GW.Columns("LOKASYON_ID").Visible = False

    End Sub

    ''' <summary>
    ''' Counts visible rows with a non-empty rejection reason and shows the count on a badge. A
    ''' sound plays, except while the rejected list itself is open.
    ''' </summary>
    Private Sub RedEdilenler()

        Try
            Dim count_ As Integer = 0
            If PAKET_SERVIS_GW.RowCount > 0 Then
                For r As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
                    Dim row = PAKET_SERVIS_GW.GetDataRow(r)
                    If Not IsNothing(row) Then


                        If Not IsNothing(row.Item("RED_SEBEBI")) Then
                            If row.Item("RED_SEBEBI").ToString.ExNotEmpty Then
                                count_ += 1
                            End If

                        End If
                    End If
                Next
            End If
            If count_ > 0 Then
                RedEdilenSayisi.Text = count_.ToString
                RedEdilenSayisi.Visible = True
                If _procedureEk <> "_RED" Then
                    SesVerEnt.GetInstance.SesVer("red.wav")
                End If
            Else
                RedEdilenSayisi.Text = ""
                RedEdilenSayisi.Visible = False
            End If
        Catch ex As Exception
            GetLog("PaketServisFrm / RedEdilenler").WriteError(ex)
        End Try
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Switches to the rejected list. The "_RED" suffix also stops RedEdilenler's sound.
    ''' </summary>
    Private Sub RedEdilenSayisi_Click(sender As Object, e As EventArgs) Handles RedEdilenSayisi.Click
        _procedureEk = "_RED"
        BaslikTextSet()
        Listele()

    End Sub

    Private Sub SetDateTimeValue()
        ' The size tags give the date a small font and the time a large font in the label.
        ZAMAN.Text = "<size=9>" & DateTime.Now.ToShortDateString & "</size><br><size=16>" & DateTime.Now.ToShortTimeString & "</size>"
    End Sub

    ''' <summary>
    ''' Checks every 25 seconds whether the shown list is out of date. Each tick resets the
    ''' interval, so the 120000 set by labelLokasyon lasts for one wait only.
    ''' </summary>
    Private Sub Yenileyici_Tick(sender As Object, e As EventArgs) Handles YENILEYICI.Tick
        SetDateTimeValue()
        YENILEYICI.Interval = 25000
        Dim PAKET_MASA_PARAM As New Hashtable
        PAKET_MASA_PARAM.Add("VC", Sabitler.VarsayilanCari)

        If TAB_KONTROL.SelectedTabPageIndex = 0 Then
            PAKET_MASA_PARAM.Add("LOKASYON", Sabitler.Lokasyon)
            Dim sayi As Long

            If Sabitler.PersonelTur = 6 Then
                PAKET_MASA_PARAM.Add("PAKETCI", Sabitler.Kullanici)
                sayi = Sabitler.DblLocal.GetLong("POS_PAKETLER_KOTROL_SAYI_PAKETCI", PAKET_MASA_PARAM)
            Else
                ' The count uses the same courier and suffix as the shown list. The plain count
                ' procedure is called without VC, so that key is removed first.
                If _tempPaketci > 0 AndAlso _procedureEk = "_PAKETCININ" Then
                    PAKET_MASA_PARAM.Add("PAKETCI", _tempPaketci)
                End If
                If _procedureEk <> String.Empty Then
                    ' A filtered list is counted with its own procedure, so the count matches the
                    ' rows Listele would bind.
                    Using dt = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, PAKET_MASA_PARAM)
                        If Not IsNothing(dt.Value) Then sayi = dt.Value.Rows.Count
                    End Using
                Else
                    If PAKET_MASA_PARAM.Contains("VC") Then
                        PAKET_MASA_PARAM.Remove("VC")
                    End If
                    sayi = Sabitler.DblLocal.GetLong("POS_PAKETLER_KOTROL_SAYI", PAKET_MASA_PARAM)

                End If
            End If

            ' The list is reloaded when central orders changed or the count differs from the rows of
            ' the bound table, which the auto-filter does not change. A count of 0 clears rows still
            ' shown.
            Dim gosterilen = TryCast(PAKET_SERVIS_GRD.DataSource, DataTable)
            If MerkeziPaketYolda() OrElse gosterilen Is Nothing OrElse sayi <> gosterilen.Rows.Count Then
                Listele()
            End If
        Else
            ' Unanswered calls reload only when the count is above 0 and differs from the grid.
            ' Example: 4 calls against 3 rows reloads, and 0 calls does not.
            Dim sayi As Long = Sabitler.DblLocal.GetLong("POS_CEVAPSIZ_ARAMA_SAYISI")
            If sayi > 0 AndAlso sayi <> CEVAPSIZ_GW.RowCount Then
                ListeleCevapsiz()

            End If
        End If


    End Sub

    ''' <summary>
    ''' Only with central delivery and location selection: resets the changed flag on every order
    ''' the procedure returns, and returns True so the timer reloads the list.
    ''' </summary>
    Private Function MerkeziPaketYolda() As Boolean
        If Not Sabitler.MerkeziPaketSistemi Then Return False
        If Not Sabitler.LokasyonSecimi Then Return False

        Using dt = Sabitler.DblLocal.GetDataTable("EXEC MERKEZI_PAKETTE_YOLDA_OLANLAR @LOKASYON=" & Sabitler.Lokasyon)
            If dt.NotNothing Then
                For Each row As DataRow In dt.Value.Rows
                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET YEMEK_SEPETI_STATUS_DEGISTI = 0 WHERE ID=" & row("ID").ToString, True)
                Next
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' The filter buttons each set a suffix, then set the title and reload. This one clears the
    ''' suffix for the full list.
    ''' </summary>
    Private Sub TumuBtn_Click(sender As Object, e As EventArgs) Handles tumuBtn.Click
        _procedureEk = String.Empty
        BaslikTextSet()
        Listele()
    End Sub

    Private Sub Bekleyenlerbtn_Click(sender As Object, e As EventArgs) Handles bekleyenlerbtn.Click
        _procedureEk = "_BEKLEYEN"
        BaslikTextSet()
        Listele()
    End Sub

    Private Sub Kuryedebtn_Click(sender As Object, e As EventArgs) Handles kuryedebtn.Click
        _procedureEk = "_YOLDA"
        BaslikTextSet()
        Listele()
    End Sub

    ''' <summary>
    ''' Lets the user pick a courier who has orders, lists only that courier's orders, and when the
    ''' picker returns an amount with payment ticked, opens the courier payment dialog on the bound
    ''' table.
    ''' </summary>
    Private Sub paketciIcinSec_Click(sender As Object, e As EventArgs) Handles paketciIcinSec.Click
        'Paket Sipariş ekranında eğer personele tahsilat yapılması için personel seçimi yapıldıysa o personelin sadece ve sadece kendisine ait paketlerin tahsilat işlemlerinin gerçekleştirilmesi için geçici bir işlem yapıyor.



        Dim paketciId As Long
        Dim paketciAdi As String = String.Empty
        Dim paketciTahsilatIcinSec As Boolean
        Dim paketciTutar As Decimal

        Dim personeller = DataDapper.GetList(Of PosPersonelSecim)("EXEC POS_PAKETLER_ATANMIS_PAKETCILER @LOKASYON=" & Sabitler.Lokasyon)

        If Not IsNothing(personeller) AndAlso personeller.Count > 0 Then
            Using personelSec = New PersonelSecimiFrm(personeller, True)
                personelSec.IsCenter = True
                personelSec.ShowDialog()
                If Not personelSec.Id = 0 Then
                    paketciId = personelSec.Id
                    paketciAdi = personelSec.Ad
                    paketciTahsilatIcinSec = personelSec.tahsilatIcinSec.Checked
                    paketciTutar = personelSec.Tutar
                Else
                    Exit Sub
                End If
            End Using
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "",
                               False,
                               2000, "",
                               "",
                               "",
                               Mesajci.MesajKonumu.USTTE,
                               "", Nothing, Nothing)
            Exit Sub
        End If

        _procedureEk = "_PAKETCININ"
        BaslikTextSet(paketciAdi)

        ' The list is loaded before the payment dialog, so the dialog gets the courier's orders as
        ' its DataTable. It is loaded again after the dialog to show the orders it changed.
        Listele(paketciId)
        If paketciTutar > 0 Then
            If paketciTahsilatIcinSec Then
                Dim paketlerDataSrc = CType(PAKET_SERVIS_GRD.DataSource, DataTable)

                Using paketciTahsilat As New PaketPersonelTahasilati(paketciTutar, paketlerDataSrc, paketciId)
                    paketciTahsilat.paketciAdi.Text = paketciAdi
                    paketciTahsilat.ShowDialog()
                End Using
            End If
        End If
        Listele(paketciId)

    End Sub

    Private Sub TelefonlaGelenBtn_Click(sender As Object, e As EventArgs) Handles telefonlaGelenBtn.Click
        _procedureEk = "_TELEFON"
        BaslikTextSet()
        Listele()


    End Sub

    Private Sub YemekSepetindenGelenBtn_Click(sender As Object, e As EventArgs) Handles yemekSepetindenGelenBtn.Click
        _procedureEk = "_YEMEKSEPETI"
        BaslikTextSet()
        Listele()


    End Sub

    Private Sub EmextenGelenbtn_Click(sender As Object, e As EventArgs) Handles emextenGelenbtn.Click
        _procedureEk = "_NORSATIA"
        BaslikTextSet()
        Listele()

    End Sub
    ''' <summary>
    ''' Builds the title as the base title, " / " and the filter name. A suffix without a case, such
    ''' as "_PAKETCININ", uses gelen instead. Example: the base title and a courier's name give
    ''' "base / name".
    ''' </summary>
    Private Sub BaslikTextSet(Optional ByVal gelen As String = "")

        Dim baslikEk As String
        Select Case _procedureEk

            Case ""
                baslikEk = Sabitler.Dil.Cevir("TUM_SIPARISLER")
            Case "_BEKLEYEN"
                baslikEk = Sabitler.Dil.Cevir("BEKLEYEN_SIPARISLER")
            Case "_YOLDA"
                baslikEk = Sabitler.Dil.Cevir("YOLDAKI_SIPARISLER")
            Case "_TELEFON"
                baslikEk = Sabitler.Dil.Cevir("TELEFONLA_GELEN_SIPARISLER")
            Case "_YEMEKSEPETI"
                baslikEk = Sabitler.Dil.Cevir("YEMEK_SEPETINDEN_GELEN_SIPARISLER")
            Case "_NORSATIA"
                baslikEk = Sabitler.Dil.Cevir("YEMEXTEN_GELEN_SIPARISLER")
            Case "_GETIR"
                baslikEk = Sabitler.Dil.Cevir("GETIRDEN_GELEN_SIPARISLER")
            Case "_TRENDYOL"
                baslikEk = Sabitler.Dil.Cevir("TREDYOLDAN_GELEN_SIPARISLER")
            Case "_MIGROS"
                baslikEk = Sabitler.Dil.Cevir("MIGROS_GELEN_SIPARISLER")

            Case "_RED"
                baslikEk = Sabitler.Dil.Cevir("SUBELERDEN_REDDILENLER")

            Case Else
                baslikEk = gelen
        End Select
        ' With no base title set, only the filter name is shown, with no leading separator.
        FK_PAKET_SERVIS.Text = If(_baslik.ExNotEmpty, _baslik & " / ", "") & baslikEk


    End Sub


    ''' <summary>
    ''' Sets the tick of every visible row to the value. The focus moves with the loop, so it ends
    ''' on the last visible row.
    ''' </summary>
    Private Sub Secim(ByVal value As Boolean)

        For r As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row = PAKET_SERVIS_GW.GetDataRow(r)
            If IsNothing(row) Then Continue For

            row.Item("SECIM") = value
            PAKET_SERVIS_GW.FocusedRowHandle = r
        Next

    End Sub

    Private Sub TumunusecBtn_Click(sender As Object, e As EventArgs) Handles tumunusecBtn.Click
        Secim(True)

    End Sub

    Private Sub SecimiKaldirBtn_Click(sender As Object, e As EventArgs) Handles secimiKaldirBtn.Click
        Secim(False)
    End Sub

    ''' <summary>
    ''' Returns the handle of the first ticked visible row. When none is ticked, it returns a new
    ''' SeciliSatir with default values.
    ''' </summary>
    Private Function SeciliSatirVarmi() As SeciliSatir

        For r As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row = PAKET_SERVIS_GW.GetDataRow(r)
            If IsNothing(row) Then Continue For

            If CBool_(row.Item("SECIM")) Then
                Return New SeciliSatir With {.Varmi = True, .Satir = r}
            End If
        Next
        Return New SeciliSatir
    End Function

    ''' <summary>
    ''' Runs on every paint of the menu. It asks the database whether the focused order is online
    ''' before showing the cash-receipt item and its separator.
    ''' </summary>
    Private Sub SAG_MENU_Paint(sender As Object, e As PaintEventArgs) Handles SAG_MENU.Paint
        ' joined from QUALALIA/PaketServisFrm.2.vb: the cash-receipt item shows only for a generic
        ' register brand and an online order (ENT_ONLINE_MI), together with its separator.
        Dim nakitGorunur = YazarKasaUtil.Marka.IsGeneric AndAlso Sabitler.DblLocal.Has("EXEC ENT_ONLINE_MI @ID=" & _getActiveRowId, True, 120, "LOCAL")
        KASAYA_NAKIT_YAZDIR.Visible = nakitGorunur
        KASAYA_NAKIT_YAZDIR_TIRE.Visible = nakitGorunur
        ' The receipt item and its separator show only when the amount column exists, which
        ' matches the check in FkFisIcerigi_Click.
        If PAKET_SERVIS_GW.Columns.Contains(PAKET_SERVIS_GW.Columns("TUTAR")) Then
            FK_FIS_ICERIGI.Visible = True
            FK_FIS_ICERIGI_TT.Visible = True
        Else
            FK_FIS_ICERIGI.Visible = False
            FK_FIS_ICERIGI_TT.Visible = False
        End If

    End Sub

    Private Sub getirdenGelenBtn_Click(sender As Object, e As EventArgs) Handles getirdenGelenBtn.Click
        _procedureEk = "_GETIR"
        BaslikTextSet()
        Listele()
    End Sub

    Private Sub FK_YENILE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FK_YENILE.Click
        Listele()
    End Sub

#End Region

    Public Sub Dumy()


    End Sub


    ''' <summary>
    ''' Lists orders from every location and sets the timer interval to 120000. The next tick sets
    ''' the interval back to 25000.
    ''' </summary>
    Private Sub labelLokasyon_Click(sender As Object, e As EventArgs) Handles labelLokasyon.Click
        Listele(tumLokasyonlar:=True)

        YENILEYICI.Interval = 120000

    End Sub

    Private Sub GridView_CalcRowHeight(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowHeightEventArgs) Handles PAKET_SERVIS_GW.CalcRowHeight
        ' Caps the auto-filter row at 35 pixels, so the larger fonts used in the cells do not make
        ' it taller.
        If PAKET_SERVIS_GW.IsFilterRow(e.RowHandle) AndAlso e.RowHeight > 35 Then e.RowHeight = 35
    End Sub

    Private Sub TrendyoldanGelen_Click(sender As Object, e As EventArgs) Handles TrendyoldanGelen.Click
        _procedureEk = "_TRENDYOL"
        BaslikTextSet()
        Listele()

    End Sub

    Private Sub migrosGelenBtn_Click(sender As Object, e As EventArgs) Handles migrosGelenBtn.Click
        _procedureEk = "_MIGROS"
        BaslikTextSet()
        Listele()
    End Sub

    ' joined from PaketServisFrm.vb (left-out copy): members the built program calls
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents KASAYA_NAKIT_YAZDIR As ToolStripMenuItem
    Friend WithEvents SECILENLERE_ADISYON_YAZDIR_TT As ToolStripSeparator
    Friend WithEvents SECILENLERE_ADISYON_YAZDIR As ToolStripMenuItem
    ''' <summary>
    ''' Set before DialogResult.OK in the Pos_ekrani path of EkranaAl and KtSatis_Click: SecilenId
    ''' is the chosen order, and the three below hold the caller's customer, address and phone.
    ''' </summary>
    Public SecilenId As Long

    Public PaketCariId As Long
    Public PaketCariAdresId As Long

    Public Telefon As String
    ''' <summary>
    ''' The shared fonts are created once and reused by every instance of the form; Dispose never
    ''' releases them, so they stay alive for as long as the process runs.
    ''' </summary>
    Private Shared ReadOnly GunNoFont As New Font("Segoe UI Semibold", 12, FontStyle.Bold Or FontStyle.Italic)
    Private Shared ReadOnly SaatFont As New Font("Segoe UI Semibold", 10, FontStyle.Bold)
    Private Shared ReadOnly TutarFont As New Font("Segoe UI Semibold", 9, FontStyle.Bold)
    Private Shared ReadOnly DurumFont As New Font("Segoe UI Semibold", 12, FontStyle.Bold)
    ''' <summary>
    ''' These private fields start out as Nothing and 0 until the form's own code assigns them.
    ''' </summary>
    Private _baslik As String
    Private _tempPaketci As Long
    ' joined from QUALALIA/PaketServisFrm.vb and QUALALIA/PaketServisFrm.2.vb (left-out copies):
    ' the handlers of the courier and print items

    ''' <summary>
    ''' Calls a courier for every ticked row with status 1 or 2 for which ENT_YOLDA_CEVAP_YOLLANIRMI
    ''' answers; then reloads the grid.
    ''' </summary>
    Private Sub KURYE_CAGIR_Click(sender As Object, e As EventArgs) Handles KURYE_CAGIR.Click
        For i As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
            If IsNothing(row) Then Continue For
            If Sabitler.CBool_(row("SECIM"), False) Then
                Dim posGecici = Sabitler.Clng_(row("ID"), 0)
                Dim paketDurumu = Sabitler.CInt_(row("POS_PAKET_DURUMU_ID"), 0)
                ' Only status ids 1 and 2 may call a courier. Ticked rows in any other status are
                ' passed over with no message.
                If paketDurumu = 1 OrElse paketDurumu = 2 Then
                    If Sabitler.DblLocal.Has("EXEC ENT_YOLDA_CEVAP_YOLLANIRMI @ID=" & posGecici, True, 120, "LOCAL") Then KuryeCagir(row, posGecici)
                End If
            End If
        Next
        Listele()
    End Sub

    ''' <summary>
    ''' Only platform orders (ENT_FIRMA_ID above 0): the local row gets status 8 first, then the
    ''' platform is asked for a courier in the background.
    ''' </summary>
    Private Sub KuryeCagir(row As DataRow, posGecici As Long)
        Dim entFirmaId = Sabitler.Clng_(row("ENT_FIRMA_ID"), 0)
        If entFirmaId > 0 Then
            Dim entId = row("ENT_ID").ToString
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=8 WHERE ID=" & posGecici, True)
            Task.Run(Async Function()
                         Await ManageEntegrasyon.GetInstance.KuryeCagir(entFirmaId, entId)
                     End Function)
        End If
    End Sub

    ''' <summary>
    ''' ID of the focused row, 0 when nothing is focused.
    ''' </summary>
    Private ReadOnly Property _getActiveRowId As Long
        Get
            Dim drw As DataRow = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
            If IsNothing(drw) Then Return 0
            Return Sabitler.Clng_(drw("ID"), 0)
        End Get
    End Property

    Private Sub KASAYA_NAKIT_YAZDIR_Click(sender As Object, e As EventArgs) Handles KASAYA_NAKIT_YAZDIR.Click
        Dim id = _getActiveRowId
        If id = 0 Then Return
        GenericCashRegister.GetInstance.PirintCash(id)
        Listele()
    End Sub

    ''' <summary>
    ''' Removes the order's open receipt from every registered mobile POS, one after the other.
    ''' </summary>
    Private Async Function MobilKasalardanFisiSil(id As Long) As Task
        If id = 0 Then Exit Function
        If Sabitler.MobilPosList.ExEmptyList Then Exit Function
        Dim mbd = DataDapper.GetValue(Of MobilIdDto)("EXEC POS_PELNOVAN_OR_SYBENO_ACIK @ID=" & CStr(id), True)
        ' With no open receipt found for this order, no device is contacted.
        If Not mbd.Has Then Exit Function
        For Each mobilPos As IMobilPos In Sabitler.MobilPosList
            Await mobilPos.Remove(mbd)
        Next
    End Function

    ''' <summary>
    ''' Prints the bill of every ticked row on printer "1"; a bill printed before has its old
    ''' receipt removed from the mobile devices first. Reloads after the wait message closes.
    ''' </summary>
    Private Async Sub SECILENLERE_ADISYON_YAZDIR_Click(sender As Object, e As EventArgs) Handles SECILENLERE_ADISYON_YAZDIR.Click
        If Not Sabitler.HasYazici("1") OrElse PAKET_SERVIS_GW.RowCount <= 0 Then Exit Sub
        Try
            WaitingMessage.BekleyiciMessageSetCaption(Sabitler.Dil.Cevir("ADISYON_YAZDIRILIYOR", False))
            WaitingMessage.BekleyiciMessageOpen("...")
            Application.DoEvents()
            For i = 0 To PAKET_SERVIS_GW.RowCount - 1
                Dim drw As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
                If IsNothing(drw) OrElse Not Sabitler.CBool_(drw("SECIM"), False) Then Continue For
                Dim id = Sabitler.Clng_(drw("ID"), 0)
                If id > 0 Then
                    ' A bill printed before has its old receipt removed from the mobile devices
                    ' before the new one is printed and sent.
                    If Sabitler.CBool_(drw("ADISYON_YAZILDI"), False) Then Await MobilKasalardanFisiSil(id)
                    ' The recalculation object lives until the send to the mobile devices has
                    ' finished, and is disposed after that.
                    Using kc As New YenidenHesapla(id, False)
                        Sabitler.PrintFastReport.AdisyonYaz(id, 0, False, True, False, 0, 0)
                        Await MobilKasaManage.Instance.MobilPosaGonder(kc)
                    End Using
                End If
            Next
        Finally
            ' Closes the wait message even when printing or sending throws, so the form does not
            ' stay behind it.
            WaitingMessage.BekleyiciMessageClose()
        End Try
        Listele()
    End Sub

End Class
