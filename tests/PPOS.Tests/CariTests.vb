Imports System.IO
Imports System.Windows.Forms
Imports P_POS
Imports Xunit

''' <summary>Customers, finance entries, the report screen and printed documents (areas A6 and A7), through the screens.</summary>
Public Class CariTests
    ''' <summary>A number of this run for the rows the tests make (names, cards, ids).</summary>
    Private Shared ReadOnly Ek As Long = Date.Now.Ticks \ 10000000L Mod 10000000L

    ''' <summary>Whether the form has finished loading and was shown (Mono's Form keeps it in shown_raised): a dialog's
    ''' Load may pump messages before it fills its controls.</summary>
    Private Shared Function Gosterildi(f As Form) As Boolean
        Dim alan = GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return alan Is Nothing OrElse CBool(alan.GetValue(f))
    End Function

    ''' <summary>Runs the job while a timer answers the dialogs it opens: a form of a type in the list is handed to its
    ''' handler once, any other new form (message boxes, waiting windows) is closed.</summary>
    Private Shared Sub Diyaloglar(is_ As Action, ParamArray isleyiciler As KeyValuePair(Of Type, Action(Of Form))())
        Dim ana = Application.OpenForms.Cast(Of Form).ToList()
        Dim gorulen As New HashSet(Of Form)
        Dim hata As Exception = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Gosterildi(x) AndAlso Not ana.Contains(x) AndAlso Not gorulen.Contains(x)).ToList()
                                       Dim isleyici = isleyiciler.FirstOrDefault(Function(k) k.Key.IsInstanceOfType(f))
                                       gorulen.Add(f)
                                       If isleyici.Value Is Nothing Then
                                           f.Close()
                                       Else
                                           Try
                                               isleyici.Value.Invoke(f)
                                           Catch ex As Exception
                                               If hata Is Nothing Then hata = ex
                                               f.Close()
                                           End Try
                                       End If
                                   Next
                               End Sub
            t.Start()
            is_()
        End Using
        ' A failed check inside a dialog fails the test here.
        If hata IsNot Nothing Then Throw New Exception(hata.Message, hata)
    End Sub

    ''' <summary>Runs the job with the cashier given the rights named (fields or properties of Sabitler.Yetki), then
    ''' gives the cashier's own back.</summary>
    Private Shared Sub Yetkiyle(is_ As Action, ParamArray haklar As String())
        Dim y As Object = Sabitler.Yetki
        Dim eski = haklar.ToDictionary(Function(hak) hak, Function(hak) Interaction.CallByName(y, hak, CallType.Get))
        Try
            For Each hak In haklar
                Interaction.CallByName(y, hak, CallType.Let, True)
            Next
            is_()
        Finally
            For Each hak In haklar
                Interaction.CallByName(y, hak, CallType.Let, eski(hak))
            Next
        End Try
    End Sub

    Private Shared Function Isle(Of T As Form)(a As Action(Of T)) As KeyValuePair(Of Type, Action(Of Form))
        Return New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) a(DirectCast(f, T)))
    End Function

    ''' <summary>Pumps messages until the condition holds (the screens fill their grids on a worker).</summary>
    Private Shared Sub Bekle(kosul As Func(Of Boolean), neden As String)
        Dim sw = Diagnostics.Stopwatch.StartNew()
        While Not kosul() AndAlso sw.ElapsedMilliseconds < 15000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(kosul(), neden)
    End Sub

    Private Shared Function Yerel(sql As String) As DataTable
        Return Sabitler.DblLocal.GetDataTable(sql).Value
    End Function

    Private Shared Function Merkez(sql As String) As DataTable
        Return Sabitler.DblServer.GetDataTableServer(sql).Value
    End Function

    ''' <summary>The text the FastReport stand-in prints to a printer (its spool file) while the job runs.</summary>
    Private Shared Function Yazilan(yazici As String, is_ As Action) As String
        Dim dosya = Path.Combine(Path.GetTempPath(), "FastReport-print", If(yazici = "", "default", yazici) & ".txt")
        Dim once = If(File.Exists(dosya), File.ReadAllText(dosya).Length, 0)
        is_()
        Return If(File.Exists(dosya), File.ReadAllText(dosya).Substring(once), String.Empty)
    End Function

    ''' <summary>The printed line that holds the text.</summary>
    Private Shared Function Satir(yazi As String, icinde As String) As String
        Dim s = yazi.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault(Function(x) x.Contains(icinde))
        Assert.True(s IsNot Nothing, "no line with " & icinde & " in:" & vbLf & yazi)
        Return s
    End Function

    ''' <summary>The last numbers of a printed line.</summary>
    Private Shared Function Sayilar(satir As String, adet As Integer) As Decimal()
        Dim p = satir.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        Return p.Skip(p.Length - adet).Select(Function(x) Decimal.Parse(x, Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    ''' <summary>A report design: a title, then for each "TABLE|COLUMN COLUMN" a data band printing those columns of every
    ''' row of that table of the data set.</summary>
    Private Shared Function Dizayn(baslik As String, ParamArray bantlar As String()) As String
        Dim tablolar = bantlar.Select(Function(b) b.Split("|"c)).ToList()
        Return "<?xml version=""1.0"" encoding=""utf-8""?><Report><Dictionary>" &
               String.Concat(tablolar.Select(Function(b) "<TableDataSource Name=""" & b(0) & """ Enabled=""true""/>")) &
               "</Dictionary><ReportPage Name=""Page1""><ReportTitleBand Name=""B""><TextObject Name=""T"" Text=""" & baslik & """/></ReportTitleBand>" &
               String.Concat(tablolar.Select(Function(b, i) "<DataBand Name=""D" & i & """ DataSource=""" & b(0) & """><TextObject Name=""S" & i & """ Text=""" &
                                                            String.Join(" ", b(1).Split(" "c).Select(Function(k) "[" & b(0) & "." & k & "]")) & """/></DataBand>")) &
               "</ReportPage></Report>"
    End Function

    ''' <summary>Saves a report design under the program's report id (RAPOR_BELGE) in the catalog given.</summary>
    Private Shared Sub RaporBelgesi(merkezde As Boolean, id As String, dosya As String)
        Dim sql = "DELETE FROM RAPOR_BELGE WHERE ID=" & id & " INSERT INTO RAPOR_BELGE (ID, DOSYA, RAPOR_ID) VALUES (" & id & ", N'" & dosya.Replace("'", "''") & "', " & id & ")"
        Assert.True(If(merkezde, Sabitler.DblServer.SaveRow(sql), Sabitler.DblLocal.SaveRow(sql)))
    End Sub

    <Fact>
    Public Sub Cariler_AddEditFindByCard_ItsBalanceAndStatement()
        OturumAc()
        Dim grup = YeniId("CARI_GRUP")
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO CARI_GRUP (ID, AD, AKTIF, POS_EKRANIDA_GOZUKUR, USTID, RISK) VALUES (" & grup & ", 'GRUP " & Ek & "', 1, 1, 0, 500)"))
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO ILILCE (USTID, AD) VALUES (0, 'ILCE " & Ek & "')"))
        Dim ilce = CLng(Yerel("SELECT ID FROM ILILCE WHERE AD='ILCE " & Ek & "'").Rows(0)(0))
        Dim ad = "MUSTERI " & Ek, kart1 = "K1" & Ek, kart2 = "K2" & Ek
        RaporBelgesi(True, "625340", Dizayn("EKSTRE", "RaporVerisi|CARI_AD ACIKLAMA BORC ALACAK BAKIYE"))

        Yetkiyle(Sub() CariSecimi(ad, kart1, kart2, grup, ilce), "YeniCari", "CariTahsilatYapabilir", "CariBakiye")
    End Sub

    <Fact>
    Public Sub Finans_CollectionPaymentAndExpense_SavedListedPostedAndDeleted()
        OturumAc()
        Dim musteri = "FINANS MUSTERI " & Ek, masraf = "KIRA " & Ek
        For Each ad In {musteri, masraf}
            Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO CARI (AD, AKTIF, CARI_TUR) VALUES ('" & ad & "', 1, 1)"))
        Next
        Dim musteriId = CLng(Yerel("SELECT ID FROM CARI WHERE AD='" & musteri & "'").Rows(0)(0))
        Dim masrafId = CLng(Yerel("SELECT ID FROM CARI WHERE AD='" & masraf & "'").Rows(0)(0))

        ' As the TAHSILAT, ODEME and MASRAF GIRISI tiles open the finance form: 0 collection, 1 payment, 2 expense.
        Dim girisler = {New With {.Tip = 0, .Kart = musteriId, .Tutar = 120D, .Not = "FINANS TAHSILAT " & Ek},
                        New With {.Tip = 1, .Kart = musteriId, .Tutar = 45D, .Not = "FINANS ODEME " & Ek},
                        New With {.Tip = 2, .Kart = masrafId, .Tutar = 300D, .Not = "FINANS MASRAF " & Ek}}
        For Each g In girisler
            Using f As New FinasFrm With {.FinansTipi = g.Tip}
                f.ISLEM_TIPI.Text = g.Not
                Goster(f)
                f.KartIdTxt.EditValue = g.Kart
                f.ACIKLAMA_TXT.Text = g.Not
                ' No amount: refused, nothing saved, the form stays.
                f.TUTAR_TXT.Text = String.Empty
                MesajlariKapat(Sub() f.KAYDET.PerformClick(), f)
                Assert.Equal(DialogResult.None, f.DialogResult)
                Assert.Equal(0, Yerel("SELECT COUNT(*) FROM POS_GECICI WHERE NOTU='" & g.Not & "'").Rows(0)(0))
                f.TUTAR_TXT.Text = g.Tutar.ToString()
                MesajlariKapat(Sub() f.KAYDET.PerformClick(), f)
                Assert.Equal(DialogResult.OK, f.DialogResult)
            End Using
        Next
        Dim idler = girisler.Select(Function(g) CLng(Yerel("SELECT ID FROM POS_GECICI WHERE NOTU='" & g.Not & "'").Rows(0)(0))).ToArray()
        ' The customer's balance: 120 collected, 45 paid out.
        Assert.Equal(75D, CDec(Sabitler.CariRiskBakiyesi(musteriId).Rows(0)("BAKIYE")))

        ' Posted to the central database as AnaFrm's worker does: the cash desk gets the collection, pays the payment
        ' and the expense.
        GonderimDurmusken(Sub() FinansKapat.GetInstance.Start())
        Dim kasa = Sabitler.KullaniciKasasi
        For i = 0 To 2
            Dim d = Merkez("SELECT D.KART_ALACAKLI, D.KART_BORCLU, D.TUTAR, D.FINANS_ISLEM_TURU FROM FINANS F INNER JOIN FINANS_DETAY D ON D.FINANS = F.ID WHERE F.FIS=" & idler(i))
            Assert.Equal(1, d.Rows.Count)
            Dim kart = girisler(i).Kart
            Assert.Equal(If(i = 0, {kart, kasa}, {kasa, kart}), {CLng(d.Rows(0)("KART_ALACAKLI")), CLng(d.Rows(0)("KART_BORCLU"))})
            Assert.Equal(girisler(i).Tutar, CDec(d.Rows(0)("TUTAR")))
            Assert.Equal({1L, 3L, 2L}(i), CLng(d.Rows(0)("FINANS_ISLEM_TURU")))
        Next

        ' Listed on the report screen with their type and amount, then deleted there: the collection only with the
        ' right to delete collections.
        Using r As New Rapor
            Goster(r)
            Dim satir = Function(id As Long) r.RAPOR_GW.GetDataRow(Enumerable.Range(0, r.RAPOR_GW.RowCount).First(Function(i) CLng(r.RAPOR_GW.GetRowCellValue(i, "ID")) = id))
            For i = 0 To 2
                Dim row = satir(idler(i))
                Assert.Equal({"TAHSILAT", "ODEME", "MASRAF"}(i), row("POS_SIPARIS_TIPI").ToString())
                Assert.Equal(girisler(i).Tutar, CDec(row("FIS_TUTAR")))
                Assert.Equal(girisler(i).Tutar, CDec(row(Sabitler.SabitText.Nakit)))
            Next
            Dim sil = Sub(id As Long)
                          r.RAPOR_GW.FocusedRowHandle = Enumerable.Range(0, r.RAPOR_GW.RowCount).First(Function(i) CLng(r.RAPOR_GW.GetRowCellValue(i, "ID")) = id)
                          Diyaloglar(Sub() Tikla(r.FK_FIS_ICERIGI), Isle(Of SorMesajciFrm)(Sub(soru) Tikla(soru.EVET, True)))
                      End Sub
            Yetkiyle(Sub() sil(idler(0)), "EskiFisiEkranaAlma")
            Assert.Equal(1, Yerel("SELECT COUNT(*) FROM POS_GECICI WHERE ID=" & idler(0)).Rows(0)(0))
            Yetkiyle(Sub()
                         For Each id In idler
                             sil(id)
                         Next
                     End Sub, "EskiFisiEkranaAlma", "CariTahsilatiSilebilir", "CariOdemeSilebilir")
            For Each id In idler
                Assert.Equal(0, Yerel("SELECT COUNT(*) FROM POS_GECICI WHERE ID=" & id).Rows(0)(0))
                Assert.Equal(0, Yerel("SELECT COUNT(*) FROM POS_TAHSILATLAR WHERE POS_GECICI=" & id).Rows(0)(0))
                Assert.Equal(0, Merkez("SELECT COUNT(*) FROM FINANS WHERE FIS=" & id).Rows(0)(0))
                Assert.False(Enumerable.Range(0, r.RAPOR_GW.RowCount).Any(Function(i) CLng(r.RAPOR_GW.GetRowCellValue(i, "ID")) = id))
            Next
        End Using
        Assert.Equal(0D, CDec(Sabitler.CariRiskBakiyesi(musteriId).Rows(0)("BAKIYE")))
    End Sub

    ''' <summary>A new id as the program takes one (SEQUENS_VER_POS).</summary>
    Private Shared Function YeniId(tablo As String) As Long
        Return Sabitler.DblLocal.GetLong("EXEC SEQUENS_VER_POS @TABLO='" & tablo & "', @KOD_PC=0")
    End Function

    <Fact>
    Public Sub Raporlar_EachReportOfTheScreen_ShownAndPrinted()
        OturumAc()
        ' A day with two receipts paid by a payment type of this test, sold by a waiter of this test, and a customer's
        ' delivery, which a courier takes and pays in by that type.
        Dim garson = "GARSON " & Ek, kurye = "KURYE " & Ek, musteri = "MUSTERI P" & Ek, odeme = "KART" & Ek
        For Each ad In {garson, kurye, musteri}
            Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO CARI (AD, AKTIF) VALUES ('" & ad & "', 1)"))
        Next
        Dim garsonId = CLng(Yerel("SELECT ID FROM CARI WHERE AD='" & garson & "'").Rows(0)(0))
        Dim kuryeId = CLng(Yerel("SELECT ID FROM CARI WHERE AD='" & kurye & "'").Rows(0)(0))
        ' The waiter logs in with a password of their own to sell, take payments and delivery orders and give these to the
        ' courier (staff of type 6).
        Dim sifre = (700000 + Ek Mod 100000).ToString()
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO CARI_PERSONEL (CARI, SIFRE, LOKASYON, KULLANICI, KULLANICI_KASASI, KULLANICI_FIYAT_ID, SATIS, TAHSILAT, URUN_ARAMA, PARK, PAKET_SERVIS, PAKETCI_SECIMINDE_SADECE_PAKETCILER, MASADA_TUTAR_GOZUKSUN) VALUES (" &
                                              garsonId & ", '" & sifre & "', " & Sabitler.Lokasyon & ", " & garsonId & ", 1, 1, 1, 1, 1, 1, 1, 1, 1)"))
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO CARI_PERSONEL (CARI, SIFRE, LOKASYON, CARI_PERSONEL_TUR) VALUES (" & kuryeId & ", '8" & sifre & "', " & Sabitler.Lokasyon & ", 6)"))
        Dim banka = YeniId("POS_BANKA")
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO POS_BANKA (ID, AD, DOVIZ_AD, BKM) VALUES (" & banka & ", '" & odeme & "', " & Sabitler.DovizAdId & ", 0)"))
        Dim cay = "CAY " & Ek, tost = "TOST " & Ek, bCay = YeniBarkod(), bTost = YeniBarkod()
        Urun(bCay, cay, 5D)
        Urun(bTost, tost, 40D)
        Dim fis1, fis2 As Long
        TahsilatTests.YenidenGiris(sifre)
        Try
            Dim f = SatisEkrani()
            fis1 = TahsilatTests.Sat(f, banka, Tuple.Create(bCay, 2D), Tuple.Create(bTost, 1D))
            fis2 = TahsilatTests.Sat(f, banka, Tuple.Create(bCay, 3D))
            ' The customer's order (as a caller's), parked for the package service.
            f.Yeni(Nothing, CLng(Yerel("SELECT ID FROM CARI WHERE AD='" & musteri & "'").Rows(0)(0)))
            Dim paket = TahsilatTests.Sat(f, 0, Tuple.Create(bTost, 2D))
            Kapatarak(Sub() Tikla(f.PARK))
            SatisEkraniniAt(f)
            ' On the package-service screen it is given to the courier, who then pays in 80 by the payment type.
            Using p As New PaketServisFrm()
                Goster(p)
                DirectCast(p.PAKET_SERVIS_GRD.DataSource, DataTable).Select("ID=" & paket).Single()("SECIM") = True
                Dim kuryeKutusu = Function(k As PersonelSecimiFrm) k.personelPanel.Controls.Cast(Of Control).First(Function(c) DirectCast(c.Tag, PersonelSecimiFrm.TagValue).Id = kuryeId)
                Diyaloglar(Sub() Tikla(p.PAKETCI), Isle(Of PersonelSecimiFrm)(Sub(k) Tikla(kuryeKutusu(k), True)))
                Diyaloglar(Sub() Tikla(p.paketciIcinSec),
                           Isle(Of PersonelSecimiFrm)(Sub(k)
                                                          k.tahsilatIcinSec.Checked = True
                                                          Tikla(kuryeKutusu(k), True)
                                                      End Sub),
                           Isle(Of PaketPersonelTahasilati)(Sub(k)
                                                                DirectCast(k.tahsilatTiplari.DataSource, DataTable).Select("ID=" & banka).Single()("TUTAR") = 80D
                                                                Diyaloglar(Sub() Tikla(k.tahsilatAl), Isle(Of SorMesajciFrm)(Sub(soru) Tikla(soru.EVET, True)))
                                                            End Sub))
            End Using
        Finally
            TahsilatTests.YenidenGiris()
        End Try
        ' The designs of the reports: each lists the payment types, the long ones also the products.
        Dim kisa = Dizayn("KISA", "RaporVerisi|AD TUTAR", "RaporVerisi1|FIS_SAYISI TOPLAM")
        Dim uzun = Dizayn("UZUN", "RaporVerisi|AD TUTAR", "RaporVerisi2|AD MIKTAR TUTAR")
        For Each d In {"25435891", "25436207"}
            RaporBelgesi(False, d, kisa)
        Next
        For Each d In {"25419720", "25436205"}
            RaporBelgesi(False, d, uzun)
        Next
        RaporBelgesi(False, "27519041", Dizayn("PERSONEL OZET", "RaporVerisi|PERSONEL_AD FIS_SAYISI TUTAR"))
        RaporBelgesi(False, "27519023", Dizayn("PERSONEL", "RaporVerisi|PERSONEL_AD AD MIKTAR TUTAR"))
        RaporBelgesi(False, "28574561", Dizayn("PAKET", "RaporVerisi|PAKETCI_AD PAKET_SAYISI TUTAR"))

        Dim onizle = Sabitler.PosFaturaMakbuzOnizle
        Sabitler.PosFaturaMakbuzOnizle = False
        Try
            Using r As New Rapor
                Goster(r)
                ' The list of the open day: both receipts with their amounts under their payment type.
                For Each k In {Tuple.Create(fis1, 50D), Tuple.Create(fis2, 15D)}
                    Dim i = Enumerable.Range(0, r.RAPOR_GW.RowCount).First(Function(x) CLng(r.RAPOR_GW.GetRowCellValue(x, "ID")) = k.Item1)
                    Assert.Equal(k.Item2, CDec(r.RAPOR_GW.GetRowCellValue(i, "FIS_TUTAR")))
                    Assert.Equal(k.Item2, CDec(r.RAPOR_GW.GetRowCellValue(i, odeme)))
                Next

                ' X: the day's payment types (145 of this test's) and, the long one, the products.
                Dim xKisa = Yazilan("", Sub() Diyaloglar(Sub() Tikla(r.X_URUNSUZ_GRUPSUZ, True), Isle(Of SorMesajciFrm)(Sub(soru) Tikla(soru.EVET, True))))
                Assert.Equal({145D}, Sayilar(Satir(xKisa, odeme), 1))
                Dim menu = Function(etiket As Func(Of RaporEkMenu, Control), uzunMu As Boolean) Yazilan("",
                    Sub() Diyaloglar(Sub() Tikla(r.Menux),
                                     Isle(Of RaporEkMenu)(Sub(m) Tikla(etiket(m), True)),
                                     Isle(Of SorMesajciFrm)(Sub(soru) Tikla(soru.EVET, True)),
                                     Isle(Of RaporTarihSecici)(Sub(t)
                                                                   t.UZUN.Checked = uzunMu
                                                                   t.KISA.Checked = Not uzunMu
                                                                   t.RAPORLA.PerformClick()
                                                               End Sub)))
                Dim xUzun = menu(Function(m) m.X_URUNLU, False)
                Assert.Equal({145D}, Sayilar(Satir(xUzun, odeme), 1))
                Assert.Equal({5D, 25D}, Sayilar(Satir(xUzun, cay), 2))
                Assert.Equal({3D, 120D}, Sayilar(Satir(xUzun, tost), 2))
                ' Z of a date range, short and long.
                Assert.Equal({145D}, Sayilar(Satir(menu(Function(m) m.Z_TARIH_ARALIKLI, False), odeme), 1))
                Assert.Equal({3D, 120D}, Sayilar(Satir(menu(Function(m) m.Z_TARIH_ARALIKLI, True), tost), 2))
                ' Staff sales: the summary (three receipts, 145) and by product.
                Assert.Equal({3D, 145D}, Sayilar(Satir(menu(Function(m) m.PERSONEL_SATIS, False), garson), 2))
                Dim personel = menu(Function(m) m.PERSONEL_SATIS, True)
                Assert.Equal({5D, 25D}, Sayilar(Satir(personel, garson & " " & cay), 2))
                ' Deliveries by courier: one, 80.
                Assert.Equal({1D, 80D}, Sayilar(Satir(menu(Function(m) m.PAKETCI_DURUM_RAPORU, False), kurye), 2))
            End Using
        Finally
            Sabitler.PosFaturaMakbuzOnizle = onizle
        End Try
    End Sub

    <Fact>
    Public Sub Raporlar_TaxFreeSearchOfTheExtraMenu_LooksForTheTaxFreeProgram()
        OturumAc()
        ' No TaxFree program sits beside P_POS here: the search says that it is missing.
        Dim eksik = Sabitler.Dil.Cevir("FileNotFound", True), mesajlar As New List(Of String)
        Using r As New Rapor
            Goster(r)
            Diyaloglar(Sub()
                           Tikla(r.Menux)
                           Bekle(Function() mesajlar.Any(Function(m) m.Contains(eksik)), "the tax-free search showed no message")
                       End Sub,
                       Isle(Of RaporEkMenu)(Sub(m) Tikla(m.TaxFreeBul, True)),
                       Isle(Of DevExpress.XtraBars.Alerter.AlertForm)(Sub(a)
                                                                          mesajlar.Add(a.Info.Text)
                                                                          a.Close()
                                                                      End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub ZRaporu_WhenItsMailCannotBeSent_IsStillPrinted()
        OturumAc()
        ' The location mails its Z reports through a mail server that refuses the connection (a closed port here).
        Dim id = YeniId("RAPOR_BELGE").ToString(), baslik = "Z RAPORU " & Ek
        RaporBelgesi(False, id, Dizayn(baslik))
        Dim eski = Yerel("SELECT EMAIL_ADRES, EMAIL_HOST, EMAIL_PORTNO, ZMAIL FROM LOKASYON WHERE ID=" & Sabitler.Lokasyon).Rows(0)
        Sql("UPDATE LOKASYON SET EMAIL_ADRES='kasa@example.com', EMAIL_HOST='127.0.0.1', EMAIL_PORTNO='1', ZMAIL='muhasebe@example.com' WHERE ID=@p0", Sabitler.Lokasyon)
        Try
            Dim yazi = Yazilan("", Sub() MesajlariKapat(Sub() BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, id, New DataSet(), "Z", "Z No : 1")))
            Assert.Contains(baslik, yazi)
        Finally
            Sql("UPDATE LOKASYON SET EMAIL_ADRES=@p1, EMAIL_HOST=@p2, EMAIL_PORTNO=@p3, ZMAIL=@p4 WHERE ID=@p0", Sabitler.Lokasyon, eski(0), eski(1), eski(2), eski(3))
        End Try
    End Sub

    ''' <summary>Writes a design file where the program looks for them (rapor\ beside it, rapor\KIND\ for a choice).</summary>
    Private Shared Sub DizaynDosyasi(yol As String, icerik As String)
        Dim dosya = Path.Combine({Application.StartupPath, "rapor"}.Concat(yol.Split("\"c)).ToArray())
        Directory.CreateDirectory(Path.GetDirectoryName(dosya))
        File.WriteAllText(dosya, icerik)
    End Sub

    ''' <summary>Picks the design of that file name in the program's design chooser.</summary>
    Private Shared Function DizaynSec(dosya As String) As KeyValuePair(Of Type, Action(Of Form))
        Return Isle(Of dizaynSecici)(Sub(d)
                                         Dim b = d.DizaynlarPanel.Controls.OfType(Of Button).ToList()
                                         Assert.Equal(2, b.Count)
                                         b.First(Function(x) x.Tag.ToString().EndsWith(dosya)).PerformClick()
                                     End Sub)
    End Function

    <Fact>
    Public Sub Belgeler_ReceiptBillAndKitchenOrder_PrintedInTheChosenDesign_AndAReceiptReprinted()
        OturumAc()
        ' Printers 1 and 2 are set up on this PC; two designs of each document wait in their folders.
        For Each y In {"1", "2"}
            If Not Sabitler.TanimliYazicilar.Contains(y) Then Sabitler.TanimliYazicilar.Add(y)
        Next
        ' A receipt sold on the sale screen and paid by a payment type of this test; its two products are made on printers 1
        ' and 2.
        Dim corba = "CORBA " & Ek, pilav = "PILAV " & Ek, odeme = "NAKIT" & Ek, bCorba = YeniBarkod(), bPilav = YeniBarkod()
        Urun(bCorba, corba, 30D)
        Urun(bPilav, pilav, 45D)
        Sql("UPDATE STOK SET YAZICI = 1 WHERE KOD = @p0", bCorba)
        Sql("UPDATE STOK SET YAZICI = 2 WHERE KOD = @p0", bPilav)
        Dim banka = YeniId("POS_BANKA")
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO POS_BANKA (ID, AD, DOVIZ_AD, BKM) VALUES (" & banka & ", '" & odeme & "', " & Sabitler.DovizAdId & ", 0)"))
        TahsilatTests.YenidenGiris()
        Dim id = TahsilatTests.Sat(SatisEkrani(), banka, Tuple.Create(bCorba, 2D), Tuple.Create(bPilav, 1D))
        For Each tur In {"Fis", "Adisyon", "Mutfak"}
            Dim tablo = If(tur = "Fis", "POS_FIS", If(tur = "Adisyon", "POS_ADISYON_PAKET", "POS_MUTFAK"))
            Dim satirlar = If(tur = "Mutfak", tablo, tablo & "1")
            DizaynDosyasi(tur & "\" & tur & "-Kisa.frx", Dizayn(tur.ToUpperInvariant() & " KISA", tablo & "|ID"))
            DizaynDosyasi(tur & "\" & tur & "-Uzun.frx", Dizayn(tur.ToUpperInvariant() & " UZUN", tablo & "|ID", satirlar & "|AD MIKTAR"))
        Next
        DizaynDosyasi("fis-market.frx", Dizayn("ESKI FIS", "POS_FIS|ID GUN_NO", "POS_FIS1|AD MIKTAR TUTAR", "POS_FIS2|AD ALACAK"))
        ' The chooser's lists are read once per program start.
        GetType(FastreportClas).GetField("tempDizaynlar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Sabitler.PrintFastReport, New Dictionary(Of String, List(Of String)))
        Try

            ' The receipt, in the long design.
            Dim makbuz = Yazilan("1", Sub() Diyaloglar(Sub() Sabitler.PrintFastReport.FisYaz(id, False, Sabitler.VarsayilanCari, False), DizaynSec("Fis-Uzun.frx")))
            Assert.Contains("FIS UZUN", makbuz)
            Assert.Equal({2D}, Sayilar(Satir(makbuz, corba), 1))
            Assert.Equal({1D}, Sayilar(Satir(makbuz, pilav), 1))
            ' The bill of the order (no table), in the short design: printed and recorded.
            Dim adisyon = Yazilan("1", Sub() Diyaloglar(Sub() Assert.True(Sabitler.PrintFastReport.AdisyonYaz(id, 0)), DizaynSec("Adisyon-Kisa.frx")))
            Assert.Contains("ADISYON KISA", adisyon)
            Assert.Contains(id.ToString(), adisyon)
            Assert.DoesNotContain(corba, adisyon)
            Assert.True(CBool(Yerel("SELECT ADISYON_YAZILDI FROM POS_GECICI WHERE ID=" & id).Rows(0)(0)))
            Assert.Equal(Sabitler.Kullanici, CLng(Yerel("SELECT KULLANICI FROM POS_GECICI_ADISYON WHERE POS_GECICI=" & id).Rows(0)(0)))
            ' The kitchen order: each printer gets its own lines, which are then marked printed, and nothing is left to send.
            Dim mutfak2 As String = Nothing, yazilanlar As List(Of Integer) = Nothing
            Dim mutfak1 = Yazilan("1", Sub() mutfak2 = Yazilan("2", Sub() Diyaloglar(Sub() yazilanlar = Sabitler.PrintFastReport.MutfagaYaz(id), DizaynSec("Mutfak-Uzun.frx"))))
            Assert.Equal({1, 2}, yazilanlar.OrderBy(Function(y) y))
            Assert.Equal({2D}, Sayilar(Satir(mutfak1, corba), 1))
            Assert.DoesNotContain(pilav, mutfak1)
            Assert.Equal({1D}, Sayilar(Satir(mutfak2, pilav), 1))
            Assert.Equal(0, Yerel("SELECT COUNT(*) FROM POS_GECICI_DETAY WHERE POS_GECICI=" & id & " AND ISNULL(YAZILDI,0)=0").Rows(0)(0))
            Diyaloglar(Sub() yazilanlar = Sabitler.PrintFastReport.MutfagaYaz(id), DizaynSec("Mutfak-Uzun.frx"))
            Assert.Empty(yazilanlar)

            ' From the report screen: the receipt's content shown, then the receipt printed again.
            Using r As New Rapor
                Goster(r)
                Dim odakla = Sub() r.RAPOR_GW.FocusedRowHandle = Enumerable.Range(0, r.RAPOR_GW.RowCount).First(Function(i) CLng(r.RAPOR_GW.GetRowCellValue(i, "ID")) = id)
                odakla()
                Dim icerik As String = Nothing
                Diyaloglar(Sub() Tikla(r.FK_FIS_ICERIGI),
                           Isle(Of FisIcerigi)(Sub(fi)
                                                   icerik = String.Join(vbLf, fi.Controls.OfType(Of FastReport.Preview.PreviewControl).Single().Controls.Cast(Of Control).Select(Function(c) c.Text))
                                                   fi.Close()
                                               End Sub))
                Assert.Contains("ESKI FIS", icerik)
                Assert.Equal({1D, 45D}, Sayilar(Satir(icerik, pilav), 2))
                Assert.Equal({105D}, Sayilar(Satir(icerik, odeme), 1))
                ' The screen lists the day again after showing a receipt.
                odakla()
                Dim tekrar = Yazilan("1", Sub() Diyaloglar(Sub() Tikla(r.Menux),
                                                           Isle(Of RaporEkMenu)(Sub(m) Tikla(m.FIS_YAZ, True)),
                                                           DizaynSec("Fis-Uzun.frx")))
                Assert.Contains("FIS UZUN", tekrar)
                Assert.Equal({2D}, Sayilar(Satir(tekrar, corba), 1))
            End Using
        Finally
            ' The designs go again: the next jobs print in the program's own single design, without a choice.
            For Each yol In {"Fis", "Adisyon", "Mutfak"}
                Directory.Delete(Path.Combine(Application.StartupPath, "rapor", yol), True)
            Next
            File.Delete(Path.Combine(Application.StartupPath, "rapor", "fis-market.frx"))
            GetType(FastreportClas).GetField("tempDizaynlar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Sabitler.PrintFastReport, New Dictionary(Of String, List(Of String)))
        End Try
    End Sub

    Private Shared Sub CariSecimi(ad As String, kart1 As String, kart2 As String, grup As Long, ilce As Long)
        ' As the CARILER tile opens it.
        Using f As New CariSecFrm With {.AnaEkrandanGedli = True}
            Goster(f)
            Dim uyari As String = Nothing
            ' New customer: the same card twice is refused and the form stays open, then it saves with two cards.
            Diyaloglar(Sub() Tikla(f.YENI),
                       Isle(Of Carifrm)(Sub(c)
                                            c.cariAd.Text = ad
                                            c.cariGrupTxt.EditValue = grup
                                            c.adresText0.Text = "ADRES " & Ek
                                            c.ilIlce0.EditValue = ilce
                                            c.telefonCepTxt.Text = "0555" & Ek
                                            c.kartNoTxt1.Text = kart1
                                            c.kartNoTxt2.Text = kart1
                                            c.OK.PerformClick()
                                            uyari = c.ERRR.GetError(c.kartNoTxt2)
                                            Assert.Equal(DialogResult.None, c.DialogResult)
                                            c.kartNoTxt2.Text = kart2
                                            c.OK.PerformClick()
                                        End Sub))
            Assert.False(String.IsNullOrEmpty(uyari))
            Dim cari = Yerel("SELECT ID, AD, CARI_GRUP, RISK FROM CARI WHERE AD='" & ad & "'")
            Assert.Equal(1, cari.Rows.Count)
            Dim id = CLng(cari.Rows(0)("ID"))
            Assert.Equal(grup, CLng(cari.Rows(0)("CARI_GRUP")))
            Assert.Equal(500D, CDec(cari.Rows(0)("RISK")))
            Assert.Equal("ADRES " & Ek, Yerel("SELECT ADRES FROM CARI_ADRES WHERE CARI=" & id & " AND VARSAYILAN=1").Rows(0)(0).ToString())
            Assert.Equal({kart1, kart2}, Yerel("SELECT KARTNO FROM CARI_PERAKENDE WHERE CARI=" & id & " ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))

            ' Found by its card number in the list (the grid's filter), then edited: a new name and a second address.
            Bekle(Function() f.CARI_GRD.Visible AndAlso TypeOf f.CARI_GRD.DataSource Is DataTable AndAlso
                             DirectCast(f.CARI_GRD.DataSource, DataTable).Select("ID=" & id).Length = 1, "the list shows the new customer")
            f.CARI_GW.ActiveFilterString = "[KARTNO] = '" & kart1 & "'"
            Bekle(Function() f.CARI_GW.RowCount = 1, "one customer has card " & kart1)
            f.CARI_GW.FocusedRowHandle = 0
            Assert.Equal(id, CLng(f.CARI_GW.GetFocusedRowCellValue("ID")))
            Diyaloglar(Sub() Tikla(f.DUZELET),
                       Isle(Of Carifrm)(Sub(c)
                                            Assert.Equal(ad, c.cariAd.Text)
                                            Assert.Equal(kart2, c.kartNoTxt2.Text)
                                            c.cariAd.Text = ad & " B"
                                            c.adresText1.Text = "IS ADRESI " & Ek
                                            c.OK.PerformClick()
                                        End Sub))
            Assert.Equal(ad & " B", Yerel("SELECT AD FROM CARI WHERE ID=" & id).Rows(0)(0).ToString())
            Assert.Equal({"ADRES " & Ek, "IS ADRESI " & Ek}, Yerel("SELECT ADRES FROM CARI_ADRES WHERE CARI=" & id & " AND ADRES<>'' ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
            Assert.Equal(2, Yerel("SELECT COUNT(*) FROM CARI_PERAKENDE WHERE CARI=" & id).Rows(0)(0))

            ' A collection of 150 from it: its balance (150 in its favour, 650 left of its limit) and last collection show.
            Bekle(Function() TypeOf f.CARI_GRD.DataSource Is DataTable AndAlso DirectCast(f.CARI_GRD.DataSource, DataTable).Select("ID=" & id).Length = 2 AndAlso
                             CLng(f.CARI_GW.GetFocusedRowCellValue("ID")) = id, "the edited customer is listed with its two addresses and focused again")
            Diyaloglar(Sub() Tikla(f.FK_TAHSILAT),
                       Isle(Of FinasFrm)(Sub(fin)
                                             Assert.Equal(id, CLng(fin.KartIdTxt.EditValue))
                                             fin.TUTAR_TXT.Text = "150"
                                             fin.ACIKLAMA_TXT.Text = "TAHSILAT " & Ek
                                             fin.KAYDET.PerformClick()
                                         End Sub))
            Assert.Contains("650", f.BAKIYE.Text)
            Assert.Contains("150", f.BAKIYE.Text)
            Assert.Contains("150", f.SON_TAHSILAT_X.Text)

            ' Posted to the central database as AnaFrm's worker does, then the account statement printed.
            GonderimDurmusken(Sub() FinansKapat.GetInstance.Start())
            Dim onizle = Sabitler.PosFaturaMakbuzOnizle
            Sabitler.PosFaturaMakbuzOnizle = False
            Dim ekstre As String
            Try
                ekstre = Yazilan("", Sub() Diyaloglar(Sub() Tikla(f.EXTRE), Isle(Of TarihSeciciFrm)(Sub(t) t.TUMU.PerformClick())))
            Finally
                Sabitler.PosFaturaMakbuzOnizle = onizle
            End Try
            Assert.Contains("EKSTRE", ekstre)
            ' Debit, credit, balance (debit minus credit).
            Assert.Equal({0D, 150D, -150D}, Sayilar(Satir(ekstre, "Pos TAHSILAT " & Ek), 3))
        End Using
    End Sub

    <Fact>
    Public Sub OzelGun_TheNextCustomerWithoutOne_GetsNeitherItsDiscountNorItsGreeting()
        OturumAc()
        Dim ozel = YeniId("CARI"), sade = YeniId("CARI")
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO CARI (ID, AD, AKTIF, ISKONTO) VALUES (" & ozel & ", 'DOGUM GUNU " & Ek & "', 1, ''), (" & sade & ", 'SADE " & Ek & "', 1, '')"))
        ' Born on this day thirty years ago.
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO CARI_PERAKENDE (ID, CARI, DOGUMGUNU, KARTNO) VALUES (" & YeniId("CARI_PERAKENDE") & ", " & ozel & ", '" & Date.Today.AddYears(-30).ToString("yyyyMMdd") & "', 'DG" & Ek & "')"))
        Dim cari As New Cari
        Dim tebrikler = 0
        ' The greeting's text as a language table holds it (the shipped rows translate it to nothing).
        Dim metin = Sabitler.SabitText.DogumGunu
        Sabitler.SabitText.DogumGunu = "DOGUM GUNU"
        Try
            Diyaloglar(Sub()
                           cari.Id = ozel
                           Assert.Equal(2, cari.Iskonto.Count(Function(c) c = "+"c))
                           cari.Id = sade
                       End Sub, Isle(Of BilgilendirFrm)(Sub(b)
                                                            tebrikler += 1
                                                            b.Close()
                                                        End Sub))
        Finally
            Sabitler.SabitText.DogumGunu = metin
        End Try
        Assert.Equal(1, tebrikler)
        Assert.Equal(sade, cari.Id)
        Assert.Equal("+0", cari.Iskonto)
        Assert.Equal(String.Empty, cari.OzelGun)
    End Sub

    <Fact>
    Public Sub CustomerCode_NumericSeries_FollowsTheLastCode()
        OturumAc()
        ' New customers of this PC are numbered in series "7" (document type 26); the last customer code is 7997.
        Dim ad = "KOD SERI " & Ek
        Assert.True(Sabitler.DblServer.SaveRow("INSERT INTO KOD_BELGE (FIS_TURU, PC_ID, SERI, ILK_NO) VALUES (26, " & Sabitler.PcId & ", '7', '001')"))
        Try
            Assert.True(Sabitler.DblServer.SaveRow("INSERT INTO CARI (KOD, AD, AKTIF) VALUES ('7997', '" & ad & "', 1)"))
            Assert.Equal("7998", GetCariKodu())
        Finally
            Sabitler.DblServer.SaveRow("DELETE FROM KOD_BELGE WHERE FIS_TURU = 26 AND SERI = '7' AND PC_ID = " & Sabitler.PcId)
            Sabitler.DblServer.SaveRow("DELETE FROM CARI WHERE AD = '" & ad & "'")
        End Try
    End Sub

    <Fact>
    Public Sub DotMatrix_TurkishLetters_AreSentAsPlainLettersOfTheSameCase()
        OturumAc()
        Dim id = YeniId("RAPOR_BELGE").ToString()
        RaporBelgesi(True, id, "<?xml version=""1.0"" encoding=""utf-8""?><Report><Dictionary><MsSqlDataConnection Name=""C"" ConnectionString=""""/></Dictionary>" &
                     "<ReportPage Name=""Page1""><ReportTitleBand Name=""B""><TextObject Name=""T"" Text=""ÖZEL İŞ öğle""/></ReportTitleBand></ReportPage></Report>")
        ' The printer of a PC with at most one printer, "1", is a port here: a file in the working folder.
        Dim port = Path.GetFullPath("1")
        File.WriteAllBytes(port, {})
        Try
            MesajlariKapat(Sub() BelgeDizayn.GetInstance.DizaynAc(id, BelgeDizayn.Aksiyon.DOTMATRIX))
            Assert.Contains("OZEL IS ogle", System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(port)))
        Finally
            File.Delete(port)
        End Try
    End Sub
End Class
