Imports System.Runtime.CompilerServices
Imports log4net
Imports Entegrasyon
Imports Extensions
Imports Entegrasyon.ManageEntegrasyon
Imports MigrosYemek.Classes.Domain
Imports Migros
Imports Trendyol.Classes.Domain

''' <summary>
''' Popup for one incoming phone call or platform order. Load runs Bul to look the customer up, and
''' then either the platform branch (EntOrder set) or the phone branch fills the address radios,
''' Liste and PaketBilgisi. The action buttons read the shared fields _cariId, _paketNo and the
''' selected address, configure Pos_ekrani, and close this form before showing it.
''' </summary>
Partial Public Class ComingCall

    ''' <summary>
    ''' comming Call from Ent 
    ''' </summary>
    ''' <remarks></remarks>
    Public EntOrder As CallerEntInfo
    ''' <summary>
    ''' When False, Load skips every sound call: the per-platform sounds and the ding used for phone
    ''' calls.
    ''' </summary>
    Public Sound As Boolean = True

    ''' <summary>
    '''     Form kaç Kere Çağrıhlacaş
    ''' </summary>
    ''' <remarks></remarks>
    Dim _comingCallConut As Integer = 0

    ''' <summary>
    ''' Assigned from the singleton on Load. Its PosEkraniChanged event is subscribed there and
    ''' removed in FormClosing, and the id it carries enables or disables PAKET_AKTAR and YENI.
    ''' </summary>
    Private WithEvents CallerState As CallerState

    ''' <summary>
    '''     Ekranda Gösterilecek olan carinun Önceki Siparislerini tutar
    ''' </summary>
    ''' <remarks></remarks>
    Dim _carininOncekiSiparisleri As List(Of PosCarininSiparisleri)

    ''' <summary>
    '''     ŞU an Ekranda Görünen önceki siparis bilgileri sırasındaki Id yi tutar
    ''' </summary>
    ''' <remarks></remarks>
    Dim _ekrandakiEskiSiparisId As Long

    ''' <summary>
    ''' ID of the customer's active delivery found by AktifPaketDurumu, or 0 when there is none.
    ''' PaketAktarEvent passes it as Pos_ekrani.Id and sets the PakettenGelen fields only when it is
    ''' 0.
    ''' </summary>
    Dim _paketNo As Long = 0

    ''' <summary>
    ''' The setter adds the assigned value to the counter instead of replacing it, so assigning 1
    ''' twice gives 2. It then rebuilds the header.
    ''' </summary>
    Public Property ComingCallCount As Integer
        Get
            Return _comingCallConut
        End Get
        Set(value As Integer)
            _comingCallConut += value
            ' Split("(")(0) keeps only the text before the first "(", which drops the old
            ' sequence, count and balance suffix before a new one is added. For example, "X
            ' (2)(#1) 15" becomes "X  " plus the new suffix.
            FK_ARAMA.Text = FK_ARAMA.Text.Split("(")(0) & "  (" & CallerManeger.GetInstance.Sequence(Me).ToString & ")(#" & _comingCallConut & ") " & _cariBakiye
        End Set
    End Property

    ''' <summary>
    ''' 0 means no stored customer was found. The order actions then open the customer form through
    ''' CariBilgiAl and go on only if a non-zero ID comes back.
    ''' </summary>
    Private _cariId As Long = 0
    ''' <summary>
    ''' Set when the customer form of DUZELET_Click closes with OK, so the Bul that follows keeps the
    ''' name saved there instead of writing the platform's name over it.
    ''' </summary>
    Private _cariAdiDuzeltildi As Boolean
    ''' <summary>
    ''' Filled from CariBakiye in KayitliAdresBilgileriniAl. It stays Nothing when no customer is
    ''' found, and VB's &amp; then appends nothing to the header.
    ''' </summary>
    Dim _cariBakiye As String

    ''' <summary>
    ''' The order matters. Bul runs before the header is composed, so _cariBakiye and the address
    ''' radios are filled by the time the suffix is appended at the end.
    ''' </summary>
    Private Sub Arama_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CallerState = CallerState.GetInstance
        AddHandler CallerState.PosEkraniChanged, AddressOf CallerState_PosEkraniStateDegisti

        Me.TopMost = True
        Sabitler.Dil.Change(Me)
        Bul()

        ' A platform order replaces the header text with the platform's name and logo. Firms not
        ' listed in the Select keep the header as designed.
        If Not IsNothing(EntOrder) Then
            Select Case EntOrder.Entegrasyon.EntInfo.Firma
                Case EntFirma.Trendyol
                    FK_ARAMA.Appearance.Image = My.Resources.trendyollogo
                    If Sound Then SesVerEnt.GetInstance.SesVer("tredyol.wav")
                    FK_ARAMA.Text = "Trendyol"
                Case EntFirma.Ys, EntFirma.YsManuel
                    FK_ARAMA.Appearance.Image = My.Resources.Yemeksepeti
                    If Sound Then SesVerEnt.GetInstance.SesVer("ys.wav")
                    FK_ARAMA.Text = "Yemek Sepeti"
                Case EntFirma.Erp
                    FK_ARAMA.Appearance.Image = My.Resources._48b
                    If Sound Then SesVerEnt.GetInstance.SesVer("ys.wav")
                    FK_ARAMA.Text = "Ralvanor paket"
                    Exit Select
                Case EntFirma.MigrosYemek
                    FK_ARAMA.Appearance.Image = My.Resources.migrosYemek
                    If Sound Then SesVerEnt.GetInstance.SesVer("my.wav")
                    FK_ARAMA.Text = "Migros Yemek"
                    Exit Select
            End Select
        Else
            ' Phone calls cannot be rejected, so the reject button is hidden and its column is set
            ' to width 0, and the other buttons share the row.
            YS_RED.Visible = False
            butonpanel.ColumnStyles(0).Width = 0
            If Sound Then SesVerEnt.GetInstance.SesVerDing
        End If

        ' Appends this form's sequence from CallerManeger, the call count and the balance. The
        ' ComingCallCount setter later replaces this suffix.
        FK_ARAMA.Text += "  (" & CallerManeger.GetInstance.Sequence(Me).ToString & ")(#" & ComingCallCount & ") " & _cariBakiye

    End Sub

    ''' <summary>
    ''' Phone calls are looked up by the normalized number and platform orders by the customer's
    ''' card number. Each returned row is one saved address of the same customer, and no result
    ''' leads to AdresBilgileri(False). Any exception is swallowed, so the form still opens with
    ''' blank fields. The order browser buttons stay off until EskiSiparisler loads a list.
    ''' DUZELET_Click calls this again after an edit.
    ''' </summary>
    Public Sub Bul()
        Using dblLocal = New LocalDataLayer
            Try
                OncekiSonrakiButtonImage()
                Dim stored = "POS_TELEFONDAN_ARA"
                ' For platform orders the whole Hashtable is replaced, so the phone number is not
                ' sent with the card lookup.
                Dim hs As Hashtable = New Hashtable From {{"TELEFON", GetTelefonNo()}}
                If Not IsNothing(EntOrder) Then
                    stored = "POS_GETIR_ARA"
                    hs = New Hashtable From {{"KART_NO", EntOrder.Order.Custemer.CardNumber}}
                End If
                Using mm = dblLocal.GetDataTable(stored, hs)
                    If mm.NotNothing Then
                        KayitliAdresBilgileriniAl(mm.Value)
                        AdresBilgileri(True)
                    Else
                        AdresBilgileri(False)
                    End If
                End Using
            Catch
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Removes outer and inner spaces, so " 0532 123 45 67 " becomes "05321234567".
    ''' </summary>
    Private Function GetTelefonNo() As String
        Return TELEFON_TXT.Text.Trim.Replace(" ", "")
    End Function

    ''' <summary>
    ''' Row 0 supplies the name, group, customer ID, balance and first address. Rows 1 and 2 fill
    ''' the other two radios, and rows past the third are ignored. Each radio's Tag holds its
    ''' ADRES_ID as a Long, or 0 if the value does not parse.
    ''' </summary>
    Private Sub KayitliAdresBilgileriniAl(dataTable As DataTable)
        cariAdi.Text = dataTable.Rows(0)("AD").ToString
        adres0.Text = GetAdres(dataTable, 0)
        adres0.Tag = Clng_(dataTable.Rows(0)("ADRES_ID").ToString, 0)
        ' grupAdi allows HTML strings, so the size tags are rendered, not shown as text.
        grupAdi.Text = "<size=10>" & dataTable.Rows(0)("CARI_GRUP").ToString.FirstUppercase & " </size>"
        _cariId = Clng_(dataTable.Rows(0)("ID").ToString, 0)
        _cariBakiye = CariBakiye.GetInstance.Bakiye(_cariId)

        ' With only one row, adres1 is blanked and disabled. SeciliAdresinIdisiniVer then skips it
        ' and IlkDoluAdresiSec never picks it.
        If dataTable.Rows.Count > 1 Then
            adres1.Text = GetAdres(dataTable, 1)
            adres1.Tag = Clng_(dataTable.Rows(1)("ADRES_ID").ToString, 0)
            adres1.Enabled = True
        Else
            adres1.Enabled = False
            adres1.Text = String.Empty
        End If

        ' On the platform path, AdresEnt later overwrites adres2's text with the order's address.
        If dataTable.Rows.Count > 2 Then
            adres2.Text = GetAdres(dataTable, 2)
            adres2.Tag = Clng_(dataTable.Rows(2)("ADRES_ID").ToString, 0)
            adres2.Enabled = True
        Else
            adres2.Text = String.Empty
        End If


    End Sub

    ''' <summary>
    ''' Joins ADRES_AD, ADRES and ILILCE with "/", for example "Home/Street 5/7". ReplaceAdresText
    ''' strips the leading name part again before saving.
    ''' </summary>
    Private Shared Function GetAdres(dataTable As DataTable, rowId As Integer) As String
        Return dataTable.Rows(rowId)("ADRES_AD").ToString & "/" &
               dataTable.Rows(rowId)("ADRES").ToString & "/" &
               dataTable.Rows(rowId)("ILILCE").ToString
    End Function


    ''' <summary>
    ''' Reads the customer's active delivery from the first returned row. The ID becomes _paketNo.
    ''' When DAKIKA is not null, the label shows the translated status, the minutes and the AD
    ''' value. The delivery's address is then selected. With no result, the delivery state is reset
    ''' and the first filled address is chosen.
    ''' </summary>
    Private Sub AktifPaketDurumu()
        Dim query = "EXEC POS_ARAMA_PAKET_DURUMU @CARI=" & _cariId
        Using dataTable = Sabitler.DblLocal.GetDataTable(query)
            If dataTable.NotNothing Then
                _paketNo = Clng_(dataTable.Value.Rows(0)("ID"), 0)
                If Not IsDBNull(dataTable.Value.Rows(0)("DAKIKA")) Then PaketBilgisi.Text = "<size=9><color=blue>" & Sabitler.Dil.Cevir(dataTable.Value.Rows(0)("POS_PAKET_DURUMU").ToString, False) & "</color></size><br> " &
                                                                                            dataTable.Value.Rows(0)("DAKIKA").ToString & " " & Sabitler.Dil.Cevir("DAKIKA", False) & " / " &
                                                                                            dataTable.Value.Rows(0)("AD").ToString
                ' On the phone path, EskiSiparisler runs right after this and may select the
                ' address of the latest past order instead.
                AdresiIddenAl(Clng_(dataTable.Value.Rows(0)("CARI_ADRES"), 0))
            Else
                _paketNo = 0
                PaketBilgisi.Text = String.Empty
                IlkDoluAdresiSec()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Index 0 of the list is shown first, and Liste.Tag tracks the shown index for the navigation
    ''' buttons. An empty or missing list disables both navigation buttons and shows the end-of-list
    ''' images.
    ''' </summary>
    Private Sub EskiSiparisler()
        _carininOncekiSiparisleri = DataDapper.GetList(Of PosCarininSiparisleri)("EXEC POS_CARININ_SIPARISLERI @CARI=" & _cariId, True, 120, "LOCAL", False)
        If Not IsNothing(_carininOncekiSiparisleri) AndAlso _carininOncekiSiparisleri.Count > 0 Then
            ' Only for phone calls. This overrides the address chosen by AktifPaketDurumu.
            If IsNothing(EntOrder) Then AdresiIddenAl(Clng_(_carininOncekiSiparisleri(0).CARI_ADRES, 0))
            EskiSiparisBilgileriniEkranaAl(_carininOncekiSiparisleri(0), 0)
        Else
            ONCEKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Image = My.Resources.arrow_son
            ONCEKI_SIPARIS.Image = My.Resources.arrow_ilk
        End If
    End Sub

    ''' <summary>
    ''' Runs only when adres2 has text. It saves adres2's slot with adresName as the address name,
    ''' the text with the name prefix stripped, and IlIlce when no ilce is given. Afterwards
    ''' adres2.Tag takes the ID that the save reports, so selecting adres2 later returns that
    ''' record.
    ''' </summary>
    Private Sub AdresGuncelle(adresName As String, Optional ilce As Long = 0)
        If adres2.Text.Length > 0 Then
            Dim adres As String = ReplaceAdresText(adresName)
            Dim hashtable As New Hashtable From {
                {"ID", Clng_(adres2.Tag, 0)},
                {"AD", adresName},
                {"CARI", _cariId},
                {"ADRES", adres},
                {"ILILCE", If(ilce = 0, IlIlce, ilce)},
                {"TELEFON_CEP", TELEFON_TXT.Text.Trim},
                {"GUN", 1},
                {"IS", "S"},
                {"TABLO", "CARI_ADRES"}
            }
            Using dblLocal = New LocalDataLayer
                dblLocal.Save(New ArrayList({hashtable}), "ADRES_DEGIS " & adresName, Nothing)
                adres2.Tag = dblLocal.KayitDurumu.Id
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Removes adresName and one following "/" from the start of adres2's text, up to twice. For
    ''' example, with name "N", "N/N/Street 5" becomes "/N/Street 5", then "N/Street 5", then
    ''' "Street 5". Text that does not start with the name is returned unchanged.
    ''' </summary>
    Private Function ReplaceAdresText(adresName As String) As String
        'Replace Ent Ismi
        Dim adres As String = adres2.Text
        If adres.StartsWith(adresName) Then
            adres = Mid(adres, adresName.Length + 1, adres.Length - adresName.Length)
            If adres.StartsWith("/") Then adres = Mid(adres, 2, adres.Length)

            'Replace giriş kapısından gelecek Ile 
            If adres.StartsWith(adresName) Then
                adres = Mid(adres, adresName.Length + 1, adres.Length - adresName.Length)
                If adres.StartsWith("/") Then adres = Mid(adres, 2, adres.Length)
            End If
        End If
        Return adres
    End Function

    ''' <summary>
    ''' Does nothing when no customer is loaded. Apostrophes are doubled so the name fits inside the
    ''' quoted SQL literal.
    ''' </summary>
    Private Sub CariAdiniDegis(ad As String)
        If _cariId = 0 Then
            Exit Sub
        End If
        Dim query As String = "UPDATE CARI SET AD ='" & Replace(ad, "'", "''") & "' WHERE ID=" & _cariId
        Sabitler.DblLocal.SaveRow(query, True)
    End Sub

    ''' <summary>
    ''' Platform path: AdresEnt fills the name and address, a known customer gets the order address
    ''' saved into adres2's slot, adres2 is selected, and the order lines are listed. Phone path: a
    ''' known customer gets the active-delivery and past-order views, and an unknown caller just
    ''' gets adres0 checked.
    ''' </summary>
    Private Sub AdresBilgileri(Optional kayitli As Boolean = True)
        If Not IsNothing(EntOrder) Then
            AdresEnt()
            If kayitli Then AdresGuncelle("Getir", 0)
            adres2.Checked = True
            UrunlerEnt()
        Else
            If kayitli Then
                AktifPaketDurumu()
                EskiSiparisler()
            Else
                adres0.Checked = True
            End If
        End If
    End Sub

    Private Sub AdresEnt()
        ' The stored customer is renamed only when it exists, its name was not just saved in the
        ' customer form, the platform name is not empty, and that name differs from the trimmed
        ' label.
        If _cariId > 0 AndAlso Not _cariAdiDuzeltildi AndAlso EntOrder.Order.Custemer.CustomerName.ExNotEmpty Then
            If Not cariAdi.Text.Trim = EntOrder.Order.Custemer.CustomerName Then
                CariAdiniDegis(EntOrder.Order.Custemer.CustomerName)
            End If
        End If

        Dim adres As String = EntOrder.Order.Custemer.Adres
        cariAdi.Text = EntOrder.Order.Custemer.CustomerName
        ' An empty platform address leaves adres2's stored text in place.
        If adres.ExNotEmpty Then
            adres2.Text = adres
        End If
        ' Shows the order total in place of any delivery status.
        PaketBilgisi.Text = (EntOrder.Order.Toplam & " ₺")
    End Sub

    ''' <summary>
    ''' Liste shows a heading, the rounded total, and one line per product with its quantity padded
    ''' left to 10 characters. Navigation is disabled because Liste now holds the order's lines, not
    ''' past orders.
    ''' </summary>
    Private Sub UrunlerEnt()
        Liste.Items.Add("Sipariş içeriği")
        Liste.Items.Add("Fiş tutarı : " & Yuvarla(EntOrder.Order.Toplam).ToString("N" & YuvarlamasayisiAlt))

        For Each ent As EntUrun In EntOrder.Order.Products
            Liste.Items.Add(YuvarlaSatir(CDec_(ent.Miktar, 0)).ToString.PadLeft(10) & " " & ent.Ad)
        Next
        ONCEKI_SIPARIS.Enabled = False
        SONRAKI_SIPARIS.Enabled = False
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failing step is skipped and the next one runs. Err.Clear resets
    ''' the error state at the end. The address comes from the customer form when a customer is
    ''' created here, and from the selected radio otherwise.
    ''' </summary>
    Private Sub PaketAktarEvent()
        On Error Resume Next
        Dim adresId As Long
        If _cariId = 0 Then
            Dim carInf = CariBilgiAl()
            _cariId = carInf.Id
            adresId = carInf.Adres
            cariAdi.Text = carInf.Ad
        Else
            adresId = SeciliAdresinIdisiniVer()
        End If

        ArayaniKaydet(1)
        If _cariId <> 0 Then
            Pos_ekrani.Yeni(Nothing, _cariId, adresId, -1)
            ' A non-zero _paketNo attaches the POS screen to the existing delivery. Only a new
            ' delivery gets the PakettenGelen customer and address.
            Pos_ekrani.Id = _paketNo
            If _paketNo = 0 Then
                Pos_ekrani.PakettenGelenCari = _cariId
                Pos_ekrani.PakettenGelenAdres = adresId
            End If
            Pos_ekrani.PosSiparisTipi = POS_ekrani.PosSiparisTur.PaketServisi
            Pos_ekrani.TekrarlanacakSiparisId = 0
            ' Closed before ShowDialog, which blocks until the POS screen closes. When the POS
            ' screen is already open, it is refreshed through AlYadaBul instead.
            Me.Close()
            If Not IsOpenedForm("Pos_ekrani") Then
                Pos_ekrani.ShowDialog(AnaFrm)
            Else
                Pos_ekrani.AlYadaBul()
            End If
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI")
        End If
        Err.Clear()
    End Sub

    Private Sub Paketaktar_Click(sender As Object, e As EventArgs) Handles PAKET_AKTAR.Click
        Command.Execute(AddressOf BirlestirKaydet)
    End Sub

    ''' <summary>
    ''' For platform orders, this saves the order with yaz True and closes without opening the sales
    ''' screen. For phone calls, it takes the delivery path.
    ''' </summary>
    Private Sub BirlestirKaydet()
        If Not IsNothing(EntOrder) Then
            _saveEntOrderOpenForm(False, True)
        Else
            PaketAktarEvent()
        End If
    End Sub

    Private Sub Yeni_Click(sender As Object, e As EventArgs) Handles YENI.Click
        Command.Execute(AddressOf YeniKaydet)
    End Sub

    ''' <summary>
    ''' For platform orders, this saves the order and opens the sales screen. For phone calls, it
    ''' starts a fresh delivery order.
    ''' </summary>
    Private Sub YeniKaydet()
        If Not IsNothing(EntOrder) Then
            _saveEntOrderOpenForm(True, False)
        Else
            YeniPaketEvent()
        End If
    End Sub

    ''' <summary>
    ''' Reuses the existing POS_GECICI row for this platform and order ID. Only when there is none
    ''' does OtomatiKayit save the order, with sayi parsed as an Integer (0 if it is not numeric;
    ''' the designer default is 30). The sales screen opens only for a positive ID and when
    ''' openSatisEkrani is True. In every other case, including a failed save, the form just closes.
    ''' </summary>
    Private Sub _saveEntOrderOpenForm(openSatisEkrani As Boolean, yaz As Boolean)
        Dim posGecici As Long = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE ENT_FIRMA_ID = " & EntOrder.Entegrasyon.EntInfo.Id & " AND ENT_ID='" & Replace(EntOrder.Order.Id, "'", "''") & "'")
        If posGecici = 0 Then
            Using kayd As New OtomatiKayit(EntOrder.Order, EntOrder.Entegrasyon)
                posGecici = kayd.Kaydet(Sabitler.Conv.CInt_(sayi.Text, 0), yaz, False)
            End Using
            If posGecici = 0 Then
                Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
        If posGecici > 0 AndAlso openSatisEkrani Then

            ' No customer or address is passed. The POS screen is bound to the temporary record,
            ' uses order type 3, and its package-service selector is disabled.
            Pos_ekrani.Yeni(Nothing, 0, 0, -1, "", "", False)
            Pos_ekrani.Id = posGecici
            Pos_ekrani.PosSiparisTipi = POS_ekrani.PosSiparisTur.PaketServisi
            Pos_ekrani.PAKET_SERVIS_SEC.Enabled = False
            Close()
            If Not IsOpenedForm("Pos_ekrani") Then
                Pos_ekrani.ShowDialog(AnaFrm)
            Else
                Pos_ekrani.AlYadaBul()
            End If
        Else
            Close()
        End If
    End Sub

    ''' <summary>
    ''' The address comes from the customer form when a customer is created here, and from the
    ''' selected radio otherwise. Id 0 and type 2 start a fresh order that also carries the phone
    ''' number. Any exception shows the same message as a missing customer.
    ''' </summary>
    Private Sub YeniPaketEvent()
        Try
            Dim adresId As Long
            If _cariId = 0 Then
                Dim carInf = CariBilgiAl()
                _cariId = carInf.Id
                adresId = carInf.Adres
                cariAdi.Text = carInf.Ad
            Else
                adresId = SeciliAdresinIdisiniVer()
            End If

            ArayaniKaydet(1)
            If _cariId <> 0 Then
                Pos_ekrani.Yeni(Nothing, _cariId, adresId, -1, cariAdi.Text.Trim, "", False)
                Pos_ekrani.PakettenGelenCari = _cariId
                Pos_ekrani.PakettenGelenAdres = adresId
                Pos_ekrani.PakettenGelenTelefon = TELEFON_TXT.Text
                Pos_ekrani.Id = 0
                Pos_ekrani.PosSiparisTipi = 2
                Pos_ekrani.TekrarlanacakSiparisId = 0
                Me.Close()
                If Not IsOpenedForm("Pos_ekrani") Then
                    Pos_ekrani.ShowDialog(AnaFrm)
                Else
                    Pos_ekrani.AlYadaBul()
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the shared carifrm instance, which the Using block disposes afterwards. The caller
    ''' popups lose TopMost while the dialog is open and get it back afterwards. For platform orders
    ''' the dialog is prefilled with the name, the fixed address name, the address and the card
    ''' number. When the dialog is not confirmed, a fresh CariBilgi is returned.
    ''' </summary>
    Private Function CariBilgiAl() As CariBilgi
        Using carifrm
            CallerManeger.GetInstance.TopMost(False)
            carifrm.telefonCepTxt.Text = TELEFON_TXT.Text
            carifrm.Engegtasyon = Not IsNothing(EntOrder)

            If Not IsNothing(EntOrder) Then
                Dim adres As String = EntOrder.Order.Custemer.Adres
                carifrm.cariAd.Text = EntOrder.Order.Custemer.CustomerName
                carifrm.adres2.Text = "Getir"
                If adres.ExNotEmpty Then
                    carifrm.adresText2.Text = adres
                End If
                carifrm.adres2.Select()
                carifrm.kartNoTxt1.Text = EntOrder.Order.Custemer.CardNumber
            End If

            carifrm.ShowDialog()
            CallerManeger.GetInstance.TopMost(True)
            If carifrm.DialogResult = DialogResult.OK Then
                Return carifrm.Bilgi
            End If
        End Using
        Return New CariBilgi
    End Function

    ''' <summary>
    ''' Logs the phone call with state 1 and closes. Escape also comes through here.
    ''' </summary>
    Private Sub Vazgec_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ArayaniKaydet(1)
        Me.Close()
    End Sub

    ''' <summary>
    ''' A platform order is postponed. A phone call is logged with state 0, whereas the other exits
    ''' use 1.
    ''' </summary>
    Private Sub Beklet_Click(sender As Object, e As EventArgs) Handles BEKLET.Click
        If Not IsNothing(EntOrder) Then
            EntOrder.Ertele()
        End If
        ArayaniKaydet(0)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs only for phone calls. It inserts the customer ID (0 when unknown), the phone number and
    ''' the shown name, with apostrophes doubled, then refreshes the main form's caller list.
    ''' </summary>
    Private Sub ArayaniKaydet(kapali As Integer)
        If IsNothing(EntOrder) Then
            Dim q As String = "INSERT INTO POS_ARAYAN (KARTID,TELEFON,KART,DURUM,YS_MessageId) " & "VALUES(" & _cariId & "," & "'" & Replace(TELEFON_TXT.Text, "'", "''") & "'" & "," & "'" & Replace(cariAdi.Text, "'", "''") & "'" & "," & kapali & ",0)"
            Sabitler.DblLocal.SaveRow(q, True)
            AnaFrm.Arayanlari_listele()
        End If
    End Sub

    ''' <summary>
    ''' Moves to the next higher index in the list. For example, with 3 orders and Tag 1, index 2 is
    ''' shown; at index 2 nothing happens.
    ''' </summary>
    Private Sub OncekiSiparis_Click(sender As Object, e As EventArgs) Handles ONCEKI_SIPARIS.Click
        Dim sira As Integer = Sabitler.CInt_(Liste.Tag, 0)
        If sira < _carininOncekiSiparisleri.Count - 1 Then
            Dim yeniSira As Integer = sira + 1
            EskiSiparisBilgileriniEkranaAl(_carininOncekiSiparisleri(yeniSira), yeniSira)
            AdresiIddenAl(_carininOncekiSiparisleri(yeniSira).CARI_ADRES)
        End If
    End Sub

    ''' <summary>
    ''' Moves to the next lower index and stops at 0.
    ''' </summary>
    Private Sub SonrakiSiparis_Click(sender As Object, e As EventArgs) Handles SONRAKI_SIPARIS.Click
        Dim sira As Integer = Sabitler.CInt_(Liste.Tag, 0)
        If sira > 0 Then
            Dim yeniSira As Integer = sira - 1
            EskiSiparisBilgileriniEkranaAl(_carininOncekiSiparisleri(yeniSira), yeniSira)
            AdresiIddenAl(_carininOncekiSiparisleri(yeniSira).CARI_ADRES)
        End If
    End Sub

    ''' <summary>
    ''' Clears Liste, records the shown order ID, and updates the navigation buttons before loading
    ''' the lines. The date and the open or closed status are written once, above the first line.
    ''' Liste.Tag is set last, so if an exception is swallowed earlier, Tag keeps the previous
    ''' index.
    ''' </summary>
    Private Sub EskiSiparisBilgileriniEkranaAl(siparis As PosCarininSiparisleri, sira As Integer)
        Try
            Liste.Items.Clear()
            _ekrandakiEskiSiparisId = siparis.ID
            OncekiSonrakiButtonImage()
            Dim carininOncekiSiparisi = DataDapper.GetList(Of PosCariOncekiSiparis)("EXEC POS_CARI_ONCEKI_SIPARISI @ID=" & _ekrandakiEskiSiparisId, True, 120, "LOCAL", False)
            If Not IsNothing(carininOncekiSiparisi) AndAlso carininOncekiSiparisi.Count > 0 Then
                For Each siparisSatiri As PosCariOncekiSiparis In carininOncekiSiparisi
                    If Liste.Items.Count = 0 Then
                        Liste.Items.Add(siparisSatiri.TARIH.ToString)
                        If siparis.KAPANDI Then
                            Liste.Items.Add(Sabitler.Dil.Cevir("KAPALI", False))
                        Else
                            Liste.Items.Add(Sabitler.Dil.Cevir("SIPARIS_AKTIF", False))
                        End If
                    End If
                    Liste.Items.Add(siparisSatiri.ToString)
                Next
            End If
            Liste.Tag = sira 'buda liste için tagda eski siparis için kullanılacak
            TekrarlaVisible(siparis)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Compares the shown ID with the first and last orders in the list. With 0 or 1 orders, both
    ''' buttons are disabled. At the first order only ONCEKI_SIPARIS works, at the last only
    ''' SONRAKI_SIPARIS works, and in between both work.
    ''' </summary>
    Private Sub OncekiSonrakiButtonImage()
        If IsNothing(_carininOncekiSiparisleri) OrElse _carininOncekiSiparisleri.Count <= 1 Then
            ONCEKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Image = My.Resources.arrow_son
            ONCEKI_SIPARIS.Image = My.Resources.arrow_ilk
            Exit Sub
        End If

        If _carininOncekiSiparisleri.First().ID = _ekrandakiEskiSiparisId Then
            SONRAKI_SIPARIS.Image = My.Resources.arrow_son
            ONCEKI_SIPARIS.Image = My.Resources.arrow_left
            SONRAKI_SIPARIS.Enabled = False
            ONCEKI_SIPARIS.Enabled = True
        ElseIf _carininOncekiSiparisleri.Last().ID = _ekrandakiEskiSiparisId Then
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
    End Sub

    ''' <summary>
    ''' The repeat button is shown only for a phone call whose displayed order is closed.
    ''' </summary>
    Private Sub TekrarlaVisible(siparis As PosCarininSiparisleri)
        If IsNothing(EntOrder) Then
            If siparis.KAPANDI = True Then
                TekrarlaEnable()
            Else
                TekrarlarDisable()
            End If
        Else
            TekrarlarDisable()
        End If
    End Sub

    ''' <summary>
    ''' The style is replaced with a percentage, and the percentage columns then share the row's
    ''' width in proportion. TekrarlarDisable sets the width back to 0.
    ''' </summary>
    Private Sub TekrarlaEnable()
        butonpanel.ColumnStyles(6) = New ColumnStyle(SizeType.Percent, 14.28531!)
        Me.Tekrarla.Visible = True
    End Sub

    Private Sub TekrarlarDisable()
        butonpanel.ColumnStyles(6).Width = 0
        Me.Tekrarla.Visible = False
    End Sub

    ''' <summary>
    ''' An existing customer is opened by ID. Otherwise the editor gets the phone number, and for
    ''' platform orders also the order's customer name and address. Cancel restores TopMost and
    ''' leaves everything unchanged.
    ''' </summary>
    Private Sub DUZELET_Click(sender As Object, e As EventArgs) Handles DUZELET.Click
        Dim adresId As Long
        Using cariForm As New Carifrm
            TopMost = False
            If _cariId > 0 Then
                cariForm.Id = _cariId
                cariForm.Bul(-1)
            Else
                TopMost = False
                cariForm.telefonCepTxt.Text = TELEFON_TXT.Text
                If Not IsNothing(EntOrder) Then
                    cariForm.cariAd.Text = EntOrder.Order.Custemer.CustomerName
                    cariForm.adresText2.Text = EntOrder.Order.Custemer.Adres
                    cariForm.adres2.Select()
                End If
            End If
            cariForm.ShowDialog()

            If cariForm.DialogResult = DialogResult.OK Then
                _cariId = cariForm.Id
                _cariAdiDuzeltildi = True
                adresId = cariForm.Bilgi.Adres
            Else
                TopMost = True
                Exit Sub
            End If
        End Using
        ' Bul reloads the saved data by phone number or card number. AdresiIddenAl then selects
        ' the edited address, overriding the choice made inside Bul.
        Bul()
        AdresiIddenAl(adresId)
        TopMost = True
    End Sub

    ''' <summary>
    ''' Releases the mouse capture first, then passes the message built from this form's handle to
    ''' the default window procedure.
    ''' </summary>
    Private Sub FormTasi(sender As Object, e As MouseEventArgs) Handles FK_ARAMA.MouseDown, TELEFON_TXT.MouseDown, cariAdi.MouseDown
        sender.Capture = False
        Dim mesaj As Message = Message.Create(Handle, &HA1, New IntPtr(2), IntPtr.Zero)
        DefWndProc(mesaj)
    End Sub

    ''' <summary>
    ''' Esc goes through VAZGEC, so the same logging and close path runs.
    ''' </summary>
    Private Sub Arama_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub

    Private Sub Arama_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Selects the radio whose Tag matches the ID. An ID of 0, or one that matches no radio, falls
    ''' back to the first filled address.
    ''' </summary>
    Private Sub AdresiIddenAl(adresId As Long)
        If adresId <> 0 Then
            If Clng_(adres0.Tag, 0) = adresId Then
                adres0.Checked = True
            ElseIf Clng_(adres1.Tag, 0) = adresId Then
                adres1.Checked = True
            ElseIf Clng_(adres2.Tag, 0) = adresId Then
                adres2.Checked = True
            Else
                IlkDoluAdresiSec()
            End If
        Else
            IlkDoluAdresiSec()
        End If
    End Sub

    ''' <summary>
    ''' Picks the first radio with non-blank text. If all three are blank, the selection is left
    ''' unchanged.
    ''' </summary>
    Private Sub IlkDoluAdresiSec()
        If Not String.IsNullOrWhiteSpace(adres0.Text) Then
            adres0.Checked = True
        ElseIf Not String.IsNullOrWhiteSpace(adres1.Text) Then
            adres1.Checked = True
        ElseIf Not String.IsNullOrWhiteSpace(adres2.Text) Then
            adres2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' A radio counts only when it is both checked and enabled. Otherwise adres0's Tag is returned;
    ''' for example, a checked but disabled adres1 gives adres0's ID.
    ''' </summary>
    Public Function SeciliAdresinIdisiniVer() As Long
        If adres0.Checked AndAlso adres0.Enabled Then
            Return Clng_(adres0.Tag, 0)
        ElseIf adres1.Checked AndAlso adres1.Enabled Then
            Return Clng_(adres1.Tag, 0)
        ElseIf adres2.Checked AndAlso adres2.Enabled Then
            Return Clng_(adres2.Tag, 0)
        End If
        Return Clng_(adres0.Tag, 0)
    End Function

    ''' <summary>
    ''' Unsubscribing stops the singleton from holding or calling into this closed form.
    ''' </summary>
    Private Sub Arama_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler CallerState.PosEkraniChanged, AddressOf CallerState_PosEkraniStateDegisti
    End Sub

    Private Sub CallerState_PosEkraniStateDegisti(id As Long)
        EnableButton(id)
    End Sub

    ''' <summary>
    ''' The buttons are enabled only when the reported id is 0. Shown applies the current id, so a
    ''' popup opened while that id is non-zero starts with them disabled.
    ''' </summary>
    Private Sub EnableButton(id As Long)
        If id = 0 Then
            PAKET_AKTAR.Enabled = True
            YENI.Enabled = True
        Else
            PAKET_AKTAR.Enabled = False
            YENI.Enabled = False
        End If
    End Sub

    Private Sub ComingCall_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        EnableButton(CallerState.PosEkraniChangedId)
    End Sub

    Private Sub Minimize_Click(sender As Object, e As EventArgs) Handles Minimize.Click
        SetSize()
    End Sub

    ''' <summary>
    ''' The threshold of 125 equals the height set by SetSizeMin, so the button toggles between the
    ''' two sizes.
    ''' </summary>
    Private Sub SetSize()
        If Height > 125 Then
            SetSizeMin()
        Else
            SetSizeMax()
        End If

    End Sub

    ''' <summary>
    ''' Places the form at the top-right of the first screen in AllScreens, at 650 by 340, and
    ''' restores the list column and the edit-button column.
    ''' </summary>
    Public Sub SetSizeMax()
        Dim obj As Screen = Screen.AllScreens(0)
        FK_ARAMA.Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold)
        TELEFON_TXT.Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold)
        cariAdi.Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)

        Me.Height = 340
        Me.Width = 650
        Me.Top = 0
        Me.Left = obj.Bounds.Width - 650

        anapanel.ColumnStyles(1).Width = 300
        adEditPanel.ColumnStyles(0).Width = 60
        Minimize.Image = My.Resources.minimize

        grupAdi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
    End Sub

    ''' <summary>
    ''' Shrinks the form to 250 by 125 at the top-right and sets the list and edit-button columns to
    ''' 0.
    ''' </summary>
    Public Sub SetSizeMin()
        Dim obj As Screen = Screen.AllScreens(0)
        FK_ARAMA.Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
        TELEFON_TXT.Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
        cariAdi.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)

        Me.Height = 125
        Me.Width = 250
        Me.Top = 0
        Me.Left = obj.Bounds.Width - 250

        anapanel.ColumnStyles(1).Width = 0
        adEditPanel.ColumnStyles(0).Width = 0


        Minimize.Image = My.Resources.maximize

        grupAdi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    End Sub

    Private Sub Tekrarla_Click(sender As Object, e As EventArgs) Handles Tekrarla.Click
        TekrarlaEvent()
    End Sub

    ''' <summary>
    ''' Works like YeniPaketEvent, except that the displayed past order's ID is passed as the order
    ''' to repeat, with the package-service type.
    ''' </summary>
    Private Sub TekrarlaEvent()
        On Error Resume Next
        Dim AdresId As Long
        If _cariId = 0 Then
            Dim carInf = CariBilgiAl()
            _cariId = carInf.Id
            AdresId = carInf.Adres
            cariAdi.Text = carInf.Ad
        Else
            AdresId = SeciliAdresinIdisiniVer()
        End If

        ArayaniKaydet(1)
        If _cariId <> 0 Then
            Pos_ekrani.Yeni(Nothing, _cariId, AdresId, -1, cariAdi.Text.Trim)
            Pos_ekrani.PakettenGelenCari = _cariId
            Pos_ekrani.PakettenGelenAdres = AdresId
            Pos_ekrani.Id = 0
            Pos_ekrani.PosSiparisTipi = POS_ekrani.PosSiparisTur.PaketServisi
            Pos_ekrani.TekrarlanacakSiparisId = _ekrandakiEskiSiparisId
            Me.Close()
            If Not IsOpenedForm("Pos_ekrani") Then
                Pos_ekrani.ShowDialog(AnaFrm)
            Else
                Pos_ekrani.AlYadaBul()
            End If
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI")
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Gets the cancel reasons, then shows the reject dialog with TopMost lowered. The rejection is
    ''' sent only on OK. The form logs, refreshes and closes only when the platform reports success,
    ''' so a failed rejection leaves the popup open.
    ''' </summary>
    Private Async Function EntRedAsync(sender As Object, e As EventArgs) As Task Handles YS_RED.Click
        If Not IsNothing(EntOrder) Then
            CallerManeger.GetInstance.TopMost(False)

            Dim iptalSepepleri As List(Of Entegrasyon.CancelDto) = Await GetIptalSepepleri()
            Using iptalEkrani As New yemesepeti_red(iptalSepepleri)
                Me.TopMost = False
                iptalEkrani.ShowDialog()
                CallerManeger.GetInstance.TopMost(False)
                iptalEkrani.TopMost = True
                Me.TopMost = True
                If iptalEkrani.DialogResult = DialogResult.OK Then
                    Dim basarili As Boolean = Await ManageEntegrasyon.GetInstance.Red(EntOrder.Order.EntagrasyonFirmaId, EntOrder.Order.Id, iptalEkrani.iptalSebebi, EntOrder.Order.Kod)
                    If basarili Then
                        ArayaniKaydet(1)
                        AnaFrm.Arayanlari_listele()
                        Me.Close()
                    End If
                Else
                    Me.TopMost = True
                End If
            End Using
            CallerManeger.GetInstance.TopMost(True)
        End If
    End Function

    ''' <summary>
    ''' Uses the platform's reasons when the firm ID is positive and the list it returns is not
    ''' empty. In every other case it reads the local POS_IPTAL_SEBEBI table.
    ''' </summary>
    Private Async Function GetIptalSepepleri() As Task(Of List(Of Entegrasyon.CancelDto))
        'Yemek sepeti iptal sebeplerini cekiyoruz
        Dim iptalSepepleri As List(Of Entegrasyon.CancelDto)
        If EntOrder.Order.EntagrasyonFirmaId > 0 Then
            iptalSepepleri = Await ManageEntegrasyon.GetInstance.IptalSebebi(EntOrder.Order.EntagrasyonFirmaId, EntOrder.Order.Id)
            If iptalSepepleri.ExEmpty Then
                iptalSepepleri = DataDapper.GetList(Of Entegrasyon.CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False)
            End If
        Else
            iptalSepepleri = DataDapper.GetList(Of Entegrasyon.CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False)
        End If
        Return iptalSepepleri
    End Function
End Class
