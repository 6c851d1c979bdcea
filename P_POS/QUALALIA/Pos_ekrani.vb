' Event handlers for the buttons on the point-of-sale screen: guest count, line cancel, last-line
' correction, bill and fiscal bill printing, kitchen printing, price list choice, holding a
' receipt, notes, staff choice, service charge and cash drawer. Most handlers first call
' KontrolBelgeIslemeKapadi and, where needed, a permission check, and stop if either fails.
' Printing handlers reload the table contents if they changed, save through Kaydet, and print only
' when the save succeeds. The handlers share the document Id, the table button _masa, the Satir
' rows in urunlerPanel, and the flags _mutfagaYazildi and _geciciGarsoniye. After the rows or
' prices change, totals are recomputed through AltToplamAlGoster.
Imports P_POS
Namespace Global.QUALALIA
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Id of the POS_GECICI record for the document on screen; BekletFis, GarsoniyeUygula_Click and
    ''' BelgeNotuGuncelle do nothing with the database while it is zero or less.
    ''' </summary>
    Public Id As Long
    ''' <summary>
    ''' Price id chosen in FiyatSecFrm and read after the dialog closes; zero or the default price
    ''' id counts as no special price when the FIYAT_SEC image is picked.
    ''' </summary>
    Public GeciciFiyatId As Long
    Public Toplamlar As Toplamlar
    ''' <summary>
    ''' Table button for the document; GetId() of 0 means no table, which chooses the per-item VAT
    ''' bill variant and allows the package parking rule after the bill is printed.
    ''' </summary>
    Private _masa As masaBtn
    Public NorsatiaPaketId As Integer
    Public Carii As Cari
    ''' <summary>
    ''' Set once the kitchen print has gone out, and both kitchen routines return at once while it
    ''' is set; in the marked-items branch it is set even when neither print call returns true.
    ''' </summary>
    Private _mutfagaYazildi As Boolean 'birden fazla yazmasın diye
    ''' <summary>
    ''' Service charge typed in by hand; GarsoniyeUygula_Click saves it to
    ''' POS_GECICI.GECICI_GARSONIYE, and a reload from the database replaces it only with a positive
    ''' value.
    ''' </summary>
    Private _geciciGarsoniye As Decimal
    ''' <summary>
    ''' Together with _urunlerAdd, cleared while MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl
    ''' rebuilds the panel and set back to True once the rows are added.
    ''' </summary>
    Private _urunlerRemove As Boolean
    Private _urunlerAdd As Boolean

    Friend WithEvents urunlerPanel As MyUrunlerPanel
    Friend WithEvents BEKLEYEN As System.Windows.Forms.Button
    Friend WithEvents GARSONIYE_UYGULA As System.Windows.Forms.Button
    Friend WithEvents SATIS_PANEL As System.Windows.Forms.TableLayoutPanel

#Region "Gelir Gider"
    ''' <summary>
    ''' The guest count is taken from Aranan only when it is positive; for example "4" sets the
    ''' label to 4 and, if the service charge is per guest, recomputes the totals. BarkodTemizle
    ''' runs even when the input is rejected.
    ''' </summary>
    Private Sub KisiSayisi_Click(sender As Object, e As EventArgs) Handles KISI_SAYISI.Click
        If KontrolBelgeIslemeKapadi(True) = False Then
            If Not Sabitler.CInt_(Aranan.Text.Trim) <= 0 Then
                KISI_SAYISI.Text = Sabitler.CInt_(Aranan.Text).ToString
                If Sabitler.GarsoniyeVarmi AndAlso Sabitler.PosGarsoniyeKisiSayisindan Then
                    AltToplamAlGoster(False, True, 1, True)
                End If
            End If
            BarkodTemizle()
        End If
    End Sub

    ''' <summary>
    ''' Removes nothing by itself: it flips the sign of the quantity waiting in ADET, so 3 becomes
    ''' -3 and a second press gives 3 again.
    ''' </summary>
    Private Sub Ipatal_Click(sender As Object, e As EventArgs) Handles FK_IPTAL.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If KontrolEkSifreYetkisiVarmi("SATIR_IPTAL", False, Sabitler.Yetki.SatirIptal) = False Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "IPTAL_YEKINIZ_YOK")
            Exit Sub
        End If
        If (IsNumeric(ADET.Text)) Then ADET.Text = (Sabitler.CDec_(ADET.Text) * -1).ToString
    End Sub

    ''' <summary>
    ''' Removes the last row. In restaurant mode a password is asked only if that row was already
    ''' printed to the kitchen; outside restaurant mode it is always asked.
    ''' </summary>
    Private Sub Duzelt_Click(sender As Object, e As EventArgs) Handles DUZELT.Click
        Dim Yetkisivarmi As Boolean

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If KontrolDuzelt() = False Then Exit Sub

        If Sabitler.RestorantMi = False Then
            Yetkisivarmi = KontrolEkSifreYetkisiVarmi("SATIR_IPTAL", True, Sabitler.Yetki.SatirIptal)
        Else
            If urunlerPanel.SonUrunYazdirilmisMi = True Then
                Yetkisivarmi = KontrolEkSifreYetkisiVarmi("SATIR_IPTAL", True, Sabitler.Yetki.SatirIptal)
            Else
                Yetkisivarmi = True
            End If
        End If

        If Yetkisivarmi = False Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "SON_SATIR_IPTAL_YETKINIZ_YOK")
            Exit Sub
        End If

        ' With one row or none, nothing is removed and a message is shown instead.
        If urunlerPanel.Controls.Count <= 1 Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "SON_URUN_IPTALI")
            Exit Sub
        End If

        Dim kayitSeti As New ArrayList
        ' Only the last control is looked at, because every path leaves with Exit For. The loop
        ' stops without removing anything if the control is not a Satir, is already collected, or
        ' if Sil(True) refuses.
        For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim urun As Satir = TryCast(urunlerPanel.Controls.Item(i), Satir)
            If IsNothing(urun) Then Exit For

            If urun.TahsilEdildi = True Then Exit For
            If urun.Sil(True) = False Then Exit For

            ' The cancel record is taken before UrunDisponse frees the row. If nothing was
            ' removed, kayitSeti stays empty when it reaches Kaydetiptal.
            kayitSeti.Add(urun.KayitSetiVerIptal())
            UrunDisponse(urun)
            Exit For
        Next
        ' Totals, the selection count and the left button panel are brought up to date before the
        ' cancel is logged.
        AltToplamAlGoster(True, True)
        urunlerPanel.SeciliUrunSayisi = 0
        SolButonPaneliniDuzenle()
        Kaydetiptal(Sabitler.SabitText.SonsatirIptal, kayitSeti, True)

    End Sub

    Private Sub Adisyon_Click(sender As Object, e As EventArgs) Handles ADISYON.Click
        YazAdisyon()
    End Sub

    ''' <summary>
    ''' Needs at least one row and an open document. Flow: optional open-table check, reload of
    ''' changed table contents, save, print, then the after-bill action.
    ''' </summary>
    Private Sub YazAdisyon()
        If urunlerPanel.Controls.Count > 0 AndAlso KontrolBelgeIslemeKapadi(False) <> True Then
            ' In restaurant mode with the check enabled and a real table, the bill is not printed
            ' when KontrolMasaAcikVeDolu returns true.
            If Sabitler.RestorantMi AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId() > 0 AndAlso Sabitler.KontrolMasaAcikVeDolu(_masa.GetId(), _masa.ToString(), "") Then Exit Sub
            ' The button stays disabled during saving and printing; Finally turns it back on even
            ' if an exception is thrown.
            ADISYON.Enabled = False
            Try
                ' Runs before Kaydet, so the save and the print use the table contents currently
                ' held in the database.
                MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()
                If Kaydet(0, Nothing, "Adisyon_Click") Then
                    Dim ykAdisyon As Boolean
                    Using fastreport As New FastreportClas
                        'YALNIZCA BOŞ MASA DURUMUNDA TEK TEK ÜRÜNLERDEN HESAPLANAN KDV GÖSTERİLİR
                        If _masa.GetId() = 0 Then
                            ykAdisyon = fastreport.AdisyonYaz(id, _masa.GetId(), False, True, False, 0)
                        Else
                            ykAdisyon = fastreport.AdisyonYaz(id, _masa.GetId(), False, False, False, 0)
                        End If
                    End Using
                    If Sabitler.RestorantMi Then
                        If ykAdisyon Then AdisyonYazildiEkraniAyarla() 'table programının üzerinde sorulan soru kapanırsa diye
                    End If
                    ' AdisyonYazdiktanSonra: with 0, the screen is left only for a parked package
                    ' order with no table and a customer other than the default; with 1,
                    ' CikisIslemi(False) runs; with 2, CikisIslemi(True) runs; any other value
                    ' keeps the screen open.
                    If Sabitler.Yetki.AdisyonYazdiktanSonra = 0 Then
                        If Sabitler.PaketAdisyonundaParkEt AndAlso _masa.GetId() = 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                            CikisIslemi(False)
                        End If
                    ElseIf Sabitler.Yetki.AdisyonYazdiktanSonra = 1 Then
                        CikisIslemi(False)
                    ElseIf Sabitler.Yetki.AdisyonYazdiktanSonra = 2 Then
                        CikisIslemi(True)
                    End If
                Else
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi)
                End If
            Finally
                ADISYON.Enabled = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works only in restaurant mode for a saved document on a real table. The current total is
    ''' passed to the procedure. When it returns rows, the panel is rebuilt with one Satir per row
    ''' and the totals are recomputed; an empty or null result leaves the screen as it is.
    ''' </summary>
    Private Sub MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()
        Dim garsoniye As Decimal
        If Sabitler.RestorantMi AndAlso Id <> 0 AndAlso _masa.GetId() <> 0 Then
            Dim parametreler As New Hashtable
            parametreler.Add("POS_GECICI", Id)
            parametreler.Add("TUTAR", Me.Toplamlar.Tutar)
            Using dt As DataTable = Sabitler.DblLocal.GetDataTable("POS_GECICI_DETAY_VER_BASKASI_DEGISMIS_YENI", parametreler)
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                    garsoniye = Sabitler.CDec_(dt.Rows(0)("GECICI_GARSONIYE"), 0)
                    If garsoniye > 0 Then _geciciGarsoniye = garsoniye
                    _urunlerRemove = False
                    _urunlerAdd = False
                    ' The add and remove flags are lowered before Clear and the re-adding, and
                    ' raised only after the last row is added.
                    urunlerPanel.Controls.Clear()
                    urunlerPanel.SeciliUrunSayisi = 0
                    For Each satirRow As DataRow In dt.Rows
                        Dim urun As New Satir
                        urun.DatadanOkuSatir(satirRow)
                        urunlerPanel.Controls.Add(urun)
                    Next
                    _urunlerRemove = True
                    _urunlerAdd = True
                    AltToplamAlGoster(True, True, 1, True)
                End If
            End Using
        End If
    End Sub

    Private Sub Mutfak_Click(sender As Object, e As EventArgs) Handles MUTFAK.Click
        YazMutfaga()
    End Sub

    ''' <summary>
    ''' Passing kapandiKotrol as False skips the closed-table check. Nothing is printed unless
    ''' Kaydet succeeds, and the button is turned back on in Finally on every exit, the early ones
    ''' included.
    ''' </summary>
    Private Sub YazMutfaga(Optional kapandiKotrol As Boolean = True)
        If urunlerPanel.Controls.Count = 0 OrElse _mutfagaYazildi Then Exit Sub
        MUTFAK.Enabled = False
        Try
            If kapandiKotrol Then
                If KontrolMasaKapandi() Then Exit Sub
            End If
            If Kaydet(0, Nothing, "MutfagaYaz") = False Then Exit Sub
            Using fastReportClass As New FastreportClas
                ' Marked-items mode: if so configured, every row is printed first; then the marked
                ' rows are printed, and each row with Mars 1 is moved to 2 and flagged as printed.
                If Sabitler.MarsVar = True Then
                    If Sabitler.MarsTaMutfagaTumuUrunleriGonder = True AndAlso fastReportClass.MutfagaYaz(Id) Then
                        For Each Urun As Satir In urunlerPanel.Controls
                            Urun.Yazildi = True
                            Urun.Ekran()
                        Next
                        _mutfagaYazildi = True
                    End If
                    If fastReportClass.MutfagaYazMarsVar(Id) Then
                        For Each Urun As Satir In urunlerPanel.Controls
                            If Urun.Mars = 1 Then
                                Urun.Mars = 2
                                Urun.Ad = Urun.Ad 'BAŞLIĞI DÜZELTTİRMEK İÇİN
                                Urun.Yazildi = True
                                Urun.Degisti()
                            End If
                        Next
                    End If
                    _mutfagaYazildi = True
                Else
                    ' Without marked items, rows are flagged as printed and redrawn only when the
                    ' print call returns true.
                    If fastReportClass.MutfagaYaz(Id) Then
                        For Each Urun As Satir In urunlerPanel.Controls
                            Urun.Yazildi = True
                            Urun.Ekran()
                        Next
                        _mutfagaYazildi = True
                    End If
                End If
            End Using
            ' The package status is set to preparing whenever the integration and the permission
            ' are on and the package id is positive, whatever the print result.
            If Sabitler.NorsatiaPaketEntegrasyonuVarmi AndAlso Sabitler.Yetki.NorsatiaPaketSiparisiAlir AndAlso Me.NorsatiaPaketId > 0 Then _
              NorsatiaPaketSync.GetInstance.PaketStatusDegistir(Me.NorsatiaPaketId, NorsatiaPaketSync.Status.Hazirlaniyor, "")
        Finally
            MUTFAK.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Same kitchen printing as YazMutfaga, but used after payment: no save, no closed-table check
    ''' and no button locking, and MutfagaYaz gets the extra arguments False and 1.
    ''' </summary>
    Private Sub YazMutfagaTahsilatSonrasi()
        If urunlerPanel.Controls.Count = 0 OrElse _mutfagaYazildi Then Exit Sub
        Using fastReportClass As New FastreportClas
            If Sabitler.MarsVar = True Then
                If Sabitler.MarsTaMutfagaTumuUrunleriGonder = True AndAlso fastReportClass.MutfagaYaz(Id, False, 1) Then
                    For Each Urun As Satir In urunlerPanel.Controls
                        Urun.Yazildi = True
                        Urun.Ekran()
                    Next
                    _mutfagaYazildi = True
                End If
                If fastReportClass.MutfagaYazMarsVar(Id) Then
                    For Each Urun As Satir In urunlerPanel.Controls
                        If Urun.Mars = 1 Then
                            Urun.Mars = 2
                            Urun.Ad = Urun.Ad 'BAŞLIĞI DÜZELTTİRMEK İÇİN
                            Urun.Yazildi = True
                            Urun.Degisti()
                        End If
                    Next
                End If
                _mutfagaYazildi = True
            Else
                If fastReportClass.MutfagaYaz(Id, False, 1) Then
                    For Each Urun As Satir In urunlerPanel.Controls
                        Urun.Yazildi = True
                        Urun.Ekran()
                    Next
                    _mutfagaYazildi = True
                End If
            End If
        End Using
        If Sabitler.NorsatiaPaketEntegrasyonuVarmi AndAlso Sabitler.Yetki.NorsatiaPaketSiparisiAlir AndAlso Me.NorsatiaPaketId > 0 Then _
          NorsatiaPaketSync.GetInstance.PaketStatusDegistir(Me.NorsatiaPaketId, NorsatiaPaketSync.Status.Hazirlaniyor, "")
    End Sub

    ''' <summary>
    ''' After the dialog, the chosen price is applied to every uncollected row except the
    ''' service-charge product and rows whose unit asks for a price. Rows with a pre-treat price get
    ''' it on that price instead of the current one.
    ''' </summary>
    Private Sub FiyatSec_Click(sender As Object, e As EventArgs) Handles FIYAT_SEC.Click
        If KontrolBelgeIslemeKapadi(False) = False Then
            Using frm As New FiyatSecFrm()
                frm.ShowDialog()
                ' A Long used as a condition is True when nonzero, so rows are repriced only when
                ' a price id was chosen.
                If GeciciFiyatId Then
                    For Each urun As Satir In urunlerPanel.Controls
                        If Not IsNothing(urun) AndAlso urun.TahsilEdildi = False AndAlso urun.Barkod.Trim <> Sabitler.PosGarsoniyeUrunu AndAlso urun.StokBirimId <> Sabitler.FiyatSorulacakBirim Then

                            If urun.IkramOncesiFiyat = 0 Then
                                urun.FiyatiUygula = GeciciFiyatId
                            Else
                                urun.IkramOncesiFiyatiUygula = GeciciFiyatId
                            End If
                            urun.Degisti()
                        End If
                    Next
                    AltToplamAlGoster(True, True)
                End If
            End Using
            BarkodTemizle()
        End If
    End Sub

    Private Sub FIYAT_SEC_TextChanged(sender As Object, e As EventArgs) Handles FIYAT_SEC.TextChanged
        If GeciciFiyatId = 0 OrElse GeciciFiyatId = Sabitler.VarsayilanFiyatId Then
            FIYAT_SEC.Image = My.Resources.fiyatCB
        Else
            FIYAT_SEC.Image = My.Resources.fiyatC
        End If
    End Sub


    Private Sub Beklet_Click(sender As Object, e As EventArgs) Handles BEKLET.Click
        ' In restaurant mode the button prints a fiscal bill; otherwise it puts the current
        ' receipt on hold.
        If Sabitler.RestorantMi Then MaliAdisyonYaz() Else BekletFis()
    End Sub

    ''' <summary>
    ''' Needs the fiscal bill permission, at least one row and a table that is not closed. It
    ''' reloads changed contents and saves before printing, as YazAdisyon does.
    ''' </summary>
    Private Sub MaliAdisyonYaz()
        If Sabitler.Yetki.MaliAdisyon AndAlso urunlerPanel.Controls.Count > 0 AndAlso KontrolMasaKapandi() = False Then
            MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()
            If Kaydet(0, Nothing, "Beklet_Click") Then
                Using fastReportClass As New FastreportClas
                    If _masa.GetId() = 0 Then
                        fastReportClass.AdisyonYazMali(id, _masa.GetId(), False, True)
                    Else
                        fastReportClass.AdisyonYazMali(id, _masa.GetId(), False, False)
                    End If
                End Using
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Logs the hold and, if configured, asks whether to print while letting the user edit the
    ''' document note. It then adds a POS_BEKLEYENLER row, opens a new document with Yeni, and turns
    ''' BEKLEYEN crimson, the color Bekleyen_Click checks for.
    ''' </summary>
    Private Sub BekletFis()
        If Id <= 0 Then Exit Sub
        Sabitler.KaydetPosYetkiIslemleri(id, If(Not IsNothing(_masa), _masa.GetId(), 0), False, "Bekletme", Sabitler.Kullanici)
        If Sabitler.Yetki.PosBekletteYazdirmaSorusu Then
            Using frm As New SorMesajciFrm
                frm.MesajMetni = "FIS_YAZDIRMAK_ISTERMISINIZ"
                frm.NotGirilirmi = True
                ' The note field starts with the customer name when the customer is not the
                ' default one, followed by the existing document note.
                If Carii.Id <> Sabitler.VarsayilanCari Then frm.TxtNotu.Text = Carii.Ad
                BelgeNotuGuncelle()
                frm.TxtNotu.Text += GetBelgeNotu()
                frm.ShowDialog()

                ' If no note could be updated, a new BELGE_NOTU note is created with the same
                ' text.
                If Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, frm.TxtNotu.Text) = False Then
                    Dim bnot As Notlar = New Notlar
                    bnot.NewSave(id, frm.TxtNotu.Text, Notlar.Tip.BELGE_NOTU)
                End If
                BelgeNotuGuncelle()
                ' The document is saved whatever the user answers; only an OK answer prints the
                ' receipt.
                Kaydet(0, Nothing, "BekletFis")
                If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                    Using fastReportClass As New FastreportClas
                        fastReportClass.FisYaz(id, False, Carii.Id)
                    End Using
                End If
            End Using
        End If
        ' The held total is read from ToplamLlb. Mid(…,1,250) keeps at most 250 characters of the
        ' note, and single quotes are doubled to fit inside the SQL text literal.
        Sabitler.DblLocal.SaveRow("INSERT INTO POS_BEKLEYENLER (POS_GECICI,PC_ID,TUTAR,NOTU) VALUES (" & id & "," & Sabitler.PcId & "," & Sabitler.BOLGESEL_SAYI(Sabitler.CDec_(ToplamLlb.Text).ToString) & ",'" & Mid(GetBelgeNotu, 1, 250).Trim.Replace("'", "''") & "')", True)
        Yeni()
        BEKLEYEN.BackColor = Color.Crimson
    End Sub

    ''' <summary>
    ''' GetNots fills kacSatir with the note's line count. The label gets at most 3 lines, and an
    ''' unsaved document gets an empty note with a count of 0.
    ''' </summary>
    Public Sub BelgeNotuGuncelle()
        Dim kacSatir As Single
        If Id > 0 Then
            SetBelgeNotu(Notlar.GetNots(id, kacSatir))
        Else
            SetBelgeNotu("")
        End If
        If kacSatir > 3 Then kacSatir = 3
        BelgeNotuBoyAyarla(kacSatir)
    End Sub

    ''' <summary>
    ''' The static z keeps the last line count applied across calls and starts at -1, so the first
    ''' call always lays out. Row 5 of SATIS_PANEL is 20 pixels per line, so 2 lines give 40, and 0
    ''' when the note is empty. A new note with the same count changes nothing.
    ''' </summary>
    Private Sub BelgeNotuBoyAyarla(kacSatir As Single)
        Static z As Single = -1
        If Math.Abs(z - kacSatir) > 0 Then
            If GetBelgeNotu() = String.Empty Then
                ' The RowCount check keeps RowStyles(5) from being read when the panel has six
                ' rows or fewer.
                If SATIS_PANEL.RowCount > 5 Then SATIS_PANEL.RowStyles(5) = New RowStyle(SizeType.Absolute, 0)
                BELGE_NOTU_LABEL.Visible = False
            Else
                If SATIS_PANEL.RowCount > 5 Then SATIS_PANEL.RowStyles(5) = New RowStyle(SizeType.Absolute, kacSatir * 20)
                BELGE_NOTU_LABEL.Visible = True
            End If
            z = kacSatir
        End If
    End Sub

    ''' <summary>
    ''' In restaurant mode this opens the kitchen note window. Otherwise held receipts open only
    ''' when the button is crimson and the screen has no rows.
    ''' </summary>
    Private Sub Bekleyen_Click(sender As Object, e As EventArgs) Handles BEKLEYEN.Click
        If Sabitler.RestorantMi Then MutfagaNotYaz(False) : Exit Sub
        If BEKLEYEN.BackColor <> Color.Crimson Then Exit Sub
        If urunlerPanel.Controls.Count = 0 Then
            Using frm As New BekleyenlerFrm
                frm.ShowDialog()
            End Using
        Else
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "EKRANDA_FIS_VARKEN_BEKLEYNI_ACAMAZSINIZ")
        End If
    End Sub

    ''' <summary>
    ''' The kitchen note window is shown modeless, with the customer name and table text filled in.
    ''' </summary>
    Private Sub MutfagaNotYaz(dizaynMi As Boolean)
        Dim [not] As New MutfagaNotGonder With {
            .Dizayn = dizaynMi,
            .Cari = Me.Carii.Ad,
            .Masa = Me.MasaSecBtn.Text
        }
        [not].Show()
    End Sub

    Private Sub Personel_Click(sender As Object, e As EventArgs) Handles PERSONEL.Click
        PersonelSec()
    End Sub

    Private Sub PersonelSec()
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        ' With staff type 6, the logged-in user is assigned straight away, with no list and no
        ' permission check.
        If Sabitler.PersonelTur = 6 Then
            PERSONEL.Text = Sabitler.KullaniciAd
            PERSONEL.Tag = Sabitler.Kullanici
            Exit Sub
        End If
        If KontrolEkSifreYetkisiVarmi("SATICI_SEC", False, Sabitler.Yetki.SaticiSec) = False Then Exit Sub
        ' Staff for the current location come from POS_GARSONLAR. The chosen name goes to
        ' PERSONEL.Text and the id to PERSONEL.Tag.
        Using dt As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_GARSONLAR @LOKASYON=" & Sabitler.Lokasyon)
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                Using frm As New PersonelSecimiFrm
                    frm.Dt = dt
                    frm.ShowDialog()
                    PERSONEL.Text = frm.Ad
                    PERSONEL.Tag = frm.Id

                End Using
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "SATICITANIMIYOK")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The service charge can change only on a saved document with no partial payment, which means
    ''' the remaining amount still equals the total.
    ''' </summary>
    Private Sub GarsoniyeUygula_Click(sender As Object, e As EventArgs) Handles GARSONIYE_UYGULA.Click
        If Id > 0 AndAlso IsNumeric(Aranan.Text) Then
            If Sabitler.CDec_(KalanLbl.Text) = Sabitler.CDec_(ToplamLlb.Text) Then
                _geciciGarsoniye = Sabitler.CDec_(Aranan.Text)
                ' The invariant culture writes the decimal point as a dot, so 12,5 is stored as
                ' 12.5 whatever the regional settings are.
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET GECICI_GARSONIYE=" & Convert.ToString(_geciciGarsoniye, System.Globalization.CultureInfo.InvariantCulture) & " WHERE ID=" & Id.ToString, True)
                AltToplamAlGoster(False, True, Sabitler.CInt_(Aranan.Text, 0))
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "PARCALI_TAHSILAT_VAR_GARSONIYE_DEGISTIRILEMEZ")
            End If
        End If
        BarkodTemizle()
    End Sub

    Private Sub GARSONIYE_UYGULA_TextChanged(sender As Object, e As EventArgs) Handles GARSONIYE_UYGULA.TextChanged
        ' A plain image is shown while no manual service charge is set.
        If _geciciGarsoniye = 0 Then
            GARSONIYE_UYGULA.Image = My.Resources.garsoniyeCB
        Else
            GARSONIYE_UYGULA.Image = My.Resources.garsoniyeC
        End If
    End Sub


#End Region

#Region "Eski Call MSG"
    ''' <summary>
    ''' Opens the cash drawer on the device chosen by YazarkasaMarkasi. Device objects are made on
    ''' first use and kept in Sabitler. With 0, a listed drawer port means USB, and otherwise the
    ''' printer is used. Unlisted values open nothing.
    ''' </summary>
    Private Sub Cekmece_Click(sender As Object, e As EventArgs) Handles CEKMECE.Click
        Select Case Sabitler.YazarkasaMarkasi
            Case 0
                If Sabitler.Portlar.Contains(Sabitler.CekmecePortu) Then
                    Sabitler.CashBoxOpenUsb()
                Else
                    Dim print As New Printt
                    print.ParaCekmecesiniAc()
                End If

            Case 1 'vera
                If IsNothing(Sabitler.Vera) Then Sabitler.Vera = New VeraMain
                Sabitler.Vera.ParaCekmecesiniAc()

            Case 2 'olivetti(990 pbt)
                If IsNothing(Sabitler.Pbt990) Then Sabitler.Pbt990 = New OlivettiPbtMain
                Sabitler.Pbt990.ParaCekmecesiniAc()

            Case 5 'verifone
                If IsNothing(Sabitler.VerifonMx915) Then Sabitler.VerifonMx915 = New VerifonMxMain
                Sabitler.VerifonMx915.ParaCekmecesiniAc()

        End Select
        BarkodTemizle()
    End Sub

    Private Sub Klavye_Click(sender As Object, e As EventArgs) Handles KLAVYE.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub

    ''' <summary>
    ''' Works on the first selected row only. In restaurant mode it rereads YAZILDI from the
    ''' database, because the row may have been printed since it was loaded. A printed row is not
    ''' edited, but it is still deselected.
    ''' </summary>
    Private Sub UrunNotu_Click(sender As Object, e As EventArgs) Handles URUN_NOTU.Click
        If Not KontrolBelgeIslemeKapadi(False) Then
            For Each urun As Satir In urunlerPanel.Controls
                If urun.Secilimi Then
                    If Sabitler.RestorantMi AndAlso urun.yazildi = False Then
                        urun.yazildi = Sabitler.DblLocal.GetBoolean("SELECT YAZILDI FROM POS_GECICI_DETAY WHERE ID = " & urun.Id)
                        If urun.yazildi = True Then urun.Degisti()
                    End If
                    If (Not Sabitler.RestorantMi) OrElse urun.yazildi = False Then
                        BirlikteSatilanlariAc(urun, urun.MiktarInt, True)
                        urun.Degisti()
                        AltToplamAlGoster(True, True) 'barkodtan gelirken sıkınan oluyormuş
                    End If
                    urun.Secilimi = False
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Opens the linked-products dialog modally for the row with its quantity before the change,
    ''' then moves to the end of the list.
    ''' </summary>
    Private Sub BirlikteSatilanlariAc(urun As Satir, satirDegismedenOncekiMiktar As Integer, Optional butodanMiGeldi As Boolean = False)
        Using frm As New BirlikteSatilanUrunlerFrm
            frm.Urun = urun
            frm.SatirDegismedenOncekiMiktar = satirDegismedenOncekiMiktar
            frm.ButodanMiGeldi = butodanMiGeldi
            frm.ShowDialog()
            SonaKonumlan()
        End Using
    End Sub
#End Region
    Private Sub Arttir_Click(sender As Object, e As EventArgs) Handles ARTIR.Click
        Miktar_Arttir()
    End Sub

End Class
End Namespace
