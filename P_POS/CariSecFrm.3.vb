''' <summary>
''' Shows the accounts returned by a local stored procedure in a grid and lets the user pick one.
''' The picked ID and address ID go back to the caller through the public fields, with DialogResult
''' OK. Load applies translations, sizes the form, enables buttons by permission flags and calls
''' Listele, which fills the grid and puts the cursor in the auto-filter row. Each change of focused
''' row fills the balance and last-collection labels. New, edit and refresh actions reload the grid
''' and then re-focus an account through sonCari and Konumlan, while the statement buttons fetch
''' server data and pass it to BelgeDizayn.
''' </summary>
Public Class CariSecFrm
    ''' <summary>
    ''' Account ID handed back to the caller. OK and Enter set it, BOSALT sets it to VarsayilanCari,
    ''' and FK_TAHSILAT also overwrites it without closing the form.
    ''' </summary>
    Public Id As Long
    ''' <summary>
    ''' Address ID of the chosen row. Only OK and Enter set it, so BOSALT leaves whatever value it
    ''' already held.
    ''' </summary>
    Public AdresId As Long
    ''' <summary>
    ''' ID returned by the last Carifrm dialog, or the focused row's ID cached by SonCariVer. Once
    ''' it is non-zero, SonCariVer keeps returning it.
    ''' </summary>
    Private sonCari As Long
    Private Sub CariSec_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ProgramKapat("osk")
    End Sub

    Private Sub CariSecFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Detaches the data table from the grid while the form is closing, before FormClosed runs
        ' ProgramKapat.
        CARI_GRD.DataSource = Nothing
    End Sub
    Private Sub CariSec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        DIZAYN.Text = Dil.Cevir("DIZAYN", False)
        ' The form covers the screen from AcilanFormLeft to the right edge of Pos_ekrani and takes
        ' the full ScreenH height.
        Me.Location = New Point(AcilanFormLeft, 0)
        Me.Width = Pos_ekrani.Width - AcilanFormLeft
        Me.Height = ScreenH
        YENI.Enabled = Yetki.YeniCari
        FK_TAHSILAT.Enabled = Yetki.CariTahsilat
        HARFLERI_YERLESTIR()
        ' Setting the row heights to zero collapses the balance row and the statement button rows
        ' rather than leaving empty gaps when the user lacks CariBakiye.
        If Yetki.CariBakiye Then
            LISTE_PANEL.RowStyles(1).Height = 30
            BUTONLAR_PANEL.RowStyles(7).Height = 60
            BUTONLAR_PANEL.RowStyles(8).Height = 60
            EXTRE.Visible = True
            EXTREDETAY.Visible = True
        Else
            LISTE_PANEL.RowStyles(1).Height = 0
            BUTONLAR_PANEL.RowStyles(7).Height = 0
            BUTONLAR_PANEL.RowStyles(8).Height = 0
            EXTRE.Visible = False
            EXTREDETAY.Visible = False
        End If

        ' Without Rapor permission, both statement buttons lose their context menus, so the DIZAYN
        ' entry that opens the report designer cannot be reached from them.
        If Yetki.Rapor = False Then
            EXTRE.ContextMenuStrip = Nothing
            EXTREDETAY.ContextMenuStrip = Nothing
        End If
        Listele()
        ' The layout is restored after Listele, so a layout saved by GORUNUM_KAYDET overrides the
        ' column settings Listele makes here. Later calls to Listele apply Listele's own settings
        ' again.
        If IO.File.Exists(Windows.Forms.Application.StartupPath + "\CRK_GORUNUN.XML") Then CARI_GW.RestoreLayoutFromXml(Windows.Forms.Application.StartupPath + "\CRK_GORUNUN.XML")

        GORUNUM_KAYDET.Text = Dil.Cevir("GORUNUM_KAYDET", False)
        GORUNUM_KAYDET.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        YENILE.Text = Dil.Cevir("YENILE", False)
        YENILE.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)

    End Sub


    Private Sub Listele()
        Dim query As String
        ' Both stored procedures receive the same Lokasyon and PuaninParasalKarsiligi arguments;
        ' PosEkranindaSadeceVarsayilanAdresler picks which one runs.
        If PosEkranindaSadeceVarsayilanAdresler Then
            query = "EXEC POS_CARI_LISTE_VARSAYILAN_ADRES @LOKASYON=" & CStr(Lokasyon) & ",@PUANIN_PARASAL_KARSILIGI=" & CStr(PuaninParasalKarsiligi)
        Else
            query = "EXEC POS_CARI_LISTE @LOKASYON=" & CStr(Lokasyon) & ",@PUANIN_PARASAL_KARSILIGI=" & CStr(PuaninParasalKarsiligi)
        End If

        CARI_GRD.DataSource = DblLocal.GetDataTable(query)
        ' ID, ADRES_ID and CARI_TUR are only hidden, not removed, because OK, Konumlan and
        ' CariBakiyesiniGoster still read them from each row.
        CARI_GW.Columns("ID").Visible = False
        CARI_GW.Columns("ADRES_ID").Visible = False
        CARI_GW.Columns("CARI_TUR").Visible = False
        CARI_GW.Columns("AD").Width = 400
        Dil.Change(CARI_GRD)
        ' Focusing the AD cell of the auto-filter row and opening its editor lets typing filter by
        ' name at once. While the filter row has focus, GetDataRow returns Nothing, so OK and
        ' Enter do nothing until a real row is chosen.
        CARI_GW.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        CARI_GW.FocusedColumn = CARI_GW.Columns("AD")
        CARI_GW.ShowEditor()
        CARI_GRD.Focus()

    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_X.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        ' Id and AdresId are overwritten before the check, so a row whose ID is zero or less
        ' changes both fields but leaves the form open.
        Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
        If IsNothing(drow) Then Exit Sub
        Me.Id = Clng_(drow.Item("ID"), 0)
        Me.AdresId = Clng_(drow.Item("ADRES_ID"), 0)
        If Me.Id > 0 Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub YENI_Click(sender As Object, e As EventArgs) Handles YENI.Click

        ' The offline check reads the colour of AnaFrm's connection indicator and applies only
        ' when EszamanlamaVarmi is set.
        If EszamanlamaVarmi AndAlso AnaFrm.SERVER_BAGALNTI_VARMI.BackColor = Color.Red Then
            Msg.Mesajiver(Mesajci.MesajTuru.Gul, "OFLINE_CARI_ACAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If
        Using f As New Carifrm
            f.ShowDialog()
            ' f.Id is read however Carifrm was closed. A zero leaves the grid focus where Listele
            ' put it and resets sonCari, so SonCariVer falls back to the focused row later.
            sonCari = f.Id
            If EszamanlamaVarmi Then
                ' The LISTEYIYENILE question's answer is not used: both branches reload the list
                ' and re-focus the account the same way.
                SorSoru("LISTEYIYENILE", "Dikkat", "", False, False, False)
                Listele()
                Konumlan(sonCari)
            Else
                Listele()
                Konumlan(sonCari)
            End If
        End Using
    End Sub

    Private Sub DUZELET_Click(sender As Object, e As EventArgs) Handles DUZELET.Click
        Dim focusedRowHandle As Integer = CARI_GW.FocusedRowHandle
        Dim drow As DataRow = CARI_GW.GetDataRow(focusedRowHandle)
        If IsNothing(drow) Then Exit Sub
        ' Unlike YENI, editing checks for a focused data row before the offline check, so an empty
        ' selection exits without a message.
        If EszamanlamaVarmi AndAlso AnaFrm.SERVER_BAGALNTI_VARMI.BackColor = Color.Red Then
            Msg.Mesajiver(Mesajci.MesajTuru.Gul, "OFLINE_CARI_ACAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If
        Using f As New Carifrm
            f.Id = Clng_(drow.Item("ID"), 0)
            f.ShowDialog()
            sonCari = f.Id
            If EszamanlamaVarmi Then
                SorSoru("LISTEYIYENILE", "Dikkat", "", False, False, False)

                Listele()
                Konumlan(sonCari)
            Else
                Listele()
                Konumlan(sonCari)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Compares IDs as strings, so the numeric type the database returns does not matter. The scan
    ''' covers only rows that pass the current filter. Example: for cariId 42 with visible IDs 17
    ''' and 42, handle 1 gets focus. If the ID is filtered out or missing, focus stays where it was.
    ''' </summary>
    Private Sub Konumlan(cariId As Long)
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
        ' Returns the default account with OK and does not touch AdresId.
        Id = VarsayilanCari
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub Harf_click(sender As Object, e As EventArgs)
        ' Filters to names starting with the clicked button's text, replacing any earlier filter.
        ' For example, a button labelled K gives ([AD] LIKE 'K%'). No Handles clause is attached,
        ' so the handler must be wired up elsewhere.
        CARI_GW.ActiveFilterString = "([AD] LIKE '" & (TryCast(sender, System.Windows.Forms.Button).Text).ToString & "%')"
    End Sub

    Private Sub CARI_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles CARI_GW.FocusedRowChanged
        ' Runs on every focus change, including those caused by Listele and Konumlan.
        CariBakiyesiniGoster()
    End Sub
    Private Sub CariBakiyesiniGoster()
        If Yetki.CariBakiye Then
            Dim cariID As Long = Clng_(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "ID"), 0)
            ' An ID of zero exits before the labels are cleared, so the previous account's balance
            ' text stays visible.
            If cariID = 0 Then Exit Sub
            Dim cariTuru As Long = Clng_(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "CARI_TUR"), 0)
            ' Accounts whose CARI_TUR is 2 cannot open statements.
            If cariTuru = 2 Then
                EXTRE.Enabled = False
                EXTREDETAY.Enabled = False
            Else
                EXTRE.Enabled = True
                EXTREDETAY.Enabled = True
            End If

            ' Lets pending UI messages, such as the button state changes above, be processed
            ' before the database calls.
            Application.DoEvents()
            ' Takes at most the first 30 characters of the name; shorter names come through whole.
            Dim CariHucreAdi As String = Mid(CARI_GW.GetRowCellValue(CARI_GW.FocusedRowHandle, "AD").ToString, 1, 30).Trim()
            BAKIYE.Text = ""
            SON_TAHSILAT_X.Text = ""
            Try
                ' Only the first row of the result is used. An empty table throws on Rows(0), the
                ' Catch logs it, and the labels stay empty.
                Dim dListe As DataTable = DblLocal.GetDataTable("POS_CARI_RISK_BAKIYESI", New Hashtable From {{"CARI", cariID}})
                If Not IsNothing(dListe) Then

                    Dim bakiye As Decimal = 0
                    bakiye += Cdec_(dListe.Rows(0).Item("BAKIYE"), 0)
                    Dim risk As Decimal = Cdec_(dListe.Rows(0).Item("RISK"), 0)
                    Dim NotOrVbperyeri As String = String.Empty
                    Dim RiskNotOrvb As String = Dil.Cevir("KULLANILABILIR_BAKIYE", False) & " : "
                    ' A negative balance is shown as Borcu on green, a positive one as Alacagi on
                    ' crimson, and zero on white with no label. For example, -150 shows Borcu :
                    ' 150, formatted to YuvarlamasayisiAlt decimals.
                    If bakiye < 0 Then
                        NotOrVbperyeri = SabitText.Borcu & " : "
                        Me.BAKIYE.BackColor = Color.MediumSeaGreen
                    ElseIf bakiye > 0 Then
                        NotOrVbperyeri = SabitText.Alacagi & " : "
                        Me.BAKIYE.BackColor = Color.Crimson
                    Else
                        Me.BAKIYE.BackColor = Color.White
                    End If

                    If Not bakiye = 0 Then
                        Me.BAKIYE.Text = CariHucreAdi & "  ".ToString & RiskNotOrvb & FormatCurrency(risk, YuvarlamasayisiAlt, , TriState.False, TriState.UseDefault) & " ".ToString & NotOrVbperyeri.ToString & FormatCurrency(Math.Abs(bakiye), YuvarlamasayisiAlt, , TriState.False, TriState. _
                        UseDefault)
                    Else
                        ' With a zero balance, NotOrVbperyeri is empty, so the text ends right
                        ' after the risk amount.
                        Me.BAKIYE.Text = CariHucreAdi & "  ".ToString & RiskNotOrvb & FormatCurrency(risk, YuvarlamasayisiAlt, , TriState.False, TriState.UseDefault) & NotOrVbperyeri
                    End If
                    ' Only the newest row of the last collection is shown: its name, the date as
                    ' dd-MM-yyyy, the amount rounded by YuvarlaSatir, and the translated currency
                    ' name.
                    dListe = DblLocal.GetDataTable("POS_SON_TAHSILAT", New Hashtable From {{"KART", cariID}})
                    SON_TAHSILAT_X.Text = ""
                    If Not IsNothing(dListe) AndAlso dListe.Rows.Count > 0 Then
                        SON_TAHSILAT_X.Text = Dil.Cevir("SON_TAHSILAT", False) & "   ".ToString & dListe.Rows(0).Item("AD").ToString & "    ".ToString() & Format(CDate(dListe.Rows(0).Item("TARIH")), "dd-MM-yyyy").ToString & "   ".ToString & YuvarlaSatir(Cdec_(dListe.Rows(0).Item("TUTAR"), 0)).ToString & " ".ToString & Dil.Cevir(dListe.Rows(0).Item("DOVIZ_AD").ToString(), False)
                    End If

                End If

            Catch ex As Exception
                GetLog(GetType(CariSecFrm).ToString).WriteError(ex)
            End Try

        End If
    End Sub


    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click

        ' DIZAYN is a context menu item. The button the menu was opened on decides between the
        ' detailed and summary statement; the late-bound owner.SourceControl lookup relies on
        ' Option Strict Off.
        If sender.owner.SourceControl.name.ToString = "EXTRE" Then
            CariHesapExtresi(False, True)
        ElseIf sender.owner.SourceControl.name.ToString = "EXTREDETAY" Then
            CariHesapExtresi(True, True)
        End If

    End Sub
    Private Sub EXTRE_Click(sender As Object, e As EventArgs) Handles EXTRE.Click
        CariHesapExtresi(False)
    End Sub
    Private Sub EXTREDETAY_Click(sender As Object, e As EventArgs) Handles EXTREDETAY.Click
        CariHesapExtresi(True)
    End Sub

    ''' <summary>
    ''' rapor holds the report code passed to BelgeDizayn. Closing the date picker with Abort stops
    ''' the statement. Cancel runs the procedure without date arguments, and any other result passes
    ''' Baslangic and Bitis as BASTARIH and BITTARIH.
    ''' </summary>
    Private Sub CariHesapExtresi(detayliMi As Boolean, Optional dizaynMi As Boolean = False)
        Dim rapor As String
        If detayliMi Then
            rapor = "625341"
        Else
            rapor = "625340"
        End If
        ' Using disposes the TarihSeciciFrm default instance at the end, so VB creates a fresh
        ' instance for the next call.
        Using TarihSeciciFrm
            TarihSeciciFrm.ShowDialog()
            If TarihSeciciFrm.DialogResult = Windows.Forms.DialogResult.Abort Then Exit Sub

            Dim dizayn As New BelgeDizayn
            Dim ds As New DataSet
            Try
                Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
                If IsNothing(drow) Then Exit Sub
                ' Statement data comes only from the server connection, not the local one. Without
                ' a connection, only a message is shown.
                If DblServer.IsConnetDatabase Then
                    If detayliMi = True Then
                        If TarihSeciciFrm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                            ds = DblServer.GetDataset("EXEC RAP_CARI_HESAP_EKSTRESI @Detayli=1, @Cariler ='" & drow("ID").ToString & "'")
                        Else
                            ds = DblServer.GetDataset("EXEC RAP_CARI_HESAP_EKSTRESI @BASTARIH=" & Tarih_cevir_KisaKod(CDate_(TarihSeciciFrm.Baslangic.EditValue)) & ",@BITTARIH=" & TarihCevirKisaKodSon(CDate_(TarihSeciciFrm.Bitis.EditValue)) & ",@Detayli=1, @Cariler ='" & drow("ID").ToString & "'")
                        End If
                    Else
                        If TarihSeciciFrm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                            ds = DblServer.GetDataset("EXEC RAP_CARI_HESAP_EKSTRESI @Detayli=0, @Cariler ='" & drow("ID").ToString & "'")
                        Else
                            ds = DblServer.GetDataset("EXEC RAP_CARI_HESAP_EKSTRESI @BASTARIH=" & Tarih_cevir_KisaKod(CDate_(TarihSeciciFrm.Baslangic.EditValue)) & ",@BITTARIH=" & TarihCevirKisaKodSon(CDate_(TarihSeciciFrm.Bitis.EditValue)) & ",@Detayli=0, @Cariler ='" & drow("ID").ToString & "'")
                        End If
                    End If
                    ' BelgeDizayn receives the dataset with its first table named RaporVerisi.
                    ds.Tables(0).TableName = "RaporVerisi"
                    ' Design mode opens the designer; otherwise PosFaturaMakbuzOnizle chooses
                    ' between preview and direct printing.
                    If dizaynMi Then
                        dizayn.DizaynAcRapor(BelgeDizayn.Aksiyon.Dizayn, rapor, ds, "Pos")

                    Else
                        If PosFaturaMakbuzOnizle Then
                            dizayn.DizaynAcRapor(BelgeDizayn.Aksiyon.Onizleme, rapor, ds, "Pos")
                        Else
                            dizayn.DizaynAcRapor(BelgeDizayn.Aksiyon.Yazdir, rapor, ds, "Pos")
                        End If
                    End If
                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                End If
            Finally
                ' Runs on every path, including the early Exit Sub when no data row has focus.
                ds.Dispose()
                dizayn.Dispose()
            End Try

        End Using
    End Sub

    Private Sub CARI_KeyDown(sender As Object, e As KeyEventArgs) Handles CARI_GW.KeyDown
        ' Enter in the grid applies the same selection rules as OK.
        If e.KeyCode = Keys.Enter Then
            Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
            If IsNothing(drow) Then Exit Sub
            Me.Id = Clng_(drow.Item("ID"), 0)
            Me.AdresId = Clng_(drow.Item("ADRES_ID"), 0)
            ' As in OK_Click, AdresId is updated and the dialog closes with OK only for a positive ID.
            If Me.Id > 0 Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        ' Writes to the same file that Load restores from.
        CARI_GW.SaveLayoutToXml(Windows.Forms.Application.StartupPath + "\CRK_GORUNUN.XML")
    End Sub


    Private Sub FK_TAHSILAT_Click(sender As Object, e As EventArgs) Handles FK_TAHSILAT.Click
        Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
        If IsNothing(drow) Then Exit Sub
        ' Public Id now holds this account even though the form stays open. If the user later
        ' cancels, the field still carries this value.
        Id = Clng_(drow.Item("ID"), 0)
        If IsNothing(Id) Then Exit Sub
        ' Opens the finance form as a collection (FinansTipi 0) for the focused account, styled
        ' like this button, then refreshes the balance labels once it closes.
        Using Form As New FinasFrm
            Form.ISLEM_TIPI.BackColor = FK_TAHSILAT.BackColor
            Form.FinansTipi = 0
            Form.ISLEM_TIPI.Text = FK_TAHSILAT.Text
            Form.KartIdTxt.EditValue = Id
            Form.ShowDialog()
            CariBakiyesiniGoster()
        End Using
    End Sub

    Private Sub Cari_sec_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through CANCEL so it yields the same Cancel result.
            CANCEL.PerformClick()
        End If
    End Sub

    Private Sub YENILE_Click(sender As Object, e As EventArgs) Handles YENILE.Click
        ' Identical to FK_YENILE_Click: reload the list and re-focus the same account.
        Dim seciliCari As Long = SonCariVer()
        Listele()
        Konumlan(seciliCari)
    End Sub

    Private Sub FK_YENILE_Click(sender As Object, e As EventArgs) Handles FK_YENILE.Click
        Dim seciliCari As Long = SonCariVer()
        Listele()
        Konumlan(seciliCari)

    End Sub
    Private Function SonCariVer() As Long
        ' The first call with no stored ID caches the focused row's ID. Later refreshes return to
        ' that account even if the user has moved focus elsewhere.
        If sonCari = 0 Then
            Dim drow As DataRow = CARI_GW.GetDataRow(CARI_GW.FocusedRowHandle)
            If IsNothing(drow) = False Then
                sonCari = Clng_(drow.Item("ID"), 0)
            End If
        End If
        Return sonCari
    End Function
End Class
