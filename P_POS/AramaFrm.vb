' Shows a phone caller or an incoming online order. It looks up the saved customer by phone and up
' to three saved addresses, fills in the order content or past orders, and lets the operator pick
' an address, edit the customer, hold, dismiss or reject. The mode depends on which of YemekSepeti
' or NorsatiaPaket is set, or neither for a plain phone call, and Bul, the address fillers and the
' product listers all branch on that same check. Loading stops the main form's two polling timers,
' and FormClosing restarts them when the integration and permission allow. _cariId and
' _dtSiparisle are filled by Bul's helpers and read by the button handlers, while Liste.Tag holds
' the index of the order currently shown from _dtSiparisle.
Partial Public Class AramaFrm

    ''' <summary>
    ''' When set, the form is in online-order mode: the address and products come from this object,
    ''' and ArayaniKaydet writes no caller row.
    ''' </summary>
    Public YemekSepeti As YsSiparis = Nothing
    ''' <summary>
    ''' Plays the same role as YemekSepeti for the second integration; if both are set, YemekSepeti
    ''' wins in every If/ElseIf branch below.
    ''' </summary>
    Public NorsatiaPaket As NorsatiaPaketBaslik = Nothing
    ''' <summary>
    ''' Set by AktifPaketDurumu to the ID of the customer's package row, or 0 when the query returns
    ''' no row.
    ''' </summary>
    Private _paketNo As Long = 0
    ''' <summary>
    ''' Customer id from row 0 of the phone lookup; it stays 0 for an unknown number, and
    ''' DUZELET_Click replaces it with the id confirmed in the customer form.
    ''' </summary>
    Private _cariId As Long = 0
    ''' <summary>
    ''' Order history, filled only in call mode. EskiSiparisler reads ID, KAPANDI and CARI_ADRES by
    ''' name, while the navigation handlers read columns 0, 1 and 2 by position, so the procedure's
    ''' column order must match those names.
    ''' </summary>
    Private _dtSiparisle As DataTable

    Public Sub New()
        InitializeComponent()
        ' PAKET_AKTAR and YENI are wired here instead of with Handles; Load and
        ' FormAcikmiKotrol_Tick switch these two buttons off and back on.
        AddHandler PAKET_AKTAR.Click, AddressOf Paketaktar_Click
        AddHandler YENI.Click, AddressOf Yeni_Click
    End Sub

    Private Sub Arama_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both polling timers stay stopped while this form is open; Arama_FormClosing starts them
        ' again.
        AnaFrm.YemekSepetiTimer.Stop()
        AnaFrm.NorsatiaPaketTimer.Stop()
        Me.TopMost = True
        ' Bul reads TELEFON_TXT and the YemekSepeti/NorsatiaPaket fields, so the caller must set them
        ' before the form is shown.
        Bul()

        ' If the Pos_ekrani form is open and holds a nonzero Id, package transfer and new order
        ' stay disabled until FormAcikmiKotrol_Tick sees that screen close or its Id return to 0.
        If Sabitler.FormAcikmi(Pos_ekrani.Name.ToString) AndAlso Pos_ekrani.Id <> 0 Then
            PAKET_AKTAR.Enabled = False
            YENI.Enabled = False
            FormAcikmiKotrol.Start()
            FormAcikmiKotrol.Enabled = True
        End If


        ' The mode picks the icon and sound; for a plain call the reject button is hidden and its
        ' butonpanel column collapses to width 0.
        If Not IsNothing(YemekSepeti) Then
            Liste.Image = My.Resources.ys2
            Sabitler.SesVer("ys.wav")
        ElseIf Not IsNothing(NorsatiaPaket) Then
            Liste.Image = My.Resources._48b
            Liste.ImageAlign = ContentAlignment.MiddleCenter
            Sabitler.SesVer("ys.wav")
        Else
            YS_RED.Visible = False
            butonpanel.ColumnStyles(1).Width = 0
            Sabitler.SesVer("ding.wav")
        End If

        Sabitler.Dil.Change(Me)
    End Sub

    ''' <summary>
    ''' Queries customers by the trimmed phone. With a match, it loads the saved addresses and then
    ''' either overwrites adres2 with the online order's address and saves it to the customer, or
    ''' checks the customer's package status. It then lists the order products, or the history in
    ''' call mode. Any exception disables order navigation and shows its message. DUZELET_Click
    ''' calls it again after an edit.
    ''' </summary>
    Public Sub Bul()
        Using DBE As New DataLayer
            Try
                Dim dt As DataTable = DBE.GetDataTable("POS_TELEFONDAN_ARA", New Hashtable From {{"TELEFON", TELEFON_TXT.Text.Trim}})
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                    KayitliAdresBilgileriniAl(dt)

                    If Not IsNothing(YemekSepeti) Then
                        YemekSepetiAdresBilgileri()
                        YemekSepetiAdresiniGuncelle(DBE)
                    ElseIf Not IsNothing(NorsatiaPaket) Then
                        NorsatiaPaketAdresBilgileri()
                        NorsatiaPaketAdresiniGuncelle(DBE)
                    Else
                        AktifPaketDurumu(DBE)
                    End If
                ElseIf Not IsNothing(YemekSepeti) Then
                    YemekSepetiAdresBilgileri()
                ElseIf Not IsNothing(NorsatiaPaket) Then
                    NorsatiaPaketAdresBilgileri()
                Else
                    adres0.Checked = True
                End If

                If Not IsNothing(YemekSepeti) Then
                    YemekSepetiUrunleri()
                ElseIf Not IsNothing(NorsatiaPaket) Then
                    NorsatiaPaketUrunleri()
                Else
                    EskiSiparisler(DBE)
                End If
            Catch ex As Exception
                ONCEKI_SIPARIS.Enabled = False
                SONRAKI_SIPARIS.Enabled = False
                MessageBox.Show(Me, ex.Message)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Row 0 supplies the customer name, _cariId and adres0, and rows 1 and 2 fill adres1 and
    ''' adres2; any further rows are ignored. Each label is ADRES_AD/ADRES/ILILCE joined with "/",
    ''' and each Tag holds ADRES_ID through Clng_ with default 0. With one row, adres1 is disabled
    ''' and blanked and adres2 is blanked.
    ''' </summary>
    Private Sub KayitliAdresBilgileriniAl(ByVal adresBilgileri As DataTable)
        cariAdi.Text = adresBilgileri.Rows(0)("AD").ToString
        adres0.Text = adresBilgileri.Rows(0)("ADRES_AD").ToString & "/".ToString & adresBilgileri.Rows(0)("ADRES").ToString & "/".ToString & adresBilgileri.Rows(0)("ILILCE").ToString
        adres0.Tag = Sabitler.Clng_(adresBilgileri.Rows(0)("ADRES_ID").ToString, 0)
        _cariId = Sabitler.Clng_(adresBilgileri.Rows(0)("ID").ToString, 0)

        If adresBilgileri.Rows.Count > 1 Then
            adres1.Text = adresBilgileri.Rows(1)("ADRES_AD").ToString & "/".ToString & adresBilgileri.Rows(1)("ADRES").ToString & "/".ToString & adresBilgileri.Rows(1)("ILILCE").ToString
            adres1.Tag = Sabitler.Clng_(adresBilgileri.Rows(1)("ADRES_ID").ToString, 0)
            adres1.Enabled = True
        Else
            adres1.Enabled = False
            adres1.Text = ""
        End If

        If adresBilgileri.Rows.Count > 2 Then
            adres2.Text = adresBilgileri.Rows(2)("ADRES_AD").ToString & "/".ToString & adresBilgileri.Rows(2)("ADRES").ToString & "/".ToString & adresBilgileri.Rows(2)("ILILCE").ToString
            adres2.Tag = Sabitler.Clng_(adresBilgileri.Rows(2)("ADRES_ID").ToString, 0)
            adres2.Enabled = True

        Else
            adres2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A returned row sets _paketNo. When DAKIKA is not null, the translated status is shown in red
    ''' markup, followed by the minutes and AD, and the row's CARI_ADRES address is selected. No row
    ''' resets _paketNo and the text and selects the first filled address. In call mode
    ''' EskiSiparisler runs next and, if history exists, reselects by the latest order's address, so
    ''' that selection is the one kept.
    ''' </summary>
    Private Sub AktifPaketDurumu(ByVal dbl As DataLayer)
        Dim dt As DataTable = dbl.GetDataTable("EXEC POS_ARAMA_PAKET_DURUMU @CARI=" & _cariId)
        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            _paketNo = Sabitler.Clng_(dt.Rows(0)("ID"), 0)

            If Not IsDBNull(dt.Rows(0)("DAKIKA")) Then
                PaketBilgisi.Text = "<size=10><color=Red>".ToString & Sabitler.Dil.Cevir(dt.Rows(0)("POS_PAKET_DURUMU").ToString, False) & "</color></size><br> ".ToString & dt.Rows(0)("DAKIKA").ToString & " ".ToString & Sabitler.Dil.Cevir("DAKIKA", False) & " / ".ToString & dt.Rows(0)("AD").ToString
            End If

            AdresiIddenAl(Sabitler.Clng_(dt.Rows(0)("CARI_ADRES"), 0))
        Else
            _paketNo = 0
            PaketBilgisi.Text = ""

            IlkDoluAdresiSec()
        End If
    End Sub

    ''' <summary>
    ''' Loads the customer's history and shows row 0 through Onceki at index 0, which also sets
    ''' Liste.Tag to 0.
    ''' </summary>
    Private Sub EskiSiparisler(ByVal dbl As DataLayer)
        _dtSiparisle = dbl.GetDataTable("EXEC POS_CARININ_SIPARISLERI @CARI=" & _cariId)
        If Not IsNothing(_dtSiparisle) AndAlso _dtSiparisle.Rows.Count > 0 Then
            If IsNothing(YemekSepeti) AndAlso IsNothing(NorsatiaPaket) Then
                AdresiIddenAl(Sabitler.Clng_(_dtSiparisle.Rows(0)("CARI_ADRES"), 0))
            End If
            Onceki(Sabitler.Clng_(_dtSiparisle.Rows(0)("ID"), 0), Sabitler.CBool_(_dtSiparisle.Rows(0)("KAPANDI"), False), 0)
        Else
            ' Without history there is nothing to page through, so both navigation buttons are
            ' disabled.
            ONCEKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the order's address as a customer address through ADRES_DEGIS_NORSATIA_PAKET. ID is
    ''' whatever adres2.Tag holds, which is the third saved address id when the lookup returned
    ''' three rows. ADRES is read from adres2.Text, so NorsatiaPaketAdresBilgileri must run first.
    ''' The saved record's id then goes back into adres2.Tag, so SeciliAdresinIdisiniVer returns it.
    ''' </summary>
    Private Sub NorsatiaPaketAdresiniGuncelle(ByVal dbl As DataLayer)
        Dim param As New Hashtable From {
            {"ID", Sabitler.Clng_(adres2.Tag, 0)},
            {"AD", "Norsatia paket"},
            {"CARI", _cariId},
            {"ADRES", adres2.Text},
            {"ILILCE", NorsatiaPaket.ilce},
            {"TELEFON_CEP", TELEFON_TXT.Text.Trim},
            {"GUN", 1},
            {"IS", "S"},
            {"TABLO", "CARI_ADRES"}
             }
        dbl.Save(New ArrayList From {param}, "ADRES_DEGIS_NORSATIA_PAKET", Nothing)
        adres2.Tag = dbl.KayitDurumu.Id
    End Sub

    ''' <summary>
    ''' Same save as the Norsatia variant, through ADRES_DEGIS_YEMEK, except that ILILCE comes from
    ''' Sabitler.IlIlce instead of the order.
    ''' </summary>
    Private Sub YemekSepetiAdresiniGuncelle(ByVal dbl As DataLayer)
        Dim param As New Hashtable From {
           {"ID", Sabitler.Clng_(adres2.Tag, 0)},
            {"AD", "Yemek sepeti"}, {"CARI", _cariId}, {"ADRES", adres2.Text}, {"ILILCE", Sabitler.IlIlce}, {"TELEFON_CEP", TELEFON_TXT.Text.Trim}, {"GUN", 1}, {"IS", "S"}, {"TABLO", "CARI_ADRES"}}
        dbl.Save(New ArrayList From {param}, "ADRES_DEGIS_YEMEK", Nothing)
        adres2.Tag = dbl.KayitDurumu.Id
    End Sub

    ''' <summary>
    ''' Joins the address, the directions only when non-empty, and ilce_il_ad with " / ". For
    ''' example, "A / B / C", or "A / C" when the directions are empty.
    ''' </summary>
    Private Sub NorsatiaPaketAdresBilgileri()
        If Not IsNothing(NorsatiaPaket) Then
            cariAdi.Text = NorsatiaPaket.musteri_ad
            adres2.Text = NorsatiaPaket.adres & " / ".ToString & If(NorsatiaPaket.adres_tarifi <> String.Empty, NorsatiaPaket.adres_tarifi & " / ".ToString, "") & NorsatiaPaket.ilce_il_ad
            adres2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' For example, Address "X", an empty description, Region "R" and City "C" give "X / R / C"; a
    ''' description "D" gives "X / D/R / C". PaketBilgisi shows the order total with the lira sign.
    ''' </summary>
    Private Sub YemekSepetiAdresBilgileri()
        If Not IsNothing(YemekSepeti) Then
            cariAdi.Text = YemekSepeti.CustomerName
            adres2.Text = YemekSepeti.Address & " / ".ToString & If(YemekSepeti.AddressDescription <> String.Empty, YemekSepeti.AddressDescription & "/".ToString, "") & YemekSepeti.Region & " / ".ToString & YemekSepeti.City
            PaketBilgisi.Text = YemekSepeti.OrderTotal.ToString & " ₺".ToString
            adres2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Receipt lines come from the YemekSepet instance chosen by DunkanIndex, keyed by MessageId.
    ''' Each quantity is rounded by YuvarlaSatir and right-aligned to 10 characters before the
    ''' product name.
    ''' </summary>
    Private Sub YemekSepetiUrunleri()
        If Not IsNothing(YemekSepeti) Then
            Liste.Text = YemekSepeti.DeliveryTime & vbCrLf & "Yemek sepeti sipariş içeriği".ToString & vbCrLf
            Dim fisIcerik As List(Of YsUrun) = YemekSepet.Instance(YemekSepeti.DunkanIndex).GetFisIcerigi(YemekSepeti.MessageId)
            For Each urun In fisIcerik
                Liste.Text += Sabitler.YuvarlaSatir(Sabitler.CDec_(urun.Quantity, 0D)).ToString.PadLeft(10) & " ".ToString & urun.Name.ToString & vbCrLf
            Next
        End If

        ' Online orders load no history, so navigation is always off in this mode.
        ONCEKI_SIPARIS.Enabled = False
        SONRAKI_SIPARIS.Enabled = False
    End Sub

    Private Sub NorsatiaPaketUrunleri()
        If Not IsNothing(NorsatiaPaket) Then
            Liste.Text = NorsatiaPaket.tarih & vbCrLf & "Norsatia paket sipariş içeriği".ToString & vbCrLf
            For Each urun In NorsatiaPaket.Urunler
                Liste.Text += Sabitler.YuvarlaSatir(Sabitler.CDec_(urun.miktar, 0D)).ToString.PadLeft(10) & " ".ToString & urun.ad & vbCrLf
            Next
        End If

        ONCEKI_SIPARIS.Enabled = False
        SONRAKI_SIPARIS.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears Liste and loads the lines of order id from the local database. The first row also
    ''' adds the date and a translated closed or active label chosen by kapali. Every row adds the
    ''' padded quantity and at most the first 40 characters of the name, trimmed. Any error is
    ''' swallowed, leaving Liste as far as it got and Liste.Tag unchanged.
    ''' </summary>
    Private Sub Onceki(ByVal id As Long, ByVal kapali As Boolean, ByVal sira As Integer)
        Try
            Liste.Text = ""
            Using dt As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_ONCEKI_SIPARISI @ID=" & id)
                If Not IsNothing(dt) Then
                    For i As Integer = 0 To dt.Rows.Count - 1
                        If i = 0 Then
                            Liste.Text += vbCrLf & dt.Rows(i)("TARIH").ToString
                            If kapali Then
                                Liste.Text += vbCrLf & Sabitler.Dil.Cevir("KAPALI", False)
                            Else
                                Liste.Text += vbCrLf & Sabitler.Dil.Cevir("SIPARIS_AKTIF", False)
                            End If
                        End If
                        Liste.Text += vbCrLf & Sabitler.YuvarlaSatir(Sabitler.CDec_(dt.Rows(i)("MIKTAR"), 0D)).ToString.PadLeft(10) & " ".ToString & Mid(dt.Rows(i)("AD").ToString, 1, 40).Trim
                    Next
                End If
                ' The index in _dtSiparisle is stored here, and the navigation handlers read it
                ' back as their position.
                Liste.Tag = sira
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer form prefilled with the phone and, in online mode, the name and the order
    ''' address in the second address slot. It returns Bilgi on OK, otherwise a new empty CariBilgi.
    ''' </summary>
    Private Function CariBilgiAl() As CariBilgi
        Using Carifrm
            Me.TopMost = False
            Carifrm.telefonCepTxt.Text = TELEFON_TXT.Text
            If Not IsNothing(YemekSepeti) Then
                Carifrm.cariAd.Text = YemekSepeti.CustomerName.ToString
                Carifrm.adres2.Text = "Yemek sepeti".ToString
                Carifrm.adresText2.Text = YemekSepeti.Address.ToString & " / ".ToString & YemekSepeti.AddressDescription.ToString & "/".ToString & YemekSepeti.Region & " / ".ToString & YemekSepeti.City
                Carifrm.adres2.Select()
            ElseIf Not IsNothing(NorsatiaPaket) Then
                Carifrm.cariAd.Text = NorsatiaPaket.musteri_ad
                Carifrm.adres2.Text = "Norsatia paket".ToString
                Carifrm.adresText2.Text = NorsatiaPaket.adres & " / ".ToString & If(NorsatiaPaket.adres_tarifi <> String.Empty, NorsatiaPaket.adres_tarifi & " / ".ToString, "") & NorsatiaPaket.ilce_il_ad
                Carifrm.adres2.Select()
            End If
            Carifrm.ShowDialog()
            If Carifrm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Return Carifrm.Bilgi
            End If
        End Using

        Return New CariBilgi
    End Function

    Private Sub Vazgec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VAZGEC.Click
        ' Records the caller as closed (1) in call mode, then sets both polling intervals to 60000
        ' ms when the integration is enabled and permitted; FormClosing restarts the timers.
        ArayaniKaydet(1)
        If Sabitler.YemekSepetiEntegrasyonuVarmi AndAlso Sabitler.Yetki.YemekSepetiSiparisiAlir Then
            AnaFrm.YemekSepetiTimer.Interval = 60000
        End If
        If Sabitler.NorsatiaPaketEntegrasyonuVarmi AndAlso Sabitler.Yetki.NorsatiaSiparisiAlir Then
            AnaFrm.NorsatiaPaketTimer.Interval = 60000
        End If
        Me.Close()
    End Sub

    Private Sub Beklet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEKLET.Click
        ' Same as Vazgec_Click except the caller is recorded with DURUM 0.
        ArayaniKaydet(0)
        If Sabitler.YemekSepetiEntegrasyonuVarmi AndAlso Sabitler.Yetki.YemekSepetiSiparisiAlir Then
            AnaFrm.YemekSepetiTimer.Interval = 60000
        End If
        If Sabitler.NorsatiaPaketEntegrasyonuVarmi AndAlso Sabitler.Yetki.NorsatiaSiparisiAlir Then
            AnaFrm.NorsatiaPaketTimer.Interval = 60000
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only in call mode inserts a POS_ARAYAN row with the customer id (0 if unknown), phone, name,
    ''' DURUM = kapali and YS_MessageId 0. Single quotes in text are doubled, so O'Neil is stored
    ''' through the literal 'O''Neil'. Afterwards the main form's caller list is refreshed.
    ''' </summary>
    Private Sub ArayaniKaydet(ByVal kapali As Integer)
        If IsNothing(YemekSepeti) AndAlso IsNothing(NorsatiaPaket) Then
            Dim sec As String = "INSERT INTO POS_ARAYAN (KARTID,TELEFON,KART,DURUM,YS_MessageId) VALUES(" & _cariId & ",'" & TELEFON_TXT.Text.Replace("'", "''") & "','" & cariAdi.Text.Replace("'", "''") & "'," & kapali & ",0)"
            Sabitler.DblLocal.SaveRow(sec, True)
            AnaFrm.Arayanlari_listele()
        End If
    End Sub

    Private Sub OncekiSiparis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ONCEKI_SIPARIS.Click
        Dim sira As Integer = Sabitler.CInt_(Liste.Tag, 0)

        ' Steps to index sira + 1 when it exists; for example, with 3 rows, sira 1 shows row 2,
        ' and at sira 2 nothing happens.
        If sira < _dtSiparisle.Rows.Count - 1 Then
            Onceki(Sabitler.Clng_(_dtSiparisle.Rows(sira + 1)(0), 0), Sabitler.CBool_(_dtSiparisle.Rows(sira + 1)(1), False), sira + 1)
            AdresiIddenAl(Sabitler.Clng_(_dtSiparisle.Rows(sira + 1)(2), 0))
        End If
    End Sub

    Private Sub SonrakiSiparis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SONRAKI_SIPARIS.Click
        Dim sira As Integer = Sabitler.CInt_(Liste.Tag, 0)

        ' Steps toward index 0; at 0 nothing happens.
        If sira > 0 Then
            Onceki(Sabitler.Clng_(_dtSiparisle.Rows(sira - 1)(0), 0), Sabitler.CBool_(_dtSiparisle.Rows(sira - 1)(1), False), sira - 1)
            AdresiIddenAl(Sabitler.Clng_(_dtSiparisle.Rows(sira - 1)(2), 0))
        End If
    End Sub

    ''' <summary>
    ''' Passes the order identifiers to the reject form. On OK the form closes after refreshing the
    ''' caller list; ArayaniKaydet writes nothing here because an online order is set.
    ''' </summary>
    Private Sub YemekSepetiRed(ByVal sender As Object, ByVal e As EventArgs) Handles YS_RED.Click
        If Not IsNothing(YemekSepeti) OrElse Not IsNothing(NorsatiaPaket) Then
            Using redFrm As New yemesepeti_red
                Me.TopMost = False
                If Not IsNothing(YemekSepeti) Then
                    redFrm.YsOrderid = YemekSepeti.OrderId
                    redFrm.YsMesajId = YemekSepeti.MessageId
                    redFrm.YsDukkanIndex = YemekSepeti.DunkanIndex
                End If

                If Not IsNothing(NorsatiaPaket) Then
                    redFrm.NorsatiaPaketId = NorsatiaPaket.id
                End If

                redFrm.ShowDialog()
                redFrm.TopMost = True
                Me.TopMost = True
                If redFrm.DialogResult = Windows.Forms.DialogResult.OK Then
                    ArayaniKaydet(1)
                    AnaFrm.Arayanlari_listele()
                    Me.Close()
                Else
                    Me.TopMost = True
                End If
            End Using
        End If
    End Sub

    Private Sub DUZELET_Click(sender As Object, e As EventArgs) Handles DUZELET.Click
        ' With sync enabled, a red server-connection indicator on the main form blocks customer
        ' editing.
        If Sabitler.EszamanlamaVarmi AndAlso AnaFrm.SERVER_BAGALNTI_VARMI.BackColor = Color.Red Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "OFLINE_CARI_ACAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If

        Dim adresId As Long
        Using f As New Carifrm
            Me.TopMost = False
            ' A known customer is loaded into the form by id; otherwise it is prefilled the same
            ' way as in CariBilgiAl.
            If _cariId > 0 Then
                f.Id = _cariId
                f.Bul(-1)
            Else
                Me.TopMost = False
                f.telefonCepTxt.Text = TELEFON_TXT.Text

                If Not IsNothing(YemekSepeti) Then
                    f.cariAd.Text = YemekSepeti.CustomerName.ToString
                    f.adres2.Text = "Yemek sepeti".ToString
                    f.adresText2.Text = YemekSepeti.Address.ToString & " / ".ToString & YemekSepeti.AddressDescription.ToString & "/".ToString & YemekSepeti.Region & " / ".ToString & YemekSepeti.City
                    f.adres2.Select()
                ElseIf Not IsNothing(NorsatiaPaket) Then
                    f.cariAd.Text = NorsatiaPaket.musteri_ad
                    f.adres2.Text = "Norsatia paket".ToString
                    f.adresText2.Text = NorsatiaPaket.adres & " / ".ToString & If(NorsatiaPaket.adres_tarifi <> String.Empty, NorsatiaPaket.adres_tarifi & " / ".ToString, "") & NorsatiaPaket.ilce_il_ad
                    f.adres2.Select()
                End If
            End If
            f.ShowDialog()
            If f.DialogResult = System.Windows.Forms.DialogResult.OK Then
                _cariId = f.Id
                adresId = f.Bilgi.Adres
            Else
                Me.TopMost = True
                Exit Sub
            End If
        End Using
        ' Bul searches again by phone, not by the returned id, so row 0 of that lookup sets
        ' _cariId again; in online mode it also saves the order address again. The chosen address
        ' is selected only after the radios are refilled.
        Bul()
        AdresiIddenAl(adresId)

        Me.TopMost = True
    End Sub

    ''' <summary>
    ''' Releases mouse capture on the pressed control and hands a synthesized message to the form's
    ''' default window procedure, so the form handles the press on these controls.
    ''' </summary>
    Private Sub FormTasi(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cariAdi.MouseDown, FK_ARAMA.MouseDown, TELEFON_TXT.MouseDown
        sender.Capture = False
        Dim m As Message = Message.Create(Me.Handle, &HA1S, New IntPtr(2), IntPtr.Zero)
        Me.DefWndProc(m)
    End Sub

    Private Sub Arama_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub

    Private Sub Arama_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Compares the id with each radio's Tag in order adres0, adres1, adres2; for example, id 57
    ''' equal to adres1.Tag checks adres1. An id of 0 or no match falls back to the first filled
    ''' address.
    ''' </summary>
    Private Sub AdresiIddenAl(ByVal adresId As Long)
        If adresId <> 0 Then
            If Sabitler.Clng_(adres0.Tag, 0) = adresId Then
                adres0.Checked = True
            ElseIf Sabitler.Clng_(adres1.Tag, 0) = adresId Then
                adres1.Checked = True
            ElseIf Sabitler.Clng_(adres2.Tag, 0) = adresId Then
                adres2.Checked = True
            Else
                IlkDoluAdresiSec()
            End If
        Else
            IlkDoluAdresiSec()
        End If
    End Sub

    ''' <summary>
    ''' Checks the first radio with non-blank text; when all three are blank, the current selection
    ''' is left as it is.
    ''' </summary>
    Private Sub IlkDoluAdresiSec()
        If adres0.Text.Trim <> "" Then
            adres0.Checked = True
        ElseIf adres1.Text.Trim <> "" Then
            adres1.Checked = True
        ElseIf adres2.Text.Trim <> "" Then
            adres2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the Tag of the radio that is both checked and enabled. A checked but disabled radio
    ''' is skipped, so if adres1 is checked but disabled, adres0's id is returned.
    ''' </summary>
    Public Function SeciliAdresinIdisiniVer() As Long
        If adres0.Checked AndAlso adres0.Enabled Then
            Return Sabitler.Clng_(adres0.Tag, 0)
        ElseIf adres1.Checked AndAlso adres1.Enabled Then
            Return Sabitler.Clng_(adres1.Tag, 0)
        ElseIf adres2.Checked AndAlso adres2.Enabled Then
            Return Sabitler.Clng_(adres2.Tag, 0)
        Else
            Return Sabitler.Clng_(adres0.Tag, 0)
        End If
    End Function

    ''' <summary>
    ''' The polling timers are restarted only when the integration and permission hold; otherwise
    ''' they stay stopped since Load.
    ''' </summary>
    Private Sub Arama_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FormAcikmiKotrol.Stop()
        FormAcikmiKotrol.Enabled = False

        If Sabitler.YemekSepetiEntegrasyonuVarmi AndAlso Sabitler.Yetki.YemekSepetiSiparisiAlir Then
            AnaFrm.YemekSepetiTimer.Start()
        End If
        If Sabitler.NorsatiaPaketEntegrasyonuVarmi AndAlso Sabitler.Yetki.NorsatiaSiparisiAlir Then
            AnaFrm.NorsatiaPaketTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Keeps polling until Pos_ekrani is closed or its Id is back to 0, then re-enables the two
    ''' buttons and stops itself.
    ''' </summary>
    Private Sub FormAcikmiKotrol_Tick(sender As Object, e As EventArgs) Handles FormAcikmiKotrol.Tick
        If Sabitler.FormAcikmi(Pos_ekrani.Name.ToString) Then
            If Pos_ekrani.Id = 0 Then
                PAKET_AKTAR.Enabled = True
                YENI.Enabled = True
                FormAcikmiKotrol.Stop()
                FormAcikmiKotrol.Enabled = False
            End If
        Else
            PAKET_AKTAR.Enabled = True
            YENI.Enabled = True
            FormAcikmiKotrol.Stop()
            FormAcikmiKotrol.Enabled = False
        End If
    End Sub
End Class
