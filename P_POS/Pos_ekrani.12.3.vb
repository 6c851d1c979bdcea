' Loads, navigates and finishes a point-of-sale ticket on the Pos_ekrani form. Bul reads a
' temporary ticket header by Id from the local database into form fields and the customer object.
' It then rebuilds the item panel with one Satir control per detail row, wires each row through
' UrunEvent and recomputes the totals. BekleyenAl feeds Bul after removing a parked ticket from
' the waiting list, and PaketiMerkezdenAl does a similar read against the server for a package
' order and marks that order as taken. YazarKasaBelgesiniBitir marks selected rows as collected;
' once the remaining amount is 0.02 or less it saves points and the ticket, prints, and then
' either closes the form or starts a new ticket. Form-level fields such as Id, _masa, _urunlerAdd,
' _geciciSandalye and _downTusuIleKimSecilmis carry state between these calls.
Imports DevExpress.XtraEditors
Imports PBTFrontOfficeProject.UrunArama
Imports System.Data.SqlClient
Imports CoreAudio
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports System.Text

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "Degiskenler"

#End Region

#Region "Pos Ekran"

    ''' <summary>
    ''' Loads the ticket whose id is gelenId, or keeps the current Id when gelenId is 0 or negative.
    ''' Returns True on success. Returns False when no header row is found, in which case Id becomes
    ''' 0, or when an exception is caught.
    ''' </summary>
    Public Function Bul(Optional ByVal gelenId As Long = 0) As Boolean


        Try
            ' Set when the stored FIS_TIPI is 2; each detail row is then turned into a return row
            ' while loading.
            Dim posGeciciGiderPusulasimi As Boolean = False

            ' _urunlerAdd stays False while rows are added; it becomes True just before the last
            ' row (see the panel count check below) and again in Finally.
            _urunlerAdd = False

            If gelenId > 0 Then
                Id = gelenId
            End If

            ' The query is keyed by the default customer, the ticket Id and the current table id;
            ' only the first returned row is used.
            Using masaTablo As DataTable = Sabitler.DblLocal.GetDataTable("POS_MASA_BUL", New Hashtable From {{"VARSAYILAN_CARI", Sabitler.VarsayilanCari}, {"ID", Id}, {"MASA", _masa.GetId}})
                With masaTablo
                    If Not IsNothing(masaTablo) AndAlso .Rows.Count > 0 Then
                        ' A table is taken from the row only when the form has none yet. In
                        ' restaurant mode it is selected through MasayiSec; otherwise the table id
                        ' is forced to 0.
                        If _masa.GetId = 0 Then
                            If Sabitler.RestorantMi Then
                                _masa.SetId(Sabitler.Clng_(.Rows(0)("MASA"), 0))
                                MasayiSec(_masa)
                            Else
                                _masa.SetId(0)
                            End If
                        End If
                        YemekSepetiOrder = Sabitler.CInt_(.Rows(0)("YS_ORDER_ID"), 0)
                        YemekSepetiDukkan = Sabitler.CInt_(.Rows(0)("YS_DUKKAN_INDEX"), 0)
                        NorsatiaPaketId = Sabitler.CInt_(.Rows(0)("NORSATIA_PAKET"), 0)
                        _masa.Tarih = CDate(.Rows(0)("TARIH"))
                        _masa.AdisyonYazildi = Sabitler.CBool_(.Rows(0)("ADISYON_YAZILDI"), False)
                        Id = Sabitler.Clng_((.Rows(0)("ID")).ToString(), 0) ''DataBaseden satır okundu
                        ' A stored card number of "0" is treated as no card, so Kartno becomes an
                        ' empty string.
                        Carii.Kartno = If(.Rows(0)("PUAN_KART").ToString().Trim().Equals("0"), "", .Rows(0)("PUAN_KART").ToString().Trim())
                        Carii.Id = Sabitler.Clng_(.Rows(0)("CARI").ToString(), 0)
                        ' CariDegisti runs after the customer Id is set and before the row's
                        ' temporary discount and address are assigned, so the row values are
                        ' written after it.
                        CariDegisti()
                        Carii.GeciciIskonto = Sabitler.CDec_(.Rows(0)("GECICI_ISKONTO"), 0)
                        ' A non-default customer uses its own stock price list as the temporary
                        ' price id; the default customer gets 0.
                        If Carii.Id <> Sabitler.VarsayilanCari Then
                            GeciciFiyatId = Carii.StokFiyatId
                            ' The address is written only when it differs from the one already on
                            ' Carii.
                            If Carii.CariAdres <> Sabitler.Clng_(.Rows(0)("CARI_ADRES"), 0) Then
                                Carii.CariAdres = Sabitler.Clng_(.Rows(0)("CARI_ADRES"), 0)
                            End If
                        Else
                            GeciciFiyatId = 0
                        End If
                        KISI_SAYISI.Text = .Rows(0)("KISI").ToString()
                        PosSiparisTipi = Sabitler.CInt_(.Rows(0)("POS_SIPARIS_TIPI"), 0)
                        SetBelgeNotu(.Rows(0)("NOTU").ToString())
                        _geciciGarsoniye = Sabitler.CDec_(.Rows(0)("GECICI_GARSONIYE"), 0)
                        _redSebebi = .Rows(0)("RED_SEBEBI").ToString()
                        MerkezId = Sabitler.Clng_(.Rows(0)("MERKEZ_ID"), 0)
                        _posPaketDurumu = Sabitler.CInt_(.Rows(0)("POS_PAKET_DURUMU"), 0)
                        Refnumber = Sabitler.CUInt64_(.Rows(0)("REFNUMBER"), 0)
                        OzelKod1 = Sabitler.Clng_(.Rows(0)("OZEL_KOD_1"), 0)
                        _geciciBelgeTipiGiderPusulasimi = Sabitler.CBool_(.Rows(0)("GECICI_GIDER_PUSULASIMI"), False)
                        UrunlerPanelZeminRengi()
                        ' In restaurant mode, a ticket whose bill was already printed has its
                        ' screen adjusted to the printed state.
                        If Sabitler.RestorantMi AndAlso KontrolAdisyonYazdirildi() Then AdisyonYazildiEkraniAyarla()

                        ' FIS_TIPI 2 overrides the PosSiparisTipi read a few lines above with 1.
                        If Sabitler.CInt_(.Rows(0)("FIS_TIPI"), 0) = 2 Then
                            posGeciciGiderPusulasimi = True
                            PosSiparisTipi = 1
                        End If

                    Else
                        Id = 0
                        Return False
                    End If
                End With
            End Using


            ' Detail rows are loaded only when the header gave a non-zero Id.
            If Id <> 0 Then
                Using detayTablo As DataTable = Sabitler.DblLocal.GetDataTable("POS_GECICI_DETAY_VER", New Hashtable From {{"POS_GECICI", Id}})
                    With detayTablo
                        For Each row As DataRow In .Rows
                            ' Example with an empty panel and 3 detail rows: the check is true
                            ' when the panel holds 2 controls, that is, just before the third row
                            ' is added. So _urunlerAdd is True only while the last row goes in.
                            If urunlerPanel.Controls.Count = (.Rows.Count - 1) Then _urunlerAdd = True
                            Dim satır As New Satir
                            satır.DatadanOkuSatir(row)
                            ' Tutar is what the control computed after DatadanOkuSatir. When it
                            ' differs from the stored TUTAR, the row is marked changed so it will
                            ' be saved again.
                            Dim artir As Decimal = satır.Tutar
                            urunlerPanel.Controls.Add(satır)
                            ' For an expense-voucher ticket, every loaded row becomes a return row
                            ' and is marked changed.
                            If posGeciciGiderPusulasimi Then
                                satır.Iade()
                                satır.Degisti()
                            Else
                                If Sabitler.CDec_(row("TUTAR"), 0) <> artir Then
                                    satır.Degisti()
                                End If
                            End If
                            ' Event handlers are attached only after the row is in the panel.
                            UrunEvent(satır)
                        Next
                    End With
                End Using
                ' Collection data for the ticket is loaded before the totals are recomputed, so
                ' the displayed remaining amount includes it.
                Toplamlar.SetTahsilatToData(Id)
                AltToplamAlGoster(True, True, 1, True)

                PERSONEL.Tag = Sabitler.Kullanici
                PERSONEL.Text = Sabitler.KullaniciAd
            End If
            ' An address passed in from the package screen replaces the stored address, but only
            ' for a non-default customer.
            If PakettenGelenAdres > 0 Then
                If Carii.Id <> Sabitler.VarsayilanCari Then
                    If Carii.CariAdres <> PakettenGelenAdres Then
                        Carii.CariAdres = PakettenGelenAdres
                    End If
                End If
            End If
            ' Runs after all rows exist, so the rows for the remembered chair can be selected.
            SandalyeUrunleriniSec()
            Aranan.Focus()

        Catch ex As Exception
            ' The exception is logged and not rethrown, and the function returns False.
            Sabitler.GetLog(GetType(Pos_ekrani).ToString()).WriteError(ex)
            Return False
        Finally
            ' Finally runs on every exit path, including the early Return False, so both flags are
            ' reset even when loading fails.
            _urunlerAdd = True
            _geciciSandalye = -1
        End Try

        Return True
    End Function

    ''' <summary>
    ''' When _geciciSandalye is positive, selects every uncollected row on that chair and shows the
    ''' chair number in SANDALYE_X. A value of 0 or -1 selects nothing. The field is cleared to -1
    ''' in every case.
    ''' </summary>
    Private Sub SandalyeUrunleriniSec()
        If _geciciSandalye > 0 Then
            For Each satir As Satir In urunlerPanel.Controls
                If Not satir.TahsilEdildi Then
                    If satir.Sandalye = _geciciSandalye Then
                        satir.Secilimi = True
                    End If
                End If
            Next
            SANDALYE_X.Text = _geciciSandalye.ToString
        End If
        _geciciSandalye = -1
    End Sub

    ''' <summary>
    ''' Attaches the row's mouse-capture and double-click handlers. TextChanged is subscribed only
    ''' if more than one screen is attached at the moment the row is wired.
    ''' </summary>
    Private Sub UrunEvent(ByVal urun As Satir)
        AddHandler urun.MouseCaptureChanged, AddressOf SatirMouseCaptureChanged
        AddHandler urun.Double_Click, AddressOf Satir_Double_Click
        If Screen.AllScreens.Count > 1 Then
            AddHandler urun.TextChanged, AddressOf SatirTextChanged
        End If
    End Sub

    ''' <summary>
    ''' Open account is allowed only for a non-default customer whose risk limit is not exceeded for
    ''' the given collection amount. The default customer always gets False.
    ''' </summary>
    Public Function AcikHesapEnable(Optional ByVal tahsilati As Decimal = 0) As Boolean
        If Carii.Id <> Sabitler.VarsayilanCari Then
            Return Not KontrolRiskAsimiVarmi(tahsilati)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Moves the keyboard selection one row down (asagi True) or up, keeping the current index in
    ''' _downTusuIleKimSecilmis, where -1 means none. Example with 3 rows going down: from -1 row 0
    ''' is selected; the next call deselects 0 and selects 1; from row 2 the next call deselects it
    ''' and returns to -1. Collected rows take the index but are not selected.
    ''' </summary>
    Private Sub Urun_Secim_Asagi(ByVal asagi As Boolean)
        If urunlerPanel.Controls.Count > 0 Then
            Dim sonindex = urunlerPanel.Controls.Count - 1
            If asagi Then
                For i = 0 To sonindex
                    Dim s = TryCast(urunlerPanel.Controls(i), Satir)
                    ' With no current index, the downward loop stops at its first iteration, so
                    ' row 0 is chosen.
                    If _downTusuIleKimSecilmis = -1 Then
                        If Not s.TahsilEdildi Then
                            s.Secilimi = True
                        End If
                        _downTusuIleKimSecilmis = 0
                        SeciliUrunYokMenuyuDuzenle()
                        Exit Sub
                    Else
                        ' The current row is deselected and the loop goes on to i+1, where the
                        ' next branch selects it. On the last row the index wraps to -1 instead.
                        If _downTusuIleKimSecilmis = i Then
                            s.Secilimi = False
                            If i = sonindex Then
                                _downTusuIleKimSecilmis = -1
                                SeciliUrunYokMenuyuDuzenle()
                                Exit Sub
                            End If
                        ElseIf _downTusuIleKimSecilmis + 1 = i Then
                            If Not s.TahsilEdildi Then
                                s.Secilimi = True
                            End If
                            _downTusuIleKimSecilmis = i
                            SeciliUrunYokMenuyuDuzenle()
                            Exit Sub
                        End If
                    End If
                Next
            Else
                ' Mirror of the downward case: from -1 the last row is chosen, and moving past row
                ' 0 returns to -1.
                For i = sonindex To 0 Step -1
                    Dim s = TryCast(urunlerPanel.Controls(i), Satir)
                    If _downTusuIleKimSecilmis = -1 Then
                        If Not s.TahsilEdildi Then
                            s.Secilimi = True
                        End If
                        _downTusuIleKimSecilmis = i
                        SeciliUrunYokMenuyuDuzenle()
                        Exit Sub
                    Else
                        If _downTusuIleKimSecilmis = i Then
                            s.Secilimi = False
                            If i = 0 Then
                                _downTusuIleKimSecilmis = -1
                                SeciliUrunYokMenuyuDuzenle()
                                Exit Sub
                            End If
                        ElseIf _downTusuIleKimSecilmis - 1 = i Then
                            If Not s.TahsilEdildi Then
                                s.Secilimi = True
                            End If
                            _downTusuIleKimSecilmis = i
                            SeciliUrunYokMenuyuDuzenle()
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Else
            ' An empty panel just resets the index.
            _downTusuIleKimSecilmis = -1
        End If
        ' Reached when the panel is empty or when no branch exited, for example when the stored
        ' index is beyond the last row.
        SeciliUrunYokMenuyuDuzenle()
    End Sub

    ''' <summary>
    ''' Resets the left button panel with arguments 1, 0 whenever no row in the panel is selected.
    ''' </summary>
    Private Sub SeciliUrunYokMenuyuDuzenle()
        If Not urunlerPanel.SecilenVarmi Then
            SolButonPaneliniDuzenle(1, 0)
        End If
    End Sub

    ''' <summary>
    ''' When the fiscal register reports the document as cancelled, the ticket is cancelled with the
    ''' register's reason prefixed by a fixed text. Returns True only in that case.
    ''' </summary>
    Public Function YazarkasaKasaBelgesiniBitirKasadanIptal(ByVal belgeBilgi As BelgeTipi) As Boolean
        If belgeBilgi.Iptal Then
            Dim iptalSebebi As String = "Kasada iptal edildi / " & belgeBilgi.IptalSebebi
            Me.FisiIptalEt(iptalSebebi)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function YazarKasaBelgesiniBitir(ByVal belgeBilgi As BelgeTipi, Optional departmanSatisimi As Boolean = False) As Boolean
        Dim fastReportAciksonra As Boolean

        ' For an expense voucher, every row not in the Ekleme state becomes a return and is marked
        ' changed, and totals are recomputed before payment is checked.
        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then

            For Each urun As Satir In urunlerPanel.Controls
                If urun.IslemDurumu <> Satir.EIslemDurumu.Ekleme Then
                    urun.Iade()
                    urun.Degisti()
                End If
            Next
            AltToplamAlGoster(False, False, 1, False)
        End If

        ' Selected rows count as paid: they are marked collected and changed, then deselected.
        If urunlerPanel.SeciliUrunSayisi > 0 Then
            For Each s As Satir In urunlerPanel.Controls
                If s.Secilimi Then
                    s.TahsilEdildi = True
                    s.Degisti()
                    s.Secilimi = False
                End If
            Next

        End If
        AltToplamAlGoster(False, False, 1, False)
        ' The remaining amount is parsed from the label text, with 0 as the fallback passed to
        ' CDec_.
        Dim lblKalantTekst = Sabitler.CDec_(KalanLbl.Text.Trim().ToString(), 0)
        ' Tolerance of 0.02: a remaining 0.01 still finishes the ticket, while 0.03 leaves it open
        ' and the method returns True without saving.
        If Convert.ToDouble(lblKalantTekst) <= 0.02 Then
            If Carii.Id <> Sabitler.VarsayilanCari Then
                If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
                    ' Loyalty points are written with -1 for an expense voucher and 1 otherwise,
                    ' and only for a non-default customer.
                    KaydetPuan(-1)
                Else
                    KaydetPuan(1)
                End If
            End If
            If Kaydet(1, belgeBilgi, "KasaBelgesiniBitir") Then  '' KASA BELGESINI BITIR
                ' fastReportAciksonra becomes True only when department slips go to an external
                ' printer and this is a department sale.
                If Sabitler.DepFisleriniHariciYaziciyaYaz Then
                    If departmanSatisimi Then
                        fastReportAciksonra = True
                    End If
                End If
                YazFisBitiminde(belgeBilgi, True, fastReportAciksonra)
                ' With the close-table-on-payment permission, rows are cleared and the form
                ' closes; otherwise a fresh ticket is started on the same form.
                If Sabitler.Yetki.TahsilattaMasayiKapat Then
                    UrunleriTemizle()
                    Close()
                Else
                    Yeni(Nothing, 0, 0, -1, "")
                End If
            Else
                ' A failed save shows a 2000 ms message and returns False. Every other path
                ' returns True, including the case where the ticket is not yet fully paid.
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Copies a row's fields into another row and binds the copy to the current ticket Id instead
    ''' of the source's ticket. miktar overrides the quantity when it is non-zero, and a split
    ''' add-on list replaces the source's combined-sale list when one is given. Iskonto comes from
    ''' KapyaIcinIskonto rather than the source's Iskonto. The copy is always left unselected, and
    ''' Ekran refreshes its display at the end.
    ''' </summary>
    Public Sub UrunKopyala(ByVal kimden As Satir, ByVal kime As Satir, Optional ByVal birlikteSatilanlarParcalanmis As ArrayList = Nothing, Optional ByVal miktar As Decimal = 0)

        kime.Id = kimden.Id
        kime.FiyatId = kimden.FiyatId
        kime.HapyHours = kimden.HapyHours
        kime.Mars = kimden.Mars
        kime.PostaTutarSuredenHesaplanir = kimden.PostaTutarSuredenHesaplanir
        kime.Promasyon = kimden.Promasyon
        kime.Arttirim = kimden.Arttirim
        kime.PosGeciciId = Id
        kime.Stok = kimden.Stok
        kime.Barkod = kimden.Barkod
        kime.FiyatCarpani = kimden.FiyatCarpani
        kime.Paket = kimden.Paket
        kime.Ad = kimden.Ad
        kime.Iskonto = kimden.KapyaIcinIskonto()
        kime.PuanVeremez = kimden.PuanVeremez
        kime.Puan = kimden.Puan
        kime.Yazici = kimden.Yazici
        kime.Yazici2 = kimden.Yazici2
        kime.Yazici3 = kimden.Yazici3
        kime.SerinoZorunlu = kimden.SerinoZorunlu
        kime.KdvParekende = kimden.KdvParekende
        kime.DovizAd = kimden.DovizAd
        kime.Fiyat = kimden.Fiyat
        kime.KdvDahilmi = kimden.KdvDahilmi
        kime.SonAlisFiyat = kimden.SonAlisFiyat
        kime.Departman = kimden.Departman
        kime.StokBirim = kimden.StokBirim
        kime.StokBirimId = kimden.StokBirimId
        kime.Carpan = kimden.Carpan
        kime.Sira = kimden.Sira
        kime.Sandalye = kimden.Sandalye
        kime.ListeFiyati = kimden.ListeFiyati
        If miktar <> 0 Then
            kime.Miktar = miktar
        Else
            kime.Miktar = kimden.Miktar
        End If
        kime.Secilimi = False
        kime.Saat = kimden.Saat
        kime.Garson = kimden.Garson
        kime.GarsonAd = kimden.GarsonAd
        kime.Urunekleri = kimden.Urunekleri
        If Not IsNothing(birlikteSatilanlarParcalanmis) Then
            kime.UrunekleriBirlikteSatilanlar = birlikteSatilanlarParcalanmis  ''parçalanmış birlikte satılanlar verildi.
        Else
            kime.UrunekleriBirlikteSatilanlar = kimden.UrunekleriBirlikteSatilanlar
        End If
        kime.IkramOncesiFiyat = kimden.IkramOncesiFiyat
        kime.IslemDurumu = kimden.IslemDurumu
        kime.Yazildi = kimden.Yazildi
        kime.Kab = kimden.Kab
        kime.MasaFis = kimden.MasaFis
        kime.SeriNo = kimden.SeriNo
        kime.Garsoniye = kimden.Garsoniye
        kime.Ekran()
    End Sub

    ''' <summary>
    ''' The name of the control that opened the context menu picks the design to print. Most
    ''' branches first save with Kaydet(0, ...) so the printout reads stored data.
    ''' </summary>
    Private Sub DizaynClick(sender As System.Object, e As System.EventArgs) Handles DIZAYN.Click
        Dim senderName As String = sender.owner.SourceControl.name.ToString

        Select Case senderName
            Case "ADISYON"
                Me.Kaydet(0, Nothing, "DizaynClick ADISYON")
                Using rep As New FastreportClas
                    ' With no table, True is passed as the fourth argument instead of False.
                    If _masa.GetId = 0 Then
                        rep.AdisyonYaz(Id, _masa.GetId, True, True, False, 0)
                    Else
                        rep.AdisyonYaz(Id, _masa.GetId, True, False, False, 0)
                    End If
                End Using
            Case "MALI_ADISYON"
                Me.Kaydet(0, Nothing, "DizaynClick MALI_ADISYON")
                Using rep As New FastreportClas
                    If _masa.GetId = 0 Then
                        rep.AdisyonYazMali(Id, _masa.GetId, True, True)
                    Else
                        rep.AdisyonYazMali(Id, _masa.GetId, True, False)
                    End If
                End Using
            Case "MUTFAK"
                Me.Kaydet(0, Nothing, "DizaynClick MUTFAK")
                Using rep As New FastreportClas
                    rep.MutfagaYaz(Id, True, 0)
                End Using
            Case "MUTFAK_NOT"
                MutfagaNotYaz(True)
            Case "FK_MUTFAK"
                ' Without the Mars option, the ticket is saved and the kitchen slip reprinted;
                ' with it, a separate routine prints without saving first.
                If Not Sabitler.MarsVar Then
                    Me.Kaydet(0, Nothing, "DizaynClick FK_MUTFAK")
                    YazMutfagaTekrar(True)
                Else
                    YazMutfagaMarsVar(True)
                End If
            Case "FK_ADISYON"
                Me.Kaydet(0, Nothing, "DizaynClick FK_ADISYON")
                YazAdisyonSecilenler(True)
            Case "ETIKET"
                YazEtiket(True)
            Case "FIS_IPTAL"
                ' The cancel printout runs only for a non-empty panel whose table is not closed.
                ' The cancellation bill prints only when IptalAdisyonu is set, but the kitchen
                ' cancellation always prints.
                If urunlerPanel.Controls.Count > 0 Then
                    If Not KontrolMasaKapandi() Then
                        Using rep As New FastreportClas
                            If Sabitler.IptalAdisyonu Then
                                rep.AdisyonYazIptal(Id, _masa.GetId, True)
                            End If
                            rep.MutfagaYazIptalMasa(Id, True, "")

                        End Using
                    End If
                End If
            ' Any other control name saves the ticket and prints the change slip.
            Case Else
                Me.Kaydet(0, Nothing, "DizaynClick")
                YazDegisimFisi(True)
        End Select

    End Sub

    ''' <summary>
    ''' For a weighed item the scale dialog opens only when every condition holds: the row is not
    ''' billed by time, the user may change weights, the row's tag is "T", and its 7-character
    ''' barcode starts with a listed scale flag.
    ''' </summary>
    Private Sub SatirMouseCaptureChanged(sender As Object, e As System.EventArgs)
        Dim s = TryCast(sender, Satir)
        If Not s.PostaTutarSuredenHesaplanir Then
            If Sabitler.Yetki.TartimDegeriDegistirme Then
                If s.Tag.ToString = "T" Then
                    If s.Barkod.Length = 7 Then
                        If Sabitler.Terazitartimbayragi.Contains(s.Barkod.Substring(0, 2)) Then
                            Using TeraziTartimFrm As New TeraziTartimFormu()
                                If IsNumeric(KalanLbl.Text) Then
                                    ' The dialog gets the remaining amount without this row's own
                                    ' amount.
                                    TeraziTartimFrm.FisTutar = Sabitler.CDec_(KalanLbl.Text, 0) - s.Tutar
                                End If
                                TeraziTartimFrm.txtKapSayisi.Text = s.Kab.ToString
                                TeraziTartimFrm.Barkod = s.Barkod
                                TeraziTartimFrm.ShowDialog()
                                ' A positive weight replaces the quantity: Miktar is zeroed and
                                ' then increased by the weight. Otherwise the quantity stays, but
                                ' the row is still marked changed and totals refresh.
                                Dim tekIntgr = Sabitler.CDec_(Sabitler.TeraziUcHane(TeraziTartimFrm.txtAgirlik.Text), 0)
                                If tekIntgr > 0 Then
                                    s.Miktar = 0
                                    s.Artir(tekIntgr, 0)
                                End If
                            End Using
                            s.Degisti()
                            Aranan.Text = ""
                            AltToplamAlGoster(True, True, 1, True)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Else '' suredenHesaplanıyorsa  PostaTutarSuredenHesaplanir
            ' For time-billed rows, a confirmed question stops the timer, deselects the row and
            ' marks it changed; rows already stopped are ignored.
            If Not s.SureDurdur Then
                If Sabitler.SorSoru("URUNDE_SURE_DURDURULACAK", s.Ad, "", False, False, True) Then
                    s.SureDurdur = True
                    s.Secilimi = False
                    s.Degisti()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the second display with the changed row, but only while more than one screen is
    ''' attached.
    ''' </summary>
    Private Sub SatirTextChanged(sender As Object, e As System.EventArgs)
        If Screen.AllScreens.Count > 1 Then
            IkinciEkraniYenile(TryCast(sender, Satir))
        End If
    End Sub

    ''' <summary>
    ''' Works only when the panel is empty. It deletes this PC's waiting entry for the ticket, loads
    ''' it with Bul and refreshes its TARIH. Returns False when the panel has rows, the delete fails
    ''' or Bul fails.
    ''' </summary>
    Public Function BekleyenAl(ByVal posgecici As Long) As Boolean
        If urunlerPanel.Controls.Count = 0 Then
            If Sabitler.DblLocal.SaveRow("DELETE FROM POS_BEKLEYENLER WHERE POS_GECICI=" & posgecici & " And PC_ID=" & Sabitler.PcId, True) Then
                If Bul(posgecici) Then
                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET TARIH=GETDATE() WHERE ID=" & posgecici, True)
                    ' The waiting button turns Crimson if this PC still has other parked tickets,
                    ' and CornflowerBlue otherwise.
                    If Sabitler.DblLocal.IsFind("SELECT TOP 1 POS_GECICI FROM POS_BEKLEYENLER WHERE PC_ID=" & Sabitler.PcId) Then
                        BEKLEYEN.BackColor = Color.Crimson
                    Else
                        BEKLEYEN.BackColor = Color.CornflowerBlue
                    End If

                    ' Text on the customer button is saved as the document note of the loaded
                    ' ticket.
                    If CariSecBtn.Text.Trim <> "" Then
                        Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, CariSecBtn.Text)
                        BelgeNotuGuncelle()
                    End If
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' In restaurant mode with a mandatory guest count, an empty ticket asks for the number of
    ''' people; cancelling the dialog closes the form.
    ''' </summary>
    Private Sub KisiSayisiSor()
        If Sabitler.RestorantMi And Sabitler.PosKisisayisiZorunlu Then
            If urunlerPanel.Controls.Count = 0 Then

                Using kisiFrm As New KisiSayisiFrm()
                    kisiFrm.ShowDialog()
                    If kisiFrm.DialogResult = DialogResult.OK Then
                        KISI_SAYISI.Text = kisiFrm.sayi.Text.Trim
                    Else
                        Me.Close()
                    End If
                End Using
            End If
        End If
    End Sub

    Public Function PaketiMerkezdenAl() As Boolean
        Dim paketTablo As DataTable
        ' MerkezId is kept in a local across Yeni and written back, so the server query uses the
        ' value the form had on entry.
        Dim merkezPaketId = MerkezId
        Yeni(Nothing, 0, 0, -1, "")
        MerkezId = merkezPaketId
        Dim ht As New Hashtable From {{"VARSAYILAN_CARI", Sabitler.VarsayilanCari},
                                      {"ID", MerkezId}}
        ' Header and detail rows are read through the server connection, not the local one.
        paketTablo = Sabitler.DblServer.GetDataTableServer("POS_MERKEZDEN_GELEN_PAKET_BUL", ht)
        With paketTablo
            If Not IsNothing(paketTablo) AndAlso .Rows.Count > 0 Then
                Carii.Id = Sabitler.Clng_(.Rows(0)("CARI").ToString(), 0)
                CariDegisti()
                Carii.CariAdres = Sabitler.Clng_(.Rows(0)("CARI_ADRES").ToString(), 0)
                Carii.GeciciIskonto = Sabitler.CDec_(.Rows(0)("GECICI_ISKONTO"), 0)
                If Carii.Id <> Sabitler.VarsayilanCari Then
                    GeciciFiyatId = Carii.StokFiyatId
                Else
                    GeciciFiyatId = 0
                End If
                KISI_SAYISI.Text = .Rows(0)("KISI").ToString
                PosSiparisTipi = 3   ''Paket servis tipi 3 yapıyoruz..Evden sipariş diye...
                SetBelgeNotu(.Rows(0)("NOTU").ToString())
                _redSebebi = .Rows(0)("RED_SEBEBI").ToString()
                _posPaketDurumu = Sabitler.CInt_(.Rows(0)("POS_PAKET_DURUMU"), 0)
                _geciciGarsoniye = Sabitler.CDec_(.Rows(0)("GECICI_GARSONIYE"), 0)
                OzelKod1 = Sabitler.Clng_(.Rows(0)("OZEL_KOD_1"), 0)
                If Sabitler.RestorantMi AndAlso KontrolAdisyonYazdirildi() Then AdisyonYazildiEkraniAyarla()
            Else
                ' With no package row, Id becomes 0 and nothing is loaded.
                Id = 0
                Return False
            End If
        End With
        If MerkezId <> 0 Then
            ht.Clear()
            ht.Add("POS_GECICI", MerkezId)

            paketTablo = Sabitler.DblServer.GetDataTableServer("POS_GECICI_DETAY_VER", ht)
            With paketTablo
                ' KaydetIlkSatir runs before any rows are built; each server row is then read with
                ' the server connection and the current Id.
                KaydetIlkSatir("PAKET_MERKEZDEN_AL")
                For Each urun As DataRow In .Rows
                    Dim satır As New Satir
                    satır.DatadanOkuPaketSatir(urun, Sabitler.DblServer, Id)
                    urunlerPanel.Controls.Add(satır)
                    UrunEvent(satır)
                Next
                AltToplamAlGoster(True, True, 1, True)
                PERSONEL.Tag = Sabitler.Kullanici
                PERSONEL.Text = Sabitler.KullaniciAd

                ''Paketi iki defa almayı engellemek için yapıyoruz pos servisten merkezdeki pos geçici satri güncelliyoruz .. 2 olunca alınmış demek bu paketi tekrar alınmasın diye
                _posPaketDurumu = 2
                Sabitler.DblServer.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=2 WHERE ID=" & MerkezId.ToString)

                ' In VB, And binds tighter than Or, so this is (gauge port listed And 40-character
                ' gauge) Or register brand 2. The line sent is the table text with CRLF replaced
                ' by a space and padded to 20, the total caption padded to 10, and the first 10
                ' characters of the remaining amount right-aligned in 10.
                If Sabitler.Portlar.Contains(Sabitler.PosGostergePortu) And Sabitler.PosGostergeKacKarekter = 40 Or Sabitler.YazarkasaMarkasi = 2 Then '' 2 OLURSA EĞER YAZARKASA İÇİN ON LINE GÖSTERGEYE YAZ İŞLEMİ YAPAR .. YANİ BU AYARLANMAZSA YAZARKASA ONLINE GÖSTERGEYİ SİLER
                    Sabitler.SendSerialData(MasaSecBtn.Text.ToString.Replace(Chr(13) & Chr(10), " ").PadRight(20, " "c) & Sabitler.SabitText.GostergeToplam.ToString.PadRight(10, " "c) & Mid(KalanLbl.Text, 1, 10).PadLeft(10, " "c))
                End If
            End With
        End If
        Return True
    End Function

    ''' <summary>
    ''' Handles only the table and package buttons. A disabled button turns CornflowerBlue; when the
    ''' table button is enabled its text is refreshed, and any other enabled button turns
    ''' CornflowerBlue.
    ''' </summary>
    Private Sub Button_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles MasaSecBtn.EnabledChanged, PAKET_SERVIS_SEC.EnabledChanged
        Dim s = CType(sender, Button)
        If Not s.Enabled Then
            s.BackColor = Color.CornflowerBlue
        Else

            Select Case s.Name
                Case MasaSecBtn.Name
                    MasaYazisiDegisti()
                Case CariSecBtn.Name
                    CariYazisiDegisti()
                Case Else
                    s.BackColor = Color.CornflowerBlue
            End Select
        End If
    End Sub

    ''' <summary>
    ''' When logging is on, writes the table stored in the database for this ticket, with its name,
    ''' next to the table currently in memory, so a table change can be traced. With Id 0 the stored
    ''' table is logged as 0 with an empty name.
    ''' </summary>
    Private Sub LogKaydetMasa(ByVal nerden As String)
        If Sabitler.GetLog.LogWrite Then
            Dim masaId As Long = 0
            Dim masaAd As String = String.Empty
            If Id > 0 Then
                masaId = Sabitler.DblLocal.GetLong("SELECT TOP 1 MASA FROM POS_GECICI  WHERE ID=" & Id.ToString)
                If masaId > 0 Then masaAd = (Sabitler.DblLocal.GetString("POS_MASA_ADI_VER @ID=" & masaId))
            End If
            Sabitler.GetLog(GetType(Pos_ekrani).ToString).WriteLog("POS_GECICI : " & Id.ToString & " - İşlem: " & nerden & "  Önceki Masa Id: " & masaId.ToString & "  Ad: " & masaAd & "  Şimdiki Masa Id: " & _masa.GetId.ToString & "  Ad: " & _masa.ToString)
        End If
    End Sub


#End Region
End Class
