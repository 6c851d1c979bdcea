Imports System.Windows.Forms
Imports P_POS
Imports Xunit

''' <summary>Settings and devices, the synchronisation with the central database, the e-documents (areas A9 to A11).</summary>
Public Class AyarlarTests
    ''' <summary>Runs a statement on the shop's database (LOCAL, the catalog POS).</summary>
    Private Shared Sub Yerel(sql As String)
        Assert.True(Sabitler.DblLocal.SaveRow(sql, True), sql)
    End Sub

    Private Shared Function YerelDeger(sql As String) As String
        Return Sabitler.DblLocal.GetString(sql)
    End Function

    ''' <summary>The main screen as the program starts it (its default instance), its password asked and
    ''' answered; yap runs while it is shown, acilanlar on each other window it opens meanwhile; then it is
    ''' disposed (closing it ends the application).</summary>
    Private Shared Sub AnaEkranda(yap As Action(Of AnaFrm), Optional acilanlar As Action(Of Form) = Nothing)
        OturumAc()
        Dim f = AnaEkran()
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.Cast(Of Form).ToList()
                                       If TypeOf k Is QUALALIA.SifreGirisFrm Then
                                           DirectCast(k, QUALALIA.SifreGirisFrm).KullaniciBilgileriniVer("123456")
                                       ElseIf k IsNot f AndAlso k.Visible AndAlso acilanlar IsNot Nothing Then
                                           acilanlar(k)
                                       End If
                                   Next
                               End Sub
            t.Start()
            AnaEkraniGoster(f)
            Try
                yap(f)
            Finally
                t.Stop()
                ' Its sending worker is not left running on a disposed form beside the next one's.
                GonderimiDurdur()
                f.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>Clicks a tile of the main screen as a finger does (also one the screen hides).</summary>
    Private Shared Sub Karo(f As AnaFrm, karo As DevExpress.XtraEditors.TileItem)
        Tikla(f.Tile_Control.Controls.Cast(Of Control).First(Function(c) c.Text = karo.Text), True)
    End Sub

    <Fact>
    Public Sub Ses_TheTileMutesAndRestoresTheVolume_AndItsSettingsSetTheLevel()
        Dim ses As New SystemVolumeConfigurator()
        Assert.True(ses.device_found())
        ses.SetVolume(60)
        AnaEkranda(Sub(f)
                       Karo(f, f.SES)
                       Assert.Equal(0, ses.GetVolume())
                       Karo(f, f.SES)
                       Assert.Equal(60, ses.GetVolume())
                       ' The settings window's slider sets the level; it is closed by its own button.
                       Karo(f, f.SES_AYAR)
                       Assert.Equal(35, ses.GetVolume())
                   End Sub,
                   Sub(k)
                       If TypeOf k Is SesAyarlariFrm Then
                           Dim kaydirac = DirectCast(Uzerinde(k, "tbMaster"), TrackBar)
                           kaydirac.Value = 35
                           GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(kaydirac, {EventArgs.Empty})
                           Tikla(Uzerinde(k, "kapattt"))
                       End If
                   End Sub)
    End Sub
    <Fact>
    Public Sub Ayarlar_AreSavedInGenelIni_AndReadBackWithTheTickedSections()
        OturumAc()
        ' Two table sections of this location, for the sections the PC shows.
        Yerel("INSERT INTO POS_MASA (USTID, AD, LOKASYON) VALUES (0, N'AYR Bahçe', " & Sabitler.Lokasyon & "), (0, N'AYR Teras', " & Sabitler.Lokasyon & ")")
        Dim bolumler = {CLng(YerelDeger("SELECT ID FROM POS_MASA WHERE AD = N'AYR Bahçe'")), CLng(YerelDeger("SELECT ID FROM POS_MASA WHERE AD = N'AYR Teras'"))}
        ' genel.ini beside the program is shared by every test of the run: put back as it was afterwards.
        Dim ini = IO.Path.Combine(Application.StartupPath, "genel.ini")
        Dim onceki = If(IO.File.Exists(ini), IO.File.ReadAllText(ini), Nothing)
        Try
            Using f As New AyarlarFrm()
                Goster(f)
                f.RAPOR_KOPYA_SAYISI_TXT.EditValue = "3"
                f.TERAZI_MARKASI_TXT.EditValue = "DIGI-DS-782"
                f.RM_KOD_TXT.Text = "4711"
                f.TSANTRAL.Checked = True
                For Each c As Control In f.bolumlerPanel.Controls
                    CType(c, DevExpress.XtraEditors.CheckEdit).Checked = bolumler.Contains(CLng(c.Tag))
                Next
                ' Saving ends with a restart of the program, which a test's application domain refuses.
                Dim kaydet = Record.Exception(Sub() MesajlariKapat(Sub() f.KATDET_CIK.PerformClick(), f))
                Assert.True(kaydet Is Nothing OrElse TypeOf kaydet Is NotSupportedException, If(kaydet?.ToString, ""))
            End Using
            Using f As New AyarlarFrm()
                Goster(f)
                Assert.Equal("3", f.RAPOR_KOPYA_SAYISI_TXT.EditValue.ToString())
                Assert.Equal("DIGI-DS-782", f.TERAZI_MARKASI_TXT.EditValue.ToString())
                Assert.Equal("4711", f.RM_KOD_TXT.Text)
                Assert.True(f.TSANTRAL.Checked)
                Dim isaretli = f.bolumlerPanel.Controls.Cast(Of DevExpress.XtraEditors.CheckEdit).Where(Function(c) c.Checked).Select(Function(c) CLng(c.Tag)).ToList()
                Assert.Equal(bolumler.OrderBy(Function(x) x), isaretli.OrderBy(Function(x) x))
            End Using
        Finally
            If onceki Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllText(ini, onceki)
        End Try
    End Sub
    <Fact>
    Public Sub CihazTanimi_SavesTheRegister_AndTheNextSaleUsesIt()
        OturumAc()
        Yerel("INSERT INTO CARI (KOD, AD, AKTIF, BANAK_AQ) VALUES ('AYR-Y1', N'AYR Yemek Kartı A', 1, '901'), ('AYR-Y2', N'AYR Yemek Kartı B', 1, '902')")
        Dim cekler = {CLng(YerelDeger("SELECT ID FROM CARI WHERE KOD = 'AYR-Y1'")), CLng(YerelDeger("SELECT ID FROM CARI WHERE KOD = 'AYR-Y2'"))}
        Dim onceki = YerelDeger("SELECT ISNULL(CAST(YAZARKASA_MARKASI AS NVARCHAR(10)), 'NULL') FROM PC_AD WHERE ID = " & Sabitler.PcId)
        Try
            Dim f As CihazTanimi
            Using satis As New Pos_ekrani()
                satis.Yeni(Nothing, 0, 0, -1, "", "")
                Goster(satis)
                ' The register's service code typed into the search box opens its definition.
                MesajlariKapat(Sub() satis.Aranan.Text = "9002032077-VERA", satis)
                f = Application.OpenForms.OfType(Of CihazTanimi)().Single()
            End Using
            Try
                Assert.Equal(YazarKasaUtil.Markalar.Vera, f.YazarkasaMarkasi)
                ' Without its address the register is not saved.
                f.IP_txt.Text = ""
                f.PORT_txt.Text = "5555"
                f.YAZARKASA_SERINO_txt.Text = "VR0000012345"
                MesajlariKapat(Sub() f.Kaydet.PerformClick(), f)
                Assert.Equal(onceki, YerelDeger("SELECT ISNULL(CAST(YAZARKASA_MARKASI AS NVARCHAR(10)), 'NULL') FROM PC_AD WHERE ID = " & Sabitler.PcId))
                f.IP_txt.Text = "127.0.0.1"
                f.BANKA_VARMI_txt.Checked = True
                ' The meal-voucher companies loaded on the register: the list opens on its heading.
                Tikla(f.yemekCekiUygulamalari, True)
                For Each c As DevExpress.XtraEditors.CheckEdit In f.YemekCekiPanel.Controls
                    c.Checked = cekler.Contains(CLng(c.Tag))
                Next
                MesajlariKapat(Sub() f.Kaydet.PerformClick(), f)
            Finally
                f.Dispose()
            End Try
            Assert.Equal("1|127.0.0.1|5555|VR0000012345|True|" & String.Join(",", cekler), YerelDeger(
                "SELECT CAST(YAZARKASA_MARKASI AS NVARCHAR(10)) + '|' + IP + '|' + CAST(PORT AS NVARCHAR(10)) + '|' + YAZARKASA_SERINO + '|' + " &
                "CASE WHEN BANKA_VARMI = 1 THEN 'True' ELSE 'False' END + '|' + YUKLU_YEMEK_CEKLERI FROM PC_AD WHERE ID = " & Sabitler.PcId))
            ' The program read the register back at once: the next sale's register is this one.
            Assert.Equal(YazarKasaUtil.Markalar.Vera, YazarKasaUtil.Marka)
            Assert.Equal("127.0.0.1", YazarKasaUtil.Ip)
            Assert.Equal(5555, YazarKasaUtil.Port)
            Assert.True(YazarKasaUtil.BankaUygulamasiYuklu)
            Assert.Equal(cekler, YazarKasaUtil.YukluYemekCekleri.ToArray())
        Finally
            Yerel("UPDATE PC_AD SET YAZARKASA_MARKASI = " & If(onceki = "NULL", "NULL", onceki) & ", IP = NULL, PORT = NULL, YAZARKASA_SERINO = NULL, BANKA_VARMI = NULL, YUKLU_YEMEK_CEKLERI = NULL WHERE ID = " & Sabitler.PcId)
            Giris.GirisKontrol()
        End Try
    End Sub
    ''' <summary>
    ''' The Super integrator's web service at SuperEBelgeUrl (127.0.0.1:5080): logs in, answers the test and
    ''' status calls, and gives each document sent the next number of its prefix under the UUID written in its
    ''' UBL. Keeps what it was sent.
    ''' </summary>
    Private NotInheritable Class SuperEntegrator
        Implements IDisposable
        Private ReadOnly _dinleyici As New Net.HttpListener()
        Public ReadOnly Gelenler As New Concurrent.ConcurrentQueue(Of KeyValuePair(Of String, Newtonsoft.Json.Linq.JObject))
        Private _sira As Integer

        Public Sub New()
            _dinleyici.Prefixes.Add(Configuration.ConfigurationManager.AppSettings("SuperEBelgeUrl"))
            ' Another test project may hold the port for a moment.
            Dim deneme = 0
            Do
                Try
                    _dinleyici.Start()
                    Exit Do
                Catch ex As Net.HttpListenerException When deneme < 100
                    deneme += 1
                    Threading.Thread.Sleep(300)
                End Try
            Loop
            Dim t As New Threading.Thread(AddressOf Dinle) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Dinle()
            Do While _dinleyici.IsListening
                Dim c As Net.HttpListenerContext
                Try
                    c = _dinleyici.GetContext()
                Catch
                    Return
                End Try
                Dim yol = c.Request.Url.AbsolutePath.Trim("/"c)
                Dim govde As String
                Using r As New IO.StreamReader(c.Request.InputStream)
                    govde = r.ReadToEnd()
                End Using
                Dim istek = If(govde.StartsWith("{"), Newtonsoft.Json.Linq.JObject.Parse(govde), New Newtonsoft.Json.Linq.JObject())
                Gelenler.Enqueue(New KeyValuePair(Of String, Newtonsoft.Json.Linq.JObject)(yol, istek))
                Dim cevap As String
                Select Case yol
                    Case "archive/test"
                        cevap = "File service is up"
                    Case "auth/login"
                        cevap = "{""isSuccessed"":true,""accessToken"":""t-1""}"
                    Case "invoice/status", "archive/status"
                        cevap = "{""status"":""success"",""invoiceStatuses"":[]}"
                    Case Else
                        ' A document: its number is the prefix it came with and a running number.
                        Dim ubl = XDocument.Parse(Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(If(istek("invoiceData"), istek("documentData"))))))
                        Dim uuid = ubl.Descendants().First(Function(e) e.Name.LocalName = "UUID").Value
                        _sira += 1
                        Dim no = CStr(If(istek("invoiceIdPrefix"), "")) & _sira.ToString("D9")
                        cevap = If(yol = "adisyon/send",
                            "{""documentId"":""" & no & """,""documentUuid"":""" & uuid & """,""documentUrl"":""http://127.0.0.1:5080/belge/" & uuid & """,""isSuccess"":true}",
                            "{""invoiceId"":""" & no & """,""invoiceUUID"":""" & uuid & """,""documentUrl"":""http://127.0.0.1:5080/belge/" & uuid & """,""status"":""success""}")
                End Select
                Dim bayt = Text.Encoding.UTF8.GetBytes(cevap)
                c.Response.ContentType = If(cevap.StartsWith("{"), "application/json", "text/plain")
                c.Response.OutputStream.Write(bayt, 0, bayt.Length)
                c.Response.Close()
            Loop
        End Sub

        ''' <summary>The UBL text of the documents posted to the path.</summary>
        Public Function Belgeler(yol As String) As List(Of String)
            Return Gelenler.Where(Function(g) g.Key = yol).Select(Function(g) Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(If(g.Value("invoiceData"), g.Value("documentData")))))).ToList()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _dinleyici.Close()
        End Sub
    End Class

    ''' <summary>
    ''' The sender of this location's e-documents: an EBELGE row of the Super integrator (7) with both the
    ''' e-invoice and the e-receipt account, as the factory takes it at start (its Gonderici); the previous one
    ''' is given back afterwards.
    ''' </summary>
    Private Shared Sub SuperGondericisiyle(yap As Action)
        ' The factory reads the senders once, at the program's start: before this one exists.
        Dim onceki = FactoryFatura.GetInstance.Gonderici
        Yerel("INSERT INTO EBELGE (LOKASYON, AD, VERGI_NUMARASI, VERGI_DAIRESI, ADRES, ILCE, IL, ENTEGRATOR, E_FATURA, FATURA_ALIAS, FATURA_KULLANICI_ADI, " &
              "FATURA_SIFRE, FIS_ENTEGRATOR, E_FIS, FIS_KULLANICI_ADI, FIS_SIFRE) VALUES (" & Sabitler.Lokasyon & ", N'AYR Gıda Ticaret Ltd', '4650012345', " &
              "N'Kozyatağı', N'Atatürk Cad. 1', N'Kadıköy', N'İstanbul', 7, 1, N'urn:mail:defaultgb@ayr', N'ayr', N'sifre', 7, 1, N'ayr', N'sifre')")
        Yerel("INSERT INTO EBELGE_FIRMA_ADRES (ADRES, IL, ILCE) VALUES (N'AYR Atatürk Cad. 1', N'İstanbul', N'Kadıköy')")
        GondericiManege.SetNull()
        ' AnaFrm's background sending held meanwhile: it would send the e-documents with this sender too.
        GonderimDurmusken(
            Sub()
                FactoryFatura.GetInstance.Gonderici = GondericiManege.WithLokasyon(Sabitler.Lokasyon).Gonderici
                Try
                    Assert.Equal("AYR Gıda Ticaret Ltd", FactoryFatura.GetInstance.Gonderici.Ad)
                    yap()
                Finally
                    ' Gone again: a program started later in the run reads its own senders.
                    FactoryFatura.GetInstance.Gonderici = onceki
                    Yerel("DELETE FROM EBELGE WHERE AD = N'AYR Gıda Ticaret Ltd'")
                    Yerel("DELETE FROM EBELGE_FIRMA_ADRES WHERE ADRES = N'AYR Atatürk Cad. 1'")
                    GondericiManege.SetNull()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' A product of the e-document tests under a new barcode, sold by the piece in the unit that the e-documents name by
    ''' its international code (C62); returns the barcode.
    ''' </summary>
    Private Shared Function EUrun(ad As String, fiyat As Decimal) As String
        If YerelDeger("SELECT COUNT(*) FROM FK_STOK_BRIM_EFATURA WHERE KOD = 'C62'") = "0" Then
            Yerel("INSERT INTO FK_STOK_BRIM_EFATURA (ID, KOD, AD) VALUES (" & YeniId("FK_STOK_BRIM_EFATURA") & ", 'C62', N'Adet')")
        End If
        Dim birim = YeniId("STOK_BIRIM")
        Yerel("INSERT INTO STOK_BIRIM (ID, AD, FK_STOK_BRIM_EFATURA) SELECT " & birim & ", N'ADET', ID FROM FK_STOK_BRIM_EFATURA WHERE KOD = 'C62'")
        Dim barkod = YeniBarkod()
        Yerel("UPDATE STOK_STOK_BIRIM SET STOK_BIRIM = " & birim & " WHERE ID = " & Urun(barkod, ad, fiyat))
        Return barkod
    End Function

    ''' <summary>A customer of the shop with its tax or identity number and an address; returns its id.</summary>
    Private Shared Function Musteri(kod As String, ad As String, vergiNo As String) As Long
        Yerel("INSERT INTO CARI (KOD, AD, AKTIF, VERGI_NUMARASI, VERGI_DAIRESI) VALUES ('" & kod & "', N'" & ad & "', 1, '" & vergiNo & "', N'Kadıköy')")
        Dim id = CLng(YerelDeger("SELECT MAX(ID) FROM CARI WHERE KOD = '" & kod & "'"))
        Yerel("INSERT INTO CARI_ADRES (CARI, AD, ADRES, AKTIF) VALUES (" & id & ", N'Merkez', N'Bağdat Cad. 10', 1)")
        Return id
    End Function

    ''' <summary>A new id of the table from the shop's sequence (SEQUENS_VER_POS).</summary>
    Private Shared Function YeniId(tablo As String) As Long
        Return CLng(YerelDeger("EXEC SEQUENS_VER_POS @TABLO = '" & tablo & "', @KOD_PC = 0"))
    End Function

    ''' <summary>
    ''' A receipt closed on the sale screen as the cashier closes it: the products scanned, then paid in cash on the
    ''' payment screen as a document of the type, for the customer whose identity or tax number and name are typed
    ''' there with the address and e-mail. Returns its id.
    ''' </summary>
    Private Shared Function EkrandaKapanan(tip As BelgeTipi.Tip, vergiNo As String, ad As String, ParamArray barkodlar As String()) As Long
        Dim f = SatisEkrani()
        Try
            For Each b In barkodlar
                Okut(f, b)
            Next
            Dim id = f.Id
            TahsilatTests.Ode(f, Sub(tf)
                                     tf.FisTipiTxt.EditValue = CInt(tip)
                                     tf.txtVergiNumarasiTxt.Text = vergiNo
                                     tf.txtMusteriAdiTxt.Text = ad
                                     tf.txtAdresTxt.Text = "Bağdat Cad. 10"
                                     tf.txtEmailTxt.Text = "musteri@ayr.com"
                                     Tikla(TahsilatTests.Kart(tf, TahsilatButonInfo.Tip.NAKIT))
                                     ' Refused, it stays open: the cashier leaves it (the receipt stays open).
                                     If tf.Visible Then tf.Close()
                                 End Sub)
            Assert.Equal(0L, f.Id)
            Return id
        Finally
            SatisEkraniniAt(f)
        End Try
    End Function

    ''' <summary>
    ''' Waits until the shop's background sending, which the sale screen sets going after each receipt, has taken the
    ''' receipts to the central database (here LOCAL, the synchronisation being off), then stops it, its worker let
    ''' finish the receipt it is on (an e-receipt sender sends each one's e-document right after it). Returns the ids
    ''' of their central documents.
    ''' </summary>
    Private Shared Function Gonderilen(ParamArray fisler As Long()) As Long()
        Dim sorgu = "SELECT COUNT(*) FROM POS_GECICI WHERE ANA_DATAYA_ISLENDI = 1 AND FIS > 0 AND ID IN (" & String.Join(",", fisler) & ")"
        Dim sure = Diagnostics.Stopwatch.StartNew()
        Do While CInt(YerelDeger(sorgu)) < fisler.Length AndAlso sure.ElapsedMilliseconds < 60000
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        GonderimiDurdur()
        Return fisler.Select(Function(id) CLng(YerelDeger("SELECT ISNULL(FIS, 0) FROM POS_GECICI WHERE ID = " & id))).ToArray()
    End Function

    <Fact>
    Public Sub EArsiv_ReceiptsClosedOnTheSaleScreenGoToSuper_AndTheirNumbersAndUuidsAreStored()
        OturumAc()
        Dim b1 = EUrun("AYR Ayran 300 ml", 15D), b2 = EUrun("AYR Simit", 5D)
        Using super As New SuperEntegrator()
            SuperGondericisiyle(
                Sub()
                    ' Two sales to a person, one of each e-archive type.
                    Dim fisler = {EkrandaKapanan(BelgeTipi.Tip.E_ARSIV_KAGIT, "11111111111", "AYR Perakende Müşteri", b1, b2),
                                  EkrandaKapanan(BelgeTipi.Tip.E_ARSIV_ELEKTRONIK, "11111111111", "AYR Perakende Müşteri", b2)}
                    Gonderilen(fisler)
                    Dim ubl = super.Belgeler("efis/send")
                    For Each id In fisler
                        ' Sent once, under the receipt's UUID; it keeps the e-archive series of this PC and the integrator's running number.
                        Dim uuid = YerelDeger("SELECT E_FATURA_GIDIS_KODU_GECICI FROM POS_GECICI WHERE ID = " & id)
                        Assert.Single(ubl, Function(u) u.Contains(uuid) AndAlso u.Contains("AYR Simit") AndAlso u.Contains("AYR Perakende Müşteri"))
                        Dim satir = YerelDeger("SELECT G.BELGE_NUMARASI + '|' + G.URL + '|' + CAST(E.STATUS AS NVARCHAR(5)) + '|' + F.BELGENO + '|' + F.E_FATURA_GIDIS_KODU " &
                                               "FROM POS_GECICI AS G INNER JOIN POS_GECICI_EGONDER AS E ON E.POS_GECICI = G.ID INNER JOIN FIS AS F ON F.ID = G.FIS WHERE G.ID = " & id).Split("|"c)
                        Assert.Matches("^" & Sabitler.ESeriNolar.Earsiv & "\d{9}$", satir(0))
                        Assert.Equal("http://127.0.0.1:5080/belge/" & uuid, satir(1))
                        Assert.Equal("1", satir(2))
                        Assert.Equal(satir(0), satir(3))
                        Assert.Equal(uuid, satir(4))
                    Next
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EFatura_ToARegisteredTaxpayer_GoesToItsAlias()
        OturumAc()
        Dim b = EUrun("AYR Simit", 5D)
        Using super As New SuperEntegrator()
            SuperGondericisiyle(
                Sub()
                    Musteri("AYR-M2", "AYR Kurumsal Alıcı A.Ş.", "4650099996")
                    Yerel("INSERT INTO EFATURA_KULLANICI_LISTESI (ID, TAXID_PERSONELID, NAME, ALIAS) VALUES (" & YeniId("EFATURA_KULLANICI_LISTESI") &
                          ", '4650099996', N'AYR KURUMSAL ALICI', N'urn:mail:defaultpk@ayr-kurumsal')")
                    Dim id = EkrandaKapanan(BelgeTipi.Tip.E_FATURA, "4650099996", "AYR Kurumsal Alıcı A.Ş.", b)
                    Dim fis = Gonderilen(id).Single()
                    Dim istek = super.Gelenler.Single(Function(g) g.Key = "invoice/send").Value
                    Assert.Equal("urn:mail:defaultpk@ayr-kurumsal", CStr(istek("receiverPkAlias")))
                    Assert.Contains("<cbc:ProfileID>TICARIFATURA</cbc:ProfileID>", super.Belgeler("invoice/send").Single())
                    Dim uuid = YerelDeger("SELECT E_FATURA_GIDIS_KODU_GECICI FROM FIS WHERE ID = " & fis)
                    Dim no = YerelDeger("SELECT BELGE_NUMARASI FROM POS_GECICI WHERE ID = " & id)
                    Assert.Matches("^" & Sabitler.ESeriNolar.Efatura & "\d{9}$", no)
                    Assert.Equal(no & "|" & uuid, YerelDeger("SELECT BELGENO + '|' + E_FATURA_GIDIS_KODU FROM FIS WHERE ID = " & fis))
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EAdisyon_TheClosedBillsGoToSuper_AndTheirNumbersAndLinksAreStored()
        OturumAc()
        Dim onceki = Sabitler.EAdisyon
        Dim b = EUrun("AYR Çay", 10D)
        Using super As New SuperEntegrator()
            SuperGondericisiyle(
                Sub()
                    ' The company's e-adisyon setting, as read at start.
                    Sabitler.EAdisyon = True
                    ' Two bills paid as plain receipts, the guest's identity number and name typed on the payment screen.
                    Dim adisyonlar = {EkrandaKapanan(BelgeTipi.Tip.PAREKEDE_FIS, "11111111111", "AYR Masa Müşterisi", b),
                                      EkrandaKapanan(BelgeTipi.Tip.PAREKEDE_FIS, "11111111111", "AYR Masa Müşterisi", b, b)}
                    Gonderilen(adisyonlar)
                    EAdisyonManage.GetInstance.Send()
                    For Each id In adisyonlar
                        Dim uuid = YerelDeger("SELECT E_FATURA_GIDIS_KODU_GECICI FROM POS_GECICI WHERE ID = " & id)
                        Dim satir = YerelDeger("SELECT CAST(ADISYON_STATUS AS NVARCHAR(5)) + '|' + ADISYON_BELGE_NO + '|' + ADISYON_URL FROM POS_GECICI WHERE ID = " & id).Split("|"c)
                        Assert.Equal("1", satir(0))
                        Assert.Matches("^" & Sabitler.ESeriNolar.Adisyon & "\d{9}$", satir(1))
                        Assert.Equal("http://127.0.0.1:5080/belge/" & uuid, satir(2))
                        Assert.Contains(super.Belgeler("adisyon/send"), Function(u) u.Contains(uuid))
                    Next
                End Sub)
        End Using
        Sabitler.EAdisyon = onceki
    End Sub
    ''' <summary>Runs a statement on the central database (SERVER, the catalog ERP12) and returns its first value.</summary>
    Private Shared Function Merkez(sql As String) As Object
        Using c As New System.Data.SqlClient.SqlConnection(Configuration.ConfigurationManager.ConnectionStrings("SERVER").ConnectionString)
            c.Open()
            Using k As New System.Data.SqlClient.SqlCommand(sql, c)
                Dim v = k.ExecuteScalar()
                Return If(v Is DBNull.Value, Nothing, v)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A row the central office adds, changes or deletes as the ERP does: its id from SEQUENS_VER (for a new row) and
    ''' the change in SEQUNCES_DEGISIKLIK. Returns the row's id.
    ''' </summary>
    Private Shared Function MerkezdeEkle(tablo As String, kolonlar As String, degerler As String) As Long
        Dim id = CLng(Merkez("EXEC SEQUENS_VER @TABLO = '" & tablo & "', @KOD_PC = 0"))
        Merkez("INSERT INTO " & tablo & " (ID, " & kolonlar & ") VALUES (" & id & ", " & degerler & ")")
        Merkez("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES, ISLEM, KULLANICI, KOD_PC) VALUES (" & id & ", 1, 0, 0)")
        Return id
    End Function

    ''' <summary>
    ''' With ESZAMANLAMA on (the setting and the data layer it chooses at start); the shop's cursor set to the
    ''' central database's last change, so that what the test changes there is what comes. Off again afterwards.
    ''' </summary>
    Private Shared Sub EszamanlamaIle(yap As Action)
        ' AnaFrm's background sending held meanwhile: it would send and take with these settings too.
        GonderimDurmusken(
            Sub()
                Dim oncekiSunucu = Sabitler.DblServer
                Sabitler.HasEszamanlama = True
                Sabitler.DblServer = New ServerDataLayerBase()
                Try
                    Assert.Equal("SERVER", Sabitler.DblServer.Server)
                    ' A shop's cursor starts at 1 (0 reads as none): a central log still empty gets its first entry first.
                    If CLng(Merkez("SELECT COUNT(*) FROM SEQUNCES_DEGISIKLIK")) = 0 Then
                        Merkez("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES, ISLEM, KULLANICI, KOD_PC) VALUES (1, 2, 0, 0)")
                    End If
                    Dim son = CLng(Merkez("SELECT MAX(ID) FROM SEQUNCES_DEGISIKLIK"))
                    Yerel("DELETE FROM POS_SON_ALINAN")
                    Yerel("INSERT INTO POS_SON_ALINAN (ID) VALUES (" & son & ")")
                    yap()
                Finally
                    Sabitler.HasEszamanlama = False
                    Sabitler.DblServer = oncekiSunucu
                End Try
            End Sub)
    End Sub

    ''' <summary>What AnaFrm's background worker does to bring the central changes: it reports the text it shows.</summary>
    Private Shared Function ServerdanAl() As String
        Using db As New ServerDataLayer
            Assert.True(db.HasConnectServer())
            Return db.ServerdanAlWorker()
        End Using
    End Function

    <Fact>
    Public Sub Eszamanlama_WithTheCentralStringTheSameAsTheShops_WorksOnTheShopsDatabase()
        OturumAc()
        GonderimDurmusken(
            Sub()
                Dim merkez = Configuration.ConfigurationManager.ConnectionStrings("SERVER")
                Dim onceki = merkez.ConnectionString
                Try
                    ' ESZAMANLAMA on, but the central string is the shop's own.
                    merkez.ConnectionString = Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString
                    Sabitler.HasEszamanlama = True
                    Dim db As ServerDataLayerBase = Nothing
                    MesajlariKapat(Sub() db = New ServerDataLayerBase())
                    Assert.Equal("LOCAL", db.Server)
                    Assert.True(db.HasConnectServer())
                Finally
                    Sabitler.HasEszamanlama = False
                    merkez.ConnectionString = onceki
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ServerdanAl_NewProductsCustomersAndPriceChangesComeToTheShop_ButNotWhileTheCentralOfficeHoldsThem()
        OturumAc()
        EszamanlamaIle(
            Sub()
                ' A new product with its unit, barcode and price, and a new customer with an address.
                Dim stok = MerkezdeEkle("STOK", "AD, KOD, AKTIF", "N'AYR Merkez Çayı', 'AYR-MC', 1")
                Dim birim = MerkezdeEkle("STOK_STOK_BIRIM", "STOK, STOK_BIRIM, CARPAN, VARSAYILAN", stok & ", 0, 1, 1")
                Dim barkod = MerkezdeEkle("STOK_BARKOD", "STOK, STOK_STOK_BIRIM, BARKOD, AKTIF", stok & ", " & birim & ", '8691230000017', 1")
                Dim fiyat = MerkezdeEkle("STOK_STOK_BIRIM_FIYAT", "STOK_STOK_BIRIM, STOK_FIYAT_AD, FIYAT, DOVIZ_AD, KDV_DAHILMI", birim & ", 1, 42.5, 1, 1")
                Dim cari = MerkezdeEkle("CARI", "KOD, AD, AKTIF", "'AYR-MK', N'AYR Merkez Müşterisi', 1")
                MerkezdeEkle("CARI_ADRES", "CARI, AD, ADRES, AKTIF", cari & ", N'Merkez', N'Cumhuriyet Cad. 5', 1")
                Assert.Equal("", ServerdanAl())
                Assert.Equal("AYR Merkez Çayı|8691230000017", YerelDeger("SELECT S.AD + '|' + B.BARKOD FROM STOK AS S INNER JOIN STOK_BARKOD AS B ON B.STOK = S.ID WHERE S.ID = " & stok))
                Assert.Equal(42.5D, CDec(YerelDeger("SELECT F.FIYAT FROM STOK_STOK_BIRIM AS U INNER JOIN STOK_STOK_BIRIM_FIYAT AS F ON F.STOK_STOK_BIRIM = U.ID WHERE U.STOK = " & stok)))
                Assert.Equal("AYR Merkez Müşterisi|Cumhuriyet Cad. 5", YerelDeger("SELECT C.AD + '|' + A.ADRES FROM CARI AS C INNER JOIN CARI_ADRES AS A ON A.CARI = C.ID WHERE C.ID = " & cari))
                ' The price changes and the barcode is taken away; the shop's cursor stands at the last change it took.
                Merkez("UPDATE STOK_STOK_BIRIM_FIYAT SET FIYAT = 45 WHERE ID = " & fiyat)
                Merkez("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES, ISLEM, KULLANICI, KOD_PC) VALUES (" & fiyat & ", 2, 0, 0)")
                Merkez("DELETE FROM STOK_BARKOD WHERE ID = " & barkod)
                Merkez("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES, ISLEM, KULLANICI, KOD_PC, TABLO, ALAN) VALUES (" & barkod & ", 3, 0, 0, 'STOK_BARKOD', 'ID')")
                ' While the central office holds the shops, nothing comes.
                Merkez("DELETE FROM POS_SON_ALINAN")
                Merkez("INSERT INTO POS_SON_ALINAN (ID, DURDUR, SURE) VALUES (0, GETDATE(), 30)")
                Try
                    Assert.Equal(Sabitler.SabitText.BilgiAlimiMerkezTarafindanDurdurulmus, ServerdanAl())
                    Assert.Equal(42.5D, CDec(YerelDeger("SELECT FIYAT FROM STOK_STOK_BIRIM_FIYAT WHERE ID = " & fiyat)))
                Finally
                    Merkez("DELETE FROM POS_SON_ALINAN")
                End Try
                Assert.Equal("", ServerdanAl())
                Assert.Equal(45D, CDec(YerelDeger("SELECT FIYAT FROM STOK_STOK_BIRIM_FIYAT WHERE ID = " & fiyat)))
                Assert.Equal("0", YerelDeger("SELECT COUNT(*) FROM STOK_BARKOD WHERE ID = " & barkod))
                Assert.Equal(Merkez("SELECT MAX(ID) FROM SEQUNCES_DEGISIKLIK").ToString(), YerelDeger("SELECT ID FROM POS_SON_ALINAN"))
            End Sub)
    End Sub
    ''' <summary>A receipt of one product closed in cash on the sale screen (its cash key) for the customer of that name,
    ''' picked first on the list the customer button opens, once it has listed; returns its id.</summary>
    Private Shared Function CarininFisi(cari As String) As Long
        Dim b = YeniBarkod(), id = 0L
        Urun(b, "AYR Nakit Satış", 10D)
        Satista(Sub(f)
                    Okut(f, b)
                    id = f.Id
                    Kapatarak(Sub() Tikla(f.CariSecBtn, True),
                              Function(k)
                                  Dim s = TryCast(k, CariSecFrm)
                                  If s IsNot Nothing AndAlso s.CARI_GRD.Visible AndAlso s.DialogResult = DialogResult.None Then
                                      s.CARI_GW.FocusedRowHandle = Enumerable.Range(0, s.CARI_GW.RowCount).First(Function(r) Equals(s.CARI_GW.GetRowCellValue(r, "AD"), cari))
                                      Tikla(s.OK)
                                  End If
                                  Return s IsNot Nothing
                              End Function)
                    Kapatarak(Sub()
                                  Tikla(f.KT_NAKIT)
                                  Bekle(Function() f.Id = 0)
                              End Sub, Function(k) TypeOf k Is TahsilatFrm)
                End Sub)
        Return id
    End Function

    <Fact>
    Public Sub EskiVeriler_SentReceiptsOlderThan60DaysGo_UnsentAndRecentOnesStay()
        ' Three receipts closed on the sale screen and taken to the central database by the background sending; then a
        ' fourth, closed while the central database cannot be reached, stays unsent.
        Dim b = YeniBarkod()
        Urun(b, "AYR Eski Veri", 10D)
        Dim fisler = Enumerable.Range(0, 3).Select(Function(i) EkrandaKapanan(BelgeTipi.Tip.PAREKEDE_FIS, "", "", b)).ToList()
        Gonderilen(fisler.ToArray())
        Dim merkez = Sabitler.DblServer.ServerConnectionStringBuilder.DataSource
        Sabitler.DblServer.ServerConnectionStringBuilder.DataSource = "127.0.0.1,9"
        Try
            fisler.Insert(2, EkrandaKapanan(BelgeTipi.Tip.PAREKEDE_FIS, "", "", b))
            ' Closed 70, 65, 70 and 10 days ago.
            For i = 0 To 3
                Yerel("UPDATE POS_GECICI SET TARIH = DATEADD(DAY, -" & {70, 65, 70, 10}(i) & ", TARIH) WHERE ID = " & fisler(i))
            Next
            ' AnaFrm's background worker, when the clean-up of old data is on.
            Call New EskiPosBilgileriniSil().Yap()
        Finally
            Sabitler.DblServer.ServerConnectionStringBuilder.DataSource = merkez
        End Try
        Dim kalanlar = Function(tablo As String, kolon As String) fisler.Select(Function(id) YerelDeger("SELECT COUNT(*) FROM " & tablo & " WHERE " & kolon & " = " & id)).ToArray()
        ' The two sent 60 days ago and more are gone with their lines and payments; the unsent and the recent stay.
        Assert.Equal({"0", "0", "1", "1"}, kalanlar("POS_GECICI", "ID"))
        Assert.Equal({"0", "0", "1", "1"}, kalanlar("POS_GECICI_DETAY", "POS_GECICI"))
        Assert.Equal({"0", "0", "1", "1"}, kalanlar("POS_TAHSILATLAR", "POS_GECICI"))
    End Sub
    <Fact>
    Public Sub CariToServer_TheShopsNewCustomerGetsACentralId_AndItsReceiptNamesIt_AnUnknownOneWaits()
        OturumAc()
        ' A customer group and a district of the shop; a customer the central office sends the shop (it deletes it below).
        Dim grup = YeniId("CARI_GRUP"), ilce = YeniId("ILILCE"), gidecek As Long
        Yerel("INSERT INTO CARI_GRUP (ID, AD, AKTIF, POS_EKRANIDA_GOZUKUR, USTID) VALUES (" & grup & ", N'AYR Grup', 1, 1, 0)")
        Yerel("INSERT INTO ILILCE (ID, USTID, AD) VALUES (" & ilce & ", 0, N'AYR İlçe')")
        EszamanlamaIle(Sub()
                           gidecek = MerkezdeEkle("CARI", "KOD, AD, AKTIF", "'AYR-GC', N'AYR Giden Müşteri', 1")
                           MerkezdeEkle("CARI_ADRES", "CARI, AD, ADRES, AKTIF", gidecek & ", N'Ev', N'Bahariye Cad. 3', 1")
                           Assert.Equal("", ServerdanAl())
                       End Sub)
        ' The cashier adds a customer on the customer screen (as the customer list's new button opens it): the shop's own ids.
        Using c As New Carifrm
            Goster(c)
            c.cariAd.Text = "AYR Dükkan Müşterisi"
            c.cariGrupTxt.EditValue = grup
            c.adresText0.Text = "Moda Cad. 7"
            c.ilIlce0.EditValue = ilce
            MesajlariKapat(Sub() c.OK.PerformClick(), c)
        End Using
        ' A receipt closed on the sale screen for each customer.
        Dim fis = CarininFisi("AYR Dükkan Müşterisi"), kayip = CarininFisi("AYR Giden Müşteri")
        Dim yerelCari = CLng(YerelDeger("SELECT CARI FROM POS_GECICI WHERE ID = " & fis))
        EszamanlamaIle(
            Sub()
                ' The central office deletes its customer and the shop takes that: its receipt names a customer neither here nor there.
                Merkez("DELETE FROM CARI WHERE ID = " & gidecek)
                Merkez("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES, ISLEM, KULLANICI, KOD_PC, TABLO, ALAN) VALUES (" & gidecek & ", 3, 0, 0, 'CARI', 'ID')")
                Assert.Equal("", ServerdanAl())
                ' As FisiKapat.KaydetFis does before it sends a receipt; the customer screen gave the customer its client ids.
                Dim istemci = YerelDeger("SELECT CLIENT_ID FROM CARI WHERE ID = " & yerelCari)
                Assert.True(Utility.Util.IsGuid(istemci))
                Assert.True(New CariToServer(fis).Start())
                ' On the central database: the customer and its address under ids of its own sequence, logged as new.
                Dim merkezCari = CLng(Merkez("SELECT ID FROM CARI WHERE CLIENT_ID = '" & istemci & "'"))
                Assert.NotEqual(yerelCari, merkezCari)
                Assert.Equal("CARI", Merkez("SELECT TABLO FROM SEQUNCES WHERE ID = " & merkezCari))
                Dim merkezAdres = CLng(Merkez("SELECT ID FROM CARI_ADRES WHERE ADRES <> '' AND CARI = " & merkezCari))
                Assert.Equal("AYR Dükkan Müşterisi|Moda Cad. 7", Merkez("SELECT C.AD + '|' + A.ADRES FROM CARI AS C INNER JOIN CARI_ADRES AS A ON A.CARI = C.ID WHERE A.ID = " & merkezAdres))
                Assert.Equal(2, CInt(Merkez("SELECT COUNT(*) FROM SEQUNCES_DEGISIKLIK WHERE ISLEM = 1 AND KOD_PC = " & Sabitler.PcId & " AND SEQUNCES IN (" & merkezCari & ", " & merkezAdres & ")")))
                ' The receipt now names the central customer, which the shop took back.
                Assert.Equal(merkezCari & "|" & merkezAdres, YerelDeger("SELECT CAST(CARI AS NVARCHAR(20)) + '|' + CAST(CARI_ADRES AS NVARCHAR(20)) FROM POS_GECICI WHERE ID = " & fis))
                Assert.Equal("AYR Dükkan Müşterisi", YerelDeger("SELECT AD FROM CARI WHERE ID = " & merkezCari))
                ' The unknown customer's receipt is held back and nothing of it is sent.
                Dim oncekiSayi = Merkez("SELECT COUNT(*) FROM CARI").ToString()
                Assert.False(New CariToServer(kayip).Start())
                Assert.False(New CariToServer(kayip).Start())
                Assert.Equal(oncekiSayi, Merkez("SELECT COUNT(*) FROM CARI").ToString())
            End Sub)
    End Sub
    <Fact>
    Public Sub CariLocalToServer_ACustomerTheCentralOfficeHasByItsClientId_ItsReceiptWithoutAnAddressNamesTheCentralOne()
        OturumAc()
        Dim yerelCari = YeniId("CARI"), fis = YeniId("POS_GECICI"), istemci = Guid.NewGuid().ToString()
        Yerel("INSERT INTO CARI (ID, AD, AKTIF, CLIENT_ID) VALUES (" & yerelCari & ", N'AYR Bilinen Müşteri', 1, '" & istemci & "')")
        Yerel("INSERT INTO POS_GECICI (ID, PC_ID, CARI, CARI_ADRES) VALUES (" & fis & ", " & Sabitler.PcId & ", " & yerelCari & ", 0)")
        EszamanlamaIle(
            Sub()
                ' The central office has the customer under an id of its own, and (as the login's sync has it do) a client
                ' id on every customer and address.
                Dim merkezCari = MerkezdeEkle("CARI", "AD, AKTIF, CLIENT_ID", "N'AYR Bilinen Müşteri', 1, '" & istemci & "'")
                Merkez("EXEC SET_POS_CLIENT")
                Assert.True(New CariLocalToServer(fis, False).Start())
                Assert.Equal(merkezCari & "|0", YerelDeger("SELECT CAST(CARI AS NVARCHAR(20)) + '|' + CAST(CARI_ADRES AS NVARCHAR(20)) FROM POS_GECICI WHERE ID = " & fis))
            End Sub)
    End Sub
    ''' <summary>
    ''' The Uyumsoft integrator's WCF service at the address of P_POS's config (127.0.0.1:8090/Uyumsoft/Integration):
    ''' answers SendInvoice with the next number under the UUID of the UBL it got, as its SOAP reply. Keeps what it got.
    ''' </summary>
    Private NotInheritable Class UyumsoftEntegrator
        Implements IDisposable
        Private ReadOnly _dinleyici As New Net.HttpListener()
        Public ReadOnly Gelenler As New Concurrent.ConcurrentQueue(Of String)

        Public Sub New()
            _dinleyici.Prefixes.Add("http://127.0.0.1:8090/Uyumsoft/")
            _dinleyici.Prefixes.Add("http://127.0.0.1:8090/UyumsoftGiderPusulasi/")
            _dinleyici.Start()
            Dim t As New Threading.Thread(AddressOf Dinle) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Dinle()
            Dim sira = 0
            Do While _dinleyici.IsListening
                Dim c As Net.HttpListenerContext
                Try
                    c = _dinleyici.GetContext()
                Catch
                    Return
                End Try
                Dim govde As String
                Using r As New IO.StreamReader(c.Request.InputStream)
                    govde = r.ReadToEnd()
                End Using
                Gelenler.Enqueue(govde)
                Dim istek = XDocument.Parse(govde)
                Dim uuid = istek.Descendants().First(Function(e) e.Name.LocalName = "UUID").Value
                Dim onek = istek.Descendants().First(Function(e) e.Name.LocalName = "ID" AndAlso {"Invoice", "ExpenseReceipt"}.Contains(e.Parent.Name.LocalName)).Value
                sira += 1
                ' An expense voucher is saved as a draft (SaveAsDraft); an invoice is sent (SendInvoice).
                Dim cevap = "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body>" & If(c.Request.Url.AbsolutePath.Contains("GiderPusulasi"),
                            "<SaveAsDraftResponse xmlns=""http://tempuri.org/""><SaveAsDraftResult IsSucceded=""true"" Message=""""><Value DocumentId=""" & uuid & """ ExpenseReceiptNumber=""" & onek & sira.ToString("D9") & """/></SaveAsDraftResult></SaveAsDraftResponse>",
                            "<SendInvoiceResponse xmlns=""http://tempuri.org/""><SendInvoiceResult IsSucceded=""true"" Message=""""><Value Id=""" & uuid & """ Number=""" & onek & sira.ToString("D9") & """/></SendInvoiceResult></SendInvoiceResponse>") &
                            "</s:Body></s:Envelope>"
                Dim bayt = Text.Encoding.UTF8.GetBytes(cevap)
                c.Response.ContentType = "text/xml; charset=utf-8"
                c.Response.OutputStream.Write(bayt, 0, bayt.Length)
                c.Response.Close()
            Loop
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _dinleyici.Close()
        End Sub
    End Class

    ''' <summary>
    ''' The test thread with no synchronization context while it lives. With one on the calling thread (xunit's, or the
    ''' WinForms one of a program's screen), Mono's WCF client here now and then waits out its one-minute time-out for a
    ''' reply that the service had already sent; with none it never did (2,700 calls).
    ''' </summary>
    Private NotInheritable Class Baglamsiz
        Implements IDisposable
        Private ReadOnly _onceki As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Private ReadOnly _kur As Boolean = WindowsFormsSynchronizationContext.AutoInstall

        Public Sub New()
            WindowsFormsSynchronizationContext.AutoInstall = False
            Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Threading.SynchronizationContext.SetSynchronizationContext(_onceki)
            WindowsFormsSynchronizationContext.AutoInstall = _kur
        End Sub
    End Class

    <Fact>
    Public Sub EArsiv_ThroughUyumsoftsWcfService_GetsTheNumberOfTheLocationsSeries()
        OturumAc()
        Dim b = EUrun("AYR Simit", 5D)
        Using uyumsoft As New UyumsoftEntegrator()
            Dim onceki = FactoryFatura.GetInstance.Gonderici
            ' A sender of the Uyumsoft integrator (1) with its e-archive series for this location.
            Yerel("INSERT INTO EBELGE (LOKASYON, AD, VERGI_NUMARASI, VERGI_DAIRESI, ADRES, ILCE, IL, ENTEGRATOR, E_FATURA, FATURA_KULLANICI_ADI, FATURA_SIFRE) VALUES (" &
                  Sabitler.Lokasyon & ", N'AYR Uyum Gıda Ltd', '4650012346', N'Kozyatağı', N'Atatürk Cad. 3', N'Kadıköy', N'İstanbul', 1, 1, N'ayr-uyum', N'sifre')")
            Yerel("INSERT INTO EBELGE_FIRMA_ADRES (ADRES, IL, ILCE) VALUES (N'AYR Atatürk Cad. 3', N'İstanbul', N'Kadıköy')")
            Yerel("INSERT INTO E_FATURA_SERILERI (SERI, FK_EBELGE_TIPI, LOKASYON) VALUES (N'UYA', 2, " & Sabitler.Lokasyon & ")")
            GondericiManege.SetNull()
            FactoryFatura.GetInstance.Gonderici = GondericiManege.WithLokasyon(Sabitler.Lokasyon).Gonderici
            Try
                ' Two e-archive invoices to a person, closed on the sale screen. A sender without e-receipts sends each one as
                ' it prints it (Yaz.Fatura): the receipt to the central database, then its e-document.
                Dim fisler = {EkrandaKapanan(BelgeTipi.Tip.E_ARSIV_ELEKTRONIK, "11111111111", "AYR Uyum Müşterisi", b),
                              EkrandaKapanan(BelgeTipi.Tip.E_ARSIV_ELEKTRONIK, "11111111111", "AYR Uyum Müşterisi", b, b)}
                GonderimDurmusken(
                    Sub()
                        Using baglamsiz As New Baglamsiz()
                            For Each id In fisler
                                Dim sonuc As Yaz.ResultSave = Nothing
                                MesajlariKapat(Sub() sonuc = Yaz.GetInstance.FaturayiServereYazEntagratoreYolla(id, CLng(YerelDeger("SELECT CARI FROM POS_GECICI WHERE ID = " & id))))
                                Assert.True(sonuc.FisId > 0)
                                Assert.Equal("", sonuc.ErrorMesage)
                            Next
                        End Using
                    End Sub)
                Assert.Equal(2, uyumsoft.Gelenler.Count)
                For Each id In fisler
                    Dim fis = YerelDeger("SELECT FIS FROM POS_GECICI WHERE ID = " & id)
                    Dim uuid = YerelDeger("SELECT E_FATURA_GIDIS_KODU_GECICI FROM FIS WHERE ID = " & fis)
                    Dim no = YerelDeger("SELECT BELGE_NUMARASI FROM POS_GECICI WHERE ID = " & id)
                    Assert.Matches("^UYA\d{9}$", no)
                    Assert.Equal(no & "|" & uuid, YerelDeger("SELECT BELGENO + '|' + E_FATURA_GIDIS_KODU FROM FIS WHERE ID = " & fis))
                    Assert.Contains(uyumsoft.Gelenler, Function(g) g.Contains(uuid) AndAlso g.Contains("AYR Uyum Müşterisi"))
                Next
            Finally
                FactoryFatura.GetInstance.Gonderici = onceki
                Yerel("DELETE FROM EBELGE WHERE AD = N'AYR Uyum Gıda Ltd'")
                Yerel("DELETE FROM EBELGE_FIRMA_ADRES WHERE ADRES = N'AYR Atatürk Cad. 3'")
                Yerel("DELETE FROM E_FATURA_SERILERI WHERE SERI = N'UYA'")
                GondericiManege.SetNull()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Gonder_ClosedReceiptsGoToTheCentralDatabaseUnderItsIds_AndAreMarkedSent()
        OturumAc()
        ' Two products priced in kuruş, VAT 10 % included.
        Dim vergi = YeniId("STOK_VERGI")
        Yerel("INSERT INTO STOK_VERGI (ID, AD, KDV_PAREKENDE) VALUES (" & vergi & ", N'AYR %10', 10)")
        Dim b1 = EUrun("AYR Gönderilen Simit", 7.5D), b2 = EUrun("AYR Gönderilen Çay", 12.25D)
        Yerel("UPDATE STOK SET STOK_VERGI = " & vergi & " WHERE ID IN (SELECT STOK FROM STOK_BARKOD WHERE BARKOD IN ('" & b1 & "', '" & b2 & "'))")
        GonderimDurmusken(
            Sub()
                EszamanlamaIle(
                    Sub()
                        ' Two receipts closed on the sale screen; the background sending that each sets going is held again: they
                        ' wait for the send below.
                        Dim fisler = {EkrandaKapanan(BelgeTipi.Tip.PAREKEDE_FIS, "", "", b1, b1), EkrandaKapanan(BelgeTipi.Tip.PAREKEDE_FIS, "", "", b2)}
                        GonderimiDurdur()
                        ' AnaFrm's sending worker, as its timer runs it.
                        Dim ana = DirectCast(GetType(AnaFrm).Assembly.GetType("P_POS.My.MyProject", True).GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing), Object)
                        Dim f = DirectCast(ana.GetType().GetProperty("AnaFrm").GetValue(ana), AnaFrm)
                        Dim gonder = Sub()
                                         Dim sonuc As New WorkerParameters()
                                         f.WorkerGonder.RunWorkerAsync(sonuc)
                                         Dim sure = Diagnostics.Stopwatch.StartNew()
                                         Do While f.WorkerGonder.IsBusy AndAlso sure.ElapsedMilliseconds < 60000
                                             Application.DoEvents()
                                             Threading.Thread.Sleep(10)
                                         Loop
                                         Assert.False(f.WorkerGonder.IsBusy)
                                         Assert.True(sonuc.BaglantiVarmi)
                                     End Sub
                        gonder()
                        For Each beklenen In {(fisler(0), {13.64D, 1.36D, 15D, 0D}, b1), (fisler(1), {11.14D, 1.11D, 12.25D, 0D}, b2)}
                            Dim id = beklenen.Item1, toplamlar = beklenen.Item2, satir = beklenen.Item3
                            ' The shop's receipt names the central document; that document has its id from the central sequence.
                            Assert.Equal("True", YerelDeger("SELECT CASE WHEN ANA_DATAYA_ISLENDI = 1 THEN 'True' ELSE 'False' END FROM POS_GECICI WHERE ID = " & id))
                            Dim belge = CLng(YerelDeger("SELECT FIS FROM POS_GECICI WHERE ID = " & id))
                            Assert.Equal("FIS", Merkez("SELECT TABLO FROM SEQUNCES WHERE ID = " & belge))
                            ' Its totals keep their kuruş (the shipped two digits): net, VAT, total, no rounding difference.
                            Assert.Equal(toplamlar, {"SATIR_TOPLAM", "KDV_TOPLAM", "GENELTOPLAM", "YUVARLAMA"}.Select(
                                         Function(k) CDec(Merkez("SELECT " & k & " FROM FIS WHERE ID = " & belge & " AND YAZAR_KASA_FIS_NO = " & id))))
                            Assert.Equal(satir, Merkez("SELECT MAX(BARKOD) FROM FIS_DETAY WHERE FIS = " & belge))
                            Assert.Equal(1, CInt(Merkez("SELECT COUNT(*) FROM FIS_POS WHERE FIS = " & belge)))
                            Assert.True(CInt(Merkez("SELECT COUNT(*) FROM FINANS WHERE FIS = " & belge)) > 0)
                            ' Nothing of it was written to the shop's own document tables.
                            Assert.Equal("0", YerelDeger("SELECT COUNT(*) FROM FIS WHERE YAZAR_KASA_FIS_NO = " & id))
                        Next
                        ' The Z report taken afterwards numbers the receipts; the next run writes the Z number on the central documents.
                        Yerel("UPDATE POS_GECICI SET Z_NO = 4242 WHERE ID IN (" & String.Join(",", fisler) & ")")
                        gonder()
                        For Each id In fisler
                            Assert.Equal("4242", Merkez("SELECT Z_NO FROM FIS_POS WHERE FIS = " & YerelDeger("SELECT FIS FROM POS_GECICI WHERE ID = " & id) & " AND PC_ID = " & Sabitler.PcId))
                            Assert.Equal("True", YerelDeger("SELECT CASE WHEN Z_NO_ISLENDI = 1 THEN 'True' ELSE 'False' END FROM POS_GECICI WHERE ID = " & id))
                        Next
                    End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub EGiderPusulasi_IsSavedAtUyumsoftAsADraft_UnderTheReceiptsEttn()
        OturumAc()
        ' Two vouchers closed on the sale screen by a cashier with the expense-voucher right: goods bought from a person
        ' without a tax office, the seller typed on the payment screen.
        Dim fisler As New Dictionary(Of String, Long)
        Yerel("UPDATE CARI_PERSONEL SET GIDER_PUSULASI = 1 WHERE SIFRE = '123456'")
        TahsilatTests.YenidenGiris()
        Try
            GonderimDurmusken(Sub()
                                  For Each etiket In {"AYR-GP1", "AYR-GP2"}
                                      Dim b = EUrun(etiket, 125D)
                                      fisler(etiket) = EkrandaKapanan(BelgeTipi.Tip.GIDER_PUSULASI, "11111111111", "AYR Çiftçi Ali", b, b)
                                  Next
                              End Sub)
        Finally
            Yerel("UPDATE CARI_PERSONEL SET GIDER_PUSULASI = 0 WHERE SIFRE = '123456'")
            TahsilatTests.YenidenGiris()
        End Try
        Using uyumsoft As New UyumsoftEntegrator(), baglamsiz As New Baglamsiz()
            Yerel("INSERT INTO EBELGE (LOKASYON, AD, VERGI_NUMARASI, VERGI_DAIRESI, ADRES, ILCE, IL, ENTEGRATOR, E_FATURA, FATURA_KULLANICI_ADI, FATURA_SIFRE) VALUES (" &
                  Sabitler.Lokasyon & ", N'AYR Gider Gıda Ltd', '4650012347', N'Kozyatağı', N'Atatürk Cad. 4', N'Kadıköy', N'İstanbul', 1, 1, N'ayr-gider', N'sifre')")
            Yerel("INSERT INTO EBELGE_FIRMA_ADRES (ADRES, IL, ILCE) VALUES (N'AYR Atatürk Cad. 4', N'İstanbul', N'Kadıköy')")
            GondericiManege.SetNull()
            Try
                Dim gider = UyumsoftEGiderPusulasi.GetInstance(GondericiManege.WithLokasyon(Sabitler.Lokasyon).Gonderici)
                For Each etiket In fisler.Keys
                    Dim f = fisler(etiket)
                    Dim sonuc = gider.TaslakKaydet(f, Nothing)
                    Assert.Null(sonuc.ErrorMesage)
                    ' The receipt keeps the document's UUID; the integrator answered with it and the voucher's number.
                    Assert.Equal(YerelDeger("SELECT E_FATURA_GIDIS_KODU_GECICI FROM POS_GECICI WHERE ID = " & f), sonuc.Uid)
                    Assert.Matches("^GIP\d{9}$", sonuc.BelgeNo)
                    Assert.Contains(uyumsoft.Gelenler, Function(g) g.Contains(sonuc.Uid) AndAlso g.Contains("AYR Çiftçi Ali") AndAlso g.Contains(etiket))
                Next
                ' A receipt that is not there is not sent.
                Dim n = uyumsoft.Gelenler.Count
                Assert.Contains("fiş bulunamadı", gider.TaslakKaydet(-4242, Nothing).ErrorMesage)
                Assert.Equal(n, uyumsoft.Gelenler.Count)
            Finally
                Yerel("DELETE FROM EBELGE WHERE AD = N'AYR Gider Gıda Ltd'")
                Yerel("DELETE FROM EBELGE_FIRMA_ADRES WHERE ADRES = N'AYR Atatürk Cad. 4'")
                GondericiManege.SetNull()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CihazTanimi_SavedWithoutOpeningTheVoucherList_KeepsTheStoredVouchers()
        OturumAc()
        Yerel("INSERT INTO CARI (KOD, AD, AKTIF, BANAK_AQ) VALUES ('AYR-Y3', N'AYR Yemek Kartı C', 1, '903')")
        Dim cek = YerelDeger("SELECT MAX(ID) FROM CARI WHERE KOD = 'AYR-Y3'")
        Dim onceki = YerelDeger("SELECT ISNULL(CAST(YAZARKASA_MARKASI AS NVARCHAR(10)), 'NULL') FROM PC_AD WHERE ID = " & Sabitler.PcId)
        Try
            Yerel("UPDATE PC_AD SET YUKLU_YEMEK_CEKLERI = '" & cek & "' WHERE ID = " & Sabitler.PcId)
            Dim f As CihazTanimi
            Using satis As New Pos_ekrani()
                satis.Yeni(Nothing, 0, 0, -1, "", "")
                Goster(satis)
                MesajlariKapat(Sub() satis.Aranan.Text = "9002032077-VERA", satis)
                f = Application.OpenForms.OfType(Of CihazTanimi)().Single()
            End Using
            Try
                ' The stored voucher shows ticked; the list stays closed and the register is saved.
                Assert.True(f.YemekCekiPanel.Controls.Cast(Of DevExpress.XtraEditors.CheckEdit)().Single(Function(c) CStr(c.Tag) = cek).Checked)
                f.IP_txt.Text = "127.0.0.1"
                f.PORT_txt.Text = "5555"
                f.YAZARKASA_SERINO_txt.Text = "VR0000012345"
                MesajlariKapat(Sub() f.Kaydet.PerformClick(), f)
            Finally
                f.Dispose()
            End Try
            Assert.Equal("1|" & cek, YerelDeger("SELECT CAST(YAZARKASA_MARKASI AS NVARCHAR(10)) + '|' + YUKLU_YEMEK_CEKLERI FROM PC_AD WHERE ID = " & Sabitler.PcId))
        Finally
            Yerel("UPDATE PC_AD SET YAZARKASA_MARKASI = " & If(onceki = "NULL", "NULL", onceki) & ", IP = NULL, PORT = NULL, YAZARKASA_SERINO = NULL, BANKA_VARMI = NULL, YUKLU_YEMEK_CEKLERI = NULL WHERE ID = " & Sabitler.PcId)
            Giris.GirisKontrol()
        End Try
    End Sub

    <Fact>
    Public Sub EBelgeDurumu_OnePollOfArchiveAndInvoiceUuids_AsksSuperForBoth()
        OturumAc()
        ' An e-archive receipt (print type 4) sent under its UUID, and an e-invoice's UUID.
        Dim arsiv = Guid.NewGuid().ToString(), fatura = Guid.NewGuid().ToString()
        Assert.True(Sabitler.DblServer.SaveRow("INSERT INTO FIS (ID, FIS_BASIM_TIPI, E_FATURA_GIDIS_KODU) SELECT ISNULL(MAX(ID), 0) + 1, 4, '" & arsiv & "' FROM FIS"))
        Using super As New SuperEntegrator()
            SuperGondericisiyle(
                Sub()
                    Dim liste As New StatusList()
                    liste.Add(0, arsiv)
                    liste.Add(0, fatura)
                    FactoryFatura.GetInstance.Instance().GetStatus(liste)
                    Dim sorulan = Function(yol As String) super.Gelenler.Where(Function(g) g.Key = yol).SelectMany(Function(g) g.Value("uuidList").Values(Of String)()).ToList()
                    Assert.Equal({arsiv}, sorulan("archive/status"))
                    Assert.Equal({fatura}, sorulan("invoice/status"))
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EfisAyari_Hayir_TurnsTheSendersEReceiptsOff()
        OturumAc()
        ' The app setting efis=HAYIR, read as the program's start reads it for a sender with e-receipts. Mono builds
        ' AppSettings anew from its configuration object at each read, so the setting goes into that object.
        Dim sistem = GetType(Configuration.ConfigurationManager).GetProperty("ConfigurationSystem", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim ayarlar = DirectCast(sistem.GetType().GetProperty("Configuration", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(sistem), Configuration.Configuration).AppSettings.Settings
        Dim fabrika = FactoryFatura.GetInstance
        Dim onceki = fabrika.Gonderici
        Dim oku = Sub() MesajlariKapat(Sub() GetType(FactoryFatura).GetMethod("SetSetting", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(fabrika, Nothing))
        ayarlar.Add("efis", "HAYIR")
        Try
            fabrika.Gonderici = New EFaturaUtil.GondericiInfo With {.EFis = True, .EFatura = True, .FisKullaniciAdi = "ayr", .FisSifre = "sifre"}
            oku()
            Assert.Equal("", fabrika.Gonderici.FisKullaniciAdi)
            Assert.False(fabrika.Gonderici.EFis)
        Finally
            ayarlar.Remove("efis")
            ' The start's sender and its settings again.
            fabrika.Gonderici = onceki
            oku()
        End Try
    End Sub
End Class
