' Lists delivery orders from POS_GECICI through stored procedures, lets staff tick rows, assign a
' courier, collect payment with bank or cash buttons, open an order on the POS screen, and handle
' unanswered calls on a second tab. Load builds the grid, its summaries, the translated texts and
' the payment buttons. Listele reloads the grid, using _procedureEk as a procedure-name suffix and
' _tempPaketci as the courier filter, and a timer reloads it when the row count changes. Ticks
' live in each row's SECIM column, which the assign and collect actions read. NerdenGeldi decides
' whether an opened order shows the POS screen here or is handed back to the calling form through
' the public fields with DialogResult OK.
Imports P_POS
Imports System.Configuration
Imports System.Collections.Generic

Namespace Global.QUALALIA
Public Class PaketServisFrm
    ''' <summary>
    ''' Compared with AnaFrm.Name and Pos_ekrani.Name in EkranaAl and KtSatis_Click; any other value
    ''' makes those actions do nothing.
    ''' </summary>
    Public NerdenGeldi As String = AnaFrm.Name
    ''' <summary>
    ''' Set by EkranaAl and read by the calling POS screen when the dialog returns OK; KtSatis_Click
    ''' resets it to 0.
    ''' </summary>
    Public SecilenId As Long
    ''' <summary>
    ''' PaketCariId, PaketCariAdresId and Telefon are filled by KtSatis_Click for a caller picked
    ''' from the unanswered list and are read by the caller after OK.
    ''' </summary>
    Public PaketCariId As Long
    Public PaketCariAdresId As Long
    Public Telefon As String
    ''' <summary>
    ''' Translated base title captured in Load after the language change; BaslikTextSet appends the
    ''' current filter name to it.
    ''' </summary>
    Dim _baslik As String
    ''' <summary>
    ''' Suffix appended to "POS_PAKETLER_KOTROL" to choose the list procedure, e.g. "_YOLDA" gives
    ''' POS_PAKETLER_KOTROL_YOLDA; empty means all orders.
    ''' </summary>
    Dim _procedureEk As String = String.Empty
    ''' <summary>
    ''' Listele restores the saved grid layout only while this is False.
    ''' </summary>
    Private _gorunumUygulandi As Boolean = False
    ''' <summary>
    ''' Last courier chosen in paketciIcinSec_Click; Listele and the timer filter by it only while
    ''' _procedureEk is "_PAKETCININ".
    ''' </summary>
    Dim _tempPaketci As Long
    ''' <summary>
    ''' Fonts shared by every CustomDrawCell call instead of creating one per cell; they are
    ''' disposed in the Disposed handler.
    ''' </summary>
    Private ReadOnly _gunNoFont As New Drawing.Font("Segoe UI Semibold", 12.0!, FontStyle.Italic Or FontStyle.Bold)
    Private ReadOnly _kalin10Font As New Drawing.Font("Segoe UI Semibold", 10, FontStyle.Bold)
    Private ReadOnly _kalin9Font As New Drawing.Font("Segoe UI Semibold", 9, FontStyle.Bold)

    Private Sub Kapat_Click_1(sender As Object, e As EventArgs) Handles KAPAT.Click
        ' Setting DialogResult closes a form shown with ShowDialog; callers should ignore
        ' SecilenId and the customer fields on Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Paket_frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The form stays invisible while loading. Finally restores opacity even if a step
            ' throws, and the exception is reported so the form still appears.
            Me.Opacity = 0
            Listele()
            AltToplamlar()
            ' The language change runs before _baslik is read, so the stored base title is the
            ' translated text that BaslikTextSet then extends.
            Sabitler.Dil.Change(Me)
            _baslik = FK_PAKET_SERVIS.Text
            BaslikTextSet()
            MenuDil()
            TahsilatButonlari()
            ' Outside location-selection mode the auto-refresh timer runs and the relocate and
            ' cancel commands and their separators are hidden.
            If Sabitler.LokasyonSecimi = False Then
                YENILEYICI.Start()
                YENI_LOKASYONA_GONDER.Enabled = False
                YENI_LOKASYONA_GONDER.Visible = False
                IPTAL.Enabled = False
                IPTAL.Visible = False
                T1.Visible = False
                T2.Visible = False
            End If
            Me.Show()

            ' A courier user (PersonelTur 6) sees their own name on the assign button, since
            ' Paketci_Click then assigns orders to that user without a picker.
            If Sabitler.PersonelTur = 6 Then PAKETCI.Text = Sabitler.KullaniciAd
            CevapsizAramaYazisi()
        Catch ex As Exception
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        Finally
            ' Kept in Finally so the sale buttons are disabled for users without both permissions
            ' even when a load step failed.
            If Not Sabitler.Yetki.PaketServisSatis OrElse Sabitler.Yetki.Satis = False Then
                FK_SATIS.Enabled = False
                KT_SATIS.Enabled = False
            End If
            Me.Opacity = 100
        End Try
    End Sub

    ''' <summary>
    ''' Cash and card buttons are hidden when a cash register brand is set, or when the TAHSILAT
    ''' setting exists and is not "EVET"; a missing setting counts as allowed. Otherwise the cash
    ''' button follows the Nakit permission and, with the Tahsilat permission, one button per
    ''' BankaDt row is built into KARTLAR.
    ''' </summary>
    Private Sub TahsilatButonlari()
        If Sabitler.YazarkasaMarkasi <> 0 OrElse (Not IsNothing(ConfigurationManager.AppSettings("TAHSILAT")) AndAlso ConfigurationManager.AppSettings("TAHSILAT").ToString.Trim <> "EVET") Then
            KT_NAKIT.Visible = False
            KT_NAKIT.Enabled = False
        Else
            KT_NAKIT.Visible = Sabitler.Yetki.Nakit
            KT_NAKIT.Enabled = Sabitler.Yetki.Nakit
            If Sabitler.Yetki.Tahsilat Then
                'Tahsilat butonlarını ekler
                KARTLAR.RowStyles.Clear()
                KARTLAR.RowCount = Sabitler.BankaDt.Rows.Count
                ' Five or more banks share the height equally; fewer get fixed 75-pixel rows plus
                ' a last percent row holding an empty Label, so the buttons stay at the top. With
                ' 3 banks, rows 0–2 are 75 px and row 3 takes the rest.
                If KARTLAR.RowCount >= 5 Then
                    For rS As Integer = 1 To Sabitler.BankaDt.Rows.Count
                        KARTLAR.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                    Next
                Else
                    For rS As Integer = 1 To Sabitler.BankaDt.Rows.Count
                        KARTLAR.RowStyles.Add(New RowStyle(SizeType.Absolute, 75))
                    Next
                    KARTLAR.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                    Dim l As New Label
                    KARTLAR.Controls.Add(l, 0, Sabitler.BankaDt.Rows.Count)
                End If
                For rowIndex As Integer = 0 To Sabitler.BankaDt.Rows.Count - 1
                    Dim _kartAdi As String = Sabitler.BankaDt.Rows(rowIndex)("AD").ToString
                    ' In single-card mode the matching row is collapsed to zero height rather than
                    ' removed, so row indices still line up with BankaDt indices.
                    If Sabitler.IsTekkart AndAlso Sabitler.TextIsTekkart(_kartAdi) Then
                        KARTLAR.RowStyles(rowIndex).Height = 0
                        Continue For
                    End If
                    Dim btn As New Button
                    ' The bank ID becomes the button's Tag, which Tahsilat reads as the card id of
                    ' the payment record.
                    Dim kartId As Long = Sabitler.Clng_(Sabitler.BankaDt.Rows(rowIndex)("ID"), 0)
                    With btn
                        .FlatStyle = FlatStyle.Flat
                        .FlatAppearance.BorderSize = 0
                        .ForeColor = Color.White
                        .FlatAppearance.MouseOverBackColor = Color.Black
                        .FlatAppearance.MouseDownBackColor = Color.Black
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                        .Text = _kartAdi
                        .Tag = kartId
                        .TabStop = False
                        .Margin = New Padding(0, 0, 0, 1)
                        ' Colour follows the ID: below -1 dark blue, above 0 cornflower blue, and
                        ' 0 or -1 red.
                        If kartId < -1 Then
                            .BackColor = Color.DarkBlue
                        ElseIf kartId > 0 Then
                            .BackColor = Color.CornflowerBlue
                        Else
                            .BackColor = Color.Red
                        End If
                    End With
                    KARTLAR.Controls.Add(btn, 0, rowIndex)
                    ' All bank buttons share FisiTahsilEt with the cash button; the clicked button
                    ' is passed on, so its Text and Tag decide the payment.
                    AddHandler btn.Click, AddressOf FisiTahsilEt
                Next
            End If
            ' The cash button's Tag is the user's cash register.
            KT_NAKIT.Tag = Sabitler.KullaniciKasasi
        End If
    End Sub


    Private Sub AltToplamlar()
        ' GroupSummary is cleared first so a repeated call does not add a second group sum.
        PAKET_SERVIS_GW.GroupSummary.Clear()
        PAKET_SERVIS_GW.OptionsView.ShowFooter = True
        PAKET_SERVIS_GW.Columns("TUTAR").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
        ' TUTAR is summed both in the footer and per group, both shown with SayiFormatiToplam.
        PAKET_SERVIS_GW.GroupSummary.Add(DevExpress.Data.SummaryItemType.Sum, "TUTAR", PAKET_SERVIS_GW.Columns("TUTAR"), Sabitler.SayiFormatiToplam)
        PAKET_SERVIS_GW.Columns("TUTAR").SummaryItem.DisplayFormat = Sabitler.SayiFormatiToplam

    End Sub

    Private Sub MenuDil()
        ' Both save-layout menu items use the same translation key.
        GORUNUM_KAYDET.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET", False)
        GORUNUM_KAYDET_CEV.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET", False)
        GORUSME_YAPILDI.Text = Sabitler.Dil.Cevir("GORUSME_YAPILDI", False)
        YENI_LOKASYONA_GONDER.Text = Sabitler.Dil.Cevir("YENI_LOKASYONA_GONDER", False)
        IPTAL.Text = Sabitler.Dil.Cevir("IPTAL", False)
        YENILE.Text = Sabitler.Dil.Cevir("YENILE", False)
        FK_FIS_ICERIGI.Text = Sabitler.Dil.Cevir("FIS_ICERIGI", False)
    End Sub

    Private Sub CevapsizAramaYazisi()
        ' The text is reset from the translation before the count is appended, so repeated calls
        ' do not stack counts; with 3 calls it reads like "… (3)".
        CEVAPLANMAMIS_ARAMALAR.Text = Sabitler.Dil.Cevir(CEVAPLANMAMIS_ARAMALAR.Name.ToString, False)
        Dim sayi As Integer = Sabitler.DblLocal.GetInt("EXEC POS_CEVAPSIZ_ARAMA_SAYISI")
        If sayi > 0 Then CEVAPLANMAMIS_ARAMALAR.Text &= " (".ToString & sayi & ")".ToString
    End Sub


    ''' <summary>
    ''' Loads unanswered calls and focuses the auto-filter row on AD with its editor open, so the
    ''' user can type a name right away.
    ''' </summary>
    Private Sub ListeleCevapsiz()
        Dim ht As New Hashtable
        Me.CEVAPSIZ.DataSource = Sabitler.DblLocal.GetDataTable("POS_ARAYANLAR_CEVAPSIZ", ht)
        CEVAPSIZ_GW.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        CEVAPSIZ_GW.FocusedColumn = CEVAPSIZ_GW.Columns("AD")
        CEVAPSIZ_GW.ShowEditor()
        Sabitler.Dil.Change(Me.CEVAPSIZ)
        CEVAPLANMAMIS_ARAMALAR.Text = Sabitler.Dil.Cevir(Me.CEVAPLANMAMIS_ARAMALAR.Name, False)
        ' Here the count in the tab text is taken from the grid's rows after binding, not from the
        ' count procedure used at load.
        Dim sayi As Integer = CEVAPSIZ_GW.RowCount
        If sayi > 0 Then CEVAPLANMAMIS_ARAMALAR.Text &= " (".ToString & sayi & ")".ToString
        ' The saved layout is applied first and the id columns are hidden afterwards, so a saved
        ' layout cannot bring them back into view.
        If IO.File.Exists(Application.StartupPath & "\ARYCEV_GORUNUN.XML") Then CEVAPSIZ_GW.RestoreLayoutFromXml(Application.StartupPath & "\ARYCEV_GORUNUN.XML")
        CEVAPSIZ_GW.Columns("CARI_ADRES_ID").Visible = False
        CEVAPSIZ_GW.Columns("ID").Visible = False
        CEVAPSIZ_GW.Columns("CARI_ADRES_ID").Visible = False
        CEVAPSIZ_GW.Columns("ARAYAN_ID").Visible = False
        CEVAPSIZ.Focus()
    End Sub


    ''' <summary>
    ''' For each ticked row, sets the courier, exit time and status 4 locally, reports the order as
    ''' on the way to its delivery platform, and repeats the update on the central server when
    ''' MERKEZ_ID is non-zero. Only rows the grid currently shows are visited, so ticked rows hidden
    ''' by a filter are left alone.
    ''' </summary>
    Private Sub AtaPaketci(paketciId As Long)
        For i As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
            If IsNothing(row) Then Continue For
            If (Sabitler.CBool_(row("SECIM"), False) = False) Then Continue For
            Dim SQL As String = "UPDATE POS_GECICI SET PERSONEL =" & paketciId & ",CIKIS_TARIHI = GETDATE(),POS_PAKET_DURUMU=4 WHERE ID=" & row("ID").ToString
            Sabitler.DblLocal.SaveRow(SQL, True)
            YemekSepetiNorsatiaPaketYolda(row, paketciId)
            Dim merkezId As Long = Sabitler.Clng_(row("MERKEZ_ID"), 0)
            If merkezId <> 0 Then
                MerkezePaketciAta(merkezId, paketciId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Needs at least one ticked row. A courier user assigns to themselves; others pick from
    ''' POS_PAKETCILER or POS_GARSONLAR for the user's location, depending on a permission.
    ''' </summary>
    Private Sub Paketci_Click(sender As Object, e As EventArgs) Handles PAKETCI.Click
        Dim varmi As SeciliSatir = SeciliSatirVarmi()
        If varmi.Varmi Then
            If (Sabitler.PersonelTur = 6) Then 'paketçi ise kendine atar 
                AtaPaketci(Sabitler.Kullanici)
                Listele()
            Else
                Dim tblName As String
                If Sabitler.Yetki.PaketciSecimindeSadecePaketciler Then
                    tblName = "POS_PAKETCILER"
                Else
                    tblName = "POS_GARSONLAR"
                End If
                Using dt As DataTable = Sabitler.DblLocal.GetDataTable(tblName, New Hashtable From {{"LOKASYON", Sabitler.Lokasyon}})
                    If dt.Rows.Count > 0 Then
                        Using PerFrm As New PersonelSecimiFrm
                            PerFrm.Dt = dt
                            PerFrm.IsCenter = True
                            PerFrm.ShowDialog()
                            ' An Id of 0 means the picker was closed without a choice, so nothing
                            ' is assigned or reloaded.
                            If PerFrm.Id <> 0 Then
                                AtaPaketci(PerFrm.Id)
                                Listele()
                            End If
                        End Using
                    Else
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
                End Using
            End If
            ' Satir is the last ticked row index found before the reload; after Listele the same
            ' handle may point to a different order.
            If varmi.Varmi AndAlso varmi.Satir >= 0 Then
                If PAKET_SERVIS_GW.RowCount > 0 Then
                    PAKET_SERVIS_GW.FocusedRowHandle = varmi.Satir
                    PAKET_SERVIS_GW.FocusedColumn = PAKET_SERVIS_GW.Columns("PAKETCI_AD")
                End If
            End If
        End If
    End Sub

    Private Sub YemekSepetiNorsatiaPaketYolda(row As DataRow, teslimEdilenPaketci As Long)
        ' A Yemek Sepeti order id takes precedence over NORSATIA_PAKET, so at most one platform is
        ' notified per row.
        If Sabitler.CInt_(row("YS_ORDER_ID"), 0) <> 0 Then 'Yemek sepetinden gelen paketin statusunu yolda olarak degistir
            ' The YS_DUKKAN_INDEX value chooses which shop instance receives the status change.
            If Sabitler.YemekSepetiEntegrasyonuVarmi Then YemekSepet.Instance(Sabitler.CInt_(row("YS_DUKKAN_INDEX"), 0)).YolaCikti(Sabitler.CInt_(row("YS_ORDER_ID"), 0))
        ElseIf Sabitler.CInt_(row("NORSATIA_PAKET"), 0) <> 0 Then
            If Sabitler.NorsatiaPaketEntegrasyonuVarmi Then
                ' Only this platform receives the id of the courier who took the order.
                NorsatiaPaketSync.GetInstance.PaketStatusDegistir(Sabitler.CInt_(row("NORSATIA_PAKET"), 0), NorsatiaPaketSync.Status.Yolda, "", teslimEdilenPaketci)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the server database is not reachable; otherwise writes the same courier,
    ''' exit time and status 4 to the server row whose ID is the local MERKEZ_ID.
    ''' </summary>
    Private Sub MerkezePaketciAta(merkezId As Long, paketcim As Long)
        If Not Sabitler.DblServer.IsConnetDatabase() Then Return
        Dim SQL As String = "UPDATE POS_GECICI SET PERSONEL =" & paketcim & ",CIKIS_TARIHI = GETDATE(),POS_PAKET_DURUMU=4 WHERE ID=" & merkezId.ToString
        Sabitler.DblServer.SaveRow(SQL)
    End Sub

    ''' <summary>
    ''' Confirms with the button text, then closes every ticked, visible order with a numeric amount
    ''' as paid with the clicked card or cash register.
    ''' </summary>
    Private Sub Tahsilat(btn As Button)
        If SeciliSatirVarmi.Varmi = False Then Return
        Using frm = SorMesajciFrm
            SorMesajciFrm.MesajMetni = btn.Text & vbCrLf & Sabitler.Dil.Cevir("TAHSILATI_TAMALAMAK_ISTIYOR_MUSUNUZ", False)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Else
                Return
            End If
        End Using

        ' Rows are copied into a list first because EkranaAl can call Listele and rebind the grid,
        ' which would change the row handles mid-loop.
        Dim satirlar As New List(Of DataRow)
        For i As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            satirlar.Add(PAKET_SERVIS_GW.GetDataRow(i))
        Next
        For Each row As DataRow In satirlar
            If IsNothing(row) OrElse IsNumeric(row("TUTAR")) = False OrElse Sabitler.CBool_(row("SECIM"), False) = False Then Continue For
            ' Orders with a zero amount or a prepaid card are not collected here; they go to the
            ' POS screen instead, for the loop's row.
            If Sabitler.CDec_(row("TUTAR"), 0) = 0 OrElse Sabitler.CBool_(row("ON_ODEMELI_KART"), False) = True Then
                EkranaAl(row)
                Continue For
            End If
            ' True means the delivery platform did not accept the delivered notice. The order is
            ' then left open and not collected. A failed Norsatia status change is not checked.
            If YemekSepetiNorsatiaPaketTeslimEdildi(row) Then Continue For
            Dim toplam As New Toplamlar
            Using dl As New DataLayer
                ' The payment credits the full amount to the button's card id at rate 1 in the
                ' default currency. A row with TUTAR 150 paid by a button with Tag 3 gives KartId
                ' 3, Alacak 150, Borc 0, Indirim 0.
                Dim tahsilatKaydi = New Tahsilat With {.Id = 0, .KartId = Sabitler.Clng_(btn.Tag, 0), .Ad = btn.Text, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .DovizAdBorc = Sabitler.DovizAdId, .KurBorc = 1, .Alacak = Sabitler.CDec_(row("TUTAR"), 0), .Borc = 0, .Indirim = 0}
                toplam.SetTahsilat = tahsilatKaydi
                toplam.Tutar = Sabitler.CDec_(row("TUTAR"), 0)
                Dim SQLs As New ArrayList
                ' GetTahsilatIsSave adds the payment statements for this order id to SQLs.
                toplam.GetTahsilatIsSave(SQLs, Sabitler.Clng_(row("ID"), 0))
                ' The close statement marks the order KAPANDI = 1 with the closing time and this
                ' PC's id and is handed to the same DataLayer that saves SQLs under "FIS_KAYIT".
                dl.AddFirsrRunSql("UPDATE POS_GECICI SET  PC_ID=" & Sabitler.PcId & ", KAPANIS_TARIHI=GETDATE(), KAPANDI = 1  WHERE ID=" & row("ID").ToString)
                dl.Save(SQLs, "FIS_KAYIT", Nothing)
            End Using
        Next
        ' The list is reloaded once after all rows are handled, not per row.
        Listele()
    End Sub

    ''' <summary>
    ''' Handles the cash button directly and the generated bank buttons through AddHandler; the cash
    ''' button's Tag is the user's register.
    ''' </summary>
    Private Sub FisiTahsilEt(sender As Object, e As EventArgs) Handles KT_NAKIT.Click
        Tahsilat(TryCast(sender, Button))
    End Sub

    ''' <summary>
    ''' Sends the delivered status to the order's platform. Returns True only when the YS_ORDER_ID
    ''' integration is on and reports failure; it returns False for orders without a platform id or
    ''' when the integration is off.
    ''' </summary>
    Private Function YemekSepetiNorsatiaPaketTeslimEdildi(row As DataRow) As Boolean
        If Sabitler.CInt_(row("YS_ORDER_ID"), 0) <> 0 Then 'Yemek sepetinden gelen paketin statusunu teslim edildi olarak degistir
            If Sabitler.YemekSepetiEntegrasyonuVarmi Then
                If YemekSepet.Instance(Sabitler.CInt_(row("YS_DUKKAN_INDEX"), 0)).TeslimEdildi(Sabitler.CInt_(row("YS_ORDER_ID"), 0)) = False Then
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti TESLIM EDILDI cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Return True
                End If
            End If
        ElseIf Sabitler.CInt_(row("NORSATIA_PAKET"), 0) <> 0 Then
            If Sabitler.NorsatiaPaketEntegrasyonuVarmi Then NorsatiaPaketSync.GetInstance.PaketStatusDegistir(Sabitler.CInt_(row("NORSATIA_PAKET"), 0), NorsatiaPaketSync.Status.TeslimEdildi, "", 0)
        End If
        Return False
    End Function

    Private Sub Ekran_Click(sender As Object, e As EventArgs) Handles FK_SATIS.Click
        ' Uses the focused row; when focus is on the auto-filter row GetDataRow returns Nothing
        ' and the overload returns without action.
        EkranaAl()
    End Sub

    Private Sub EkranaAl()
        EkranaAl(PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle))
    End Sub

    ''' <summary>
    ''' Opened from the main form, shows the POS screen modally on the order as a package order with
    ''' package selection locked, then reloads. Opened from the POS screen, returns the order id
    ''' through SecilenId and closes with OK.
    ''' </summary>
    Private Sub EkranaAl(row As DataRow)
        If IsNothing(row) Then Return
        If NerdenGeldi = AnaFrm.Name Then
            Pos_ekrani.Yeni(Nothing, 0, 0, -1, "")
            Pos_ekrani.Id = Sabitler.Clng_(row("ID"), 0)
            Pos_ekrani.PosSiparisTipi = 3
            Pos_ekrani.PAKET_SERVIS_SEC.Enabled = False
            Pos_ekrani.ShowDialog()
            Listele()
        ElseIf NerdenGeldi = Pos_ekrani.Name Then
            SecilenId = Sabitler.Clng_(row("ID"), 0)
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub GW_EndGrouping(sender As Object, e As EventArgs) Handles PAKET_SERVIS_GW.EndGrouping
        ' Groups are expanded after each grouping so the orders stay visible without extra clicks.
        PAKET_SERVIS_GW.ExpandAllGroups()
    End Sub

    Private Sub GW_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles PAKET_SERVIS_GW.CustomDrawCell
        ' Day numbers are drawn larger and centred; times and amounts are bold.
        If (e.Column.FieldName = "GUN_NO" Or e.Column.FieldName = "PAKET_GUN_NO") Then
            e.Appearance.Font = _gunNoFont
            e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ElseIf e.Column.FieldName = "SAAT" Then
            e.Appearance.Font = _kalin10Font
        ElseIf e.Column.FieldName = "CIKIS_SAATI" Then
            e.Appearance.Font = _kalin10Font
        ElseIf e.Column.FieldName = "TUTAR" Then
            e.Appearance.Font = _kalin9Font
        End If
    End Sub

    Private Sub GorunumKaydet_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        ' Saved next to the program; Listele restores it on reload.
        PAKET_SERVIS_GW.SaveLayoutToXml(Application.StartupPath & "\PKT_GORUNUN.XML")
    End Sub

    ''' <summary>
    ''' Only available in location-selection mode. Puts the order back to status 1 with an empty
    ''' rejection reason and opens it on the POS screen only if that update succeeded.
    ''' </summary>
    Private Sub YeniLokasyonaGonder_Click(sender As Object, e As EventArgs) Handles YENI_LOKASYONA_GONDER.Click
        Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If IsNothing(row) Then Return
        Dim adisyonId = Sabitler.Clng_(row("ID"), 0)
        If Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=1,RED_SEBEBI='' WHERE ID=" & adisyonId.ToString, True) Then
            Pos_ekrani.Yeni(Nothing, 0, 0, -1, "")
            Pos_ekrani.Id = adisyonId
            Pos_ekrani.PosSiparisTipi = 3
            Pos_ekrani.ShowDialog()
            Listele()
        End If
    End Sub

    Private Sub Iptal_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If IsNothing(row) Then Return
        Dim adisyonId = Sabitler.Clng_(row("ID"), 0)
        ' Marks the focused order as status 6 and reloads only when the update succeeded.
        If Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=6 WHERE ID=" & adisyonId.ToString, True) Then
            Listele()
        End If
    End Sub

    Private Sub YENILE_Click(sender As Object, e As EventArgs) Handles YENILE.Click
        Listele()
    End Sub

    Private Sub FkFisIcerigi_Click(sender As Object, e As EventArgs) Handles FK_FIS_ICERIGI.Click
        Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If IsNothing(row) Then Return
        ' Printing needs a non-zero day number and a positive order id.
        If Sabitler.CInt_(row("GUN_NO"), 0) = 0 OrElse Sabitler.Clng_(row("ID"), 0) <= 0 Then Return
        Using Fast As New FastreportClas
            Fast.FisYazEskiPaket(Sabitler.Clng_(row("ID"), 0), Sabitler.CDec_(row("TUTAR"), 0), CDate(row("TARIH")), Sabitler.Lokasyon, Sabitler.Clng_(row("CARI_ID"), 0), 0, False)
        End Using
        Listele()
    End Sub
    Private Sub TabKotrol_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TAB_KONTROL.SelectedPageChanged
        ' Page 0 holds the orders and any other page the unanswered calls, each reloaded when
        ' shown.
        If TAB_KONTROL.SelectedTabPageIndex = 0 Then
            Listele()
        Else
            ListeleCevapsiz()
        End If

    End Sub

    Private Sub GorunumKaydetCevapsiz_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET_CEV.Click
        CEVAPSIZ_GW.SaveLayoutToXml(Application.StartupPath & "\ARYCEV_GORUNUN.XML")
    End Sub

    Private Sub GorusmeYapildi_Click(sender As Object, e As EventArgs) Handles GORUSME_YAPILDI.Click
        Dim row As DataRow = CEVAPSIZ_GW.GetDataRow(CEVAPSIZ_GW.FocusedRowHandle)
        If IsNothing(row) Then Return
        ' Rows without a caller id are skipped, since the update is keyed on ARAYAN_ID.
        If Sabitler.Clng_(row("ARAYAN_ID"), 0) = 0 Then Return
        Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE ID=" & row("ARAYAN_ID").ToString, True)
        ListeleCevapsiz()
    End Sub

    ''' <summary>
    ''' From the main form: a positive ID is a known customer and opens the POS screen for a new
    ''' package order for them; otherwise a non-blank phone opens the call form. In both cases this
    ''' call is marked handled and the main form's caller list is reloaded only if the call was not
    ''' already handled.
    ''' </summary>
    Private Sub KtSatis_Click(sender As Object, e As EventArgs) Handles KT_SATIS.Click
        Dim row As DataRow = CEVAPSIZ_GW.GetDataRow(CEVAPSIZ_GW.FocusedRowHandle)
        If IsNothing(row) Then Return
        If NerdenGeldi = AnaFrm.Name Then
            If Sabitler.Clng_(row("ID"), 0) > 0 Then
                SecilenId = 0
                PaketCariId = Sabitler.Clng_(row("ID"), 0)
                PaketCariAdresId = 0
                Telefon = ""
                Pos_ekrani.Yeni(Nothing, 0, 0, -1, "")
                Pos_ekrani.PakettenGelenCari = PaketCariId
                Pos_ekrani.PosSiparisTipi = 3
                Pos_ekrani.PAKET_SERVIS_SEC.Enabled = False
                Pos_ekrani.ShowDialog()
            Else
                If Not row("TELEFON").ToString.Trim = "" Then Sabitler.AramaFormunuAc(row("TELEFON").ToString, Nothing)
            End If
            Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE ID=" & row("ARAYAN_ID").ToString, True)
            ListeleCevapsiz()
            'Arayanları yeniden yükle
            If Not Sabitler.CBool_(row("DURUM"), False) Then
                AnaFrm.Arayanlari_listele()
            End If
        ElseIf NerdenGeldi = Pos_ekrani.Name Then
            SecilenId = 0
            PaketCariId = Sabitler.Clng_(row("ID"), 0)
            PaketCariAdresId = Sabitler.Clng_(row("CARI_ADRES_ID"), 0)
            Telefon = row("TELEFON").ToString.Trim
            Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE TELEFON='" & row("TELEFON").ToString.Replace("'", "''") & "'", True)
            'Arayanları yeniden yükle
            If Not Sabitler.CBool_(row("DURUM"), False) Then
                AnaFrm.Arayanlari_listele()
            End If
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub Paket_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then Close()
    End Sub

    Private Sub PaketServisFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Unbinds the order grid as the form closes.
        PAKET_SERVIS_GRD.DataSource = Nothing
    End Sub

    Private Sub PaketServisFrm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Frees the shared fonts created with the form.
        _gunNoFont.Dispose()
        _kalin10Font.Dispose()
        _kalin9Font.Dispose()
    End Sub

    Private Sub GW_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles PAKET_SERVIS_GW.RowCellStyle
        ' Negative handles are group and filter rows, which have no status value.
        If (e.RowHandle < 0) Then Return
        If (e.Column.FieldName = "POS_PAKET_DURUMU") Then
            e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            e.Appearance.Font = New Drawing.Font("Segoe UI Semibold", 12.0!, FontStyle.Bold)
            ' The status arrives as display text; "Yolda" is shown indigo and every other status
            ' crimson.
            If PAKET_SERVIS_GW.GetRowCellValue(e.RowHandle, "POS_PAKET_DURUMU").ToString = "Yolda" Then
                e.Appearance.BackColor = Color.Indigo
            Else
                e.Appearance.BackColor = Color.Crimson
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click on any column except the last-handle one flips the row's SECIM tick; a click on the
    ''' filter row finds no data row and does nothing.
    ''' </summary>
    Private Sub PAKET_SERVIS_GW_Click(sender As Object, e As EventArgs) Handles PAKET_SERVIS_GW.Click
        If PAKET_SERVIS_GW.FocusedColumn.ColumnHandle < PAKET_SERVIS_GW.Columns.Count - 1 Then
            Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
            If IsNothing(row) Then Return
            row("SECIM") = Not Sabitler.CBool_(row("SECIM"), False)
            ' UpdateCurrentRow posts the changed tick so later loops read the new value.
            PAKET_SERVIS_GW.UpdateCurrentRow()
        End If
    End Sub

    Private Sub Listele(Optional tempPaketci As Long = 0)
        Dim ht As New Hashtable
        ' In location-selection mode LOKASYON is sent as 0, otherwise the user's location.
        If Sabitler.LokasyonSecimi Then
            ht.Add("LOKASYON", 0)
        Else
            ht.Add("LOKASYON", Sabitler.Lokasyon)
        End If
        ' _tempPaketci keeps the last courier passed in. Calls without an argument, such as YENILE
        ' or the timer, reuse it.
        If tempPaketci > 0 Then _tempPaketci = tempPaketci
        ' A courier user always gets POS_PAKETLER_KOTROL_PAKETCI with their own id, whatever
        ' suffix is set. Other users get the courier filter only with "_PAKETCININ" and a
        ' remembered courier; e.g. "_BEKLEYEN" calls POS_PAKETLER_KOTROL_BEKLEYEN with only
        ' LOKASYON.
        If Sabitler.PersonelTur = 6 Then
            ht.Add("PAKETCI", Sabitler.Kullanici)
            Me.PAKET_SERVIS_GRD.DataSource = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL_PAKETCI", ht)
        ElseIf _tempPaketci > 0 AndAlso _procedureEk = "_PAKETCININ" Then
            ht.Add("PAKETCI", _tempPaketci)
            Me.PAKET_SERVIS_GRD.DataSource = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, ht)
        Else
            Me.PAKET_SERVIS_GRD.DataSource = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, ht)
        End If
        ' Focus goes to the auto-filter row on CARI_AD with the editor open, so typing filters by
        ' customer at once.
        PAKET_SERVIS_GW.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        PAKET_SERVIS_GW.FocusedColumn = PAKET_SERVIS_GW.Columns("CARI_AD")
        PAKET_SERVIS_GW.ShowEditor()
        If _gorunumUygulandi = False AndAlso IO.File.Exists(Application.StartupPath & "\PKT_GORUNUN.XML") Then
            PAKET_SERVIS_GW.RestoreLayoutFromXml(Application.StartupPath & "\PKT_GORUNUN.XML")
            ' The id columns are hidden after restoring, as the code still reads them from the
            ' data rows.
            PAKET_SERVIS_GW.Columns("ID").Visible = False
            PAKET_SERVIS_GW.Columns("CARI_ID").Visible = False
            PAKET_SERVIS_GW.Columns("PAKETCI_ID").Visible = False
            PAKET_SERVIS_GW.Columns("MERKEZ_ID").Visible = False
            PAKET_SERVIS_GW.Columns("YS_DUKKAN_INDEX").Visible = False
            PAKET_SERVIS_GW.Columns("YS_ORDER_ID").Visible = False
            PAKET_SERVIS_GW.Columns("ON_ODEMELI_KART").Visible = False
        End If
        PAKET_SERVIS_GRD.Focus()
    End Sub

    ''' <summary>
    ''' Checks for changes without rebinding every tick. The orders page counts with a procedure
    ''' matching the current list and reloads on a mismatch, so an added and a closed order in the
    ''' same interval leave the list unchanged. The calls page reloads when the count is above 0 and
    ''' differs from the grid.
    ''' </summary>
    Private Sub Yenileyici_Tick(sender As Object, e As EventArgs) Handles YENILEYICI.Tick
        Dim ht As New Hashtable
        If Me.TAB_KONTROL.SelectedTabPageIndex = 0 Then
            ' Here LOKASYON is always the user's location, also in location-selection mode, though
            ' the timer only starts outside that mode.
            ht.Add("LOKASYON", Sabitler.Lokasyon)
            Dim sayi As Long
            If Sabitler.PersonelTur = 6 Then
                ht.Add("PAKETCI", Sabitler.Kullanici)
                sayi = Sabitler.DblLocal.GetLong("POS_PAKETLER_KOTROL_SAYI_PAKETCI", ht)
            ElseIf _tempPaketci > 0 AndAlso _procedureEk = "_PAKETCININ" Then
                ht.Add("PAKETCI", _tempPaketci)
                Using dt As DataTable = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, ht)
                    sayi = dt.Rows.Count
                End Using
            ElseIf _procedureEk <> String.Empty Then
                Using dt As DataTable = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, ht)
                    sayi = dt.Rows.Count
                End Using
            Else
                sayi = Sabitler.DblLocal.GetLong("POS_PAKETLER_KOTROL_SAYI", ht)
            End If
            ' The count is compared with the rows of the bound table, so the auto-filter does not
            ' affect it, and a count of 0 clears rows that are still shown.
            Dim gosterilen As DataTable = TryCast(PAKET_SERVIS_GRD.DataSource, DataTable)
            If gosterilen Is Nothing OrElse sayi <> gosterilen.Rows.Count Then Listele()
        Else
            Dim sayi As Long = Sabitler.DblLocal.GetLong("POS_CEVAPSIZ_ARAMA_SAYISI", ht)
            If sayi > 0 AndAlso sayi <> CEVAPSIZ_GW.RowCount Then ListeleCevapsiz()
        End If
    End Sub

    ''' <summary>
    ''' Each filter button sets the suffix, updates the title and reloads; the empty suffix lists
    ''' all orders.
    ''' </summary>
    Private Sub TumuBtn_Click(sender As Object, e As EventArgs) Handles tumuBtn.Click
        _procedureEk = String.Empty
        Me.BaslikTextSet()
        Listele()
    End Sub

    Private Sub Bekleyenlerbtn_Click(sender As Object, e As EventArgs) Handles bekleyenlerbtn.Click
        _procedureEk = "_BEKLEYEN"
        Me.BaslikTextSet()
        Listele()
    End Sub

    Private Sub Kuryedebtn_Click(sender As Object, e As EventArgs) Handles kuryedebtn.Click
        _procedureEk = "_YOLDA"
        Me.BaslikTextSet()
        Listele()
    End Sub

    ''' <summary>
    ''' Lists couriers with assigned orders in the user's location; the chosen id goes to Listele,
    ''' which remembers it, and the name becomes the title.
    ''' </summary>
    Private Sub paketciIcinSec_Click(sender As Object, e As EventArgs) Handles paketciIcinSec.Click
        Dim tempPaketci As Long
        Dim tempPaketciAd As String = String.Empty
        ' The suffix is set only after a courier is chosen. If the picker is cancelled or has no
        ' couriers, the suffix, list and title stay as they were.
        Using paketciler As DataTable = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_ATANMIS_PAKETCILER", New Hashtable From {{"LOKASYON", Sabitler.Lokasyon}})
            If paketciler.Rows.Count > 0 Then
                Using PaketciFrm As New PersonelSecimiFrm
                    PaketciFrm.Dt = paketciler
                    PaketciFrm.IsCenter = True
                    PaketciFrm.ShowDialog()
                    If PaketciFrm.Id <> 0 Then
                        tempPaketci = PaketciFrm.Id
                        tempPaketciAd = PaketciFrm.Ad
                    End If
                End Using
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
        End Using
        If tempPaketci > 0 Then
            _procedureEk = "_PAKETCININ"
            BaslikTextSet(tempPaketciAd)
            Listele(tempPaketci)
        End If

    End Sub

    Private Sub TelefonlaGelenBtn_Click(sender As Object, e As EventArgs) Handles telefonlaGelenBtn.Click
        _procedureEk = "_TELEFON"
        Me.BaslikTextSet()
        Listele()
    End Sub

    Private Sub YemekSepetindenGelenBtn_Click(sender As Object, e As EventArgs) Handles yemekSepetindenGelenBtn.Click
        _procedureEk = "_YEMEKSEPETI"
        Me.BaslikTextSet()
        Listele()
    End Sub

    Private Sub EmextenGelenbtn_Click(sender As Object, e As EventArgs) Handles emextenGelenbtn.Click
        _procedureEk = "_NORSATIA"
        Me.BaslikTextSet()
        Listele()
    End Sub

    ''' <summary>
    ''' The title is the base title, " / " and the filter name. For "_PAKETCININ" the Case Else uses
    ''' the passed courier name, so calling without it there leaves the filter name empty.
    ''' </summary>
    Private Sub BaslikTextSet(Optional gelen As String = "")
        Dim gelenBaslik As String = String.Empty
        Select Case _procedureEk
            Case "" : gelenBaslik = Sabitler.Dil.Cevir("TUM_SIPARISLER", False)
            Case "_BEKLEYEN" : gelenBaslik = Sabitler.Dil.Cevir("BEKLEYEN_SIPARISLER", False)
            Case "_YOLDA" : gelenBaslik = Sabitler.Dil.Cevir("YOLDAKI_SIPARISLER", False)
            Case "_TELEFON" : gelenBaslik = Sabitler.Dil.Cevir("TELEFONLA_GELEN_SIPARISLER", False)
            Case "_YEMEKSEPETI" : gelenBaslik = Sabitler.Dil.Cevir("YEMEK_SEPETINDEN_GELEN_SIPARISLER", False)
            Case "_NORSATIA" : gelenBaslik = Sabitler.Dil.Cevir("YEMEXTEN_GELEN_SIPARISLER", False)
            Case Else : gelenBaslik = gelen
        End Select
        FK_PAKET_SERVIS.Text = _baslik & " / " & gelenBaslik
    End Sub

    ''' <summary>
    ''' Sets SECIM on every visible row; focus moves through each row and ends on the last one.
    ''' </summary>
    Private Sub Secim(value As Boolean)
        For i As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
            If IsNothing(row) Then Continue For
            row("SECIM") = value
            PAKET_SERVIS_GW.FocusedRowHandle = i
        Next
    End Sub

    Private Sub TumunusecBtn_Click(sender As Object, e As EventArgs) Handles tumunusecBtn.Click
        Secim(True)
    End Sub

    Private Sub SecimiKaldirBtn_Click(sender As Object, e As EventArgs) Handles secimiKaldirBtn.Click
        Secim(False)
    End Sub

    ''' <summary>
    ''' Varmi is True when any visible row is ticked, and Satir holds the last ticked index, which
    ''' Paketci_Click refocuses.
    ''' </summary>
    Private Function SeciliSatirVarmi() As SeciliSatir
        Dim seciliSatir As New SeciliSatir
        For i As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
            If IsNothing(row) Then Continue For
            If Sabitler.CBool_(row("SECIM"), False) Then
                seciliSatir.Varmi = True
                seciliSatir.Satir = i
            End If
        Next
        Return seciliSatir
    End Function
End Class

End Namespace
