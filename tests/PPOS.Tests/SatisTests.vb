Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports P_POS
Imports Xunit

''' <summary>Products of these tests, written with plain INSERTs into the shipped product tables, and the sale screen
''' opened as the sale tile opens it.</summary>
Friend Module SatisOrtak
    ''' <summary>Runs the SQL on the program's LOCAL database with @p0, @p1 ... and returns the first value.</summary>
    Friend Function Sql(metin As String, ParamArray degerler As Object()) As Object
        Using c As New SqlConnection(Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            c.Open()
            Using k As New SqlCommand(metin, c)
                For i = 0 To degerler.Length - 1
                    k.Parameters.AddWithValue("@p" & i, If(degerler(i), DBNull.Value))
                Next
                Dim v = k.ExecuteScalar()
                Return If(v Is DBNull.Value, Nothing, v)
            End Using
        End Using
    End Function

    ''' <summary>A new id from the database's own sequence.</summary>
    Friend Function YeniId() As Long
        Return CLng(Sql("EXEC SEQUENS_VER_POS @TABLO='TEST', @KOD_PC=0"))
    End Function

    ''' <summary>A new EAN-13 barcode that no other test uses (prefix 869, then this run's id).</summary>
    Friend Function YeniBarkod() As String
        Return Sabitler.SetCheckDigitBarkod("869" & (YeniId() Mod 1000000000).ToString().PadLeft(9, "0"c), 13)
    End Function

    ''' <summary>A product sold by the piece under the barcode, priced in the cashier's price list (1), VAT included (it
    ''' has no VAT class: 0 %). Returns the unit's id (STOK_STOK_BIRIM).</summary>
    Friend Function Urun(barkod As String, ad As String, fiyat As Decimal, Optional carpan As Decimal = 1) As Long
        Dim stok = CLng(Sql("INSERT INTO STOK (AD, KOD, AKTIF) OUTPUT INSERTED.ID VALUES (@p0, @p1, 1)", ad, barkod))
        Dim birim = YeniId()
        Sql("INSERT INTO STOK_STOK_BIRIM (ID, STOK, STOK_BIRIM, CARPAN, VARSAYILAN) VALUES (@p0, @p1, 0, @p2, 1)", birim, stok, carpan)
        Barkod_(birim, stok, barkod)
        FiyatEkle(birim, 1, fiyat)
        Return birim
    End Function

    Friend Sub Barkod_(birim As Long, stok As Long, barkod As String, Optional icBarkod As String = Nothing, Optional miktar As Decimal = 0)
        Sql("INSERT INTO STOK_BARKOD (STOK, STOK_STOK_BIRIM, BARKOD, IC_BARKOD, MIKTAR, AKTIF) VALUES (@p0, @p1, @p2, @p3, @p4, 1)", stok, birim, barkod, icBarkod, miktar)
    End Sub

    Friend Sub FiyatEkle(birim As Long, fiyatAd As Long, fiyat As Decimal)
        Sql("INSERT INTO STOK_STOK_BIRIM_FIYAT (ID, STOK_STOK_BIRIM, STOK_FIYAT_AD, FIYAT, DOVIZ_AD, KDV_DAHILMI) VALUES (@p0, @p1, @p2, @p3, 1, 1)", YeniId(), birim, fiyatAd, fiyat)
    End Sub

    Private _gunluk As log4net.Appender.MemoryAppender

    ''' <summary>What the program logged as errors (its log4net logger, kept in memory from the first sale screen on).</summary>
    Friend Function Hatalar() As List(Of String)
        If _gunluk Is Nothing Then
            _gunluk = New log4net.Appender.MemoryAppender()
            log4net.Config.BasicConfigurator.Configure(_gunluk)
        End If
        Return _gunluk.GetEvents().Where(Function(e) e.Level >= log4net.Core.Level.Error).Select(Function(e) e.RenderedMessage & If(e.ExceptionObject Is Nothing, "", " " & e.ExceptionObject.Message & " @ " & e.ExceptionObject.StackTrace)).ToList()
    End Function

    ''' <summary>The job on the sale screen, opened after login as AnaFrm's sale tile opens it (a new receipt, then
    ''' ShowDialog of the program's one screen, My.Forms.Pos_ekrani, which lays itself out on its first opening and is
    ''' closed, not disposed). A receipt another job left open is taken up when the screen opens (power-cut recovery):
    ''' the cashier starts a new one. The receipts the job opened are closed afterwards, so that no later screen takes
    ''' them up.</summary>
    Friend Sub Satista(is_ As Action(Of Pos_ekrani))
        ' The program's log is kept from here on.
        Hatalar()
        OturumAc()
        Dim ilk = CLng(If(Sql("SELECT MAX(ID) FROM POS_GECICI"), 0L))
        Dim f = P_POS.My.MyProject.Forms.Pos_ekrani
        ' A job that showed the screen itself (not as a dialog) may have left it shown, or hidden (it raises Shown no more):
        ' it goes (the program-wide group buttons taken off it first) and the sale opens a new one.
        If f.Visible OrElse f.IsHandleCreated Then
            SatisEkraniniAt(f)
            f = P_POS.My.MyProject.Forms.Pos_ekrani
        End If
        Dim hata As Exception = Nothing
        Dim acildi = False
        Dim ana = Application.OpenForms.Cast(Of Form).ToList()
        f.Yeni(Nothing, 0, 0, -1, "", "")
        AddHandler f.Shown, Sub() acildi = True
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   If Not acildi Then
                                       ' What the screen's opening shows (its notices) is closed.
                                       For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot f AndAlso Not ana.Contains(x) AndAlso x.Visible).ToList()
                                           k.Close()
                                       Next
                                       Return
                                   End If
                                   t.Stop()
                                   Try
                                       If f.Id <> 0 Then f.Yeni(Nothing, 0, 0, -1, "", "")
                                       is_(f)
                                   Catch ex As Exception
                                       hata = ex
                                   Finally
                                       ' The screen closes only empty: a new receipt, as after a sale, then its exit.
                                       f.Yeni(Nothing, 0, 0, -1, "", "")
                                       f.Close()
                                   End Try
                               End Sub
            t.Start()
            f.ShowDialog()
        End Using
        Sql("UPDATE POS_GECICI SET KAPANDI=1 WHERE ID>@p0 AND KAPANDI=0", ilk)
        If hata IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(hata).Throw()
    End Sub

    ''' <summary>Disposes the sale screen, the program-wide group and product buttons taken off it first, so that they
    ''' stay for the next screen.</summary>
    Friend Sub SatisEkraniniAt(f As Pos_ekrani)
        f.SAG_PANEL.Controls.Clear()
        f.URUN_PANEL.Controls.Clear()
        f.Dispose()
    End Sub

    ''' <summary>The sale screen shown (not modal) for a job that ends with Using: the program's one screen after a new
    ''' receipt (a receipt left open is put aside: the cashier starts a new one). The program-wide group and product buttons
    ''' are taken off it first, so that disposing it leaves them for the next opening.</summary>
    Friend Function SatisEkrani() As Pos_ekrani
        OturumAc()
        Dim f = P_POS.My.MyProject.Forms.Pos_ekrani
        f.Yeni(Nothing, 0, 0, -1, "", "")
        Goster(f)
        If f.Id <> 0 Then f.Yeni(Nothing, 0, 0, -1, "", "")
        f.SAG_PANEL.Controls.Clear()
        f.URUN_PANEL.Controls.Clear()
        Return f
    End Function

    ''' <summary>Runs the job as a user would, answering the dialogs it opens: each new form's text is recorded
    ''' (a message's text) and the form closed, unless cevap handles it (returns True).</summary>
    Friend Function Kapatarak(is_ As Action, Optional cevap As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim mesajlar As New List(Of String)
        Dim ana = Application.OpenForms.Cast(Of Form).ToList()
        Dim bak = Sub()
                      For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) Not ana.Contains(x) AndAlso x.Visible).ToList()
                          ' The waiting indicator is closed by the program itself.
                          If k.GetType().Name = "bekleyici" Then Continue For
                          If cevap IsNot Nothing AndAlso cevap(k) Then Continue For
                          Dim b = TryCast(k, BilgilendirFrm)
                          Dim a = TryCast(k, DevExpress.XtraBars.Alerter.AlertForm)
                          ' The main screen's licence seat check (TimmerKullaniciSayisiKotrol) warns every minute while it
                          ' finds no free seat; that warning is not the job's.
                          If a IsNot Nothing AndAlso a.Info.Text.Contains("MKS") Then k.Close() : Continue For
                          mesajlar.Add(If(b IsNot Nothing, b.metinLabel.Text, If(a IsNot Nothing, a.Info.Caption & " " & a.Info.Text, k.Text)))
                          k.Close()
                      Next
                  End Sub
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub() bak()
            t.Start()
            is_()
            Application.DoEvents()
            ' What the job showed last (a notice) is read too.
            bak()
        End Using
        Return mesajlar
    End Function

    ''' <summary>Types the text into the search box and presses the screen's Enter key.</summary>
    Friend Function Okut(f As Pos_ekrani, metin As String) As List(Of String)
        Return Kapatarak(Sub()
                             f.Aranan.Text = metin
                             f.REnter.PerformClick()
                         End Sub)
    End Function

    ''' <summary>The lines on the screen.</summary>
    Friend Function Satirlar(f As Pos_ekrani) As List(Of Satir)
        Return f.urunlerPanel.Controls.OfType(Of Satir).ToList()
    End Function
End Module

''' <summary>The sale screen on the shipped database: products found by barcode, their lines and the receipt total.</summary>
Public Class SatisTests
    <Fact>
    Public Sub Barkod_AddsALinePerProduct_WithPriceAndTotal_AndSavesThem()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        ' Priced in kuruş: the shipped settings keep them (two digits).
        Urun(b1, "SATIS SU", 7.5D)
        Urun(b2, "SATIS EKMEK", 12.25D)
        Satista(Sub(f)
            Okut(f, b1)
            Okut(f, b2)
            Dim s = Satirlar(f)
            Assert.Equal({"SATIS SU", "SATIS EKMEK"}, s.Select(Function(x) x.Ad).ToArray())
            Assert.Equal({7.5D, 12.25D}, s.Select(Function(x) x.Fiyat).ToArray())
            Assert.Equal(19.75D, f.LabelToplam.NumericValue)
            ' The receipt and its lines are in the database.
            Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM POS_GECICI_DETAY WHERE POS_GECICI=@p0 AND BARKOD IN (@p1, @p2)", f.Id, b1, b2)))
            Assert.Equal(19.75D, CDec(Sql("SELECT SUM(TUTAR) FROM POS_GECICI_DETAY WHERE POS_GECICI=@p0", f.Id)))
        End Sub)
    End Sub

    <Fact>
    Public Sub UnknownBarcode_SaysNotFound_AndAddsNothing()
        Dim b = YeniBarkod()
        Satista(Sub(f)
            Dim m = Okut(f, b)
            Assert.Contains(m, Function(x) x.Contains(b) AndAlso x.Contains(Sabitler.Dil.Cevir("BARKOD_TANIMSIZ", True)))
            Assert.Empty(Satirlar(f))
        End Sub)
    End Sub

    <Fact>
    Public Sub OmniReceipt_OfAnEmptyTill_IsEmpty()
        Satista(Sub(f)
            ' The fiscal register's receipt body (ManageOmni's sale document), built from the empty screen: zero totals.
            Dim d As New P_POS.Data()
            Assert.Empty(d.Items)
            Assert.Equal(0R, d.Sum)
        End Sub)
    End Sub

    <Fact>
    Public Sub Total_ALongAmount_IsShownInAFontThatFitsTheTotalLabel()
        Dim b = YeniBarkod()
        Urun(b, "SATIS KOLYE", 12345678.9D)
        Satista(Sub(f)
            Okut(f, b)
            Dim l = f.LabelToplam
            Assert.Equal(12345678.9D, l.NumericValue)
            ' Measured as the label measures the sizes it tries.
            Using g = l.CreateGraphics()
                Dim olcu = g.MeasureString(l.Text, l.Font)
                Assert.True(olcu.Width <= l.Width AndAlso olcu.Height <= l.Height, l.Text & " in " & l.Font.Size & " pt is " & olcu.ToString() & ", the label " & l.Size.ToString())
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub FixedPricePromotion_CheaperLineFirst_LeavesTheDearerLineAtThePromotionPrice()
        ' One product under two barcodes at 10 and 20, and a promotion: two of it bought, two sell at 15 each.
        Dim b1 = YeniBarkod(), b2 = YeniBarkod(), promosyon = YeniId()
        Dim stok = CLng(Sql("SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=@p0", Urun(b1, "SATIS KALEM", 10D)))
        Dim birim = YeniId()
        Sql("INSERT INTO STOK_STOK_BIRIM (ID, STOK, STOK_BIRIM, CARPAN) VALUES (@p0, @p1, 0, 1)", birim, stok)
        Barkod_(birim, stok, b2)
        FiyatEkle(birim, 1, 20D)
        Sql("INSERT INTO POS_PROMASYON (ID, STOK, ALIS_MIKTARI, ADET, FIYAT, INDIRIM_MI, BASLANGIC_TARIHI, BITIS_TARIHI, AKTIF) VALUES (@p0, @p1, 2, 2, 15, 0, @p2, @p3, 1)",
            promosyon, stok, Date.Now.AddHours(-1), Date.Now.AddHours(1))
        ' The program keeps its "is a promotion on" answer under the query's time to the second: a check made this second,
        ' before the promotion was written, would still answer no.
        Threading.Thread.Sleep(1100)
        Try
            Satista(Sub(f)
                Okut(f, b1)
                Okut(f, b2)
                ' The line at 10 gets nothing off (15 is above its price), the line at 20 gets 5 off.
                Assert.Equal({0D, 5D}, Satirlar(f).Select(Function(x) x.Promasyon).ToArray())
            End Sub)
        Finally
            Sql("UPDATE POS_PROMASYON SET AKTIF=0 WHERE ID=@p0", promosyon)
        End Try
    End Sub
End Class

''' <summary>Keys, settings and logins the sale-screen jobs need, each through the program's own code.</summary>
Friend Module SatisIsleri
    ''' <summary>A key pressed in the control (its KeyDown, as the keyboard raises it).</summary>
    Friend Sub Tus(c As Control, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {New KeyEventArgs(k)})
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the job with company settings or the cashier's rights changed (FIRMASABITLERI, CARI_PERSONEL) and
    ''' read again as the program starts (Giris.GirisKontrol, then the cashier's login), then puts them back and reads
    ''' them again.</summary>
    Friend Sub Ayarlarla(degistir As String, geriAl As String, is_ As Action)
        OturumAc()
        Sql(degistir)
        Try
            AyarlariOku()
            is_()
        Finally
            Sql(geriAl)
            AyarlariOku()
        End Try
    End Sub

    ''' <summary>The company's settings and lists read again, then the cashier's login.</summary>
    Friend Sub AyarlariOku()
        P_POS.Giris.GirisKontrol()
        MesajlariKapat(Sub()
                           Using sifre As New QUALALIA.SifreGirisFrm(False)
                               Assert.True(sifre.KullaniciBilgileriniVer("123456"))
                           End Using
                       End Sub)
    End Sub

    ''' <summary>The line clicked (selected) as the cashier clicks it.</summary>
    Friend Sub Sec(s As Satir)
        Tikla(s.Controls.OfType(Of DevExpress.XtraEditors.LabelControl)().First(), True)
        Assert.True(s.Secilimi)
    End Sub

    ''' <summary>Waits (the screen's message loop running) until the condition holds; the program's asynchronous
    ''' handlers finish so.</summary>
    Friend Sub Bekle(kosul As Func(Of Boolean))
        Dim bitis = Date.Now.AddSeconds(20)
        While Not kosul() AndAlso Date.Now < bitis
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>The sale screen with two products sold (10 and 20), for the jobs on its lines.</summary>
    Friend Sub IkiSatirla(is_ As Action(Of Pos_ekrani, List(Of Satir)))
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "SATIS LIMON", 10D)
        Urun(b2, "SATIS PORTAKAL", 20D)
        Satista(Sub(f)
                    Okut(f, b1)
                    Okut(f, b2)
                    Dim s = Satirlar(f)
                    Assert.Equal(2, s.Count)
                    is_(f, s)
                End Sub)
    End Sub

    ''' <summary>For Kapatarak: answers the program's question yes.</summary>
    Friend Function EvetDe(k As Form) As Boolean
        Dim soru = TryCast(k, SorMesajciFrm)
        If soru Is Nothing Then Return False
        Tikla(soru.EVET, True)
        Return True
    End Function

    ''' <summary>The line's amount as saved.</summary>
    Friend Function Kayitli(s As Satir) As Decimal
        Return CDec(Sql("SELECT TUTAR FROM POS_GECICI_DETAY WHERE ID=@p0", s.Id))
    End Function
End Module

Public Class SatisBarkodTests
    <Fact>
    Public Sub ScaleLabel_SellsTheWeightOnTheLabel()
        ' A scale label: the weighing prefix (FIRMASABITLERI.TERAZITARTIMBAYRAGI1..3), the product's 7-digit code,
        ' the weight in grams, the check digit.
        Dim kod = "27" & (YeniId() Mod 100000).ToString().PadLeft(5, "0"c)
        Urun(kod, "SATIS PEYNIR KG", 40D)
        Ayarlarla("UPDATE FIRMASABITLERI SET TERAZITARTIMBAYRAGI1='27', TERAZITARTIMBAYRAGI2='28', TERAZITARTIMBAYRAGI3='29'",
                  "UPDATE FIRMASABITLERI SET TERAZITARTIMBAYRAGI1=NULL, TERAZITARTIMBAYRAGI2=NULL, TERAZITARTIMBAYRAGI3=NULL",
                  Sub()
                      Satista(Sub(f)
                          Okut(f, Sabitler.SetCheckDigitBarkod(kod & "01250", 13))
                          Dim s = Assert.Single(Satirlar(f))
                          Assert.Equal(kod, s.Barkod)
                          Assert.Equal(1.25D, s.Miktar)
                          Assert.Equal(50D, f.LabelToplam.NumericValue)
                      End Sub)
                  End Sub)
    End Sub

    <Fact>
    Public Sub CartonBarcode_AddsItsInnerBarcodeTimesItsCount()
        Dim b = YeniBarkod(), koli = YeniBarkod()
        Dim stok = CLng(Sql("SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=@p0", Urun(b, "SATIS KOLA", 5D)))
        ' The carton is a unit of 6 with no price of its own: its barcode stands for 6 of the inner barcode.
        Dim koliBirimi = YeniId()
        Sql("INSERT INTO STOK_STOK_BIRIM (ID, STOK, STOK_BIRIM, CARPAN) VALUES (@p0, @p1, 0, 6)", koliBirimi, stok)
        Barkod_(koliBirimi, stok, koli, b, 6D)
        Satista(Sub(f)
            Okut(f, koli)
            Dim s = Assert.Single(Satirlar(f))
            Assert.Equal(b, s.Barkod)
            Assert.Equal(6D, s.Miktar)
            Assert.Equal(30D, f.LabelToplam.NumericValue)
        End Sub)
    End Sub

    <Fact>
    Public Sub QuantityKey_SellsThatManyOfTheNextProduct()
        Dim b = YeniBarkod()
        Urun(b, "SATIS YUMURTA", 3D)
        Satista(Sub(f)
            ' 4, the multiply key, then the barcode.
            f.Aranan.Text = "4"
            Tus(f.Aranan, Keys.Multiply)
            Okut(f, b)
            Assert.Equal(4D, Assert.Single(Satirlar(f)).Miktar)
            Assert.Equal(12D, f.LabelToplam.NumericValue)
            Assert.Equal(4D, CDec(Sql("SELECT MIKTAR FROM POS_GECICI_DETAY WHERE POS_GECICI=@p0 AND BARKOD=@p1", f.Id, b)))
        End Sub)
    End Sub

    <Fact>
    Public Sub NegativeQuantity_OverTwoLines_RecordsEachLinesCancelledQuantity()
        Dim b = YeniBarkod()
        Urun(b, "SATIS SABUN", 5D)
        ' Lines of one product kept apart (POSTA_SATIR_BIRLESTIRME off; empty, it merges them).
        Ayarlarla("UPDATE FIRMASABITLERI SET POSTA_SATIR_BIRLESTIRME=0", "UPDATE FIRMASABITLERI SET POSTA_SATIR_BIRLESTIRME=NULL",
                  Sub()
                      Satista(Sub(f)
                          ' 2, then 3 of the product, then -4, each typed and set by the quantity button before the barcode.
                          For Each m In {"2", "3", "-4"}
                              f.Aranan.Text = m
                              Tikla(f.ADET, True)
                              Okut(f, b)
                          Next
                          ' The newer line of 3 is deleted and the older one drops to 1: 3 and 1 are recorded as cancelled.
                          Assert.Equal(1D, Assert.Single(Satirlar(f)).Miktar)
                          Assert.Equal(4D, CDec(Sql("SELECT SUM(MIKTAR) FROM POS_GECICI_DETAY_IPTAL WHERE POS_GECICI=@p0 AND BARKOD=@p1", f.Id, b)))
                      End Sub)
                  End Sub)
    End Sub

    <Fact>
    Public Sub PriceLookUpMode_ShowsThePrice_AndSellsNothing()
        Dim b = YeniBarkod()
        Urun(b, "SATIS CAY", 25D)
        Satista(Sub(f)
            ' The last-line strip switches price look-up on (the cashier has FIYAT_GOR).
            Tikla(f.SON_SATIR, True)
            Okut(f, b)
            Assert.Contains("SATIS CAY", f.SON_SATIR.Text)
            Assert.Contains("25", f.SON_SATIR.Text)
            Assert.Empty(Satirlar(f))
            ' The next scan sells again.
            Okut(f, b)
            Assert.Single(Satirlar(f))
        End Sub)
    End Sub

    <Fact>
    Public Sub AutoComplete_SellsTheProductNamedInTheSearchBox()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Dim ad1 = "SATIS ZEYTIN " & b1, ad2 = "SATIS PEKMEZ " & b2
        Urun(b1, ad1, 30D)
        Urun(b2, ad2, 20D)
        ' A new screen, as at the program's start: its first opening fills the auto-complete list (POS_BARKOD_AD) in
        ' the background.
        SatisEkraniniAt(P_POS.My.MyProject.Forms.Pos_ekrani)
        Satista(Sub(f)
            Dim bitis = Date.Now.AddSeconds(20)
            While Not Sabitler.StokAutocomplateCollection.Contains(ad2) AndAlso Date.Now < bitis
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Dim m = Kapatarak(Sub()
                                  For Each ad In {ad1, ad2}
                                      f.Aranan.Text = ad
                                      Tus(f.Aranan, Keys.Enter)
                                  Next
                              End Sub)
            Assert.Empty(m)
            Assert.Equal({b1, b2}, Satirlar(f).Select(Function(x) x.Barkod).ToArray())
            Assert.Equal(50D, f.LabelToplam.NumericValue)
        End Sub)
    End Sub
End Class

Public Class SatisListeTests
    ''' <summary>Every control of the kind under the control.</summary>
    Private Shared Function Altlar(Of T As Control)(c As Control) As IEnumerable(Of T)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) If(TypeOf x Is T, {x}, Enumerable.Empty(Of Control)).Concat(Altlar(Of T)(x))).Cast(Of T)()
    End Function

    <Fact>
    Public Sub GroupButton_ShowsItsProducts_AndAProductButtonSellsIt()
        Dim grup = YeniId()
        Sql("INSERT INTO STOK_GRUP (ID, USTID, AD, AKTIF) VALUES (@p0, 0, @p1, 1)", grup, "SATIS GRUP " & grup)
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        For Each u In {Urun(b1, "SATIS SIMIT", 10D), Urun(b2, "SATIS POGACA", 15D)}
            Sql("UPDATE STOK SET STOK_GRUP=@p0 WHERE ID=(SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=@p1)", grup, u)
        Next
        ' The groups are read again with the new one, as after a price-list change at login; then a new screen, as at the
        ' program's start, lays itself out at its first opening (one laid out with no groups gave the whole width to the
        ' sale lines).
        Gruplar.GetInstance.GrupUrunYenidenOku()
        SatisEkraniniAt(P_POS.My.MyProject.Forms.Pos_ekrani)
        Satista(Sub(f)
                    Dim btn = Gruplar.GetInstance.Grups.Single(Function(g) g.GetId() = grup)
                    Assert.Same(f, btn.FindForm())
                    Tikla(btn, True)
                    Dim urunler = Altlar(Of MyUrunButon)(f.URUN_PANEL).Where(Function(u) u.Barkod = b1 OrElse u.Barkod = b2).ToList()
                    Assert.Equal(2, urunler.Count)
                    Kapatarak(Sub()
                                  For Each u In urunler
                                      Tikla(u, True)
                                  Next
                              End Sub)
                    Assert.Equal({b1, b2}, Satirlar(f).Select(Function(x) x.Barkod).OrderBy(Function(x) x).ToArray())
                    Assert.Equal(25D, f.LabelToplam.NumericValue)
                End Sub)
    End Sub

    <Fact>
    Public Sub SearchList_SellsTheProductsChosenInIt()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Dim ad = "SATIS ARAMA " & b1
        Urun(b1, ad & " BIR", 11D)
        Urun(b2, ad & " IKI", 22D)
        Satista(Sub(f)
                    Dim gordu As Integer = -1
                    ' The name typed, then the multiply key: the search list opens with it; both rows are chosen, then OK.
                    Dim m = Kapatarak(Sub()
                                          f.Aranan.Text = ad
                                          Tus(f.Aranan, Keys.Multiply)
                                      End Sub,
                                      Function(k)
                                          Dim a = TryCast(k, StokAramafrm)
                                          If a Is Nothing Then Return False
                                          ' Answered once its Load has listed the products (the search panel shows at its end).
                                          If Not a.panelArama.Visible Then Return True
                                          If gordu >= 0 Then Return True
                                          gordu = a.STOK.RowCount
                                          For i = 0 To a.STOK.RowCount - 1
                                              a.STOK.SelectRow(i)
                                          Next
                                          a.OK.PerformClick()
                                          Return True
                                      End Function)
                    Assert.Empty(m)
                    Assert.Equal(2, gordu)
                    Assert.Equal({b1, b2}, Satirlar(f).Select(Function(x) x.Barkod).ToArray())
                    Assert.Equal(33D, f.LabelToplam.NumericValue)
                End Sub)
    End Sub

    <Fact>
    Public Sub GroupPositions_OnAGridOfTwelveColumns_AreSavedInTheGridsOrder()
        OturumAc()
        Dim g1 = YeniId(), g2 = YeniId()
        Sql("INSERT INTO STOK_GRUP (ID, USTID, AD, AKTIF) VALUES (@p0, 0, @p1, 0), (@p2, 0, @p3, 0)", g1, "YER " & g1, g2, "YER " & g2)
        ' 24 groups on a wide panel: 2 rows of 12. The last cell of the first row, then the first cell of the second.
        Using tablo As New MyTableLayoutPanel With {.ColumnCount = 12, .RowCount = 2}
            Dim b1 As New MyGrupButton(New Grup With {.Id = g1, .Ad = "YER"}), b2 As New MyGrupButton(New Grup With {.Id = g2, .Ad = "YER"})
            tablo.Controls.Add(b1, 11, 0)
            tablo.Controls.Add(b2, 0, 1)
            tablo.PerformLayout()
            Dim kaydet = GetType(GrupUrunYerlesim).GetMethod("SaveGrupPosition", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each b In {b1, b2}
                kaydet.Invoke(GrupUrunYerlesim.GetInstance, {b})
            Next
        End Using
        Assert.True(CInt(Sql("SELECT SIRA FROM STOK_GRUP WHERE ID=@p0", g1)) < CInt(Sql("SELECT SIRA FROM STOK_GRUP WHERE ID=@p0", g2)))
    End Sub
End Class

''' <summary>The jobs on the lines of a receipt: price change, discounts within the cashier's limit, complimentary
''' line, line and receipt cancel.</summary>
Public Class SatisSatirTests
    <Fact>
    Public Sub PriceChange_TypedPriceWithinTheDiscountLimit_RepricesTheSelectedLine()
        IkiSatirla(Sub(f, s)
            ' 8 for the line of 10: a 20 % discount, the cashier's limit.
            Sec(s(0))
            Kapatarak(Sub()
                          f.Aranan.Text = "8"
                          Tikla(f.SATIR_FIYAT_DEGIS)
                      End Sub)
            Assert.Equal(8D, s(0).Tutar)
            Assert.Equal(28D, f.LabelToplam.NumericValue)
            Assert.Equal(8D, Kayitli(s(0)))
        End Sub)
    End Sub

    <Fact>
    Public Sub LineDiscount_WithinTheLimit_IsGiven_AndAboveItRefused()
        IkiSatirla(Sub(f, s)
            Sec(s(1))
            Kapatarak(Sub()
                          f.Aranan.Text = "10"
                          Tikla(f.INDIRIM, True)
                      End Sub)
            Assert.Equal(18D, s(1).Tutar)
            Assert.Equal(28D, f.LabelToplam.NumericValue)
            Assert.Equal(18D, Kayitli(s(1)))
            ' 25 % is above the limit: refused with its message, the line stays as it was.
            Sec(s(0))
            Dim m = Kapatarak(Sub()
                                  f.Aranan.Text = "25"
                                  Tikla(f.INDIRIM, True)
                              End Sub)
            Assert.Contains(m, Function(x) x.Contains(Sabitler.Dil.Cevir("ISKONTO_US_LIMITINI_ASTINIZ", True)))
            Assert.Equal(10D, s(0).Tutar)
            Assert.Equal(28D, f.LabelToplam.NumericValue)
        End Sub)
    End Sub

    <Fact>
    Public Sub ReceiptDiscount_TheAmountToPay_WithinTheLimit()
        IkiSatirla(Sub(f, s)
            ' 27 to pay of 30: 10 %.
            Kapatarak(Sub() Tikla(f.FK_INDIRIM, True),
                      Function(k)
                          Dim i = TryCast(k, IndirimFrm)
                          If i Is Nothing Then Return False
                          i.tutar.Text = "27"
                          Tikla(i.TAMAM, True)
                          Return True
                      End Function)
            Assert.Equal(27D, f.LabelToplam.NumericValue)
        End Sub)
    End Sub

    <Fact>
    Public Sub Complimentary_TheSelectedLineIsFree()
        IkiSatirla(Sub(f, s)
            Sec(s(1))
            Kapatarak(Sub() Tikla(f.IKRAM, True), AddressOf EvetDe)
            Assert.Equal(0D, s(1).Tutar)
            Assert.Equal(10D, f.LabelToplam.NumericValue)
            Assert.Equal(0D, Kayitli(s(1)))
        End Sub)
    End Sub

    <Fact>
    Public Sub LineCancel_RemovesTheSelectedLine()
        IkiSatirla(Sub(f, s)
            Dim id = s(0).Id
            Sec(s(0))
            Kapatarak(Sub()
                          Tikla(f.SATIR_IPTAL, True)
                          Bekle(Function() Satirlar(f).Count = 1)
                      End Sub)
            Assert.Same(s(1), Assert.Single(Satirlar(f)))
            Assert.Equal(20D, f.LabelToplam.NumericValue)
            Assert.Null(Sql("SELECT ID FROM POS_GECICI_DETAY WHERE ID=@p0", id))
        End Sub)
    End Sub

    <Fact>
    Public Sub ReceiptCancel_RemovesTheReceipt()
        IkiSatirla(Sub(f, s)
            Dim id = f.Id
            Kapatarak(Sub()
                          Tikla(f.FIS_IPTAL, True)
                          Bekle(Function() Satirlar(f).Count = 0)
                      End Sub, AddressOf EvetDe)
            Assert.Empty(Satirlar(f))
            Assert.Equal(0D, f.LabelToplam.NumericValue)
            Assert.Null(Sql("SELECT ID FROM POS_GECICI WHERE ID=@p0", id))
        End Sub)
    End Sub

    <Fact>
    Public Sub ReceiptCancel_OfAPlatformOrder_RecordsTheOrdersStatus()
        IkiSatirla(Sub(f, s)
            Dim id = f.Id
            ' The receipt came from an ordering platform (ENT_ID), its order at status 3.
            Sql("UPDATE POS_GECICI SET ENT_ID=@p0, ENT_ORDER_STATUS=3 WHERE ID=@p1", "SATIS-" & id, id)
            Kapatarak(Sub()
                          Tikla(f.FIS_IPTAL, True)
                          Bekle(Function() Satirlar(f).Count = 0)
                      End Sub, AddressOf EvetDe)
            Assert.Equal("3", CStr(Sql("SELECT ENT_ORDER_STATUS FROM POS_GECICI_IPTAL WHERE POS_GECICI=@p0", id)))
        End Sub)
    End Sub

    <Fact>
    Public Sub QuantityIncrease_ANegativeTypedNumber_AddsOneUnit()
        IkiSatirla(Sub(f, s)
            ' -3 typed, then the increase key on the line of 10: one more, as with an empty box.
            Sec(s(0))
            Kapatarak(Sub()
                          f.Aranan.Text = "-3"
                          Tikla(f.ARTIR, True)
                      End Sub)
            Assert.Equal(2D, s(0).Miktar)
            Assert.Equal(40D, f.LabelToplam.NumericValue)
            Assert.Equal(20D, Kayitli(s(0)))
        End Sub)
    End Sub

    <Fact>
    Public Sub QuantitySet_AComplimentaryLineNotSelected_DoesNotStopIt()
        IkiSatirla(Sub(f, s)
            ' The line of 20 given free, then 3 typed as the quantity of the line of 10.
            Sec(s(1))
            Kapatarak(Sub() Tikla(f.IKRAM, True), AddressOf EvetDe)
            Assert.False(s(1).Secilimi)
            Sec(s(0))
            Dim m = Kapatarak(Sub()
                                  f.Aranan.Text = "3"
                                  Tikla(f.MIKTAR_DUZELT, True)
                              End Sub)
            Assert.Empty(m)
            Assert.Equal(3D, s(0).Miktar)
            Assert.Equal(30D, f.LabelToplam.NumericValue)
            Assert.Equal(30D, Kayitli(s(0)))
        End Sub)
    End Sub

    <Fact>
    Public Sub Unselecting_ALineNotSelected_LeavesTheSelectedCount()
        IkiSatirla(Sub(f, s)
            Sec(s(0))
            Assert.Equal(1, f.urunlerPanel.SeciliUrunSayisi)
            ' The other line, not selected, is set unselected, as the screen's actions set every line they touch.
            s(1).Secilimi = False
            Assert.Equal(1, f.urunlerPanel.SeciliUrunSayisi)
        End Sub)
    End Sub

    <Fact>
    Public Sub ContainerCount_ReadBack_ShowsItsPrefixOnce()
        IkiSatirla(Sub(f, s)
            ' Two containers added to the line of 10, as the scale's weighing form adds them, and the line saved.
            s(0).Artir(0, 2)
            s(0).Degisti()
            Assert.Equal("[2]SATIS LIMON", s(0).Ad)
            ' The receipt's lines read back as the screen reads them when it takes the receipt up again.
            Dim satirlar = DataDapper.GetList(Of PosSatir)("EXEC PosSatir @POS_GECICI=" & f.Id)
            Dim okunan As New Satir
            okunan.DatadanOkuSatir(satirlar.First(Function(r) r.Id = s(0).Id), Satir.EkleriTopluYukle(f.Id, satirlar))
            Assert.Equal("[2]SATIS LIMON", okunan.Ad)
        End Sub)
    End Sub
End Class

Public Class SatisBirlikteTests
    <Fact>
    Public Sub ProductsSoldTogether_TheChosenOnesGoWithTheLine()
        Dim b = YeniBarkod()
        Dim stok = CLng(Sql("SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=@p0", Urun(b, "SATIS HAMBURGER", 50D)))
        For Each ad In {"SATIS KETCAP", "SATIS MAYONEZ"}
            Dim bb = YeniBarkod()
            Dim s2 = CLng(Sql("SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=@p0", Urun(bb, ad, 0D)))
            Sql("INSERT INTO STOK_BIRLIKTE_SATILANLAR (STOK, STOK_ID, BARKOD, SECILECEKMI) VALUES (@p0, @p1, @p2, 1)", stok, s2, bb)
        Next
        ' The products that have them are read at the start.
        OturumAc()
        AyarlariOku()
        Satista(Sub(f)
                    Dim secenekler As String() = Nothing
                    ' The product sold: its list opens; both are checked, then OK.
                    Dim m = Kapatarak(Sub()
                                          f.Aranan.Text = b
                                          f.REnter.PerformClick()
                                      End Sub,
                                      Function(k)
                                          Dim l = TryCast(k, BirlikteSatilanUrunlerFrm)
                                          If l Is Nothing Then Return False
                                          If secenekler IsNot Nothing Then Return True
                                          secenekler = l.URUNLER.Items.Cast(Of Object).Select(Function(x) x.ToString()).ToArray()
                                          For i = 0 To l.URUNLER.Items.Count - 1
                                              l.URUNLER.SetItemChecked(i, True)
                                          Next
                                          Tikla(l.TAMAM, True)
                                          Return True
                                      End Function)
                    Assert.Empty(m)
                    Assert.Equal({"SATIS KETCAP", "SATIS MAYONEZ"}, secenekler)
                    Dim s = Assert.Single(Satirlar(f))
                    Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=@p0", s.Id)))
                    Assert.Equal(50D, f.LabelToplam.NumericValue)
                End Sub)
    End Sub

    <Fact>
    Public Sub PlatformOrder_WithABundledItemNotInStock_IsNotSaved()
        OturumAc()
        Dim b = YeniBarkod(), cari = YeniId()
        ' Platform orders are sold at the firm's default price list.
        FiyatEkle(Urun(b, "SATIS MENU", 40D), Sabitler.VarsayilanFiyatId, 40D)
        Sql("INSERT INTO CARI (ID, AD, AKTIF) VALUES (@p0, @p1, 1)", cari, "PLATFORM " & cari)
        ' The menu comes with a drink whose barcode is in no stock here.
        Dim siparis As New EntSiparis With {.Id = "S" & cari, .Custemer = New CustemerInfo, .Products = New List(Of EntUrun) From {
            New EntUrun With {.Barkod = b, .Ad = "SATIS MENU", .Miktar = 1D, .Fiyat = 40D,
                              .BirlikteSatilanlar = New List(Of EntUrun) From {New EntUrun With {.Barkod = YeniBarkod(), .Ad = "SATIS KOLA", .Fiyat = 10D}}}}}
        ' The platform orders' customer account of the firm.
        Dim eski = Sabitler.EntCariId
        Sabitler.EntCariId = cari
        Try
            Dim id As Long = -1
            MesajlariKapat(Sub() id = New OtomatikKaydet(siparis, New ManageGetir(New Entegrasyon.EntFirmaInfo With {.Id = -cari, .Firma = Entegrasyon.EntFirma.Getir})).Kaydet())
            Assert.Equal(0L, id)
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM POS_GECICI WHERE ENT_ID=@p0", siparis.Id)))
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM POS_GECICI_DETAY WHERE BARKOD=@p0", b)))
        Finally
            Sabitler.EntCariId = eski
        End Try
    End Sub
End Class

Public Class SatisIadeTests
    <Fact>
    Public Sub ReturnByTheReceiptsNumber_TakesItsLinesBackAtTheirPrices()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "SATIS KAHVE", 18D)
        Urun(b2, "SATIS SEKER", 9D)
        Satista(Sub(f)
                    ' Two products sold and paid in cash on the sale screen: the receipt closes and a new one starts; the
                    ' closed receipt goes to the central database (the shop's own while it does not synchronise).
                    Okut(f, b1)
                    Okut(f, b2)
                    Dim no = f.Id
                    Kapatarak(Sub()
                                  Tikla(f.KT_NAKIT)
                                  Bekle(Function() f.Id = 0)
                              End Sub, Function(k) TypeOf k Is TahsilatFrm)
                    Assert.Equal(0L, f.Id)
                    GonderimDurmusken(Sub() FisiKapat.GetInstance.TekGonder(no))
                    Dim listelenen = -1
                    ' The receipt's number typed: its lines are listed; both chosen, then OK.
                    Dim m = Kapatarak(Sub()
                                          f.Aranan.Text = no.ToString()
                                          f.REnter.PerformClick()
                                      End Sub,
                                      Function(k)
                                          Dim i = TryCast(k, IadeSecimiFrm)
                                          If i Is Nothing Then Return False
                                          If listelenen >= 0 Then Return True
                                          listelenen = i.GW.RowCount
                                          For j = 0 To i.GW.RowCount - 1
                                              i.GW.SelectRow(j)
                                          Next
                                          Tikla(i.OK, True)
                                          Return True
                                      End Function)
                    Assert.Empty(m)
                    Assert.Equal(2, listelenen)
                    Dim s = Satirlar(f)
                    Assert.Equal({b1, b2}, s.Select(Function(x) x.Barkod).ToArray())
                    Assert.Equal({18D, 9D}, s.Select(Function(x) x.Fiyat).ToArray())
                    Assert.True(f.GeciciBelgeTipiGiderPusulasimi())
                    Assert.Equal(27D, f.LabelToplam.NumericValue)
                End Sub)
    End Sub

    <Fact>
    Public Sub ReturnOfASerialSoldToTheCustomer_IsAccepted_WhenTheSerialComesWithASpace()
        OturumAc()
        ' A serial sold (receipt type 20) to the customer; it comes back scanned with a leading space.
        Dim stok = CLng(Sql("INSERT INTO STOK (AD, KOD, AKTIF) OUTPUT INSERTED.ID VALUES (N'SATIS SERILI', @p0, 1)", "SN-" & YeniId()))
        Dim cari = YeniId(), fis = YeniId()
        Dim seri = "SN" & YeniId()
        Sql("INSERT INTO FIS (ID, FIS_TURU, CARI, FIS_TARIHI) VALUES (@p0, 20, @p1, GETDATE())", fis, cari)
        Sql("INSERT INTO SERI_NO (ID, SERI_NO, STOK, FIS) VALUES (@p0, @p1, @p2, @p3)", YeniId(), seri, stok, fis)
        Using f As New SeriNoSorFrm(True, " " & seri) With {.Id = stok, .CariId = cari}
            Goster(f)
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
    End Sub
End Class

''' <summary>Prices and discounts the sale takes from the definitions: happy hours, the customer's defined discount.</summary>
Public Class SatisIndirimTests
    <Fact>
    Public Sub HappyHours_SellsAtTheRulesPriceListAndRate()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        ' A price list of the rule's own, in force all day here: 16 less 50 % for the one product priced in it.
        Dim liste = YeniId(), kural = YeniId()
        Sql("INSERT INTO STOK_FIYAT_AD (ID, AD) VALUES (@p0, @p1)", liste, "SATIS HH " & liste)
        FiyatEkle(Urun(b1, "SATIS BIRA", 20D), liste, 16D)
        Urun(b2, "SATIS CIPS", 10D)
        Sql("INSERT INTO POS_HAPY_HOURS (ID, AD, LOKASYON, BASLANGIC_SAATI, BITIS_SAATI, STOK_FIYAT_AD, ORAN, AKTIF) VALUES (@p0, @p1, 0, '00:00', '24:00', @p2, 50, 1)",
            kural, "SATIS HH " & kural, liste)
        Try
            Satista(Sub(f)
                        Okut(f, b1)
                        Okut(f, b2)
                        Dim s = Satirlar(f)
                        Assert.Equal({16D, 10D}, s.Select(Function(x) x.Fiyat).ToArray())
                        Assert.Equal({8D, 10D}, s.Select(Function(x) x.Tutar).ToArray())
                        Assert.Equal(18D, f.LabelToplam.NumericValue)
                    End Sub)
        Finally
            Sql("DELETE FROM POS_HAPY_HOURS WHERE ID=@p0", kural)
        End Try
    End Sub

    <Fact>
    Public Sub TemporaryListEqualToTheCashiersOwn_AProductPricedOnlyInTheDefaultListIsSold()
        Dim b = YeniBarkod()
        ' Priced in list 1 alone, the default here; the cashier's own list is a new one without it.
        Urun(b, "SATIS LIMON", 12D)
        Dim liste = YeniId()
        Sql("INSERT INTO STOK_FIYAT_AD (ID, AD) VALUES (@p0, @p1)", liste, "SATIS KASIYER " & liste)
        OturumAc()
        Dim kullanici = Sabitler.KullaniciFiyatId, varsayilan = Sabitler.VarsayilanFiyatId
        Try
            Sabitler.VarsayilanFiyatId = 1
            Sabitler.KullaniciFiyatId = liste
            Satista(Sub(f)
                        ' The temporary list chosen on the screen is the cashier's own.
                        f.GeciciFiyatId = liste
                        Okut(f, b)
                        Assert.Equal({b}, Satirlar(f).Select(Function(x) x.Barkod).ToArray())
                        Assert.Equal({12D}, Satirlar(f).Select(Function(x) x.Fiyat).ToArray())
                    End Sub)
        Finally
            Sabitler.KullaniciFiyatId = kullanici
            Sabitler.VarsayilanFiyatId = varsayilan
        End Try
    End Sub

    <Fact>
    Public Sub CustomerDiscount_TheDefinedDiscountOfTheReceiptsCustomer()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Dim stok = CLng(Sql("SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=@p0", Urun(b1, "SATIS DETERJAN", 20D)))
        Urun(b2, "SATIS SABUN", 10D)
        Dim cari = CLng(Sql("INSERT INTO CARI (KOD, AD, AKTIF) OUTPUT INSERTED.ID VALUES (@p0, @p1, 1)", "S" & b1, "SATIS MUSTERI " & b1))
        Sql("INSERT INTO ISKONTO_TANIMI (ID, BELGE_YONU, CARI, STOK, ISKONTO) VALUES (@p0, 2, @p1, @p2, '10')", YeniId(), cari, stok)
        Ayarlarla("UPDATE FIRMASABITLERI SET ISKONTO_TANIMLARI_KULLANILIR=1", "UPDATE FIRMASABITLERI SET ISKONTO_TANIMLARI_KULLANILIR=NULL",
                  Sub()
                      Satista(Sub(f)
                                  ' The receipt is opened for the customer (as a caller's or a package order's receipt).
                                  f.Yeni(Nothing, cari)
                                  Okut(f, b1)
                                  Okut(f, b2)
                                  Assert.Equal({18D, 10D}, Satirlar(f).Select(Function(x) x.Tutar).ToArray())
                                  Assert.Equal(28D, f.LabelToplam.NumericValue)
                              End Sub)
                  End Sub)
    End Sub
End Class

''' <summary>What the program reads at its start and login (area A1).</summary>
Public Class SatisBaslangicTests
    <Fact>
    Public Sub StartUpReads_TheRegistersBanks_TableTotals_AndTheIntelligenceList_WithoutErrors()
        ' A product with its intelligence note, a bank loaded on the register, a table of 4 seats.
        Dim b = YeniBarkod()
        Dim stok = CLng(Sql("SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=@p0", Urun(b, "SATIS ISTIHBARATLI", 5D)))
        Sql("INSERT INTO ISTIHBARAT (ID, AD) VALUES (@p0, @p1)", stok, "SATIS NOTU " & b)
        Dim aq = CInt(YeniId() Mod 100000)
        Dim banka = CLng(Sql("INSERT INTO CARI (KOD, AD, AKTIF, YAZARKASADA_YUKLU, BANAK_AQ) OUTPUT INSERTED.ID VALUES (@p0, @p0, 1, 1, @p1)", "SATIS BANKA " & b, aq.ToString()))
        OturumAc()
        Dim oncekiMasa = CInt(Sql("EXEC POS_TOPLAM_MASA @LOKASYON=@p0", Sabitler.Lokasyon))
        Dim masa = CLng(Sql("INSERT INTO POS_MASA (USTID, AD, KISI_SAYISI, LOKASYON) OUTPUT INSERTED.ID VALUES (-1, @p0, 4, @p1)", "SATIS MASA " & b, Sabitler.Lokasyon))
        Dim restoran = Sabitler.ConRestorant
        Dim hataSayisi = Hatalar().Count
        Try
            ' A restaurant with a generic register (Beko) that shows products' intelligence: read again as at the start.
            Sabitler.ConRestorant = True
            Ayarlarla("UPDATE FIRMASABITLERI SET POSTA_STOK_ISTIHBARAT=1; UPDATE PC_AD SET YAZARKASA_MARKASI=4 WHERE ID=" & Sabitler.PcId,
                      "UPDATE FIRMASABITLERI SET POSTA_STOK_ISTIHBARAT=NULL; UPDATE PC_AD SET YAZARKASA_MARKASI=NULL WHERE ID=" & Sabitler.PcId,
                      Sub()
                          Assert.Contains(Sabitler.IstihbaratiOlanUrunler, Function(x) x.Id = stok AndAlso x.Ad = "SATIS NOTU " & b)
                          Assert.Contains(YazarKasaUtil.BankaAqdenBankaBilgisiListesi, Function(x) x.Id = banka AndAlso x.Aq = aq)
                          Assert.Equal(oncekiMasa + 1, Sabitler.MasalarToplamMasaSayisi)
                          Assert.True(Sabitler.MasalarToplamKisiSayisi >= 4)
                      End Sub)
        Finally
            Sql("DELETE FROM POS_MASA WHERE ID=@p0", masa)
            Sabitler.ConRestorant = restoran
            AyarlariOku()
        End Try
        Assert.Empty(Hatalar().Skip(hataSayisi))
    End Sub
End Class
