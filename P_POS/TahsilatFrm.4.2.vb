' Builds the grid of payment buttons on TahsilatFrm and turns a button click or function key into
' a call to TahsilatAl. KartlariYerlestirNormal fills panelKartlar in one of two ways.
' KartlariGosterTekPencerede shows every enabled button. KartlariGosterGruplu folds the Bankalar
' and TahsilatCarileri entries into single selector buttons. Both count the buttons first, size
' the table through SetPanelView and place the buttons row by row, while
' KartlariYerlestirOnOdemeli shows a single prepaid-balance button instead. Clicks go to KartClick
' and F-keys go through ButonuVer; both run EntTahsilatiVarmi before TahsilatAl, and KartClick
' adds confirmations, the bank POS charge, limits and gift-check selection. The amount text boxes
' carry the remaining and to-collect amounts between these steps.
Imports System.Windows.Forms
Imports CashRegister
Imports Extensions

Partial Public Class TahsilatFrm
    Inherits Form

#Region " Veresiye Kartları ve Siparişler için Tahsilat "

#End Region

    ''' <summary>
    ''' Entry point for the normal layout, as opposed to the prepaid one built by
    ''' KartlariYerlestirOnOdemeli. TahsilatEkraniGruplu picks between the flat and the grouped
    ''' layout.
    ''' </summary>
    Private Sub KartlariYerlestirNormal()
    
        ' Any error raised while building the buttons is ignored and execution resumes at the next
        ' statement, so the form still opens with whatever buttons were placed.
        On Error Resume Next
        
        ' The amount fields are re-enabled here because KartlariYerlestirOnOdemeli disables them.
        txtParaTutari.Enabled = True
        txtParaUstuTutar.Enabled = True
        panelKartlar.Visible = False
        If TahsilatEkraniGruplu Then
            KartlariGosterGruplu()
        Else
            KartlariGosterTekPencerede()
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Counts the buttons the display loops will actually place, so SetPanelView can size the grid
    ''' before any button is added. The skip conditions must match those in
    ''' KartlariGosterTekPencerede and KartlariGosterGruplu exactly; if they differ, the grid gets
    ''' too many or too few cells for the buttons placed.
    ''' </summary>
    Private Function GetTahsilatCutonsCount() As Integer
        Dim count As Integer = 0
        For Each tahsilatInfo As TahsilatButonInfo In Sabitler.TahsilatButonlariInfoListesi.Butons

            If tahsilatInfo.KartTipi = TahsilatButonInfo.Tip.PUAN AndAlso Not AktifMiPuanButon() Then Continue For
            If tahsilatInfo.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not AktifMiVeresiyeButon() Then Continue For
            If tahsilatInfo.KartTipi = TahsilatButonInfo.Tip.BAKIYE AndAlso Not AktifMiBakiyeButon() Then Continue For
            If tahsilatInfo.KartTipi = TahsilatButonInfo.Tip.KUPON AndAlso Not AktifMiKuponButon() Then Continue For
            ' The cash button is recognised by its Id equalling KullaniciKasasi, not by its
            ' KartTipi.
            If tahsilatInfo.Id = KullaniciKasasi AndAlso Not AktifMiNakitButon() Then Continue For

            count += 1
        Next
        Return count
    End Function

    Private Sub KartlariGosterTekPencerede()
        ' Layout is suspended and the panel hidden while the buttons are rebuilt, so the panel is
        ' not redrawn after every Add.
        panelKartlar.SuspendLayout()
        panelKartlar.Visible = False
        KartlarClear()
        Dim kolonSayisi As Integer
        Dim satirSayisi As Integer
        ' SetPanelView fills satirSayisi and kolonSayisi through ByRef and returns the total cell
        ' count, which includes one extra slot when the cash button is active.
        Dim ButonCount As Integer = SetPanelView(GetTahsilatCutonsCount(), satirSayisi, kolonSayisi)
        Dim kiolonIndexNo As Integer
        ' Starts at -1 because the first button satisfies elemanSayisi Mod kolonSayisi = 0, which
        ' increments rowIndex to 0 before the button is placed.
        Dim rowIndex As Integer = -1
        Dim elemanSayisi As Integer
        For Each Butonifo As TahsilatButonInfo In Sabitler.TahsilatButonlariInfoListesi.Butons
            If Butonifo.KartTipi = TahsilatButonInfo.Tip.PUAN AndAlso Not AktifMiPuanButon() Then Continue For
            If Butonifo.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not AktifMiVeresiyeButon() Then Continue For
            If Butonifo.KartTipi = TahsilatButonInfo.Tip.BAKIYE AndAlso Not AktifMiBakiyeButon() Then Continue For
            If Butonifo.KartTipi = TahsilatButonInfo.Tip.KUPON AndAlso Not AktifMiKuponButon() Then Continue For
            If Butonifo.Id = KullaniciKasasi AndAlso Not AktifMiNakitButon() Then Continue For
            ' Writes the rounded PuanPara into the shared info object from Sabitler, so the point
            ' card's text keeps this value on later rebuilds as well.
            If Butonifo.Id = PuanKartId Then Butonifo.Text = Yuvarla(Pos_ekrani.PuanPara).ToString
            Dim buton As New MyTahsilatButon(Butonifo, MarginYatay, False)
            TolTip.SetToolTip(buton, Butonifo.KisaYol)
            ' Wraps to a new row every kolonSayisi buttons. For example, with 5 columns, buttons 0
            ' to 4 go in row 0 and button 5 starts row 1 at column 0.
            If elemanSayisi Mod kolonSayisi = 0 Then
                kiolonIndexNo = 0
                rowIndex += 1
            End If
            buton.Margin = New Padding(0, 0, 1, 1)

            BakiyeButttonText(buton)
            panelKartlar.Controls.Add(buton, kiolonIndexNo, rowIndex)
            If Butonifo.Id = KullaniciKasasi Then
                ' The cash button widens to fill leftover cells. For example, with 2 rows, 5
                ' columns and ButonCount 10, the span is 2*5-(10-2)=2 columns.
                Dim colonSPan As Integer = satirSayisi * kolonSayisi - (ButonCount - 2)
                panelKartlar.SetColumnSpan(buton, colonSPan)
            End If
            kiolonIndexNo += 1
            buton.Visible = True
            ' Removing before adding keeps KartClick subscribed once per button. On a freshly
            ' created button the removal does nothing.
            RemoveHandler buton.Click, AddressOf KartClick
            AddHandler buton.Click, AddressOf KartClick
            elemanSayisi += 1
        Next
        panelKartlar.Visible = True
        panelKartlar.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Only applies when Yetki.BakiyeIleTahsilat is set and the button is of type BAKIYE. The
    ''' button caption becomes the current prepaid balance; a balance of zero or below disables the
    ''' button so it cannot be clicked.
    ''' </summary>
    Private Sub BakiyeButttonText(buton As MyTahsilatButon)
        If Yetki.BakiyeIleTahsilat AndAlso buton.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE Then
            Dim OnOADakiBakiye As Decimal = Carii.OnOdemeBakiyesi()
            If OnOADakiBakiye > 0 Then
                buton.Text = Sabitler.Yuvarla(OnOADakiBakiye).ToString
                buton.Enabled = True
            Else
                buton.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like KartlariGosterTekPencerede, but with more than one bank or more than one
    ''' TahsilatCarileri entry, each group is shown as a single selector button that opens a picker
    ''' in KartClick.
    ''' </summary>
    Private Sub KartlariGosterGruplu()
        panelKartlar.SuspendLayout()
        panelKartlar.Visible = False
        KartlarClear()
        Dim kolonSayisi As Integer

        Dim satirSayisi As Integer
        Dim toplamKartSayisi As Integer = GetTahsilatCutonsCount()
        ' Each group of N entries collapses to one cell, so N-1 cells are removed. For example, a
        ' count of 12 with 3 banks and 2 caris gives 12-2-1=9 cells.
        If Sabitler.TahsilatButonlariInfoListesi.Bankalar.Count > 1 Then
            toplamKartSayisi -= Sabitler.TahsilatButonlariInfoListesi.Bankalar.Count - 1
        End If
        If Sabitler.TahsilatButonlariInfoListesi.TahsilatCarileri.Count > 1 Then
            toplamKartSayisi -= Sabitler.TahsilatButonlariInfoListesi.TahsilatCarileri.Count - 1
        End If
        Dim ButonCount As Integer = SetPanelView(toplamKartSayisi, satirSayisi, kolonSayisi)
        Dim kiolonIndexNo As Integer
        Dim rowIndex As Integer = -1
        Dim elemanSayisi As Integer
        ' These flags make sure only the first member of each group creates its selector button;
        ' later members are skipped with Continue For.
        Dim yemekCekiEklendi As Boolean
        Dim bankaCartEklendi As Boolean
        For Each tahsilatButonifo As TahsilatButonInfo In Sabitler.TahsilatButonlariInfoListesi.Butons
            If tahsilatButonifo.KartTipi = TahsilatButonInfo.Tip.PUAN AndAlso Not AktifMiPuanButon() Then Continue For
            If tahsilatButonifo.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not AktifMiVeresiyeButon() Then Continue For
            If tahsilatButonifo.KartTipi = TahsilatButonInfo.Tip.BAKIYE AndAlso Not AktifMiBakiyeButon() Then Continue For
            If tahsilatButonifo.KartTipi = TahsilatButonInfo.Tip.KUPON AndAlso Not AktifMiKuponButon() Then Continue For
            If tahsilatButonifo.Id = KullaniciKasasi AndAlso Not AktifMiNakitButon() Then Continue For
            If tahsilatButonifo.Id = PuanKartId Then tahsilatButonifo.Text = Yuvarla(Pos_ekrani.PuanPara).ToString
            ' The selector takes BkmId and BackColor from the first YEMEK_CEKI entry met in the
            ' list.
            If tahsilatButonifo.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI AndAlso Sabitler.TahsilatButonlariInfoListesi.TahsilatCarileri.Count > 1 Then
                If yemekCekiEklendi = False Then
                    Dim btnInfo As New TahsilatButonInfo(tahsilatButonifo.BkmId) With {
                        .BackColor = tahsilatButonifo.BackColor,
                        .Text = Dil.Cevir("TAHSILAT_CARILERI", False),
                        .KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI,
                        .Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold),
                        .Image = My.Resources.yemek,
                        .Id = -999998
                    }

                    ' PanelTahsilatAddKart returns the incremented element count and advances
                    ' rowIndex and kiolonIndexNo through ByRef, so all three must be passed back
                    ' in on every call.
                    elemanSayisi = PanelTahsilatAddKart(satirSayisi, kolonSayisi, New MyTahsilatButon(btnInfo, MarginYatay, False), elemanSayisi, rowIndex, kiolonIndexNo, ButonCount)
                    yemekCekiEklendi = True
                    Continue For
                Else
                    Continue For
                End If
            ElseIf tahsilatButonifo.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso Sabitler.TahsilatButonlariInfoListesi.Bankalar.Count > 1 Then
                If bankaCartEklendi = False Then
                    Dim btnInfo As New TahsilatButonInfo(tahsilatButonifo.BkmId) With {
                        .BackColor = tahsilatButonifo.BackColor,
                        .Text = Dil.Cevir("KREDI", False),
                        .KartTipi = TahsilatButonInfo.Tip.BANKA_SECICI,
                        .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold),
                        .Image = My.Resources.visa,
                        .Id = -999999
                    }
                    elemanSayisi = PanelTahsilatAddKart(satirSayisi, kolonSayisi, New MyTahsilatButon(btnInfo, MarginYatay, False), elemanSayisi, rowIndex, kiolonIndexNo, ButonCount)
                    bankaCartEklendi = True
                    Continue For
                Else
                    Continue For
                End If
            Else
                elemanSayisi = PanelTahsilatAddKart(satirSayisi, kolonSayisi, New MyTahsilatButon(tahsilatButonifo, MarginYatay, False), elemanSayisi, rowIndex, kiolonIndexNo, ButonCount)
            End If
        Next
        panelKartlar.Visible = True
        panelKartlar.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Shared placement step for the grouped layout. The parameter i is the running element count
    ''' and is returned plus one. The last parameter, named elemanSayisi, receives the total cell
    ''' count from SetPanelView and is used only for the cash button's column span.
    ''' </summary>
    Private Function PanelTahsilatAddKart(satirSayisi As Integer, kolonSayisi As Integer, buton As MyTahsilatButon, i As Integer, ByRef rowIndex As Integer, ByRef columnIndex As Integer, elemanSayisi As Integer) As Integer

        BakiyeButttonText(buton)
        TolTip.SetToolTip(buton, buton.Info.KisaYol)
        ' Same row-wrapping rule as the flat layout, applied to the caller's indexes through
        ' ByRef.
        If i Mod kolonSayisi = 0 Then
            columnIndex = 0
            rowIndex += 1
        End If
        panelKartlar.Controls.Add(buton, columnIndex, rowIndex)
        If buton.Info.Id = KullaniciKasasi Then
            Dim colonSPan As Integer = satirSayisi * kolonSayisi - (elemanSayisi - 2)
            panelKartlar.SetColumnSpan(buton, colonSPan)
        End If
        columnIndex += 1
        buton.Visible = True
        RemoveHandler buton.Click, AddressOf KartClick
        AddHandler buton.Click, AddressOf KartClick
        i += 1
        Return i
    End Function

    ''' <summary>
    ''' Picks a grid of at most 7 columns and sets the form height from the row count. For example,
    ''' with butonCount 9 and the cash button active, the total is 10. Rows are 10\7=1, then
    ''' 1*7&lt;10 raises it to 2. Columns are 10\2=5, and 5*2 is not below 10, so 5 stays. On a
    ''' screen taller than 600 the height becomes 590.
    ''' </summary>
    Private Function SetPanelView(butonCount As Integer, ByRef satirSayisi As Integer, ByRef kolonSayisi As Integer) As Integer
        Dim toplamButon As Integer = butonCount
        If AktifMiNakitButon() Then
            toplamButon = butonCount + 1
        End If
        ' Ceiling division by 7 gives the number of rows needed when a row holds at most 7
        ' buttons.
        satirSayisi = toplamButon \ 7
        If satirSayisi * 7 < toplamButon Then
            satirSayisi += 1
        End If
        ' Ceiling division spreads the buttons evenly over the rows instead of filling the first
        ' row to 7.
        kolonSayisi = toplamButon \ satirSayisi
        If kolonSayisi * satirSayisi < toplamButon Then
            kolonSayisi += 1
        End If
        ' On small screens, more than one row makes the form fill the whole screen height and
        ' fixes ILKPANEL's second row at 380.
        If ScreenH <= 600 Then
            Select Case satirSayisi
                Case 1
                    Height = 510
                Case Else
                    ILKPANEL.RowStyles.Item(1).Height = 380
                    Height = ScreenH
            End Select
        Else
            Select Case satirSayisi
                Case 1
                    Height = 515
                Case 2
                    Height = 590
                Case Else
                    Height = 670
            End Select
        End If
        ' The styles are appended, not replaced, so KartlarClear must run before this method.
        ' Otherwise the styles from the previous layout would remain.
        panelKartlar.ColumnCount = kolonSayisi
        For c = 1 To kolonSayisi
            panelKartlar.ColumnStyles.Add(
            New ColumnStyle(SizeType.Percent, 100.0F))
        Next
        panelKartlar.RowCount = satirSayisi
        For s = 1 To satirSayisi
            panelKartlar.RowStyles.Add(
            New RowStyle(SizeType.Percent, 100.0F))
        Next

        Return toplamButon
    End Function

    ''' <summary>
    ''' Disposes every button before clearing the panel, since Controls.Clear only removes the
    ''' buttons without disposing them. It also clears the row and column styles so SetPanelView can
    ''' start from an empty table.
    ''' </summary>
    Private Sub KartlarClear()
        If panelKartlar.Controls.Count > 0 Then
            ' The Cast runs over a ToList copy so that disposing a button, which removes it from
            ' the collection, does not disturb the loop.
            For Each buton As MyTahsilatButon In panelKartlar.Controls.Cast(Of MyTahsilatButon)().ToList()
                buton.Dispose()
            Next
        End If
        panelKartlar.Controls.Clear()
        panelKartlar.RowStyles.Clear()
        panelKartlar.ColumnStyles.Clear()
    End Sub

    ''' <summary>
    ''' Replaces the grid with one full-size button of type ON_TAHSILAT. The amount fields are
    ''' locked and the amount is prefilled with the prepaid balance.
    ''' </summary>
    Private Sub KartlariYerlestirOnOdemeli()
        panelKartlar.SuspendLayout()

        KartlarClear()
        txtParaTutari.Enabled = False
        txtParaUstuTutar.Enabled = False
        panelKartlar.Visible = False
        Height = 510
        panelKartlar.ColumnCount = 1
        panelKartlar.RowCount = 1
        panelKartlar.ColumnStyles.Add(
        New ColumnStyle(SizeType.Percent, 100.0F))
        panelKartlar.RowStyles.Add(
        New RowStyle(SizeType.Percent, 100.0F))
        Dim btnOnTahsilat As New TahsilatButonInfo(0) With {
            .Id = -1,
            .Text = SabitText.OnTahsilat,
            .BackColor = Color.Black,
            .Name = "OnTahsilat",
            .KartTipi = TahsilatButonInfo.Tip.ON_TAHSILAT,
            .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold),
            .KisaYol = "F5"
        }
        Dim teslimBtn As New MyTahsilatButon(btnOnTahsilat, MarginYatay, False)

        panelKartlar.Controls.Add(teslimBtn, 0, 0)

        RemoveHandler teslimBtn.Click, AddressOf KartClick
        AddHandler teslimBtn.Click, AddressOf KartClick
        txtParaTutari.Text = Sabitler.Yuvarla(Carii.OnOdemeBakiyesi()).ToString
        panelKartlar.Visible = True
        txtTahsilatTutari.Focus()
        panelKartlar.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Each function key switches KeyPreview off while its payment is handled, so this handler does
    ''' not preview keys in the meantime, and switches it back on afterwards.
    ''' </summary>
    Private Sub TahsilatFormu_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Kapat()
            Case Keys.F4
                KeyPreview = False
                Dim buton As MyTahsilatButon = ButonuVer("F4")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True
            Case Keys.F5
                KeyPreview = False
                ' F5 has two meanings. If the prepaid balance covers the amount in
                ' txtTahsilIcinGelenTutar, it pays with the single OnTahsilat button. Otherwise,
                ' when credit is allowed for this customer and by Yetki.Veresiye, it uses the
                ' button whose shortcut is F5.
                If Carii.NotVasayilanCari Then
                    If Carii.OnOdemeliKart AndAlso Carii.OnOdemeBakiyesi() >= Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D) Then
                        Dim buton As MyTahsilatButon = TryCast(panelKartlar.Controls.Item(0), MyTahsilatButon)
                        If Not IsNothing(buton) Then
                            If buton.Name = "OnTahsilat" Then
                                If Not EntTahsilatiVarmi(buton) Then TahsilatAl(buton, 0)
                            End If
                        End If
                    ElseIf Not Carii.VeresiyeVerilmez AndAlso Sabitler.Yetki.Veresiye Then
                        Dim buton As MyTahsilatButon = ButonuVer("F5")
                        If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                            TahsilatAl(buton, 0)
                        End If
                    End If
                End If
                KeyPreview = True
            Case Keys.F3
                KeyPreview = False
                ' F3 is acted on only while NoKasa(YazarKasaUtil.Marka) holds and there are points
                ' to spend.
                If NoKasa(YazarKasaUtil.Marka) AndAlso Pos_ekrani.PuanPara > 0 Then
                    Dim buton As MyTahsilatButon = ButonuVer("F3")
                    If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                        TahsilatAl(buton, 0)
                    End If
                End If
                KeyPreview = True
            Case Keys.F6
                KeyPreview = False
                Dim buton As MyTahsilatButon = ButonuVer("F6")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True
            Case Keys.F7
                KeyPreview = False
                Dim buton As MyTahsilatButon = ButonuVer("F7")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True
            Case Keys.F8
                KeyPreview = False
                Dim buton As MyTahsilatButon = ButonuVer("F8")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True
            Case Keys.F9
                KeyPreview = False
                Dim buton As MyTahsilatButon = ButonuVer("F9")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True
            Case Keys.F10
                KeyPreview = False
                Dim buton As MyTahsilatButon = ButonuVer("F10")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True
            Case Keys.F11
                KeyPreview = False
                Dim buton As MyTahsilatButon = ButonuVer("F11")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True
            Case Keys.F2
                KeyPreview = False
                Dim buton As MyTahsilatButon = ButonuVer("F2")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True
        End Select
    End Sub

    ''' <summary>
    ''' Returns the first panel button whose trimmed shortcut text equals kisaYol, or Nothing when
    ''' none matches. Buttons with an empty shortcut are skipped.
    ''' </summary>
    Private Function ButonuVer(kisaYol As String) As MyTahsilatButon
        For Each buton As MyTahsilatButon In panelKartlar.Controls
            If buton.Info.KisaYol.ExNotEmpty Then

                If buton.Info.KisaYol.Trim = kisaYol.Trim Then
                    Return buton
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the checks below in order and leaves at the first one that fails. Every exit path turns
    ''' KeyPreview back on, which the F-key handling depends on.
    ''' </summary>
    Private Sub KartClick(sender As Object, e As EventArgs)

        KeyPreview = False
        If DovizVarTutarYok() Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "DOVIZ_SECILI_IKEN_ALINAN_PARA_GIRILMIS_OLMALI", "", True, 2000, TahsilatDoviz.Text, "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)
            KeyPreview = True
            txtParaTutari.Focus()
            Exit Sub
        End If

        ' For a restaurant table that is still open and has items, the payment is cancelled and
        ' the form is closed.
        If IsRestorant AndAlso MasaKapatmadaAcikMasaKotrolu AndAlso
            (Pos_ekrani.GetMasaId() > 0 AndAlso KontrolMasaAcikVeDolu(Pos_ekrani.GetMasaId(), Pos_ekrani.GetMasaAd(), "ISLEME_DEVAM_EDEMESINIZ")) Then
            TahsilatiIptalEt()
            Close()
            Exit Sub
        End If
        Dim tBtn As MyTahsilatButon = TryCast(sender, MyTahsilatButon)
        ' Selector buttons from the grouped layout are swapped for the card chosen in the GetKart
        ' dialog. If the dialog returns Nothing, the click is dropped at the next check.
        If tBtn.Info.KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI Then
            tBtn = GetKart(Sabitler.TahsilatButonlariInfoListesi.TahsilatCarileri, "TAHSILAT_CARILERI")

        ElseIf tBtn.Info.KartTipi = TahsilatButonInfo.Tip.BANKA_SECICI Then
            tBtn = GetKart(Sabitler.TahsilatButonlariInfoListesi.Bankalar, "BANKA_POSLARI")
        End If
        If IsNothing(tBtn) Then KeyPreview = True : Exit Sub
        If EntTahsilatiVarmi(tBtn) Then KeyPreview = True : Exit Sub
        If tBtn.Info.KartTipi = TahsilatButonInfo.Tip.NAKIT AndAlso Yetki.NakitteOnayAlinsinmi Then
            Using ocFrm As New SorMesajciFrm
                ocFrm.MesajMetni = "NAKIT_ISLEMI_ONAYLIYORMUSUNUZ"
                ' When Yetki.NakitteOnayAlinsinmi is set, the cash payment goes ahead only if the
                ' dialog returns OK.
                If ocFrm.ShowDialog() <> Windows.Forms.DialogResult.OK Then KeyPreview = True : Exit Sub
            End Using
        End If
        If MobilMf AndAlso YazarKasaUtil.IsMobilPos(tBtn.Info.Id) Then
            Using frm As New ZNoMfFisNo
                frm.ShowDialog()
                If frm.DialogResult <> Windows.Forms.DialogResult.OK Then KeyPreview = True : Exit Sub
            End Using
        End If
        Dim bankaPosundanCekildi As Boolean = True
        ' May replace tBtn through ByRef with the bank button matching the terminal's reply. The
        ' flag stays True when the button is not a bank POS payment.
        BankaPosundanCek(tBtn, bankaPosundanCekildi)
        If bankaPosundanCekildi = False Then KeyPreview = True : Exit Sub
        ' Daily-limited cards apply only to a non-default customer and to cards with Id below -2.
        ' The amount is capped at the daily limit: with 150 remaining and a limit of 100, the
        ' amount is 100; with 60 remaining, it is 60.
        If tBtn.GunlukKuponTutari > 0 AndAlso Carii.NotVasayilanCari AndAlso tBtn.Info.Id < -2 Then
            If GunlukTahsilatKullanilmisMi(tBtn) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "GUNLUK_KUPON_LIMITI_DOLDU", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                KeyPreview = True
                Exit Sub
            Else
                If Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D) >= tBtn.GunlukKuponTutari Then
                    txtTahsilatTutari.Text = Sabitler.Yuvarla(tBtn.GunlukKuponTutari).ToString
                Else
                    txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                End If
            End If
        End If
        ' Paying from the prepaid balance is refused when the receipt type is 2, and the amount is
        ' capped at the balance. For example, a balance of 40 against an amount of 75 sets the
        ' amount to 40.
        If Yetki.BakiyeIleTahsilat AndAlso tBtn.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE AndAlso Carii.NotVasayilanCari Then
            If Sabitler.Conv.CInt_(FisTipiTxt.EditValue, 0) = 2 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "GIDERPUSULASINDA_BUNUN_YERINE_ACIK_HESAP_KULLAN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                KeyPreview = True
                Exit Sub
            End If
            If tBtn.Enabled = True Then
                Dim OnOADakiBakiye As Decimal = Carii.OnOdemeBakiyesi()
                If OnOADakiBakiye > 0 Then
                    If OnOADakiBakiye < Sabitler.CDec_(txtTahsilatTutari.Text, 0D) Then
                        txtTahsilatTutari.Text = Sabitler.Yuvarla(OnOADakiBakiye).ToString
                    End If
                Else
                    tBtn.Enabled = False
                    KeyPreview = True
                    Exit Sub
                End If
            End If
        End If
        ' The second argument to TahsilatAl is the chosen gift check id, and 0 when none applies.
        ' A gift check is used only when HediyeCekiSecimi returns an id above 0.
        If IsTekkart AndAlso Sabitler.TextIsTekkart(tBtn.Text) Then
            Dim kartPara As Integer = TekkartKullanilanPuan()
            If kartPara > 0 Then
                txtTahsilatTutari.Text = kartPara.ToString
                TahsilatAl(tBtn, 0)
            End If
        ElseIf NoKasa(YazarKasaUtil.Marka) AndAlso tBtn.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI AndAlso tBtn.Info.HediyeCekiSorar Then
            Dim hediyeCekiId As Long = HediyeCekiSecimi(tBtn.Info.Id)
            If hediyeCekiId > 0 Then
                TahsilatAl(tBtn, hediyeCekiId)
            End If
        Else
            TahsilatAl(tBtn, 0)
        End If
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Returns True to block the payment and shows why. A YEMEK_CEKI card is blocked unless the
    ''' document's firm may use it. Any other card is blocked when the document was already paid
    ''' online.
    ''' </summary>
    Private Function EntTahsilatiVarmi(tahsilatButon As MyTahsilatButon) As Boolean
        If tahsilatButon.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI Then
            If EntYemekCekiBelgeninGeldigiFimaTarafindanKullanilabilir(tahsilatButon.Info.Id, 0, 0) Then
                Return False
            End If
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_KART_ILE_AKTIF_BELGEYI_TAHSIL_EDEMEZSINIZ", "", False, 4000, tahsilatButon.Text, "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)
            Return True
        Else
            If EntBelgeOnlineTahsilEdildi(0, 0) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_TAHSILAT_TURU_ILE_ONLINE_BIR_BELGEYI_KAPATAMAZSINIZ", "", False, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Charges the amount on the bank POS only for a bank button with a BkmId, when NoKasa holds,
    ''' the receipt type is not 2 and a terminal is configured. On failure it shows the terminal's
    ''' message and sets bankaPosundanCekildi to False.
    ''' </summary>
    Private Sub BankaPosundanCek(ByRef tahsilatButon As MyTahsilatButon, ByRef bankaPosundanCekildi As Boolean)
        If NoKasa(YazarKasaUtil.Marka) AndAlso Sabitler.Conv.Clng_(FisTipiTxt.EditValue, 0L) <> 2 AndAlso
            tahsilatButon.Info.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso tahsilatButon.Info.BkmId > 0 AndAlso FactoryBankaPos.GetInstance().BankaPosId > 0 Then
            If Not VergiKotrolunuGecti() Then
                bankaPosundanCekildi = False
                Exit Sub
            End If
            Dim result = FactoryBankaPos.GetInstance().Execute(Sabitler.CDec_(txtTahsilatTutari.Text, 0D), Pos_ekrani.Refnumber)

            If result.Status = False Then
                Using BilgilendirFrm As New BilgilendirFrm
                    BilgilendirFrm.baslikLabel.Text = Dil.Cevir("HATA", False)
                    BilgilendirFrm.metinLabel.Text = result.Message
                    BilgilendirFrm.ShowDialog()
                    bankaPosundanCekildi = False
                End Using

                Exit Sub
            End If
            ' The approval code is saved as a note on the current document when the terminal
            ' returns one.
            If Not IsNothing(result.OnayKodu) Then

                Dim nt As New Notlar
                nt.NewSave(Pos_ekrani.Id, result.OnayKodu, Notlar.Tip.ONAY)
            End If
            ' Records the payment under the bank the terminal reports, whichever bank button was
            ' pressed. If several buttons share that BkmId, the last one in the list is used.
            For Each btnInfo In Sabitler.TahsilatButonlariInfoListesi.Butons
                If btnInfo.BkmId > 0 AndAlso btnInfo.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso result.BankaId = btnInfo.BkmId Then
                    tahsilatButon = New MyTahsilatButon(btnInfo, Nothing, False)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collects the gift check ids already present in Tahsilatlar; these are passed to
    ''' HediyeCekiFrm. The result is an empty list when Tahsilatlar is Nothing.
    ''' </summary>
    Private Function KulanilmisHediyeCekleri() As List(Of Long)
        Dim _List As New List(Of Long)
        If Not IsNothing(Tahsilatlar) Then
            For Each Tahsilat In Tahsilatlar
                If Tahsilat.HediyeCekiId > 0 Then
                    _List.Add(Tahsilat.HediyeCekiId)
                End If
            Next
        End If
        Return _List
    End Function

    ''' <summary>
    ''' Opens the gift-check picker only when the receipt total reaches HediyeCekiKullanimLimiti. It
    ''' copies the check's amount into txtTahsilatTutari and returns the chosen id. When the total
    ''' is below the limit, it shows a message and returns 0, so the caller skips the payment.
    ''' </summary>
    Private Function HediyeCekiSecimi(kartId As Long) As Long
        If Pos_ekrani.Toplamlar.GenelToplam >= HediyeCekiKullanimLimiti Then
            Using frm As New HediyeCekiFrm(kartId, Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D), KulanilmisHediyeCekleri())
                frm.ShowDialog()
                txtTahsilatTutari.Text = frm.HediyeCekiTutari.ToString
                Return frm.KullanilanHediyeCekiId
            End Using
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIS_TUTARI_HEDIYE_CEKI_LIMITINDE_DEGIL", Dil.Cevir("HEDIYE_CEKI_KULLANIM_LIMITI", False) & ":" & HediyeCekiKullanimLimiti, False, 2000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns True when the remaining amount is zero or negative. Text that cannot be converted
    ''' counts as 0 and so also returns True.
    ''' </summary>
    Private Function TahsilatTamamlandimMi() As Boolean
        Return Sabitler.Conv.CDec_(txtTahsilIcinGelenTutar.Text, 0D) <= 0
    End Function

    Private Sub SetVergiNumarasiBelgeBilgi()
        BelgeBilgi.VergiNumarasi = txtVergiNumarasiTxt.Text.Trim
    End Sub

    Private Sub SetFisTipiBelgeBilgi()
        BelgeBilgi.Tipi = FisTipiTxt.EditValue
    End Sub

    ''' <summary>
    ''' Shows the picker over this form at the same size and position. It returns the chosen card,
    ''' or Nothing if none was chosen.
    ''' </summary>
    Private Function GetKart(butons As List(Of TahsilatButonInfo), captionName As String) As MyTahsilatButon

        Dim frmButons As New TahsilatEkButonlar(Size, Location) With {
            .StartPosition = FormStartPosition.Manual
        }
        frmButons.BASLIK.Name = captionName
        frmButons.Butonlar = butons
        frmButons.ShowDialog()
        Enabled = True
        Return frmButons.Kart
    End Function

    ''' <summary>
    ''' Returns True when the card already appears in this receipt's payments. Otherwise it asks the
    ''' local database whether the customer used this card today.
    ''' </summary>
    Private Function GunlukTahsilatKullanilmisMi(btn As MyTahsilatButon) As Boolean
        Dim odemeYapilmisMi_ As Boolean = TahsilatlardaKartVarmi(btn.Info.Id)
        If Not odemeYapilmisMi_ Then
            If Sabitler.DblLocal.HasResult("GUNLUK_KART_TAHSILATI_KULLNIOMIS_MI @CARI =" & Carii.Id & " , @KART_ID=" & btn.Info.Id).Value Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If

    End Function

End Class
