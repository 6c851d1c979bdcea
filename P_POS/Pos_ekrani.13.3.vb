' Handles a point-of-sale form's background refreshes, such as the missed-call count and the stock
' search list, and turns the open receipt into database rows. KaydetIlkSatir creates the
' POS_GECICI header before the first product line. Kaydet later saves the full header, the product
' lines and payments through one DataLayer.Save call, and re-reads the table's open document first
' when the stored Id no longer matches. Kaydetiptal, KaydetPuan and the POS_ACIK helpers write
' cancellations, loyalty points and table locks. All of these read and change the form's shared
' Id, _masa, Carii and Toplamlar state, so the order of calls matters.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports System.IO
Imports P_POS.BelgeTipi
Imports System.Timers
Imports PcPosBanka.Classes
Imports Arcelik.Kasa.Beyaz
Imports System.Text
Imports P_POS.EFaturaOzelEntegrator
Imports P_POS.EFaturaOzelEntegrator.Entities
Imports Hugin.Common.Constants
Imports Hugin.POS.CompactPrinter.FP300
Imports Hugin.POS.CompactPrinter.FP300.Model
Imports Hugin.POS.CompactPrinter
Imports Newtonsoft.Json
Imports System.Net.Http

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 60 gün biten faturaları siler
    ''' </summary>
    Sub Rm60Dosyalar(gelen As String)
        ' The 5000-slot array is replaced by the array that GetFiles returns, so the loop covers
        ' exactly the files found.
        Dim FileArray(5000) As String
        FileArray = Directory.GetFiles(Sabitler.DigiDosyaYolu)
        For i = 0 To UBound(FileArray)
            Dim FileName() As String
            ' The whole path is split on "-". The key sits in the second piece, as in
            ' "...\x-0012345.csv", where "0012345" is cut to its last five characters, "12345".
            FileName = Split(FileArray(i).ToString, "-")
            If FileName.Length < 2 Then Continue For
            ' Characters 3 to 7 of gelen are the key to match. For example, "AB12345X" gives
            ' 12345. Text that can't be parsed becomes 0.
            Dim x As Integer = Sabitler.CInt_(Mid(gelen, 3, 5), 0)
            Dim y As Integer = Sabitler.CInt_(Microsoft.VisualBasic.Right(Replace(FileName(1), ".csv", "").Trim, 5), 0)
            If y = x Then
                ' Only the first matching file is removed, because the loop stops after it.
                Rm60(FileArray(i))
                Exit For
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Runs both on each timer tick and whenever CariSecBtn's Enabled state changes.
    ''' </summary>
    Private Sub SAYICI_Tick(sender As Object, e As EventArgs) Handles CariSecBtn.EnabledChanged, SAYICI.Tick
        If Sabitler.Yetki.TelefonSiparisiAlir Then
            ' The IsBusy check stops a second query from starting while one is still running,
            ' which would make RunWorkerAsync throw.
            If Not CEVAPSIZ.IsBusy Then
                ' If TelefonSiparisiAlir is set but PaketServis is not, nothing runs and the timer
                ' keeps ticking.
                If Sabitler.Yetki.PaketServis Then CEVAPSIZ.RunWorkerAsync(_cevapsizSayisi)
            End If
        Else
            ' A user without phone-order rights gets the button reset and the timer stopped, so no
            ' further ticks query the database.
            PAKET_SERVIS_SEC.Text = ""
            PAKET_SERVIS_SEC.BackColor = Color.CornflowerBlue
            SAYICI.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so it only queries the database and hands the count back through
    ''' e.Result without touching controls.
    ''' </summary>
    Private Sub Cevapsiz_DoWork(sender As Object, e As DoWorkEventArgs) Handles CEVAPSIZ.DoWork
        Dim sorguSonucu As Integer
        sorguSonucu = Sabitler.DblLocal.GetInt("EXEC POS_CEVAPSIZ_ARAMA_SAYISI")
        e.Result = sorguSonucu
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the UI thread, so the button can be updated here.
    ''' </summary>
    Private Sub Cevapsiz_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles CEVAPSIZ.RunWorkerCompleted
        ' On a failed query the button keeps its previous text and colour.
        If e.Error IsNot Nothing Then Exit Sub
        _cevapsizSayisi = DirectCast(e.Result, Integer)
        If _cevapsizSayisi > 0 Then
            ' A count of 3 shows "(3)" on a green button; zero or less clears the text and
            ' restores the default blue.
            PAKET_SERVIS_SEC.Text = "(".ToString + _cevapsizSayisi.ToString + ")".ToString
            PAKET_SERVIS_SEC.BackColor = Color.MediumSeaGreen
        Else
            PAKET_SERVIS_SEC.Text = ""
            PAKET_SERVIS_SEC.BackColor = Color.CornflowerBlue
        End If
    End Sub

    ''' <summary>
    ''' Fills the stock autocomplete collection off the UI thread, for users with product-search
    ''' rights only.
    ''' </summary>
    Private Sub WB_DoWork(sender As Object, e As DoWorkEventArgs) Handles WB.DoWork
        If Sabitler.Yetki.UrunArama Then
            Using tmp As New DataLayer
                tmp.AutoCompleteStringCollection(Sabitler.StokHastable, Sabitler.StokAutocomplateCollection, "STOK")
            End Using
        End If
    End Sub

    Private Sub WB_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WB.RunWorkerCompleted
        ' Binding happens only after the background fill has completed, so the text box never gets
        ' a half-built collection.
        If Sabitler.Yetki.UrunArama Then Sabitler.AutoCompleteStringCollection_txte_bagla(Aranan, Sabitler.StokAutocomplateCollection)
    End Sub

    Protected Overrides Sub OnResizeBegin(ByVal e As EventArgs)
        ' Layout is suspended for the whole drag-resize. OnResizeEnd resumes it and runs the
        ' pending layout once.
        Me.SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As EventArgs)
        Me.ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub

#Region " Kaydetler "
    ''' <summary>
    ''' Creates or reattaches the POS_GECICI header before the first product line is added. It
    ''' returns True only when Id holds a saved record.
    ''' </summary>
    Private Function KaydetIlkSatir(nerden As String) As Boolean
        Try
            If Not KontrolDatabaseBaglantisi() Then Return False
            If Sabitler.RestorantMi Then
                ' A new receipt on a table that is already open but empty switches to a blank
                ' table selection instead of saving.
                If Id = 0 AndAlso Sabitler.KontrolMasaAcikVeBos(_masa.GetId, _masa.ToString) Then
                    MasayiSec(New masaBtn)
                    Return False
                ElseIf _masa.GetId > 0 Then
                    ' Up to two lookups fetch the document already open on this table. If one is
                    ' found, Bul(0) loads it before the header is written.
                    If Not MasaIddenPosGeciciIdAl(nerden, 2) Then Return False
                    If Id > 0 Then Bul(0)
                End If
            End If

            Dim kayitEdilecekDegerler As New Hashtable From _
                {{"ID", Id},
                 {"LOKASYON", Sabitler.Lokasyon},
                 {"CARI", Carii.Id},
                 {"MASA", _masa.GetId},
                 {"CARI_ADRES", Carii.CariAdres}}
            ' Personnel, timestamp, PC and expense-voucher flag are sent only while no product
            ' lines exist, so a later call doesn't overwrite the creation values.
            If urunlerPanel.Controls.Count = 0 Then
                kayitEdilecekDegerler.Add("PERSONEL", Sabitler.Kullanici)
                kayitEdilecekDegerler.Add("TARIH", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                kayitEdilecekDegerler.Add("PC_ID", Sabitler.PcId)
                kayitEdilecekDegerler.Add("GECICI_GIDER_PUSULASIMI", _geciciBelgeTipiGiderPusulasimi)
            End If
            kayitEdilecekDegerler.Add("POS_PAKET_DURUMU", 1)
            kayitEdilecekDegerler.Add("TABLO", "POS_GECICI")
            kayitEdilecekDegerler.Add("IS", "S")
            Dim LstKayitEdilecekDegerler As New ArrayList
            LstKayitEdilecekDegerler.Add(kayitEdilecekDegerler)

            Using Dl As New DataLayer
                ' The day-number procedure is queued on the same DataLayer before Save, so it runs
                ' as part of this save call.
                Dl.AddProcedure(New Hashtable From _
                                {{"ID", "FOREGEN_KEY"},
                                 {"PROCEDURE", "POS_GUN_NO_VER"},
                                 {"PC_ID", Sabitler.PcId}})
                Dl.Save(LstKayitEdilecekDegerler, "FIS_ILK_URUN")
                If Not Dl.KayitDurumu.Hatavarmi Then
                    Id = Dl.KayitDurumu.Id
                    Return True
                End If
                ' A failed save resets Id to 0, so the next call starts a fresh header instead of
                ' pointing at a record that may not exist.
                Id = 0

                Using tmpBilgilendirFrm As New BilgilendirFrm
                    tmpBilgilendirFrm.BASLIK_X.Text = nerden
                    tmpBilgilendirFrm.EkAcikalama = "FIS_KAYDET"
                    tmpBilgilendirFrm.METIN.Text = "save_error".ToString
                    tmpBilgilendirFrm.ShowDialog()
                End Using

                Return False
            End Using
        Finally
            ' Runs on every exit, including the early False returns and exceptions, so the
            ' promotion check always follows.
            KontrolPromosyonVarmi()
        End Try
    End Function

    ''' <summary>
    ''' Reads the open document Id for the current table into the shared Id field, retrying up to
    ''' kotrolSayisi times.
    ''' </summary>
    Private Function MasaIddenPosGeciciIdAl(nerden As String, Optional kotrolSayisi As Integer = 1) As Boolean
        Dim hata As Boolean
        For i = 1 To kotrolSayisi
            ' Id is overwritten on every attempt, so after the loop it holds the last value the
            ' query returned.
            Id = Sabitler.DblLocal.GetId("EXEC POS_MASA_ACIK_MASA_IDSINI_VER @MASA=" & _masa.GetId, hata)
            If hata Then
                Using bilgilendirFrm As New BilgilendirFrm()
                    bilgilendirFrm.BASLIK_X.Text = nerden
                    bilgilendirFrm.EkAcikalama = "save_error"
                    bilgilendirFrm.METIN.Text = "SORGU_CALISTIRILAMADI".ToString
                    bilgilendirFrm.ShowDialog()
                End Using
                Return False
            End If
            If Id > 0 Then
                Return True
            End If
            ' Lets the UI process pending messages between attempts.
            Application.DoEvents()
        Next
        ' Reaching here means no attempt found an Id, yet it still returns True. Callers therefore
        ' check Id > 0 or Id <> 0 themselves.
        Return True
    End Function

    Private Function Kaydet(Optional kapandi As Integer = False, Optional belgeBilgi As BelgeTipi = Nothing, Optional nerden As String = "") As Boolean
        ' With no product lines nothing is saved, and the call still counts as successful.
        If urunlerPanel.Controls.Count <= 0 Then Return True
        Try
            If Not KontrolDatabaseBaglantisi() Then Return False
            Sabitler.MasaSonIslemGoren = _masa.GetId

            If Sabitler.RestorantMi Then
                LogKaydetMasa(nerden)
                ' For a new receipt on a selected table, an open document found on that table
                ' takes over Id and its contents are reloaded.
                If Id = 0 Then
                    If _masa.GetId > 0 Then
                        If Not MasaIddenPosGeciciIdAl(nerden, 2) Then Return False
                        If Id <> 0 Then Call MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()
                    End If
                Else
                    Dim eskiPosGeciciId = Id
                    ' When the remembered Id no longer exists in POS_GECICI, the table's current
                    ' document is looked up again. Contents are reloaded only if that gives a
                    ' different non-zero Id.
                    If Not Sabitler.DblLocal.IsFind("SELECT ID FROM POS_GECICI WHERE ID=" & CStr(Id)) Then
                        If _masa.GetId > 0 Then
                            If Not MasaIddenPosGeciciIdAl(nerden, 2) Then Return False
                            If Id <> 0 AndAlso eskiPosGeciciId <> Id Then Call MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()
                        End If
                    End If
                End If

                Call KisiSayisiniHesapla(False)
                Call BelgeNotuGuncelle()

            End If

            'belge bilgi bir kez dolar
            If Not IsNothing(belgeBilgi) AndAlso belgeBilgi.Cari <> 0 AndAlso belgeBilgi.Cari <> Carii.Id Then
                'bu kontrol eklendi müşteri adı girildi vkn sorgulandı ve cari alındı müşteri adı değiştirildi vkn sorgulanmadı
                If belgeBilgi.Tipi = Tip.EFatura Then
                    ' For an e-invoice the document's customer always replaces the current one.
                    ' Other document types switch customer only after the user confirms.
                    Carii.Id = belgeBilgi.Cari
                ElseIf Sabitler.SorSoru("GIRDIGINI_VERGI_NUMARASI_CARISI_FARKLI", belgeBilgi.MusteriAd) Then
                    Carii.Id = belgeBilgi.Cari
                End If
            End If

            Dim kayitEdilecekDegerler As New Hashtable From _
                {{"ID", Id},
                 {"TABLO", "POS_GECICI"},
                 {"IS", "S"},
                 {"CARI", Carii.Id},
                 {"PUAN_KART", Carii.Kartno},
                 {"MASA", _masa.GetId},
                 {"VADE", Carii.Vade},
                 {"VADE_SECENEKLERI", Carii.VadeSecenekleri},
                 {"CARI_ADRES", Carii.CariAdres},
                 {"YS_ORDER_ID", YemekSepetiOrder},
                 {"YS_DUKKAN_INDEX", YemekSepetiDukkan},
                 {"NORSATIA_PAKET", NorsatiaPaketId},
                 {"MERKEZ_ID", MerkezId},
                 {"RED_SEBEBI", _redSebebi},
                 {"POS_PAKET_DURUMU", _posPaketDurumu} _
                }
            If Not IsNothing(belgeBilgi) Then
                kayitEdilecekDegerler.Add("FIS_TIPI", Sabitler.CInt_(belgeBilgi.Tipi, 0))
                kayitEdilecekDegerler.Add("SERI_NO", belgeBilgi.SeriNo)
                kayitEdilecekDegerler.Add("BELGE_NUMARASI", belgeBilgi.FisNumarasi)
                kayitEdilecekDegerler.Add("VERGI_NUMARASI", belgeBilgi.VergiNumarasi)
                kayitEdilecekDegerler.Add("MUSTERI_AD", belgeBilgi.MusteriAd)
                kayitEdilecekDegerler.Add("EMAIL", belgeBilgi.Email)
                kayitEdilecekDegerler.Add("ADRES", belgeBilgi.Adres)
                kayitEdilecekDegerler.Add("VERGI_DAIRESI", belgeBilgi.VergiDairesi)
            Else
                kayitEdilecekDegerler.Add("FIS_TIPI", 0)
                kayitEdilecekDegerler.Add("SERI_NO", "")
                kayitEdilecekDegerler.Add("BELGE_NUMARASI", "")
                kayitEdilecekDegerler.Add("VERGI_NUMARASI", "")
                kayitEdilecekDegerler.Add("MUSTERI_AD", "")
                kayitEdilecekDegerler.Add("EMAIL", "")
                kayitEdilecekDegerler.Add("ADRES", "")
                kayitEdilecekDegerler.Add("VERGI_DAIRESI", "")
            End If

            If IsNumeric(KISI_SAYISI.Text) Then
                ' A non-numeric guest count is saved as 1.
                kayitEdilecekDegerler.Add("KISI", KISI_SAYISI.Text)
            Else
                kayitEdilecekDegerler.Add("KISI", 1)
            End If
            kayitEdilecekDegerler.Add("PERSONEL", Sabitler.Kullanici)
            kayitEdilecekDegerler.Add("NOTU", GetBelgeNotu.Replace(vbCrLf, " "))
            kayitEdilecekDegerler.Add("ISKONTO", Carii.Iskonto)
            kayitEdilecekDegerler.Add("ODENEN_TUTAR", Toplamlar.GetTahsilatTotal)
            kayitEdilecekDegerler.Add("IKRAM", Toplamlar.Ikram)
            kayitEdilecekDegerler.Add("ZAYI", Toplamlar.Zayi)
            kayitEdilecekDegerler.Add("CARI_INDIRIM_TOPLAMI", CariIndirimTutari)
            Dim satirIskontoToplam = Toplamlar.IskontoSatir
            kayitEdilecekDegerler.Add("SATIR_ISKONTO_TOPLAMI", satirIskontoToplam)
            kayitEdilecekDegerler.Add("TAHSILAT_INDIRIM_TOPLAMI", Toplamlar.GetTahsilatIndirimiTotal)
            ' The saved total is the gross total minus the customer discount and the payment
            ' discount. For example, 100 − 10 − 5 = 85.
            Dim tutar = Toplamlar.Tutar - CariIndirimTutari - Toplamlar.GetTahsilatIndirimiTotal
            kayitEdilecekDegerler.Add("TUTAR", tutar)
            kayitEdilecekDegerler.Add("LOKASYON", Sabitler.Lokasyon)
            ' When kapandi is 1, the closing time below is also stored.
            kayitEdilecekDegerler.Add("KAPANDI", kapandi)
            kayitEdilecekDegerler.Add("GECICI_ISKONTO", Carii.GeciciIskonto)
            kayitEdilecekDegerler.Add("OZEL_KOD_1", OzelKod1)
            If kapandi = 1 Then
                kayitEdilecekDegerler.Add("KAPANIS_TARIHI", DateTime.Now)
            End If
            kayitEdilecekDegerler.Add("MARKET_KASA_TERAZI_MARKALARI", 300)
            ' An expense voucher forces POS_SIPARIS_TIPI to 8. Every other case uses the form's
            ' PosSiparisTipi.
            If Not IsNothing(belgeBilgi) AndAlso belgeBilgi.Tipi = Tip.GiderPusulasi Then
                kayitEdilecekDegerler.Add("POS_SIPARIS_TIPI", 8)
            Else
                kayitEdilecekDegerler.Add("POS_SIPARIS_TIPI", PosSiparisTipi)
            End If
            kayitEdilecekDegerler.Add("PC_ID", Sabitler.PcId)
            ' A gift check is issued only when the feature is on and the net total reaches the
            ' limit. If HediyeCekiKullanildiysaUretme is set, it is also skipped when a gift check
            ' was used as payment. The other cases store an empty number and a 0 amount.
            If Sabitler.HediyeCekiUretimi AndAlso tutar >= Sabitler.HediyeCekiUretimLimiti Then
                If Sabitler.HediyeCekiKullanildiysaUretme Then
                    If Not Toplamlar.IsThereHediyecekiTahsilati() Then
                        Call HediyeCekiBilgileriniEkle(kayitEdilecekDegerler, tutar)
                    End If
                Else
                    Call HediyeCekiBilgileriniEkle(kayitEdilecekDegerler, tutar)
                End If
            Else
                kayitEdilecekDegerler.Add("HEDIYE_CEK_NO", "")
                kayitEdilecekDegerler.Add("HEDIYE_CEK_TUTARI", 0)
            End If

            Dim LstKayitEdilecekDegerler As New ArrayList From {kayitEdilecekDegerler}
            Dim tutarar = CariIndirimTutari + Toplamlar.GetTahsilatIndirimiTotal
            Dim isKontoVeCariIndirimOrani As Decimal
            ' The zero check avoids dividing by zero when the total, the discounts and the line
            ' discounts are all 0.
            If tutar + tutarar + satirIskontoToplam = 0 Then
                isKontoVeCariIndirimOrani = 0
            Else
                ' The share of the pre-discount amount taken by customer and payment discounts.
                ' For example, tutar 85, tutarar 15 and line discounts 0 give 15 × 100 / 100 = 15
                ' percent.
                isKontoVeCariIndirimOrani = tutarar * 100 / (tutar + tutarar + satirIskontoToplam)
            End If
            For Each Satir As Satir In urunlerPanel.Controls
                ' A rate of 0 leaves each line's existing FisIskontoOran unchanged. Every line
                ' gets the current table Id.
                If isKontoVeCariIndirimOrani <> 0 Then Satir.FisIskontoOran = isKontoVeCariIndirimOrani
                Satir.MasaFis = _masa.GetId
            Next
            ' Toplamlar receives the list before Save, so anything it adds is written in the same
            ' call.
            Toplamlar.GetTahsilatIsSave(LstKayitEdilecekDegerler)

            Using DL As New DataLayer
                ' Both statements refer to FOREGEN_KEY, the same token passed as ID to
                ' POS_GUN_NO_VER in KaydetIlkSatir.
                DL.AddSql("DELETE FROM POS_BEKLEYENLER WHERE POS_GECICI=FOREGEN_KEY")
                DL.AddSql("UPDATE POS_GECICI_DETAY SET MASA =" & _masa.GetId & "  WHERE POS_GECICI=FOREGEN_KEY AND ISNULL(MASA,0)=0")

                DL.Save(LstKayitEdilecekDegerler, "FIS")
                If Not DL.KayitDurumu.Hatavarmi Then
                    Id = DL.KayitDurumu.Id
                    ' Payments are refreshed and merged tables released only after a successful
                    ' save, with the final Id.
                    Toplamlar.SetTahsilatToDataRefres(Id)
                    Call KaydetBirlestirilenMasalariSil()
                    Return True
                ElseIf InStr(DL.KayitDurumu.HataMesaj.Mesaj, "0001OPEN") > 0 Then 'burada bir üstte yapılan kontrole rağmen hala hata varsa
                    Using BILGILENDIR As New BilgilendirFrm
                        Dim kullanici As String
                        Dim Metin As String

                        ' The error names the user whose unclosed document holds this table.
                        kullanici = DL.GetString("SELECT CARI.AD FROM POS_GECICI INNER JOIN CARI ON POS_GECICI.PERSONEL =CARI.ID WHERE KAPANDI =0 AND MASA=" & _masa.GetId)
                        Metin = String.Format(Sabitler.Dil.Cevir("SECTIGINIZ_MASAYA_BASKA_BIR_KULLANICI_ISLEM_YAPTI", False), _masa.ToString(), kullanici)
                        BILGILENDIR.METIN.Text = Metin

                        BILGILENDIR.ShowDialog()
                        ' The document's stored table is read before MASA is reset to 0, so the
                        ' reset can't change the value compared below.
                        Dim masaKontrol As Long = DL.GetLong("SELECT MASA FROM POS_GECICI WHERE ID=" & Id)
                        'bu sorguyu burada yapma sebebi aç tan ekleme ıle bakılarak minuse düşebiliyordu
                        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET MASA=0 WHERE Id=" & Id, True)
                        Dim _masaBtn As New masaBtn
                        ' Reopens the document's own table when it differs from the current one.
                        ' Otherwise a blank table button is selected.
                        If masaKontrol <> _masa.GetId Then _masaBtn.SetId(masaKontrol)
                        MasayiSec(_masaBtn)
                    End Using
                End If
                ' Failed saves and exceptions both drop unsaved payments and redraw the totals
                ' before returning False.
                Call Toplamlar.ClearKayitsizlar()
                Call AltToplamAlGoster(False, False, 1)
                Return False
            End Using
        Catch ex As Exception
            Call Sabitler.GetLog(GetType(Pos_ekrani).ToString).WriteError(ex)
            Call Toplamlar.ClearKayitsizlar()
            Call AltToplamAlGoster(False, False, 1)
            Return False
        End Try
    End Function

    Private Sub HediyeCekiBilgileriniEkle(posGecici As Hashtable, tutar As Decimal)
        ' The number is "1", then the location's first 9 characters right-padded with '0', then
        ' Id's characters from the 10th on, Id zero-padded to 19 digits. For example, location 12
        ' and Id 12345678901 give "1" + "120000000" + "2345678901" = "11200000002345678901".
        Dim HediyeCekiNo As String = "1" & Mid(Sabitler.Lokasyon.ToString, 1, 9).PadRight(9, "0"c) & Mid(Id.ToString.PadLeft(19, "0"c), 10, 10)
        Dim hediyeCekiTutari As Decimal
        If Sabitler.HediyeCekiUretimLimitiKatlariKullanilir Then
            ' With multiples enabled, the amount is the number of whole limits in the total times
            ' the unit amount. For example, 250 \ 100 = 2, and 2 × 20 gives 40. Convert.ToInt64
            ' rounds the decimals to the nearest whole number, with ties going to the even number,
            ' before the division.
            hediyeCekiTutari = Sabitler.CDec_(Sabitler.CInt_(Convert.ToInt64(tutar) \ Convert.ToInt64(Sabitler.HediyeCekiUretimLimiti), 0) * Sabitler.HediyeCekiUretimTutari)
        Else
            hediyeCekiTutari = Sabitler.HediyeCekiUretimTutari
        End If
        posGecici.Add("HEDIYE_CEK_NO", HediyeCekiNo)
        posGecici.Add("HEDIYE_CEK_TUTARI", hediyeCekiTutari)
    End Sub

    ''' <summary>
    ''' Writes a POS_GECICI_IPTAL record with the given line records appended. satirmi chooses
    ''' between cancelling single lines and cancelling the whole document.
    ''' </summary>
    Private Sub Kaydetiptal(iptalSebebim As String, satirlar As ArrayList, Optional satirmi As Boolean = False, Optional tutar As Decimal = 0)
        ' No Catch block, so exceptions reach the caller. The Finally block still disposes the
        ' DataLayer.
        Dim DL As New DataLayer
        Try
            Sabitler.MasaSonIslemGoren = _masa.GetId

            Dim kayitEdilecekDegerler As New Hashtable From _
                {{"ID", 0},
                 {"TABLO", "POS_GECICI_IPTAL"},
                 {"POS_GECICI", Id},
                 {"IPTAL_SEBEBI", iptalSebebim},
                 {"IS", "S"},
                 {"CARI", Carii.Id},
                 {"MASA", _masa.GetId},
                 {"PC_ID", Sabitler.PcId},
                 {"MERKEZ_ID", MerkezId},
                 {"TARIH_IPTAL", DateTime.Now},
                 {"NORSATIA_PAKET", NorsatiaPaketId},
                 {"GUN_NO", Sabitler.DblLocal.GetInt("SELECT GUN_NO FROM POS_GECICI  WHERE ID=" & Id)}
                }

            Dim adisyonYazmaTarihi As DateTime = DL.GetDate("SELECT ADISYON_YAZMA_TARIHI FROM POS_GECICI  WHERE ID=" & Id)
            ' The print time is added only when it is later than Sabitler.IlkTarih.
            If adisyonYazmaTarihi > Sabitler.IlkTarih Then
                kayitEdilecekDegerler.Add("ADISYON_YAZMA_TARIHI", adisyonYazmaTarihi)
            End If
            If IsNothing(PERSONEL.Tag) Then PERSONEL.Tag = ""
            ' PERSONEL.Tag is reset to an empty string when it is Nothing or not numeric. The
            ' PERSONEL column itself comes from Sabitler.Kullanici.
            If Not IsNumeric(PERSONEL.Tag) Then PERSONEL.Tag = ""
            kayitEdilecekDegerler.Add("PERSONEL", Sabitler.Kullanici)
            ' A table date that was never set falls back to the current time.
            If _masa.Tarih <= Sabitler.IlkTarih Then _masa.Tarih = DateTime.Now
            kayitEdilecekDegerler.Add("TARIH", _masa.Tarih.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            kayitEdilecekDegerler.Add("LOKASYON", Sabitler.Lokasyon)
            If satirmi Then
                ' A line cancellation zeroes the discount and payment totals and stores only the
                ' given amount. A whole-document cancellation carries the customer's discount and
                ' the payments.
                kayitEdilecekDegerler.Add("ISKONTO", 0)
                kayitEdilecekDegerler.Add("CARI_INDIRIM_TOPLAMI", 0)
                kayitEdilecekDegerler.Add("ODENEN_TUTAR", 0)
                kayitEdilecekDegerler.Add("TUTAR", tutar)
                kayitEdilecekDegerler.Add("SATIR_MI", 1)
            Else
                kayitEdilecekDegerler.Add("ISKONTO", Carii.Iskonto)
                kayitEdilecekDegerler.Add("CARI_INDIRIM_TOPLAMI", Sabitler.IndirimYuzdesi(Carii.Iskonto))
                kayitEdilecekDegerler.Add("ODENEN_TUTAR", Toplamlar.GetTahsilatTotal)
                kayitEdilecekDegerler.Add("TUTAR", tutar)
                kayitEdilecekDegerler.Add("SATIR_MI", 0)
            End If

            Dim LstKayitEdilecekDegerler As New ArrayList From {kayitEdilecekDegerler}
            LstKayitEdilecekDegerler.AddRange(satirlar)
            ' POS_IPTAL is queued only for whole-document cancellation. After that save succeeds,
            ' Yeni() starts a new receipt.
            If Not satirmi Then DL.AddProcedure(New Hashtable From {{"ID", Id},
                                                                    {"PROCEDURE", "POS_IPTAL"}})
            DL.Save(LstKayitEdilecekDegerler, "IPTAL_FIS_KAYIT")
            If Not DL.KayitDurumu.Hatavarmi Then
                If Not satirmi Then Yeni()
            End If
        Finally
            DL.Dispose()
        End Try
    End Sub

    Private Sub KaydetAdisyonYazildi()
        ' Marks the current document's bill as printed. KaydetAdisyonYazilmedi clears the same
        ' flag.
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_YAZILDI=1 WHERE ID=" & Id, True)
    End Sub

    Private Sub KaydetAdisyonYazilmedi()
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_YAZILDI=0 WHERE ID=" & Id, True)
    End Sub

    Private Shared Sub KaydetBeklenlerdenFisiSil(barkod As Long)
        ' Removes the waiting entry only for this PC. The delete in Kaydet has no PC filter.
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_BEKLEYENLER WHERE POS_GECICI=" & barkod & " And PC_ID=" & Sabitler.PcId, True)
    End Sub

    ''' <summary>
    ''' Records, in restaurant mode only, which tables this PC holds open. It first removes this
    ''' PC's earlier rows, and with kullanilarBilir set only that clean-up runs.
    ''' </summary>
    Private Sub KaydetPosAcik(Optional ByVal kullanilarBilir As Boolean = False)
        If Sabitler.RestorantMi Then
            Sabitler.DblLocal.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID=" & Sabitler.PcId, True)
            Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_SANDALYE WHERE POS_GECICI=" & Sabitler.PcId, True)
            If Not kullanilarBilir Then
                If _masa.GetId > 0 Then
                    ' The user name is cut to 15 characters before single quotes are doubled for
                    ' the SQL literal. For example, a'b is stored as 'a''b'.
                    Sabitler.DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI) VALUES(" & _masa.GetId & "," & Sabitler.PcId & ",'" & Replace(Mid(Sabitler.KullaniciAd, 1, 15), "'", "''") & "')", True)
                End If


                ' Each merged table with a positive Id gets its own lock row for this PC.
                If Not IsNothing(_birlestirilenMasalar) AndAlso _birlestirilenMasalar.Count > 0 Then
                    For Each masaId In _birlestirilenMasalar
                        If masaId > 0 Then
                            Sabitler.DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI) VALUES(" & masaId & "," & Sabitler.PcId & ",'" & Replace(Mid(Sabitler.KullaniciAd, 1, 15), "'", "''") & "')", True)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same locking as KaydetPosAcik, but each row is flagged TAHSILAT=1 and the chair rows are
    ''' left untouched.
    ''' </summary>
    Private Sub KaydetPosTahsilatBasladi()
        If Sabitler.RestorantMi Then
            Sabitler.DblLocal.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID=" & Sabitler.PcId, True)
            If _masa.GetId > 0 Then
                Sabitler.DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI,TAHSILAT) VALUES(" & _masa.GetId & "," & Sabitler.PcId & ",'" & Replace(Mid(Sabitler.KullaniciAd, 1, 15), "'", "''") & "',1)", True)
            End If


            If Not IsNothing(_birlestirilenMasalar) AndAlso _birlestirilenMasalar.Count > 0 Then
                For Each masaId In _birlestirilenMasalar
                    If masaId > 0 Then
                        Sabitler.DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI,TAHSILAT) VALUES(" & masaId & "," & Sabitler.PcId & ",'" & Replace(Mid(Sabitler.KullaniciAd, 1, 15), "'", "''") & "',1)", True)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub KaydetBirlestirilenMasalariSil()
        If Not IsNothing(_birlestirilenMasalar) AndAlso _birlestirilenMasalar.Count > 0 Then
            Dim result As Boolean = True
            For Each masaId In _birlestirilenMasalar
                ' SaveRow comes before AndAlso, so every merged table is still processed after an
                ' earlier failure.
                result = Sabitler.DblLocal.SaveRow("EXEC BIRLESTIRELEN_MASALARI_SIL @ID_TASINAN =" & masaId & " ,@ID_TASINILAN=" & Id, True) AndAlso result
            Next

            ' The list is cleared only when every procedure call succeeded.
            If result Then
                _birlestirilenMasalar.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores points spent and earned for the current document, unless the card is prepaid.
    ''' </summary>
    Private Sub KaydetPuan(giderPusulasi As Decimal)
        If Carii.OnOdemeliKart Then Exit Sub
        Dim Harcanan As Decimal
        Harcanan = 0
        ' Spent points are the points-payment amount divided by the money value of one point. For
        ' example, 20 / 0.5 gives 40. A value of 0 or less leaves it at 0.
        If Sabitler.PuaninParasalKarsiligi > 0 Then Harcanan = Toplamlar.GetPuanTotal / Sabitler.PuaninParasalKarsiligi
        ' Earned points are Toplamlar.Puan plus the points for the eligible amount minus what was
        ' paid with points.
        Dim kazanilan = Toplamlar.Puan + PuanVer.PuanTutariVer(GetPuanIcinTutar() - Toplamlar.GetPuanTotal, Carii.PuanKartTuru)
        ' A record is written only when something was spent or earned. Both figures are multiplied
        ' by giderPusulasi, so 0 stores zeros and -1 stores them negated.
        If Harcanan > 0 Or kazanilan > 0 Then
            Using DL As New DataLayer
                Dim kayitEdilecekDegerler As New Hashtable From _
                    {{"ID", ""},
                     {"CARI", Carii.Id},
                     {"POS_GECICI", Id},
                     {"FIS", 0},
                     {"KAZANILAN", kazanilan * giderPusulasi},
                     {"HARCANAN", Harcanan * giderPusulasi},
                     {"TABLO", "PUAN_GECICI"},
                     {"IS", "S"}
                    }

                Dim LstKayitEdilecekDegerler As New ArrayList From {kayitEdilecekDegerler}
                DL.Save(LstKayitEdilecekDegerler, "PUAN")
                If Not DL.KayitDurumu.Hatavarmi Then

                Else
                    Using tmpBilgilendirFrm As New BilgilendirFrm
                        tmpBilgilendirFrm.EkAcikalama = "PUAN"
                        tmpBilgilendirFrm.METIN.Text = "save_error".ToString
                        tmpBilgilendirFrm.ShowDialog()
                    End Using
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Sums Tutar over the lines that allow points. Every control in urunlerPanel is read as a
    ''' Satir.
    ''' </summary>
    Private Function GetPuanIcinTutar() As Decimal
        GetPuanIcinTutar = 0
        For Each DR As Satir In urunlerPanel.Controls
            If Not DR.PuanVeremez Then GetPuanIcinTutar += DR.Tutar
        Next
    End Function

#End Region

End Class
