Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList.Columns
Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Runtime.InteropServices

''' <summary>
''' Customer picker dialog. Its result goes back through the public Id and AdresId fields together
''' with DialogResult, unless AnaEkrandanGedli is set, in which case the chosen customer is handed
''' straight to the sales screen. Grid data is filled through Listele, and SetGridView finishes the
''' setup once the data arrives.
''' </summary>
Partial Public Class CariSecFrm

    ''' <summary>
    ''' Output fields. CariyiSatisEkraninaTasi sets both, and BOSALT_Click sets Id.
    ''' FK_TAHSILAT_Click also overwrites Id with the focused customer without closing the form, so
    ''' Id can change before the dialog returns.
    ''' </summary>
    Public Id, AdresId As Int64

    ''' <summary>
    ''' Customer id to focus again after a reload. It is set from Carifrm.Id after an add or edit,
    ''' and by SonCariVer only while it is still 0. Once it is non-zero, only an add or edit changes
    ''' it.
    ''' </summary>
    Private _sonCari As Int64

    ''' <summary>
    ''' When True, BOSALT is disabled and OK/Enter opens the sales screen instead of returning
    ''' DialogResult.OK to the caller.
    ''' </summary>
    Public AnaEkrandanGedli As Boolean = False

    Private Sub CariSec_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every exit path (Cancel, OK, Boşalt or the sales-screen hand-off), so the osk
        ' program is closed however the form ends.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub CariSecFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Reverses the TopMost(False) call made in Load. Clearing DataSource detaches the grid
        ' from its table before the form goes away.
        CallerManeger.GetInstance.TopMost(True)
        CARI_GRD.DataSource = Nothing
    End Sub


    ''' <summary>
    ''' The order matters. Buttons stay hidden while permissions are applied, and the loading text
    ''' is shown. Listele then starts the fill whose callback, SetGridView, reveals the grid, which
    ''' the designer leaves invisible. The letter buttons are built afterwards.
    ''' </summary>
    Private Sub CariSec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        BUTONLAR_PANEL.Visible = False
        Yukleliyor(True)
        If AnaEkrandanGedli Then
            BOSALT.Enabled = False
        Else
            BOSALT.Enabled = True
        End If
        ' This is only the starting state. CariBakiyesiniGoster re-enables or disables both
        ' statement buttons on every focused-row change.
        If Sabitler.Yetki.CariBakiye Then
            EXTRE.Enabled = True
            EXTREDETAY.Enabled = True
        Else
            EXTRE.Enabled = False
            EXTREDETAY.Enabled = False

        End If
        ' Without report permission, the right-click DIZAYN menu is removed from the two statement
        ' buttons. FK_YENILE keeps it, but DIZAYN_Click matches neither button name for it, so
        ' nothing happens there.
        If Not Sabitler.Yetki.Rapor Then
            EXTRE.ContextMenuStrip = Nothing
            EXTREDETAY.ContextMenuStrip = Nothing
        End If
        YENI.Enabled = Sabitler.Yetki.YeniCari
        DUZELET.Enabled = Sabitler.Yetki.YeniCari
        FK_TAHSILAT.Enabled = Sabitler.Yetki.CariTahsilatYapabilir
        Me.Height = Sabitler.ScreenH
        BUTONLAR_PANEL.Visible = True
        CallerManeger.GetInstance.TopMost(False)
        DIZAYN.Text = Sabitler.Dil.Cevir("DIZAYN", False)
        Listele(True)
        HarfleriYerlestir()
        GORUNUM_KAYDET.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET", False)
        GORUNUM_KAYDET.Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
        YENILE.Text = Sabitler.Dil.Cevir("YENILE", False)
        YENILE.Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Called from SetGridView after the column setup, so a saved layout file overrides the hidden
    ''' columns and the AD width set there.
    ''' </summary>
    Private Sub GorunumUygula()
        If IO.File.Exists(Application.StartupPath & "\CRK_GORUNUN.XML") Then
            CARI_GW.RestoreLayoutFromXml(Application.StartupPath & "\CRK_GORUNUN.XML")
        End If
    End Sub

    ''' <summary>
    ''' Writes the same file that GorunumUygula reads. It sits under the application folder, so
    ''' every user of this install shares one layout.
    ''' </summary>
    Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        'Grid görünüm kayıt ve okuma -> sağ tuş menü
        CARI_GW.SaveLayoutToXml(Application.StartupPath & "\CRK_GORUNUN.XML")
    End Sub

    ''' <summary>
    ''' Chooses the default-address-only procedure or the full list procedure based on a setting.
    ''' Location, point value and default customer are concatenated into the SQL text. Passing
    ''' getCache False, as after an add, edit or refresh, skips any cached result. SetCache stores
    ''' the new one, and SetGridView runs as the completion callback.
    ''' </summary>
    Private Sub Listele(getCache As Boolean)
        Dim sql As String
        If Sabitler.PosEkranindaSadeceVarsayilanAdresler Then
            sql = "EXEC POS_CARI_LISTE_VARSAYILAN_ADRES @LOKASYON=" & Sabitler.Lokasyon & ",@PUANIN_PARASAL_KARSILIGI=" & Sabitler.PuaninParasalKarsiligi & ",@VC=" & Sabitler.VarsayilanCari
        Else
            sql = "EXEC POS_CARI_LISTE @LOKASYON=" & Sabitler.Lokasyon & ",@PUANIN_PARASAL_KARSILIGI=" & Sabitler.PuaninParasalKarsiligi & ",@VC=" & Sabitler.VarsayilanCari
        End If
        Sabitler.DblLocal.FillWithCache(New WorkerParameter(NesneTipi.Grid) With {.Sql = sql,
                                              .Nesne = CARI_GRD,
                                              .Calback = New System.Action(Sub() SetGridView(CARI_GRD)),
                                              .GetCache = getCache,
                                              .SetCache = True,
                                              .Duration = 5})
    End Sub

    ''' <summary>
    ''' SON_TAHSILAT_X doubles as the loading indicator, centred while loading. It is cleared and
    ''' right-aligned again before it is used for the last-collection line.
    ''' </summary>
    Private Sub Yukleliyor(yukleniyor As Boolean)
        If yukleniyor Then
            SON_TAHSILAT_X.Text = Sabitler.Dil.Cevir("YUKLENIYOR", False)
            SON_TAHSILAT_X.TextAlign = ContentAlignment.MiddleCenter
        Else
            SON_TAHSILAT_X.Text = String.Empty
            SON_TAHSILAT_X.TextAlign = ContentAlignment.MiddleRight
        End If
    End Sub

    ''' <summary>
    ''' Expects the result to contain ID, ADRES_ID, CARI_TUR and AD columns. Focus goes to the
    ''' auto-filter cell of AD with its editor open, so typing filters by name straight away.
    ''' Konumlan then moves focus to the remembered customer if that customer is in the visible
    ''' rows.
    ''' </summary>
    Private Sub SetGridView(grid As DXSample.MyGridControl)
        Dim gw As GridView = TryCast(grid.DefaultView, GridView)
        gw.Columns.Item("ID").Visible = False
        gw.Columns.Item("ADRES_ID").Visible = False
        gw.Columns.Item("CARI_TUR").Visible = False
        gw.Columns.Item("AD").Width = 400
        Sabitler.Dil.Change(grid)
        gw.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        gw.FocusedColumn = gw.Columns.Item("AD")
        gw.ShowEditor()
        Yukleliyor(False)
        GorunumUygula()
        grid.Visible = True
        Konumlan(_sonCari)
        grid.Focus()
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it. Escape reaches this through PerformClick.
    ''' </summary>
    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_X.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub

    ''' <summary>
    ''' Carifrm.Id is read after the dialog closes whatever its result. If it is 0, Konumlan later
    ''' does nothing. Listele(False) bypasses the cache so a newly added customer appears, and
    ''' SetGridView focuses it.
    ''' </summary>
    Private Sub YENI_Click(sender As Object, e As EventArgs) Handles YENI.Click
        Using form As New Carifrm
            form.ShowDialog()
            _sonCari = form.Id
            Listele(False)
        End Using
    End Sub

    ''' <summary>
    ''' Nothing happens when no data row is focused, for example while the auto-filter row has
    ''' focus. The edited customer becomes the one focused after the reload.
    ''' </summary>
    Private Sub DUZELET_Click(sender As Object, e As EventArgs) Handles DUZELET.Click
        Dim row As Integer = CARI_GW.FocusedRowHandle
        Dim drow As DataRow = CARI_GW.GetDataRow(row)
        If IsNothing(drow) Then Exit Sub
        Using form As New Carifrm
            form.Id = Sabitler.Clng_(drow.Item("ID"), 0)
            form.ShowDialog()
            _sonCari = form.Id
            Listele(False)
        End Using
    End Sub

    ''' <summary>
    ''' A linear scan over the view's current rows, which are the filtered ones, comparing ids as
    ''' strings. If the customer is filtered out or absent, focus is left unchanged. Ids of 0 or
    ''' below are ignored.
    ''' </summary>
    Private Sub Konumlan(cariId As Long)
        If cariId > 0 Then
            For r As Integer = 0 To CARI_GW.RowCount - 1
                If CARI_GW.GetRowCellValue(r, "ID").ToString = cariId.ToString Then
                    CARI_GW.FocusedRowHandle = r
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the configured default customer rather than a grid row.
    ''' </summary>
    Private Sub BOSALT_Click(sender As Object, e As EventArgs) Handles BOSALT.Click
        Id = Sabitler.VarsayilanCari
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' On Error Resume Next means a failing step is skipped and the following ones still run. Rows
    ''' = ceil(count/2), which fills two equal columns. For 7 letters, (7+1)/2 gives 4 rows. The
    ''' first branch is taken when recCount is even. Buttons added without a cell position flow
    ''' left to right, then top to bottom.
    ''' </summary>
    Private Sub HarfleriYerlestir()
        On Error Resume Next
        Dim cachedResult As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTableWithCache(New QueryParameter With {.Sql = "EXEC POS_CARI_LISTE_HARF @LOKASYON=" & Sabitler.Lokasyon, .GetCache = True, .SetCache = True})
        Dim dtHars As DataTable = cachedResult.Value
        If IsNothing(dtHars) Then Exit Sub
        HARFLER.SuspendLayout()
        HARFLER.Visible = False
        HARFLER.Controls.Clear()
        HARFLER.ColumnStyles.Clear()
        HARFLER.RowStyles.Clear()
        HARFLER.Dock = DockStyle.Fill
        HARFLER.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        Dim recCount As Integer = dtHars.Rows.Count
        Dim RowsCount As Integer
        If recCount Mod 2 = 0 Then
            RowsCount = Sabitler.CInt_(recCount / 2, 0)
        Else
            RowsCount = Sabitler.CInt_((recCount + 1) / 2, 0)
        End If
        HARFLER.BackColor = Color.White
        HARFLER.Dock = DockStyle.Fill
        HARFLER.Margin = New Padding(0)
        HARFLER.Padding = New Padding(0)
        HARFLER.RowCount = RowsCount
        HARFLER.TabStop = False
        For col As Integer = 1 To 2
            HARFLER.ColumnStyles.Add(New ColumnStyle() With {.SizeType = SizeType.Percent, .Width = 100})
        Next
        For row As Integer = 1 To RowsCount
            HARFLER.RowStyles.Add(New RowStyle() With {.SizeType = SizeType.Percent, .Height = 100})
        Next
        For s As Integer = 0 To dtHars.Rows.Count - 1
            Dim btn As New Button
            With btn
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .BackColor = Color.MediumPurple
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New Font("Arial", 12, FontStyle.Bold)
                ' The button caption is the first column of each row returned by
                ' POS_CARI_LISTE_HARF. Harf_click uses that caption as the filter prefix.
                .Text = dtHars.Rows(s).Item(0).ToString
                .TextAlign = ContentAlignment.MiddleCenter
                .Margin = New Padding(0, 0, 1, 1)
                .TabStop = False
            End With
            HARFLER.Controls.Add(btn)
            AddHandler btn.Click, AddressOf Harf_click
        Next
        HARFLER.Visible = True
        HARFLER.ResumeLayout()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Replaces the view's whole active filter with a prefix match on AD. Button "M" gives ([AD]
    ''' LIKE 'M%').
    ''' </summary>
    Private Sub Harf_click(sender As Object, e As EventArgs)
        CARI_GW.ActiveFilterString = "([AD] LIKE '" & (TryCast(sender, Button)).Text & "%')"
        HarflerRenk(TryCast(sender, Button))
    End Sub

    ''' <summary>
    ''' At most one button is ever crimson, so resetting the first non-purple one found is enough
    ''' before the clicked button is highlighted.
    ''' </summary>
    Private Sub HarflerRenk(activeButton As Button)
        If HARFLER.Controls.Count = 0 Then Exit Sub
        For Each btn As Button In HARFLER.Controls
            If btn.BackColor <> Color.MediumPurple Then
                btn.BackColor = Color.MediumPurple
                Exit For
            End If
        Next
        activeButton.BackColor = Color.Crimson
    End Sub

    ''' <summary>
    ''' Every focus change, including moving with the arrow keys, triggers the balance and
    ''' last-collection lookups.
    ''' </summary>
    Private Sub CARI_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles CARI_GW.FocusedRowChanged
        CariBakiyesiniGoster()
    End Sub

    ''' <summary>
    ''' Needs the balance permission. If staff balances are hidden and the customer is personnel,
    ''' the labels are blanked and the statement buttons disabled. When cariId is 0 (no data row),
    ''' the previous text stays. CARI_TUR 2 disables the statements, and DoEvents lets the UI
    ''' repaint before the database calls.
    ''' </summary>
    Private Sub CariBakiyesiniGoster()
        If Sabitler.Yetki.CariBakiye Then
            Dim cariId As Long = Sabitler.Clng_(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "ID"), 0)
            If Sabitler.Yetki.PersonelBakiyesiniGormez Then
                If Sabitler.DblLocal.Has("EXEC PERSONEL_MI @ID=" & cariId, True, 120, "LOCAL") Then
                    BAKIYE.Text = String.Empty
                    BAKIYE.BackColor = Color.White
                    EXTRE.Enabled = False
                    EXTREDETAY.Enabled = False
                    SON_TAHSILAT_X.Text = String.Empty
                    Exit Sub
                End If
            End If
            EXTRE.Enabled = True
            EXTREDETAY.Enabled = True
            If cariId = 0 Then Exit Sub
            If Sabitler.Clng_(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "CARI_TUR"), 0) = 2 Then
                EXTRE.Enabled = False
                EXTREDETAY.Enabled = False
            Else
                EXTRE.Enabled = True
                EXTREDETAY.Enabled = True
            End If
            ' Only the first 30 characters of the name are shown, trimmed, to keep the label
            ' short.
            Dim CariAdi As String = Mid(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "AD").ToString(), 1, 30).Trim
            Application.DoEvents()
            BAKIYE.Text = String.Empty
            SON_TAHSILAT_X.Text = String.Empty
            Try
                Dim dt As DataTable = Sabitler.CariRiskBakiyesi(cariId)
                If Not IsNothing(dt) Then
                    Dim b As Decimal = 0
                    b += Sabitler.CDec_(dt.Rows(0)("BAKIYE"), 0)
                    Dim r As Decimal = Sabitler.CDec_(dt.Rows(0)("RISK"), 0)
                    Dim carihareketibakiyesi As String = String.Empty
                    Dim kullanilabilirbakiyestring As String = Sabitler.Dil.Cevir("KULLANILABILIR_BAKIYE", False) & " : "
                    ' The sign picks the label and colour. Below 0 uses Borcu on green, above 0
                    ' uses Alacagi on crimson, and 0 shows white with no label. Example: b = -150
                    ' and r = 500 gives name, available-credit text : 500 and Borcu : 150, with
                    ' the amount shown as an absolute value.
                    If b < 0 Then
                        carihareketibakiyesi = Sabitler.SabitText.Borcu & " : "
                        BAKIYE.BackColor = System.Drawing.Color.MediumSeaGreen
                    ElseIf b > 0 Then
                        carihareketibakiyesi = Sabitler.SabitText.Alacagi & " : "
                        BAKIYE.BackColor = System.Drawing.Color.Crimson
                    Else
                        BAKIYE.BackColor = System.Drawing.Color.White
                    End If
                    If b <> 0 Then
                        ' The FormatCurrency arguments are decimal places from YuvarlamasayisiAlt,
                        ' no parentheses for negatives, and defaults for the leading digit and
                        ' grouping. A negative risk value therefore shows a minus sign.
                        BAKIYE.Text = CariAdi & "  " & kullanilabilirbakiyestring & FormatCurrency(r, Sabitler.YuvarlamasayisiAlt, TriState.UseDefault, TriState.False, TriState.UseDefault) & " " & carihareketibakiyesi & FormatCurrency(Math.Abs(b), Sabitler.YuvarlamasayisiAlt, TriState.UseDefault, TriState.False, TriState.UseDefault)
                    Else
                        BAKIYE.Text = CariAdi & "  " & kullanilabilirbakiyestring & FormatCurrency(r, Sabitler.YuvarlamasayisiAlt, TriState.UseDefault, TriState.False, TriState.UseDefault) & carihareketibakiyesi
                    End If
                    ' Reads only the first row of POS_SON_TAHSILAT for this customer. It shows
                    ' name, date as dd-MM-yyyy, rounded amount and the translated currency name.
                    ' This label is only filled when the risk query returned a row.
                    Dim dts As DataTable = Sabitler.DblLocal.GetDataTable("POS_SON_TAHSILAT", New Hashtable From {{"KART", cariId}}).Value
                    If Not IsNothing(dts) Then
                        If dts.Rows.Count > 0 Then
                            SON_TAHSILAT_X.Text = Sabitler.Dil.Cevir("SON_TAHSILAT", False) & "   " & dts.Rows(0).Item("AD").ToString() & "    " & Format(CDate(dts.Rows(0).Item("TARIH")), "dd-MM-yyyy") & "   " & Sabitler.YuvarlaSatir(Sabitler.CDec_(dts.Rows(0).Item("TUTAR"), 0)).ToString() & " " & Sabitler.Dil.Cevir(dts.Rows(0).Item("DOVIZ_AD").ToString(), False)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Errors are only logged. The labels may keep whatever was written before the
                ' failure.
                Sabitler.GetLog(GetType(CariSecFrm).ToString()).WriteError(ex)
            End Try
        Else
            BAKIYE.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' The late-bound sender's owner menu reports which button it was opened on. DIZAYN_XX is
    ''' shared by EXTRE, EXTREDETAY and FK_YENILE.
    ''' </summary>
    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        If sender.owner.SourceControl.name.ToString = "EXTRE" Then
            CariHesapExtresi(False, True)
        ElseIf sender.owner.SourceControl.name.ToString = "EXTREDETAY" Then
            CariHesapExtresi(True, True)
        End If
    End Sub

    Private Sub EXTRE_Click(sender As Object, e As EventArgs) Handles EXTRE.Click
        CariHesapExtresi(False, False)
    End Sub

    Private Sub EXTREDETAY_Click(sender As Object, e As EventArgs) Handles EXTREDETAY.Click
        CariHesapExtresi(True, False)
    End Sub

    ''' <summary>
    ''' The two literal codes select which report design BelgeDizayn uses for plain or detailed
    ''' statements. The date dialog's result decides the query. Abort stops, Cancel runs the
    ''' procedure without a date range, and any other result passes the start and end dates
    ''' converted by TarihCevirSaniye.
    ''' </summary>
    Private Sub CariHesapExtresi(detayliMi As Boolean, isDizayn As Boolean)
        Dim GeriCevrimAdi As String
        If (detayliMi = True) Then GeriCevrimAdi = "625341"
        If (detayliMi = False) Then GeriCevrimAdi = "625340"

        ' Uses the default instance of TarihSeciciFrm. The Using block disposes it, including on
        ' the Abort exit.
        Using TarihSeciciFrm
            TarihSeciciFrm.ShowDialog()
            If TarihSeciciFrm.DialogResult = Windows.Forms.DialogResult.Abort Then Exit Sub
            Dim ds As New DataSet
            Try
                Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
                If Not IsNothing(drow) Then
                    ' Statements are read from the central server, not the local database. Without
                    ' a connection, only a message is shown.
                    If Sabitler.DblServer.HasConnectDatabase Then

                        If detayliMi Then
                            If TarihSeciciFrm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                                ds = Sabitler.DblServer.GetDatasetServer("EXEC RAP_CARI_HESAP_EKSTRESI @Detayli=1, @Cariler ='" & drow.Item("ID").ToString & "'")
                            Else
                                ds = Sabitler.DblServer.GetDatasetServer("EXEC RAP_CARI_HESAP_EKSTRESI @BASTARIH=" & Sabitler.TarihCevirSaniye(Sabitler.CDate_(TarihSeciciFrm.Baslangic.EditValue)) & ",@BITTARIH=" & Sabitler.TarihCevirSaniye(Sabitler.CDate_(TarihSeciciFrm.Bitis.EditValue)) & ",@Detayli=1, @Cariler ='" & drow.Item("ID").ToString & "'")
                            End If
                        Else
                            If TarihSeciciFrm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                                ds = Sabitler.DblServer.GetDatasetServer("EXEC RAP_CARI_HESAP_EKSTRESI @Detayli=0, @Cariler ='" & drow.Item("ID").ToString & "'")
                            Else
                                ds = Sabitler.DblServer.GetDatasetServer("EXEC RAP_CARI_HESAP_EKSTRESI @BASTARIH=" & Sabitler.TarihCevirSaniye(Sabitler.CDate_(TarihSeciciFrm.Baslangic.EditValue)) & ",@BITTARIH=" & Sabitler.TarihCevirSaniye(Sabitler.CDate_(TarihSeciciFrm.Bitis.EditValue)) & ",@Detayli=0, @Cariler ='" & drow.Item("ID").ToString & "'")
                            End If
                        End If
                        ' The report design expects its data table under this name.
                        ds.Tables(0).TableName = "RaporVerisi"
                        ' Right-click DIZAYN opens the designer. Otherwise a setting chooses
                        ' between preview and direct printing.
                        If isDizayn Then
                            BelgeDizayn.GetInstance.DizaynAcRaporServer(BelgeDizayn.Aksiyon.DIZAYN, GeriCevrimAdi, ds, "Pos") '//!!DISAYN BUTONU ILE RAPORLAR DIZAYNA GONDERILIYOR, ONIZLEYIP YAZDIRILABILIR YA YA DA YAZDIRMADAN DIREKT DEGISTIRILIR.
                        ElseIf Sabitler.PosFaturaMakbuzOnizle Then
                            BelgeDizayn.GetInstance.DizaynAcRaporServer(BelgeDizayn.Aksiyon.ONIZLEME, GeriCevrimAdi, ds, "Pos")
                        Else
                            BelgeDizayn.GetInstance.DizaynAcRaporServer(BelgeDizayn.Aksiyon.YAZDIR, GeriCevrimAdi, ds, "Pos") '//!!EKSTRE BUTONU YADA EKSTRE DETAYLI BUTONUYA BIRLIKTE YAZDIR BUTONUNA BASILARAK DIZAYN EKRINI GECILMEDEN DOGRUDAN ONIZLEME YADA YAZDIRMAYA BASLANILIR. BURAYA GELINDIGINDE KAYIT EKLEMEK YADA DEGISTIRMEK MUMKUN DEGILDIR.
                        End If
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End If
                End If
            Finally
                ds.Dispose()
            End Try
        End Using
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        CariyiSatisEkraninaTasi()
    End Sub

    ''' <summary>
    ''' Enter on the auto-filter row focuses no data row, so nothing is selected until a real row
    ''' has focus.
    ''' </summary>
    Private Sub CARI_KeyDown(sender As Object, e As KeyEventArgs) Handles CARI_GW.KeyDown
        If e.KeyCode = Keys.Enter Then CariyiSatisEkraninaTasi()
    End Sub

    ''' <summary>
    ''' Rows with Id 0 are ignored. In normal mode, setting DialogResult closes the picker and the
    ''' caller reads Id and AdresId. When opened from the main screen, the address name goes to the
    ''' sales screen instead.
    ''' </summary>
    Private Sub CariyiSatisEkraninaTasi()
        Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
        If Not IsNothing(drow) Then
            Id = Sabitler.Clng_(drow.Item("ID"), 0)
            AdresId = Sabitler.Clng_(drow.Item("ADRES_ID"), 0)
            Dim ad As String = drow.Item("ADRES_AD").ToString()
            If Id > 0 Then
                If Not AnaEkrandanGedli Then
                    DialogResult = DialogResult.OK
                Else
                    SatisEkraninaGit(ad)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For an Int64, the comparison with Nothing means Id &lt;&gt; 0, which the caller has already
    ''' ensured. The sales screen's default instance is reset for this customer and address. The
    ''' picker closes before the sales screen is shown modally over AnaFrm.
    ''' </summary>
    Private Sub SatisEkraninaGit(ad As String)
        If Id <> Nothing Then
            Pos_ekrani.Yeni(Nothing, Id, AdresId, -1, ad, "", False)
            Pos_ekrani.PakettenGelenCari = Id
            Pos_ekrani.PakettenGelenAdres = AdresId
            Pos_ekrani.Id = 0
            Pos_ekrani.PosSiparisTipi = 2
            Close()
            Pos_ekrani.ShowDialog(AnaFrm)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The payment dialog takes its header colour and caption from this button, FinansTipi 0 and
    ''' the customer as its account. The balance is reloaded after it closes so the new payment
    ''' shows.
    ''' </summary>
    Private Sub FK_TAHSILAT_Click(sender As Object, e As System.EventArgs) Handles FK_TAHSILAT.Click
        Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
        If Not IsNothing(drow) Then
            Dim kartId As Long = Sabitler.Clng_(drow.Item("ID"), 0)
            If kartId > 0 Then
                Using form As New FinasFrm
                    form.ISLEM_TIPI.ForeColor = FK_TAHSILAT.BackColor
                    form.FinansTipi = 0 'Tahsilat
                    form.ISLEM_TIPI.Text = FK_TAHSILAT.Text
                    form.KartIdTxt.EditValue = kartId
                    form.ShowDialog()
                    CariBakiyesiniGoster()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works from any focused control because the designer sets KeyPreview on the form.
    ''' </summary>
    Private Sub Cari_sec_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then CANCEL.PerformClick()

    End Sub

    ''' <summary>
    ''' The context-menu refresh and the side button do the same thing: reload bypassing the cache,
    ''' then focus the remembered or current customer.
    ''' </summary>
    Private Sub YENILE_Click(sender As Object, e As EventArgs) Handles YENILE.Click
        Listele(False)
        Konumlan(SonCariVer())
    End Sub

    Private Sub FK_YENILE_Click(sender As Object, e As EventArgs) Handles FK_YENILE.Click
        Listele(False)
        Konumlan(SonCariVer())
    End Sub

    ''' <summary>
    ''' Remembers the focused customer only when nothing is stored yet. Example: after editing
    ''' customer 42 the user focuses 7 and refreshes, and focus returns to 42, not 7.
    ''' </summary>
    Private Function SonCariVer() As Long
        If _sonCari = 0 Then
            Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
            If Not IsNothing(drow) Then
                _sonCari = Sabitler.Clng_(drow.Item("ID"), 0)
            End If
        End If
        Return _sonCari
    End Function

End Class
