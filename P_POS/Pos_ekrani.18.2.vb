' Brings scale receipts into the open sale, polls a background count of unanswered calls, loads
' product autocomplete data, and saves the temporary receipt header. Bizerba reads a JSON file and
' turns each line into a 13-character barcode for BarkoddanAra. It records imported paths in
' _silinecekDosyalar so the same file cannot be imported twice. KaydetIlkSatir creates the header
' and obtains Id, and Kaydet later rewrites that header with customer, document, totals, gift
' voucher and payment data. Both save methods share Id, _masa, Carii and Toplamlar. In restaurant
' mode, both look up the table's open receipt before writing.
Imports System.ComponentModel
Imports System.IO
Imports DevExpress.XtraEditors
Imports CashRegister.Pelnovan507
Imports TaxManager
Imports Newtonsoft.Json
Imports Extensions
Imports Ortak


Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every successfully read file path is appended to _silinecekDosyalar, so importing the same
    ''' path again only shows a dialog. The lookup is an exact, case-sensitive list match. Once one
    ''' file has been imported, each further file needs the user's consent to merge into the current
    ''' receipt.
    ''' </summary>
    Private Sub Bizerba(ByVal dosya As String)

        ' On Error Resume Next lets a failing statement fall through to the next one, so an error
        ' inside the line loop does not stop later lines and the path is still recorded.
        On Error Resume Next

        If ExNotEmptyList(_silinecekDosyalar) AndAlso _silinecekDosyalar.Contains(dosya) Then

            Using frm = New BilgilendirFrm()
                frm.baslikLabel.Text = "B İ Z E R B A"
                frm.metinLabel.Text = Dil.Cevir("BU_FIS_ZATEN_EKRANA_ALINDI", False)
                frm.ShowDialog()
            End Using

            Exit Sub
        End If

        ' A missing file shows a message and is not recorded.
        If Not File.Exists(dosya) Then
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DOSYA_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        ' The question is asked only after at least one earlier import. Answering HAYIR leaves the
        ' file unrecorded, so it can be imported later.
        If ExNotEmptyList(_silinecekDosyalar) Then
            If Not SorSoru("FISLER_BIRLESTIRILSIN_MI", Dil.Cevir("DIKKAT", False), "", False, False, True, "EVET", "HAYIR", 0) Then
                Exit Sub
            End If
        End If


        ' Err is cleared first so the check below sees only errors from reading and deserializing
        ' this file.
        Err.Clear()
        Dim datalar As String = My.Computer.FileSystem.ReadAllText(dosya)

        Dim dto = JsonConvert.DeserializeObject(Of BizerbaDto)(datalar)
        ' An unreadable file or invalid JSON exits before the path is recorded.
        If Err.Number <> 0 Then
            Err.Clear()
            Exit Sub
        End If


        ' When deserialization yields Nothing, no lines are added but the path is still recorded
        ' below.
        If Not IsNothing(dto) Then

            For Each bizerbaSatiri As BizerbaLine In dto.Lines

                Dim weight As Integer = bizerbaSatiri.Weight


                ' Weighed lines use the first weighing flag as the barcode prefix. A line with
                ' zero weight is treated as a counted item: its Count goes into the quantity
                ' digits and the count flag is used.
                Dim bayrak As String = TeraziTartimBayragi(0).ToString.Trim


                If weight = 0 Then
                    weight = bizerbaSatiri.Count
                    bayrak = TeraziAdetBayragi.ToString.Trim
                End If


                ' The barcode is flag + PLU + quantity, each number left-padded to 5 digits. Mid
                ' keeps only the leftmost 5 characters, so longer values lose their trailing
                ' digits. With a two-character flag such as 27, PLU 123 and weight 1250, this
                ' gives "270012301250" before SetCheckDigitBarkod extends it to 13 characters.
                Dim barkod = bayrak &
                    Mid(bizerbaSatiri.PluNo.ToString, 1, 5).Trim.PadLeft(5, "0") &
                    Mid(Math.Abs(weight).ToString, 1, 5).Trim.PadLeft(5, "0")

                barkod = SetCheckDigitBarkod(barkod, 13)

                ' The barcode carries only the absolute value, so a negative weight or count is
                ' passed on through ADET. ADET is set to one and made negative just before
                ' BarkoddanAra reads the barcode.
                If weight < 0 Then
                    ADET.SetOne()
                    ADET.SetNegative()
                End If

                BarkoddanAra(barkod.Trim, False, 0D, 0D, False, True, "")
            Next

        End If

        ' A Nothing list means no file has been imported yet, which is also why the merge question
        ' is skipped for the first file.
        If IsNothing(_silinecekDosyalar) Then
            _silinecekDosyalar = New List(Of String)
        End If

        _silinecekDosyalar.Add(dosya)


        Err.Clear()

    End Sub


    ''' <summary>
    ''' Fires on each timer tick and whenever CariSecBtn's Enabled state changes. The worker is
    ''' started only when idle, so a tick during a running query is skipped rather than queued.
    ''' Without phone-order permission, the indicator is reset and the timer is switched off.
    ''' </summary>
    Private Sub SAYICI_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CariSecBtn.EnabledChanged, SAYICI.Tick
        If Yetki.TelefonSiparisiAlir Then
            If CEVAPSIZ.IsBusy = False AndAlso Yetki.PaketServis Then
                CEVAPSIZ.RunWorkerAsync(_cevapsizSayisi)
            End If
        Else
            PAKET_SERVIS_SEC.Text = String.Empty
            PAKET_SERVIS_SEC.BackColor = System.Drawing.Color.CornflowerBlue
            SAYICI.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and does only the database query. The count reaches the completed
    ''' handler through e.Result, and the argument passed to RunWorkerAsync is not read.
    ''' </summary>
    Private Sub Cevapsiz_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles CEVAPSIZ.DoWork
        Dim CevapsizSayisi As Integer = DblLocal.GetInt("EXEC POS_CEVAPSIZ_ARAMA_SAYISI")
        e.Result = CevapsizSayisi
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A positive count shows it in brackets on a green button, for example
    ''' 3 becomes "(3)". Zero restores the blank blue button.
    ''' </summary>
    Private Sub Cevapsiz_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CEVAPSIZ.RunWorkerCompleted
        _cevapsizSayisi = CInt(e.Result)
        If _cevapsizSayisi > 0 Then
            PAKET_SERVIS_SEC.Text = "(".ToString & _cevapsizSayisi.ToString & ")".ToString
            PAKET_SERVIS_SEC.BackColor = System.Drawing.Color.MediumSeaGreen
        Else
            PAKET_SERVIS_SEC.Text = String.Empty
            PAKET_SERVIS_SEC.BackColor = System.Drawing.Color.CornflowerBlue
        End If
    End Sub

    ''' <summary>
    ''' Fills StokHastable and StokAutocomplateCollection on the worker thread. An exception is
    ''' logged and leaves e.Result as Nothing.
    ''' </summary>
    Private Sub WB_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles WB.DoWork


        If Not Yetki.UrunArama OrElse PosAutocomplateYok OrElse WB.CancellationPending Then Exit Sub
        Try
            Using ld As New LocalDataLayer
                ld.AutoCompleteStringCollectionStokBarkod(StokHastable, StokAutocomplateCollection, "STOK")
            End Using
        Catch ex As Exception
            GetLog(GetType(MasalarFrm).ToString).WriteError(ex)
            e.Result = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The completed event fires even when DoWork returned early, so the same permission and flag
    ''' test is repeated before the collection is bound to Aranan on the UI thread.
    ''' </summary>
    Private Sub WB_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles WB.RunWorkerCompleted
        If Not Yetki.UrunArama OrElse PosAutocomplateYok Then Exit Sub
        AutoCompleteStringCollection_txte_bagla(Aranan, StokAutocomplateCollection)
    End Sub

    ''' <summary>
    ''' Layout stays suspended for the whole drag-resize and is resumed in OnResizeEnd, so child
    ''' controls are laid out once at the end instead of at every step.
    ''' </summary>
    Protected Overrides Sub OnResizeBegin(e As EventArgs)
        SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub

    ''' <summary>
    ''' Ensures a header row exists and sets Id from the save result, returning True on success.
    ''' Whatever path it takes, the Finally block clears PakettenGelenTelefon and runs
    ''' KontrolPromosyonVarmi, including the early returns.
    ''' </summary>
    Private Function KaydetIlkSatir(ByVal nerden As String) As Boolean

        Try
            If Not KontrolDatabaseBaglantisi() Then Return False

            If IsRestorant Then

                ' With no receipt yet and KontrolMasaAcikVeBos true, a new masaBtn is passed to
                ' MasayiSec and nothing is saved. If the table has an id instead, its open receipt
                ' is looked up, and when one exists Bul(0) loads it before the hash captures Id.
                If Id = 0 AndAlso KontrolMasaAcikVeBos(_masa.GetId, _masa.ToString) Then
                    MasayiSec(New masaBtn)
                    Return False
                ElseIf _masa.GetId > 0 Then

                    If Not MasaIddenPosGeciciIdAl(nerden, 2) Then Return False
                    If Id > 0 Then
                        Bul(0)
                    End If

                End If

            End If

            Dim hash As New Hashtable

            hash.Add("ID", Id)
            hash.Add("LOKASYON", Lokasyon)
            hash.Add("CARI", Carii.Id)
            hash.Add("CARI_CLIENT_ID", Carii.ClientId)
            hash.Add("CARI_ADRES", Carii.CariAdresId)
            hash.Add("ADRES_CLIENT_ID", Carii.ClientAdresId)
            hash.Add("MASA", _masa.GetId())
            hash.Add("PAKET_TELEFON", Carii.PakettenGelenTelefon)
            ' A fresh GUID is generated on every call and stored as the temporary e-invoice code.
            hash.Add("E_FATURA_GIDIS_KODU_GECICI", Guid.NewGuid.ToString())

            ' Personnel, a millisecond text timestamp, PC and document-type flag are added only
            ' while the line panel is empty, so the values written for the first line are not
            ' replaced later.
            If urunlerPanel.Controls.Count = 0 Then
                hash.Add("PERSONEL", Kullanici)
                hash.Add("TARIH", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                hash.Add("PC_ID", PcId)
                hash.Add("GECICI_GIDER_PUSULASIMI", _geciciBelgeTipiGiderPusulasimi)
            End If

            ' The status is always 1 here. Kaydet writes the form's _posPaketDurumu instead.
            hash.Add("POS_PAKET_DURUMU", 1)

            hash.Add("TABLO", "POS_GECICI")
            hash.Add("IS", "S")

            Dim al As New ArrayList
            al.Add(hash)

            Using ld As New LocalDataLayer
                ' The procedure is registered under the FOREGEN_KEY token before Save. Whether the
                ' daily numbering procedure is used depends on GunNoGunlukVerilir.
                ld.AddProcedure(New Hashtable From {{"ID", "FOREGEN_KEY"},
                                                       {"PROCEDURE", If(GunNoGunlukVerilir, "POS_GUN_NO_VER_GUN", "POS_GUN_NO_VER")},
                                                       {"PC_ID", PcId},
                                                       {"LOKASYON", Lokasyon}
                                                       })

                ld.Save(al, "FIS_ILK_URUN", Nothing)

                ' On success the new Id must be set before the notes are saved. On failure Id is
                ' reset to 0 and the dialog shows the caller tag passed in nerden.
                If Not ld.KayitDurumu.Hatavarmi() Then
                    Id = ld.KayitDurumu.Id
                    CariNotuKaydet()
                    BelgeNotuGuncelle()
                    Return True
                End If

                Id = 0
                Using frm = New BilgilendirFrm
                    frm.baslikLabel.Text = nerden
                    frm.EkAcikalama = "FIS_KAYDET"
                    frm.metinLabel.Text = "save_error".ToString
                    frm.ShowDialog()
                End Using
                Return False

            End Using
        Catch ex As Exception
            ' An exception is logged with the caller tag and False is returned. Unlike the
            ' failed-save path, Id is left unchanged here.
            GetLog(Me.GetType.Name).WriteError(nerden, ex)
            Return False
        Finally

            PakettenGelenTelefon = String.Empty

            KontrolPromosyonVarmi()

        End Try

    End Function

    ''' <summary>
    ''' Tries up to kotrolSayisi times to read the table's open receipt id into Id, overwriting Id
    ''' even with 0. A query error shows a dialog and returns False. When no attempt finds a
    ''' receipt, True is returned with Id = 0; with kotrolSayisi 2 and two zero results, the caller
    ''' continues with a new receipt. DoEvents keeps the UI responsive between attempts.
    ''' </summary>
    Private Function MasaIddenPosGeciciIdAl(ByVal nerden As String, Optional kotrolSayisi As Integer = 1) As Boolean

        For deneme As Integer = 1 To kotrolSayisi


            Dim err As Boolean
            ' The local err flag shadows VB's Err object inside this method.
            Id = Sabitler.DblLocal.GetId("EXEC POS_MASA_ACIK_MASA_IDSINI_VER @MASA=" & _masa.GetId(), err)

            If err Then
                Using frm = New BilgilendirFrm
                    frm.baslikLabel.Text = nerden
                    frm.EkAcikalama = "save_error"
                    frm.metinLabel.Text = "SORGU_CALISTIRILAMADI".ToString
                    frm.ShowDialog()
                End Using
                Return False
            End If

            If Id > 0 Then
                Return True
            End If
            Application.DoEvents()
        Next
        Return True
    End Function

    ''' <summary>
    ''' Writes nothing and returns False when the panel has no lines. Otherwise one LocalDataLayer
    ''' batch saves the header hash, payments and extra SQL. kapandi = 1 closes the receipt: it sets
    ''' status 5, the closing date and the e-receipt SQL.
    ''' </summary>
    Private Function Kaydet(Optional ByVal kapandi As Integer = 0, Optional ByVal belgeBilgi As BelgeTipi = Nothing, Optional ByVal nerden As String = "", Optional financialDocument As FinancialDocument = Nothing) As Boolean

        If urunlerPanel.Controls.Count > 0 Then

            Try
                If Not KontrolDatabaseBaglantisi() Then
                    Return False

                End If
                ' The table is recorded before any of the reassignment below.
                MasaSonIslemGoren = _masa.GetId

                If IsRestorant Then
                    LogKaydetMasa(nerden)

                    ' A new receipt adopts the table's existing open receipt, if any, and reloads
                    ' its content. A known Id is checked against POS_GECICI. If the row is gone
                    ' and a table is set, the table's receipt is fetched, and the content is
                    ' reloaded only when the id differs.
                    If Id = 0 Then
                        If _masa.GetId > 0 Then
                            If Not MasaIddenPosGeciciIdAl(nerden, 2) Then Return False

                            If Id <> 0 Then
                                MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
                            End If
                        End If

                    Else
                        Dim kayitiliId = Id


                        If Not DblLocal.HasResult("SELECT ID FROM POS_GECICI WHERE ID=" & Id).Value AndAlso _masa.GetId > 0 Then
                            If Not MasaIddenPosGeciciIdAl(nerden, 2) Then Return False
                            If Id <> 0 AndAlso kayitiliId <> Id Then
                                MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
                            End If
                        End If

                    End If

                    KisiSayisiniHesapla(False)
                    BelgeNotuGuncelle()
                End If


                ' A document naming a different customer switches Carii.Id automatically for
                ' e-invoices and only after confirmation otherwise. Cari 0 leaves the customer
                ' unchanged.
                If Not IsNothing(belgeBilgi) AndAlso belgeBilgi.Cari <> 0 AndAlso belgeBilgi.Cari <> Carii.Id Then

                    If belgeBilgi.Tipi = BelgeTipi.Tip.E_FATURA OrElse
                     SorSoru("GIRDIGINI_VERGI_NUMARASI_CARISI_FARKLI", belgeBilgi.MusteriAd, "", False, False, True, "EVET", "HAYIR", 0) Then
                        Carii.Id = belgeBilgi.Cari
                    End If

                End If

                ' Status 5 is stored in the form field, so later saves on this form also write 5.
                If kapandi = 1 Then
                    _posPaketDurumu = 5
                End If

                Dim hash As New Hashtable() _
                                        From {{"ID", Id},
                                                {"TABLO", "POS_GECICI"},
                                                {"IS", "S"},
                                                {"CARI", Carii.Id},
                                                {"CARI_CLIENT_ID", Carii.ClientId},
                                                {"CARI_ADRES", Carii.CariAdresId},
                                                {"ADRES_CLIENT_ID", Carii.ClientAdresId},
                                                {"PUAN_KART", Carii.Kartno},
                                                {"MASA", _masa.GetId()},
                                                {"VADE", Carii.Vade},
                                                {"VADE_SECENEKLERI", Carii.VadeSecenekleri},
                                                {"MERKEZ_ID", MerkezId},
                                                {"RED_SEBEBI", _redSebebi},
                                                {"POS_PAKET_DURUMU", _posPaketDurumu}
                                             }

                If Not IsNothing(belgeBilgi) Then

                    hash.Add("FIS_TIPI", ExEnumInt(belgeBilgi.Tipi))
                    hash.Add("SERI_NO", belgeBilgi.SeriNo)

                    ' An empty FisNumarasi falls back to Rpi. A supplied financialDocument then
                    ' overwrites this value with its InvoiceNo.
                    hash.Add("BELGE_NUMARASI", If(ExEmpty(belgeBilgi.FisNumarasi), belgeBilgi.Rpi, belgeBilgi.FisNumarasi))

                    If ExNotEmpty(belgeBilgi.VergiNumarasi) Then
                        hash.Add("VERGI_NUMARASI", belgeBilgi.VergiNumarasi)
                    End If

                    If ExNotEmpty(belgeBilgi.MusteriAd) Then
                        hash.Add("MUSTERI_AD", belgeBilgi.MusteriAd)
                    End If

                    If ExNotEmpty(belgeBilgi.Email) Then
                        hash.Add("EMAIL", belgeBilgi.Email)
                    End If

                    If ExNotEmpty(belgeBilgi.Adres) Then
                        hash.Add("ADRES", belgeBilgi.Adres)
                    End If

                    If ExNotEmpty(belgeBilgi.VergiDairesi) Then
                        hash.Add("VERGI_DAIRESI", belgeBilgi.VergiDairesi)
                    End If

                    hash.Add("ULKE", belgeBilgi.Ulke)
                    hash.Add("PASAPORT_NO", belgeBilgi.PasaportNo)
                    hash.Add("PASAPORT_TARIHI", belgeBilgi.PasaportTarihi)
                    hash.Add("TELEFON", belgeBilgi.Telefon)

                    If belgeBilgi.YazarKasa Then hash.Add("ADISYON_GONDERILE_BILIR", 1)

                    ' financialDocument is read only when belgeBilgi is present.
                    If Not IsNothing(financialDocument) Then
                        hash("BELGE_NUMARASI") = financialDocument.InvoiceNo

                        hash("E_FATURA_GIDIS_KODU_GECICI") = financialDocument.DocumentNo
                        hash("E_FATURA_BELGE_NO_GEICICI") = financialDocument.InvoiceNo

                    End If

                Else

                    ' Without a document, fixed defaults are written, with the current time as the
                    ' passport date.
                    hash.Add("FIS_TIPI", 0)
                    hash.Add("SERI_NO", "")

                    hash.Add("BELGE_NUMARASI", "")
                    hash.Add("ULKE", 0)
                    hash.Add("PASAPORT_NO", "")
                    hash.Add("PASAPORT_TARIHI", Date.Now)
                    hash.Add("TELEFON", "")

                End If


                ' Non-numeric or empty text stores 1 people.
                If IsNumeric(KISI_SAYISI.Text) Then
                    hash.Add("KISI", KISI_SAYISI.Text)
                Else
                    hash.Add("KISI", 1)
                End If

                ' Retail saves and closing saves always stamp the current user. In an open
                ' restaurant save, AndAlso binds tighter than OrElse, so the user is stamped when
                ' the change tracker reports a change or the stored personnel is 0. Otherwise
                ' PERSONEL is left out of the hash, and GetFisPersoneli runs only when the tracker
                ' test is false.
                If Not IsRestorant OrElse kapandi = 1 Then
                    hash.Add("PERSONEL", Kullanici)
                ElseIf Not IsNothing(_personelIcinDegisimKotrol) AndAlso _personelIcinDegisimKotrol.Degisti OrElse GetFisPersoneli() = 0 Then
                    hash.Add("PERSONEL", Kullanici)
                End If


                hash.Add("NOTU", GetBelgeNotu.Replace(vbNewLine, " "))
                hash.Add("ISKONTO", Carii.Iskonto)
                hash.Add("ODENEN_TUTAR", Toplamlar.GetTahsilatTotal)
                hash.Add("IKRAM", Toplamlar.Ikram)
                hash.Add("ZAYI", Toplamlar.Zayi)
                hash.Add("CARI_INDIRIM_TOPLAMI", Toplamlar.CariIndirimTutari)
                Dim satirIndirimToplami As Decimal
                satirIndirimToplami = Toplamlar.IskontoSatir
                hash.Add("SATIR_ISKONTO_TOPLAMI", satirIndirimToplami)

                hash.Add("TAHSILAT_INDIRIM_TOPLAMI", Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal)

                ' The net total subtracts the customer discount and the payment discounts and gift
                ' vouchers. For example, Tutar 100, customer discount 10 and payment discounts 5
                ' give 85.
                Dim netToplam As Decimal
                netToplam = Toplamlar.Tutar - Toplamlar.CariIndirimTutari - Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal

                hash.Add("TUTAR", netToplam)
                hash.Add("LOKASYON", Lokasyon)

                hash.Add("KAPANDI", kapandi)
                hash.Add("GECICI_ISKONTO", Carii.GeciciIskonto)

                If Not IsNothing(FactoryFatura.GetInstance.Gonderici) AndAlso EAdisyon Then
                    hash.Add("ADISYON_STATUS", 0)
                End If

                If ExNotEmpty(Carii.AidatAdi) Then
                    ' The dues name is cut to its first 249 characters.
                    hash.Add("AIDAT_CARI", Mid(Carii.AidatAdi, 1, 249))
                    hash.Add("AIDAT_BORCU", Carii.AidatBorcu)
                End If

                If kapandi = 1 Then

                    hash.Add("KAPANIS_TARIHI", Date.Now)
                    ' On close, the hash already holds the closing date when it and belgeBilgi are
                    ' passed to SecMarketManage.
                    SecMarketManage.GetInstance.Json(belgeBilgi, hash)

                End If

                hash.Add("MARKET_KASA_TERAZI_MARKALARI", 300)
                ' A GIDER_PUSULASI document overrides PosSiparisTipi with 8.
                If Not IsNothing(belgeBilgi) AndAlso belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
                    hash.Add("POS_SIPARIS_TIPI", 8)
                Else
                    hash.Add("POS_SIPARIS_TIPI", PosSiparisTipi)
                End If

                hash.Add("PC_ID", PcId)

                ' A voucher is generated only when the configured limit is positive. When
                ' HediyeCekiKullanildiysaUretme is set, no voucher is generated if a gift voucher
                ' was used as payment. Otherwise empty voucher values are written.
                If HediyeCekiUretimi AndAlso HediyeCekiVer(netToplam).UretimLimiti > 0 Then

                    If HediyeCekiKullanildiysaUretme Then

                        If Not Toplamlar.HasHediyecekiTahsilati Then
                            HediyeCekiBilgileriniEkle(hash, netToplam)
                        End If
                    Else
                        HediyeCekiBilgileriniEkle(hash, netToplam)
                    End If

                Else
                    hash.Add("HEDIYE_CEK_NO", "")
                    hash.Add("HEDIYE_CEK_TUTARI", 0)
                End If

                Dim al As New ArrayList
                al.Add(hash)

                ' ciro is the receipt-level discount. The ratio compares it with the gross before
                ' all discounts. Net 85, ciro 15 and line discounts 0 give 1500 / 100 = 15. With
                ' line discounts 10, the ratio becomes 1500 / 110 ≈ 13.64. A zero denominator
                ' yields 0.
                Dim ciro As Decimal = Toplamlar.CariIndirimTutari + Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal


                Dim fisIskontoOran As Decimal
                If netToplam + ciro + satirIndirimToplami <> 0 Then
                    fisIskontoOran = (ciro * 100) / (netToplam + ciro + satirIndirimToplami)
                Else
                    fisIskontoOran = 0
                End If

                Dim suankiMasa = _masa.GetId

                For Each satir As Satir In urunlerPanel.Controls

                    'satirlari yazdirirken bolum ve yazici tekrardan cekildigi icin satir indirimleri toplaminin yazdirmada alinmasi icin bulunan deger set ediliyor

                    If fisIskontoOran <> 0 Then
                        ' A zero ratio leaves each line's existing value untouched.
                        satir.FisIskontoOran = fisIskontoOran
                    End If

                    ' In an open restaurant save, unprinted lines still tagged with another table
                    ' are moved to the current table. Their three printers are re-resolved for the
                    ' stock and the table's UstId. Lines already printed keep their table.
                    If IsRestorant AndAlso Not suankiMasa = satir.Masa AndAlso kapandi = 0 AndAlso satir.Yazildi = False Then
                        Dim yazici = BolumYazicilari.GetInstance.GetYazici(satir.Stok, _masa.UstId)
                        satir.Yazici = yazici.Bhc
                        satir.Yazici2 = yazici.Yazici2
                        satir.Yazici3 = yazici.Yazici3

                        satir.Masa = suankiMasa
                        satir.SaveMasaAndYazici()
                    End If


                Next

                ' Payment rows are added to the same list, so they are saved in the same batch as
                ' the header.
                Toplamlar.GetTahsilatIsSave(al)

                Using ld As New LocalDataLayer
                    ' These statements use the FOREGEN_KEY token, as the first-line procedure
                    ' does. Waiting entries are deleted, and detail rows without a table are
                    ' stamped with the current table.
                    ld.AddSql("DELETE FROM POS_BEKLEYENLER WHERE POS_GECICI=FOREGEN_KEY")

                    ld.AddSql("UPDATE POS_GECICI_DETAY SET MASA =" & _masa.GetId & "  WHERE POS_GECICI=FOREGEN_KEY AND ISNULL(MASA,0)=0")

                    If kapandi = 1 Then
                        Dim efisKayidi As String = EfisBelgeNo.GetEBelgeFisNo(hash, Toplamlar)
                        If ExNotEmpty(efisKayidi) Then
                            ld.AddSql(efisKayidi)
                        End If
                    End If

                    ld.Save(al, "FIS", Nothing)

                    ' On success, Id is refreshed before the e-invoice totals, payment refresh and
                    ' merged-table cleanup, all of which receive or use it.
                    If Not ld.KayitDurumu.Hatavarmi() Then
                        Id = ld.KayitDurumu.Id

                        If Not IsNothing(FactoryFatura.GetInstance.Gonderici) AndAlso FactoryFatura.GetInstance.Gonderici.EFatura Then
                            FisiKapat.GetInstance.SaveFisToplamlar(Id)
                        End If

                        Toplamlar.SetTahsilatToDataRefres(Id)
                        KaydetBirlestirilenMasalariSil()
                        Return True
                    Else

                        ' A save error containing "0001OPEN" is handled as a table conflict. The
                        ' user is shown who holds the table's open receipt. This receipt's table
                        ' is then read and reset to 0, and MasayiSec reselects either that stored
                        ' table or a blank masaBtn when it equals the current table.
                        If InStr(ld.KayitDurumu.HataMesaj.Mesaj, "0001OPEN") > 0 Then


                            Using frm = New BilgilendirFrm

                                Dim personel As String = ld.GetString("SELECT CARI.AD FROM POS_GECICI INNER JOIN CARI ON POS_GECICI.PERSONEL =CARI.ID" &
                                                                      " WHERE KAPANDI =0 AND MASA=" & _masa.GetId())

                                Dim metin As String = String.Format(Dil.Cevir("SECTIGINIZ_MASAYA_BASKA_BIR_KULLANICI_ISLEM_YAPTI", False), _masa.ToString, personel)

                                frm.metinLabel.Text = metin
                                frm.ShowDialog()

                                Dim yeniMasa = ld.GetLong("SELECT MASA FROM POS_GECICI WHERE ID=" & Id)

                                DblLocal.SaveRow("UPDATE POS_GECICI SET MASA=0 WHERE Id=" & Id, True)

                                Dim m = New masaBtn

                                If yeniMasa <> _masa.GetId Then
                                    m.SetId(yeniMasa)
                                End If

                                MasayiSec(m)

                            End Using

                        End If

                        ' Every failed save runs these two calls, whether or not it was a
                        ' conflict. The exception path does the same, and the method then returns
                        ' False.
                        Toplamlar.ClearKayitsizlar()
                        AltToplamAlGoster(False, False, 1, True)

                    End If

                End Using

            Catch ex As Exception
                GetLog(Me.GetType.Name).WriteError(ex)
                Toplamlar.ClearKayitsizlar()
                AltToplamAlGoster(False, False, 1, True)
                Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End Try
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads the PERSONEL stored for the current Id. Kaydet calls it only when the change tracker
    ''' has not already decided.
    ''' </summary>
    Private Function GetFisPersoneli() As Int64
        Return DblLocal.GetLong("SELECT PERSONEL  FROM POS_GECICI WHERE ID = " & Id)
    End Function

    ''' <summary>
    ''' Adds the voucher number and amount only when the limit is positive, so Kaydet's own limit
    ''' check always gets both keys. With multiples enabled, the amount is whole multiples of the
    ''' limit times UretilecekTutar, using CLng, which rounds halves to even. For example, 250.6
    ''' becomes 251, divided by a limit of 100 gives 2, and times 20 gives 40. Otherwise the fixed
    ''' UretilecekTutar is used.
    ''' </summary>
    Private Sub HediyeCekiBilgileriniEkle(posGecici As Hashtable, tutar As Decimal)
        Dim lokasyonAdi As String = Utility.DataLayer.GetInstance.GetValue(Of String)("SELECT AD FROM LOKASYON WHERE ID=" & Lokasyon, True, 120, "LOCAL")
        ' An empty location name falls back to the location number as text.
        If ExEmpty(lokasyonAdi) Then lokasyonAdi = Lokasyon.ToString

        ' Spaces are removed, the first 10 characters kept, and the result padded with '0' to 9
        ' characters. Characters 10-19 of Id, zero-padded to 19 digits, follow. For "Main Hall"
        ' and Id 42 this is "MainHall00000000042"; for Id 12345678901 it is "MainHall02345678901".
        Dim hediyeBelgeNo As String = Mid((lokasyonAdi.Replace(" ", "")), 1, 10).PadRight(9, "0"c) & Mid((Id.ToString.PadLeft(19, "0"c)), 10, 10)

        Dim HediyeCekiMiktari As Decimal

        Dim hediyeCekiBilgi = HediyeCekiVer(tutar)

        If hediyeCekiBilgi.UretimLimiti > 0 Then
            If HediyeCekiUretimLimitiKatlariKullanilir Then
                HediyeCekiMiktari = CDec_(CInt_(CLng(tutar) \ CLng(hediyeCekiBilgi.UretimLimiti), 0) * hediyeCekiBilgi.UretilecekTutar, 0)
            Else
                HediyeCekiMiktari = hediyeCekiBilgi.UretilecekTutar
            End If

            posGecici.Add("HEDIYE_CEK_NO", hediyeBelgeNo)
            posGecici.Add("HEDIYE_CEK_TUTARI", HediyeCekiMiktari)
        End If
    End Sub

End Class
