Imports System.Media
Imports CashRegister
Imports CashRegister.Pelnovan507
Imports DevExpress.XtraEditors
Imports Hugin.POS.CompactPrinter
Imports log4net
Imports Newtonsoft.Json
Imports PrivateCard.Private_Card
Imports Utility

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "Parallel2"

#Region "Klasorden_Dosya_Al2"

    Public Sub Rm60(ByVal dosyam As String)
        On Error Resume Next
        Dim hataVar As Boolean

        ' Both scale readers guard against loading a slip twice. A path already in
        ' _silinecekDosyalar has been read into the current ticket. A key in _islenemeyenDosyalar
        ' blocks the file with a different message. Either case only shows a notice and reads
        ' nothing.
        If _silinecekDosyalar.ExNotEmptyList AndAlso _silinecekDosyalar.Contains(dosyam) Then
            Using msg As New BilgilendirFrm

                msg.baslikLabel.Text = "D I G I"
                msg.metinLabel.Text = Sabitler.Dil.Cevir("BU_FIS_ZATEN_EKRANA_ALINDI", False)
                msg.ShowDialog()
            End Using
        ElseIf _islenemeyenDosyalar.ContainsKey(dosyam) Then

            Using msg As New BilgilendirFrm

                msg.baslikLabel.Text = "D I G I"
                msg.metinLabel.Text = Sabitler.Dil.Cevir("TERAZI_FISI_DAHA_ONCE_ALINDI", False)
                msg.ShowDialog()
            End Using
        Else

            ' Each line of the slip is comma-separated. Only lines with 28 to 31 fields are
            ' used. Within those, field 27 selects the record kind, and only kind "51" adds a
            ' product.
            Using myfile As New System.IO.StreamReader(dosyam)
                Dim myArr() As String
                Dim barkod As String
                Dim iMyString As String = myfile.ReadLine
                '***Adetler ve tarih ondalığına derecelendirilir!
                Do Until IsNothing(iMyString)
                    myArr = Split(iMyString, ",")

                    If myArr.Count > 27 AndAlso myArr.Count <= 31 Then

                        ' Under On Error Resume Next, a failing statement is skipped rather than
                        ' aborting the sub. The error is logged below, and the file is then not
                        ' recorded as loaded, so it is not deleted.
                        Select Case myArr(27).ToString.Trim
                            Case "51"
                                ' Field 25 equal to "0" marks a weighed item. The barcode is the
                                ' first weighing-flag character followed by up to five characters
                                ' of field 10, left-padded with zeros. Field 11 holds grams and is
                                ' divided by 1000. For example, field 10 "123" and field 11 "1250"
                                ' give flag+"00123" with quantity 1.25.
                                If myArr(25).ToString.Trim = "0" Then
                                    barkod = Sabitler.TeraziTartimBayragi(0).ToString & Trim(Mid(myArr(10), 1, 5)).PadLeft(5, "0")
                                    BarkoddanAra(barkod.Trim, False, 0D, Sabitler.CDec_(myArr(11), 0D) / 1000D, False, True, "")
                                Else
                                    ' Any other value in field 25 is a counted item. It gets the
                                    ' count flag instead, and field 11 is passed unchanged as the
                                    ' piece count.
                                    barkod = Sabitler.TeraziAdetBayragi.ToString & Trim(Mid(myArr(10), 1, 5)).PadLeft(5, "0")
                                    BarkoddanAra(barkod.Trim, False, 0D, Sabitler.CDec_(myArr(11), 0D), False, True, "")
                                End If
                        End Select
                    End If

                    If Err.Number <> 0 Then
                        Sabitler.GetLog(Me.GetType.Name).WriteError(Err.GetException())
                        hataVar = True
                        Err.Clear()
                    End If

                    iMyString = myfile.ReadLine
                Loop
            End Using

            If hataVar OrElse Err.Number <> 0 Then
                Err.Clear()
                Exit Sub
            End If

            ' Recording the path here makes the duplicate guard at the top reject this file next
            ' time. It also makes the next Bizerba call ask about merging.
            If IsNothing(_silinecekDosyalar) Then _silinecekDosyalar = New List(Of String)
            _silinecekDosyalar.Add(dosyam)
            Err.Clear()
        End If
    End Sub

    Private Sub Bizerba(ByVal dosya As String)
        On Error Resume Next
        If _silinecekDosyalar.ExNotEmptyList AndAlso _silinecekDosyalar.Contains(dosya) Then
            Using msg As New BilgilendirFrm

                msg.baslikLabel.Text = "B İ Z E R B A"
                msg.metinLabel.Text = Sabitler.Dil.Cevir("BU_FIS_ZATEN_EKRANA_ALINDI", False)
                msg.ShowDialog()
            End Using
        ElseIf _islenemeyenDosyalar.ContainsKey(dosya) Then

            Using msg As New BilgilendirFrm

                msg.baslikLabel.Text = "B İ Z E R B A"
                msg.metinLabel.Text = Sabitler.Dil.Cevir("TERAZI_FISI_DAHA_ONCE_ALINDI", False)
                msg.ShowDialog()
            End Using
        Else
            ' A missing file produces a timed message and is not recorded.
            If Not (System.IO.File.Exists(dosya)) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DOSYA_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            ' When slips have already been loaded into this ticket, the cashier must confirm
            ' merging. Answering no exits before the file is read or recorded.
            If _silinecekDosyalar.ExNotEmptyList Then
                If Sabitler.SorSoru("FISLER_BIRLESTIRILSIN_MI", Sabitler.Dil.Cevir("DIKKAT", False), "", False, False, True, "EVET", "HAYIR", 0, False) = False Then Exit Sub
            End If

            Err.Clear()
            Dim header As String
            header = My.Computer.FileSystem.ReadAllText(dosya)
            ' The whole file is one JSON document deserialized into BizerbaDto. A null result
            ' skips the lines but still records the file.
            Dim bizerbaDto As BizerbaDto = JsonConvert.DeserializeObject(Of BizerbaDto)(header)
            If Err.Number <> 0 Then
                Err.Clear()
                Exit Sub
            End If

            If Not IsNothing(bizerbaDto) Then

                For Each line As BizerbaLine In bizerbaDto.Lines

                    ' Weight is used when it is non-zero. Otherwise the line falls back to Count
                    ' and switches to the count flag, so a zero-weight line becomes a piece-count
                    ' item.
                    Dim miktar As Integer = line.Weight
                    Dim bayrak As String = Sabitler.TeraziTartimBayragi(0).ToString.Trim

                    If miktar = 0 Then
                        miktar = line.Count
                        bayrak = Sabitler.TeraziAdetBayragi.ToString.Trim
                    End If

                    ' The barcode is the flag, then the PLU cut to five characters and
                    ' left-padded, then the absolute quantity cut to five characters and
                    ' left-padded. A 13-digit check digit is then applied. For example, PLU 42
                    ' with weight 1250 gives flag+"00042"+"01250". A quantity of 123456 is cut to
                    ' "12345".
                    Dim barkod As String = bayrak & Mid(line.PluNo.ToString, 1, 5).Trim.PadLeft(5, "0") & Mid(Math.Abs(miktar).ToString, 1, 5).Trim.PadLeft(5, "0")
                    barkod = Sabitler.SetCheckDigitBarkod(barkod, 13)
                    ' The barcode only carries the absolute quantity, so the sign is applied
                    ' separately. ADET is set to one and then made negative before the lookup, so
                    ' the line is entered as a negative quantity.
                    If miktar < 0 Then
                        ADET.SetOne()
                        ADET.SetNegative()
                    End If
                    ' Unlike Rm60, this passes 0 as the quantity argument, because the quantity is
                    ' already encoded inside the barcode built above.
                    BarkoddanAra(barkod.Trim, False, 0D, 0D, False, True, "")
                Next
            End If

            If IsNothing(_silinecekDosyalar) Then _silinecekDosyalar = New List(Of String)
            _silinecekDosyalar.Add(dosya)
            Err.Clear()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The handler runs on each timer tick and also whenever CariSecBtn's Enabled state changes. A
    ''' new query starts only when the worker is idle, so ticks never overlap.
    ''' </summary>
    Private Sub SAYICI_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAYICI.Tick, CariSecBtn.EnabledChanged

        If Sabitler.Yetki.TelefonSiparisiAlir Then
            If CEVAPSIZ.IsBusy = False Then
                If Sabitler.Yetki.PaketServis Then
                    ' _cevapsizSayisi is handed to the worker as its argument. DoWork does not
                    ' read it; the fresh count comes back through e.Result.
                    CEVAPSIZ.RunWorkerAsync(_cevapsizSayisi)
                End If
            End If
        Else
            ' Without phone-order permission, the badge is cleared and the timer is switched off.
            ' Polling then stays stopped until something else re-enables SAYICI.
            PAKET_SERVIS_SEC.Text = String.Empty
            PAKET_SERVIS_SEC.BackColor = Color.CornflowerBlue
            SAYICI.Enabled = False
        End If
    End Sub

    Private Sub Cevapsiz_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles CEVAPSIZ.DoWork
        ' This runs on a background thread and only queries the database, touching no controls.
        ' The count comes from the POS_CEVAPSIZ_ARAMA_SAYISI procedure.
        Dim cevapsiz As Integer = Sabitler.DblLocal.GetInt("EXEC POS_CEVAPSIZ_ARAMA_SAYISI")
        e.Result = cevapsiz
    End Sub

    Private Sub Cevapsiz_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CEVAPSIZ.RunWorkerCompleted
        ' This completion handler runs on the UI thread, so it can update the button. A positive
        ' count is shown in parentheses, such as "(3)", on a green background. Zero restores the
        ' empty blue button.
        _cevapsizSayisi = CInt(e.Result)
        If _cevapsizSayisi > 0 Then
            PAKET_SERVIS_SEC.Text = "(" + _cevapsizSayisi.ToString + ")"
            PAKET_SERVIS_SEC.BackColor = Color.MediumSeaGreen
        Else
            PAKET_SERVIS_SEC.Text = String.Empty
            PAKET_SERVIS_SEC.BackColor = Color.CornflowerBlue
        End If
    End Sub

#Region "Boyutland"

    ''' <summary>
    ''' Layout is suspended for the whole drag and resumed once when it ends. Child controls are
    ''' then not re-laid out on every resize step. The two overrides must stay paired, or layout
    ''' remains suspended.
    ''' </summary>
    Protected Overrides Sub OnResizeBegin(ByVal e As EventArgs)
        SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As EventArgs)
        ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub

#End Region

#End Region

#Region "ARKAPLANDA_AUTO_COMPLATE_AL"

    ''' <summary>
    ''' The stock barcode suggestion list is filled on a worker thread into the shared
    ''' Sabitler.StokAutocomplateCollection. Binding it to the search box happens later in
    ''' RunWorkerCompleted, because controls must be touched on the UI thread.
    ''' </summary>
    Private Sub WB_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles WB.DoWork

        If Sabitler.Yetki.UrunArama Then

            If Sabitler.PosAutocomplateYok Then Return

            If WB.CancellationPending Then
                Return
            End If

            Try
                Using db As New LocalDataLayer

                    ' LocalDataLayer is created and disposed inside this worker call, so the
                    ' background fill uses its own data-layer instance.
                    db.AutoCompleteStringCollectionStokBarkod(Sabitler.StokHastable, Sabitler.StokAutocomplateCollection, "STOK")
                End Using
            Catch ex As Exception

                ' Errors are logged under the MasalarFrm type name and swallowed. The completion
                ' handler still runs and binds whatever the collection holds.
                Sabitler.GetLog(GetType(MasalarFrm).ToString).WriteError(ex)
                e.Result = Nothing
            End Try
        End If
    End Sub

    Private Sub WB_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles WB.RunWorkerCompleted
        If Sabitler.Yetki.UrunArama Then
            ' The same permission and setting checks as in DoWork are repeated here. Binding
            ' therefore only happens when the background fill was allowed to run.
            If Sabitler.PosAutocomplateYok = False Then
                Sabitler.AutoCompleteStringCollection_txte_bagla(Aranan, Sabitler.StokAutocomplateCollection)
            End If
        End If
    End Sub

#End Region

#Region "Basla"

#Region "Degiskenler"

#End Region

    ''' <summary>
    ''' Creates the ticket header row before the first product is stored, and sets Id from the save.
    ''' It returns False when the connection check fails, the table turned out open and empty, the
    ''' table lookup failed, or the save failed.
    ''' </summary>
    Private Function KaydetIlkSatir(ByVal nerden As String) As Boolean

        Try
            Dim bagantiHata As Boolean = KontrolDatabaseBaglantisi()

            ' A False result from KontrolDatabaseBaglantisi stops the save before anything is
            ' written.
            If bagantiHata = False Then Return False

            If Sabitler.IsRestorant Then

                ' A new ticket on a table that the check reports as open and empty resets the
                ' screen to a blank masaBtn. The save is abandoned.
                If Id = 0 AndAlso Sabitler.KontrolMasaAcikVeBos(_masa.GetId, _masa.ToString) Then
                    MasayiSec(New masaBtn)
                    Return False
                End If

                If _masa.GetId > 0 Then

                    ' Another terminal may already hold an open ticket for this table, so its id
                    ' is looked up with up to two tries. If one is found, Bul(0) loads it so this
                    ' save writes into that ticket.
                    If MasaIddenPosGeciciIdAl(nerden, 2) = False Then Return False

                    If Id > 0 Then Bul(0)
                End If
            End If


            Dim satir As Hashtable = New Hashtable From {{"ID", Id}, {"LOKASYON", Sabitler.Lokasyon}, {"CARI", Carii.Id}, {"CARI_CLIENT_ID", Carii.ClientId}, {"CARI_ADRES", Carii.CariAdresId}, {"ADRES_CLIENT_ID", Carii.ClientAdresId}, {"MASA", _masa.GetId},
            {"PAKET_TELEFON", Carii.PakettenGelenTelefon}, {"E_FATURA_GIDIS_KODU_GECICI", Guid.NewGuid.ToString}}

            ' Personnel, timestamp, PC and expense-slip flag are only included while the product
            ' panel is still empty. Saving a header for an existing ticket therefore leaves those
            ' columns out of the row.
            If urunlerPanel.Controls.Count = 0 Then
                satir.Add("PERSONEL", Sabitler.Kullanici)
                satir.Add("TARIH", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                satir.Add("PC_ID", Sabitler.PcId)
                satir.Add("GECICI_GIDER_PUSULASIMI", _geciciBelgeTipiGiderPusulasimi)
            End If
            satir.Add("POS_PAKET_DURUMU", 1)
            satir.Add("TABLO", "POS_GECICI")
            satir.Add("IS", "S")
            '***Başlık
            Dim Tablo As ArrayList = New ArrayList From {satir}
            Using dbs As New LocalDataLayer
                ' The day-number procedure is queued with ID "FOREGEN_KEY". This is the same token
                ' Kaydet's SQL uses in place of the saved ticket id. The daily or running variant
                ' is chosen by GunNoGunlukVerilir.
                dbs.AddProcedure(New Hashtable From {{"ID", "FOREGEN_KEY"}, {"PROCEDURE", If(Sabitler.GunNoGunlukVerilir, "POS_GUN_NO_VER_GUN", "POS_GUN_NO_VER")}, {"PC_ID", Sabitler.PcId},
                                                      {"LOKASYON", Sabitler.Lokasyon}})
                dbs.Save(Tablo, "FIS_ILK_URUN", Nothing)

                If dbs.KayitDurumu.Hatavarmi = False Then
                    ' The new key becomes Id before the customer and document notes are saved,
                    ' since those saves are keyed on the ticket id.
                    Id = dbs.KayitDurumu.Id
                    CariNotuKaydet()
                    BelgeNotuGuncelle()
                    Return True
                Else

                    ' Id is reset to zero on a failed save, so the next attempt starts a new
                    ' header instead of updating a row that was never written.
                    Id = 0
                    Using mm As New BilgilendirFrm
                        mm.baslikLabel.Text = nerden
                        mm.EkAcikalama = "FIS_KAYDET"
                        mm.metinLabel.Text = "save_error"
                        mm.ShowDialog()
                    End Using
                    Return False
                End If
            End Using

        Catch ex As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(nerden, ex)
            Return False
        Finally
            ' Finally also runs on every early Return above. The incoming package phone is
            ' therefore always cleared, and promotions are re-checked, whatever the outcome.
            PakettenGelenTelefon = String.Empty
            KontrolPromosyonVarmi()
        End Try
    End Function

    ''' <summary>
    ''' Mevcut Acik Masasnın Idsini Alır
    ''' Eğer sayı verilmişse kac kere sorgulayacağını belirtir
    ''' </summary>
    ''' <param name="nerden">Parametre okunmadığında hata olusursa hangi methottan yapıldığını gösterir</param>
    ''' <param name="kotrolSayisi">kac kere kontrol edileceği default 1 keredir</param>
    ''' <returns></returns>
    Private Function MasaIddenPosGeciciIdAl(ByVal nerden As String, Optional ByVal kotrolSayisi As Integer = 1) As Boolean
        ' Each try asks the database for the open ticket id of the current table and writes it
        ' straight into Id. A query error shows a message and returns False at once.
        Dim Hata As Boolean
        For index = 1 To kotrolSayisi
            Id = Sabitler.DblLocal.GetId("EXEC POS_MASA_ACIK_MASA_IDSINI_VER @MASA=" & _masa.GetId, Hata)
            If Hata Then
                Using msg As New BilgilendirFrm
                    msg.baslikLabel.Text = nerden
                    msg.EkAcikalama = "save_error"
                    msg.metinLabel.Text = "SORGU_CALISTIRILAMADI"
                    msg.ShowDialog()
                End Using
                Return False
            End If

            If Id > 0 Then Return True

            ' Between tries, pending UI messages are processed. If no try finds a ticket, the
            ' function still returns True with Id left at 0, which callers take as "no open
            ' ticket".
            Application.DoEvents()
        Next
        Return True
    End Function

    Private Function Kaydet(Optional ByVal kapandi As Integer = 0, Optional belgeBilgi As BelgeTipi = Nothing, Optional ByVal nerden As String = "",
                            Optional ByVal financialDocument As FinancialDocument = Nothing, Optional ByVal kapanisTarihi As DateTime = Nothing,
                            Optional ByVal masaBolunduRefNumberBosalt As Boolean = False) As Boolean

        ' Only a ticket with at least one product row is saved. An empty panel falls through to
        ' Return False.
        If urunlerPanel.Controls.Count > 0 Then
            Try
                If KontrolDatabaseBaglantisi() = False Then Return False
                'Guncel masamız

                Sabitler.MasaSonIslemGoren = _masa.GetId

                If Sabitler.IsRestorant Then
                    LogKaydetMasa(nerden)
                    ' In restaurant mode a new ticket first looks for an open ticket on the table,
                    ' and reloads the table content if one exists. An existing Id is re-checked
                    ' against POS_GECICI. If its row is gone, the table's current ticket is
                    ' fetched and reloaded only when its id differs from the one last loaded.
                    If Id = 0 Then
                        If _masa.GetId > 0 Then

                            If MasaIddenPosGeciciIdAl(nerden, 2) = False Then Return False
                            If Id <> 0 Then MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
                        End If
                    Else
                        Dim idSonYuklenen As Long = Id
                        If Sabitler.DblLocal.HasResult("SELECT ID FROM POS_GECICI WHERE ID=" + Id.ToString).Value = False Then
                            If _masa.GetId > 0 Then

                                If MasaIddenPosGeciciIdAl(nerden, 2) = False Then Return False
                                If Id <> 0 Then
                                    If idSonYuklenen <> Id Then
                                        MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
                                    End If
                                End If
                            End If
                        End If
                    End If


                    KisiSayisiniHesapla(False)
                    BelgeNotuGuncelle()
                End If

                ' When the document names a different customer, an e-invoice document switches the
                ' ticket's customer silently. Any other document type asks the cashier first.
                If IsNothing(belgeBilgi) = False AndAlso belgeBilgi.Cari <> 0 AndAlso belgeBilgi.Cari <> Carii.Id Then
                    If belgeBilgi.Tipi = CashRegister.Pelnovan507.BelgeTipi.Tip.E_FATURA OrElse Sabitler.SorSoru("GIRDIGINI_VERGI_NUMARASI_CARISI_FARKLI", belgeBilgi.MusteriAd, "", False, False, True, "EVET", "HAYIR", 0, False) Then
                        Carii.Id = belgeBilgi.Cari
                    End If
                End If

                ' Closing the ticket sets the package status to 5, which goes into
                ' POS_PAKET_DURUMU below.
                If kapandi = 1 Then
                    _posPaketDurumu = 5
                End If

                Dim POSGecici As Hashtable
                '***Başlık
                POSGecici = New Hashtable From {
                                                               {"ID", Id},
                                                               {"TABLO", "POS_GECICI"},
                                                               {"IS", "S"},
                                                               {"CARI", Carii.Id},
                                                               {"CARI_CLIENT_ID", Carii.ClientId},
                                                               {"CARI_ADRES", Carii.CariAdresId},
                                                               {"ADRES_CLIENT_ID", Carii.ClientAdresId},
                                                                {"PUAN_KART", Carii.Kartno},
                                                                {"MASA", _masa.GetId},
                                                                {"VADE", Carii.Vade},
                                                                {"VADE_SECENEKLERI", Carii.VadeSecenekleri},
                                                               {"MERKEZ_ID", MerkezId},
                                                                {"RED_SEBEBI", _redSebebi},
                                                               {"POS_PAKET_DURUMU", _posPaketDurumu}
                                                               }
                If IsNothing(belgeBilgi) = False Then
                    POSGecici.Add("FIS_TIPI", belgeBilgi.Tipi.ExEnumInt)
                    POSGecici.Add("SERI_NO", belgeBilgi.SeriNo)
                    ' The document number falls back to Rpi when FisNumarasi is empty. Optional
                    ' text fields are only added when non-empty, so empty values leave those
                    ' columns out of the row.
                    POSGecici.Add("BELGE_NUMARASI", If(belgeBilgi.FisNumarasi.ExEmpty, belgeBilgi.Rpi, belgeBilgi.FisNumarasi))
                    If belgeBilgi.VergiNumarasi.ExNotEmpty Then
                        POSGecici.Add("VERGI_NUMARASI", belgeBilgi.VergiNumarasi)
                    End If
                    If belgeBilgi.MusteriAd.ExNotEmpty Then
                        POSGecici.Add("MUSTERI_AD", belgeBilgi.MusteriAd)
                    End If
                    If belgeBilgi.Email.ExNotEmpty Then
                        POSGecici.Add("EMAIL", belgeBilgi.Email)
                    End If
                    If belgeBilgi.Adres.ExNotEmpty Then
                        POSGecici.Add("ADRES", belgeBilgi.Adres)
                    End If
                    If belgeBilgi.VergiDairesi.ExNotEmpty Then
                        POSGecici.Add("VERGI_DAIRESI", belgeBilgi.VergiDairesi)
                    End If
                    POSGecici.Add("ULKE", belgeBilgi.Ulke)
                    POSGecici.Add("PASAPORT_NO", belgeBilgi.PasaportNo)
                    POSGecici.Add("PASAPORT_TARIHI", belgeBilgi.PasaportTarihi)
                    POSGecici.Add("TELEFON", belgeBilgi.Telefon)
                    If belgeBilgi.YazarKasa = True Then
                        POSGecici.Add("ADISYON_GONDERILE_BILIR", 1)
                    End If

                    ' A financial document overrides the document number with its InvoiceNo.
                    ' Hashtable.Item also adds the two temporary e-invoice keys, which are not
                    ' otherwise present in this row.
                    If IsNothing(financialDocument) = False Then
                        POSGecici.Item("BELGE_NUMARASI") = financialDocument.InvoiceNo
                        POSGecici.Item("E_FATURA_GIDIS_KODU_GECICI") = financialDocument.DocumentNo
                        POSGecici.Item("E_FATURA_BELGE_NO_GEICICI") = financialDocument.InvoiceNo
                    End If
                Else
                    POSGecici.Add("FIS_TIPI", 0)
                    POSGecici.Add("SERI_NO", "")
                    POSGecici.Add("BELGE_NUMARASI", "")
                    POSGecici.Add("ULKE", 0)
                    POSGecici.Add("PASAPORT_NO", "")
                    POSGecici.Add("PASAPORT_TARIHI", Date.Now)
                    POSGecici.Add("TELEFON", "")
                End If


                ' KISI takes the guest-count button text when it is numeric, and 1 otherwise.
                If IsNumeric(KISI_SAYISI.Text) Then
                    POSGecici.Add("KISI", KISI_SAYISI.Text)
                Else
                    POSGecici.Add("KISI", 1)
                End If

                ' Outside restaurant mode, or when closing, the current user is always written as
                ' personnel. On an open restaurant ticket it is written only after a tracked
                ' change, or when the stored ticket has no personnel (GetFisPersoneli returns 0).
                ' Otherwise the column is omitted from the row.
                If Sabitler.IsRestorant = False OrElse kapandi = 1 Then
                    POSGecici.Add("PERSONEL", Sabitler.Kullanici)
                Else
                    If (IsNothing(_personelIcinDegisimKotrol) = False AndAlso _personelIcinDegisimKotrol.Degisti = True) OrElse GetFisPersoneli() = 0 Then
                        POSGecici.Add("PERSONEL", Sabitler.Kullanici)
                    End If
                End If

                POSGecici.Add("NOTU", GetBelgeNotu.Replace(vbNewLine, " "))
                POSGecici.Add("ISKONTO", Carii.Iskonto)
                POSGecici.Add("ODENEN_TUTAR", Toplamlar.GetTahsilatTotal)
                POSGecici.Add("IKRAM", Toplamlar.Ikram)
                POSGecici.Add("ZAYI", Toplamlar.Zayi)
                POSGecici.Add("CARI_INDIRIM_TOPLAMI", Toplamlar.CariIndirimTutari)

                Dim iskontoSatir As Decimal = Toplamlar.IskontoSatir
                POSGecici.Add("SATIR_ISKONTO_TOPLAMI", iskontoSatir)
                POSGecici.Add("TAHSILAT_INDIRIM_TOPLAMI", Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal)
                ' The stored total is the gross minus the customer discount and minus payment
                ' discounts and gift vouchers. For example, 100 - 10 - 5 gives 85.
                Dim tutar As Decimal = Toplamlar.Tutar - Toplamlar.CariIndirimTutari - Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                POSGecici.Add("TUTAR", tutar)
                POSGecici.Add("LOKASYON", Sabitler.Lokasyon)
                POSGecici.Add("KAPANDI", kapandi)
                POSGecici.Add("GECICI_ISKONTO", Carii.GeciciIskonto)

                If IsNothing(FactoryFatura.GetInstance.Gonderici) = False AndAlso Sabitler.EAdisyon Then
                    POSGecici.Add("ADISYON_STATUS", 0)
                End If

                If Carii.AidatAdi.ExNotEmpty Then
                    POSGecici.Add("AIDAT_CARI", Mid(Carii.AidatAdi, 1, 249))
                    POSGecici.Add("AIDAT_BORCU", Carii.AidatBorcu)
                End If

                ' KAPANIS_TARIHI is set only when closing. It uses the given closing time, or the
                ' current time when none was passed (the parameter equals Nothing).
                If kapandi = 1 Then
                    POSGecici.Add("KAPANIS_TARIHI", If(kapanisTarihi <> Nothing, kapanisTarihi, Date.Now))
                End If
                POSGecici.Add("MARKET_KASA_TERAZI_MARKALARI", 300)
                ' Expense slips force order type 8. Every other document keeps the screen's
                ' PosSiparisTipi.
                If IsNothing(belgeBilgi) = False AndAlso belgeBilgi.Tipi = CashRegister.Pelnovan507.BelgeTipi.Tip.GIDER_PUSULASI Then
                    POSGecici.Add("POS_SIPARIS_TIPI", 8)
                Else
                    POSGecici.Add("POS_SIPARIS_TIPI", PosSiparisTipi)

                End If
                POSGecici.Add("PC_ID", Sabitler.PcId)
                If masaBolunduRefNumberBosalt Then
                    POSGecici.Add("REFNUMBER_TEXT", "")
                    POSGecici.Add("REFNUMBER", 0)
                End If

                'HEDIYE CEKI PILOT UYGULAMASI
                If Sabitler.HediyeCekiUretimi AndAlso HediyeCekiVer(tutar).UretimLimiti > 0 Then
                    If Sabitler.HediyeCekiKullanildiysaUretme Then
                        If Toplamlar.HasHediyecekiTahsilati = False Then
                            HediyeCekiBilgileriniEkle(POSGecici, tutar)
                        End If
                    Else
                        HediyeCekiBilgileriniEkle(POSGecici, tutar)
                    End If


                Else
                    POSGecici.Add("HEDIYE_CEK_NO", "")
                    POSGecici.Add("HEDIYE_CEK_TUTARI", 0)
                End If


                Dim Tablo As ArrayList = New ArrayList From {POSGecici}

                ' The ticket-level discount is turned into a percentage of the pre-discount
                ' amount. With tutar 85, ticket discounts 15 and line discounts 0, ft is 15 * 100
                ' / 100 = 15. A zero denominator gives 0, and rows are only updated when ft is
                ' non-zero.
                Dim iskontoOran = Toplamlar.CariIndirimTutari + Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim ft As Decimal
                If (tutar + iskontoOran + iskontoSatir) <> 0 Then
                    ft = iskontoOran * 100 / (tutar + iskontoOran + iskontoSatir)
                Else
                    ft = 0
                End If

                Dim masaId = _masa.GetId
                For Each rs As Satir In urunlerPanel.Controls
                    '*** FiSIskonto Sorununun önlemek için menüden indirim yapınca ekranda görünecek bir yöntem; 
                    '*** AMA HESAPLAMA TAMAMEN FISDA YAPILACAK!
                    If ft <> 0 Then
                        rs.FisIskontoOran = ft
                    End If

                    '***MASALI SİSTEMDE UST_MASADAYSAK VE FARKLI BİR MASADAN ÜRÜN GELİRSE
                    'MUTFAK ÇIKTILARINDA İÇERİK BOL SEVİYESİNDE YAZDIRMAK İÇİN YENİ MASAYI SET EDİYORUZ
                    'YENİ MASANIN YAZAR KASA VE MUTFAK PRİNTER AYARI SINCE, YAZICININ DA DEĞİŞMİS OLABİLİR
                    If Sabitler.IsRestorant AndAlso masaId <> rs.Masa AndAlso kapandi = 0 AndAlso rs.Yazildi = False Then

                        Dim st As BolumYazicilari.Yazici = BolumYazicilari.GetInstance.GetYazici(rs.Stok, _masa.UstId)

                        rs.Yazici = st.Yazici1
                        rs.Yazici2 = st.Yazici2
                        rs.Yazici3 = st.Yazici3

                        rs.Masa = masaId
                        rs.SaveMasaAndYazici()

                    End If


                Next

                ' Tablo is handed to Toplamlar before saving, so anything it adds is stored in the
                ' same Save call as the header.
                Toplamlar.GetTahsilatIsSave(Tablo)

                Using db As New LocalDataLayer
                    ' These statements run with the save and use FOREGEN_KEY for the ticket id.
                    ' They drop the ticket from the waiting list and stamp the table on detail
                    ' rows that have none.
                    db.AddSql("DELETE FROM POS_BEKLEYENLER WHERE POS_GECICI=FOREGEN_KEY")
                    db.AddSql("UPDATE POS_GECICI_DETAY SET MASA =" & _masa.GetId & "  WHERE POS_GECICI=FOREGEN_KEY AND ISNULL(MASA,0)=0")
                    If kapandi = 1 Then
                        Dim adi = EfisBelgeNo.GetEBelgeFisNo(POSGecici, Toplamlar)
                        If adi.ExNotEmpty Then
                            db.AddSql(adi)
                        End If
                    End If


                    db.Save(Tablo, "FIS", Nothing)


                    ' On success Id takes the saved key. Payments are then refreshed against that
                    ' key, and merged tables are removed.
                    If db.KayitDurumu.Hatavarmi = False Then
                        '***MAGIC***
                        Id = db.KayitDurumu.Id
                        If IsNothing(FactoryFatura.GetInstance.Gonderici) = False AndAlso FactoryFatura.GetInstance.Gonderici.EFatura Then
                            FisiKapat.GetInstance.SaveFisToplamlar(Id)
                        End If
                        Toplamlar.SetTahsilatToDataRefres(Id)
                        KaydetBirlestirilenMasalariSil()
                        Return True
                    Else

                        ' The "0001OPEN" marker in the error means another user holds this table.
                        ' The user who opened it is shown, this ticket's MASA is cleared, and a
                        ' table is selected again. That table is the one still stored for the
                        ' ticket when it differs, and a blank one otherwise.
                        If InStr(db.KayitDurumu.HataMesaj.Mesaj, "0001OPEN") > 0 Then

                            Using msg As New BilgilendirFrm
                                Dim islemYapan As String = db.GetString("SELECT CARI.AD FROM POS_GECICI INNER JOIN CARI ON POS_GECICI.PERSONEL =CARI.ID WHERE KAPANDI =0 AND MASA=" & _masa.GetId)
                                Dim metin As String = String.Format(Sabitler.Dil.Cevir("SECTIGINIZ_MASAYA_BASKA_BIR_KULLANICI_ISLEM_YAPTI", False), _masa.ToString, islemYapan)
                                msg.metinLabel.Text = metin
                                msg.ShowDialog()
                                Dim bulunanMasa As Long = db.GetLong("SELECT MASA FROM POS_GECICI WHERE ID=" & Id)
                                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET MASA=0 WHERE Id=" & Id, True)
                                Dim m As New masaBtn
                                If bulunanMasa <> _masa.GetId Then
                                    m.SetId(bulunanMasa)
                                End If
                                MasayiSec(m)
                            End Using
                        End If
                        ' On any failed save, unsaved payments are discarded and the subtotal is
                        ' redrawn, so the screen does not show payments that were not stored.
                        Toplamlar.ClearKayitsizlar()
                        AltToplamAlGoster(False, False, 1, True)

                    End If
                End Using

            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
                Toplamlar.ClearKayitsizlar()
                AltToplamAlGoster(False, False, 1, True)
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End Try

        End If
        Return False
    End Function

    Private Function GetFisPersoneli() As Long
        ' Reads the personnel stored for the current Id. Kaydet treats 0 as "no personnel assigned
        ' yet".
        Return Sabitler.DblLocal.GetLong("SELECT PERSONEL  FROM POS_GECICI WHERE ID = " + Id.ToString)
    End Function

    Private Sub HediyeCekiBilgileriniEkle(ByVal posGecici As Hashtable, ByVal tutar As Decimal)

        ' The location name is read through the data layer with caching. A name that comes back
        ' empty falls back to the location number as text.
        Dim lokasyonAdi As String = Utility.DataLayer.GetInstance.GetValue(Of String)("SELECT AD FROM LOKASYON WHERE ID=" & Sabitler.Lokasyon, True, 2 * 60, "LOCAL")
        If lokasyonAdi.ExEmpty Then
            lokasyonAdi = Sabitler.Lokasyon.ToString
        End If

        ' The voucher number starts with the location name, spaces removed, cut to ten characters
        ' and right-padded with zeros to nine. For example, "Ana Depo" becomes "AnaDepo00". It
        ' then appends the ten characters of Id, zero-padded to 19 digits, from the tenth digit on.
        Dim ilkRakamlar As String = Mid(lokasyonAdi.Replace(" ", ""), 1, 10).PadRight(9, "0")
        Dim kalan As String = Mid(Id.ToString.PadLeft(19, "0"c), 10, 10)
        Dim sonucIdPieces As String = ilkRakamlar + kalan
        Dim kontrol = HediyeCekiVer(tutar)
        If kontrol.UretimLimiti > 0 Then

            Dim hediyeCekiMiktarHesaplayan As Decimal
            ' With multiples enabled, the voucher amount is the whole number of limits reached
            ' times the amount per limit. For example, total 250, limit 100 and amount 10 give 250
            ' \ 100 = 2, so 2 * 10 = 20. Otherwise the fixed amount is used once.
            If Sabitler.HediyeCekiUretimLimitiKatlariKullanilir Then
                hediyeCekiMiktarHesaplayan = Sabitler.CDec_(Sabitler.CInt_(Convert.ToInt64(tutar) \ Convert.ToInt64(kontrol.UretimLimiti), 0) * kontrol.UretilecekTutar, 0D)
            Else
                hediyeCekiMiktarHesaplayan = kontrol.UretilecekTutar
            End If


            posGecici.Add("HEDIYE_CEK_NO", sonucIdPieces)
            posGecici.Add("HEDIYE_CEK_TUTARI", hediyeCekiMiktarHesaplayan)
        End If
    End Sub

#End Region
End Class
