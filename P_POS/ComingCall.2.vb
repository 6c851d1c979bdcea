''' <summary>
''' Shows a pop-up for one incoming phone call or delivery-platform order, finds the matching saved
''' customer, and hands the chosen customer and address to the sales screen (Pos_ekrani). Load sets
''' the header, logo and sound. It then calls Bul, which looks the customer up by phone number, or
''' by card number when EntOrder is set. A hit fills up to three address slots and then shows either
''' the platform order lines or the customer's earlier orders; a miss only picks a slot. _cariId,
''' the slot Tags, _paketNo and Liste.Tag are the state these steps share, so Bul must run before
''' any button reads them. The new and transfer buttons are enabled or disabled by the shared
''' CallerState event, which is subscribed in Load and removed in FormClosing.
''' </summary>
Public Class ComingCall

    ''' <summary>
    ''' Nothing means a plain phone call; otherwise it holds a platform order. It must be set before
    ''' Load, which reads it, and most methods branch on it.
    ''' </summary>
    Public EntOrder As CallerEntInfo
    ''' <summary>
    ''' When False, Load skips every sound, both the platform sounds and the phone ding.
    ''' </summary>
    Public Sound As Boolean = True
    Private _comingCallConut As Integer = 0
    ''' <summary>
    ''' Assigning adds Value to the running count instead of replacing it, so assigning 1 twice
    ''' leaves 2. Every assignment also rebuilds the header suffix.
    ''' </summary>
    Public Property ComingCallCount As Integer
        Get
            Return _comingCallConut
        End Get
        Set
            _comingCallConut += Value
            ' Keeps the header text before its first '(' and appends the position from
            ' CallerManeger, the count and the balance again. Repeated assignments therefore
            ' replace the old suffix instead of stacking a new one.
            FK_ARAMA.Text = FK_ARAMA.Text.Split("("c)(0) & "  (" & CallerManeger.GetInstance.Sequence(Me).ToString & ")(#" & _comingCallConut & ") " & _cariBakiye
        End Set
    End Property
    ''' <summary>
    ''' Taken from CallerState.GetInstance in Load. The handler is attached by hand there and
    ''' detached in FormClosing.
    ''' </summary>
    Dim WithEvents CallerState As CallerState

    Private Sub Arama_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The handler added here keeps the shared CallerState pointing at this form until
        ' FormClosing removes it.
        Me.CallerState = P_POS.CallerState.GetInstance
        AddHandler Me.CallerState.PosEkraniChanged, AddressOf CallerState_PosEkraniStateDegisti

        TopMost = True
        Bul()
        Sabitler.Dil.Change(Me)

        If Not IsNothing(EntOrder) Then
            ' Each listed firm sets a logo, an optional sound and the header text. A firm not
            ' listed here keeps the existing header and plays no sound.
            Select Case EntOrder.Entegrasyon.EntInfo.Firma
                Case Entegrasyon.EntFirma.Trendyol
                    FK_ARAMA.Appearance.Image = My.Resources.trendyollogo
                    If Sound Then SesVerEnt.GetInstance.SesVer("tredyol.wav")
                    FK_ARAMA.Text = "Trendyol"
                Case Entegrasyon.EntFirma.YemekSepeti, Entegrasyon.EntFirma.YemekSepetiPaket
                    FK_ARAMA.Appearance.Image = My.Resources.Yemeksepeti
                    If Sound Then SesVerEnt.GetInstance.SesVer("ys.wav")
                    FK_ARAMA.Text = "Yemek Sepeti"
                Case Entegrasyon.EntFirma.Getir
                    FK_ARAMA.Appearance.Image = My.Resources.getir
                    If Sound Then SesVerEnt.GetInstance.SesVer("getir.wav")
                    FK_ARAMA.Text = "Getir"
                Case Entegrasyon.EntFirma.Burdanbi
                    FK_ARAMA.Appearance.Image = My.Resources.burdanbi
                    If Sound Then SesVerEnt.GetInstance.SesVer("ys.wav")
                    ' For this firm only, the platform order Id is shown in the header.
                    FK_ARAMA.Text = "Burdanbi refNo : " + EntOrder.Order.Id.ToString
                Case Entegrasyon.EntFirma.Erp12Paket
                    FK_ARAMA.Appearance.Image = My.Resources._48b
                    If Sound Then SesVerEnt.GetInstance.SesVer("ys.wav")
                    FK_ARAMA.Text = "Ralvanor paket"
                Case Entegrasyon.EntFirma.MigrosYemekPaket
                    FK_ARAMA.Appearance.Image = My.Resources.migrosYemek
                    If Sound Then SesVerEnt.GetInstance.SesVer("my.wav")
                    FK_ARAMA.Text = "Migros Yemek"
            End Select
        Else
            ' A phone call has no platform order to reject. The reject button is hidden and its
            ' column is collapsed to zero width so the other buttons take its space.
            YS_RED.Visible = False
            butonpanel.ColumnStyles(0).Width = 0
            If Sound Then SesVerEnt.GetInstance.SesVerDing()
        End If

        ' Appends "  (position)(#count) balance". For example, position 2, count 0 and balance
        ' "150" give "Getir  (2)(#0) 150". When no customer was found, _cariBakiye is Nothing and
        ' adds nothing.
        FK_ARAMA.Text &= "  (" & CallerManeger.GetInstance.Sequence(Me).ToString & ")(#" & ComingCallCount & ") " & _cariBakiye
    End Sub

    ''' <summary>
    ''' Müşteri Ekranında arayan telefondan kayıtlı ise gerekli işlemleri yapar
    ''' </summary>
    Sub Bul()

        ' A phone call is looked up by its normalised number through POS_TELEFONDAN_ARA. A
        ' platform order is looked up by the platform card number through POS_GETIR_ARA instead.
        ' Any exception is swallowed, which leaves the form as it was.
        Using DataLayer As New LocalDataLayer
            Try
                Dim sql As String = "POS_TELEFONDAN_ARA"
                Dim param As Hashtable = New Hashtable From {{"TELEFON", GetTelefonNo()}}

                If Not IsNothing(EntOrder) Then
                    sql = "POS_GETIR_ARA"
                    param = New Hashtable From {{"KART_NO", EntOrder.Order.Custemer.CardNumber}}
                End If

                Using result = DataLayer.GetDataTable(sql, param)
                    ' A returned table fills the address slots and then the order context. Without
                    ' one, AdresBilgileri(False) takes the unsaved-customer path.
                    If result.NotNothing Then
                        KayitliAdresBilgileriniAl(result.Value)
                        AdresBilgileri()
                    Else
                        AdresBilgileri(False)
                    End If
                    Return
                End Using
            Catch
            End Try
        End Using
    End Sub
    Private Function GetTelefonNo() As String
        ' Only spaces are removed, so "0532 123 45 67" becomes "05321234567". Dashes or other
        ' separators stay in the number.
        Return TELEFON_TXT.Text.Trim.Replace(" ", "")
    End Function

    ''' <summary>
    ''' 0 means no saved customer. Callers test it with If _cariId, where any nonzero value counts
    ''' as True.
    ''' </summary>
    Private _cariId As Int64 = 0
    ''' <summary>
    ''' Set when the customer form of DUZELET_Click closes with OK, so the Bul that follows keeps the
    ''' name saved there.
    ''' </summary>
    Private _cariAdiDuzeltildi As Boolean
    ''' <summary>
    ''' Balance text from CariBakiye for the found customer. It is appended to the header.
    ''' </summary>
    Private _cariBakiye As String

    ''' <summary>
    ''' One row per saved address. The name, group, customer id and balance come from row 0. Rows 0
    ''' to 2 fill adres0 to adres2, and any further rows are ignored. Each slot's Tag holds its
    ''' ADRES_ID, which AdresiIddenAl and SeciliAdresinIdisiniVer later match and return.
    ''' </summary>
    Private Sub KayitliAdresBilgileriniAl(ByVal dataTable As DataTable)
        cariAdi.Text = dataTable.Rows(0).Item("AD").ToString
        adres0.Text = GetAdres(dataTable, 0)


        adres0.Tag = dataTable.Rows(0).Item("ADRES_ID").ToString.Clng_
        ' Wraps the group name in size markup, so the label renders it as formatted text.
        grupAdi.Text = "<size=10>" & dataTable.Rows(0).Item("CARI_GRUP").ToString.FirstUppercase & " </size>"
        _cariId = dataTable.Rows(0).Item("ID").ToString.Clng_
        _cariBakiye = CariBakiye.GetInstance.Bakiye(_cariId)


        ' A missing second row disables adres1, so SeciliAdresinIdisiniVer will not return its
        ' stale Tag.
        If dataTable.Rows.Count > 1 Then
            adres1.Text = GetAdres(dataTable, 1)
            adres1.Tag = dataTable.Rows(1).Item("ADRES_ID").ToString.Clng_
            adres1.Enabled = True
        Else
            adres1.Enabled = False
            adres1.Text = String.Empty
        End If

        ' A missing third row only clears adres2; its Enabled state is left as it was.
        ' AdresGuncelle returns early when adres2 is empty.
        If dataTable.Rows.Count > 2 Then
            adres2.Text = GetAdres(dataTable, 2)
            adres2.Tag = dataTable.Rows(2).Item("ADRES_ID").ToString.Clng_
            adres2.Enabled = True
        Else
            adres2.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Joins the columns as "ADRES_AD/ADRES/ILILCE". ReplaceAdresText later strips the leading name
    ''' and slash from this format.
    ''' </summary>
    Private Shared Function GetAdres(dataTable As DataTable, rowId As Integer) As String
        Return dataTable.Rows(rowId).Item("ADRES_AD").ToString & "/".ToString & dataTable.Rows(rowId).Item("ADRES").ToString & "/".ToString & dataTable.Rows(rowId).Item("ILILCE").ToString
    End Function

    ''' <summary>
    ''' Id of the customer's active package order, or 0 when there is none. PaketAktarEvent passes
    ''' it to the sales screen as Pos_ekrani.Id.
    ''' </summary>
    Dim _paketNo As Int64 = 0
    ''' <summary>
    ''' On a hit, stores the active package id and selects that package's address. The status line
    ''' with minutes and AD is written only when DAKIKA is not null. Without a result, it clears the
    ''' package state and falls back to the first filled slot.
    ''' </summary>
    Private Sub AktifPaketDurumu()
        Using result = Sabitler.DblLocal.GetDataTable("EXEC POS_ARAMA_PAKET_DURUMU @CARI=" & _cariId)
            If result.NotNothing Then
                _paketNo = Sabitler.Clng_(result.Value.Rows(0).Item("ID"), 0)
                If Not IsDBNull(result.Value.Rows(0).Item("DAKIKA")) Then PaketBilgisi.Text = "<size=9><color=blue>".ToString & Sabitler.Dil.Cevir(result.Value.Rows(0).Item("POS_PAKET_DURUMU").ToString, False) & "</color></size><br> ".ToString & result.Value.Rows(0).Item("DAKIKA").ToString & " ".ToString & Sabitler.Dil.Cevir("DAKIKA", False) & " / ".ToString & result.Value.Rows(0).Item("AD").ToString
                AdresiIddenAl(Sabitler.Clng_(result.Value.Rows(0).Item("CARI_ADRES"), 0))
            Else
                _paketNo = 0
                PaketBilgisi.Text = String.Empty
                IlkDoluAdresiSec()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Earlier orders of the customer. Item 0 is shown first, and Liste.Tag holds the index of the
    ''' order on screen.
    ''' </summary>
    Private _carininOncekiSiparisleri As List(Of PosCarininSiparisleri)
    ''' <summary>
    ''' Runs after AktifPaketDurumu in AdresBilgileri. When earlier orders exist, the address
    ''' selection made here replaces the one picked from the active package.
    ''' </summary>
    Private Sub EskiSiparisler()
        _carininOncekiSiparisleri = DataDapper.GetList(Of PosCarininSiparisleri)("EXEC POS_CARININ_SIPARISLERI @CARI=" & _cariId)
        If Not IsNothing(_carininOncekiSiparisleri) AndAlso _carininOncekiSiparisleri.Count > 0 Then

            ' For phone calls, selects the address used by the order at index 0.
            If IsNothing(EntOrder) Then AdresiIddenAl(_carininOncekiSiparisleri.Item(0).CARI_ADRES.Clng_)
            EskiSiparisBilgileriniEkranaAl(_carininOncekiSiparisleri.Item(0), 0)
        Else
            ' With no earlier orders, both navigation buttons are disabled and show the end
            ' arrows.
            ONCEKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Image = My.Resources.arrow_son
            ONCEKI_SIPARIS.Image = My.Resources.arrow_ilk

        End If
    End Sub
    ''' <summary>
    ''' Saves the text of adres2, minus its name prefix, as the customer's address named adresName.
    ''' It updates the row whose id is adres2.Tag, and an empty adres2 saves nothing. An ilce of 0
    ''' falls back to Sabitler.IlIlce.
    ''' </summary>
    Private Sub AdresGuncelle(adresName As String, Optional ilce As Int64 = 0)

        If Not adres2.Text.Length > 0 Then Return
        Dim _adres As String = ReplaceAdresText(adresName)

        Dim param As New Hashtable From {
            {"ID", Sabitler.Clng_(adres2.Tag, 0)},
            {"AD", adresName},
            {"CARI", _cariId},
            {"ADRES", _adres},
            {"ILILCE", If(ilce = 0, Sabitler.IlIlce, ilce)},
            {"TELEFON_CEP", TELEFON_TXT.Text.Trim},
            {"GUN", 1},
            {"IS", "S"},
            {"TABLO", "CARI_ADRES"}}

        Using DataLayer As LocalDataLayer = New LocalDataLayer
            DataLayer.Save(New ArrayList From {param}, "ADRES_DEGIS " & adresName, Nothing)
            ' Stores the id reported by the data layer in adres2.Tag, so later selection by id
            ' finds the saved row.
            adres2.Tag = DataLayer.KayitDurumu.Id
        End Using
    End Sub

    ''' <summary>
    ''' Strips the name prefix and one following "/" up to twice. For example, with adresName
    ''' "Getir", the text "Getir/Getir/X/Y" becomes "X/Y". Text that does not start with the name is
    ''' returned unchanged.
    ''' </summary>
    Private Function ReplaceAdresText(adresName As String) As String
        Dim _adres As String = adres2.Text

        If _adres.StartsWith(adresName) Then
            _adres = Mid(_adres, adresName.Length + 1, _adres.Length - adresName.Length)
            If _adres.StartsWith("/") Then _adres = Mid(_adres, 2, _adres.Length)
            If _adres.StartsWith(adresName) Then
                _adres = Mid(_adres, adresName.Length + 1, _adres.Length - adresName.Length)
                If _adres.StartsWith("/") Then _adres = Mid(_adres, 2, _adres.Length)
            End If
        End If
        Return _adres
    End Function

    Private Sub CariAdiniDegis(ad As String)
        ' Runs only for a saved customer (nonzero _cariId). Single quotes in the name are doubled
        ' before they go into the SQL literal.
        If _cariId Then
            Dim UpdateSQL = "UPDATE CARI SET AD ='" & Replace(ad, "'", "''") & "' WHERE ID=" & _cariId
            Sabitler.DblLocal.SaveRow(UpdateSQL, True)
        End If
    End Sub


    ''' <summary>
    ''' kayitli tells whether Bul found a saved customer.
    ''' </summary>
    Private Sub AdresBilgileri(Optional kayitli As Boolean = True)
        If Not IsNothing(EntOrder) Then
            ' AdresEnt must run before AdresGuncelle, because it puts the platform address into
            ' adres2, and that text is what gets saved.
            AdresEnt()
            If kayitli Then
                AdresGuncelle("Getir")
            End If
            ' A platform order always selects adres2, which now holds the platform address, and
            ' shows the order lines instead of earlier orders.
            adres2.Checked = True
            UrunlerEnt()
        Else
            If kayitli Then
                AktifPaketDurumu()
                EskiSiparisler()
            Else
                ' An unknown caller has no package or earlier orders to load, so only the first
                ' slot is selected.
                adres0.Checked = True

            End If
        End If
    End Sub

    Private Sub AdresEnt()
        ' Compares before cariAdi is overwritten below. The saved customer is renamed only when
        ' the platform sends a different, non-empty name and the name was not just saved in the
        ' customer form.
        If _cariId > 0 AndAlso Not _cariAdiDuzeltildi AndAlso EntOrder.Order.Custemer.CustomerName.ExNotEmpty() AndAlso cariAdi.Text.Trim <> EntOrder.Order.Custemer.CustomerName Then
            CariAdiniDegis(EntOrder.Order.Custemer.CustomerName)
        End If

        ' The platform address replaces adres2 only when it is non-empty. Otherwise the third
        ' saved address stays in place.
        Dim adres = EntOrder.Order.Custemer.Adres
        cariAdi.Text = EntOrder.Order.Custemer.CustomerName
        If adres.ExNotEmpty Then adres2.Text = adres
        ' PaketBilgisi shows the platform order total with a lira sign.
        PaketBilgisi.Text = EntOrder.Order.Toplam.ToString & " ₺".ToString
    End Sub
    ''' <summary>
    ''' The total is rounded and formatted with Sabitler.YuvarlamasayisiAlt decimals, so a value of
    ''' 2 gives "N2". Each product line puts the rounded quantity right-aligned in 10 characters
    ''' before the name. The navigation buttons are disabled because the list shows the platform
    ''' order, not the order history.
    ''' </summary>
    Private Sub UrunlerEnt()
        Liste.Items.Add("Sipariş içeriği")
        Liste.Items.Add("Fiş tutarı : " & Sabitler.Yuvarla(EntOrder.Order.Toplam).ToString("N" & Sabitler.YuvarlamasayisiAlt))
        For Each item In EntOrder.Order.Products
            Liste.Items.Add(Sabitler.YuvarlaSatir(Sabitler.CDec_(item.Miktar, 0)).ToString.PadLeft(10) & " ".ToString & item.Ad)
        Next

        ONCEKI_SIPARIS.Enabled = False
        SONRAKI_SIPARIS.Enabled = False
    End Sub

    Private Sub PaketAktarEvent()
        ' On Error Resume Next lets every later step run even if an earlier one throws. Err.Clear
        ' at the end resets the error state.
        On Error Resume Next
        Dim gelencek_adres As Int64
        ' With no saved customer, the customer form is opened. If it is cancelled, the CariBilgi
        ' that comes back has no data from the form, and its Id decides whether the sales screen
        ' opens.
        If _cariId = 0 Then
            Dim cari As CariBilgi = CariBilgiAl()
            Me._cariId = cari.Id
            gelencek_adres = cari.Adres
            cariAdi.Text = cari.Ad
        Else
            gelencek_adres = SeciliAdresinIdisiniVer()
        End If
        ArayaniKaydet()
        ' Opens the sales screen as a package transfer (type 3) on the active package _paketNo.
        ' When there is no active package, the customer and address are handed over through the
        ' PakettenGelen properties instead.
        If _cariId Then
            Pos_ekrani.Yeni(Nothing, _cariId, gelencek_adres, -1, "", "")
            Pos_ekrani.Id = _paketNo
            If _paketNo = 0 Then
                Pos_ekrani.PakettenGelenCari = _cariId
                Pos_ekrani.PakettenGelenAdres = gelencek_adres
            End If
            Pos_ekrani.PosSiparisTipi = 3 'paket aktar
            Pos_ekrani.TekrarlanacakSiparisId = 0
            ' This form closes before the sales screen is shown modally. If the sales screen is
            ' already open, AlYadaBul is called on it instead.
            Me.Close()
            If Not Sabitler.IsOpenedForm("Pos_ekrani") Then
                Pos_ekrani.ShowDialog(AnaFrm)
            Else
                Pos_ekrani.AlYadaBul()
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
        Err.Clear()
    End Sub

    Private Sub Paketaktar_Click(sender As Object, e As EventArgs) Handles PAKET_AKTAR.Click
        Command.Execute(Sub() BirlestirKaydet())
    End Sub
    ''' <summary>
    ''' A platform order is saved without opening the sales screen (yaz True), and the form closes.
    ''' A phone call takes the package transfer path.
    ''' </summary>
    Private Sub BirlestirKaydet()

        If Not IsNothing(EntOrder) Then
            _saveEntOrderOpenForm(False, True)
            Return
        End If
        PaketAktarEvent()
    End Sub

    Private Sub Yeni_Click(sender As Object, e As EventArgs) Handles YENI.Click
        Command.Execute(Sub() YeniKaydet())
    End Sub
    ''' <summary>
    ''' A platform order is saved and opened in the sales screen. A phone call starts a new package
    ''' order.
    ''' </summary>
    Private Sub YeniKaydet()

        If Not IsNothing(EntOrder) Then
            _saveEntOrderOpenForm(True)
            Return
        End If
        YeniPaketEvent()
    End Sub

    Private Sub _saveEntOrderOpenForm(openSatisEkrani As Boolean, Optional yaz As Boolean = False)
        ' Looks for an existing POS_GECICI row for this firm and platform order Id, so pressing
        ' the button again reuses that row instead of saving the order twice.
        Dim entId As Int64 = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE ENT_FIRMA_ID = " & EntOrder.Entegrasyon.EntInfo.Id & " AND ENT_ID='" & Replace(EntOrder.Order.Id, "'", "''") & "'")
        If entId = 0 Then
            Using kayit = New OtomatiKayit(EntOrder.Order, EntOrder.Entegrasyon)
                ' A non-numeric value in sayi counts as 0. A result of 0 means the save failed,
                ' and the message below is shown.
                entId = kayit.Kaydet(Sabitler.Conv.CInt_(sayi.Text, 0), yaz, False)
            End Using
            If entId = 0 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If
        ' Opens the saved record in the sales screen as a package order with service selection
        ' locked. Every other path, including a failed save, simply closes this form.
        If entId > 0 Then
            If openSatisEkrani Then
                Pos_ekrani.Yeni(Nothing, 0, 0, -1, "", "")
                Pos_ekrani.Id = entId
                Pos_ekrani.PosSiparisTipi = 3 'paket
                Pos_ekrani.PAKET_SERVIS_SEC.Enabled = False
                Me.Close()
                If Not Sabitler.IsOpenedForm("Pos_ekrani") Then
                    Pos_ekrani.ShowDialog(AnaFrm)
                    Return
                End If
                Pos_ekrani.AlYadaBul()
                Return
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same flow as PaketAktarEvent, but it starts a new package order (type 2, Id 0) and passes
    ''' the name and phone along. Any exception shows the "customer record required" message.
    ''' </summary>
    Private Sub YeniPaketEvent()

        Dim gelencek_adres As Int64
        Try
            If _cariId = 0 Then
                Dim cari As CariBilgi = CariBilgiAl()
                Me._cariId = cari.Id
                gelencek_adres = cari.Adres
                cariAdi.Text = cari.Ad
            Else
                gelencek_adres = SeciliAdresinIdisiniVer()
            End If

            ArayaniKaydet()
            If _cariId Then
                Pos_ekrani.Yeni(Nothing, _cariId, gelencek_adres, -1, cariAdi.Text.Trim, "")
                Pos_ekrani.PakettenGelenCari = _cariId
                Pos_ekrani.PakettenGelenAdres = gelencek_adres
                Pos_ekrani.PakettenGelenTelefon = TELEFON_TXT.Text
                Pos_ekrani.Id = 0
                Pos_ekrani.PosSiparisTipi = 2 'paket
                Pos_ekrani.TekrarlanacakSiparisId = 0
                Me.Close()
                If Not Sabitler.IsOpenedForm("Pos_ekrani") Then
                    Pos_ekrani.ShowDialog(AnaFrm)
                Else
                    Pos_ekrani.AlYadaBul()
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End Try
    End Sub
    Private Function CariBilgiAl() As CariBilgi
        ' The default Carifrm instance is disposed when the Using block ends. All call windows
        ' drop TopMost while the form is open so it is not hidden behind them, and TopMost is
        ' restored afterwards.
        Using Carifrm
            CallerManeger.GetInstance.TopMost(False)
            Carifrm.telefonCepTxt.Text = TELEFON_TXT.Text
            Carifrm.Engegtasyon = Not IsNothing(EntOrder)

            ' For a platform order, the customer form is prefilled with the platform name, card
            ' number and address under the address name "Getir".
            If Not IsNothing(EntOrder) Then
                Dim adres = EntOrder.Order.Custemer.Adres
                Carifrm.cariAd.Text = EntOrder.Order.Custemer.CustomerName
                Carifrm.adres2.Text = "Getir"
                If adres.ExNotEmpty Then Carifrm.adresText2.Text = adres

                Carifrm.adres2.Select()
                Carifrm.kartNoTxt1.Text = EntOrder.Order.Custemer.CardNumber
            End If

            Carifrm.ShowDialog()
            CallerManeger.GetInstance.TopMost(True)
            ' Bilgi is returned only on OK. Any other result returns a new, empty CariBilgi.
            If Carifrm.DialogResult = Windows.Forms.DialogResult.OK Then Return Carifrm.Bilgi
        End Using
        Return New CariBilgi
    End Function

    Private Sub Vazgec_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ArayaniKaydet()
        Me.Close()
    End Sub

    Private Sub Beklet_Click(sender As Object, e As EventArgs) Handles BEKLET.Click
        ' Postpones the platform order, then records the caller with DURUM 0 instead of the
        ' default 1.
        If Not IsNothing(EntOrder) Then EntOrder.Ertele()
        ArayaniKaydet(0)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs only for phone calls. It inserts the caller with the customer id (0 when unknown), the
    ''' phone number, the shown name and kapali as DURUM, then refreshes AnaFrm's caller list.
    ''' </summary>
    Private Sub ArayaniKaydet(Optional kapali As Integer = 1)
        If IsNothing(EntOrder) Then
            Dim saveSql = "INSERT INTO POS_ARAYAN (KARTID,TELEFON,KART,DURUM,YS_MessageId) VALUES(" & _cariId & ",'" & Replace(TELEFON_TXT.Text, "'", "''") & "','" & Replace(cariAdi.Text, "'", "''") & "'," & kapali & ",0)"
            Sabitler.DblLocal.SaveRow(saveSql, True)
            AnaFrm.Arayanlari_listele()
        End If
    End Sub

    ''' <summary>
    ''' Moves to index + 1 and stops at the last index. For example, with 3 orders and Tag 2,
    ''' nothing happens. A non-numeric Tag counts as 0.
    ''' </summary>
    Private Sub OncekiSiparis_Click(sender As Object, e As EventArgs) Handles ONCEKI_SIPARIS.Click
        Dim id As Integer = Sabitler.CInt_(Liste.Tag, 0)
        If id < _carininOncekiSiparisleri.Count - 1 Then
            Dim idx As Integer = id + 1
            EskiSiparisBilgileriniEkranaAl(_carininOncekiSiparisleri.Item(idx), idx)
            AdresiIddenAl(_carininOncekiSiparisleri.Item(idx).CARI_ADRES)
        End If
    End Sub

    ''' <summary>
    ''' Moves to index - 1 and stops at 0.
    ''' </summary>
    Private Sub SonrakiSiparis_Click(sender As Object, e As EventArgs) Handles SONRAKI_SIPARIS.Click
        Dim id As Integer = Sabitler.CInt_(Liste.Tag, 0)
        If id > 0 Then
            Dim idx As Integer = id - 1
            EskiSiparisBilgileriniEkranaAl(_carininOncekiSiparisleri.Item(idx), idx)
            AdresiIddenAl(_carininOncekiSiparisleri.Item(idx).CARI_ADRES)
        End If
    End Sub

    Dim _ekrandakiEskiSiparisId As Int64
    ''' <summary>
    ''' The id must be stored before OncekiSonrakiButtonImage runs, because that method compares
    ''' against it. The date and open or closed status are added only before the first line, so an
    ''' order with no lines leaves the list empty. Exceptions are swallowed, which leaves Liste.Tag
    ''' at its old index.
    ''' </summary>
    Private Sub EskiSiparisBilgileriniEkranaAl(siparis As PosCarininSiparisleri, sira As Integer)

        Try
            Liste.Items.Clear()
            _ekrandakiEskiSiparisId = siparis.ID

            OncekiSonrakiButtonImage()

            Dim oncekiSiparis As List(Of PosCariOncekiSiparis) = DataDapper.GetList(Of PosCariOncekiSiparis)("EXEC POS_CARI_ONCEKI_SIPARISI @ID=" & _ekrandakiEskiSiparisId)
            If Not IsNothing(oncekiSiparis) AndAlso oncekiSiparis.Count > 0 Then
                For Each item As PosCariOncekiSiparis In oncekiSiparis
                    If Liste.Items.Count = 0 Then
                        Liste.Items.Add(item.TARIH.ToString)
                        If siparis.KAPANDI Then
                            Liste.Items.Add(Sabitler.Dil.Cevir("KAPALI", False))
                        Else
                            Liste.Items.Add(Sabitler.Dil.Cevir("SIPARIS_AKTIF", False))
                        End If
                    End If
                    Liste.Items.Add(item.ToString)
                Next
            End If
            Liste.Tag = sira
            TekrarlaVisible(siparis)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' With 0 or 1 orders, both buttons are disabled. On the first order only the previous button
    ''' is enabled, on the last only the next button is enabled, and in between both are. Matching
    ''' is by ID against the first and last list items.
    ''' </summary>
    Private Sub OncekiSonrakiButtonImage()

        If IsNothing(_carininOncekiSiparisleri) OrElse _carininOncekiSiparisleri.Count <= 1 Then
            ONCEKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Enabled = False

            SONRAKI_SIPARIS.Image = My.Resources.arrow_son
            ONCEKI_SIPARIS.Image = My.Resources.arrow_ilk
        Else
            If _carininOncekiSiparisleri.First.ID = _ekrandakiEskiSiparisId Then
                SONRAKI_SIPARIS.Image = My.Resources.arrow_son
                ONCEKI_SIPARIS.Image = My.Resources.arrow_left
                SONRAKI_SIPARIS.Enabled = False
                ONCEKI_SIPARIS.Enabled = True
            ElseIf _carininOncekiSiparisleri.Last.ID = _ekrandakiEskiSiparisId Then
                SONRAKI_SIPARIS.Image = My.Resources.arrow_right
                ONCEKI_SIPARIS.Image = My.Resources.arrow_ilk
                SONRAKI_SIPARIS.Enabled = True
                ONCEKI_SIPARIS.Enabled = False
            Else
                SONRAKI_SIPARIS.Image = My.Resources.arrow_right
                ONCEKI_SIPARIS.Image = My.Resources.arrow_left
                SONRAKI_SIPARIS.Enabled = True
                ONCEKI_SIPARIS.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeat is offered only for phone calls whose shown earlier order is closed.
    ''' </summary>
    Private Sub TekrarlaVisible(siparis As PosCarininSiparisleri)
        If Not IsNothing(EntOrder) Then
            TekrarlarDisable()
            Return
        End If

        If siparis.KAPANDI Then
            TekrarlaEnable()
        Else
            TekrarlarDisable()
        End If
    End Sub
    Private Sub TekrarlaEnable()
        ' Restores column 6 to 14.28531 percent, about one seventh of the button panel.
        ' TekrarlarDisable collapses it to zero width.
        butonpanel.ColumnStyles(6) = New ColumnStyle(SizeType.Percent, 14.28531!)
        Tekrarla.Visible = True
    End Sub
    Private Sub TekrarlarDisable()
        butonpanel.ColumnStyles(6).Width = 0
        Tekrarla.Visible = False
    End Sub

    ''' <summary>
    ''' A saved customer is opened by id. A new one is prefilled with the phone number and, for
    ''' platform orders, the platform data. On OK, _cariAdiDuzeltildi keeps Bul from overwriting the
    ''' saved name. AdresiIddenAl must follow Bul, because Bul refills the slot Tags it compares
    ''' against.
    ''' </summary>
    Private Sub DUZELET_Click(sender As Object, e As EventArgs) Handles DUZELET.Click
        Using frmCari As New Carifrm
            TopMost = False
            If _cariId > 0 Then
                frmCari.Id = _cariId
                frmCari.Bul(-1)
            Else
                TopMost = False
                frmCari.telefonCepTxt.Text = TELEFON_TXT.Text
                If Not IsNothing(EntOrder) Then AdresEnt()
            End If

            frmCari.ShowDialog()
            If frmCari.DialogResult = Windows.Forms.DialogResult.OK Then
                _cariId = frmCari.Id
                _cariAdiDuzeltildi = True
                Dim adres As Int64 = frmCari.Bilgi.Adres
                Bul()
                AdresiIddenAl(adres)
                TopMost = True
            Else
                TopMost = True
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Releasing mouse capture and sending WM_NCLBUTTONDOWN with HTCAPTION (2) makes Windows drag
    ''' the borderless form as if its title bar were held.
    ''' </summary>
    Private Sub FormTasi(sender As Object, e As MouseEventArgs) Handles FK_ARAMA.MouseDown, TELEFON_TXT.MouseDown, cariAdi.MouseDown
        sender.Capture = False
        Dim mesaj As Message = Message.Create(Me.Handle, &HA1, New IntPtr(2), IntPtr.Zero)
        Me.DefWndProc(mesaj)
    End Sub

    Private Sub Arama_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then VAZGEC.PerformClick()
    End Sub

    Private Sub Arama_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes the form once it has closed.
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Selects the slot whose Tag equals adresId. For example, with Tags 10, 11 and 0, adresId 11
    ''' selects adres1. An id of 0 or no match selects the first filled slot.
    ''' </summary>
    Private Sub AdresiIddenAl(adresId As Int64)
        If Not adresId = 0 Then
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
    ''' If all three slots are blank, the current selection is left unchanged.
    ''' </summary>
    Private Sub IlkDoluAdresiSec()
        If Not String.IsNullOrWhiteSpace(adres0.Text) Then
            adres0.Checked = True
            Return
        End If
        If Not String.IsNullOrWhiteSpace(adres1.Text) Then
            adres1.Checked = True
            Return
        End If
        If Not String.IsNullOrWhiteSpace(adres2.Text) Then
            adres2.Checked = True
            Return
        End If
    End Sub
    ''' <summary>
    ''' Returns the Tag of the slot that is both checked and enabled. Otherwise it returns adres0's
    ''' Tag, which is 0 when empty, so a checked but disabled adres1 falls back to adres0.
    ''' </summary>
    Public Function SeciliAdresinIdisiniVer() As Int64
        If adres0.Checked AndAlso adres0.Enabled Then Return Sabitler.Clng_(adres0.Tag, 0)
        If adres1.Checked AndAlso adres1.Enabled Then Return Sabitler.Clng_(adres1.Tag, 0)
        If adres2.Checked AndAlso adres2.Enabled Then Return Sabitler.Clng_(adres2.Tag, 0)
        Return Sabitler.Clng_(adres0.Tag, 0)
    End Function

    Private Sub Arama_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' CallerState comes from GetInstance and outlives this form. Removing the handler stops
        ' its events from reaching a closed form.
        RemoveHandler Me.CallerState.PosEkraniChanged, AddressOf CallerState_PosEkraniStateDegisti
    End Sub

    Private Sub CallerState_PosEkraniStateDegisti(id As Int64)
        EnableButton(id)
    End Sub
    ''' <summary>
    ''' Id 0 enables new and transfer; any other id disables both.
    ''' </summary>
    Private Sub EnableButton(id As Int64)
        If id = 0 Then
            PAKET_AKTAR.Enabled = True
            YENI.Enabled = True
        Else
            PAKET_AKTAR.Enabled = False
            YENI.Enabled = False
        End If
    End Sub

    Private Sub ComingCall_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Applies the current CallerState id, so a form opened while that id is nonzero starts
        ' with the buttons disabled.
        EnableButton(CallerState.PosEkraniChangedId)
    End Sub

    Private Sub Minimize_Click(sender As Object, e As EventArgs) Handles Minimize.Click
        SetSize()
    End Sub
    ''' <summary>
    ''' A height above 125 switches to the compact size; otherwise the form switches to full size.
    ''' </summary>
    Private Sub SetSize()
        If Me.Height > 125 Then
            SetSizeMin()
        Else
            SetSizeMax()
        End If
    End Sub
    ''' <summary>
    ''' Full size is 650 by 340. The form is pinned to the top-right corner of the first screen in
    ''' Screen.AllScreens, and the hidden columns are restored.
    ''' </summary>
    Sub SetSizeMax()
        Dim screen1 As Screen = Screen.AllScreens(0)
        FK_ARAMA.Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold)
        TELEFON_TXT.Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold)
        cariAdi.Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
        Me.Height = 340
        Me.Width = 650
        Me.Top = 0
        Me.Left = screen1.Bounds.Width - 650

        anapanel.ColumnStyles(1).Width = 300
        adEditPanel.ColumnStyles(0).Width = 60
        Minimize.Image = My.Resources.minimize
        grupAdi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
    End Sub
    ''' <summary>
    ''' Compact size is 250 by 125 at the same top-right corner. The details columns are collapsed
    ''' to zero width.
    ''' </summary>
    Sub SetSizeMin()
        Dim screen1 As Screen = Screen.AllScreens(0)
        FK_ARAMA.Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
        TELEFON_TXT.Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
        cariAdi.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        Me.Height = 125
        Me.Width = 250
        Me.Top = 0
        Me.Left = screen1.Bounds.Width - 250

        anapanel.ColumnStyles(1).Width = 0
        adEditPanel.ColumnStyles(0).Width = 0
        Minimize.Image = My.Resources.maximize
        grupAdi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    End Sub

    Private Sub Tekrarla_Click(sender As Object, e As EventArgs) Handles Tekrarla.Click
        TekrarlaEvent()
    End Sub
    ''' <summary>
    ''' Same flow as YeniPaketEvent, but TekrarlanacakSiparisId carries the earlier order on screen,
    ''' so the sales screen gets that order to repeat. Errors are skipped with On Error Resume Next.
    ''' </summary>
    Private Sub TekrarlaEvent()
        On Error Resume Next
        Dim gelencek_adres As Int64
        If _cariId = 0 Then
            Dim cari As CariBilgi = CariBilgiAl()
            Me._cariId = cari.Id
            gelencek_adres = cari.Adres
            cariAdi.Text = cari.Ad
        Else
            gelencek_adres = SeciliAdresinIdisiniVer()
        End If
        ArayaniKaydet()
        If _cariId Then
            Pos_ekrani.Yeni(Nothing, _cariId, gelencek_adres, -1, cariAdi.Text.Trim, "")
            Pos_ekrani.PakettenGelenCari = _cariId
            Pos_ekrani.PakettenGelenAdres = gelencek_adres
            Pos_ekrani.Id = 0
            Pos_ekrani.PosSiparisTipi = 2 'paket
            Pos_ekrani.TekrarlanacakSiparisId = _ekrandakiEskiSiparisId
            Me.Close()
            If Not Sabitler.IsOpenedForm("Pos_ekrani") Then
                Pos_ekrani.ShowDialog(AnaFrm)
            Else
                Pos_ekrani.AlYadaBul()
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Lowers all call windows, loads the cancellation reasons and shows the reject dialog. On OK,
    ''' it sends the rejection to the platform and closes this form only when the platform reports
    ''' success. TopMost is restored for all call windows at the end.
    ''' </summary>
    Private Async Function EntRedAsync(sender As Object, e As EventArgs) As Task Handles YS_RED.Click

        If Not IsNothing(EntOrder) Then
            CallerManeger.GetInstance.TopMost(False)
            Dim list = Await GetIptalSepepleri()

            Using iptal As New yemesepeti_red(list)
                TopMost = False
                iptal.ShowDialog()
                CallerManeger.GetInstance.TopMost(False)
                iptal.TopMost = True
                TopMost = True
                If iptal.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim iptalDurum As Boolean = Await ManageEntegrasyon.GetInstance.Red(EntOrder.Order.EntagrasyonFirmaId, EntOrder.Order.Id, iptal.iptalSebebi, EntOrder.Order.Kod)
                    If iptalDurum = True Then
                        ArayaniKaydet(1)
                        AnaFrm.Arayanlari_listele()
                        Me.Close()
                    End If
                Else
                    TopMost = True
                End If
            End Using
            CallerManeger.GetInstance.TopMost(True)
        End If
    End Function

    ''' <summary>
    ''' When the order has a platform firm id, the platform's own reasons are requested first. An
    ''' empty answer, or no firm id, falls back to the local POS_IPTAL_SEBEBI table.
    ''' </summary>
    Private Async Function GetIptalSepepleri() As Task(Of List(Of Entegrasyon.CancelDto))
        If EntOrder.Order.EntagrasyonFirmaId > 0 Then
            Dim sebepler As List(Of Entegrasyon.CancelDto) = Await ManageEntegrasyon.GetInstance.IptalSebebi(EntOrder.Order.EntagrasyonFirmaId, EntOrder.Order.Id)
            If sebepler.ExEmpty Then sebepler = DataDapper.GetList(Of Entegrasyon.CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False)
            Return sebepler
        End If
        Return DataDapper.GetList(Of Entegrasyon.CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False)

    End Function

End Class
