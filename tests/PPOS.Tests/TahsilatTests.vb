Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports P_POS
Imports Xunit

''' <summary>Payment (TahsilatFrm), the closed receipt (FisiKapat, FinansKapat), the fiscal register and its X/Z reports.</summary>
Public Class TahsilatTests
    ''' <summary>Runs the SQL on the program's LOCAL or SERVER database and returns its first result.</summary>
    Private Shared Function Sorgu(baglanti As String, sql As String, ParamArray degerler As Object()) As DataTable
        Using c As New SqlConnection(ConfigurationManager.ConnectionStrings(baglanti).ConnectionString)
            c.Open()
            Using k As New SqlCommand(sql, c)
                For i = 0 To degerler.Length - 1
                    k.Parameters.AddWithValue("@p" & i, degerler(i))
                Next
                Dim t As New DataTable()
                Using r = k.ExecuteReader()
                    t.Load(r)
                End Using
                Return t
            End Using
        End Using
    End Function

    ''' <summary>The program's default instance of a form (My.Forms), as the program itself reaches it.</summary>
    Private Shared Function Varsayilan(Of T As Form)() As T
        Dim forms = GetType(AnaFrm).Assembly.GetType("P_POS.My.MyProject", True).GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Return DirectCast(forms.GetType().GetProperty(GetType(T).Name).GetValue(forms), T)
    End Function

    ''' <summary>The sale screen (the program's own instance) with a new receipt, of the customer when one is given (as a
    ''' caller's receipt is opened): a product of that price made under a new barcode and sold in that quantity.</summary>
    Private Shared Function Ekran(ad As String, fiyat As Decimal, miktar As Decimal, Optional cari As Long = 0) As Pos_ekrani
        Dim b = YeniBarkod()
        Urun(b, ad, fiyat)
        Dim f = SatisEkrani()
        If cari <> 0 Then f.Yeni(Nothing, cari)
        Sat(f, 0, Tuple.Create(b, miktar))
        Return f
    End Function

    ''' <summary>Sells the products on the sale screen, each in its quantity (the multiply key, then the barcode), and pays
    ''' the receipt on the payment screen by the payment button of that id (0: it stays open); returns the receipt's id.</summary>
    Friend Shared Function Sat(f As Pos_ekrani, banka As Long, ParamArray satirlar As Tuple(Of String, Decimal)()) As Long
        For Each u In satirlar
            f.Aranan.Text = u.Item2.ToString()
            Tus(f.Aranan, Keys.Multiply)
            Okut(f, u.Item1)
        Next
        Dim id = f.Id
        If banka <> 0 Then Ode(f, Sub(tf) Tikla(Kart(tf, TahsilatButonInfo.Tip.BANKA, banka)))
        Return id
    End Function

    ''' <summary>Runs the job while timers answer the screens it opens: each screen of a handled type once, by its handler, each
    ''' other new form (the program's messages) is closed. One timer a handler: a timer does not tick again while its handler waits
    ''' in a modal screen. An assertion made on a screen fails the test (and closes that screen).</summary>
    Private Shared Sub Pencerelerle(is_ As Action, ParamArray islemler As KeyValuePair(Of Type, Action(Of Form))())
        Dim ana = Application.OpenForms.Cast(Of Form).ToList()
        Dim gorulen As New List(Of Form)
        Dim hata As Exception = Nothing
        Dim zamanlayicilar As New List(Of Timer)
        Dim kapatici As New Timer With {.Interval = 100}
        AddHandler kapatici.Tick, Sub()
                                      For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Not ana.Contains(x) AndAlso Not islemler.Any(Function(i) i.Key.IsInstanceOfType(x))).ToList()
                                          k.Close()
                                      Next
                                  End Sub
        zamanlayicilar.Add(kapatici)
        For Each islem In islemler
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso islem.Key.IsInstanceOfType(x) AndAlso Not gorulen.Contains(x)).ToList()
                                       gorulen.Add(k)
                                       Try
                                           islem.Value.Invoke(k)
                                       Catch ex As Exception
                                           hata = ex
                                           k.Close()
                                       End Try
                                   Next
                               End Sub
            zamanlayicilar.Add(t)
        Next
        Try
            zamanlayicilar.ForEach(Sub(t) t.Start())
            is_()
        Finally
            zamanlayicilar.ForEach(Sub(t) t.Dispose())
        End Try
        If hata IsNot Nothing Then Throw hata
    End Sub

    ''' <summary>A handler for Pencerelerle: what the cashier does on a screen of type T.</summary>
    Private Shared Function Ile(Of T As Form)(islem As Action(Of T)) As KeyValuePair(Of Type, Action(Of Form))
        Return New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(k) islem(DirectCast(k, T)))
    End Function

    ''' <summary>Presses the sale screen's payment button and does on the payment screen (and the ones it opens) what the cashier does.</summary>
    Friend Shared Sub Ode(f As Pos_ekrani, kasiyer As Action(Of TahsilatFrm), ParamArray digerleri As KeyValuePair(Of Type, Action(Of Form))())
        Dim yapildi = False
        Pencerelerle(Sub() Tikla(f.KT_TAHSILAT), {Ile(Of TahsilatFrm)(Sub(tf)
                                                                        yapildi = True
                                                                        kasiyer(tf)
                                                                    End Sub)}.Concat(digerleri).ToArray())
        Assert.True(yapildi)
    End Sub

    ''' <summary>The payment screen's button of that kind (and id, when given).</summary>
    Friend Shared Function Kart(tf As TahsilatFrm, tip As TahsilatButonInfo.Tip, Optional id As Long = 0) As MyTahsilatButon
        Return tf.panelKartlar.Controls.OfType(Of MyTahsilatButon)().First(Function(b) b.Info.KartTipi = tip AndAlso (id = 0 OrElse b.Info.Id = id))
    End Function

    ''' <summary>Logs the cashier (or the staff member of that password) in again and drops the payment screen, as the program
    ''' starts: the payment buttons are read at login and laid out when the payment screen is first made.</summary>
    Friend Shared Sub YenidenGiris(Optional kod As String = "123456")
        MesajlariKapat(Sub()
                           Using sifre As New QUALALIA.SifreGirisFrm(False)
                               Assert.True(sifre.KullaniciBilgileriniVer(kod))
                           End Using
                       End Sub)
        Dim forms = GetType(AnaFrm).Assembly.GetType("P_POS.My.MyProject", True).GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        forms.GetType().GetProperty("TahsilatFrm").SetValue(forms, Nothing)
    End Sub

    Private Shared Function YeniId(tablo As String) As Long
        Return CLng(Sorgu("LOCAL", "EXEC SEQUENS_VER_POS @TABLO=@p0, @KOD_PC=@p1", tablo, Sabitler.PcId).Rows(0)(0))
    End Function

    ''' <summary>The FINANS_DETAY rows of the receipt's document, summed by FINANS_ISLEM_TURU.</summary>
    Private Shared Function Finans(id As Long) As Dictionary(Of Integer, Decimal)
        Return Sorgu("LOCAL", "SELECT FINANS_ISLEM_TURU, SUM(TUTAR) FROM FINANS_DETAY WHERE FIS IN (SELECT ID FROM FIS WHERE YAZAR_KASA_FIS_NO = @p0 AND YAZAR_KASA_NO = @p1) GROUP BY FINANS_ISLEM_TURU", id, Sabitler.PcId).
            Rows.Cast(Of DataRow).ToDictionary(Function(r) CInt(r(0)), Function(r) CDec(r(1)))
    End Function

    <Fact>
    Public Sub Nakit_ParaUstuyle_FisKapanirYeniFisBaslarMerkezBelgesiYazilir()
        OturumAc()
        Dim f = Ekran("TAH-NAKIT", 30D, 2D)
        Dim id = f.Id
        Assert.Equal(60D, f.LabelKalan.NumericValue)
        Ode(f, Sub(tf)
                   ' 100 handed over for 60: 40 change.
                   tf.txtParaTutari.Text = "100"
                   Assert.Equal(40D, CDec(tf.txtParaUstuTutar.Text))
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT))
               End Sub)
        ' The receipt is closed and a new one starts.
        Assert.Equal(0L, f.Id)
        Assert.Equal(0, f.urunlerPanel.Controls.Count)
        Dim fis = Sorgu("LOCAL", "SELECT KAPANDI, ODENEN_TUTAR FROM POS_GECICI WHERE ID = @p0", id).Rows(0)
        Assert.True(CBool(fis("KAPANDI")))
        Assert.Equal(60D, CDec(fis("ODENEN_TUTAR")))
        Dim odeme = Sorgu("LOCAL", "SELECT KART_ID, AD, ALACAK, PARA_USTU FROM POS_TAHSILATLAR WHERE POS_GECICI = @p0", id)
        Assert.Equal(1, odeme.Rows.Count)
        Assert.Equal(Sabitler.KullaniciKasasi, CLng(odeme.Rows(0)("KART_ID")))
        Assert.Equal("NAKIT", CStr(odeme.Rows(0)("AD")))
        Assert.Equal(60D, CDec(odeme.Rows(0)("ALACAK")))
        Assert.Equal(40D, CDec(odeme.Rows(0)("PARA_USTU")))
        ' The closed receipt becomes the document (FIS, its line, the POS data) and its finance rows: the debt and the cash.
        GonderimDurmusken(Sub() FisiKapat.GetInstance.TekGonder(id))
        Dim belge = Sorgu("LOCAL", "SELECT F.ID, F.GENELTOPLAM, D.MIKTAR_FIS, P.PC_ID FROM FIS F INNER JOIN FIS_DETAY D ON D.FIS = F.ID INNER JOIN FIS_POS P ON P.FIS = F.ID WHERE F.YAZAR_KASA_FIS_NO = @p0", id)
        Assert.Equal(1, belge.Rows.Count)
        Assert.Equal(60D, CDec(belge.Rows(0)("GENELTOPLAM")))
        Assert.Equal(2D, CDec(belge.Rows(0)("MIKTAR_FIS")))
        Assert.Equal(CLng(belge.Rows(0)("ID")), CLng(Sorgu("LOCAL", "SELECT FIS FROM POS_GECICI WHERE ID = @p0", id).Rows(0)(0)))
        Dim hareket = Finans(id)
        Assert.Equal(60D, hareket(53))
        Assert.Equal(60D, hareket(1))
    End Sub

    <Fact>
    Public Sub KartVeNakit_BolunmusOdeme_IkiTahsilatOlarakYazilir()
        OturumAc()
        Dim banka = YeniId("POS_BANKA")
        Sorgu("LOCAL", "INSERT INTO POS_BANKA (ID, AD, DOVIZ_AD, BKM) VALUES (@p0, 'TAH-BANKA', @p1, 0)", banka, Sabitler.DovizAdId)
        YenidenGiris()
        Dim f = Ekran("TAH-BOLUNMUS", 50D, 1D)
        Dim id = f.Id
        Ode(f, Sub(tf)
                   ' 20 by card, the remaining 30 in cash.
                   tf.txtTahsilatTutari.Text = "20"
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.BANKA, banka))
                   Assert.Equal(30D, CDec(tf.txtTahsilatTutari.Text))
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT))
               End Sub)
        Assert.Equal(0L, f.Id)
        Dim odeme = Sorgu("LOCAL", "SELECT KART_ID, ALACAK FROM POS_TAHSILATLAR WHERE POS_GECICI = @p0 ORDER BY ID", id)
        Assert.Equal(2, odeme.Rows.Count)
        Assert.Equal(banka, CLng(odeme.Rows(0)("KART_ID")))
        Assert.Equal(20D, CDec(odeme.Rows(0)("ALACAK")))
        Assert.Equal(30D, CDec(odeme.Rows(1)("ALACAK")))
        GonderimDurmusken(Sub() FisiKapat.GetInstance.TekGonder(id))
        Dim hareket = Finans(id)
        Assert.Equal(50D, hareket(53))
        Assert.Equal(20D, hareket(15))
        Assert.Equal(30D, hareket(1))
    End Sub

    <Fact>
    Public Sub AcikHesap_MusterininHesabinaYazilir()
        OturumAc()
        Dim cari = CLng(Sorgu("LOCAL", "INSERT INTO CARI (AD, AKTIF, RISK, RISK_DAVRANISI) VALUES ('TAH-MUSTERI', 1, 1000, 0); SELECT MAX(ID) FROM CARI WHERE AD = 'TAH-MUSTERI'").Rows(0)(0))
        Dim f = Ekran("TAH-VERESIYE", 40D, 1D, cari)
        Dim id = f.Id
        Assert.Equal(cari, f.Carii.Id)
        Ode(f, Sub(tf) Tikla(Kart(tf, TahsilatButonInfo.Tip.ACIK_HESAP)))
        Assert.Equal(0L, f.Id)
        Assert.Equal(-1L, CLng(Sorgu("LOCAL", "SELECT KART_ID FROM POS_TAHSILATLAR WHERE POS_GECICI = @p0", id).Rows(0)(0)))
        GonderimDurmusken(Sub() FisiKapat.GetInstance.TekGonder(id))
        ' The customer owes the receipt: the debt row is the customer's.
        Dim borc = Sorgu("LOCAL", "SELECT D.KART_BORCLU, D.TUTAR FROM FINANS_DETAY D INNER JOIN FIS F ON F.ID = D.FIS WHERE F.YAZAR_KASA_FIS_NO = @p0 AND D.FINANS_ISLEM_TURU = 53", id).Rows(0)
        Assert.Equal(cari, CLng(borc("KART_BORCLU")))
        Assert.Equal(40D, CDec(borc("TUTAR")))
    End Sub
    <Fact>
    Public Sub HediyeCeki_TutariKadarOder_CekKullanilmisOlur()
        OturumAc()
        ' A meal-voucher card that asks for a gift voucher, and a voucher of 20.
        Dim cekKarti = -YeniId("POS_BANKA")
        Sorgu("LOCAL", "INSERT INTO POS_BANKA (ID, AD, DOVIZ_AD, HEDIYE_CEKI_SORAR) VALUES (@p0, 'TAH-CEK KARTI', @p1, 1)", cekKarti, Sabitler.DovizAdId)
        Dim cek = YeniId("POS_HEDIYE_CEKI")
        Sorgu("LOCAL", "INSERT INTO POS_HEDIYE_CEKI (ID, ACIKLAMA, TUTAR, YUZDE, SON_KULLANMA_TARIHI) VALUES (@p0, @p1, 20, 0, @p2)", cek, "TAHCEK" & cek, Date.Today.AddDays(10))
        YenidenGiris()
        Dim f = Ekran("TAH-HEDIYE", 50D, 1D)
        Dim id = f.Id
        Ode(f, Sub(tf)
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.YEMEK_CEKI, cekKarti))
                   ' The voucher paid 20; the rest in cash.
                   Assert.Equal(30D, CDec(tf.txtTahsilatTutari.Text))
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT))
               End Sub, Ile(Of HediyeCekiFrm)(Sub(h)
                                                 h.CEK_NO.Text = "TAHCEK" & cek
                                                 Tikla(h.SEC)
                                             End Sub))
        Assert.Equal(0L, f.Id)
        Dim odeme = Sorgu("LOCAL", "SELECT KART_ID, ALACAK, HEDIYE_CEKI_ID FROM POS_TAHSILATLAR WHERE POS_GECICI = @p0 ORDER BY ID", id).Rows(0)
        Assert.Equal(cekKarti, CLng(odeme("KART_ID")))
        Assert.Equal(20D, CDec(odeme("ALACAK")))
        Assert.Equal(cek, CLng(odeme("HEDIYE_CEKI_ID")))
        GonderimDurmusken(Sub() FisiKapat.GetInstance.TekGonder(id))
        ' The voucher is marked with the document that used it.
        Dim belge = CLng(Sorgu("LOCAL", "SELECT FIS FROM POS_GECICI WHERE ID = @p0", id).Rows(0)(0))
        Assert.Equal(belge, CLng(Sorgu("LOCAL", "SELECT FIS FROM POS_HEDIYE_CEKI WHERE ID = @p0", cek).Rows(0)(0)))
        Dim hareket = Finans(id)
        Assert.Equal(20D, hareket(68))
    End Sub

    ''' <summary>Chooses the PC's fiscal register in its device settings (PC_AD) and reads the settings as the program's start does;
    ''' the register is chosen anew. The job runs, then the PC is set back to no register.</summary>
    Private Shared Sub KasaIle(marka As YazarKasaUtil.Markalar, ip As String, port As Integer, is_ As Action)
        Sorgu("LOCAL", "UPDATE PC_AD SET YAZARKASA_MARKASI = @p0, IP = @p1, PORT = @p2, YAZARKASA_SERINO = 'TAH0001' WHERE ID = @p3", CInt(marka), ip, port, Sabitler.PcId)
        Try
            P_POS.Giris.GirisKontrol()
            GenericCashRegister.GetInstance.ReSetInfo()
            is_()
        Finally
            Sorgu("LOCAL", "UPDATE PC_AD SET YAZARKASA_MARKASI = NULL, IP = NULL, PORT = NULL, YAZARKASA_SERINO = NULL WHERE ID = @p0", Sabitler.PcId)
            P_POS.Giris.GirisKontrol()
            GenericCashRegister.GetInstance.ReSetInfo()
        End Try
    End Sub

    ''' <summary>Pays the receipt in cash on the payment screen and hands its payments to the sale screen's totals, as the
    ''' sale screen does before it sends the receipt to the register; returns the payment screen's document.</summary>
    Private Shared Function NakitOde(f As Pos_ekrani) As BelgeTipi
        Ode(f, Sub(tf) Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT)))
        Dim tahsilat = Varsayilan(Of TahsilatFrm)()
        For Each t In tahsilat.Tahsilatlar
            f.Toplamlar.SetTahsilat = t
        Next
        Return tahsilat.BelgeBilgi
    End Function

    ''' <summary>Pays the receipt in cash on the payment screen, then, behind the register licence that the sale screen checks
    ''' first (its stand-in refuses), sends it to the register as the sale screen does (GenericCashRegister.Print).</summary>
    Private Shared Function KasayaYaz(f As Pos_ekrani) As Boolean
        Dim belge = NakitOde(f)
        belge.Rpi = f.Id.ToString()
        Dim sonuc = False
        Pencerelerle(Sub() sonuc = GenericCashRegister.GetInstance.Print(belge))
        Return sonuc
    End Function

    <Fact>
    Public Sub Yazarkasa_Mx_EksiSatirliFisKapanir()
        OturumAc()
        Dim id As Long
        Dim sonuc = False
        KasaIle(YazarKasaUtil.Markalar.Mx, "127.0.0.1", BosPort(),
                Sub()
                    ' 30 and a line of minus 10: the receipt is 20, paid in cash.
                    Dim f = Ekran("TAH-MX", 30D, 1D)
                    Dim b = YeniBarkod()
                    Urun(b, "TAH-MX-EKSI", -10D)
                    Sat(f, 0, Tuple.Create(b, 1D))
                    id = f.Id
                    Assert.Equal(20D, f.LabelKalan.NumericValue)
                    Dim belge = NakitOde(f)
                    ' Behind the register licence, as the sale screen sends the receipt to this brand.
                    Pencerelerle(Sub() sonuc = VerifonMxMain.GetInstance.Fis(belge))
                End Sub)
        ' The register's total matches the payment, so its receipt is closed and the row marked as written.
        Assert.True(sonuc)
        Assert.True(CBool(Sorgu("LOCAL", "SELECT KASA_LOG FROM POS_GECICI WHERE ID = @p0", id).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub Yazarkasa_Sdk_FisVeZNumarasiSaklanir()
        OturumAc()
        Dim ilk, ikinci As Long
        KasaIle(YazarKasaUtil.Markalar.SybenoV2, "", 0,
                Sub()
                    Dim f = Ekran("TAH-KASA-SDK", 25D, 2D)
                    ilk = f.Id
                    Assert.True(KasayaYaz(f))
                    Assert.Equal(0L, f.Id)
                    ' The register's Z report closes its day: the next receipt falls in its next Z.
                    MaliRaporlarla(Sub(m) Pencerelerle(Sub() Tikla(m.Z_Raporu), Evet()))
                    f = Ekran("TAH-KASA-SDK2", 10D, 1D)
                    ikinci = f.Id
                    Assert.True(KasayaYaz(f))
                End Sub)
        Dim birinci = Sorgu("LOCAL", "SELECT KAPANDI, KASA_Z, KASA_FIS FROM POS_GECICI WHERE ID = @p0", ilk).Rows(0)
        Dim sonraki = Sorgu("LOCAL", "SELECT KAPANDI, KASA_Z, KASA_FIS FROM POS_GECICI WHERE ID = @p0", ikinci).Rows(0)
        Assert.True(CBool(birinci("KAPANDI")))
        Assert.True(CBool(sonraki("KAPANDI")))
        Assert.True(CInt(birinci("KASA_FIS")) > 0)
        Assert.Equal(CInt(birinci("KASA_Z")) + 1, CInt(sonraki("KASA_Z")))
    End Sub

    ''' <summary>The HuginS1 register's PC-Link JSON service, on 127.0.0.1: it numbers the documents it finalizes, keeps the cash in its
    ''' drawer (the cash payments of sales, cash in and cash out), counts drawer openings and X reports, and closes a Z.</summary>
    Private NotInheritable Class HuginCihazi
        Implements IDisposable
        Private ReadOnly _dinleyici As New Net.HttpListener()
        Private ReadOnly _belgeler As New Dictionary(Of String, String)
        Public ReadOnly Port As Integer
        Public FisNo, ZNo, XSayisi, CekmeceAcilis As Integer
        Public Kasa As Decimal

        Public Sub New()
            Port = BosPort()
            _dinleyici.Prefixes.Add("http://127.0.0.1:" & Port & "/")
            _dinleyici.Start()
            _dinleyici.BeginGetContext(AddressOf Gelen, Nothing)
        End Sub

        Private Sub Gelen(sonuc As IAsyncResult)
            Dim c As Net.HttpListenerContext
            Try
                c = _dinleyici.EndGetContext(sonuc)
                _dinleyici.BeginGetContext(AddressOf Gelen, Nothing)
            Catch
                Return
            End Try
            Dim govde = New IO.StreamReader(c.Request.InputStream).ReadToEnd()
            Dim cevap = Yanit(c.Request.HttpMethod, c.Request.Url.AbsolutePath, govde)
            Dim b = Text.Encoding.UTF8.GetBytes(cevap)
            c.Response.ContentType = "application/json"
            c.Response.OutputStream.Write(b, 0, b.Length)
            c.Response.Close()
        End Sub

        Private Function Yanit(yontem As String, yol As String, govde As String) As String
            SyncLock Me
                Dim veri = "{}"
                If yol = "/documents" Then
                    Dim id = "D" & (_belgeler.Count + 1)
                    _belgeler(id) = CStr(Newtonsoft.Json.Linq.JObject.Parse(govde)("docCategory"))
                    veri = "{""documentId"":""" & id & """}"
                ElseIf yol.EndsWith("/finalize") Then
                    Dim tur = _belgeler(yol.Split("/"c)(2))
                    Dim nakit = Newtonsoft.Json.Linq.JObject.Parse(govde)("payments").Where(Function(p) CStr(p("type")) = "CASH").Sum(Function(p) Decimal.Parse(CStr(p("amount")), Globalization.CultureInfo.InvariantCulture))
                    Kasa += If(tur = "CASH_OUT", -nakit, nakit)
                    FisNo += 1
                    veri = "{""receiptNo"":""" & FisNo & """}"
                ElseIf yol = "/drawer/open" Then
                    CekmeceAcilis += 1
                ElseIf yol = "/reports/x" Then
                    XSayisi += 1
                ElseIf yol = "/reports/z" Then
                    ZNo += 1
                    FisNo = 0
                End If
                Return "{""status"":""success"",""data"":" & veri & "}"
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _dinleyici.Close()
        End Sub
    End Class

    ''' <summary>A port on 127.0.0.1 that nothing listens on.</summary>
    Private Shared Function BosPort() As Integer
        Dim t As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        t.Start()
        Dim port = CType(t.LocalEndpoint, Net.IPEndPoint).Port
        t.Stop()
        Return port
    End Function

    ''' <summary>The fiscal reports screen, as the report tile opens it. Receipts that other tests leave open on this PC would stop a Z
    ''' (POS_ACIK_BELGE_VARMI): the cashier is given the right to take it with open receipts while the screen is used.</summary>
    Private Shared Sub MaliRaporlarla(is_ As Action(Of F_MALI_RAPORLARFORMU))
        Sorgu("LOCAL", "UPDATE CARI_PERSONEL SET ACIK_BELGE_VARKEN_Z_RAPORU_ALINIR_MI = 1 WHERE SIFRE = '123456'")
        YenidenGiris()
        Try
            Using m As New F_MALI_RAPORLARFORMU()
                Goster(m)
                is_(m)
            End Using
        Finally
            Sorgu("LOCAL", "UPDATE CARI_PERSONEL SET ACIK_BELGE_VARKEN_Z_RAPORU_ALINIR_MI = 0 WHERE SIFRE = '123456'")
            YenidenGiris()
        End Try
    End Sub

    ''' <summary>Answers the program's questions (SorMesajciFrm) with yes.</summary>
    Private Shared Function Evet() As KeyValuePair(Of Type, Action(Of Form))
        Return Ile(Of SorMesajciFrm)(Sub(s) Tikla(s.EVET, True))
    End Function

    <Fact>
    Public Sub Yazarkasa_Http_FisiAlirFisNumarasiSaklanir()
        OturumAc()
        Dim id As Long
        Using cihaz As New HuginCihazi()
            KasaIle(YazarKasaUtil.Markalar.HuginS1, "127.0.0.1", cihaz.Port,
                    Sub()
                        Dim f = Ekran("TAH-KASA-HTTP", 12.5D, 2D)
                        id = f.Id
                        Assert.True(KasayaYaz(f))
                        Assert.Equal(0L, f.Id)
                    End Sub)
            ' The register took the 25 in cash and gave its receipt number, which the receipt keeps.
            Assert.Equal(25D, cihaz.Kasa)
            Dim fis = Sorgu("LOCAL", "SELECT KAPANDI, KASA_FIS FROM POS_GECICI WHERE ID = @p0", id).Rows(0)
            Assert.True(CBool(fis("KAPANDI")))
            Assert.Equal(cihaz.FisNo, CInt(fis("KASA_FIS")))
        End Using
    End Sub

    <Fact>
    Public Sub Yazarkasa_Hugin_IkramSatiriFisteSifirlanir()
        OturumAc()
        Dim b = YeniBarkod()
        Urun(b, "TAH-HUGIN-IKRAM", 5D)
        ' The Hugin register over TCP on 127.0.0.1 (a listener that takes the connection).
        Dim kasa As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        kasa.Start()
        Try
            KasaIle(YazarKasaUtil.Markalar.Hugin, "127.0.0.1", CType(kasa.LocalEndpoint, Net.IPEndPoint).Port,
                    Sub()
                        ' Paired and signed in as KasayaBaglan leaves it: its own pairing reads the board serial
                        ' through WMI, which Mono lacks, so the register is handed over already paired.
                        Dim soket As New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
                        soket.Connect(kasa.LocalEndpoint)
                        Dim yazici As New Hugin.POS.CompactPrinter.FP300.CompactPrinter With {.FiscalRegisterNo = YazarKasaUtil.Serino}
                        Assert.True(yazici.Connect(soket, New Hugin.Common.DeviceInfo With {.Brand = "HUGIN", .IP = Net.IPAddress.Loopback}))
                        yazici.SignInCashier(HuginMain.GetInstance.HuginKasiyer, HuginMain.GetInstance.HuginSifre)
                        HuginMain.GetInstance.HPrinter = yazici

                        Dim f = Ekran("TAH-HUGIN-ODENEN", 10D, 1D)
                        Sat(f, 0, Tuple.Create(b, 3D))
                        ' Three given free: the receipt is the 10 of the first line.
                        Sec(Satirlar(f)(1))
                        Kapatarak(Sub() Tikla(f.IKRAM, True), AddressOf EvetDe)
                        Assert.Equal(10D, f.LabelToplam.NumericValue)
                        ' Paid 10 in cash: the register's receipt comes to 10 as well and closes.
                        Dim belge = NakitOde(f)
                        Dim sonuc = False
                        Pencerelerle(Sub() sonuc = HuginMain.GetInstance.Fis(belge))
                        Assert.True(sonuc)
                        Assert.Equal(0L, f.Id)
                    End Sub)
        Finally
            HuginMain.GetInstance.HPrinter = Nothing
            kasa.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Yazarkasa_Cevapsiz_FisAcikKalir()
        OturumAc()
        Dim id As Long
        KasaIle(YazarKasaUtil.Markalar.HuginS1, "127.0.0.1", BosPort(),
                Sub()
                    Dim f = Ekran("TAH-KASA-YOK", 10D, 1D)
                    id = f.Id
                    Assert.False(KasayaYaz(f))
                    ' The receipt stays on the screen, open and without a register number.
                    Assert.Equal(id, f.Id)
                End Sub)
        Dim fis = Sorgu("LOCAL", "SELECT KAPANDI, KASA_FIS FROM POS_GECICI WHERE ID = @p0", id).Rows(0)
        Assert.False(CBool(fis("KAPANDI")))
        Assert.True(IsDBNull(fis("KASA_FIS")))
        ' The receipt left open is closed afterwards, as Satista closes the job's receipts, so that no later screen takes it up
        ' at its first opening (power-cut recovery).
        Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID = @p0", id)
    End Sub

    <Fact>
    Public Sub MaliRaporlar_XVeZ_KasadaAlinirZNumarasiFislereYazilir()
        OturumAc()
        Dim id As Long
        Using cihaz As New HuginCihazi()
            KasaIle(YazarKasaUtil.Markalar.HuginS1, "127.0.0.1", cihaz.Port,
                    Sub()
                        Dim f = Ekran("TAH-Z", 40D, 1D)
                        id = f.Id
                        Assert.True(KasayaYaz(f))
                        MaliRaporlarla(Sub(m)
                                           Pencerelerle(Sub() Tikla(m.X_Raporu), Evet())
                                           Pencerelerle(Sub() Tikla(m.Z_Raporu), Evet())
                                       End Sub)
                    End Sub)
            Assert.Equal(1, cihaz.XSayisi)
            Assert.Equal(1, cihaz.ZNo)
        End Using
        ' P_POS lists the Z and puts its number on the receipts it covers.
        Dim z = CInt(Sorgu("LOCAL", "SELECT Z_NO FROM POS_GECICI WHERE ID = @p0", id).Rows(0)(0))
        Assert.True(z > 0)
        Assert.Equal(1, CInt(Sorgu("LOCAL", "SELECT COUNT(*) FROM POS_Z_LISTESI WHERE PC_ID = @p0 AND Z_NO = @p1", Sabitler.PcId, z).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub Cekmece_VeKasaGirisCikis_KasayaGider()
        OturumAc()
        Using cihaz As New HuginCihazi()
            KasaIle(YazarKasaUtil.Markalar.HuginS1, "127.0.0.1", cihaz.Port,
                    Sub()
                        ' The sale screen shows its drawer button or not when it is made (CekmeceKotrol): a screen made
                        ' after the register is set, as at the program's start, its program-wide buttons taken off the old one.
                        SatisEkraniniAt(Varsayilan(Of Pos_ekrani)())
                        Dim f = Varsayilan(Of Pos_ekrani)()
                        f.Yeni(Nothing, 0, 0, -1, "", "")
                        Goster(f)
                        Dim once = CInt(Sorgu("LOCAL", "SELECT COUNT(*) FROM POS_GECICI_CEKMECE WHERE PC_AD = @p0", Sabitler.PcId).Rows(0)(0))
                        MesajlariKapat(Sub() Tikla(f.CEKMECE), f)
                        Assert.Equal(1, cihaz.CekmeceAcilis)
                        Assert.Equal(once + 1, CInt(Sorgu("LOCAL", "SELECT COUNT(*) FROM POS_GECICI_CEKMECE WHERE PC_AD = @p0", Sabitler.PcId).Rows(0)(0)))
                        MaliRaporlarla(Sub(m)
                                           m.KASA_PARA_GIRIRSI.Checked = True
                                           m.TUTAR_TXT.EditValue = "100"
                                           MesajlariKapat(Sub() Tikla(m.KASAYA_GONDER, True), m)
                                           m.KASADAN_PARA_CIKISI.Checked = True
                                           m.TUTAR_TXT.EditValue = "30"
                                           MesajlariKapat(Sub() Tikla(m.KASAYA_GONDER, True), m)
                                       End Sub)
                    End Sub)
            Assert.Equal(70D, cihaz.Kasa)
        End Using
    End Sub

    <Fact>
    Public Sub OtomatikZ_SaatiGelinceKapanmisFislerZAlir()
        OturumAc()
        Dim f = Ekran("TAH-OTOMATIK-Z", 15D, 1D)
        Dim id = f.Id
        Ode(f, Sub(tf) Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT)))
        ' The automatic Z time has come (the main form's worker asks after each send); no print design is set.
        Dim saat = Date.Now
        OtomatikZRaporuAl.GetInstance(saat, False, 0).BugunuKotrolEt()
        Dim z = CInt(Sorgu("LOCAL", "SELECT Z_NO FROM POS_GECICI WHERE ID = @p0", id).Rows(0)(0))
        Assert.True(z > 0)
        Assert.Equal(1, CInt(Sorgu("LOCAL", "SELECT COUNT(*) FROM POS_Z_LISTESI WHERE PC_ID = @p0 AND Z_NO = @p1 AND TARIH >= @p2", Sabitler.PcId, z, saat).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub OtomatikZ_ErtesiGunSaatiGelinceYineAlinir()
        OturumAc()
        ' The program ran past midnight: yesterday's automatic Z time came and was checked.
        OtomatikZRaporuAl.GetInstance(Date.Now.AddDays(-1), False, 0).BugunuKotrolEt()
        Try
            Dim f = Ekran("TAH-OTOMATIK-Z-ERTESI", 15D, 1D)
            Dim id = f.Id
            Ode(f, Sub(tf) Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT)))
            ' The settings read again (a login) give today's Z time, which has come.
            OtomatikZRaporuAl.GetInstance(Date.Now, False, 0).BugunuKotrolEt()
            Assert.True(CInt(Sorgu("LOCAL", "SELECT Z_NO FROM POS_GECICI WHERE ID = @p0", id).Rows(0)(0)) > 0)
        Finally
            ' Today's check is left to the other jobs: the Z time read last is another day's.
            OtomatikZRaporuAl.GetInstance(Date.Now.AddDays(-1), False, 0)
        End Try
    End Sub

    <Fact>
    Public Sub Fatura_SeriVeNumarasiylaBelgeOlur()
        OturumAc()
        Dim f = Ekran("TAH-FATURA", 100D, 1D)
        Dim id = f.Id
        Ode(f, Sub(tf)
                   tf.FisTipiTxt.EditValue = CInt(BelgeTipi.Tip.FATURA)
                   tf.txtSeriNoTxt.Text = "TAH"
                   tf.txtFisNumarasiTxt.Text = "000123"
                   tf.txtMusteriAdiTxt.Text = "TAH ALICI"
                   tf.txtVergiNumarasiTxt.Text = "1234567890"
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT))
               End Sub)
        Dim fis = Sorgu("LOCAL", "SELECT KAPANDI, FIS_TIPI, SERI_NO, BELGE_NUMARASI FROM POS_GECICI WHERE ID = @p0", id).Rows(0)
        Assert.True(CBool(fis("KAPANDI")))
        Assert.Equal(1, CInt(fis("FIS_TIPI")))
        GonderimDurmusken(Sub() FisiKapat.GetInstance.TekGonder(id))
        ' A sale invoice (FIS_TURU 35) numbered with the series and number entered.
        Dim belge = Sorgu("LOCAL", "SELECT FIS_TURU, BELGENO, FIS_BASIM_TIPI FROM FIS WHERE YAZAR_KASA_FIS_NO = @p0", id).Rows(0)
        Assert.Equal(35, CInt(belge("FIS_TURU")))
        Assert.Equal("TAH000123", CStr(belge("BELGENO")))
        Assert.Equal("TAH ALICI", CStr(Sorgu("LOCAL", "SELECT MUSTERI_AD FROM FIS_EK_EFATURA WHERE FIS = (SELECT ID FROM FIS WHERE YAZAR_KASA_FIS_NO = @p0)", id).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub GiderPusulasi_IadeBelgesiOlur()
        OturumAc()
        Dim id As Long
        ' The cashier with the expense-voucher right.
        Sorgu("LOCAL", "UPDATE CARI_PERSONEL SET GIDER_PUSULASI = 1 WHERE SIFRE = '123456'")
        YenidenGiris()
        Try
            Dim f = Ekran("TAH-GIDER", 20D, 1D)
            id = f.Id
            Ode(f, Sub(tf)
                       tf.FisTipiTxt.EditValue = CInt(BelgeTipi.Tip.GIDER_PUSULASI)
                       tf.txtFisNumarasiTxt.Text = "G1"
                       Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT))
                   End Sub)
        Finally
            Sorgu("LOCAL", "UPDATE CARI_PERSONEL SET GIDER_PUSULASI = 0 WHERE SIFRE = '123456'")
            YenidenGiris()
        End Try
        ' Its line is turned into a return, and the voucher becomes an expense voucher document (FIS_TURU 12).
        Dim fis = Sorgu("LOCAL", "SELECT KAPANDI, FIS_TIPI FROM POS_GECICI WHERE ID = @p0", id).Rows(0)
        Assert.True(CBool(fis("KAPANDI")))
        Assert.Equal(2, CInt(fis("FIS_TIPI")))
        Assert.True(CDec(Sorgu("LOCAL", "SELECT MIKTAR FROM POS_GECICI_DETAY WHERE POS_GECICI = @p0", id).Rows(0)(0)) < 0)
        GonderimDurmusken(Sub() FisiKapat.GetInstance.TekGonder(id))
        Dim belge = Sorgu("LOCAL", "SELECT FIS_TURU, BELGENO FROM FIS WHERE YAZAR_KASA_FIS_NO = @p0", id).Rows(0)
        Assert.Equal(12, CInt(belge("FIS_TURU")))
        Assert.Equal("G1", CStr(belge("BELGENO")))
    End Sub

    <Fact>
    Public Sub EksikOdeme_FisKapanmaz()
        OturumAc()
        Dim f = Ekran("TAH-EKSIK", 50D, 1D)
        Dim id = f.Id
        Ode(f, Sub(tf)
                   ' 20 of 50 paid: the payment screen stays open for the remaining 30; the cashier then leaves it.
                   tf.txtTahsilatTutari.Text = "20"
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT))
                   Assert.True(tf.Visible)
                   Assert.Equal(30D, tf.txtTahsilIcinGelenTutar.NumericValue)
                   tf.Close()
               End Sub)
        Assert.Equal(id, f.Id)
        Assert.False(CBool(Sorgu("LOCAL", "SELECT KAPANDI FROM POS_GECICI WHERE ID = @p0", id).Rows(0)(0)))
        ' The receipt left open is closed afterwards, as Satista closes the job's receipts, so that no later screen takes it up
        ' at its first opening (power-cut recovery).
        Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID = @p0", id)
    End Sub

    <Fact>
    Public Sub TahsilatIcinSec_Tutarla_SecilenSatirinFiyatiylaAktarilir()
        OturumAc()
        Dim b1 = YeniBarkod()
        Urun(b1, "TAH-SEC-5", 5D)
        Dim b2 = YeniBarkod()
        Urun(b2, "TAH-SEC-20", 20D)
        Dim f = SatisEkrani()
        Dim id = Sat(f, 0, Tuple.Create(b1, 4D), Tuple.Create(b2, 2D))
        Dim beklenen As Decimal = 0
        Dim aktarilan As List(Of Decimal) = Nothing
        ' In the choose-for-payment screen the cashier marks the second line and moves 20 by amount: that line gives as
        ' many units as 20 buys at its own price (1 at 20, 4 at 5), whatever the line above it costs.
        Pencerelerle(Sub() GetType(Pos_ekrani).GetMethod("TahsilatIcinSecEvent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing),
                     Ile(Of TahsilatIcinUrunSec)(Sub(s)
                                                    Dim satirlar = s.secilmeyeceklerPanel.Controls.OfType(Of Satir)().ToList()
                                                    Assert.Equal(2, satirlar.Count)
                                                    beklenen = If(satirlar(1).Fiyat = 20D, 1D, 4D)
                                                    satirlar(1).Secilimi = True
                                                    Tikla(s.TUTAR)
                                                    aktarilan = s.secileceklerPanel.Controls.OfType(Of Satir)().Select(Function(x) x.Miktar).ToList()
                                                    s.Close()
                                                End Sub),
                     Ile(Of SayiGirisiFrm)(Sub(g)
                                              g.girilenDeger.Text = "20"
                                              Tikla(g.TAMAM)
                                          End Sub))
        Assert.Equal({beklenen}, aktarilan)
        Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID = @p0", id)
    End Sub

    <Fact>
    Public Sub FisToplamlari_CarpaniSifirSatirla_VirgulluKulturde_Yazilir()
        OturumAc()
        Dim f = Ekran("TAH-TOPLAM", 12.5D, 2D)
        Dim id = f.Id
        Try
            ' A line whose price multiplier is 0 counts as multiplier 1, as when the receipt is sent; the totals are
            ' written on a machine whose culture writes a decimal comma.
            Sorgu("LOCAL", "UPDATE POS_GECICI_DETAY SET FIYAT_CARPANI = 0 WHERE POS_GECICI = @p0", id)
            Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                FisiKapat.GetInstance.SaveFisToplamlar(id)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = kultur
            End Try
            ' The line's 25 is its net amount and its tax.
            Dim toplam = Sorgu("LOCAL", "SELECT SATIRLAR_TOPLAM + KDV_TOPLAM FROM POS_FIS_TOPLAMLAR WHERE POS_GECICI = @p0", id)
            Assert.Equal(1, toplam.Rows.Count)
            Assert.True(Math.Abs(CDec(toplam.Rows(0)(0)) - 25D) < 0.05D, CStr(toplam.Rows(0)(0)))
        Finally
            ' The receipt left open is closed afterwards, as in EksikOdeme_FisKapanmaz.
            Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID = @p0", id)
        End Try
    End Sub

    <Fact>
    Public Sub KasayaNakit_YazilamayanFis_EkrandakiFisinTahsilatiKalir()
        OturumAc()
        Dim cari = CLng(Sorgu("LOCAL", "INSERT INTO CARI (AD, AKTIF) OUTPUT INSERTED.ID VALUES ('TAH-NAKIT-MUSTERI', 1)").Rows(0)(0))
        Dim yazilan, ekrandaki, odeme As Long
        KasaIle(YazarKasaUtil.Markalar.HuginS1, "127.0.0.1", BosPort(),
                Sub()
                    ' A customer's receipt left open (as a package order waits), then another receipt on the sale screen with a
                    ' payment stored.
                    yazilan = Ekran("TAH-NAKIT-PAKET", 15D, 1D, cari).Id
                    ekrandaki = Ekran("TAH-NAKIT-EKRAN", 10D, 1D).Id
                    odeme = YeniId("POS_TAHSILATLAR")
                    Sorgu("LOCAL", "INSERT INTO POS_TAHSILATLAR (ID, POS_GECICI, KART_ID, AD, ALACAK, KUR_ALACAK) VALUES (@p0, @p1, @p2, 'Nakit', 10, 1)", odeme, ekrandaki, Sabitler.KullaniciKasasi)
                    ' The first receipt printed in cash (PirintCash, as the package list does); the register does not answer.
                    Pencerelerle(Sub() GenericCashRegister.GetInstance.PirintCash(yazilan))
                End Sub)
        Assert.Equal(1, CInt(Sorgu("LOCAL", "SELECT COUNT(*) FROM POS_TAHSILATLAR WHERE ID = @p0", odeme).Rows(0)(0)))
        Assert.Equal(0, CInt(Sorgu("LOCAL", "SELECT ISNULL(KASA_LOG, 0) FROM POS_GECICI WHERE ID = @p0", yazilan).Rows(0)(0)))
        ' The receipts left open are closed afterwards, as Satista closes the job's receipts.
        Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID IN (@p0, @p1)", yazilan, ekrandaki)
    End Sub

    <Fact>
    Public Sub GiderPusulasiHesabi_CarpaniBosSatir_HesapYapilir()
        ' A voucher's lines as the closing reads them: one of 30, one whose price multiplier is empty.
        Dim baslik = Sorgu("LOCAL", "SELECT * FROM POS_GECICI WHERE 1 = 0")
        Dim satirlar = Sorgu("LOCAL", "SELECT * FROM POS_GECICI_DETAY WHERE 1 = 0")
        For Each c As DataColumn In baslik.Columns.Cast(Of DataColumn).Concat(satirlar.Columns.Cast(Of DataColumn))
            c.ReadOnly = False
            c.AllowDBNull = True
        Next
        Dim fis = baslik.Rows.Add()
        fis("FIS_TIPI") = 7
        fis("TUTAR") = 30D
        Dim satir = satirlar.Rows.Add()
        satir("MIKTAR") = 1D
        satir("FIYAT_CARPANI") = 1D
        satir("TUTAR") = 30D
        satir = satirlar.Rows.Add()
        satir("MIKTAR") = 2D
        satir("TUTAR") = 0D
        Dim hesap = GiderPusulasiHesabi.Hesapla(fis, satirlar, 0D)
        Assert.Equal(2, hesap.Satirlar.Count)
        Assert.Equal(30D, hesap.Geneltoplam)
    End Sub

    <Fact>
    Public Sub Azer_VergiHizmetiKabulEderse_SatisBasariliDoner()
        OturumAc()
        ' The tax service's local web service on 127.0.0.1, which TokenConfig.json beside the program names; it accepts the sale and
        ' answers without the data object.
        Dim port = BosPort()
        Dim dinleyici As New Net.HttpListener()
        dinleyici.Prefixes.Add("http://127.0.0.1:" & port & "/")
        dinleyici.Start()
        Dim ayar = AppDomain.CurrentDomain.BaseDirectory & "TokenConfig.json"
        IO.File.WriteAllText(ayar, "{""Url"":""http://127.0.0.1:" & port & "/"",""Token"":""T""}")
        Dim id As Long
        Try
            dinleyici.BeginGetContext(Sub(s)
                                          Dim c = dinleyici.EndGetContext(s)
                                          Dim b = Text.Encoding.UTF8.GetBytes("{""code"":0,""message"":""OK""}")
                                          c.Response.ContentType = "application/json"
                                          c.Response.OutputStream.Write(b, 0, b.Length)
                                          c.Response.Close()
                                      End Sub, Nothing)
            Dim f = Ekran("TAH-AZER", 10D, 1D)
            id = f.Id
            Dim sonuc As TaxManager.Response.MBAResponse = Nothing
            Pencerelerle(Sub() sonuc = ManageAzer.GetInstance.Order(id))
            ' The sale is registered with the tax service, so it is not reported as failed (a retry would register it again).
            Assert.True(sonuc.IsSucces, sonuc.Mesage)
        Finally
            IO.File.Delete(ayar)
            dinleyici.Close()
            Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID = @p0", id)
        End Try
    End Sub

    <Fact>
    Public Sub Coupon_EnteredWithItsFullCode_IsAccepted()
        OturumAc()
        ' A coupon as a return paid by coupon leaves it, in the database the coupon screen asks (Sabitler.DblServer): one row
        ' of type 119 carrying its code, here the full code of a till whose ids run under the 6000000000000000000 prefix, as
        ' its slip prints it.
        Dim kod = 6000000000000000000L + YeniId("FINANS_DETAY") Mod 1000000000000L
        Sorgu(Sabitler.DblServer.Server, "INSERT INTO FINANS_DETAY (ID, FINANS_ISLEM_TURU, TUTAR, unboundKUPON) VALUES (@p0, 119, -25, @p0)", kod)
        Using f As New KuponFrm With {.TahsilatTutari = 100D}
            Goster(f)
            f.KUPON_NO.Text = kod.ToString()
            MesajlariKapat(Sub() Tikla(f.SEC), f)
            Assert.Equal("", f.DRM.Text)
            Assert.Equal(kod, f.Kupon)
            Assert.Equal(25D, f.Tutar)
        End Using
    End Sub
    <Fact>
    Public Sub AcikHesap_RiskteBloklanan_IkinciVeresiyeRiskteKalanlaSinirlanir()
        OturumAc()
        ' A customer whose credit stops at its limit of 1000 (RISK_DAVRANISI 2) buys for 1500.
        Dim cari = CLng(Sorgu("LOCAL", "INSERT INTO CARI (AD, AKTIF, RISK, RISK_DAVRANISI) OUTPUT INSERTED.ID VALUES ('TAH-RISK', 1, 1000, 2)").Rows(0)(0))
        Dim f = Ekran("TAH-RISK", 1500D, 1D, cari)
        Dim id = f.Id
        Ode(f, Sub(tf)
                   ' 400 on credit, then 700 more asked: only the 600 left of the limit goes on credit, the rest in cash.
                   tf.txtTahsilatTutari.Text = "400"
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.ACIK_HESAP))
                   tf.txtTahsilatTutari.Text = "700"
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.ACIK_HESAP))
                   Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT))
               End Sub, Evet())
        Assert.Equal(0L, f.Id)
        Dim odeme = Sorgu("LOCAL", "SELECT KART_ID, ALACAK FROM POS_TAHSILATLAR WHERE POS_GECICI = @p0 ORDER BY ID", id).Rows.Cast(Of DataRow)
        Assert.Equal(1000D, odeme.Where(Function(r) CLng(r("KART_ID")) = -1).Sum(Function(r) CDec(r("ALACAK"))))
        Assert.Equal(500D, odeme.Where(Function(r) CLng(r("KART_ID")) = Sabitler.KullaniciKasasi).Sum(Function(r) CDec(r("ALACAK"))))
    End Sub

    <Fact>
    Public Sub Nakit_OnayiVerilmezse_TuslarCalismayaDevamEder()
        OturumAc()
        Dim id As Long
        ' The cashier who is asked to confirm cash payments.
        Sorgu("LOCAL", "UPDATE CARI_PERSONEL SET NAKITTE_EVET_HAYIR_SORUSU = 1 WHERE SIFRE = '123456'")
        YenidenGiris()
        Try
            Dim f = Ekran("TAH-NAKIT-ONAY", 10D, 1D)
            id = f.Id
            Ode(f, Sub(tf)
                       ' The question is closed unanswered: nothing is paid, and the screen's function keys still reach it.
                       Tikla(Kart(tf, TahsilatButonInfo.Tip.NAKIT))
                       Assert.Equal(0, tf.Tahsilatlar.Count)
                       Assert.True(tf.KeyPreview)
                       tf.Close()
                   End Sub)
        Finally
            Sorgu("LOCAL", "UPDATE CARI_PERSONEL SET NAKITTE_EVET_HAYIR_SORUSU = 0 WHERE SIFRE = '123456'")
            YenidenGiris()
            ' The receipt left open is closed afterwards, as in EksikOdeme_FisKapanmaz.
            Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID = @p0", id)
        End Try
    End Sub

    <Fact>
    Public Sub Fatura_EIrsaliyedenDonunce_EttnSeriOlarakKalmaz()
        OturumAc()
        Dim f = Ekran("TAH-ETTN", 100D, 1D)
        Dim id = f.Id
        Sorgu("LOCAL", "UPDATE POS_GECICI SET E_FATURA_GIDIS_KODU_GECICI = 'TAH-ETTN-0001' WHERE ID = @p0", id)
        Ode(f, Sub(tf)
                   ' The e-dispatch type shows the sale's ETTN in the serial field; the cashier then picks an invoice.
                   tf.FisTipiTxt.EditValue = CInt(BelgeTipi.Tip.E_IRSALIYE)
                   Assert.Equal("TAH-ETTN-0001", tf.txtSeriNoTxt.Text)
                   tf.FisTipiTxt.EditValue = CInt(BelgeTipi.Tip.FATURA)
                   Assert.NotEqual("ETTN", tf.SERI_NO.Text)
                   Assert.Equal("", tf.txtSeriNoTxt.Text)
                   tf.Close()
               End Sub)
        Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID = @p0", id)
    End Sub

    <Fact>
    Public Sub Payments_ReadAgain_SummaryCountsTheNewList()
        OturumAc()
        ' A receipt's cash payment stored, read into the totals and summarised, as the register screens read them.
        Dim fis = YeniId("POS_GECICI")
        Dim ekle = "INSERT INTO POS_TAHSILATLAR (ID, POS_GECICI, KART_ID, AD, ALACAK, KUR_ALACAK) VALUES (@p0, @p1, @p2, 'Nakit', @p3, 1)"
        Try
            Sorgu("LOCAL", ekle, YeniId("POS_TAHSILATLAR"), fis, Sabitler.KullaniciKasasi, 10D)
            Dim t As New Toplamlar()
            t.SetTahsilatToDataRefres(fis)
            Assert.Equal(10D, t.Ozet.Nakit)
            ' A second cash payment stored and the list read again: the summary counts both.
            Sorgu("LOCAL", ekle, YeniId("POS_TAHSILATLAR"), fis, Sabitler.KullaniciKasasi, 5D)
            t.SetTahsilatToDataRefres(fis)
            Assert.Equal(15D, t.Ozet.Nakit)
        Finally
            Sorgu("LOCAL", "DELETE FROM POS_TAHSILATLAR WHERE POS_GECICI = @p0", fis)
        End Try
    End Sub

    <Fact>
    Public Sub HediyeCeki_FisToplaminaEsit_SatisEkranindaKabulEdilir()
        OturumAc()
        ' A voucher of 20 for a receipt of 20, given on the sale screen's total.
        Dim cek = YeniId("POS_HEDIYE_CEKI")
        Sorgu("LOCAL", "INSERT INTO POS_HEDIYE_CEKI (ID, ACIKLAMA, TUTAR, YUZDE, SON_KULLANMA_TARIHI) VALUES (@p0, @p1, 20, 0, @p2)", cek, "TAHCEK" & cek, Date.Today.AddDays(10))
        Dim f = Ekran("TAH-HEDIYE-ESIT", 20D, 1D)
        Dim id = f.Id
        Dim mesaj As String = Nothing
        Pencerelerle(Sub() Tikla(f.LabelToplam), Ile(Of HediyeCekiFrm)(Sub(h)
                                                                          h.CEK_NO.Text = "TAHCEK" & cek
                                                                          Tikla(h.SEC)
                                                                          mesaj = h.DRM.Text
                                                                          ' Refused, it stays open: the cashier leaves it.
                                                                          If h.Visible Then h.Close()
                                                                      End Sub))
        Sorgu("LOCAL", "UPDATE POS_GECICI SET KAPANDI=1 WHERE ID = @p0", id)
        Assert.Equal("", mesaj)
        Assert.Equal(0D, f.LabelKalan.NumericValue)
    End Sub
End Class
