' Lists accounts in a grid for picking one, with first-letter filter buttons, balance and
' last-collection details for the focused row, and account-statement printing. Load applies
' permissions, then Listele fills the grid and its callback SetGridView configures the view,
' restores the saved layout and refocuses the remembered account held in _sonCari. A pick either
' ends the dialog with OK, leaving Id and AdresId for the caller, or opens Pos_ekrani directly
' when AnaEkrandanGedli is True. AnaEkrandanGedli must therefore be set before the form is shown.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Ortak.Veri
Imports CallerManeger
Imports Ortak.Semboller

Public Class CariSecFrm
    ''' <summary>
    ''' Result read by the caller after DialogResult.OK: the picked row's ID, or VarsayilanCari when
    ''' BOSALT is used.
    ''' </summary>
    Public Id As Long
    ''' <summary>
    ''' Address of the picked row, set together with Id in CariyiSatisEkraninaTasi; BOSALT leaves it
    ''' unchanged.
    ''' </summary>
    Public AdresId As Long
    ''' <summary>
    ''' Account to refocus after a list reload, 0 meaning none; set from Carifrm after a new or edit
    ''' dialog, or lazily by SonCariVer.
    ''' </summary>
    Private _sonCari As Long

    ''' <summary>
    ''' Closes the on-screen keyboard process that KLAVYE_X may have started, so it does not outlive
    ''' the form.
    ''' </summary>
    Private Sub CariSec_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    ''' <summary>
    ''' Turns TopMost back on for the instance that Load switched it off for, and detaches the
    ''' grid's data before the form goes away.
    ''' </summary>
    Private Sub CariSecFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        GetInstance.TopMost(True)
        CARI_GRD.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' The button panel stays hidden while permissions are applied, and the loading text stays in
    ''' SON_TAHSILAT_X until SetGridView runs after the data arrives.
    ''' </summary>
    Private Sub CariSec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)

        BUTONLAR_PANEL.Visible = False
        Yukleliyor(True)

        ' Clearing to the default account is only offered when the form was not opened from the
        ' main screen.
        If AnaEkrandanGedli Then
            BOSALT.Enabled = False
        Else
            BOSALT.Enabled = True
        End If

        If Yetki.CariBakiye = True Then
            EXTRE.Enabled = True
            EXTREDETAY.Enabled = True
        Else
            EXTRE.Enabled = False
            EXTREDETAY.Enabled = False
        End If

        ' DIZAYN is an item of these buttons' context menus, so removing the menus takes the
        ' design command away from users without report permission.
        If Yetki.Rapor = False Then
            EXTRE.ContextMenuStrip = Nothing
            EXTREDETAY.ContextMenuStrip = Nothing
        End If

        YENI.Enabled = Yetki.YeniCari
        FK_TAHSILAT.Enabled = Yetki.CariTahsilatYapabilir

        Me.Height = ScreenH
        BUTONLAR_PANEL.Visible = True
        ' Paired with FormClosing, which sets TopMost back to True.
        GetInstance.TopMost(False)
        DIZAYN.Text = Dil.Cevir("DIZAYN", False)
        ' True lets a cached list be used on open; later reloads pass False to force a fresh
        ' query.
        Listele(True)
        HarfleriYerlestir()

        GORUNUM_KAYDET.Text = Dil.Cevir("GORUNUM_KAYDET", False)
        GORUNUM_KAYDET.Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
        YENILE.Text = Dil.Cevir("YENILE", False)
        YENILE.Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Runs after SetGridView has hidden columns and set widths, so a saved layout file takes
    ''' precedence over those settings.
    ''' </summary>
    Private Sub GorunumUygula()
        If IO.File.Exists(Application.StartupPath & "\CRK_GORUNUN.XML") Then
            CARI_GW.RestoreLayoutFromXml(Application.StartupPath & "\CRK_GORUNUN.XML")
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid layout to the same file next to the executable that GorunumUygula reads on
    ''' every load.
    ''' </summary>
    Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        CARI_GW.SaveLayoutToXml(Application.StartupPath & "\CRK_GORUNUN.XML")
    End Sub

    ''' <summary>
    ''' The stored procedure depends on PosEkranindaSadeceVarsayilanAdresler; both get the same
    ''' location, point value and default-account parameters. The result is always written back to
    ''' the cache, and getCache only decides whether a cached copy may be used.
    ''' </summary>
    Private Sub Listele(ByVal getCache As Boolean)
        Dim sql As String
        If PosEkranindaSadeceVarsayilanAdresler Then
            sql = "EXEC POS_CARI_LISTE_VARSAYILAN_ADRES @LOKASYON=" & Lokasyon & ",@PUANIN_PARASAL_KARSILIGI=" & PuaninParasalKarsiligi & ",@VC=" & VarsayilanCari
        Else
            sql = "EXEC POS_CARI_LISTE @LOKASYON=" & Lokasyon & ",@PUANIN_PARASAL_KARSILIGI=" & PuaninParasalKarsiligi & ",@VC=" & VarsayilanCari
        End If

        With DblLocal
            ' FillWithCache puts the result into CARI_GRD and then calls SetGridView, so grid
            ' setup waits for the data.
            .FillWithCache(New WorkerParameter(NesneTipi.Grid) _
                           With {
                           .Sql = sql,
                           .Nesne = CARI_GRD,
                           .Calback = Sub()
                                          SetGridView(CARI_GRD)
                                      End Sub,
                           .GetCache = getCache,
                           .SetCache = True,
                           .Duration = 5})
        End With
    End Sub

    ''' <summary>
    ''' Borrows SON_TAHSILAT_X as a loading indicator; CariBakiyesiniGoster later writes the last
    ''' collection into the same label.
    ''' </summary>
    Private Sub Yukleliyor(yukleniyor As Boolean)
        If yukleniyor Then
            SON_TAHSILAT_X.Text = Dil.Cevir("YUKLENIYOR", False)
            SON_TAHSILAT_X.TextAlign = ContentAlignment.MiddleCenter
        Else
            SON_TAHSILAT_X.Text = String.Empty
            SON_TAHSILAT_X.TextAlign = ContentAlignment.MiddleRight
        End If
    End Sub

    ''' <summary>
    ''' The result must contain ID, ADRES_ID, CARI_TUR and AD columns, or these lookups fail. The
    ''' auto-filter row is focused on AD with its editor open, so typing immediately filters by
    ''' name. Konumlan then moves focus to the remembered account, if any.
    ''' </summary>
    Private Sub SetGridView(grid As DXSample.MyGridControl)
        Dim GridView = TryCast(grid.DefaultView, GridView)
        GridView.Columns("ID").Visible = False
        GridView.Columns("ADRES_ID").Visible = False
        GridView.Columns("CARI_TUR").Visible = False
        GridView.Columns("AD").Width = 400
        Dil.Change(grid)
        GridView.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        GridView.FocusedColumn = GridView.Columns("AD")
        GridView.ShowEditor()
        Yukleliyor(False)
        GorunumUygula()
        grid.Visible = True
        Konumlan(_sonCari)
        grid.Focus()
    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_X.Click
        ' The argument string passed to the keyboard ends with this form's name; FormClosed closes
        ' the same "osk" program.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub

    ''' <summary>
    ''' Whatever Id the dialog leaves is remembered, and the list is reloaded fresh. When nothing
    ''' was saved and Id is 0, Konumlan does nothing.
    ''' </summary>
    Private Sub YENI_Click(sender As Object, e As EventArgs) Handles YENI.Click
        Using Frm As New Carifrm
            Frm.ShowDialog()
            _sonCari = Frm.Id
            Listele(False)
        End Using
    End Sub

    Private Sub DUZELET_Click(sender As Object, e As EventArgs) Handles DUZELET.Click
        Dim rowIndex = CARI_GW.FocusedRowHandle
        Dim dr = CARI_GW.GetDataRow(rowIndex)

        ' No data row is returned when no real row is focused, such as the auto-filter row, so
        ' nothing opens.
        If IsNothing(dr) Then Return
        Using Frm As New Carifrm
            Frm.Id = Clng_(dr("ID"), 0)
            Frm.ShowDialog()
            _sonCari = Frm.Id
            Listele(False)
        End Using
    End Sub

    ''' <summary>
    ''' Scans visible rows in order, comparing ID as text, and focuses the first match. For cariId
    ''' 57 the row whose ID shows "57" gets focus. Zero or negative ids, or rows hidden by a filter,
    ''' leave focus unchanged.
    ''' </summary>
    Private Sub Konumlan(ByVal cariId As Long)
        If cariId > 0 Then
            For i As Integer = 0 To CARI_GW.RowCount - 1
                If CARI_GW.GetRowCellValue(i, "ID").ToString = cariId.ToString Then
                    CARI_GW.FocusedRowHandle = i
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub BOSALT_Click(sender As Object, e As EventArgs) Handles BOSALT.Click
        Id = VarsayilanCari
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Builds a two-column grid of letter buttons from the first column of POS_CARI_LISTE_HARF. On
    ''' Error Resume Next makes any failing step be skipped rather than stop the load.
    ''' </summary>
    Private Sub HarfleriYerlestir()
        On Error Resume Next
        Dim tblHarfler = DblLocal.GetDataTableWithCache(New QueryParameter With {
                                                        .Sql = "EXEC POS_CARI_LISTE_HARF @LOKASYON=" & Lokasyon,
                                                        .GetCache = True,
                                                        .SetCache = True}).Value

        If Not IsNothing(tblHarfler) Then
            HARFLER.SuspendLayout()
            HARFLER.Visible = False
            HARFLER.Controls.Clear()
            HARFLER.ColumnStyles.Clear()
            HARFLER.RowStyles.Clear()
            HARFLER.Dock = DockStyle.Fill
            HARFLER.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

            Dim toplam = tblHarfler.Rows.Count
            Dim satirsayisi As Integer
            ' Rows are the ceiling of half the count: 7 letters give (7+1)/2 = 4 rows with one
            ' empty cell, and 6 letters give 3.
            If toplam Mod 2 = 0 Then
                satirsayisi = CInt_(toplam / 2, 0)
            Else
                satirsayisi = CInt_((toplam + 1) / 2, 0)
            End If

            HARFLER.BackColor = Color.White
            HARFLER.Dock = DockStyle.Fill
            HARFLER.Margin = New Padding(0)
            HARFLER.Padding = New Padding(0)
            HARFLER.RowCount = satirsayisi
            HARFLER.TabStop = False

            ' Equal percent styles make both columns and all rows share the panel's size evenly.
            For k As Integer = 1 To 2
                HARFLER.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
            Next

            For k As Integer = 1 To satirsayisi
                HARFLER.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
            Next

            ' Buttons are added in table order, and the panel fills them left to right, row by
            ' row.
            For i = 0 To tblHarfler.Rows.Count - 1
                Dim btn = New Button()
                With btn
                    .FlatStyle = FlatStyle.Flat
                    .FlatAppearance.BorderSize = 0
                    .ForeColor = Color.White
                    .BackColor = Color.MediumPurple
                    .Dock = DockStyle.Fill
                    .Visible = True
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                    .Text = tblHarfler.Rows(i)(0).ToString
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Margin = New Padding(0, 0, 1, 1)
                    .TabStop = False
                End With
                HARFLER.Controls.Add(btn)
                AddHandler btn.Click, AddressOf Harf_click
            Next
        End If
        ' Runs even when the query returned nothing, so the panel is always shown again.
        HARFLER.Visible = True
        HARFLER.ResumeLayout()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Replaces the whole active filter with a name-prefix filter; button "B" gives ([AD] LIKE
    ''' 'B%').
    ''' </summary>
    Private Sub Harf_click(sender As Object, e As EventArgs)
        CARI_GW.ActiveFilterString = "([AD] LIKE '" & TryCast(sender, Button).Text.ToString & "%')"
        HarflerRenk(TryCast(sender, Button))
    End Sub

    ''' <summary>
    ''' Only this method paints a button Crimson, so at most one button differs from MediumPurple.
    ''' The loop resets that one and stops, then the clicked button is highlighted.
    ''' </summary>
    Private Sub HarflerRenk(ByVal activeButton As Button)
        If HARFLER.Controls.Count Then
            For Each buton As Button In HARFLER.Controls
                If buton.BackColor <> Color.MediumPurple Then
                    buton.BackColor = Color.MediumPurple
                    Exit For
                End If
            Next
            activeButton.BackColor = Color.Crimson
        End If
    End Sub

    Private Sub CARI_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles CARI_GW.FocusedRowChanged
        CariBakiyesiniGoster()
    End Sub

    ''' <summary>
    ''' Refreshes BAKIYE, the statement buttons and the last-collection label for the focused row.
    ''' </summary>
    Private Sub CariBakiyesiniGoster()
        If Yetki.CariBakiye = True Then
            Dim CariId = Clng_(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "ID"), 0)
            ' With PersonelBakiyesiniGormez, an account for which PERSONEL_MI returns data has its
            ' balance and statements hidden.
            If Yetki.PersonelBakiyesiniGormez AndAlso DblLocal.Has("EXEC PERSONEL_MI @ID=" & CariId, True, 120, "LOCAL") Then
                BAKIYE.Text = String.Empty
                BAKIYE.BackColor = Color.White
                EXTRE.Enabled = False
                EXTREDETAY.Enabled = False
                SON_TAHSILAT_X.Text = String.Empty
            Else
                EXTRE.Enabled = True
                EXTREDETAY.Enabled = True

                ' A nonzero Long counts as True, so a focused row without an account id, such as
                ' the filter row, skips the lookups.
                If CariId Then
                    ' Accounts whose CARI_TUR is 2 cannot open statements.
                    If Clng_(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "CARI_TUR"), 0) = 2 Then
                        EXTRE.Enabled = False
                        EXTREDETAY.Enabled = False
                    Else
                        EXTRE.Enabled = True
                        EXTREDETAY.Enabled = True
                    End If

                    ' Lets pending window messages run before the database calls, so this handler
                    ' can be entered again by another focus change.
                    ' Only the first 30 characters of the name are shown in front of the balance.
                    Dim Ad = Mid(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "AD").ToString, 1, 30).Trim
                    Application.DoEvents()
                    BAKIYE.Text = String.Empty

                    Try
                        ' Uses only the first row's BAKIYE and RISK; an empty table raises an
                        ' exception here that the Catch logs, leaving BAKIYE blank.
                        Dim tblBakiye = CariRiskBakiyesi(CariId)
                        If Not IsNothing(tblBakiye) Then
                            Dim bakiye As Decimal = 0
                            bakiye += CDec_(tblBakiye.Rows(0)("BAKIYE"), 0D)
                            Dim Risk As Decimal = CDec_(tblBakiye.Rows(0)("RISK"), 0D)
                            Dim Durum As String = String.Empty
                            Dim risktext As String = Dil.Cevir("KULLANILABILIR_BAKIYE", False) & " : "
                            ' The sign picks the label and colour, and the amount is shown
                            ' unsigned: -150 shows green with the Borcu label and 150, +150 shows
                            ' crimson with Alacagi, and 0 shows white with no label.
                            If bakiye < 0 Then
                                Durum = SabitText.Borcu & " : "
                                Me.BAKIYE.BackColor = Color.MediumSeaGreen
                            ElseIf bakiye > 0 Then
                                Durum = SabitText.Alacagi & " : "
                                Me.BAKIYE.BackColor = Color.Crimson
                            Else
                                Me.BAKIYE.BackColor = Color.White
                            End If

                            If bakiye <> 0 Then
                                Me.BAKIYE.Text = Ad & "  " & risktext & FormatCurrency(Risk, YuvarlamasayisiAlt, , TriState.False) & " " & Durum & FormatCurrency(Math.Abs(bakiye), YuvarlamasayisiAlt, , TriState.False)
                            Else
                                Me.BAKIYE.Text = Ad & "  " & risktext & FormatCurrency(Risk, YuvarlamasayisiAlt, , TriState.False) & Durum
                            End If

                            ' Reuses tblBakiye for the last collection of this account; only the
                            ' first row's name, date, rounded amount and translated currency are
                            ' shown.
                            tblBakiye = DblLocal.GetDataTable("POS_SON_TAHSILAT", New Hashtable From {{"KART", CariId}}).Value
                            SON_TAHSILAT_X.Text = String.Empty
                            If Not IsNothing(tblBakiye) Then
                                If tblBakiye.Rows.Count > 0 Then
                                    SON_TAHSILAT_X.Text = Dil.Cevir("SON_TAHSILAT", False) & "   " & tblBakiye.Rows(0).Item("AD").ToString & "    " & Format(CDate(tblBakiye.Rows(0).Item("TARIH")), "dd-MM-yyyy").ToString & "   " & YuvarlaSatir(CDec_(tblBakiye.Rows(0).Item("TUTAR"), 0D)).ToString & " " & Dil.Cevir(tblBakiye.Rows(0).Item("DOVIZ_AD").ToString, False)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' Errors are only logged; the form stays usable with whatever text was
                        ' already set.
                        GetLog(GetType(CariSecFrm).ToString).WriteError(ex)
                    End Try
                End If
            End If
        Else
            BAKIYE.Text = String.Empty
        End If
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        ' sender.owner.SourceControl is the button whose context menu was opened, which decides
        ' between the summary and detailed statement in design mode.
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

    Private Sub CariHesapExtresi(ByVal detayliMi As Boolean, ByVal isDizayn As Boolean)
        Dim RaporKodu As String
        If detayliMi Then
            RaporKodu = "625341"
        Else
            RaporKodu = "625340"
        End If

        Using TarihSeciciFrm
            TarihSeciciFrm.ShowDialog()
            If TarihSeciciFrm.DialogResult = DialogResult.Abort Then Exit Sub
            Dim ds As New DataSet
            Try
                Dim dr = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)

                If Not IsNothing(dr) Then
                    If DblServer.HasConnectDatabase Then
                        If detayliMi Then
                            If TarihSeciciFrm.DialogResult = DialogResult.Cancel Then
                                ' Single quotes in the ID are doubled before it is embedded in the
                                ' quoted @Cariler value.
                                ds = DblServer.GetDatasetServer("EXEC RAP_CARI_HESAP_EKSTRESI @Detayli=1, @Cariler ='" & dr("ID").ToString.Replace("'", "''") & "'")
                            Else
                                ds = DblServer.GetDatasetServer("EXEC RAP_CARI_HESAP_EKSTRESI @BASTARIH=" & TarihCevirSaniye(CDate_(TarihSeciciFrm.Baslangic.EditValue)) & ",@BITTARIH=" & TarihCevirSaniye(CDate_(TarihSeciciFrm.Bitis.EditValue)) & ",@Detayli=1, @Cariler ='" & dr("ID").ToString.Replace("'", "''") & "'")
                            End If
                        Else
                            If TarihSeciciFrm.DialogResult = DialogResult.Cancel Then
                                ds = DblServer.GetDatasetServer("EXEC RAP_CARI_HESAP_EKSTRESI @Detayli=0, @Cariler ='" & dr("ID").ToString.Replace("'", "''") & "'")
                            Else
                                ds = DblServer.GetDatasetServer("EXEC RAP_CARI_HESAP_EKSTRESI @BASTARIH=" & TarihCevirSaniye(CDate_(TarihSeciciFrm.Baslangic.EditValue)) & ",@BITTARIH=" & TarihCevirSaniye(CDate_(TarihSeciciFrm.Bitis.EditValue)) & ",@Detayli=0, @Cariler ='" & dr("ID").ToString.Replace("'", "''") & "'")
                            End If
                        End If

                        ' The first table is renamed RaporVerisi before the dataset goes to
                        ' BelgeDizayn, which designs, previews or prints depending on isDizayn and
                        ' PosFaturaMakbuzOnizle.
                        ds.Tables(0).TableName = "RaporVerisi"
                        If isDizayn Then
                            BelgeDizayn.GetInstance.DizaynAcRaporServer(BelgeDizayn.Aksiyon.DIZAYN, RaporKodu, ds, "Pos")
                        Else
                            If PosFaturaMakbuzOnizle Then
                                BelgeDizayn.GetInstance.DizaynAcRaporServer(BelgeDizayn.Aksiyon.ONIZLEME, RaporKodu, ds, "Pos")
                            Else
                                BelgeDizayn.GetInstance.DizaynAcRaporServer(BelgeDizayn.Aksiyon.YAZDIR, RaporKodu, ds, "Pos")
                            End If

                        End If
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    End If
                End If
            Finally
                ' Runs on every path, including the early return when no row is focused.
                ds.Dispose()
            End Try
        End Using
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        CariyiSatisEkraninaTasi()
    End Sub


    Private Sub CARI_KeyDown(sender As Object, e As KeyEventArgs) Handles CARI_GW.KeyDown
        If e.KeyCode = Keys.Enter Then
            CariyiSatisEkraninaTasi()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the OK button and the Enter key. Rows with ID 0 are ignored. Otherwise the dialog
    ''' either returns OK, for the caller to read Id and AdresId, or opens the sale screen itself.
    ''' </summary>
    Private Sub CariyiSatisEkraninaTasi()
        Dim rwhdl = CARI_GW.FocusedRowHandle
        Dim dr = CARI_GW.GetDataRow(rwhdl)

        If IsNothing(dr) Then Exit Sub

        Id = Clng_(dr("ID"), 0)
        AdresId = Clng_(dr("ADRES_ID"), 0)
        Dim adresAd = dr("ADRES_AD").ToString
        If Id > 0 Then
            If AnaEkrandanGedli = False Then
                DialogResult = DialogResult.OK
            Else
                SatisEkraninaGit(adresAd)
            End If
        End If
    End Sub

    Private Sub SatisEkraninaGit(ByVal ad As String) 'Satış Frmi menüsüne geçilir
        If Id = 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        ' Pos_ekrani gets the account, address and address name, its own Id is reset to 0, and its
        ' order type is set before it is shown.
        Pos_ekrani.Yeni(Nothing, Id, AdresId, -1, ad, "")
        Pos_ekrani.PakettenGelenCari = Id
        Pos_ekrani.PakettenGelenAdres = AdresId
        Pos_ekrani.Id = 0
        Pos_ekrani.PosSiparisTipi = 2
        ' This form is closed before the sale screen is shown modally with AnaFrm as owner.
        Me.Close()

        Pos_ekrani.ShowDialog(AnaFrm)
    End Sub

    ''' <summary>
    ''' Set by the caller before showing; it decides whether BOSALT is enabled and where a picked
    ''' account goes.
    ''' </summary>
    Public AnaEkrandanGedli As Boolean = False

    ''' <summary>
    ''' Opens FinasFrm with FinansTipi 0 for the focused account, copying this button's colour and
    ''' caption, then refreshes the balance so the new collection is reflected.
    ''' </summary>
    Private Sub FK_TAHSILAT_Click(sender As Object, e As EventArgs) Handles FK_TAHSILAT.Click
        Dim dr = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
        If IsNothing(dr) Then Exit Sub
        Dim kartId = Clng_(dr("ID"), 0)
        If kartId <= 0 Then Exit Sub

        Using frm As New FinasFrm
            frm.ISLEM_TIPI.ForeColor = FK_TAHSILAT.BackColor
            frm.FinansTipi = 0
            frm.ISLEM_TIPI.Text = FK_TAHSILAT.Text
            frm.KartIdTxt.EditValue = kartId
            frm.ShowDialog()
            CariBakiyesiniGoster()
        End Using
    End Sub

    Private Sub Cari_sec_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape goes through CANCEL, so it closes with DialogResult.Cancel like the button.
        If e.KeyCode = Keys.Escape Then
            CANCEL.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Forces a fresh query, then focuses the remembered account, or the current row's account when
    ''' none is remembered.
    ''' </summary>
    Private Sub YENILE_Click(sender As Object, e As EventArgs) Handles YENILE.Click
        Listele(False)
        Konumlan(SonCariVer)
    End Sub

    Private Sub FK_YENILE_Click(sender As Object, e As EventArgs) Handles FK_YENILE.Click
        Listele(False)
        Konumlan(SonCariVer)
    End Sub

    ''' <summary>
    ''' When no account is remembered, the focused row's ID is stored in _sonCari, so later reloads
    ''' through SetGridView also return to it; it stays until YENI or DUZELET replaces it.
    ''' </summary>
    Private Function SonCariVer() As Long
        If _sonCari = 0 Then
            Dim dr = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
            If Not IsNothing(dr) Then
                _sonCari = Clng_(dr("ID"), 0)
            End If
        End If
        Return _sonCari
    End Function
End Class
