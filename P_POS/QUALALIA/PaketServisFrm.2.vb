Imports P_POS
Imports System.Runtime.Caching
Imports QUALALIA.CashRegister
Imports QUALALIA.CashRegister.CashRegister
Imports QUALALIA.DeviceManager
Imports QUALALIA.TableManager
Namespace Global.QUALALIA
Partial Public Class PaketServisFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Defaults to the name of the main form's instance in My.Forms; it is public so that callers
    ''' can overwrite it.
    ''' </summary>
    Public NerdenGeldi As String = My.Forms.AnaFrm.Name

    Public YenimiAcildi As Boolean = True

    ''' <summary>
    ''' Prefix for the header text. When it is not empty, BaslikTextSet shows it before the current
    ''' list title, separated by " / ".
    ''' </summary>
    Private _baslik As String

    ''' <summary>
    ''' Suffix added to the POS_PAKETLER_KOTROL procedure name, and the key that chooses the header
    ''' title. "_RED" stops the rejection sound from playing, and "_PAKETCININ" lets the timer
    ''' reload a single courier's list.
    ''' </summary>
    Private _procedureEk As String = String.Empty

    Friend WithEvents FK_PAKET_SERVIS As MyBaslik
    Friend WithEvents FK_FIS_ICERIGI As ToolStripMenuItem
    Friend WithEvents FK_FIS_ICERIGI_TT As ToolStripSeparator
    Friend WithEvents RedEdilenSayisi As Label
    Friend WithEvents ZAMAN As DevExpress.XtraEditors.LabelControl
    Friend WithEvents KASAYA_NAKIT_YAZDIR_TIRE As ToolStripSeparator
    Friend WithEvents KASAYA_NAKIT_YAZDIR As ToolStripMenuItem

    ''' <summary>
    ''' Counts the grid rows whose RED_SEBEBI value is not empty. For example, 3 rejected rows show
    ''' "3" on the label and play red.wav, unless the rejected list itself is the one on screen.
    ''' </summary>
    Private Sub RedEdilenler()
        Try
            Dim red As Integer = 0
            If PAKET_SERVIS_GW.RowCount > 0 Then

                For i = 0 To PAKET_SERVIS_GW.RowCount - 1
                    Dim dr As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
                    ' GetDataRow can return Nothing for a handle that is not a data row, so such
                    ' rows are skipped and not counted.
                    If IsNothing(dr) Then Continue For
                    If Not IsNothing(dr("RED_SEBEBI")) Then
                        If dr("RED_SEBEBI").ToString().ExNotEmpty() Then
                            red += 1
                        End If
                    End If
                Next
            End If

            If red > 0 Then
                RedEdilenSayisi.Text = red.ToString()
                RedEdilenSayisi.Visible = True
                ' Skips the alert while the rejected list is open, so looking at rejections does
                ' not keep sounding the alarm.
                If _procedureEk <> "_RED" Then
                    SesVerEnt.GetInstance.SesVer("red.wav")
                End If
            Else
                RedEdilenSayisi.Text = ""
                RedEdilenSayisi.Visible = False
            End If

        Catch ex As Exception
            Sabitler.GetLog("PaketServisFrm / RedEdilenler").WriteError(ex)
        End Try

        ' Runs even when counting failed, so the label change is painted straight away.
        Application.DoEvents()
    End Sub

    Private Sub RedEdilenSayisi_Click(sender As Object, e As EventArgs) Handles RedEdilenSayisi.Click
        ' Switches to the list of orders rejected by branches. The sound check in RedEdilenler
        ' reads this same value.
        _procedureEk = "_RED"
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    Private Sub SetDateTimeValue()
        ZAMAN.Text = "<size=9>" & DateTime.Now.ToShortDateString & "</size><br><size=16>" & DateTime.Now.ToShortTimeString & "</size>"
    End Sub

    ''' <summary>
    ''' Timer handler. It refreshes the clock, then compares a server-side count with the number of
    ''' grid rows and reloads only when they differ. This avoids rebuilding the grid on every tick.
    ''' </summary>
    Private Sub Yenileyici_Tick(sender As Object, e As EventArgs) Handles YENILEYICI.Tick

        SetDateTimeValue()

        ' Sets the interval on every tick. After the 2-minute wait that labelLokasyon_Click sets,
        ' the next wait goes back to 25 seconds.
        YENILEYICI.Interval = 25000


        Dim paras As New Hashtable
        paras.Add("VC", Sabitler.VarsayilanCari)
        Dim sayi As Long

        If TAB_KONTROL.SelectedTabPageIndex = 0 Then
            paras.Add("LOKASYON", Sabitler.Lokasyon)
            ' Staff type 6 counts only the orders assigned to the logged-in user, and the VC
            ' parameter is sent with it.
            If Sabitler.PersonelTur = 6 Then
                paras.Add("PAKETCI", Sabitler.Kullanici)
                sayi = Sabitler.DblLocal.GetLong("POS_PAKETLER_KOTROL_SAYI_PAKETCI", paras)
            ElseIf _tempPaketci > 0 AndAlso _procedureEk = "_PAKETCININ" Then
                paras.Add("PAKETCI", _tempPaketci)
                ' In the courier view the grid is loaded directly, and sayi stays 0. So in this
                ' branch Listele runs only when MerkeziPaketYolda returns True. As in Listele,
                ' TUTAR is dropped before binding when the user may not see amounts.
                Dim paketler = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, paras).Value
                If Sabitler.Yetki.MasadaTutarGozuksun = False Then paketler.Columns.Remove(paketler.Columns("TUTAR"))
                PAKET_SERVIS_GRD.DataSource = paketler
            Else
                If paras.Contains("VC") Then
                    paras.Remove("VC")
                End If
                ' The general count procedure is called with LOKASYON only, because VC has been
                ' removed.
                sayi = Sabitler.DblLocal.GetLong("POS_PAKETLER_KOTROL_SAYI", paras)
            End If
            ' AndAlso binds tighter than OrElse, so this reads as: central orders on the way, or
            ' (count > 0 and count ≠ rows). MerkeziPaketYolda is called first on every tick, and
            ' its database updates happen each time. Example: a count of 7 with 6 rows reloads; a
            ' count of 0 reloads only if the first call returns True.
            If MerkeziPaketYolda() OrElse sayi > 0 AndAlso Not sayi = PAKET_SERVIS_GW.RowCount Then
                Call Listele(0, False)
            End If
        Else
            ' Any tab other than the first shows unanswered calls, and it follows the same rule:
            ' reload when the count differs from the row count.
            Dim lCepsizAramaSayisi As Long = Sabitler.DblLocal.GetLong("POS_CEVAPSIZ_ARAMA_SAYISI")
            If lCepsizAramaSayisi > 0 AndAlso Not lCepsizAramaSayisi = PAKET_SERVIS_GW.RowCount Then
                ListeleCevapsiz()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False unless both the central delivery system and location selection are enabled.
    ''' For each row returned for this location, it resets YEMEK_SEPETI_STATUS_DEGISTI to 0 in
    ''' POS_GECICI, so the same change is not reported again.
    ''' </summary>
    Private Function MerkeziPaketYolda() As Boolean
        If Not Sabitler.MerkeziPaketSistemi Then Return False
        If Not Sabitler.LokasyonSecimi Then Return False

        Using dtx As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC MERKEZI_PAKETTE_YOLDA_OLANLAR @LOKASYON=" & Sabitler.Lokasyon)
            If dtx.NotNothing Then
                For Each dr As DataRow In dtx.Value.Rows
                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET YEMEK_SEPETI_STATUS_DEGISTI = 0 WHERE ID=" & dr("ID").ToString, True)
                Next
                ' NotNothing holds only when at least one row came back, so True means rows were
                ' returned. A True here makes the timer reload the list.
                Return True
            End If
        End Using
        Return False
    End Function

    Private Sub TumuBtn_Click(sender As Object, e As EventArgs) Handles tumuBtn.Click
        _procedureEk = String.Empty
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    Private Sub Bekleyenlerbtn_Click(sender As Object, e As EventArgs) Handles bekleyenlerbtn.Click
        _procedureEk = "_BEKLEYEN"
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    Private Sub Kuryedebtn_Click(sender As Object, e As EventArgs) Handles kuryedebtn.Click
        _procedureEk = "_YOLDA"
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    ''' <summary>
    ''' For each row whose bill is already printed, asks the mobile POS devices in turn to check the
    ''' online payment for that order. It stops at the first device that returns True.
    ''' </summary>
    Private Sub OnlineTahsilatlariKapat()
        If Sabitler.MobilPosList.ExEmptyList Then Exit Sub
        If PAKET_SERVIS_GW.RowCount <= 0 Then Exit Sub

        Try
            WaitingMessage.BekleyiciMessageSetCaption(Sabitler.Dil.Cevir("KASA_KOTROL_EDILIYOR", False))
            WaitingMessage.BekleyiciMessageOpen("...")
            Application.DoEvents()

            For i = 0 To PAKET_SERVIS_GW.RowCount - 1

                Dim drw As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
                If IsNothing(drw) Then Continue For

                Dim adisyonYazildi As Boolean = Sabitler.CBool_(drw("ADISYON_YAZILDI"), False)

                If Not adisyonYazildi Then Continue For

                Dim id = Sabitler.Clng_(drw("ID"), 0)

                If id > 0 Then
                    For Each mobilPos As IMobilPos In Sabitler.MobilPosList
                        ' The first device that reports handling the order ends the search for
                        ' that row.
                        If mobilPos.TahsilatKotrolOnline(id) Then Exit For
                    Next
                End If
            Next
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Sub

    ''' <summary>
    ''' Courier view. The user picks a courier and the list shows that courier's orders. If a
    ''' positive amount is entered with the collection box checked, the collection dialog opens over
    ''' the loaded rows, and the list is loaded again afterwards.
    ''' </summary>
    Private Sub paketciIcinSec_Click(sender As Object, e As EventArgs) Handles paketciIcinSec.Click
        _procedureEk = "_PAKETCININ"
        Dim lPaketciId As Long
        Dim sPaketciAdisyon As String = String.Empty
        Dim chekPaketciTahsilatı As Boolean
        Dim paketciTutari As Decimal
        Dim paketciCollaction = DataDapper.GetList(Of PosPersonelSecim)("EXEC POS_PAKETLER_ATANMIS_PAKETCILER @LOKASYON=" & Sabitler.Lokasyon)
        If Not IsNothing(paketciCollaction) AndAlso paketciCollaction.Count > 0 Then
            Using fs As New PersonelSecimiFrm(paketciCollaction, True)
                fs.IsCenter = True
                fs.ShowDialog()
                If fs.Id <> 0 Then
                    lPaketciId = fs.Id
                    sPaketciAdisyon = fs.Ad
                    chekPaketciTahsilatı = fs.tahsilatIcinSec.Checked
                    paketciTutari = fs.Tutar
                Else
                    ' Closing the picker without a choice leaves the view unchanged, but
                    ' _procedureEk has already been set to "_PAKETCININ".
                    Exit Sub
                End If
            End Using
        Else
            ' With no assigned couriers an error is shown, and execution continues: it lists with
            ' courier id 0 under an empty title.
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If

        ' "_PAKETCININ" falls to Case Else in BaslikTextSet, so the courier name picked above
        ' becomes the title.
        Call BaslikTextSet(sPaketciAdisyon)
        Call Listele(lPaketciId, False)

        ' Lets the grid finish binding before its DataSource is read as the table for collection.
        Application.DoEvents()
        If paketciTutari > 0 AndAlso chekPaketciTahsilatı Then
            Dim dtv As DataTable = PAKET_SERVIS_GRD.DataSource
            If YazarKasaUtil.Marka.IsKasa Then
                ' On register brands, collection is refused if any listed order has a false
                ' KASA_LOG. The dialog opens only when every row has a register receipt.
                If dtv.AsEnumerable().Any(Function(row) Not row.Field(Of Boolean)("KASA_LOG")) Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Yazarkasa fişi kesilmemiş belgeler var . İşleme devam edemezsiniz .", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Exit Sub
                End If
            End If
            Using PaketPersonelTahasilati As New PaketPersonelTahasilati(paketciTutari, dtv, lPaketciId)
                PaketPersonelTahasilati.paketciAdi.Text = sPaketciAdisyon
                PaketPersonelTahasilati.ShowDialog()
            End Using
        End If

        ' Reloads so that the collection changes made in the dialog show in the grid.
        Call Listele(lPaketciId, False)


    End Sub

    Private Sub TelefonlaGelenBtn_Click(sender As Object, e As EventArgs) Handles telefonlaGelenBtn.Click
        _procedureEk = "_TELEFON"
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    Private Sub YemekSepetindenGelenBtn_Click(sender As Object, e As EventArgs) Handles yemekSepetindenGelenBtn.Click
        _procedureEk = "_YEMEKSEPETI"
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    Private Sub EmextenGelenbtn_Click(sender As Object, e As EventArgs) Handles emextenGelenbtn.Click
        _procedureEk = "_NORSATIA"
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    ''' <summary>
    ''' The optional text is used only when _procedureEk is not one of the known suffixes, as in the
    ''' courier view.
    ''' </summary>
    Private Sub BaslikTextSet(Optional ByVal gelen As String = "")

        Dim bslk As String
        Select Case _procedureEk
            Case ""
                bslk = Sabitler.Dil.Cevir("TUM_SIPARISLER", False)
            Case "_BEKLEYEN"
                bslk = Sabitler.Dil.Cevir("BEKLEYEN_SIPARISLER", False)
            Case "_YOLDA"
                bslk = Sabitler.Dil.Cevir("YOLDAKI_SIPARISLER", False)
            Case "_TELEFON"
                bslk = Sabitler.Dil.Cevir("TELEFONLA_GELEN_SIPARISLER", False)
            Case "_YEMEKSEPETI"
                bslk = Sabitler.Dil.Cevir("YEMEK_SEPETINDEN_GELEN_SIPARISLER", False)
            Case "_NORSATIA"
                bslk = Sabitler.Dil.Cevir("YEMEXTEN_GELEN_SIPARISLER", False)
            Case "_TRENDYOL"
                bslk = Sabitler.Dil.Cevir("TREDYOLDAN_GELEN_SIPARISLER", False)
            Case "_MIGROS"
                bslk = Sabitler.Dil.Cevir("MIGROS_GELEN_SIPARISLER", False)
            Case "_RED"
                bslk = Sabitler.Dil.Cevir("SUBELERDEN_REDDILENLER", False)
            Case Else
                bslk = gelen
        End Select

        ' Example: with _baslik "Branch A" and the pending view, the header reads "Branch A / "
        ' followed by the translated pending title.
        FK_PAKET_SERVIS.Text = If(_baslik.ExNotEmpty, _baslik & " / ", "") & bslk


    End Sub

    ''' <summary>
    ''' Sets the SECIM flag on every data row. Moving the focus on each row leaves the focus on the
    ''' last row.
    ''' </summary>
    Private Sub Secim(ByVal value As Boolean)

        For i = 0 To PAKET_SERVIS_GW.RowCount - 1

            Dim drw As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
            If IsNothing(drw) Then Continue For

            drw("SECIM") = value
            PAKET_SERVIS_GW.FocusedRowHandle = i
        Next
    End Sub

    Private Sub TumunusecBtn_Click(sender As Object, e As EventArgs) Handles tumunusecBtn.Click
        Call Secim(True)
    End Sub

    Private Sub SecimiKaldirBtn_Click(sender As Object, e As EventArgs) Handles secimiKaldirBtn.Click
        Call Secim(False)
    End Sub

    ''' <summary>
    ''' Returns the index of the first row with SECIM set, or an empty SeciliSatir when no row is
    ''' selected.
    ''' </summary>
    Private Function SeciliSatirVarmi() As SeciliSatir

        For i = 0 To PAKET_SERVIS_GW.RowCount - 1

            Dim drw As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
            If IsNothing(drw) Then Continue For

            If Sabitler.CBool_(drw("SECIM"), False) Then Return New SeciliSatir With {.Varmi = True, .Satir = i}
        Next

        Return New SeciliSatir

    End Function

    Private Sub FK_YENILE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FK_YENILE.Click

        _yenileEvent()


    End Sub

    Public Sub New()

        ' Bu çağrı tasarımcı için gereklidir.

        InitializeComponent()

        ' InitializeComponent() çağrısından sonra ilk girişi ekleyin.

    End Sub

    Public Sub Dumy()

    End Sub

    Private Sub labelLokasyon_Click(sender As Object, e As EventArgs) Handles labelLokasyon.Click
        ' Lists with the second flag set and sets the timer to 2 minutes, but only until the next
        ' tick sets it back to 25 seconds.
        Listele(0, True)
        YENILEYICI.Interval = 120000 '2 dakika
    End Sub

    Private Sub GridView_CalcRowHeight(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowHeightEventArgs) Handles PAKET_SERVIS_GW.CalcRowHeight
        'GridControl too large rows work-around
        If (PAKET_SERVIS_GW.IsFilterRow(e.RowHandle)) Then
            ' Keeps the filter row from growing taller than 35 pixels, while other rows keep their
            ' calculated height.
            If e.RowHeight > 35 Then
                e.RowHeight = 35
            End If
        End If
    End Sub

    Private Sub TrendyoldanGelen_Click(sender As Object, e As EventArgs) Handles TrendyoldanGelen.Click
        _procedureEk = "_TRENDYOL"
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    Private Sub migrosGelenBtn_Click(sender As Object, e As EventArgs) Handles migrosGelenBtn.Click
        _procedureEk = "_MIGROS"
        Call BaslikTextSet()
        Call Listele(0, False)
    End Sub

    ''' <summary>
    ''' ID of the focused row. It is 0 when nothing is focused or the focused handle has no data
    ''' row, and callers treat 0 as "no order".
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
        ' Nothing happens when no order is focused.
        If id = 0 Then Return
        GenericCashRegister.GetInstance.PirintCash(id)
        ' Reloads after sending so that the row's register state is refreshed.
        Call Listele(0, False)
    End Sub

    Private Sub SAG_MENU_Paint(sender As Object, e As PaintEventArgs) Handles SAG_MENU.Paint
        Dim is_visible As Boolean
        ' The cash-receipt item shows only for a generic register brand, and only when
        ' ENT_ONLINE_MI returns a row for the focused order. The item and its separator are hidden
        ' together.
        is_visible = YazarKasaUtil.Marka.IsGeneric AndAlso Sabitler.DblLocal.Has("EXEC ENT_ONLINE_MI @ID=" & Me._getActiveRowId, True, 120, "LOCAL")
        KASAYA_NAKIT_YAZDIR.Visible = is_visible
        KASAYA_NAKIT_YAZDIR_TIRE.Visible = is_visible

        ' The receipt-content item and its separator show only when the grid has a TUTAR column.
        If PAKET_SERVIS_GW.Columns.Contains(PAKET_SERVIS_GW.Columns("TUTAR")) Then
            FK_FIS_ICERIGI.Visible = True
            FK_FIS_ICERIGI_TT.Visible = True
        Else
            FK_FIS_ICERIGI.Visible = False
            FK_FIS_ICERIGI_TT.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Looks up the order's open mobile POS record. If one exists, it is removed from every
    ''' registered device in turn, with each removal awaited before the next.
    ''' </summary>
    Private Async Function MobilKasalardanFisiSil(id As Long) As Task
        If id = 0 Then Exit Function
        If Sabitler.MobilPosList.ExEmptyList Then Exit Function

        Dim mbd = DataDapper.GetValue(Of MobilIdDto)("EXEC POS_PELNOVAN_OR_SYBENO_ACIK @ID=" & CStr(id), True)
        If Not mbd.Has Then Exit Function

        For Each mobilPos As IMobilPos In Sabitler.MobilPosList
            Await mobilPos.Remove(mbd)
        Next
    End Function


    Private Async Sub SECILENLERE_ADISYON_YAZDIR_Click(sender As Object, e As EventArgs) Handles SECILENLERE_ADISYON_YAZDIR.Click


        ' Requires printer "1" and at least one row; otherwise nothing is printed.
        If Not Sabitler.HasYazici("1") OrElse PAKET_SERVIS_GW.RowCount <= 0 Then Exit Sub

        Try
            WaitingMessage.BekleyiciMessageSetCaption(Sabitler.Dil.Cevir("ADISYON_YAZDIRILIYOR", False))
            WaitingMessage.BekleyiciMessageOpen("...")
            Application.DoEvents()

            ' Rows are handled one at a time because each awaits its mobile POS cleanup before its
            ' bill is printed.
            For i = 0 To PAKET_SERVIS_GW.RowCount - 1

                Dim drw As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
                If IsNothing(drw) Then Continue For
                If Not Sabitler.CBool_(drw("SECIM"), False) Then Continue For

                Dim id = Sabitler.Clng_(drw("ID"), 0)
                If id > 0 Then
                    ' A bill printed earlier has its old receipt removed from the mobile devices
                    ' first, so the reprint does not leave two open receipts.
                    If Sabitler.CBool_(drw("ADISYON_YAZILDI"), False) Then
                        Await MobilKasalardanFisiSil(id)
                    End If
                    ' The recalculation object is created before printing and is kept alive until
                    ' it has been sent to the mobile POS. It is disposed when the Using block
                    ' ends.
                    Using kc As New YenidenHesapla(id, False)
                        Sabitler.PrintFastReport.AdisyonYaz(id, 0, False, True, False, 0, 0)
                        MobilKasaManage.Instance.MobilPosaGonder(kc)
                    End Using
                End If

            Next
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try

        ' Reloads after the wait message has closed, so that the bill-printed flags are refreshed.
        Call Listele(0, False)

    End Sub

End Class
End Namespace
