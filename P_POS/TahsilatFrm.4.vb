Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports ErgosisReader
Imports Extensions

Partial Public Class TahsilatFrm
    Inherits Form

    ''' <summary>
    ''' Returns the cash permission. SetPanelView reserves one extra grid slot when this is true,
    ''' and the cash card is left out of every layout when it is false.
    ''' </summary>
    Private Function AktifMiNakitButon() As Boolean
        If Yetki.Nakit Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Restores the amount fields that the prepayment layout disables, then builds the cards either
    ''' grouped or all in one panel, depending on TahsilatEkraniGruplu. On Error Resume Next means a
    ''' failure while laying out does not leave this method as an exception; the panel is simply
    ''' left as far as it got.
    ''' </summary>
    Private Sub KartlariYerlestirNormal()
        On Error Resume Next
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
    ''' Counts the cards a layout will place, using the permission filters, so the grid can be sized
    ''' before any card is added. Cards that are skipped here must also be skipped by the layout
    ''' loops, otherwise the grid gets too many or too few cells.
    ''' </summary>
    Private Function GetTahsilatCutonsCount() As Integer
        Dim sayac = 0
        For Each geciciInfo As TahsilatButonInfo In Sabitler.TahsilatButonlariInfoListesi.Butons
            If geciciInfo.KartTipi = TahsilatButonInfo.Tip.PUAN AndAlso AktifMiPuanButon() = False Then
                Continue For
            End If
            If geciciInfo.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso AktifMiVeresiyeButon() = False Then
                Continue For
            End If
            If geciciInfo.KartTipi = TahsilatButonInfo.Tip.BAKIYE AndAlso AktifMiBakiyeButon() = False Then
                Continue For
            End If
            If geciciInfo.KartTipi = TahsilatButonInfo.Tip.KUPON AndAlso AktifMiKuponButon() = False Then
                Continue For
            End If
            If geciciInfo.Id = KullaniciKasasi AndAlso AktifMiNakitButon() = False Then 'Yetkiden dolayı Nakit Tahsilat iptalse kartı koyma
                Continue For
            End If
            sayac += 1
        Next

        Return sayac
    End Function
    ''' <summary>
    ''' Kartlar tek pencerede gösteriliyor.
    ''' </summary>
    Private Sub KartlariGosterTekPencerede()
        ' Layout is suspended and the panel hidden while it is rebuilt, so the old and new cards
        ' are never drawn mixed. KartlarClear must run before SetPanelView, because SetPanelView
        ' appends column and row styles and expects an empty style list.
        panelKartlar.SuspendLayout()
        panelKartlar.Visible = False
        KartlarClear()
        Dim satirSayisi As Integer
        Dim kolonSayisi As Integer
        Dim elemanSayisi = SetPanelView(GetTahsilatCutonsCount, satirSayisi, kolonSayisi)

        Dim kolonIndex As Integer
        ' Starts at -1 because the first card (i = 0) passes the i Mod kolonSayisi = 0 test, which
        ' raises the row index to 0.
        Dim rowIndex As Integer = -1
        Dim i As Integer
        For Each info As TahsilatButonInfo In Sabitler.TahsilatButonlariInfoListesi.Butons
            If info.KartTipi = TahsilatButonInfo.Tip.PUAN AndAlso AktifMiPuanButon() = False Then 'Puan ile tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso AktifMiVeresiyeButon() = False Then 'Veresiye ile tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.KartTipi = TahsilatButonInfo.Tip.BAKIYE AndAlso AktifMiBakiyeButon() = False Then 'Bakiyesi ile  tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.KartTipi = TahsilatButonInfo.Tip.KUPON AndAlso AktifMiKuponButon() = False Then 'Kupon ile  tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.Id = KullaniciKasasi AndAlso AktifMiNakitButon() = False Then 'Yetkiden dolayı Nakit Tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.Id = Sabitler.PuanKartId Then
                ' Writes the rounded points value into the shared info object, formatted with
                ' YuvarlamasayisiAlt decimals, so the points card shows the customer's current
                ' points money and keeps that text on later rebuilds.
                info.Text = Sabitler.Yuvarla(Pos_ekrani.PuanPara).ToString("N" & Sabitler.YuvarlamasayisiAlt)
            End If
            Dim yeniButon = New MyTahsilatButon(info, MarginYatay, False)
            TolTip.SetToolTip(yeniButon, info.KisaYol)
            ' Wraps to a new row every kolonSayisi cards. For example, with 5 columns, i = 0 goes
            ' to row 0 column 0, i = 4 goes to row 0 column 4, and i = 5 goes to row 1 column 0.
            If i Mod kolonSayisi = 0 Then
                kolonIndex = 0
                rowIndex += 1
            End If
            yeniButon.Margin = New Padding(0, 0, 1, 1)
            BakiyeButttonText(yeniButon)

            panelKartlar.Controls.Add(yeniButon, kolonIndex, rowIndex)
            If info.Id = KullaniciKasasi Then
                ' The cash card takes every cell the other cards leave free. elemanSayisi includes
                ' the extra cash slot, so elemanSayisi - 2 is the number of other cards. Example:
                ' 9 cards plus the extra slot give 10, in a 2x5 grid: span = 10 - 8 = 2.
                Dim spanSayisi = satirSayisi * kolonSayisi - (elemanSayisi - 2)
                panelKartlar.SetColumnSpan(yeniButon, spanSayisi)
            End If
            kolonIndex += 1
            yeniButon.Visible = True

            ' Removing the handler before adding it guarantees that KartClick is attached to the
            ' card exactly once.
            RemoveHandler yeniButon.Click, AddressOf KartClick
            AddHandler yeniButon.Click, AddressOf KartClick
            i += 1
        Next
        panelKartlar.Visible = True
        panelKartlar.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Shows the customer's prepayment balance on the balance card only when the balance permission
    ''' is on. A balance of zero or below disables the card, so it cannot be clicked for a payment
    ''' it cannot cover.
    ''' </summary>
    Private Sub BakiyeButttonText(buton As MyTahsilatButon)
        If Sabitler.Yetki.BakiyeIleTahsilat AndAlso buton.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE Then
            Dim bakiye As Decimal = Carii.OnOdemeBakiyesi()
            If bakiye > 0 Then
                buton.Text = Sabitler.Yuvarla(bakiye).ToString("N" & YuvarlamasayisiAlt)
                buton.Enabled = True
            Else
                buton.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tahsilatlar Banka bankalar grubu ile ve Tahsilat Carileri tipindekiler
    ''' </summary>
    Private Sub KartlariGosterGruplu()
        ' Same as the single-panel layout, except that several bank cards collapse into one bank
        ' selector and several meal-voucher accounts collapse into one account selector. The real
        ' choice is made later in KartClick through GetKart.
        panelKartlar.SuspendLayout()
        panelKartlar.Visible = False
        KartlarClear()
        Dim satirSayisi As Integer
        Dim kolonSayisi As Integer
        Dim butonCount = GetTahsilatCutonsCount()
        ' Each collapsed group takes one cell instead of Count cells. For example, 3 banks remove
        ' 2 from the count, leaving room for the single selector card.
        If Sabitler.TahsilatButonlariInfoListesi.Bankalar.Count > 1 Then
            butonCount = butonCount - (Sabitler.TahsilatButonlariInfoListesi.Bankalar.Count - 1)
        End If
        If Sabitler.TahsilatButonlariInfoListesi.TahsilatCarileri.Count > 1 Then
            butonCount = butonCount - (Sabitler.TahsilatButonlariInfoListesi.TahsilatCarileri.Count - 1)
        End If
        Dim elemanSayisi = SetPanelView(butonCount, satirSayisi, kolonSayisi)


        Dim kolonIndex As Integer
        Dim rowIndex As Integer = -1
        Dim i As Integer
        ' These flags ensure that only the first card of each collapsed group adds its selector;
        ' later cards of that group are skipped entirely.
        Dim tahsilatCarisiEklendi As Boolean
        Dim votingBankaEklendii As Boolean
        For Each info As TahsilatButonInfo In Sabitler.TahsilatButonlariInfoListesi.Butons
            If info.KartTipi = TahsilatButonInfo.Tip.PUAN AndAlso AktifMiPuanButon() = False Then 'Puan ile tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso AktifMiVeresiyeButon() = False Then 'Veresiye ile tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.KartTipi = TahsilatButonInfo.Tip.BAKIYE AndAlso AktifMiBakiyeButon() = False Then 'Bakiyesi ile  tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.KartTipi = TahsilatButonInfo.Tip.KUPON AndAlso AktifMiKuponButon() = False Then 'Kupon ile  tahsilat iptalse kartı koyma
                Continue For
            End If
            If info.Id = Sabitler.KullaniciKasasi AndAlso AktifMiNakitButon() = False Then 'Yetkiden dolayı Nakit Tahsilat iptalse kartı koyma
                Continue For
            End If

            If info.Id = Sabitler.PuanKartId Then
                info.Text = Sabitler.Yuvarla(Pos_ekrani.PuanPara).ToString("N" & Sabitler.YuvarlamasayisiAlt)
            End If
            If info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI AndAlso
               Sabitler.TahsilatButonlariInfoListesi.TahsilatCarileri.Count > 1 Then 'Birden fazla tahsilat carisi varsa tahsilat Cari seçtirilerek yapılsınki dosyalar ayrı oluşsun.
                If Not tahsilatCarisiEklendi Then
                    Dim gecici = New TahsilatButonInfo(info.BkmId) With {
                        .BackColor = info.BackColor,
                        .Text = Sabitler.Dil.Cevir("TAHSILAT_CARILERI", False),
                        .KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI,
                        .Font = TahsilatCarisiSeciciFont,
                        .Image = PosResimleri.Yemek,
                        .Id = -999998
                    }

                    ' The returned value is the next placement index. rowIndex and kolonIndex are
                    ' updated by reference, so the grid cursor carries over to the next card.
                    i = PanelTahsilatAddKart(satirSayisi, kolonSayisi, New MyTahsilatButon(gecici, MarginYatay, False), i, rowIndex, kolonIndex, elemanSayisi)
                    tahsilatCarisiEklendi = True
                End If
            ElseIf info.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso
                   Sabitler.TahsilatButonlariInfoListesi.Bankalar.Count > 1 Then 'Birden fazla banka varsa Banka Bankalar katına gidip cretten çekilerek ve Taksit Gridi açılarak tahsilat yapılsınki Banka Pos Kayıtı ayrı oluşsun.
                If Not votingBankaEklendii Then
                    Dim gecici = New TahsilatButonInfo(info.BkmId) With {
                        .BackColor = info.BackColor,
                        .Text = Sabitler.Dil.Cevir("KREDI", False),
                        .KartTipi = TahsilatButonInfo.Tip.BANKA_SECICI,
                        .Font = BankaSeciciFont,
                        .Image = PosResimleri.Visa,
                        .Id = -999999
                    }
                    i = PanelTahsilatAddKart(satirSayisi, kolonSayisi, New MyTahsilatButon(gecici, MarginYatay, False), i, rowIndex, kolonIndex, elemanSayisi)

                    votingBankaEklendii = True
                End If
            Else
                i = PanelTahsilatAddKart(satirSayisi, kolonSayisi, New MyTahsilatButon(info, MarginYatay, False), i, rowIndex, kolonIndex,
                                         elemanSayisi)
            End If
        Next

        panelKartlar.Visible = True
        panelKartlar.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Shared placement step for the grouped layout. It sets the balance text and tooltip, picks
    ''' the cell from i, spans the cash card over the free cells, wires KartClick once, and returns
    ''' i + 1 so the caller's counter stays in step with the ByRef row and column.
    ''' </summary>
    Private Function PanelTahsilatAddKart(satirSayisi As Integer, kolonSayisi As Integer, buton As MyTahsilatButon, i As Integer,
                                          ByRef rowIndex As Integer, ByRef columnIndex As Integer, elemanSayisi As Integer) As Integer


        BakiyeButttonText(buton)


        TolTip.SetToolTip(buton, buton.Info.KisaYol)
        ' Same wrapping rule as the single-panel layout: a new row begins whenever i is a multiple
        ' of kolonSayisi.
        If i Mod kolonSayisi = 0 Then
            columnIndex = 0
            rowIndex += 1
        End If
        panelKartlar.Controls.Add(buton, columnIndex, rowIndex)
        If buton.Info.Id = KullaniciKasasi Then
            Dim spanSayisi = satirSayisi * kolonSayisi - (elemanSayisi - 2)
            'Temizlenin kısmına iki kere basılsın diye
            panelKartlar.SetColumnSpan(buton, spanSayisi)
        End If


        columnIndex += 1
        buton.Visible = True

        RemoveHandler buton.Click, AddressOf KartClick
        AddHandler buton.Click, AddressOf KartClick

        i += 1
        Return i
    End Function

    'satirSayisi,kolonSayisi,elemanSayisi
    Private Function SetPanelView(butonCount As Integer, ByRef satirSayisi As Integer, ByRef kolonSayisi As Integer) As Integer
        ' Returns the element count, including one slot for cash when cash is allowed, and sets
        ' the grid to at most 7 columns. Example: 11 elements give 11 \ 7 = 1 row, which rounds up
        ' to 2 rows; then 11 \ 2 = 5 columns, which rounds up to 6, because 5 x 2 < 11. Form
        ' height follows the row count.
        Dim elemansayisi As Integer = butonCount
        If AktifMiNakitButon() Then
            elemansayisi += 1
        End If

        satirSayisi = elemansayisi \ 7 'Bir satırda 7 kart 
        If satirSayisi * 7 < elemansayisi Then : satirSayisi += 1 : End If
        ' A row count of zero would divide by zero here. That happens only when elemansayisi is 0,
        ' meaning no cards and no cash.
        kolonSayisi = elemansayisi \ satirSayisi

        If kolonSayisi * satirSayisi < elemansayisi Then : kolonSayisi += 1 : End If


        ' On screens up to 600 pixels high, a single row keeps the form compact, while two or more
        ' rows give ILKPANEL's second row a height of 380 and stretch the form to the full screen
        ' height.
        If ScreenH <= 600 Then
            Dim a = satirSayisi
            Select Case a
                Case 1
                    Me.Height = 510
                Case Else
                    ILKPANEL.RowStyles(1).Height = 380
                    Me.Height = Sabitler.ScreenH
            End Select

        Else
            Select Case satirSayisi
                Case 1
                    Me.Height = 515
                Case 2
                    Me.Height = 590
                Case Else
                    Me.Height = 670
            End Select

        End If
        ' Every column and every row gets an equal percent share, so the cards divide the panel
        ' evenly whatever the count.
        panelKartlar.ColumnCount = kolonSayisi
        For i As Integer = 1 To kolonSayisi
            panelKartlar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next

        panelKartlar.RowCount = satirSayisi
        For i2 As Integer = 1 To satirSayisi
            panelKartlar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        Return elemansayisi
    End Function

    ''' <summary>
    ''' The controls are copied to a list first, because Controls.Clear empties the collection that
    ''' would otherwise be iterated. Each old card has its tooltip removed and is disposed. The row
    ''' and column styles are also cleared, so the next layout does not append onto old styles.
    ''' </summary>
    Private Sub KartlarClear()
        'Temizle butonundan sonra kartların kullanmıyordu, bu düzeltildi
        'Başka türlü de bir Kart kaldırıldığında panel hizalanmayabiliyor veye scroll bar a düşmeyebiliyordu.
        Dim eskiPanelKartlar = panelKartlar.Controls.Cast(Of Control).ToList()

        panelKartlar.Controls.Clear()
        For Each ctrl As Control In eskiPanelKartlar
            TolTip.SetToolTip(ctrl, Nothing)
            ctrl.Dispose()
        Next
        panelKartlar.RowStyles.Clear()
        panelKartlar.ColumnStyles.Clear()
    End Sub
    ''' <summary>
    ''' Layout for a prepaid customer: a single F5 prepayment card fills the whole panel, and the
    ''' cash-given and change fields are disabled. The given amount is preset to the customer's
    ''' prepayment balance.
    ''' </summary>
    Private Sub KartlariYerlestirOnOdemeli()
        panelKartlar.SuspendLayout()
        KartlarClear()
        txtParaTutari.Enabled = False
        txtParaUstuTutar.Enabled = False
        panelKartlar.Visible = False
        Me.Height = 510

        panelKartlar.ColumnCount = 1
        panelKartlar.RowCount = 1
        panelKartlar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))

        panelKartlar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

        Dim info = New TahsilatButonInfo(0) With {.Id = -1,
        .Text = SabitText.OnTahsilat,
        .BackColor = Color.Black,
        .Name = "OnTahsilat",
        .KartTipi = TahsilatButonInfo.Tip.ON_TAHSILAT,
        .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold),
        .KisaYol = "F5"}

        Dim yeniButon = New MyTahsilatButon(info, MarginYatay, False)
        panelKartlar.Controls.Add(yeniButon, 0, 0)

        RemoveHandler yeniButon.Click, AddressOf KartClick
        AddHandler yeniButon.Click, AddressOf KartClick
        txtParaTutari.Text = Sabitler.Yuvarla(Carii.OnOdemeBakiyesi()).ToString
        panelKartlar.Visible = True
        txtTahsilatTutari.Focus()
        panelKartlar.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Maps function keys to cards by their shortcut text. KeyPreview is turned off while a payment
    ''' runs and turned back on afterwards, so key presses during TahsilatAl do not re-enter this
    ''' handler. Every payment first passes EntTahsilatiVarmi, which returns True to block it.
    ''' </summary>
    Private Sub TahsilatFormu_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Kapat()
            Case Keys.F4
                KeyPreview = False
                Dim buton = ButonuVer("F4")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True

            Case Keys.F5
                KeyPreview = False
                ' F5 does nothing for the default customer. For a prepaid customer whose balance
                ' covers the amount due, it takes the prepayment card. Otherwise it takes the
                ' credit (F5) card, but only if the customer allows credit and the user has the
                ' credit permission.
                If Carii.NotVasayilanCari Then
                    If Carii.OnOdemeliKart AndAlso Carii.OnOdemeBakiyesi() >= Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D) Then 'On TAHSİLES
                        Dim ilkButon = TryCast(panelKartlar.Controls(0), MyTahsilatButon)
                        If Not IsNothing(ilkButon) AndAlso
                            ilkButon.Name = "OnTahsilat" AndAlso
                            Not EntTahsilatiVarmi(ilkButon) Then
                            TahsilatAl(ilkButon, 0)
                        End If
                    ElseIf Carii.VeresiyeVerilmez = False AndAlso Yetki.Veresiye Then  'Veresiye
                        Dim buton = ButonuVer("F5")
                        If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                            TahsilatAl(buton, 0)
                        End If
                    End If
                End If
                KeyPreview = True

            Case Keys.F3
                KeyPreview = False
                ' F3 (points) works only when NoKasa is true for the current register brand and
                ' the customer has points money above zero.
                If NoKasa(YazarKasaUtil.Marka) AndAlso Pos_ekrani.PuanPara > 0 Then 'Puan
                    Dim buton = ButonuVer("F3")
                    If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                        TahsilatAl(buton, 0)
                    End If
                End If

                KeyPreview = True
            Case Keys.F6
                KeyPreview = False
                Dim buton = ButonuVer("F6")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True

            Case Keys.F7
                KeyPreview = False
                Dim buton = ButonuVer("F7")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True

            Case Keys.F8
                KeyPreview = False
                Dim buton = ButonuVer("F8")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True

            Case Keys.F9
                KeyPreview = False
                Dim buton = ButonuVer("F9")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True

            Case Keys.F10
                KeyPreview = False
                Dim buton = ButonuVer("F10")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True

            Case Keys.F11
                KeyPreview = False
                Dim buton = ButonuVer("F11")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True

            Case Keys.F2
                KeyPreview = False
                Dim buton = ButonuVer("F2")
                If Not IsNothing(buton) AndAlso Not EntTahsilatiVarmi(buton) Then
                    TahsilatAl(buton, 0)
                End If
                KeyPreview = True

        End Select
    End Sub

    ''' <summary>
    ''' Returns the first card whose trimmed shortcut equals the trimmed key name, or Nothing when
    ''' no card has that shortcut, for example when the card was filtered out by permissions.
    ''' </summary>
    Private Function ButonuVer(kisaYol As String) As MyTahsilatButon
        For Each ctrl As MyTahsilatButon In panelKartlar.Controls
            If ctrl.Info.KisaYol.ExNotEmpty AndAlso ctrl.Info.KisaYol.Trim() = kisaYol.Trim() Then
                Return ctrl
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Main click path. It checks currency and table state, turns a selector card into a real card,
    ''' runs the permission and confirmation checks, charges the bank terminal if one is needed,
    ''' adjusts the amount for daily coupons or balance, and finally picks how TahsilatAl is called.
    ''' </summary>
    Private Sub KartClick(sender As Object, e As EventArgs)
        KeyPreview = False
        Try
        If DovizVarTutarYok() Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "DOVIZ_SECILI_IKEN_ALINAN_PARA_GIRILMIS_OLMALI", "", True, 2000, TahsilatDoviz.Text, "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
            KeyPreview = True
            txtParaTutari.Focus()
            Exit Sub
        End If
        If Sabitler.IsRestorant Then
            ' In restaurant mode, when table-closing checks are on and a table is attached, a
            ' table that is still open and in use cancels the payment and closes this form.
            If Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso Pos_ekrani.GetMasaId() > 0 Then
                If Sabitler.KontrolMasaAcikVeDolu(Pos_ekrani.GetMasaId(), Pos_ekrani.GetMasaAd(), "ISLEME_DEVAM_EDEMESINIZ") Then
                    TahsilatiIptalEt()
                    Me.Close()
                    Exit Sub
                End If
            End If
        End If
        Dim butn = TryCast(sender, MyTahsilatButon)

        ' Selector cards stand for a group. GetKart lets the user pick the real bank or account
        ' card, and a Nothing result means no choice was made, so the click ends below.
        If butn.Info.KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI Then
            butn = GetKart(Sabitler.TahsilatButonlariInfoListesi.TahsilatCarileri, "TAHSILAT_CARILERI")

        ElseIf butn.Info.KartTipi = TahsilatButonInfo.Tip.BANKA_SECICI Then
            butn = GetKart(Sabitler.TahsilatButonlariInfoListesi.Bankalar, "BANKA_POSLARI")
        End If

        If IsNothing(butn) Then
            Exit Sub
        End If
        If EntTahsilatiVarmi(butn) Then
            Exit Sub
        End If
        If butn.Info.KartTipi = TahsilatButonInfo.Tip.NAKIT AndAlso Sabitler.Yetki.NakitteOnayAlinsinmi Then
            Using SorMesaj As New SorMesajciFrm
                SorMesaj.MesajMetni = "NAKIT_ISLEMI_ONAYLIYORMUSUNUZ"
                If SorMesaj.ShowDialog() <> DialogResult.OK Then
                    Exit Sub
                End If
            End Using
        End If
        Dim bankaposundanCekildi As Boolean = True

        ' The card is passed ByRef because a successful terminal charge can replace it with the
        ' card of the bank that actually processed the payment. A False flag stops the payment.
        BankaPosundanCek(butn, bankaposundanCekildi)

        If bankaposundanCekildi = False Then
            Exit Sub
        End If
        'Günlük Kupon Varsa ona göre yap
        If butn.GunlukKuponTutari > 0 AndAlso Carii.NotVasayilanCari AndAlso butn.Info.Id < -2 Then
            If GunlukTahsilatKullanilmisMi(butn) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "GUNLUK_KUPON_LIMITI_DOLDU", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            If Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D) >= butn.GunlukKuponTutari Then
                txtTahsilatTutari.Text = Sabitler.Yuvarla(butn.GunlukKuponTutari).ToString
            Else
                txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
            End If
        End If

        If Yetki.BakiyeIleTahsilat AndAlso butn.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE AndAlso Carii.NotVasayilanCari Then
            ' Balance payment is refused when the document type value is 2. The message key points
            ' to using the open account on that slip type instead.
            If Sabitler.Conv.CInt_(FisTipiTxt.EditValue, 0) = 2 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "GIDERPUSULASINDA_BUNUN_YERINE_ACIK_HESAP_KULLAN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            If butn.Enabled Then
                Dim cariOnodemeBorcu = Carii.OnOdemeBakiyesi()
                If cariOnodemeBorcu > 0 Then
                    ' The amount is capped at the prepayment balance. Example: balance 40, amount
                    ' 100 gives 40. A balance of zero or below disables the card and ends the
                    ' click.
                    If cariOnodemeBorcu < Sabitler.CDec_(txtTahsilatTutari.Text, 0D) Then
                        txtTahsilatTutari.Text = Sabitler.Yuvarla(cariOnodemeBorcu).ToString
                    End If
                Else
                    butn.Enabled = False
                    Exit Sub
                End If

            End If

        End If

        ' Points-card payments use the points amount and run only when it is above zero. Private
        ' cards and vouchers that ask for a gift voucher run only when their dialog returns an id
        ' above zero. All other cards are charged with voucher id 0.
        If Sabitler.TextIsTekkart(butn.Text) Then
            Dim tekkartPara = TekkartKullanilanPuan()
            If tekkartPara > 0 Then
                txtTahsilatTutari.Text = tekkartPara.ToString
                TahsilatAl(butn, 0)
            End If
        ElseIf butn.Text = PrivateCardType Then
            Dim hediyeCekiId = PrivateCardHediyeCekiSecimi(butn.Info)
            If hediyeCekiId > 0 Then
                TahsilatAl(butn, hediyeCekiId)
            End If
        Else
            Dim hediyeCekiId As Long
            If NoKasa(YazarKasaUtil.Marka) AndAlso
                butn.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI AndAlso
                butn.Info.HediyeCekiSorar Then 'Hediye Çeki
                hediyeCekiId = HediyeCekiSecimi(butn.Info)
                If hediyeCekiId > 0 Then
                    TahsilatAl(butn, hediyeCekiId)
                End If
            Else
                TahsilatAl(butn, hediyeCekiId)
            End If
        End If

        Finally
            KeyPreview = True
        End Try
    End Sub

    ''' <summary>
    ''' Opens the private-card dialog with the card id and the amount due, and returns the voucher
    ''' id it chose. The caller treats 0 or less as cancelled.
    ''' </summary>
    Private Function PrivateCardHediyeCekiSecimi(info As TahsilatButonInfo) As Long
        Using hediyeCeki = New PrivateCardTypeForm(info.Id, Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D))
            hediyeCeki.ShowDialog()
            Return hediyeCeki.CekiId
        End Using
    End Function

    Private Function HediyeCekiSecimi(info As TahsilatButonInfo) As Long
        ' Vouchers can be used only when the document's grand total reaches the voucher usage
        ' limit. Below the limit, a message shows the limit and 0 is returned, so no payment is
        ' made.
        If Pos_ekrani.Toplamlar.GenelToplam >= Sabitler.HediyeCekiKullanimLimiti Then
            Using hediyeCeki = New HediyeCekiFrm(info.Id, Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D), KulanilmisHediyeCekleri())
                hediyeCeki.ShowDialog()
                ' The amount to collect is taken from the chosen voucher's value, even before the
                ' caller checks the returned id.
                txtTahsilatTutari.Text = Sabitler.Yuvarla(hediyeCeki.HediyeCekiTutari).ToString
                Return hediyeCeki.KullanilanHediyeCekiId
            End Using
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIS_TUTARI_HEDIYE_CEKI_LIMITINDE_DEGIL",
                                     Sabitler.Dil.Cevir("HEDIYE_CEKI_KULLANIM_LIMITI", False) & ":" & Sabitler.HediyeCekiKullanimLimiti,
                                     False, 2000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns True when this kind of payment is not allowed for the current document, and shows
    ''' the reason. Meal-voucher cards are checked against the firm the document came from. All
    ''' other cards are blocked when the document was already paid online.
    ''' </summary>
    Private Function EntTahsilatiVarmi(tahsilatButon As MyTahsilatButon) As Boolean
        If tahsilatButon.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI Then
            If Not EntYemekCekiBelgeninGeldigiFimaTarafindanKullanilabilir(tahsilatButon.Info.Id, 0, 0) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_KART_ILE_AKTIF_BELGEYI_TAHSIL_EDEMEZSINIZ", "", False, 4000, tahsilatButon.Text, "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
                Return True
            End If
        Else
            If EntBelgeOnlineTahsilEdildi(0, 0) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_TAHSILAT_TURU_ILE_ONLINE_BIR_BELGEYI_KAPATAMAZSINIZ", "", False, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub BankaPosundanCek(ByRef tahsilatButon As MyTahsilatButon, ByRef bankaPosundanCekildi As Boolean)
        ' The terminal is used only when NoKasa is true for the register brand, the document type
        ' is not 2, the card is a bank card with a BkmId, and a bank POS is configured. In every
        ' other case the flag keeps the True value the caller set, and the payment goes on.
        If NoKasa(YazarKasaUtil.Marka) AndAlso Sabitler.Conv.Clng_(FisTipiTxt.EditValue, 0) <> 2 AndAlso
                        tahsilatButon.Info.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso tahsilatButon.Info.BkmId > 0 Then 'Not Hediye Çeki
            ''BankaPosundan çekelim ki, boğaz geçsinin Taksit sistemi de uyabilsin Gideri Pusulasında ise banka postan çekilmez
            If FactoryBankaPos.GetInstance().BankaPosId > 0 Then

                If Not VergiKotrolunuGecti() Then
                    bankaPosundanCekildi = False
                    Exit Sub
                End If
                Dim result As ResultBankaPos
                Try
                    ' Both forms are disabled and DoEvents lets them repaint in that state before
                    ' the blocking terminal call. The Finally block always re-enables them and
                    ' closes the wait message, even if Execute throws.
                    Pos_ekrani.Enabled = False
                    Me.Enabled = False
                    Application.DoEvents()
                    BekleyiciMessageOpen()
                    result = FactoryBankaPos.GetInstance().Execute(Sabitler.CDec_(txtTahsilatTutari.Text, 0D), Pos_ekrani.Refnumber)
                Catch ex As Exception
                    GetLog("TahsilatFrm/BankaPos").WriteError(ex)
                Finally
                    BekleyiciMessageClose()
                    Pos_ekrani.Enabled = True
                    Me.Enabled = True
                End Try
                ' The result is Nothing when Execute threw; this counts as not charged.
                If IsNothing(result) Then
                    bankaPosundanCekildi = False
                    Exit Sub
                End If

                If result.Status = False Then
                    Using Bilgilendir As New BilgilendirFrm
                        Bilgilendir.baslikLabel.Text = Sabitler.Dil.Cevir("HATA", False)
                        Bilgilendir.metinLabel.Text = result.Message
                        Bilgilendir.ShowDialog()
                    End Using
                    bankaPosundanCekildi = False
                    Exit Sub
                Else
                    ' The approval code is saved as a note on the current document. Then the card
                    ' is swapped for the one whose BkmId matches the bank reported by the
                    ' terminal. If none matches, the clicked card is kept.
                    If Not IsNothing(result.OnayKodu) Then
                        Dim yeniNot = New Notlar
                        yeniNot.NewSave(Pos_ekrani.Id, result.OnayKodu, Notlar.Tip.ONAY)
                    End If
                    For Each kart As TahsilatButonInfo In Sabitler.TahsilatButonlariInfoListesi.Butons
                        If kart.BkmId > 0 AndAlso kart.KartTipi = TahsilatButonInfo.Tip.BANKA Then
                            If result.BankaId = kart.BkmId Then
                                tahsilatButon = New MyTahsilatButon(kart, Nothing, False)
                            End If
                        End If
                    Next

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the ids above zero from Tahsilatlar, or an empty list when Tahsilatlar is Nothing.
    ''' </summary>
    Private Function KulanilmisHediyeCekleri() As List(Of Long)
        Dim mevcut = New List(Of Long)()
        If Not IsNothing(Tahsilatlar) Then
            For Each tahsilatKaydi As Tahsilat In Tahsilatlar
                If tahsilatKaydi.HediyeCekiId > 0 Then
                    mevcut.Add(tahsilatKaydi.HediyeCekiId)
                End If
            Next
        End If
        Return mevcut
    End Function

    Private Function TahsilatTamamlandimMi() As Boolean
        ' The payment counts as complete once the remaining amount reads as zero or below.
        If Sabitler.Conv.CDec_(txtTahsilIcinGelenTutar.Text, 0D) <= 0 Then
            Return True
        End If
        Return False
    End Function

    Private Sub SetVergiNumarasiBelgeBilgi()
        BelgeBilgi.VergiNumarasi = txtVergiNumarasiTxt.Text.Trim()
    End Sub

    Private Sub SetFisTipiBelgeBilgi()
        ' The lookup's EditValue must hold a value of the BelgeTipi.Tip enumeration for this cast
        ' to succeed.
        BelgeBilgi.Tipi = CType(FisTipiTxt.EditValue, BelgeTipi.Tip)
    End Sub
End Class
