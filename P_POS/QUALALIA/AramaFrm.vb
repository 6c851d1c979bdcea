' Handles one incoming phone call or online order from opening to close. On load the form pauses
' the main form's online-order timers and looks up the caller's saved customer, addresses and
' orders by phone number. The operator then either hands the customer and chosen address to
' Pos_ekrani as an order, edits the customer, rejects an online order, or dismisses the call.
' _cariId, _paketNo and the three address radio buttons are shared state: the lookup fills them,
' and the hand-off methods read them. Closing the form restarts the timers.
Imports P_POS
Imports DevExpress.Utils
Imports QUALALIA.Carifrm
Imports QUALALIA.Devir
Namespace Global.QUALALIA
''' <summary>
''' Screen for one incoming call or online order. When both YemekSepeti and NorsatiaPaket are Nothing it
''' handles a phone call; otherwise the online order's customer and address fill the third address
''' slot.
''' </summary>
Public Class AramaFrm

    ''' <summary>
    ''' Online-order payloads set by the caller before the form is shown; every branch in the form
    ''' checks YemekSepeti first, so when both are set the NorsatiaPaket paths are never taken.
    ''' </summary>
    Public YemekSepeti As YsSiparis = Nothing
    Public NorsatiaPaket As NorsatiaPaketBaslik = Nothing

    ''' <summary>
    ''' Id of the customer's active package from AktifPaketDurumu, or 0; Paketaktar_Click gives it
    ''' to Pos_ekrani.Id so an open package is reloaded rather than a new one started.
    ''' </summary>
    Private _paketNo As Int64 = 0
    ''' <summary>
    ''' Customer id from the phone lookup or the customer form; 0 means no known customer, and the
    ''' order buttons then open the customer form first.
    ''' </summary>
    Private _cariId As Int64 = 0
    ''' <summary>
    ''' Set when the customer form of DUZELET_Click closes with OK, so the Bul that follows keeps the
    ''' name saved there instead of writing the online order's name over it.
    ''' </summary>
    Private _cariAdiDuzeltildi As Boolean
    ''' <summary>
    ''' Past orders for the phone-call path. The navigation clicks read columns by ordinal 0, 1 and
    ''' 2, so the query must keep ID, KAPANDI and CARI_ADRES in that order.
    ''' </summary>
    Private _dtSiparisle As DataTable

    ''' <summary>
    ''' Stopping both integration timers here keeps another order screen from opening while this one
    ''' is up; Arama_FormClosing starts them again.
    ''' </summary>
    Private Sub Arama_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AnaFrm.YemekSepetiTimer.Stop()
        AnaFrm.NorsatiaPaketTimer.Stop()
        TopMost = True
        ' Bul runs before Dil.Change, so the texts it builds use its own Dil.Cevir calls rather
        ' than the control translation.
        Bul()
        ' While Pos_ekrani is open with an order loaded (Id not 0), both hand-off buttons stay off
        ' and FormAcikmiKotrol polls until that screen is free.
        If FormAcikmi(Pos_ekrani.Name.ToString) AndAlso Pos_ekrani.Id <> 0 Then
            PAKET_AKTAR.Enabled = False
            YENI.Enabled = False
            FormAcikmiKotrol.Start()
            FormAcikmiKotrol.Enabled = True
        End If

        Dil.Change(Me)

        If Not IsNothing(YemekSepeti) Then
            Liste.Image = My.Resources.ys2
            SesVer("ys.wav")
            FK_ARAMA.Text = "Yemek Sepeti"
        ElseIf Not IsNothing(NorsatiaPaket) Then
            Liste.Image = My.Resources._48b
            Liste.ImageAlign = ContentAlignment.MiddleCenter
            SesVer("ys.wav")
            FK_ARAMA.Text = "Norsatia paket"
        Else
            ' Phone calls have no reject button, so its column in the button panel is collapsed to
            ' zero width.
            YS_RED.Visible = False
            butonpanel.ColumnStyles(0).Width = 0
            SesVerDing()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the caller by TELEFON_TXT, so that text must be set before Load. Any exception is
    ''' swallowed; the order browser buttons are turned off and the other controls keep whatever
    ''' was filled before it.
    ''' </summary>
    Public Sub Bul()

        Using Dbl As New DataLayer
            Try

                ' The number is trimmed, so leading or trailing spaces typed or received do not
                ' stop a match.
                Dim dt = Dbl.GetDataTable("POS_TELEFONDAN_ARA", New Hashtable From {{"TELEFON", TELEFON_TXT.Text.Trim}})

                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then

                    ' Saved addresses fill first, so the online order's address can then take the
                    ' third slot and be written back under that slot's id.
                    KayitliAdresBilgileriniAl(dt)

                    If Not IsNothing(YemekSepeti) Then
                        YemekSepetiAdresBilgileri()
                        YemekSepetiAdresiniGuncelle(Dbl)
                    ElseIf Not IsNothing(NorsatiaPaket) Then
                        NorsatiaPaketAdresBilgileri()
                        NorsatiaPaketAdresiniGuncelle(Dbl)
                    Else
                        AktifPaketDurumu(Dbl)
                    End If


                Else

                    If Not IsNothing(YemekSepeti) Then
                        YemekSepetiAdresBilgileri()
                    ElseIf Not IsNothing(NorsatiaPaket) Then
                        NorsatiaPaketAdresBilgileri()
                    Else
                        ' No customer matches the number, so the empty first slot is selected for
                        ' a phone call.
                        adres0.Checked = True
                    End If

                End If

                If Not IsNothing(YemekSepeti) Then
                    YemekSepetiUrunleri()
                ElseIf Not IsNothing(NorsatiaPaket) Then
                    NorsatiaPaketUrunleri()
                Else
                    EskiSiparisler(Dbl)
                End If

            Catch
                ' Any failure leaves history browsing off, because _dtSiparisle may be missing or
                ' stale.
                ONCEKI_SIPARIS.Enabled = False
                SONRAKI_SIPARIS.Enabled = False
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Copies up to three rows into adres0, adres1 and adres2 as "ADRES_AD/ADRES/ILILCE", keeping
    ''' each ADRES_ID in the radio button's Tag. Rows past the third are ignored. The name and
    ''' customer id come from the first row only.
    ''' </summary>
    Private Sub KayitliAdresBilgileriniAl(ByVal adresBilgileri As DataTable)

        cariAdi.Text = adresBilgileri.Rows(0)("AD").ToString()

        adres0.Text = adresBilgileri.Rows(0)("ADRES_AD").ToString() & "/".ToString & adresBilgileri.Rows(0)("ADRES").ToString() & "/".ToString & adresBilgileri.Rows(0)("ILILCE").ToString()
        adres0.Tag = Clng_(adresBilgileri.Rows(0)("ADRES_ID").ToString(), 0)

        _cariId = Clng_(adresBilgileri.Rows(0)("ID").ToString(), 0)

        ' With one row, adres1 is disabled and blanked, so SeciliAdresinIdisiniVer skips it even
        ' if it is checked.
        If adresBilgileri.Rows.Count > 1 Then

            adres1.Text = adresBilgileri.Rows(1)("ADRES_AD").ToString() & "/".ToString & adresBilgileri.Rows(1)("ADRES").ToString() & "/".ToString & adresBilgileri.Rows(1)("ILILCE").ToString()
            adres1.Tag = Clng_(adresBilgileri.Rows(1)("ADRES_ID").ToString(), 0)

            adres1.Enabled = True
        Else
            adres1.Enabled = False
            adres1.Text = String.Empty
        End If

        If adresBilgileri.Rows.Count > 2 Then
            adres2.Text = adresBilgileri.Rows(2)("ADRES_AD").ToString() & "/".ToString & adresBilgileri.Rows(2)("ADRES").ToString() & "/".ToString & adresBilgileri.Rows(2)("ILILCE").ToString()
            adres2.Tag = Clng_(adresBilgileri.Rows(2)("ADRES_ID").ToString(), 0)
            adres2.Enabled = True
        Else
            ' Only the text is cleared here; adres2 keeps its enabled state and Tag, so the
            ' online-order paths can still write into this slot.
            adres2.Text = String.Empty
        End If

    End Sub


    ''' <summary>
    ''' Asks for the customer's active package. If there is one, its id goes to _paketNo, the status
    ''' and minutes show in red, and its address is selected. Otherwise the status is cleared and
    ''' the first filled address is picked.
    ''' </summary>
    Private Sub AktifPaketDurumu(ByVal dbl As DataLayer)

        Dim dt = dbl.GetDataTable("EXEC POS_ARAMA_PAKET_DURUMU @CARI=" & _cariId)

        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then

            _paketNo = Clng_(dt.Rows(0)("ID"), 0)

            ' The status line is built only when DAKIKA has a value; a package with a null DAKIKA
            ' still sets _paketNo and the address.
            If Not IsDBNull(dt.Rows(0)("DAKIKA")) Then

                PaketBilgisi.Text = "<size=10><color=Red>".ToString() & Dil.Cevir(dt.Rows(0)("POS_PAKET_DURUMU").ToString(), False) & "</color></size><br> ".ToString() & dt.Rows(0)("DAKIKA").ToString() & " ".ToString() & Dil.Cevir("DAKIKA", False) & " / ".ToString() & dt.Rows(0)("AD").ToString()

            End If

            AdresiIddenAl(Clng_(dt.Rows(0)("CARI_ADRES"), 0))

        Else
            _paketNo = 0
            PaketBilgisi.Text = String.Empty
            IlkDoluAdresiSec()
        End If

    End Sub

    ''' <summary>
    ''' Loads the customer's orders and shows the first one with sira 0, which the navigation
    ''' buttons count from.
    ''' </summary>
    Private Sub EskiSiparisler(ByVal dbl As DataLayer)

        _dtSiparisle = dbl.GetDataTable("EXEC POS_CARININ_SIPARISLERI @CARI=" & _cariId)

        If _dtSiparisle.Rows.Count > 0 Then

            If IsNothing(YemekSepeti) AndAlso IsNothing(NorsatiaPaket) Then
                ' The first order's address wins over the default only on a phone call; this runs
                ' after AktifPaketDurumu, so it overrides an active package's address choice.
                AdresiIddenAl(Clng_(_dtSiparisle.Rows(0)("CARI_ADRES"), 0))
            End If

            Onceki(Clng_(_dtSiparisle.Rows(0)("ID"), 0), CBool_(_dtSiparisle.Rows(0)("KAPANDI"), False), 0)
        Else
            ONCEKI_SIPARIS.Enabled = False
            SONRAKI_SIPARIS.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Writes the online order's address text from adres2 into CARI_ADRES. It must run after
    ''' NorsatiaPaketAdresBilgileri has filled adres2. The ID sent is adres2.Tag: the third saved
    ''' address's id when the customer has three or more, otherwise what the tag already held.
    ''' </summary>
    Private Sub NorsatiaPaketAdresiniGuncelle(ByVal dbl As DataLayer)

        Dim bilgiler As Hashtable = New Hashtable() From {
                 {"ID", Clng_(adres2.Tag, 0)},
                 {"AD", "Norsatia paket"},
                 {"CARI", _cariId},
                 {"ADRES", adres2.Text},
                 {"ILILCE", NorsatiaPaket.ilce},
                 {"TELEFON_CEP", TELEFON_TXT.Text.Trim()},
                 {"GUN", 1},
                 {"IS", "S"},
                 {"TABLO", "CARI_ADRES"}
              }

        dbl.Save(New ArrayList() From {bilgiler}, "ADRES_DEGIS_NORSATIA_PAKET", Nothing)
        ' The returned id replaces the Tag, so later address selection and hand-off use the row
        ' just saved.
        adres2.Tag = dbl.KayitDurumu.Id

    End Sub

    ''' <summary>
    ''' Same save as NorsatiaPaketAdresiniGuncelle for a Yemek sepeti order, with the district taken
    ''' from IlIlce rather than the order.
    ''' </summary>
    Private Sub YemekSepetiAdresiniGuncelle(ByVal dbl As DataLayer)

        Dim bilgiler As Hashtable = New Hashtable() From {
                 {"ID", Clng_(adres2.Tag, 0)},
                 {"AD", "Yemek sepeti"},
                 {"CARI", _cariId},
                 {"ADRES", adres2.Text},
                 {"ILILCE", IlIlce},
                 {"TELEFON_CEP", TELEFON_TXT.Text.Trim()},
                 {"GUN", 1},
                 {"IS", "S"},
                 {"TABLO", "CARI_ADRES"}
              }

        dbl.Save(New ArrayList() From {bilgiler}, "ADRES_DEGIS_YEMEK", Nothing)
        adres2.Tag = dbl.KayitDurumu.Id

    End Sub

    Private Sub NorsatiaPaketAdresBilgileri()

        ' The name change is checked before cariAdi is overwritten, because the comparison needs
        ' the stored name that came from the lookup.
        If Not IsNothing(NorsatiaPaket) Then

            ' The stored customer name is changed only for a known customer (_cariId > 0) whose
            ' name was not just saved in the customer form, a non-empty online name and a name that
            ' differs after trimming.
            If (_cariId > 0) AndAlso Not _cariAdiDuzeltildi AndAlso (NorsatiaPaket.musteri_ad.Length > 0) AndAlso (cariAdi.Text.Trim() <> NorsatiaPaket.musteri_ad.Trim()) Then
                CariAdiniYemekNorsatiaDegis(NorsatiaPaket.musteri_ad)
            End If

            cariAdi.Text = NorsatiaPaket.musteri_ad
            ' The address description and its separator are added only when non-empty, which gives
            ' "adres / tarif / ilce_il_ad" or "adres / ilce_il_ad".
            adres2.Text = NorsatiaPaket.adres & " / ".ToString() & If(NorsatiaPaket.adres_tarifi.NotEmpty, NorsatiaPaket.adres_tarifi & " / ".ToString(), "") & NorsatiaPaket.ilce_il_ad
            adres2.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Renames the customer in the local database, and on the server too when syncing is on. Single
    ''' quotes are doubled so a name such as O'Neil stays inside the SQL literal.
    ''' </summary>
    Private Sub CariAdiniYemekNorsatiaDegis(ad As String)

        If (_cariId = 0) Then
            Exit Sub
        End If

        Dim sql As String = "UPDATE CARI SET AD ='" & ad.Replace("'", "''") & "' WHERE ID=" & _cariId

        If EszamanlamaVarmi Then
            DblServer.SaveRow(sql)
        End If
        DblLocal.SaveRow(sql, True)

    End Sub

    Private Sub YemekSepetiAdresBilgileri()
        If Not IsNothing(YemekSepeti) Then

            If (_cariId > 0) AndAlso Not _cariAdiDuzeltildi AndAlso (YemekSepeti.CustomerName.Length > 0) AndAlso (cariAdi.Text.Trim() <> YemekSepeti.CustomerName.Trim()) Then
                CariAdiniYemekNorsatiaDegis(YemekSepeti.CustomerName)
            End If

            cariAdi.Text = YemekSepeti.CustomerName
            adres2.Text = YemekSepeti.Address & " / ".ToString() & If(YemekSepeti.AddressDescription.NotEmpty, YemekSepeti.AddressDescription & "/".ToString(), "") & YemekSepeti.Region & " / ".ToString() & YemekSepeti.City
            ' For this order type the package status area shows the order total with a lira sign
            ' instead.
            PaketBilgisi.Text = YemekSepeti.OrderTotal.ToString() & " ₺".ToString()
            adres2.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' Lists the order's delivery time and its items, each quantity rounded and right-aligned in
    ''' ten characters before the name. The items come from the store instance picked by
    ''' DunkanIndex.
    ''' </summary>
    Private Sub YemekSepetiUrunleri()
        If Not IsNothing(YemekSepeti) Then

            Me.Liste.Text = YemekSepeti.DeliveryTime & vbNewLine & "Yemek sepeti sipariş içeriği".ToString() & vbNewLine

            Dim fisIcerigi = YemekSepet.Instance(YemekSepeti.DunkanIndex).GetFisIcerigi(YemekSepeti.MessageId)

            For Each urun As YsUrun In fisIcerigi
                Liste.Text &= YuvarlaSatir(CDec_(urun.Quantity, 0)).ToString().PadLeft(10) & " ".ToString() & urun.Name.ToString() & vbNewLine
            Next

        End If

        ' An online order has no history here, so both browse buttons are turned off even when no
        ' order is set.
        ONCEKI_SIPARIS.Enabled = False
        SONRAKI_SIPARIS.Enabled = False

    End Sub

    Private Sub NorsatiaPaketUrunleri()

        If Not IsNothing(NorsatiaPaket) Then

            Me.Liste.Text = NorsatiaPaket.tarih & vbNewLine & "Norsatia paket sipariş içeriği".ToString() & vbNewLine

            For Each urun As NorsatiaPaketUrun In NorsatiaPaket.Urunler
                Liste.Text &= YuvarlaSatir(CDec_(urun.miktar, 0)).ToString().PadLeft(10) & " ".ToString() & urun.ad & vbNewLine
            Next

        End If

        ONCEKI_SIPARIS.Enabled = False
        SONRAKI_SIPARIS.Enabled = False

    End Sub


    ''' <summary>
    ''' Shows one past order in Liste. The date and open/closed state are written once above the
    ''' first item, and item names are cut to 40 characters. sira is saved in Liste.Tag as the
    ''' order's index in _dtSiparisle for the browse buttons.
    ''' </summary>
    Private Sub Onceki(ByVal id As Int64, ByVal kapali As Boolean, ByVal sira As Integer)

        Try

            Liste.Text = ""
            Using dt = DblLocal.GetDataTable("EXEC POS_CARI_ONCEKI_SIPARISI @ID=" & id)
                If Not IsNothing(dt) Then
                    For i = 0 To dt.Rows.Count - 1
                        If i = 0 Then

                            Liste.Text &= vbNewLine & dt.Rows(i)("TARIH").ToString()
                            If kapali Then
                                Liste.Text &= vbNewLine & Dil.Cevir("KAPALI", False)
                            Else
                                Liste.Text &= vbNewLine & Dil.Cevir("SIPARIS_AKTIF", False)
                            End If

                        End If

                        Liste.Text &= vbNewLine & YuvarlaSatir(CDec_(dt.Rows(i)("MIKTAR"), 0)).ToString().PadLeft(10) & " ".ToString() & Mid(dt.Rows(i)("AD").ToString(), 1, 40).Trim()
                    Next
                End If
                ' Set only when the query succeeds; an exception skips it and leaves the previous
                ' index.
                Liste.Tag = sira
            End Using
        Catch

        End Try
    End Sub

    Private Sub Paketaktar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PAKET_AKTAR.Click

        ' With Resume Next, a failing line is skipped and the rest of the hand-off still runs,
        ' down to closing the form.
        On Error Resume Next

        Dim _adresId As Int64
        Dim _cariAdi As String
        If _cariId = 0 Then

            ' A new customer cannot be created while syncing is on and the server link shows red;
            ' the jump skips the customer form, so _cariId stays 0 and the "customer required"
            ' message is shown.
            If EszamanlamaVarmi AndAlso (AnaFrm.SERVER_BAGALNTI_VARMI.BackColor = Color.Red) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Gul, "OFLINE_CARI_ACAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")
                GoTo 10
            End If

            With CariBilgiAl()
                _cariId = .Id
                _adresId = .Adres
                _cariAdi = .Ad
            End With

        Else
            _adresId = SeciliAdresinIdisiniVer()
        End If

10:

        ' The call is logged as closed before the hand-off, whether or not a customer was found.
        ArayaniKaydet(1)

        If _cariId <> 0 Then

            Pos_ekrani.YemekNorsatiaBosalt()
            Pos_ekrani.Yeni(Nothing, _cariId, _adresId, -1, "")
            ' A non-zero _paketNo makes Pos_ekrani work on the active package; only a new package
            ' gets the customer and address as its source.
            Pos_ekrani.Id = _paketNo

            If (_paketNo = 0) Then
                Pos_ekrani.PakettenGelenCari = _cariId
                Pos_ekrani.PakettenGelenAdres = _adresId
            End If

            Pos_ekrani.PosSiparisTipi = 3
            If Not IsNothing(YemekSepeti) Then
                Pos_ekrani.YemekSepetiMesaj = YemekSepeti.MessageId
                Pos_ekrani.YemekSepetiDukkan = YemekSepeti.DunkanIndex
            ElseIf Not IsNothing(NorsatiaPaket) Then
                Pos_ekrani.NorsatiaPaketBaslikId = NorsatiaPaket.id
                Pos_ekrani.NorsatiaPaketBaslik = NorsatiaPaket
            End If
            ' This form closes before Pos_ekrani is shown modally, so the order screen is not
            ' covered by this topmost form.
            Me.Close()

            If Not FormAcikmi("Pos_ekrani") Then
                Pos_ekrani.ShowDialog()
            Else
                Pos_ekrani.AlYadaBul()
            End If
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")
        End If

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Same flow as Paketaktar_Click, but it always starts a new package (Id 0) even when one is
    ''' active, and it passes the customer name to Pos_ekrani.Yeni.
    ''' </summary>
    Private Sub Yeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YENI.Click
        Dim _adresId As Int64

        On Error Resume Next

        If _cariId = 0 Then

            If EszamanlamaVarmi AndAlso (AnaFrm.SERVER_BAGALNTI_VARMI.BackColor = Color.Red) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Gul, "OFLINE_CARI_ACAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")
                GoTo 10
            End If

            With CariBilgiAl()
                _cariId = .Id
                _adresId = .Adres
                cariAdi.Text = .Ad
            End With

        Else
            _adresId = SeciliAdresinIdisiniVer()
        End If

10:

        ArayaniKaydet(1)

        If _cariId <> 0 Then
            Pos_ekrani.YemekNorsatiaBosalt()
            Pos_ekrani.Yeni(Nothing, _cariId, _adresId, -1, cariAdi.Text.Trim())
            Pos_ekrani.PakettenGelenCari = _cariId
            Pos_ekrani.PakettenGelenAdres = _adresId
            Pos_ekrani.Id = 0
            Pos_ekrani.PosSiparisTipi = 3

            If Not IsNothing(YemekSepeti) Then
                Pos_ekrani.YemekSepetiMesaj = YemekSepeti.MessageId
                Pos_ekrani.YemekSepetiDukkan = YemekSepeti.DunkanIndex
            ElseIf Not IsNothing(NorsatiaPaket) Then
                Pos_ekrani.NorsatiaPaketBaslikId = NorsatiaPaket.id
                Pos_ekrani.NorsatiaPaketBaslik = NorsatiaPaket
            End If
            Me.Close()


            If Not FormAcikmi("Pos_ekrani") Then
                Pos_ekrani.ShowDialog()
            Else
                Pos_ekrani.AlYadaBul()
            End If
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Opens the customer form filled from the phone number and any online order, and returns its
    ''' Bilgi on OK or a fresh CariBilgi on cancel. The Using block disposes Carifrm when it ends.
    ''' </summary>
    Private Function CariBilgiAl() As CariBilgi
        Using Carifrm
            AramaFrmTopMostFalse()

            Carifrm.telefonCepTxt.Text = TELEFON_TXT.Text


            If Not IsNothing(YemekSepeti) Then
                Carifrm.cariAd.Text = YemekSepeti.CustomerName.ToString()
                Carifrm.adres2.Text = "Yemek sepeti".ToString()
                ' Unlike AramaFrm's own address text, this one always adds AddressDescription and
                ' its separator, even when the description is empty.
                Carifrm.adresText2.Text = YemekSepeti.Address.ToString() & " / ".ToString() & YemekSepeti.AddressDescription.ToString() & "/".ToString() & YemekSepeti.Region & " / ".ToString() & YemekSepeti.City

                Carifrm.adres2.Select()

            ElseIf Not IsNothing(NorsatiaPaket) Then
                Carifrm.cariAd.Text = NorsatiaPaket.musteri_ad
                Carifrm.adres2.Text = "Norsatia paket".ToString()
                Carifrm.adresText2.Text = NorsatiaPaket.adres & " / ".ToString() & If(NorsatiaPaket.adres_tarifi.NotEmpty(), NorsatiaPaket.adres_tarifi & " / ".ToString(), "") & NorsatiaPaket.ilce_il_ad

                Carifrm.adres2.Select()
            End If
            Carifrm.ShowDialog()
            If (Carifrm.DialogResult = DialogResult.OK) Then
                CariBilgiAl = Carifrm.Bilgi
            Else
                CariBilgiAl = New CariBilgi
            End If

        End Using

    End Function

    Private Sub Vazgec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VAZGEC.Click
        ArayaniKaydet(1)
        ' A one-minute interval for the integration timers; they restart from Arama_FormClosing as
        ' the form closes.
        If YemekSepetiEntegrasyonuVarmi AndAlso Yetki.YemekSepetiSiparisiAlir Then
            AnaFrm.YemekSepetiTimer.Interval = 60000
        End If

        If NorsatiaPaketEntegrasyonuVarmi AndAlso Yetki.NorsatiaPaketSiparisiAlir AndAlso (Not Yetki.NorsatiaPaketiMerkezAlir) Then
            AnaFrm.NorsatiaPaketTimer.Interval = 60000
        End If

        Me.Close()
    End Sub

    Private Sub Beklet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEKLET.Click


        ' Logs the call with DURUM 0 where the other exits use 1; otherwise the same as
        ' Vazgec_Click.
        ArayaniKaydet(0)
        If YemekSepetiEntegrasyonuVarmi AndAlso Yetki.YemekSepetiSiparisiAlir Then
            AnaFrm.YemekSepetiTimer.Interval = 60000
        End If

        If NorsatiaPaketEntegrasyonuVarmi AndAlso Yetki.NorsatiaPaketSiparisiAlir AndAlso (Not Yetki.NorsatiaPaketiMerkezAlir) Then
            AnaFrm.NorsatiaPaketTimer.Interval = 60000
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a POS_ARAYAN row only for phone calls, with DURUM set to kapali and message id 0, then
    ''' refreshes the caller list on the main form. Quotes in the number and name are doubled.
    ''' </summary>
    Private Sub ArayaniKaydet(ByVal kapali As Integer)
        If IsNothing(YemekSepeti) AndAlso IsNothing(NorsatiaPaket) Then
            Dim sql As String = "INSERT INTO POS_ARAYAN (KARTID,TELEFON,KART,DURUM,YS_MessageId) VALUES(" & _cariId & ",'" & TELEFON_TXT.Text.Replace("'", "''") & "','" & cariAdi.Text.Replace("'", "''") & "'," & kapali & ",0)"
            DblLocal.SaveRow(sql, True)

            AnaFrm.Arayanlari_listele()
        End If
    End Sub

    ''' <summary>
    ''' Moves to the row after the current index. With three orders and Tag 0 it shows row 1 and
    ''' selects that row's address; at the last row it does nothing.
    ''' </summary>
    Private Sub OncekiSiparis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ONCEKI_SIPARIS.Click
        Dim sira = CInt_(Liste.Tag, 0)
        If sira < _dtSiparisle.Rows.Count - 1 Then
            Onceki(Clng_(_dtSiparisle.Rows(sira + 1).Item(0), 0), CBool_(_dtSiparisle.Rows(sira + 1).Item(1), False), sira + 1)
            AdresiIddenAl(Clng_(_dtSiparisle.Rows(sira + 1).Item(2), 0))
        End If
    End Sub

    ''' <summary>
    ''' Moves to the row before the current index; at index 0 it does nothing.
    ''' </summary>
    Private Sub SonrakiSiparis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SONRAKI_SIPARIS.Click
        Dim sira = CInt_(Liste.Tag, 0)

        If sira > 0 Then
            Onceki(Clng_(_dtSiparisle.Rows(sira - 1).Item(0), 0), CBool_(_dtSiparisle.Rows(sira - 1).Item(1), False), sira - 1)
            AdresiIddenAl(Clng_(_dtSiparisle.Rows(sira - 1).Item(2), 0))
        End If
    End Sub

    Private Sub YemekSepetiRed(ByVal sender As Object, ByVal e As EventArgs) Handles YS_RED.Click
        ' Runs only for online orders, so the ArayaniKaydet below inserts nothing; the caller list
        ' refresh still happens.
        If Not IsNothing(YemekSepeti) OrElse Not IsNothing(NorsatiaPaket) Then
            Using redForm As New yemesepeti_red
                TopMost = False
                If Not IsNothing(YemekSepeti) Then
                    redForm.YsOrderid = YemekSepeti.OrderId
                    redForm.YsMesajId = YemekSepeti.MessageId
                    redForm.YsDukkanIndex = YemekSepeti.DunkanIndex
                End If

                If Not IsNothing(NorsatiaPaket) Then
                    redForm.NorsatiaPaketId = NorsatiaPaket.id
                End If

                redForm.ShowDialog()
                redForm.TopMost = True
                TopMost = True
                If (redForm.DialogResult = DialogResult.OK) Then
                    ArayaniKaydet(1)
                    AnaFrm.Arayanlari_listele()
                    Me.Close()
                Else
                    TopMost = True
                End If
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Edits the customer. A known customer is opened by id; otherwise the form is pre-filled as in
    ''' CariBilgiAl. On OK it takes the id, blocks the online-name overwrite, reruns Bul and selects
    ''' the address the form returned. Cancel only restores TopMost.
    ''' </summary>
    Private Sub DUZELET_Click(sender As Object, e As EventArgs) Handles DUZELET.Click

        Dim _adresId As Int64
        If EszamanlamaVarmi AndAlso (AnaFrm.SERVER_BAGALNTI_VARMI.BackColor = Color.Red) Then
            Msg.Mesajiver(Mesajci.MesajTuru.Gul, "OFLINE_CARI_ACAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")

        Else


            Using cariForm As New Carifrm

                TopMost = False
                If _cariId > 0 Then

                    cariForm.Id = _cariId
                    cariForm.Bul(-1)
                Else
                    TopMost = False
                    cariForm.telefonCepTxt.Text = TELEFON_TXT.Text

                    If Not IsNothing(YemekSepeti) Then
                        cariForm.cariAd.Text = YemekSepeti.CustomerName.ToString()
                        cariForm.adres2.Text = "Yemek sepeti".ToString()
                        cariForm.adresText2.Text = YemekSepeti.Address.ToString() & " / ".ToString() & YemekSepeti.AddressDescription.ToString() & "/".ToString() & YemekSepeti.Region & " / ".ToString() & YemekSepeti.City
                        cariForm.adres2.Select()
                    ElseIf Not IsNothing(NorsatiaPaket) Then
                        cariForm.cariAd.Text = NorsatiaPaket.musteri_ad
                        cariForm.adres2.Text = "Norsatia paket".ToString()
                        cariForm.adresText2.Text = NorsatiaPaket.adres & " / ".ToString() & If(NorsatiaPaket.adres_tarifi.NotEmpty(), NorsatiaPaket.adres_tarifi & " / ".ToString(), "") & NorsatiaPaket.ilce_il_ad
                        cariForm.adres2.Select()
                    End If

                End If

                cariForm.ShowDialog()

                If cariForm.DialogResult = Windows.Forms.DialogResult.OK Then
                    _cariId = cariForm.Id
                    _cariAdiDuzeltildi = True

                    _adresId = cariForm.Bilgi.Adres
                Else
                    TopMost = True
                    Exit Sub
                End If
            End Using
            ' Bul reloads everything by phone number, so the customer saved in the form appears
            ' only if that number still matches it.
            Bul()

            AdresiIddenAl(_adresId)

            TopMost = True

        End If
    End Sub

    ''' <summary>
    ''' Releases the mouse and posts a non-client left-button-down on the caption (WM_NCLBUTTONDOWN
    ''' with HTCAPTION), so dragging these controls moves the window.
    ''' </summary>
    Private Sub FormTasi(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FK_ARAMA.MouseDown, TELEFON_TXT.MouseDown, cariAdi.MouseDown
        sender.Capture = False
        Const WM_NCLBUTTONDOWN As Integer = 161
        Const HTCAPTION As Integer = 2
        Dim msgNew = System.Windows.Forms.Message.Create(Me.Handle, WM_NCLBUTTONDOWN, New IntPtr(HTCAPTION), IntPtr.Zero)
        Me.DefWndProc(msgNew)
    End Sub

    Private Sub Arama_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through the cancel button, so the call is logged and the timers are
            ' reset as if Vazgec were clicked.
            VAZGEC.PerformClick()
        End If
    End Sub

    Private Sub Arama_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Checks the slot whose Tag equals adresId; an id of 0 or one that matches no slot falls back
    ''' to the first filled slot.
    ''' </summary>
    Private Sub AdresiIddenAl(ByVal adresId As Int64)
        If adresId = 0 Then
            IlkDoluAdresiSec()
        Else
            If (Clng_(adres0.Tag, 0) = adresId) Then
                adres0.Checked = True
            ElseIf Clng_(adres1.Tag, 0) = adresId Then
                adres1.Checked = True
            ElseIf Clng_(adres2.Tag, 0) = adresId Then
                adres2.Checked = True
            Else
                IlkDoluAdresiSec()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the first slot with visible text, trying slots 0, 1, 2 in order; if all three are
    ''' blank, the selection is left unchanged.
    ''' </summary>
    Private Sub IlkDoluAdresiSec()
        If (Not String.IsNullOrWhiteSpace(adres0.Text)) Then
            adres0.Checked = True
            Return
        End If

        If (Not String.IsNullOrWhiteSpace(adres1.Text)) Then
            adres1.Checked = True
            Return
        End If

        If (Not String.IsNullOrWhiteSpace(adres2.Text)) Then
            adres2.Checked = True
            Return
        End If
    End Sub

    ''' <summary>
    ''' Returns the Tag of a slot that is both checked and enabled. If a disabled adres1 is checked,
    ''' it falls through to adres0's Tag.
    ''' </summary>
    Public Function SeciliAdresinIdisiniVer() As Int64
        If adres0.Checked AndAlso adres0.Enabled Then
            Return Clng_(adres0.Tag, 0)
        End If

        If adres1.Checked AndAlso adres1.Enabled Then
            Return Clng_(adres1.Tag, 0)
        End If

        If adres2.Checked AndAlso adres2.Enabled Then
            Return Clng_(adres2.Tag, 0)
        End If

        Return Clng_(adres0.Tag, 0)
    End Function


    ''' <summary>
    ''' Runs on every close path. It stops the wait for Pos_ekrani and restarts the integration
    ''' timers under the same permission checks as Vazgec_Click.
    ''' </summary>
    Private Sub Arama_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormAcikmiKotrol.Stop()
        FormAcikmiKotrol.Enabled = False
        If YemekSepetiEntegrasyonuVarmi AndAlso Yetki.YemekSepetiSiparisiAlir Then
            AnaFrm.YemekSepetiTimer.Start()
        End If

        If NorsatiaPaketEntegrasyonuVarmi AndAlso Yetki.NorsatiaPaketSiparisiAlir AndAlso (Not Yetki.NorsatiaPaketiMerkezAlir) Then
            AnaFrm.NorsatiaPaketTimer.Start()
        End If

    End Sub

    ''' <summary>
    ''' Turns the hand-off buttons back on and stops polling once Pos_ekrani closes or its Id
    ''' returns to 0.
    ''' </summary>
    Private Sub FormAcikmiKotrol_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormAcikmiKotrol.Tick
        If FormAcikmi(Pos_ekrani.Name.ToString) Then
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
End Namespace
