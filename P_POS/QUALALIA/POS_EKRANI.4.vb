' Handles the sales screen's ticket operations: printing an expense voucher from a central
' document number, loading delivery-platform orders as product rows, keeping the service-charge
' row up to date, reordering collected rows and recomputing the totals. The product-adding methods
' share one path: a barcode lookup, a Satir built through Yeni, then adding it to urunlerPanel,
' which fires Urunler_ControlAdded for row positioning and second-screen refresh.
' AltToplamAlGoster is the common final step and must run after rows change. Within it, promotions
' run first, then the service charge, then the totals and the customer discount, since each step
' reads the rows the previous one left.
Imports P_POS
Namespace Global.QUALALIA
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Customer discount amount; ToplamlariDoldur resets it to zero and AltToplamAlGoster
    ''' recalculates it from the filled totals.
    ''' </summary>
    Public CariIndirimTutari As Decimal
    ''' <summary>
    ''' Order id of the loaded Yemek Sepeti order; YemekSepetiTeslimEdildi only reports delivery
    ''' while it is above zero.
    ''' </summary>
    Public YemekSepetiOrder As Integer
    ''' <summary>
    ''' Index passed to YemekSepet.Instance; YemekSepetiSiparisiAl reads it to fetch the order, then
    ''' overwrites it with the store index the order itself carries.
    ''' </summary>
    Public YemekSepetiDukkan As Integer
    ''' <summary>
    ''' Must be set before NorsatiaPaketSiparisiniAl runs, which reads its products and note.
    ''' </summary>
    Public NorsatiaPaket As NorsatiaPaketBaslik
    ''' <summary>
    ''' Gate PromasyonlariHesapla in AltToplamAlGoster; if both are False, promotions are not
    ''' recalculated.
    ''' </summary>
    Private _promasyonVarmi, _promasyonVarmiToplam As Boolean
    ''' <summary>
    ''' Set only in the Catch of NorsatiaPaketUrunEkle; NorsatiaPaketSiparisiniAl resets it before
    ''' adding a package's products and checks it afterwards.
    ''' </summary>
    Private _norsatiaUrunHatasi As Boolean
    ''' <summary>
    ''' Result of the last YemekSepetiUrunEkle call; True only once the row reaches urunlerPanel, so
    ''' any early exit or exception leaves it False.
    ''' </summary>
    Private _yemekSepetiUrunEklendi As Boolean

    Friend WithEvents FIYAT_CARPANI As Button
    Friend WithEvents ToplamPanel As TableLayoutPanel
    Friend WithEvents secilenToplamLbl As DevExpress.XtraEditors.LabelControl


    ''' <summary>
    ''' With dizayMi the layout opens in design mode. Otherwise, when eFaturaMi is False, it is
    ''' previewed, sent to the dot-matrix path or printed with GiderPusulasiKopyaSayisi copies. When
    ''' eFaturaMi is True, nothing is opened.
    ''' </summary>
    Private Sub GiderPusulasiYaz(Optional dizayMi As Boolean = False, Optional eFaturaMi As Boolean = False)
        Try
            Dim cnt As Integer
            SplashScreenManagerr.OpenSplashScreen()
            SplashScreenManagerr.SetDescriptionSplashScreen(SabitText.BelgeHazirlaniyor)

            ' Sending to the centre stays off during the number request; the Finally block turns
            ' it back on even after the Exit Sub below.
            MerkezeGonderimiKapat()
            SplashScreenManagerr.SetDescriptionSplashScreen(SabitText.BelgeAnaDatayaIsleniyor)
            Dim retStr As Long = 0
            ' Up to 10 attempts. Each pass without a database connection shows a message and still
            ' counts, so a lasting outage ends after ten messages with retStr still 0.
            While (retStr = 0)
                If Sabitler.DblServer.IsConnetDatabase Then
                    Dim hTable As New Hashtable
                    ' Document type 12 is sent with the closing date of this POS_GECICI record, so
                    ' the number is issued for this ticket.
                    hTable.Add("FIS_TURU", 12)
                    hTable.Add("ISLEM_TARIHI", Sabitler.DblLocal.GetDate("SELECT KAPANIS_TARIHI FROM POS_GECICI WHERE ID=" & Id))
                    hTable.Add("POS_GECICI", Id)
                    hTable.Add("PC_ID", Sabitler.PcId)
                    hTable.Add("LOKASYON", Sabitler.Lokasyon)
                    hTable.Add("CARI", Carii.Id)
                    retStr = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", hTable)
                    ' A zero result means the centre has no number yet. The ticket is sent on its
                    ' own with TekGonder, and the number is requested again in the same pass.
                    If retStr = 0 Then
                        Using fisKapat As New FisiKapat
                            fisKapat.TekGonder(Id)
                        End Using
                    End If
                    ' Lets queued window messages run before the second request.
                    System.Windows.Forms.Application.DoEvents()

                    retStr = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", hTable)

                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                End If

                cnt += 1
                If (cnt >= 10) Then
                    Exit While
                End If
            End While
            ' Only a positive number opens the layout; otherwise the user is told the server could
            ' not be reached and nothing is printed.
            If retStr > 0 Then


                Using bul As New BelgeDizayn
                    If dizayMi Then
                        bul.DizaynAc("938029", BelgeDizayn.Aksiyon.Dizayn, retStr, 1)
                    Else
                        If Not eFaturaMi Then
                            If PosFaturaMakbuzOnizle Then
                                bul.DizaynAc("938029", BelgeDizayn.Aksiyon.Onizleme, retStr, 1)

                            Else
                                If Dotmatrix = "EVET" Then
                                    bul.DizaynAc("938029", BelgeDizayn.Aksiyon.Dotmatrix, retStr, GiderPusulasiKopyaSayisi)
                                Else
                                    bul.DizaynAc("938029", BelgeDizayn.Aksiyon.Yazdir, retStr, GiderPusulasiKopyaSayisi)
                                End If

                            End If
                        End If
                    End If
                End Using
            Else
                Using bFrm As New BilgilendirFrm
                    bFrm.METIN.Text = "SERVE_DATAY_ULASAMADI_YAZMADI".ToString
                    bFrm.ShowDialog()
                    Exit Sub
                End Using
            End If
        Catch ex As Exception
            Using bFrm As New BilgilendirFrm
                bFrm.METIN.Text = ex.Message
                bFrm.ShowDialog()
            End Using
        Finally
            MerkezeGonderimiAc()
            SplashScreenManagerr.CloseSplashScreen()
        End Try
    End Sub

    ''' <summary>
    ''' Products are added one by one. Only an exception in NorsatiaPaketUrunEkle stops the package
    ''' from being approved; a barcode that is not found only shows a dialog, and the loop goes on.
    ''' </summary>
    Public Sub NorsatiaPaketSiparisiniAl()
        _norsatiaUrunHatasi = False
        For Each norsatiaUrun In NorsatiaPaket.Urunler
            NorsatiaPaketUrunEkle(norsatiaUrun)
        Next
        ' On error the totals are still refreshed, so rows added before the failure show up, but
        ' the package status and note are left unchanged.
        If _norsatiaUrunHatasi Then
            AltToplamAlGoster()
            Exit Sub
        End If
        ' The package is marked approved and its note saved against this ticket only after every
        ' product was added without an exception.
        NorsatiaPaketSync.GetInstance.PaketStatusDegistir(NorsatiaPaketId, NorsatiaPaketSync.Status.Onaylandi, "", 0)
        Dim belgeNotu As New Notlar
        belgeNotu.NewSave(Id, NorsatiaPaket.Notu, Notlar.Tip.NORSATIA_PAKET_NOTU)
        BelgeNotuGuncelle()
        AltToplamAlGoster()
    End Sub


    ''' <summary>
    ''' Adds one package product as a ticket row, using the package's quantity, price and discount
    ''' in place of the stock defaults.
    ''' </summary>
    Public Sub NorsatiaPaketUrunEkle(urun As NorsatiaPaketUrun)

        Try
            Dim dt As DataTable = DblLocal.GetDataTable(PosStokArama, New Hashtable From {{"FIYAT_AD", VarsayilanFiyatId}, {"BARKOD", urun.barkod}, {"SUREDEN", 0}})
            Dim degistirilecekYazicilar As Hashtable
            ' For restaurants, the printer changes stored for the current table are loaded and
            ' passed to the new row; otherwise the hashtable stays Nothing.
            If RestorantMi Then
                degistirilecekYazicilar = New Hashtable
                DblLocal.SetHashtableData("POS_BOLUM_YAZICI_DEGISIMLERI", New Hashtable From {{"MASA", _masa.GetId}}, degistirilecekYazicilar)
            End If

            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                ' An empty panel means no row is saved yet, so KaydetIlkSatir must succeed before
                ' the first row can be created; if it fails, nothing is added.
                If urunlerPanel.Controls.Count = 0 Then
                    If Not KaydetIlkSatir("NORSATIA_PAKET_URUN_EKLE") Then Exit Sub
                End If
                ' The price multiplier and chair come from the screen fields, and both fall back
                ' to 1 when the text is not a number.
                Dim syrParam As New SatirYeniParameter With {.Data = dt, .Miktar = urun.miktar, .PosGecici = Id, .Fiyat = urun.fiyat, .FiyatCarpani = CDec_(FIYAT_CARPANI.Text, 1), .Sandalye = CInt_(SANDALYE_X.Text, 1), .DegisecekYazicilar = degistirilecekYazicilar}
                Dim urunSetir = New Satir
                If Not urunSetir.Yeni(syrParam) Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    BarkodTemizle()
                    syrParam.Dispose()
                    Exit Sub
                Else
                    If Not IsNothing(syrParam) Then syrParam.Dispose()
                End If
                Dim urunNotEklendi As Boolean
                ' Any note or bundled item sets the flag, so NorsatiaPaketNotEklendi runs once after
                ' all of them are added.
                For Each uNot As NorsatiaPaketUrunNotlari In urun.Notlar
                    urunNotEklendi = True
                    urunSetir.NorsatiaPaketUrunNotuEkle(urun.miktar, uNot)
                Next
                For Each bS As NorsatiaPaketBirlikteSatilanlar In urun.birliktesatilanlar
                    urunNotEklendi = True
                    ' The bundled item's name and barcode are both looked up from
                    ' STOK_BIRLIKTE_SATILANLAR by its IND before it is attached to the row with
                    ' the product quantity.
                    bS.Ad = DblLocal.GetString("SELECT  STOK.AD FROM STOK_BIRLIKTE_SATILANLAR  INNER JOIN STOK   ON STOK_BIRLIKTE_SATILANLAR.STOK_ID = STOK.ID WHERE  STOK_BIRLIKTE_SATILANLAR.ID =" & bS.IND.ToString)
                    bS.Barkod = DblLocal.GetString("SELECT  STOK_BIRLIKTE_SATILANLAR.BARKOD FROM STOK_BIRLIKTE_SATILANLAR  INNER JOIN STOK   ON STOK_BIRLIKTE_SATILANLAR.STOK_ID = STOK.ID WHERE  STOK_BIRLIKTE_SATILANLAR.ID =" & bS.IND.ToString)
                    urunSetir.NorsatiaPAketBirlikteSatilanEkle(urun.miktar, bS)
                Next
                If urunNotEklendi Then
                    urunSetir.NorsatiaPaketNotEklendi()
                End If

                UrunEvent(urunSetir)
                ' The package discount is set after UrunEvent and before the row is added to the
                ' panel.
                urunSetir.Iskonto = urun.iskonto

                ' A row with Id 0 was not saved, so it is not shown; a message appears instead.
                If urunSetir.Id <> 0 Then
                    urunlerPanel.Controls.Add(urunSetir)
                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    BarkodTemizle()
                    Exit Sub
                End If
                SON_SATIR.Text = urunSetir.Ad + ControlChars.CrLf + urunSetir.FiyatLabel
                ' A 40-character display gets four fixed fields: name 12 padded right, row amount
                ' 8 padded left, total caption 10, remaining amount 10 padded left. For example,
                ' "Lahmacun" and "45,00" fill 12 + 8 characters. An 8-character display only gets
                ' the remaining amount.
                If (Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 40) Or
                     YazarkasaMarkasi = 2 Then
                    SendSerialData(Mid(urunSetir.AdLabel, 1, 12).PadRight(12, " ") + Mid(urunSetir.TutarLabel, 1, 8).PadLeft(8, " ") +
                                      SabitText.GostergeToplam.ToString.PadRight(10, " ") + Mid(KalanLbl.Text, 1, 10).PadLeft(10, " "))
                ElseIf (Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 8) Then
                    SendSerialData(KalanLbl.Text)
                End If
            Else
                BarkodTemizle()
                Using bFrm As New BilgilendirFrm
                    bFrm.METIN.Text = SabitText.BarkodBulunamadi
                    bFrm.ShowDialog()
                End Using
            End If
            BarkodTemizle()

        Catch ex As Exception
            ' The flag tells NorsatiaPaketSiparisiniAl to skip approving the package.
            _norsatiaUrunHatasi = True
            If Err.Number <> 0 Then
                GetLog.Item(GetType(Pos_ekrani).ToString).WriteError(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Products are mapped from the platform product id to a local barcode through YS_Products_S.
    ''' The order is closed and accepted on the platform only after all its products are added. A
    ''' missing mapping or a failed row refreshes the totals and leaves the order open.
    ''' </summary>
    Public Sub YemekSepetiSiparisiAl(messageId As Integer)
        Dim fis As YsSiparis = YemekSepet.Instance(YemekSepetiDukkan).FisIcerigi(messageId)
        If Not IsNothing(fis) Then
            YemekSepetiOrder = fis.OrderId
            YemekSepetiDukkan = fis.DunkanIndex
            For Each urun As YsUrun In fis.Product
                Using dt As DataTable = DblLocal.GetDataTable("YS_Products_S", New Hashtable From {{"YSID", urun.ProductId}})
                    If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                        YemekSepetiUrunEkle(dt.Rows(0).Item("FK_STOK_BARKOD").ToString, urun.Quantity, urun.Price, urun.Options)
                        If Not _yemekSepetiUrunEklendi Then
                            AltToplamAlGoster()
                            Exit Sub
                        End If
                    Else
                        Msg.Mesajiver(Mesajci.MesajTuru.Hata, "YEMEK_SEPETI_URUN_BULUNAMADI", "", True, 4000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        AltToplamAlGoster()
                        Exit Sub
                    End If
                End Using
            Next
            AltToplamAlGoster()
        End If
        ' A missing order exits here, after the block above was skipped.
        If IsNothing(fis) Then Exit Sub
        Dim belgeNotu As New Notlar
        belgeNotu.NewSave(Id, fis.OrderNote & " / ".ToString & " / " & fis.PaymentNote, Notlar.Tip.YEMEK_SEPETI_NOTU)
        BelgeNotuGuncelle()

        ' The message is closed and the order accepted only after the note is saved.
        YemekSepet.Instance(YemekSepetiDukkan).MesajiKapat(messageId)
        YemekSepet.Instance(YemekSepetiDukkan).KabulEdildi(fis.OrderId)
    End Sub
    ''' <summary>
    ''' A quantity of 0 becomes a single item with FiyatiSifirOlabilir False; any other quantity is
    ''' used as given with FiyatiSifirOlabilir True.
    ''' </summary>
    Public Sub YemekSepetiUrunEkle(barkod As String, miktar As Decimal, yeniFiyat As Decimal, urunNotu As String)
        _yemekSepetiUrunEklendi = False
        Try
            Dim dt As DataTable = DblLocal.GetDataTable(PosStokArama, New Hashtable From {{"FIYAT_AD", VarsayilanFiyatId}, {"BARKOD", barkod}, {"SUREDEN", 0}})
            Dim degistirilecekYazicilar As Hashtable
            If RestorantMi Then
                degistirilecekYazicilar = New Hashtable
                DblLocal.SetHashtableData("POS_BOLUM_YAZICI_DEGISIMLERI", New Hashtable From {{"MASA", _masa.GetId}}, degistirilecekYazicilar)
            End If

            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                If urunlerPanel.Controls.Count = 0 Then
                    If Not KaydetIlkSatir("YEMEK_SEPETI_URUN_EKLE") Then Exit Sub
                End If
                Dim urunSetir = New Satir
                Dim birUrunSatirSetir As Boolean = True
                If miktar = 0 Then
                    birUrunSatirSetir = False
                    miktar = 1
                End If
                Dim syrParam As New SatirYeniParameter With {.Data = dt, .Miktar = miktar, .PosGecici = Id, .Fiyat = yeniFiyat,
                                                            .FiyatCarpani = CDec_(FIYAT_CARPANI.Text, 1), .Sandalye = CInt_(SANDALYE_X.Text, 1),
                                                             .DegisecekYazicilar = degistirilecekYazicilar, .FiyatiSifirOlabilir = birUrunSatirSetir}
                If Not urunSetir.Yeni(syrParam) Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    BarkodTemizle()
                    syrParam.Dispose()
                    Exit Sub
                Else
                    If Not IsNothing(syrParam) Then syrParam.Dispose()
                End If


                UrunEvent(urunSetir)

                ' Options are split on "|" into extras with no id and no price; for example "No
                ' onion|Extra sauce" gives two extras. Degisti is then called on the row.
                If urunNotu <> "" Then
                    Dim indList As New ArrayList
                    Dim sonuc As String() = Split(urunNotu, "|")
                    For i As Integer = 0 To sonuc.Length - 1
                        Dim urunNotlari = New UrunEkleri With {.Ind = 0, .Ad = sonuc(i).ToString, .Fiyat = 0}
                        indList.Add(urunNotlari)
                    Next
                    urunSetir.Urunekleri = indList
                    urunSetir.Degisti()
                End If
                If urunSetir.Id <> 0 Then
                    urunlerPanel.Controls.Add(urunSetir)
                    _yemekSepetiUrunEklendi = True
                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    BarkodTemizle()
                    Exit Sub
                End If


                SON_SATIR.Text = urunSetir.Ad + ControlChars.CrLf + urunSetir.FiyatLabel

                If (Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 40) Or
                    YazarkasaMarkasi = 2 Then
                    SendSerialData(Mid(urunSetir.AdLabel, 1, 12).PadRight(12, " ") + Mid(urunSetir.TutarLabel, 1, 8).PadLeft(8, " ") +
                                      SabitText.GostergeToplam.ToString.PadRight(10, " ") + Mid(KalanLbl.Text, 1, 10).PadLeft(10, " "))
                ElseIf (Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 8) Then
                    SendSerialData(KalanLbl.Text)
                End If
            Else
                BarkodTemizle()
                Using bFrm As New BilgilendirFrm
                    bFrm.METIN.Text = SabitText.BarkodBulunamadi
                    bFrm.ShowDialog()
                End Using
            End If
            BarkodTemizle()
        Catch ex As Exception
            If Err.Number <> 0 Then
                GetLog.Item(GetType(Pos_ekrani).ToString).WriteError(ex)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Reports delivery only for a loaded order with an existing store instance; a False reply
    ''' shows an error message and changes no local state.
    ''' </summary>
    Private Sub YemekSepetiTeslimEdildi()
        If YemekSepetiOrder > 0 AndAlso Not IsNothing(YemekSepet.Instance(YemekSepetiDukkan)) Then
            If Not YemekSepet.Instance(YemekSepetiDukkan).TeslimEdildi(YemekSepetiOrder) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti TESLIM EDILDI cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no row selected, the selected-total row is collapsed to height 0 and the total uses 24
    ''' pt. With a selection, that row is 18 high, and the total shrinks to 14 pt when the ticket
    ''' has a discount, otherwise 20 pt.
    ''' </summary>
    Private Sub UrunlerPanelUrunSayisiDegisti(sender As Object) Handles urunlerPanel.UrunSayisiDegisti
        If urunlerPanel.SeciliUrunSayisi = 0 Then
            If ToplamPanel.RowCount > 0 Then
                secilenToplamLbl.Visible = False
                ToplamPanel.RowStyles.Item(0).Height = 0
                ToplamLlb.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
            End If
            SolButonPaneliniDuzenle(1, 0)
        Else
            secilenToplamLbl.Text = urunlerPanel.SecilenlerToplami.ToString
            secilenToplamLbl.Visible = True
            ToplamPanel.RowStyles.Item(0).Height = 18

            If BelgedeIndirimVarmi() Then
                ToplamLlb.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
            Else
                ToplamLlb.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
            End If

            SolButonPaneliniDuzenle(0, 1)
        End If
    End Sub

    Private Sub Urunler_ControlRemoved(sender As Object, e As ControlEventArgs) Handles urunlerPanel.ControlRemoved
        ' GarsoniyeyiHesapla clears _urunlerRemove while deleting service-charge rows, so the list
        ' does not scroll on each removal.
        If _urunlerRemove Then
            SonaKonumlan()
        End If
    End Sub

    Private Sub Urunler_ControlAdded(sender As Object, e As ControlEventArgs) Handles urunlerPanel.ControlAdded
        ' Any added row clears _mutfagaYazildi.
        _mutfagaYazildi = False
        If urunlerPanel.Controls.Count > 1 Then
            ' A new row is placed at the index of the first collected row, so it stays above rows
            ' already collected.
            urunlerPanel.Controls.SetChildIndex(e.Control, urunlerPanel.IlkTahsilEdilmisUrunSira)
            ' Except for the service-charge product, the search walks up from the row before the
            ' last and returns the first non-white row to normal, so only the newest row stays
            ' highlighted.
            If Not TryCast(e.Control, Satir).Barkod.Equals(PosGarsoniyeUrunu) Then
                For i As Integer = urunlerPanel.Controls.Count - 2 To 0 Step -1
                    Dim oncekiSatir As Satir = TryCast(urunlerPanel.Controls.Item(i), Satir)
                    If Not IsNothing(oncekiSatir) Then
                        If Not oncekiSatir.GetBackColorTxt.Name = Drawing.Color.White.Name Then
                            oncekiSatir.Normal()
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        If _urunlerAdd Then
            SonaKonumlan()
        End If
        '** İkinci Ekran DÜZEN **
        Dim EkranSayisi As Integer
        ' The second-screen form is refreshed with the new row only when more than one screen
        ' exists and that form is open.
        EkranSayisi = Screen.AllScreens.Count
        If EkranSayisi > 1 Then
            If FormAcikmi(IkinciEkranFrm.Name) Then
                Dim s As Satir = TryCast(e.Control, Satir)
                IkinciEkraniYenile(s)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves collected rows to the end. index is stepped back after each move because the next row
    ''' slides into the emptied slot. For [A collected, B, C], A moves to the end giving [B, C, A],
    ''' and the next two passes check B and C, so A is not visited twice.
    ''' </summary>
    Private Sub TahsilEdilenleriAltaAl()
        Dim index As Integer = -1
        For i As Integer = 0 To urunlerPanel.Controls.Count - 1
            index += 1
            Dim satr As Satir = TryCast(urunlerPanel.Controls.Item(index), Satir)
            If satr.TahsilEdildi Then
                ' An already-sorted collected row means every row from here on was moved earlier,
                ' so the scan stops.
                If satr.TahsilattanSiralandi Then
                    Exit For
                End If
                urunlerPanel.Controls.SetChildIndex(satr, urunlerPanel.Controls.Count - 1)
                satr.TahsilattanSiralandi = True
                index -= 1
            End If
        Next
        ' Rows that are no longer collected lose the sorted mark, so they are moved again if
        ' collected later.
        For Each satr As Satir In urunlerPanel.Controls
            If Not satr.TahsilEdildi Then
                satr.TahsilattanSiralandi = False
            End If
        Next
        TahsilEdilenleriAltaAlIkinciEkran()
    End Sub
    Private Sub TahsilEdilenleriAltaAlIkinciEkran()

        Dim EkranSayisi As Integer
        EkranSayisi = Screen.AllScreens.Count
        If EkranSayisi > 1 Then
            If FormAcikmi(IkinciEkranFrm.Name) Then
                IkinciEkranFrm.TahsilEdilenleriAltaAl()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes one service-charge row, the lowest one found, and only when the screen is in
    ''' restaurant mode with service charge enabled and the ticket has rows.
    ''' </summary>
    Private Sub GarsoniyeBosalt()
        If Not RestorantMi OrElse urunlerPanel.Controls.Count = 0 OrElse Not Sabitler.GarsoniyeVarmi Then Exit Sub
        For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim setir As Satir = TryCast(urunlerPanel.Controls.Item(i), Satir)
            If Not IsNothing(setir) Then
                If setir.Barkod.Trim = PosGarsoniyeUrunu Then
                    If setir.Sil(False, "") Then
                        UrunDisponse(setir)
                        Exit For
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pass sifir = 0 to set the rate to 0; a zero amount then adds no row. Nothing changes once
    ''' the bill is printed, or for tables outside GarsoniyeUygulananBolumler.
    ''' </summary>
    Private Sub GarsoniyeyiHesapla(Optional sifir As Decimal = 1)
        Dim garson As Long
        If KontrolAdisyonYazdirildi() Then Exit Sub
        If Not RestorantMi OrElse _masa.GetId = 0 OrElse urunlerPanel.Controls.Count = 0 OrElse Not Sabitler.GarsoniyeVarmi OrElse Not Sabitler.GarsoniyeUygulananBolumler.Contains(_masa.BolumId) Then Exit Sub
        Dim tutar As Decimal = 0
        Dim oran As Decimal
        If sifir = 0 Then
            oran = 0
        Else
            ' A temporary rate above zero overrides PosGarsoniyeFiyati.
            If _geciciGarsoniye > 0 Then
                oran = _geciciGarsoniye
            Else
                oran = PosGarsoniyeFiyati
            End If
        End If
        Dim tutar_garsoniye_dahil As Decimal
        Dim garsonAd As String = ""
        _urunlerRemove = False
        ' The loop runs from the bottom up, so deleting the old service-charge rows does not shift
        ' the rows still to be visited. The waiter is taken only from the top row, and only if it
        ' counts toward the charge.
        For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim setir As Satir = TryCast(urunlerPanel.Controls.Item(i), Satir)
            If Not IsNothing(setir) Then
                If setir.Barkod.Trim = PosGarsoniyeUrunu Then
                    If setir.Sil(False, "") Then UrunDisponse(setir)
                ElseIf setir.Garsoniye AndAlso Not setir.Paket Then
                    tutar = tutar + setir.Tutar
                    If i = 0 Then
                        garson = setir.Garson
                        garsonAd = setir.GarsonAd
                    End If
                End If
            End If
        Next
        _urunlerRemove = True
        If urunlerPanel.Controls.Count > 0 Then
            Dim barkod As String = PosGarsoniyeUrunu
            ' Per-person mode: persons × rate, with 0 persons set to 1; 3 persons at 5 gives 15.
            ' Otherwise a percentage: base 250 at rate 10 gives 25, rounded by YuvarlaSatir.
            If PosGarsoniyeKisiSayisindan Then
                If CInt_(KISI_SAYISI.Text, 0) = 0 Then
                    KISI_SAYISI.Text = "1".ToString
                End If
                tutar_garsoniye_dahil = CInt_(KISI_SAYISI.Text, 1) * oran
            Else
                tutar_garsoniye_dahil = YuvarlaSatir(((tutar / 100) * oran))
            End If

            If tutar_garsoniye_dahil > 0 Then
                Using dt As DataTable = DblLocal.GetDataTable(PosStokArama, New Hashtable From {{"FIYAT_AD", Sabitler.VarsayilanFiyatId}, {"BARKOD", barkod}, {"SUREDEN", 0}})
                    If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                        Dim urunSetir = New Satir
                        If garson > 0 Then urunSetir.Garson = garson
                        If garsonAd <> "" Then urunSetir.GarsonAd = garsonAd
                        Dim kaydedildi As Boolean
                        ' The service-charge row has quantity 1, chair 0 and the current table,
                        ' with the computed amount as its price.
                        Using syrParam As New SatirYeniParameter
                            syrParam.Data = dt
                            syrParam.Miktar = 1
                            syrParam.PosGecici = Id
                            syrParam.Fiyat = tutar_garsoniye_dahil
                            syrParam.FiyatCarpani = CDec_(FIYAT_CARPANI.Text, 1)
                            syrParam.Sandalye = 0
                            syrParam.Masa = _masa.GetId
                            kaydedildi = urunSetir.Yeni(syrParam)
                        End Using
                        If kaydedildi Then
                            UrunEvent(urunSetir)
                            urunlerPanel.Controls.Add(urunSetir)
                        Else
                            Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        End If
                    Else
                        Msg.Mesajiver(Mesajci.MesajTuru.Hata, "GARSONIYE_URUNU_BULUNAMADI", barkod, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
                End Using
            End If
            ' The button shows the first letter of the service-charge caption, a colon and the
            ' rate in use.
            GARSONIYE_UYGULA.Text = Mid(SabitText.Garsoniye, 1, 1) & ":".ToString & oran
        End If
    End Sub

    ''' <summary>
    ''' Toplamlar is emptied first, then given each row's figures in panel order.
    ''' </summary>
    Private Sub ToplamlariDoldur()
        Toplamlar.ToplamBoslat()
        For Each urunSatir As Satir In urunlerPanel.Controls
            Toplamlar.SatirSayisi = 1
            Toplamlar.KabSayisi = urunSatir.Kab
            Toplamlar.UrunSayisi = urunSatir.MiktarInt
            Toplamlar.AdetSayisi = urunSatir.MiktarInt * urunSatir.CarpanInt
            Toplamlar.Tutar = urunSatir.Tutar
            Toplamlar.Puan = urunSatir.Puan
            Toplamlar.Ikram = urunSatir.IkramHesap
            Toplamlar.Zayi = urunSatir.ZayiHesap
            Toplamlar.IskontoSatir = urunSatir.IskontoTutar
            Toplamlar.IskontoSatir = urunSatir.Promasyon
        Next
        ' The customer discount is zeroed here so a stale value never survives a recount.
        CariIndirimTutari = 0
    End Sub


    Public Sub AltToplamAlGoster(Optional promasyonHesapla As Boolean = True, Optional garsoniyeHesapla As Boolean = True, Optional garsoniyeSifir As Integer = 1, Optional toplamiGostergedeGoster As Boolean = True)
        If promasyonHesapla Then
            If _promasyonVarmi OrElse _promasyonVarmiToplam Then
                PromasyonlariHesapla()
            End If
        End If

        If garsoniyeHesapla Then
            GarsoniyeyiHesapla(garsoniyeSifir)
        End If

        ToplamlariDoldur()
        ' The discount applies only when the absolute ticket total reaches the lower limit, so
        ' negative totals qualify too. A total of 200 at a 5 percent rate gives 10, rounded down
        ' by YuvarlaAlt.
        If Math.Abs(Toplamlar.Tutar) >= Sabitler.CariIskontosuIcinFisAltLimiti Then
            CariIndirimTutari = Sabitler.YuvarlaAlt(Toplamlar.Tutar / 100 * Sabitler.IndirimYuzdesi(Carii.Iskonto))
        Else
            CariIndirimTutari = 0
        End If


        Toplamlar.CariIndirimTutari = CariIndirimTutari
        AltToplamGoster(toplamiGostergedeGoster)
    End Sub

End Class
End Namespace
