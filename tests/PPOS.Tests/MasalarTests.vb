Imports System.Windows.Forms
Imports P_POS
Imports Xunit

''' <summary>Held receipts, tables, waiters, reservations, the package service, delivery platforms and callers.</summary>
Public Class MasalarTests
    Implements IDisposable

    ''' <summary>The main window the jobs made (the sale screen starts its timers) goes with the job, so its timers and
    ''' workers do not run on into the next one.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' My.MyProject.Forms holds the program's default form instances and is not public, so it
        ' is reached by reflection; GetType with True throws at once if that type is not found.
        Dim forms = GetType(AnaFrm).Assembly.GetType("P_POS.My.MyProject", True).GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        ' The backing field is read rather than the Forms property, because the VB
        ' default-instance getter would build a new main window when none exists.
        Dim alan = forms.GetType().GetField("m_AnaFrm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        Dim ana = TryCast(alan?.GetValue(forms), Form)
        ' Only a hidden main window is disposed; a visible one belongs to whatever is still using
        ' it and stays.
        If ana IsNot Nothing AndAlso Not ana.Visible Then
            ana.Dispose()
            ' Setting the default instance back to Nothing makes its next use build a fresh window
            ' instead of returning the disposed one.
            alan.SetValue(forms, Nothing)
        End If
        ' The sale screen a table opened, left with its exit button, would raise Shown no more when it opens again (Mono
        ' raises it once in a form's life): it goes too, the program-wide group and product buttons taken off it first.
        Dim satis = TryCast(forms.GetType().GetField("m_Pos_ekrani", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)?.GetValue(forms), Pos_ekrani)
        If satis IsNot Nothing AndAlso Not satis.Visible Then SatisEkraniniAt(satis)
    End Sub
    ''' <summary>Runs SQL on the local database (the shipped schema) as the program does.</summary>
    Private Shared Sub Yaz(sql As String)
        ' SaveRow's result is asserted, so a failing statement stops the test at once with the
        ' statement itself as the failure message.
        Assert.True(Sabitler.DblLocal.SaveRow(sql, True), sql)
    End Sub

    Private Shared Function Oku(sql As String) As DataTable
        Using dt = Sabitler.DblLocal.GetDataTable(sql)
            Assert.False(dt.IsError, sql)
            ' The table is copied because the Using disposes the wrapper that owns it; a result
            ' holding no table gives an empty DataTable, so callers can read Rows.Count without a
            ' Nothing check.
            Return If(dt.NotNothing, dt.Value.Copy(), New DataTable())
        End Using
    End Function

    ''' <summary>A customer with one address per phone given; returns its id.</summary>
    Private Shared Function Musteri(ad As String, ParamArray adresler As String()) As Long
        ' Code and name are both the given text; the id read back is MAX(ID) for that code, so a
        ' name used twice resolves to the newest row.
        Yaz("INSERT INTO CARI (KOD, AD, AKTIF) VALUES ('" & ad & "', '" & ad & "', 1)")
        Dim id = Sabitler.DblLocal.GetLong("SELECT MAX(ID) FROM CARI WHERE KOD = '" & ad & "'")
        For Each a In adresler
            ' Each entry is "address|phone": p(0) goes to ADRES and p(1) to TELEFON_CEP, e.g. "Cam
            ' Sok. 3|0533 311 1234"; an entry with no "|" has no p(1) and throws.
            Dim p = a.Split("|"c)
            Yaz("INSERT INTO CARI_ADRES (CARI, AD, ADRES, TELEFON_CEP, AKTIF) VALUES (" & id & ", 'EV', '" & p(0) & "', '" & p(1) & "', 1)")
        Next
        Return id
    End Function

    ''' <summary>Four digits of this run, so names and numbers stay the test's own in a shared database.</summary>
    Private Shared Function Numara() As String
        ' Integer division runs before Mod, so this is whole seconds since year 1, mod 10000: a
        ' run at second ...98765 gives "8765", and second ...00005 is padded to "0005".
        Return (DateTime.Now.Ticks \ TimeSpan.TicksPerSecond Mod 10000).ToString("0000")
    End Function

    Private Shared Function AcikFormlar(Of T As Form)() As List(Of T)
        ' ToList takes a snapshot, so callers can dispose the forms it returns while looping over
        ' them.
        Return Application.OpenForms.OfType(Of T)().ToList()
    End Function

    <Fact>
    Public Sub HeldReceipts_AreParkedWithTheirAmount_AndOneIsRecalledOntoTheSaleScreen()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "BEKLEYEN CAY", 8D)
        Urun(b2, "BEKLEYEN SIMIT", 12D)
        Using f = SatisEkrani()
            Okut(f, b1)
            Okut(f, b2)
            ' Id is the receipt on screen at that moment; it is kept to find that receipt's held
            ' row and its button later.
            Dim birinci = f.Id
            ' Parking clears the screen, so the next scan starts a new receipt with its own Id.
            MesajlariKapat(Sub() Tikla(f.BEKLET, True), f)
            Assert.Empty(Satirlar(f))
            Okut(f, b2)
            Dim ikinci = f.Id
            MesajlariKapat(Sub() Tikla(f.BEKLET, True), f)
            ' An empty receipt is not parked.
            Dim bekleyenSayisi = CInt(Sql("SELECT COUNT(*) FROM POS_BEKLEYENLER"))
            MesajlariKapat(Sub() Tikla(f.BEKLET, True), f)
            Assert.Equal(bekleyenSayisi, CInt(Sql("SELECT COUNT(*) FROM POS_BEKLEYENLER")))
            ' The first receipt held both products, 8 + 12 = 20; the second only the second
            ' product, 12.
            Assert.Equal(20D, CDec(Sql("SELECT TUTAR FROM POS_BEKLEYENLER WHERE POS_GECICI = @p0 AND PC_ID = @p1", birinci, Sabitler.PcId)))
            Assert.Equal(12D, CDec(Sql("SELECT TUTAR FROM POS_BEKLEYENLER WHERE POS_GECICI = @p0 AND PC_ID = @p1", ikinci, Sabitler.PcId)))

            ' The list shows both; the first one taken back brings its lines and total onto the screen.
            Dim gosterilen As New List(Of Long)
            ' The held list's buttons carry receipt ids in their Tag; the answer records every id
            ' shown and taps the first receipt's button, which is what brings it back.
            Yanitlayarak(Sub() Tikla(f.BEKLEYEN, True),
                         Function(k)
                             If TypeOf k IsNot BekleyenlerFrm Then Return False
                             ' The buttons sit in the first child control of the ANA_GRUPLAR
                             ' panel, not on the panel itself.
                             Dim butonlar = Uzerinde(k, "ANA_GRUPLAR").Controls(0).Controls.OfType(Of Button).ToList()
                             gosterilen.AddRange(butonlar.Select(Function(b) CLng(b.Tag)))
                             Tikla(butonlar.First(Function(b) CLng(b.Tag) = birinci))
                             Return True
                         End Function, f)
            Assert.Contains(birinci, gosterilen)
            Assert.Contains(ikinci, gosterilen)
            Assert.Equal(birinci, f.Id)
            Assert.Equal({"BEKLEYEN CAY", "BEKLEYEN SIMIT"}, Satirlar(f).Select(Function(x) x.Ad).ToArray())
            Assert.Equal(20D, f.LabelToplam.NumericValue)
            ' Taking a receipt back removes only its own held row; the second receipt is still
            ' held.
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM POS_BEKLEYENLER WHERE POS_GECICI = @p0", birinci)))
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM POS_BEKLEYENLER WHERE POS_GECICI = @p0", ikinci)))
            ' The receipt taken back is closed afterwards, as Satista closes the job's receipts, so that no later screen
            ' takes it up at its first opening (power-cut recovery).
            Sql("UPDATE POS_GECICI SET KAPANDI=1 WHERE ID=@p0", birinci)
        End Using
        ' The program started again: the new screen's first opening takes up no held receipt (it recovers only one left open
        ' by a power cut).
        Dim yeni = P_POS.My.MyProject.Forms.Pos_ekrani
        ' A screen from the default instance is prepared and shown as at a new start; its Id must
        ' stay 0 because the recalled receipt was closed above.
        yeni.Yeni(Nothing, 0, 0, -1, "", "")
        Goster(yeni)
        Assert.Equal(0L, yeni.Id)
        ' The screen is taken away as Dispose does it, so the next test gets a new default
        ' instance.
        SatisEkraniniAt(yeni)
    End Sub

    ''' <summary>A section of the location with its tables (POS_MASA); returns the tables' ids.</summary>
    Private Shared Function Bolum(ad As String, ParamArray masalar As String()) As List(Of Long)
        ' A section is a POS_MASA row with USTID 0 at this location; its tables are rows whose
        ' USTID is the section's id, each with four seats.
        Yaz("INSERT INTO POS_MASA (USTID, AD, LOKASYON) VALUES (0, '" & ad & "', " & Sabitler.Lokasyon & ")")
        Dim bolumId = Sabitler.DblLocal.GetLong("SELECT MAX(ID) FROM POS_MASA WHERE USTID = 0 AND AD = '" & ad & "'")
        Dim ids As New List(Of Long)
        For Each m In masalar
            Yaz("INSERT INTO POS_MASA (USTID, AD, LOKASYON, KISI_SAYISI) VALUES (" & bolumId & ", '" & m & "', " & Sabitler.Lokasyon & ", 4)")
            ' Each table's id is the highest id under the section right after its insert, which
            ' relies on ids growing with each insert.
            ids.Add(Sabitler.DblLocal.GetLong("SELECT MAX(ID) FROM POS_MASA WHERE USTID = " & bolumId))
        Next
        Return ids
    End Function

    ''' <summary>A control the form keeps private.</summary>
    Private Shared Function Alan(Of T)(f As Object, ad As String) As T
        ' Designer controls in VB are WithEvents properties, so the lookup is by property; a name
        ' with no such property makes GetProperty return Nothing and the call throw.
        Return DirectCast(f.GetType().GetProperty(ad, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(f), T)
    End Function

    ''' <summary>Clicks a node of the tree as a mouse click does.</summary>
    Private Shared Sub DugumeTikla(tw As TreeView, dugum As TreeNode)
        ' OnNodeMouseClick is protected, so it is invoked by reflection; the form's NodeMouseClick
        ' handlers run as for a left click on the node.
        GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(tw, {New TreeNodeMouseClickEventArgs(dugum, MouseButtons.Left, 1, 0, 0)})
    End Sub

    Private Shared Function Dugum(tw As TreeView, bolum As String, masa As String) As TreeNode
        ' The path is root, then the child captioned with the section, then its child captioned
        ' with the table; First throws if either caption is missing.
        Return tw.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(b) b.Text = bolum).Nodes.Cast(Of TreeNode).First(Function(m) m.Text = masa)
    End Function

    ''' <summary>A member of staff with a six-digit password, the section they serve and the given rights (CARI_PERSONEL
    ''' columns); returns its id.</summary>
    Private Shared Function Personel(ad As String, sifre As String, tur As Integer, bolum As Long, ParamArray yetkiler As String()) As Long
        Dim id = Musteri(ad)
        ' Each right becomes an extra column set to 1: rights {"MASALAR", "SATIS"} give ",
        ' MASALAR, SATIS" and ", 1, 1", appended to the fixed column and value lists.
        Dim sutunlar = String.Join("", yetkiler.Select(Function(y) ", " & y))
        Dim degerler = String.Join("", yetkiler.Select(Function(y) ", 1"))
        ' The person's own customer id fills both CARI and KULLANICI; tur and bolum are written as
        ' given, the waiters here using 0 and their section, the couriers 6 and 0.
        Yaz("INSERT INTO CARI_PERSONEL (CARI, SIFRE, LOKASYON, KULLANICI, KULLANICI_KASASI, KULLANICI_FIYAT_ID, CARI_PERSONEL_TUR, PERSONEL_POS_BOLUM" & sutunlar &
            ") VALUES (" & id & ", '" & sifre & "', " & Sabitler.Lokasyon & ", " & id & ", 1, 1, " & tur & ", " & bolum & degerler & ")")
        Return id
    End Function

    ''' <summary>Runs the job logged in with that password, then logs the cashier of 01_POS.sql back in. With
    ''' <paramref name="restoran"/> the program is set up as a restaurant's is at start (the RESTORANTMI setting, then the
    ''' company settings read again), and back as it was afterwards.</summary>
    Private Shared Sub Oturumla(sifre As String, restoran As Boolean, is_ As Action)
        ' The cashier's session is opened first, so the password login below replaces a known
        ' state.
        OturumAc()
        Dim eskiRestoran = Sabitler.ConRestorant
        Try
            If restoran Then
                Sabitler.ConRestorant = True
                ' GirisKontrol reads the company settings again, so the restaurant flag takes
                ' effect the way it does at start.
                P_POS.Giris.GirisKontrol()
            End If
            MesajlariKapat(Sub()
                               ' The password form is created but not shown;
                               ' KullaniciBilgileriniVer logs the user in, and MesajlariKapat
                               ' closes any message it raises.
                               Using f As New QUALALIA.SifreGirisFrm(False)
                                   Assert.True(f.KullaniciBilgileriniVer(sifre))
                               End Using
                           End Sub)
            ' The shared table list is replaced and refilled after the login, before the job runs.
            Sabitler.MasaListesi = Masalar.GetInstance
            Sabitler.MasaListesi.ListeyiDoldur()
            is_()
        Finally
            ' The Finally undoes the setup even when the job fails, so the next test starts as the
            ' cashier in the original mode.
            If restoran Then
                Sabitler.ConRestorant = eskiRestoran
                P_POS.Giris.GirisKontrol()
            End If
            MesajlariKapat(Sub()
                               Using f As New QUALALIA.SifreGirisFrm(False)
                                   ' The default cashier's login is not asserted here, so a
                                   ' failure in it does not hide the job's own failure.
                                   f.KullaniciBilgileriniVer("123456")
                               End Using
                           End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub TablesScreen_ShowsTheOpenTables_AndTheWaiterHandsThemToAnother()
        OturumAc()
        Dim no = Numara()
        Dim bolumAd = "SALON " & no
        Dim masalar = Bolum(bolumAd, "T1", "T2", "T3")
        Dim bolumId = Sabitler.DblLocal.GetLong("SELECT USTID FROM POS_MASA WHERE ID = " & masalar(0))
        ' Passwords are a two-digit prefix and the run's four digits, e.g. "31" and "0042" give
        ' "310042"; the first waiter may see open tables and amounts and hand tables over, the
        ' second has only the tables screen.
        Dim garson1 = Personel("GARSON A " & no, "31" & no, 0, bolumId, "MASALAR", "ACIK_MASALARI_GORUR", "MASADA_TUTAR_GOZUKSUN", "MASA_GARSONUNU_DEGISRITE_BILIR",
                               "BEKLEYEN_VARKEN_EKRAN_KAPANIR", "SATIS", "URUN_ARAMA")
        Dim garson2 = Personel("GARSON B " & no, "32" & no, 0, bolumId, "MASALAR")
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "DEVIR CAY", 12.5D)
        Urun(b2, "DEVIR PIDE", 30D)
        Oturumla("31" & no, True,
            Sub()
                ' The waiter, logged in with their password, opens T1 and T2 on the tables screen with an order each.
                Using f As New MasalarFrm With {.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI}
                    Goster(f)
                    ' Each MasayiAc clears any sale screen still open, taps the table, scans one
                    ' product on the screen that opens and leaves it.
                    MasayiAc(f, masalar(0), Sub(s) Okut(s, b1))
                    MasayiAc(f, masalar(1), Sub(s) Okut(s, b2))
                    ' Listele rebuilds the tiles, so they show the two orders just taken.
                    f.Listele()
                    ' The section's tab is found by its caption, which holds the run's number;
                    ' Single throws if two tabs carry it.
                    Dim sayfa = f.masalarTabControl.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage).Single(Function(p) p.Text = bolumAd)
                    ' Tiles are keyed by table id, so each check reaches a tile through the id
                    ' Bolum returned.
                    Dim butonlar = sayfa.Controls(0).Controls.OfType(Of masaBtn).ToDictionary(Function(b) b.GetId)
                    Assert.Equal(3, butonlar.Count)
                    Assert.True(butonlar(masalar(0)).Dolu)
                    Assert.Equal("GARSON A " & no, butonlar(masalar(0)).GarsonAd)
                    ' Each tile shows its own order's total: 12.5 on the first table, 30 on the
                    ' second.
                    Assert.Equal(12.5D, butonlar(masalar(0)).Tutar)
                    Assert.Equal(30D, butonlar(masalar(1)).Tutar)
                    Assert.False(butonlar(masalar(2)).Dolu)
                    ' The hand-over button shows because the first waiter holds the right to
                    ' change a table's waiter.
                    Assert.True(f.GARSON_DEVIR.Visible)
                End Using

                Using f As New GarsonDevirFrm()
                    Goster(f)
                    ' Nobody chosen to hand over to: refused.
                    f.KIMIN_TXT.EditValue = garson1
                    Dim gw = Alan(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "GARSON_DEGISIM_GW")
                    Assert.Equal(2, gw.RowCount)
                    ' Both rows are selected, but with KIME_TXT still empty OK leaves DialogResult
                    ' at None.
                    gw.SelectAll()
                    MesajlariKapat(Sub() Tikla(f.OK), f)
                    Assert.Equal(DialogResult.None, f.DialogResult)
                    f.KIME_TXT.EditValue = garson2
                    MesajlariKapat(Sub() Tikla(f.OK), f)
                    Assert.Equal(DialogResult.OK, f.DialogResult)
                End Using
            End Sub)
        ' After the job, the header of each open order on both tables and every one of its detail
        ' lines must name the second waiter.
        Dim devredilen = Oku("SELECT G.PERSONEL, D.GARSON FROM POS_GECICI G INNER JOIN POS_GECICI_DETAY D ON D.POS_GECICI = G.ID WHERE G.KAPANDI = 0 AND G.MASA IN (" & masalar(0) & "," & masalar(1) & ")")
        Assert.Equal(2, devredilen.Rows.Count)
        Assert.All(devredilen.Rows.Cast(Of DataRow), Sub(r)
                                                        Assert.Equal(garson2, CLng(r("PERSONEL")))
                                                        Assert.Equal(garson2, CLng(r("GARSON")))
                                                    End Sub)
    End Sub

    ''' <summary>How deep Yanitlayarak calls are nested: only the innermost answers the windows that open.</summary>
    Private Shared _yanitDerinligi As Integer

    ''' <summary>Runs the job; each window it opens is answered by <paramref name="yanit"/> as the user would answer it
    ''' (after the window has shown), or closed when that gives False.</summary>
    Private Shared Sub Yanitlayarak(is_ As Action, yanit As Func(Of Form, Boolean), ParamArray kalsin As Form())
        ' Windows already open before the job and those passed in kalsin are left alone; only
        ' windows that appear during the job are answered.
        Dim ana = Application.OpenForms.Cast(Of Form).Concat(kalsin).ToList()
        ' gorulen makes each window answered once, although it stays visible across many ticks.
        Dim gorulen As New HashSet(Of Form)
        Dim hata As Exception = Nothing
        _yanitDerinligi += 1
        ' The depth is raised before the timer starts and copied to a local, so while a nested
        ' call (an answer that itself uses Yanitlayarak) is running, this level's ticks do
        ' nothing.
        Dim derinlik = _yanitDerinligi
        Try
            ' A Windows Forms timer ticks on the UI thread only while messages are pumped, e.g.
            ' inside a modal dialog the job opens or inside Bekle; every 100 ms it looks for new
            ' visible windows.
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       If derinlik <> _yanitDerinligi Then Return
                                       For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) Not ana.Contains(x) AndAlso x.Visible AndAlso Not gorulen.Contains(x)).ToList()
                                           gorulen.Add(k)
                                           ' BeginInvoke queues the answer on the window's own
                                           ' thread after the current message, so it runs once the
                                           ' window has finished showing rather than inside the
                                           ' tick.
                                           k.BeginInvoke(Sub()
                                                             Try
                                                                 If Not yanit(k) Then k.Close()
                                                             Catch ex As Exception
                                                                 ' Only the first failure is kept; the window is
                                                                 ' disposed so a modal loop waiting on it ends and
                                                                 ' the job can return.
                                                                 If hata Is Nothing Then hata = ex
                                                                 k.Dispose()
                                                             End Try
                                                         End Sub)
                                       Next
                                   End Sub
                t.Start()
                is_()
            End Using
            ' An answer that failed (an assertion on the window) fails the job.
            If hata IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(hata).Throw()
        Finally
            ' The depth is lowered even when the job or an answer fails, so later calls are not
            ' silenced.
            _yanitDerinligi -= 1
        End Try
    End Sub

    ''' <summary>A delivery order taken on the phone: the call's window (as the switchboard opens it) starts a new
    ''' order of the caller, the sale screen takes the product and is left; returns the order's id.</summary>
    Private Shared Function TelefonSiparisi(telefon As String, barkod As String) As Long
        SatisEkraniKapali()
        Dim id As Long
        Yanitlayarak(Sub()
                         ' Open returns without waiting for the order, so Bekle keeps pumping
                         ' messages, letting the timer answer the windows, until the answer has
                         ' set id.
                         CallerManeger.GetInstance.Open(telefon, False, Nothing, Nothing, 1, Nothing)
                         Bekle(Function() id > 0, "the order taken")
                     End Sub,
                     Function(k)
                         If TypeOf k Is ComingCall Then
                             ' The call window's YENI starts a new order; the sale screen that
                             ' opens is answered on a later tick.
                             Tikla(DirectCast(k, ComingCall).YENI)
                         ElseIf TypeOf k Is Pos_ekrani Then
                             Dim s = DirectCast(k, Pos_ekrani)
                             Okut(s, barkod)
                             ' The order id is read before the exit button, and id is set only
                             ' after the screen is left, so the wait ends with the screen already
                             ' gone.
                             Dim siparis = s.Id
                             MesajlariKapat(Sub() Tikla(s.CIKIS, True), s)
                             id = siparis
                         Else
                             Return False
                         End If
                         Return True
                     End Function)
        Return id
    End Function

    <Fact>
    Public Sub PackageService_ListsTheOrders_ACourierTakesThem_AndPaysThemIn()
        OturumAc()
        Dim no = Numara()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "PAKET PIDE", 40D)
        Urun(b2, "PAKET KEBAP", 60D)
        ' The phone's digits without spaces match the numbers the calls below come from, so both
        ' orders find this customer.
        Dim cari = Musteri("PAKET MUSTERI " & no, "Cam Sok. 3|0533 311 " & no)
        Dim kurye = Personel("KURYE " & no, "41" & no, 6, 0)
        Personel("PAKETCI SEF " & no, "42" & no, 0, 0, "PAKET_SERVIS", "PAKETCI_SECIMINDE_SADECE_PAKETCILER", "MASADA_TUTAR_GOZUKSUN", "TAHSILAT", "SATIS", "URUN_ARAMA", "BEKLEYEN_VARKEN_EKRAN_KAPANIR")
        Dim p1, p2 As Long
        ' The lambda reads p1 and p2 when it is called, so it sees the ids set later; Select keeps
        ' only the two orders, sorted by ID.
        Dim satirlar = Function(f As PaketServisFrm) DirectCast(f.PAKET_SERVIS_GRD.DataSource, DataTable).Select("ID IN (" & p1 & "," & p2 & ")", "ID")
        Oturumla("42" & no, False,
            Sub()
                ' Two orders of the caller, taken on the phone.
                p1 = TelefonSiparisi("0533311" & no, b1)
                p2 = TelefonSiparisi("0533311" & no, b2)
                ' The phone order is saved with this customer and order type 3; the second order
                ' takes the customer's first address, the lowest CARI_ADRES id.
                Assert.Equal(cari, CLng(Sql("SELECT CARI FROM POS_GECICI WHERE ID = @p0 AND POS_SIPARIS_TIPI = 3", p1)))
                Assert.Equal(CLng(Sql("SELECT MIN(ID) FROM CARI_ADRES WHERE CARI = @p0", cari)), CLng(Sql("SELECT CARI_ADRES FROM POS_GECICI WHERE ID = @p0", p2)))
                Using f As New PaketServisFrm()
                    Goster(f)
                    Dim liste = satirlar(f)
                    Assert.Equal(2, liste.Length)
                    Assert.Equal("PAKET MUSTERI " & no, liste(0)("CARI_AD").ToString())
                    Assert.Equal("Cam Sok. 3", liste(0)("ADRES").ToString())
                    ' Sorted by ID, the first order's 40 comes before the second's 60.
                    Assert.Equal({40D, 60D}, liste.Select(Function(r) CDec(r("TUTAR"))))
                    Assert.All(liste, Sub(r) Assert.Equal("Bekliyor", r("POS_PAKET_DURUMU").ToString()))
                    Assert.All(liste, Sub(r) Assert.Equal("Telefon", r("NERDEN").ToString()))

                    ' No order ticked: the barcode reader opens and, closed unread, nothing is assigned.
                    Yanitlayarak(Sub() Tikla(f.PAKETCI), Function(k) False, f)
                    Assert.Equal(0, Oku("SELECT ID FROM POS_GECICI WHERE PAKETCI > 0 AND ID IN (" & p1 & "," & p2 & ")").Rows.Count)

                    ' Both ticked and given to the courier chosen on the staff picker.
                    For Each secili As DataRow In satirlar(f)
                        ' Setting SECIM in the bound table ticks the rows as the grid shows them.
                        secili("SECIM") = True
                    Next
                    Yanitlayarak(Sub() Tikla(f.PAKETCI),
                                 Function(k)
                                     If TypeOf k IsNot PersonelSecimiFrm Then Return False
                                     ' The courier's tile on the picker is tapped; KuryeKutusu
                                     ' finds it by the id in its Tag.
                                     Tikla(KuryeKutusu(k, kurye), True)
                                     Return True
                                 End Function, f)
                    ' The list is read again after the assignment: both rows now carry the
                    ' courier's name and the "Yolda" state.
                    liste = satirlar(f)
                    Assert.Equal(2, liste.Length)
                    Assert.All(liste, Sub(r)
                                          Assert.Equal("KURYE " & no, r("PAKETCI_AD").ToString())
                                          Assert.Equal("Yolda", r("POS_PAKET_DURUMU").ToString())
                                      End Sub)

                    ' The courier pays in what he carries: 100 in cash against his account closes both orders.
                    Yanitlayarak(Sub() Tikla(f.paketciIcinSec),
                                 Function(k)
                                     If TypeOf k Is PersonelSecimiFrm Then
                                         ' tahsilatIcinSec is private, so its Checked property is
                                         ' set by reflection before the courier's tile is tapped.
                                         Uzerinde(k, "tahsilatIcinSec").GetType().GetProperty("Checked").SetValue(Uzerinde(k, "tahsilatIcinSec"), True)
                                         Tikla(KuryeKutusu(k, kurye), True)
                                     ElseIf TypeOf k Is PaketPersonelTahasilati Then
                                         Dim t = DirectCast(DirectCast(k, PaketPersonelTahasilati).tahsilatTiplari.DataSource, DataTable)
                                         ' The collection window's total is what the courier
                                         ' carries: 40 + 60 = 100.
                                         Assert.Equal(100D, CDec(DirectCast(k, PaketPersonelTahasilati).dToplamTutar.Text))
                                         ' The payment row whose ID is the courier's id gets the
                                         ' whole 100; tahsilatAl then takes it in, and the
                                         ' confirmation that follows is answered yes.
                                         t.Select("ID = " & kurye).Single()("TUTAR") = 100D
                                         Tikla(Uzerinde(k, "tahsilatAl"))
                                     ElseIf TypeOf k Is SorMesajciFrm Then
                                         Evet(DirectCast(k, SorMesajciFrm))
                                     Else
                                         Return False
                                     End If
                                     Return True
                                 End Function, f)
                    ' Once paid in, neither order is left in the list.
                    Assert.Empty(satirlar(f))
                End Using
            End Sub)
        ' ODENEN is a correlated subquery summing ALACAK over each order's collections; ORDER BY
        ' G.ID keeps the same order as the 40, 60 expected below.
        Dim kapanan = Oku("SELECT G.KAPANDI, G.PAKETCI, (SELECT SUM(T.ALACAK) FROM POS_TAHSILATLAR T WHERE T.POS_GECICI = G.ID) AS ODENEN FROM POS_GECICI G WHERE G.ID IN (" & p1 & "," & p2 & ") ORDER BY G.ID")
        Assert.All(kapanan.Rows.Cast(Of DataRow), Sub(r)
                                                      Assert.True(CBool(r("KAPANDI")))
                                                      Assert.Equal(kurye, CLng(r("PAKETCI")))
                                                  End Sub)
        ' Each order was paid exactly its own amount, 40 and 60, out of the single 100 taken in.
        Assert.Equal({40D, 60D}, kapanan.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("ODENEN"))))
    End Sub

    <Fact>
    Public Sub PackageService_ACouriersListStaysHisOnRefresh()
        OturumAc()
        Dim no = Numara()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "PAKET LAHMACUN", 30D)
        Urun(b2, "PAKET AYRAN", 5D)
        Musteri("PAKET SUZME " & no, "Nar Sok. 4|0533 411 " & no)
        Dim kurye = Personel("KURYE S " & no, "43" & no, 6, 0)
        Personel("PAKETCI SUZ " & no, "44" & no, 0, 0, "PAKET_SERVIS", "PAKETCI_SECIMINDE_SADECE_PAKETCILER", "MASADA_TUTAR_GOZUKSUN", "TAHSILAT", "SATIS", "URUN_ARAMA", "BEKLEYEN_VARKEN_EKRAN_KAPANIR")
        Oturumla("44" & no, False,
            Sub()
                Dim p1 = TelefonSiparisi("0533411" & no, b1)
                Dim p2 = TelefonSiparisi("0533411" & no, b2)
                Using f As New PaketServisFrm()
                    Goster(f)
                    Dim gosterilen = Function() DirectCast(f.PAKET_SERVIS_GRD.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CLng(r("ID"))).ToList()
                    Dim kuryeSec = Function(k As Form)
                                       If TypeOf k IsNot PersonelSecimiFrm Then Return False
                                       Tikla(KuryeKutusu(k, kurye), True)
                                       Return True
                                   End Function
                    ' The first order goes to the courier.
                    DirectCast(f.PAKET_SERVIS_GRD.DataSource, DataTable).Select("ID = " & p1).Single()("SECIM") = True
                    Yanitlayarak(Sub() Tikla(f.PAKETCI), kuryeSec, f)
                    ' The courier's list shows his order alone, and still after a refresh.
                    Yanitlayarak(Sub() Tikla(f.paketciIcinSec), kuryeSec, f)
                    Assert.Contains(p1, gosterilen())
                    Assert.DoesNotContain(p2, gosterilen())
                    ' YENILE reloads the list; the checks after it show the courier filter
                    ' survives the reload.
                    MesajlariKapat(Sub() f.YENILE.PerformClick(), f)
                    Assert.Contains(p1, gosterilen())
                    Assert.DoesNotContain(p2, gosterilen())
                End Using
            End Sub)
    End Sub

    ''' <summary>A platform's service on 127.0.0.1 (an HttpListener): answers each request with what <c>Cevap</c> gives
    ''' for its method and path, and keeps the requests with their bodies.</summary>
    Private NotInheritable Class Platform
        Implements IDisposable
        ''' <summary>
        ''' The listener serves every path under Adres; requests outside it are not seen.
        ''' </summary>
        Private ReadOnly _dinleyici As New Net.HttpListener()
        Public ReadOnly Adres As String
        ''' <summary>
        ''' Each request is kept as "METHOD path body", the path cut below the base, e.g. "POST
        ''' /auth/login {...}"; the queue is concurrent because the listener thread adds while the
        ''' test reads.
        ''' </summary>
        Public ReadOnly Istekler As New Concurrent.ConcurrentQueue(Of String)
        ''' <summary>
        ''' By default every request is answered with an empty JSON object.
        ''' </summary>
        Public Cevap As Func(Of String, String) = Function(istek) "{}"

        ''' <summary>
        ''' The base path without its trailing "/", cut from each request path so answers match on
        ''' the platform's own paths.
        ''' </summary>
        Private ReadOnly _yol As String

        ''' <summary>At the address given (a setting's), else at a free port's /platform.</summary>
        Public Sub New(Optional ayar As String = Nothing)
            If ayar Is Nothing Then
                ' Port 0 asks the system for a free port; the port is read and the socket stopped
                ' so the HttpListener can bind it.
                Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                l.Start()
                ayar = "http://127.0.0.1:" & DirectCast(l.LocalEndpoint, Net.IPEndPoint).Port & "/platform"
                l.Stop()
            End If
            Adres = ayar
            _yol = New Uri(Adres).AbsolutePath.TrimEnd("/"c)
            ' HttpListener prefixes must end with "/", so one is added to the address.
            _dinleyici.Prefixes.Add(Adres & "/")
            _dinleyici.Start()
            ' A background thread does not keep the test process alive when the tests end.
            Dim t As New Threading.Thread(AddressOf Dinle) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Dinle()
            ' After Close, IsListening turns false and the blocked GetContext throws; the empty
            ' Catch lets the loop test the condition again and end.
            While _dinleyici.IsListening
                Try
                    Dim c = _dinleyici.GetContext()
                    Dim govde = New IO.StreamReader(c.Request.InputStream).ReadToEnd()
                    ' "/platform/order/x?page=0" under base "/platform" gives "GET
                    ' /order/x?page=0"; the query is kept, so answers can match on it.
                    Dim istek = c.Request.HttpMethod & " " & c.Request.Url.PathAndQuery.Substring(_yol.Length)
                    Istekler.Enqueue(istek & " " & govde)
                    ' Cevap is given the request without its body; its text is sent back as UTF-8
                    ' JSON.
                    Dim yanit = Text.Encoding.UTF8.GetBytes(Cevap(istek))
                    c.Response.ContentType = "application/json"
                    c.Response.OutputStream.Write(yanit, 0, yanit.Length)
                    ' Closing the response sends it, so the program's awaited call can finish.
                    c.Response.Close()
                Catch
                End Try
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Closing stops the listener and releases the port; the listening thread then ends.
            _dinleyici.Close()
        End Sub
    End Class

    ''' <summary>Pumps the program's messages until the condition holds (timers and awaited calls run meanwhile).</summary>
    Private Shared Sub Bekle(kosul As Func(Of Boolean), neden As String, Optional durum As Func(Of String) = Nothing)
        Dim sw = Diagnostics.Stopwatch.StartNew()
        ' DoEvents runs timers, queued invokes and await continuations on the UI thread; the wait
        ' gives up after 20 seconds and the assertion below fails.
        While Not kosul() AndAlso sw.ElapsedMilliseconds < 20000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' The condition is checked once more for the assertion, and the message adds durum's
        ' description of the state at that moment.
        Assert.True(kosul(), neden & If(durum Is Nothing, "", ": " & durum()))
    End Sub

    ''' <summary>A Trendyol package of the customer (Trendyol's customer number) with one line of each (product id, name, quantity, price).</summary>
    Private Shared Function TrendyolPaketi(id As String, kart As String, musteri As String, ParamArray satirlar As Object()()) As String
        ' Each line repeats its unit price as price and unitSellingPrice and gets one item per
        ' unit: quantity 2 of product 77 in package 9123 gives items 9123-77-1 and 9123-77-2.
        ' Invariant culture keeps "." as the decimal separator.
        Dim l = satirlar.Select(Function(s) "{""productId"":" & s(0) & ",""name"":""" & s(1) & """,""price"":" & CDec(s(3)).ToString(Globalization.CultureInfo.InvariantCulture) &
                                    ",""unitSellingPrice"":" & CDec(s(3)).ToString(Globalization.CultureInfo.InvariantCulture) & ",""items"":[" &
                                    String.Join(",", Enumerable.Range(1, CInt(s(2))).Select(Function(i) "{""packageItemId"":""" & id & "-" & s(0) & "-" & i & """,""isCancelled"":false}")) & "]}")
        ' totalPrice sums quantity × price, e.g. 2 × 60 + 1 × 15 = 135. The address phone is
        ' "0544" and seven digits from the card's hash: the low 24 bits (0 to 16777215) are padded
        ' to seven digits and the first seven kept.
        Return "{""id"":""" & id & """,""storeId"":5,""orderCode"":""K" & id & """,""orderNumber"":""" & id & """,""deliveryType"":""SELLER"",""totalPrice"":" &
               satirlar.Sum(Function(s) CDec(s(2)) * CDec(s(3))).ToString(Globalization.CultureInfo.InvariantCulture) &
               ",""callCenterPhone"":""08500000000"",""customer"":{""id"":""" & kart & """,""firstName"":""" & musteri & """,""lastName"":""""}," &
               """address"":{""address1"":""Deniz Sok. 7"",""phone"":""0544" & (kart.GetHashCode() And &HFFFFFF).ToString("0000000").Substring(0, 7) & """,""latitude"":""41.0"",""longitude"":""29.0""}," &
               """payment"":{""paymentType"":""PAY_WITH_CARD""},""lines"":[" & String.Join(",", l) & "]}"
    End Function

    <Fact>
    Public Sub TrendyolOrders_AreReadFromThePlatform_SavedAsPackages_AndTheirStatesSentBack()
        OturumAc()
        Dim no = Numara()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "PLATFORM LAHMACUN", 60D)
        Urun(b2, "PLATFORM SALGAM", 15D)
        ' Card numbers are cut below 100000000 so they stay short digit strings.
        Dim kart1 = (YeniId() Mod 100000000).ToString(), kart2 = (YeniId() Mod 100000000).ToString()
        Dim cari1 = Musteri("TRENDYOL MUSTERI A " & no, "Deniz Sok. 7|0544 111 " & no)
        Dim cari2 = Musteri("TRENDYOL MUSTERI B " & no, "Deniz Sok. 7|0544 222 " & no)
        For Each k In {New With {.Cari = cari1, .Kart = kart1}, New With {.Cari = cari2, .Kart = kart2}}
            ' Trendyol's customer number as the program keeps it: "T" and the number.
            Sql("INSERT INTO CARI_PERAKENDE (ID, CARI, KARTNO) VALUES (@p0, @p1, @p2)", YeniId(), k.Cari, "T" & k.Kart)
        Next
        Dim kurye = Personel("TRENDYOL KURYE " & no, "61" & no, 6, 0)
        Personel("TRENDYOL SEF " & no, "62" & no, 0, 0, "PAKET_SERVIS", "PAKETCI_SECIMINDE_SADECE_PAKETCILER", "MASADA_TUTAR_GOZUKSUN")
        ' Package ids are "9" and a new id, a text id as the platform's JSON carries it.
        Dim p1 = "9" & YeniId(), p2 = "9" & YeniId()
        Using platform As New Platform()
            Dim durum = "OPEN"
            Dim u1 = YeniId() Mod 100000000, u2 = YeniId() Mod 100000000
            ' The first poll brings both packages: the first with 2 × 60 and 1 × 15, the second
            ' with 3 × 15.
            Dim paketler = "[" & TrendyolPaketi(p1, kart1, "Ayse", {u1, "Lahmacun", 2, 60D}, {u2, "Salgam", 1, 15D}) & "," & TrendyolPaketi(p2, kart2, "Mehmet", {u2, "Salgam", 3, 15D}) & "]"
            ' The next poll brings the first order again (the platform had not seen it accepted), then nothing.
            Dim sonraki = "[" & TrendyolPaketi(p1, kart1, "Ayse", {u1, "Lahmacun", 2, 60D}, {u2, "Salgam", 1, 15D}) & "]"
            ' Cevap keeps state across calls: each packages GET hands out paketler and moves the
            ' queue on (both, then the first again, then "[]" from then on); the stores GET
            ' reports durum, which the status PUT turns to CLOSED.
            platform.Cevap = Function(istek)
                                 If istek.StartsWith("GET /order/meal/suppliers/900/packages?") Then
                                     Dim v = "{""content"":" & paketler & "}"
                                     paketler = sonraki
                                     sonraki = "[]"
                                     Return v
                                 End If
                                 If istek.StartsWith("GET /store/meal/suppliers/900/stores") Then Return "{""restaurants"":[{""id"":5,""workingStatus"":""" & durum & """}]}"
                                 If istek.StartsWith("PUT /store/meal/suppliers/900/stores/5/status") Then durum = "CLOSED"
                                 Return "{}"
                             End Function
            ' The restaurant's Trendyol account (POS_ENTEGRASYON) on the platform's address, and its products mapped to
            ' the shop's barcodes (Pos_Ent_Products).
            Dim ad = "TRENDYOL " & no
            ' The account is written with firm 3, store "5" and supplier "900", the values every
            ' path and answer above use, and with the platform's address as its Path.
            Sql("INSERT INTO POS_ENTEGRASYON (PC_ID, LOKASYON, Firma, Name, Path, RestoranId, ApiKey, ApiSecret, StoreId, Status) VALUES (@p0, @p1, 3, @p2, @p3, '5', 'k', 's', '900', 1)",
                Sabitler.PcId, Sabitler.Lokasyon, ad, platform.Adres)
            Dim entId = CLng(Sql("SELECT MAX(Id) FROM POS_ENTEGRASYON WHERE Name = @p0", ad))
            ' Each platform product id is mapped to one of the shop's barcodes under this
            ' account's name (MAGAZA).
            For Each u In {New With {.Id = u1.ToString(), .Barkod = b1}, New With {.Id = u2.ToString(), .Barkod = b2}}
                Sql("INSERT INTO Pos_Ent_Products (ID, ID_X, NAME, ENT_NAME, MAGAZA, BARKOD) VALUES (@p0, @p1, 'X', 'Trendyol', @p2, @p3)", YeniId(), u.Id, ad, u.Barkod)
            Next
            ' The three settings are saved so the Finally can put them back even if the start
            ' fails.
            Dim trendyol = Sabitler.Trnd, otomatik = Sabitler.TrendyolOtomatikPark, fiyat = Sabitler.VarsayilanFiyatId
            Try
                ' A Trendyol shop that takes its orders without asking, priced from its default price list (1); the
                ' integrations start as AnaFrm starts them.
                Sabitler.Trnd = True
                Sabitler.TrendyolOtomatikPark = True
                Sabitler.VarsayilanFiyatId = 1
                ' The singleton's Lazy field is replaced by a new Lazy over the non-public
                ' constructor, so GetInstance builds a manager that reads the account inserted
                ' above instead of one cached by an earlier test.
                Dim alan = GetType(ManageEntegrasyon).GetField("Lazy", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
                alan.SetValue(Nothing, Activator.CreateInstance(alan.FieldType, New Func(Of ManageEntegrasyon)(Function() DirectCast(Activator.CreateInstance(GetType(ManageEntegrasyon), True), ManageEntegrasyon))))
                Assert.True(ManageEntegrasyon.GetInstance.HasEntagrasyon)
                ' Reading the default main window creates one if needed; Dispose takes it away
                ' after the test.
                Assert.True(P_POS.My.MyProject.Forms.AnaFrm.ENT_DURUM.Visible)
                MesajlariKapat(Sub()
                                   ManageEntegrasyon.GetInstance.Baslat()
                                   ' Three accepts are expected: the first package, the second,
                                   ' and the first again from the repeated poll.
                                   Bekle(Function() platform.Istekler.Where(Function(i) i.StartsWith("PUT /order/meal/suppliers/900/packages/picked")).Count() = 3, "both orders accepted on the platform, the repeated one again", Function() String.Join(" | ", platform.Istekler))
                               End Sub)
            Finally
                Sabitler.Trnd = trendyol
                Sabitler.TrendyolOtomatikPark = otomatik
                Sabitler.VarsayilanFiyatId = fiyat
            End Try
            Dim kabul = platform.Istekler.Where(Function(i) i.StartsWith("PUT /order/meal/suppliers/900/packages/picked")).ToList()
            Assert.Contains(kabul, Function(i) i.Contains("""packageId"":""" & p1 & """"))
            Assert.Contains(kabul, Function(i) i.Contains("""packageId"":""" & p2 & """"))

            ' Saved as delivery orders of the customers, with the mapped products.
            Dim siparis = Function(p As String) Oku("SELECT G.ID, G.CARI, G.POS_SIPARIS_TIPI, G.ENT_TYPE, G.ENT_FIRMA_ID, D.BARKOD, D.MIKTAR, D.TUTAR FROM POS_GECICI G INNER JOIN POS_GECICI_DETAY D ON D.POS_GECICI = G.ID WHERE G.ENT_ID = '" & p & "' ORDER BY D.BARKOD")
            Dim s1 = siparis(p1), s2 = siparis(p2)
            ' The repeated order is not saved twice.
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM POS_GECICI WHERE ENT_ID = @p0", p1)))
            ' The first package's two lines are saved as two detail lines of one order.
            Assert.Equal(2, s1.Rows.Count)
            Assert.Equal(cari1, CLng(s1.Rows(0)("CARI")))
            Assert.Equal(3L, CLng(s1.Rows(0)("POS_SIPARIS_TIPI")))
            Assert.Equal("3", s1.Rows(0)("ENT_TYPE").ToString())
            Assert.Equal(entId, CLng(s1.Rows(0)("ENT_FIRMA_ID")))
            ' The first order's lines total 2 × 60 + 1 × 15 = 135.
            Assert.Equal(135D, s1.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TUTAR"))))
            Assert.Equal(cari2, CLng(s2.Rows(0)("CARI")))
            Assert.Equal(b2, s2.Rows(0)("BARKOD").ToString())
            ' The second order holds the second product with the three units of its package.
            Assert.Equal(3D, CDec(s2.Rows(0)("MIKTAR")))

            Oturumla("62" & no, False,
                Sub()
                    ' The package screen's Trendyol list; the first order goes out with a courier: the platform is told.
                    Using f As New PaketServisFrm()
                        Goster(f)
                        ' TrendyoldanGelen switches the list to orders from the platform; every
                        ' row shown must say so in NERDEN.
                        Tikla(f.TrendyoldanGelen)
                        Dim liste = DirectCast(f.PAKET_SERVIS_GRD.DataSource, DataTable)
                        Dim idler = {CLng(s1.Rows(0)("ID")), CLng(s2.Rows(0)("ID"))}
                        Assert.Equal(2, liste.Select("ID IN (" & String.Join(",", idler) & ")").Length)
                        Assert.All(liste.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("Trendyol", r("NERDEN").ToString()))
                        liste.Select("ID = " & idler(0)).Single()("SECIM") = True
                        Yanitlayarak(Sub() Tikla(f.PAKETCI),
                                     Function(k)
                                         If TypeOf k IsNot PersonelSecimiFrm Then Return False
                                         Tikla(KuryeKutusu(k, kurye), True)
                                         Return True
                                     End Function, f)
                        ' The shipped call carries the platform's package id in its path, not the
                        ' local order id.
                        Bekle(Function() platform.Istekler.Any(Function(i) i.StartsWith("PUT /order/meal/suppliers/900/packages/" & p1 & "/manual-shipped")), "the platform told the order is on the way")
                    End Using

                    ' The settings screen shows the account open; closed there, the platform is told and the tile's state turns closed.
                    Using f As New EntSeting()
                        Goster(f)
                        ' The grid may be filled after Goster returns, so Bekle pumps until its
                        ' DataSource is set.
                        Bekle(Function() DirectCast(f.ENT_GRID.DataSource, IEnumerable(Of EntTypeDto)) IsNot Nothing, "the accounts listed")
                        Dim satir = f.ENT_GRID.Rows.Cast(Of DataGridViewRow).Single(Function(r) DirectCast(r.DataBoundItem, EntTypeDto).Magaza = ad)
                        Assert.Equal(Entegrasyon.EntegrasyonStatus.Open.ToString(), DirectCast(satir.DataBoundItem, EntTypeDto).StatusEnum)
                        Assert.False(ManageEntegrasyon.GetInstance.StatusuKapaliOlanVarmi())
                        ' The current cell selects the account's row, which ENT_KAPAT acts on.
                        f.ENT_GRID.CurrentCell = satir.Cells(0)
                        Yanitlayarak(Sub()
                                         Tikla(f.ENT_KAPAT)
                                         ' Both waits run inside the job, so the timer keeps
                                         ' answering the confirmation while they pump; the stores
                                         ' GET then reports CLOSED because the PUT changed durum.
                                         Bekle(Function() platform.Istekler.Any(Function(i) i.StartsWith("PUT /store/meal/suppliers/900/stores/5/status") AndAlso i.Contains("CLOSED")), "the platform told to close")
                                         Bekle(Function() ManageEntegrasyon.GetInstance.StatusuKapaliOlanVarmi(), "the account closed")
                                     End Sub,
                                     Function(k)
                                         If TypeOf k IsNot SorMesajciFrm Then Return False
                                         Evet(DirectCast(k, SorMesajciFrm))
                                         Return True
                                     End Function, f)
                    End Using
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub GetirOrders_AreReadAtTheSettingsAddress_AfterTheLogin()
        ' Getir's service at the address P_POS's config gives it (getirPath).
        Using getir As New Platform(Configuration.ConfigurationManager.AppSettings("getirPath"))
            getir.Cevap = Function(istek)
                              If istek = "POST /auth/login" Then Return "{""token"":""tk-1"",""restaurantId"":""r1""}"
                              If istek = "POST /food-orders/periodic/unapproved" Then Return "[{""id"":""o1"",""confirmationId"":""K9""}]"
                              Return "{}"
                          End Function
            ' What ManageGetir's poll does with the restaurant's account: log in (no login kept from an earlier run), then
            ' read the orders waiting for approval.
            Dim login As New GetirLogin()
            login.DeleteFile()
            Dim giris = login.Init(New Entegrasyon.EntFirmaInfo With {.Firma = Entegrasyon.EntFirma.Getir, .ApiSecret = "restoran-anahtari"})
            Bekle(Function() giris.IsCompleted, "the login answered")
            Dim siparisler As New OrdersGetir()
            Dim okuma = siparisler.GetOrders(login)
            Bekle(Function() okuma.IsCompleted, "the orders answered")
            Assert.Contains(getir.Istekler, Function(i) i.StartsWith("POST /auth/login ") AndAlso i.Contains("""restaurantSecretKey"":""restoran-anahtari"""))
            Assert.True(okuma.Result)
            Assert.Equal("K9", Assert.Single(siparisler.Siparisler).confirmationId)
        End Using
    End Sub

    <Fact>
    Public Sub MigrosYemekProducts_AStoreWithNoMenu_SaveNothing_WithoutAnError()
        ' Migros Yemek's service: the store has no menu (an empty list).
        Using migros As New Platform()
            migros.Cevap = Function(istek) If(istek = "POST /Menu/GetStoreMenusByStoreIds", "{""success"":true,""data"":[]}", "{}")
            ' The product download that the account's start runs while none of its products is saved.
            Dim ent As New ManageMigrosYemek With {.EntInfo = New Entegrasyon.EntFirmaInfo With {.Firma = Entegrasyon.EntFirma.MigrosYemek, .Name = "MIGROS " & Numara(),
                                                                                              .Path = migros.Adres, .ApiKey = "k", .ApiSecret = "0123456789abcdef", .StoreId = "900"}}
            Dim kayit = ent.SaveProducts()
            Bekle(Function() kayit.IsCompleted, "the menus answered")
            Assert.Contains(migros.Istekler, Function(i) i.StartsWith("POST /Menu/GetStoreMenusByStoreIds "))
            Assert.False(kayit.Result)
        End Using
    End Sub

    ''' <summary>The courier's tile on the staff picker.</summary>
    Private Shared Function KuryeKutusu(k As Form, kurye As Long) As Control
        ' Each tile's Tag is a PersonelSecimiFrm.TagValue; the first whose Id is the courier's is
        ' returned, and First throws if there is none.
        Return Uzerinde(k, "personelPanel").Controls.Cast(Of Control).First(Function(c) DirectCast(c.Tag, PersonelSecimiFrm.TagValue).Id = kurye)
    End Function

    ''' <summary>The sale screen (the program's one instance) is not left open by an earlier job, as it is not when a
    ''' table or a call opens it. The program-wide group and product buttons are taken off it first, for the next screen.</summary>
    Private Shared Sub SatisEkraniKapali()
        ' ToList takes a snapshot because taking a screen away changes OpenForms.
        For Each f In Application.OpenForms.OfType(Of Pos_ekrani)().ToList()
            SatisEkraniniAt(f)
        Next
    End Sub

    ''' <summary>The table's button on its section's tab of the tables screen.</summary>
    Private Shared Function MasaButonu(f As MasalarFrm, masa As Long) As masaBtn
        ' Only tabs with a Tag and some content are searched; the tiles sit in each page's first
        ' control, and First throws if the table has no tile.
        Return f.masalarTabControl.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage).Where(Function(p) p.Tag IsNot Nothing AndAlso p.Controls.Count > 0).
            SelectMany(Function(p) p.Controls(0).Controls.OfType(Of masaBtn)).First(Function(b) b.GetId = masa)
    End Function

    ''' <summary>Taps the table on the tables screen; the sale screen it opens gets <paramref name="satista"/>, then is
    ''' left with its exit button.</summary>
    Private Shared Sub MasayiAc(f As MasalarFrm, masa As Long, satista As Action(Of Pos_ekrani), Optional yanit As Func(Of Form, Boolean) = Nothing)
        SatisEkraniKapali()
        ' The tile's LABEL is what takes the tap, not the tile itself.
        Yanitlayarak(Sub() Tikla(MasaButonu(f, masa).LABEL, True),
                     Function(k)
                         If TypeOf k Is Pos_ekrani Then
                             satista(DirectCast(k, Pos_ekrani))
                             MesajlariKapat(Sub() Tikla(DirectCast(k, Pos_ekrani).CIKIS, True), k)
                             Return True
                         End If
                         ' Other windows go to yanit when one is given; without it, or when it
                         ' returns False, the window is closed.
                         Return yanit IsNot Nothing AndAlso yanit(k)
                     End Function, f)
    End Sub

    ''' <summary>What the FastReport stand-in prints to the printer while the job runs (its spool file).</summary>
    Private Shared Function Yazilan(yazici As String, is_ As Action) As String
        ' The spool file is named after the printer, e.g. "1.txt" in a FastReport-print folder
        ' under the temp path.
        Dim dosya = IO.Path.Combine(IO.Path.GetTempPath(), "FastReport-print", yazici & ".txt")
        Dim once = If(IO.File.Exists(dosya), IO.File.ReadAllText(dosya).Length, 0)
        is_()
        ' Only text added during the job is returned: a file of 120 characters before and 200
        ' after gives its last 80; with no file, an empty string.
        Return If(IO.File.Exists(dosya), IO.File.ReadAllText(dosya).Substring(once), String.Empty)
    End Function

    ''' <summary>The kitchen's ticket design (rapor\mutfak.frx beside the program) that lists the ticket's lines, and the
    ''' kitchen printer "1" on this machine.</summary>
    Private Shared Sub MutfakYazicisi()
        ' The design is written into a "rapor" folder beside the program, created if missing.
        Dim klasor = IO.Path.Combine(Application.StartupPath, "rapor")
        IO.Directory.CreateDirectory(klasor)
        ' The title prints "MUTFAK" and the ticket's table name; each data row prints quantity and
        ' product name, which the table test finds as "MUTFAK B1" and "1.0000 MASA KOFTE".
        IO.File.WriteAllText(IO.Path.Combine(klasor, "mutfak.frx"),
            "<?xml version=""1.0"" encoding=""utf-8""?><Report><Dictionary><TableDataSource Name=""POS_MUTFAK"" Enabled=""true""/></Dictionary>" &
            "<ReportPage Name=""Page1""><ReportTitleBand Name=""B""><TextObject Name=""T"" Text=""MUTFAK [POS_MUTFAK.MASA_AD]""/></ReportTitleBand>" &
            "<DataBand Name=""D"" DataSource=""POS_MUTFAK""><TextObject Name=""S"" Text=""[POS_MUTFAK.MIKTAR] [POS_MUTFAK.AD]""/></DataBand></ReportPage></Report>")
        ' The printer is added only once, however many tests call this.
        If Not Sabitler.TanimliYazicilar.Contains("1") Then Sabitler.TanimliYazicilar.Add("1")
    End Sub

    ''' <summary>The sale screen's table button: the table chosen on the tables screen it opens, a question on joining
    ''' an occupied table answered yes.</summary>
    Private Shared Sub MasaSec(s As Pos_ekrani, masa As Long)
        ' The button opens the tables screen; the table's tile is tapped there, and a question
        ' about joining an occupied table is answered yes.
        Yanitlayarak(Sub() Tikla(s.MasaSecBtn, True),
                     Function(k)
                         If TypeOf k Is MasalarFrm Then
                             Tikla(MasaButonu(DirectCast(k, MasalarFrm), masa).LABEL, True)
                         ElseIf TypeOf k Is SorMesajciFrm Then
                             Evet(DirectCast(k, SorMesajciFrm))
                         Else
                             Return False
                         End If
                         Return True
                     End Function, s)
    End Sub

    ''' <summary>Answers yes, by a click or by the double click that some questions ask for.</summary>
    Private Shared Sub Evet(k As SorMesajciFrm)
        ' The click is sent first; the double click goes only to a question still showing after
        ' it, so one answer is not given twice.
        Tikla(k.EVET, True)
        If Not k.IsDisposed AndAlso k.Visible Then
            ' OnDoubleClick is protected, so it is invoked by reflection on the yes button.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(k.EVET, {EventArgs.Empty})
        End If
    End Sub

    <Fact>
    Public Sub Table_OpenedOnTheTablesScreen_TakesTheOrder_IsMovedAndMerged()
        OturumAc()
        Dim no = Numara()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "MASA KOFTE", 50D)
        Urun(b2, "MASA AYRAN", 10D)
        ' Both made in the kitchen, on its printer 1.
        Sql("UPDATE STOK SET YAZICI = 1 WHERE KOD IN (@p0, @p1)", b1, b2)
        MutfakYazicisi()
        Dim masalar = Bolum("BAHCE " & no, "B1", "B2", "B3")
        Dim bolumId = Sabitler.DblLocal.GetLong("SELECT USTID FROM POS_MASA WHERE ID = " & masalar(0))
        Personel("GARSON C " & no, "51" & no, 0, bolumId, "MASALAR", "ACIK_MASALARI_GORUR", "MASADA_TUTAR_GOZUKSUN", "MASA_TASIMA", "BEKLEYEN_VARKEN_EKRAN_KAPANIR", "SATIS", "URUN_ARAMA")
        Oturumla("51" & no, True,
            Sub()
                Using f As New MasalarFrm With {.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI}
                    Goster(f)
                    Dim fis As String = Nothing
                    MasayiAc(f, masalar(0), Sub(s)
                                                Okut(s, b1)
                                                Okut(s, b2)
                                                ' One of each product: 50 + 10 = 60.
                                                Assert.Equal(60D, s.LabelToplam.NumericValue)
                                                ' The order goes to the kitchen: its ticket comes out of printer 1.
                                                fis = Yazilan("1", Sub() MesajlariKapat(Sub() Tikla(s.MUTFAK, True), s))
                                            End Sub)
                    Assert.Contains("MUTFAK B1", fis)
                    ' Quantities print with four decimals on the ticket.
                    Assert.Contains("1.0000 MASA KOFTE", fis)
                    Assert.Contains("1.0000 MASA AYRAN", fis)
                    Dim m1 = CLng(Sql("SELECT ID FROM POS_GECICI WHERE MASA = @p0 AND KAPANDI = 0", masalar(0)))
                    Assert.Equal(60D, CDec(Sql("SELECT SUM(TUTAR) FROM POS_GECICI_DETAY WHERE POS_GECICI = @p0", m1)))
                    ' Both lines are marked as sent to the kitchen.
                    Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM POS_GECICI_DETAY WHERE POS_GECICI = @p0 AND YAZILDI = 1", m1)))
                    f.Listele()
                    Assert.True(MasaButonu(f, masalar(0)).Dolu)
                    Assert.Equal(60D, MasaButonu(f, masalar(0)).Tutar)

                    ' Moved: reopened, the order goes to the empty B2 chosen on the tables screen.
                    MasayiAc(f, masalar(0), Sub(s) MasaSec(s, masalar(1)))
                    Assert.Equal(masalar(1), CLng(Sql("SELECT MASA FROM POS_GECICI WHERE ID = @p0", m1)))
                    ' Sql gives Nothing when B1 has no open order left.
                    Assert.Null(Sql("SELECT ID FROM POS_GECICI WHERE MASA = @p0 AND KAPANDI = 0", masalar(0)))

                    ' Merged: B3's order, joined with B2 (answered yes), holds both orders' lines.
                    Dim m3 As Long
                    MasayiAc(f, masalar(2), Sub(s)
                                                Okut(s, b2)
                                                MasaSec(s, masalar(1))
                                                ' The Id is read after joining, so m3 is the order
                                                ' that holds the lines once the two orders are
                                                ' joined.
                                                m3 = s.Id
                                                ' The joined order holds 60 from the first order and
                                                ' 10 from this one.
                                                Assert.Equal(70D, s.LabelToplam.NumericValue)
                                            End Sub)
                    Assert.Equal(3, CInt(Sql("SELECT COUNT(*) FROM POS_GECICI_DETAY WHERE POS_GECICI = @p0", m3)))
                    Assert.Equal(70D, CDec(Sql("SELECT SUM(TUTAR) FROM POS_GECICI_DETAY WHERE POS_GECICI = @p0", m3)))
                    Assert.Equal(masalar(1), CLng(Sql("SELECT MASA FROM POS_GECICI WHERE ID = @p0", m3)))
                    ' The first order has no lines left; all three are on m3.
                    Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM POS_GECICI_DETAY WHERE POS_GECICI = @p0", m1)))
                    f.Listele()
                    Assert.False(MasaButonu(f, masalar(0)).Dolu)
                    Assert.Equal(70D, MasaButonu(f, masalar(1)).Tutar)
                    Assert.False(MasaButonu(f, masalar(2)).Dolu)
                End Using
            End Sub)
    End Sub

    ''' <summary>Taps the line on the sale screen (it toggles its selection).</summary>
    Private Shared Sub SatiriSec(s As Satir)
        ' The line takes its tap on its first label, as the sale screen's own line does.
        Tikla(s.Controls.OfType(Of DevExpress.XtraEditors.LabelControl).First(), True)
    End Sub

    <Fact>
    Public Sub TableBill_IsSplitByQuantity_AndByChair()
        OturumAc()
        Dim no = Numara()
        Dim b1 = YeniBarkod(), b2 = YeniBarkod()
        Urun(b1, "BOLUM KOFTE", 50D)
        Urun(b2, "BOLUM AYRAN", 10D)
        Dim masalar = Bolum("TERAS " & no, "T1", "T2")
        Dim bolumId = Sabitler.DblLocal.GetLong("SELECT USTID FROM POS_MASA WHERE ID = " & masalar(0))
        Personel("GARSON D " & no, "71" & no, 0, bolumId, "MASALAR", "ACIK_MASALARI_GORUR", "MASADA_TUTAR_GOZUKSUN", "MASA_TASIMA", "PARCALA", "MASA_BOLME",
                 "BEKLEYEN_VARKEN_EKRAN_KAPANIR", "SATIS", "URUN_ARAMA")
        Dim ilk, ikinci As Long
        Oturumla("71" & no, True,
            Sub()
                Using f As New MasalarFrm With {.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI}
                    Goster(f)
                    MasayiAc(f, masalar(0),
                        Sub(s)
                            ' The quantity applies to the next scan only: three köfte at 50 and
                            ' one ayran at 10 give the 160 checked below.
                            s.ADET.Text = "3"
                            Okut(s, b1)
                            Okut(s, b2)
                            ilk = s.Id
                            ' By quantity: the three köfte become one and two.
                            SatiriSec(Satirlar(s).First(Function(x) x.Ad = "BOLUM KOFTE"))
                            Yanitlayarak(Sub() Tikla(s.PARCALA, True),
                                         Function(k)
                                             If TypeOf k IsNot ParcalaSorarakFrm Then Return False
                                             ' B1 is the part split off: a line of 3 becomes lines
                                             ' of 1 and 2, and the total stays 3 × 50 + 10 = 160.
                                             DirectCast(k, ParcalaSorarakFrm).B1.Text = "1"
                                             Tikla(DirectCast(k, ParcalaSorarakFrm).TAMAM)
                                             Return True
                                         End Function, s)
                            Assert.Equal({1D, 2D}, Satirlar(s).Where(Function(x) x.Ad = "BOLUM KOFTE").Select(Function(x) x.Miktar).OrderBy(Function(m) m).ToArray())
                            Assert.Equal(160D, s.LabelToplam.NumericValue)

                            ' By chair: the ayran goes to chair 2 ("ALI"), then chair 2's lines to a bill of their own on T2.
                            SatiriSec(Satirlar(s).First(Function(x) x.Ad = "BOLUM AYRAN"))
                            ' The chair number is typed into the search box before SANDALYE_X,
                            ' which gives the selected line to that chair.
                            s.Aranan.Text = "2"
                            Yanitlayarak(Sub() Tikla(s.SANDALYE_X, True),
                                         Function(k)
                                             If TypeOf k Is SandalyeAdi Then
                                                 DirectCast(k, SandalyeAdi).AD.Text = "ALI"
                                                 Tikla(DirectCast(k, SandalyeAdi).SEC)
                                             ElseIf TypeOf k Is SorMesajciFrm Then
                                                 Evet(DirectCast(k, SorMesajciFrm))
                                             Else
                                                 Return False
                                             End If
                                             Return True
                                         End Function, s)
                            Assert.Equal(2, Satirlar(s).First(Function(x) x.Ad = "BOLUM AYRAN").Sandalye)
                            s.Aranan.Text = "2"
                            ' Pressed again with chair 2 typed and nothing new selected,
                            ' SANDALYE_X selects that chair's lines, here the ayran alone.
                            MesajlariKapat(Sub() Tikla(s.SANDALYE_X, True), s)
                            Assert.Equal({"BOLUM AYRAN"}, Satirlar(s).Where(Function(x) x.Secilimi).Select(Function(x) x.Ad).ToArray())
                            ' BOL moves the selected lines to a new bill, which becomes the
                            ' screen's order with a new Id.
                            MesajlariKapat(Sub() Tikla(s.BOL, True), s)
                            ikinci = s.Id
                            Assert.NotEqual(ilk, ikinci)
                            Assert.Equal({"BOLUM AYRAN"}, Satirlar(s).Select(Function(x) x.Ad).ToArray())
                            MasaSec(s, masalar(1))
                        End Sub)
                End Using
            End Sub)
        ' Lines are ordered by quantity, so the split köfte lines come as 1 then 2.
        Dim satir = Function(id As Long) Oku("SELECT AD, MIKTAR, SANDALYE, TUTAR FROM POS_GECICI_DETAY WHERE POS_GECICI = " & id & " ORDER BY MIKTAR")
        Dim birinci = satir(ilk), yeni = satir(ikinci)
        Assert.Equal({"BOLUM KOFTE", "BOLUM KOFTE"}, birinci.Rows.Cast(Of DataRow).Select(Function(r) r("AD").ToString()).ToArray())
        ' The first bill keeps both köfte lines: 1 × 50 + 2 × 50 = 150.
        Assert.Equal(150D, birinci.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TUTAR"))))
        Assert.Equal(1, yeni.Rows.Count)
        Assert.Equal("BOLUM AYRAN", yeni.Rows(0)("AD").ToString())
        Assert.Equal(2, CInt(yeni.Rows(0)("SANDALYE")))
        Assert.Equal(masalar(0), CLng(Sql("SELECT MASA FROM POS_GECICI WHERE ID = @p0", ilk)))
        Assert.Equal(masalar(1), CLng(Sql("SELECT MASA FROM POS_GECICI WHERE ID = @p0", ikinci)))
        ' The chair's name is saved with the new bill and chair 2.
        Assert.Equal("ALI", Sql("SELECT AD FROM POS_GECICI_SANDALYE WHERE POS_GECICI = @p0 AND Sandalye = 2", ikinci))
    End Sub

    <Fact>
    Public Sub Reservation_BooksTwoTables_TheDayPlanListsThem_ADoubleBookingIsRefused_AndTheGuestIsSeated()
        OturumAc()
        Dim no = Numara()
        Dim bolumAd = "REZ SALON " & no
        Dim masalar = Bolum(bolumAd, "R1", "R2")
        ' The hour is capped at 22, so the end hour saat + 2 stays at most 24.
        Dim saat = Math.Min(DateTime.Now.Hour, 22)
        Dim rezervasyon = Sub(ad As String, masaAdlari As String())
                              Using f As New rezervasyonFrm()
                                  Goster(f)
                                  For Each m In masaAdlari
                                      ' Each table is chosen on the tree, then added to the
                                      ' booking with MASA_EKLE.
                                      DugumeTikla(f.TW, Dugum(f.TW, bolumAd, m))
                                      MesajlariKapat(Sub() Tikla(f.MASA_EKLE, True), f)
                                  Next
                                  f.AD_TXT.Text = ad
                                  f.TELEFON_TXT.Text = "0532000" & no
                                  f.TARIH_TXT.EditValue = DateTime.Today
                                  f.SAAT_TXT.Value = saat
                                  f.DAKIKA_TXT.Value = 0
                                  f.BIT_TARIH_TXT.EditValue = DateTime.Today
                                  f.BIT_SAAT_TXT.Value = saat + 2
                                  f.BIT_DAKIKA_TXT.Value = 0
                                  MesajlariKapat(Sub() Tikla(f.KAYIT), f)
                              End Using
                          End Sub
        ' Without a name nothing is saved.
        rezervasyon("", {"R1"})
        Assert.Equal(0, Oku("SELECT ID FROM POS_REZERVASYON WHERE POS_MASA IN (" & String.Join(",", masalar) & ")").Rows.Count)

        rezervasyon("KONUK " & no, {"R1", "R2"})
        Dim kayit = Oku("SELECT REZERVASYONNO, POS_MASA, SAAT, BIT_SAAT FROM POS_REZERVASYON WHERE POS_MASA IN (" & String.Join(",", masalar) & ") ORDER BY POS_MASA")
        Assert.Equal(2, kayit.Rows.Count)
        ' The two tables are one booking: both rows share one number.
        Dim rezNo = CInt(kayit.Rows(0)("REZERVASYONNO"))
        Assert.Equal(rezNo, CInt(kayit.Rows(1)("REZERVASYONNO")))
        Assert.Equal(masalar, kayit.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("POS_MASA"))).ToList())
        ' The end hour is saved as given, saat + 2.
        Assert.Equal(saat + 2, CInt(kayit.Rows(0)("BIT_SAAT")))

        ' R2 is taken at that time: the second booking drops it and saves nothing.
        rezervasyon("BASKA " & no, {"R2"})
        Assert.Equal(2, Oku("SELECT ID FROM POS_REZERVASYON WHERE POS_MASA IN (" & String.Join(",", masalar) & ")").Rows.Count)

        ' The day plan: each booked table shows the guest and the number in the booked hours.
        Using f As New RezervasyonListeFrm()
            Goster(f)
            Dim plan = DirectCast(f.GRD.DataSource, DataTable)
            ' The day plan has one column per hour named "HH:00", e.g. "19:00".
            Dim sutun = saat.ToString("00") & ":00"
            For Each m In masalar
                Dim satir = plan.Select("MASAID = " & m).Single()
                Assert.Equal(bolumAd, satir("BOLUM").ToString())
                Assert.Equal("KONUK " & no & " | " & rezNo, satir(sutun).ToString())
                Assert.Equal("KONUK " & no & " | " & rezNo, satir((saat + 1).ToString("00") & ":00").ToString())
                ' The hour before the booking holds nothing; at hour 0 there is no earlier column,
                ' so the check is skipped.
                If saat > 0 Then Assert.True(IsDBNull(satir((saat - 1).ToString("00") & ":00")))
            Next
        End Using
        ' Seated: the tables screen shows R1 booked for the guest, and the waiter opens it with their order.
        Dim b = YeniBarkod()
        Urun(b, "REZ CORBA", 30D)
        Dim bolumId = Sabitler.DblLocal.GetLong("SELECT USTID FROM POS_MASA WHERE ID = " & masalar(0))
        Personel("GARSON R " & no, "81" & no, 0, bolumId, "MASALAR", "ACIK_MASALARI_GORUR", "MASADA_TUTAR_GOZUKSUN", "BEKLEYEN_VARKEN_EKRAN_KAPANIR", "SATIS", "URUN_ARAMA")
        Oturumla("81" & no, True,
            Sub()
                Using f As New MasalarFrm With {.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI}
                    Goster(f)
                    ' The tile's tooltip names the guest and the booked start time, e.g. "KONUK
                    ' 0042 19:00".
                    Assert.Equal("KONUK " & no & " " & saat.ToString("00") & ":00", MasaButonu(f, masalar(0)).Toltip)
                    MasayiAc(f, masalar(0), Sub(s) Okut(s, b))
                End Using
            End Sub)
        ' The open order on R1 holds the single 30 scanned.
        Assert.Equal(30D, CDec(Sql("SELECT SUM(D.TUTAR) FROM POS_GECICI G INNER JOIN POS_GECICI_DETAY D ON D.POS_GECICI = G.ID WHERE G.MASA = @p0 AND G.KAPANDI = 0", masalar(0))))
    End Sub

    <Fact>
    Public Sub Reservation_NewCustomerFormClosedWithoutSaving_KeepsTheGuestsNameAndPhone()
        OturumAc()
        Dim no = Numara()
        Using f As New rezervasyonFrm()
            Goster(f)
            f.AD_TXT.Text = "KONUK " & no
            f.TELEFON_TXT.Text = "0532000" & no
            ' The new-customer form opens and is closed without saving.
            MesajlariKapat(Sub() Tikla(f.YeniCariEklee, True), f)
            Assert.Equal("KONUK " & no, f.AD_TXT.Text)
            Assert.Equal("0532000" & no, f.TELEFON_TXT.Text)
        End Using
    End Sub

    <Fact>
    Public Sub IncomingCall_OpensComingCallWithTheCustomer_AndTheCallersListShowsTheCalls()
        OturumAc()
        Dim no = Numara()
        Dim cari = Musteri("ARAYAN " & no, "Lale Sok. 5|0532 211 " & no, "Gul Cad. 9|0532 211 " & no)
        ' ISNULL gives 0 on an empty table, so every call logged by this test has a higher id.
        Dim oncekiArama = Sabitler.DblLocal.GetLong("SELECT ISNULL(MAX(ID), 0) FROM POS_ARAYAN")
        ' The switchboard registration as AnaFrm makes it (DidTelekom, settings didDomain/didUser/didpassword).
        Dim ana As New AnaFrm()
        ' DidTelekom is private, so it is invoked by reflection on a main window that is not
        ' shown; it registers the switchboard as the main window does.
        GetType(AnaFrm).GetMethod("DidTelekom", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ana, Nothing)
        ' Call windows left by earlier tests are disposed so Assert.Single sees only the one this
        ' ring opens.
        For Each f In AcikFormlar(Of ComingCall)()
            f.Dispose()
        Next
        Try
            ' The ring carries the caller's number in both the display name and the SIP address.
            SIPVoipSDK.CAbtoPhone.Ring("""0532211" & no & """ <sip:0532211" & no & "@127.0.0.1>", 1)
            Dim arama = Assert.Single(AcikFormlar(Of ComingCall)())
            Application.DoEvents()
            ' The number is shown without its leading 0, grouped: "0532211" and "0042" show as
            ' "(532)211-0042".
            Assert.Equal("(532)211-" & no, arama.TELEFON_TXT.Text)
            Assert.Equal("ARAYAN " & no, arama.cariAdi.Text)
            Assert.Contains("Lale Sok. 5", arama.adres0.Text)
            Assert.Contains("Gul Cad. 9", arama.adres1.Text)
            ' Asked to call back: the call waits unanswered.
            MesajlariKapat(Sub() Tikla(arama.BEKLET), arama)

            ' An unknown number: no customer; dismissed, the call is logged as handled.
            SIPVoipSDK.CAbtoPhone.Ring("""0212211" & no & """ <sip:0212211" & no & "@127.0.0.1>", 1)
            Dim bilinmeyen = Assert.Single(AcikFormlar(Of ComingCall)())
            MesajlariKapat(Sub() Tikla(bilinmeyen.VAZGEC), bilinmeyen)
            Assert.Empty(AcikFormlar(Of ComingCall)())
        Finally
            For Each f In AcikFormlar(Of ComingCall)()
                f.Dispose()
            Next
            ana.Dispose()
        End Try

        ' Only this test's calls, in the order they came.
        Dim aramalar = Oku("SELECT KARTID, KART, DURUM FROM POS_ARAYAN WHERE ID > " & oncekiArama & " ORDER BY ID")
        Assert.Equal(2, aramalar.Rows.Count)
        Assert.Equal(cari, CLng(aramalar.Rows(0)("KARTID")))
        Assert.Equal(0, CInt(aramalar.Rows(0)("DURUM")))
        ' The unknown caller is logged with customer id 0.
        Assert.Equal(0L, CLng(aramalar.Rows(1)("KARTID")))
        Assert.Equal(1, CInt(aramalar.Rows(1)("DURUM")))
        ' The unknown caller has no name: the name label's own resource key is not saved in its place.
        Assert.Equal("", aramalar.Rows(1)("KART").ToString())

        Using f As New ArayanlarFrm()
            Goster(f)
            ' The callers list is filtered on both numbers as they are shown, in the formatted
            ' form.
            Dim liste = DirectCast(f.ARAYANLAR_GRID.DataSource, DataTable).Select("TELEFON IN ('(532)211-" & no & "', '(212)211-" & no & "')")
            Assert.Equal(2, liste.Length)
            Assert.Contains(liste, Function(r) r("KART").ToString() = "ARAYAN " & no AndAlso CInt(r("DURUM")) = 0)
            Assert.Contains(liste, Function(r) r("KART").ToString() = "" AndAlso CInt(r("DURUM")) = 1)
        End Using
    End Sub

    <Fact>
    Public Sub IncomingCall_AnUnknownCaller_HasNoPastOrdersToBrowse()
        OturumAc()
        Dim no = Numara()
        For Each f In AcikFormlar(Of ComingCall)()
            f.Dispose()
        Next
        Try
            ' No customer has this number, so the call window opens with no customer.
            CallerManeger.GetInstance.Open("0216311" & no, False)
            Dim arama = Assert.Single(AcikFormlar(Of ComingCall)())
            Application.DoEvents()
            ' No customer, so no past orders: the order browser is off, and its buttons change nothing.
            Assert.False(arama.ONCEKI_SIPARIS.Enabled)
            Assert.False(arama.SONRAKI_SIPARIS.Enabled)
            MesajlariKapat(Sub()
                               Tikla(arama.ONCEKI_SIPARIS)
                               ' Tapping the disabled buttons must raise no error and leave the
                               ' window as it was.
                               Tikla(arama.SONRAKI_SIPARIS)
                           End Sub, arama)
        Finally
            For Each f In AcikFormlar(Of ComingCall)()
                f.Dispose()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub HeldReceipts_ASearchThatFindsNone_LeavesNoReceiptToTake()
        OturumAc()
        Dim id = YeniId()
        ' A held receipt is written straight into the tables, so the list has one known button to
        ' lose.
        Sql("INSERT INTO POS_GECICI (ID, PC_ID, KAPANDI, PARK, MASA) VALUES (@p0, @p1, 0, 0, 0)", id, Sabitler.PcId)
        Sql("INSERT INTO POS_BEKLEYENLER (POS_GECICI, NOTU, PC_ID, TUTAR) VALUES (@p0, N'ARAMA BEKLEYEN', @p1, 5)", id, Sabitler.PcId)
        Try
            Using f As New BekleyenlerFrm()
                Goster(f)
                Dim izgara = Uzerinde(f, "ANA_GRUPLAR")
                ' Before any search, the receipt's button is there, found by the id in its Tag.
                Assert.Contains(izgara.Controls(0).Controls.OfType(Of Button), Function(b) CLng(b.Tag) = id)
                ' Typed text that no held receipt holds: no button is left to take one.
                f.txtArama.Text = "yokboyle"
                ' Every child of the panel is searched, not just the first, so no button can
                ' remain anywhere on it.
                Assert.Empty(izgara.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.OfType(Of Button)))
            End Using
        Finally
            ' The Finally removes the held row and closes the receipt, so later screens do not
            ' recover it.
            Sql("DELETE FROM POS_BEKLEYENLER WHERE POS_GECICI = @p0", id)
            Sql("UPDATE POS_GECICI SET KAPANDI=1 WHERE ID=@p0", id)
        End Try
    End Sub

    <Fact>
    Public Sub TablesScreen_IsLeftWithItsExitButton_AsSoonAsItOpens()
        OturumAc()
        Dim no = Numara()
        Dim masalar = Bolum("CIKIS " & no, "C1")
        Dim bolumId = Sabitler.DblLocal.GetLong("SELECT USTID FROM POS_MASA WHERE ID = " & masalar(0))
        Personel("GARSON E " & no, "91" & no, 0, bolumId, "MASALAR", "ACIK_MASALARI_GORUR")
        Oturumla("91" & no, True,
            Sub()
                Using f As New MasalarFrm With {.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI}
                    Goster(f)
                    ' Opened and left at once, no table tapped (the keyboard picture beside the search box is not installed here).
                    Tikla(f.CIKIS, True)
                    Application.DoEvents()
                    ' DoEvents lets the close finish before the visibility check.
                    Assert.False(f.Visible)
                End Using
            End Sub)
    End Sub

    ''' <summary>A press on a table whose bill was printed: the tile goes back to the bill-printed colour, and keeps it on
    ''' the next redraw.</summary>
    <Fact>
    Public Sub MasaButonu_BasilipBirakilinca_AdisyonRenginiKorur()
        Using b As New masaBtn()
            ' Long.MaxValue is used as the tile's id; no table is loaded for it here.
            b.SetId(Long.MaxValue)
            b.Saat = "10:00"
            b.SonUrunGidis = 45
            b.AdisyonYazildi = True
            ' EkranCiktisi draws the tile from the values set above.
            b.EkranCiktisi()
            Dim bas As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
            ' OnMouseDown and OnMouseUp are protected, so they are invoked by reflection on the
            ' tile's label, as a press and release.
            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(b.LABEL, {bas})
            GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(b.LABEL, {bas})
            Assert.Equal(Sabitler.MasaRenkAdisyonYazildi, b.BackColor)
            ' A second draw must keep the bill-printed colour the release put back.
            b.EkranCiktisi()
            Assert.Equal(Sabitler.MasaRenkAdisyonYazildi, b.BackColor)
        End Using
    End Sub

    ''' <summary>With the guest count shown, an empty table shows its seat count.</summary>
    <Fact>
    Public Sub BosMasaButonu_SandalyeSayisiniGosterir()
        Dim onceki = Sabitler.Yetki.MasadaKisiGozuksun
        ' The setting is shared by the whole program, so it is set for this test and put back in
        ' the Finally.
        Sabitler.Yetki.MasadaKisiGozuksun = True
        Try
            Using b As New masaBtn()
                b.SetId(Long.MaxValue)
                b.Ad = "T9"
                b.KisiSayisi = 6
                b.EkranCiktisi()
                ' The seat count shows in bold after the seat text.
                Assert.Contains(Sabitler.SabitText.Sandalye & "<b>6</b>", b.LABEL.Text)
            End Using
        Finally
            Sabitler.Yetki.MasadaKisiGozuksun = onceki
        End Try
    End Sub

    ''' <summary>An edit replaces the reservation's rows; moved onto a time its table is booked, it keeps them.</summary>
    <Fact>
    Public Sub Reservation_EditedOntoABookedTime_KeepsItsRows_AndAPlainEditReplacesThem()
        OturumAc()
        Dim no = Numara()
        Dim bolumAd = "REZ DUZELT " & no
        Dim masa = Bolum(bolumAd, "D1")(0)
        ' The selection string is "section-->table~table id~section id", e.g. "REZ DUZELT
        ' 0042-->D1~510~509".
        Dim secilen = bolumAd & "-->D1~" & masa & "~" & Sabitler.DblLocal.GetLong("SELECT USTID FROM POS_MASA WHERE ID = " & masa)
        ' Each save shows the form, sets the start hour and an end one hour later, presses KAYIT
        ' and disposes the form.
        Dim kaydet = Sub(f As rezervasyonFrm, ad As String, saat As Integer)
                         Goster(f)
                         If ad IsNot Nothing Then f.AD_TXT.Text = ad
                         f.SAAT_TXT.Value = saat
                         f.BIT_SAAT_TXT.Value = saat + 1
                         MesajlariKapat(Sub() Tikla(f.KAYIT), f)
                         f.Dispose()
                     End Sub
        ' Only the guest's rows; the other booking's name starts with BASKA.
        Dim konuk = Function() Oku("SELECT REZERVASYONNO, AD, SAAT FROM POS_REZERVASYON WHERE POS_MASA = " & masa & " AND AD LIKE 'KONUK%'")
        ' The other guest holds the table from 18 to 19.
        kaydet(New rezervasyonFrm(secilen, 18, 0, DateTime.Today), "BASKA " & no, 18)
        ' The guest books the same table from 12 to 13.
        kaydet(New rezervasyonFrm(secilen, 12, 0, DateTime.Today), "KONUK " & no, 12)
        ' Its own booking does not count against the edit.
        kaydet(New rezervasyonFrm(CLng(konuk().Rows(0)("REZERVASYONNO"))), "KONUK " & no & " B", 12)
        ' Single shows the edit replaced the row instead of adding one.
        Assert.Equal("KONUK " & no & " B", Assert.Single(konuk().Rows.Cast(Of DataRow)())("AD").ToString())
        ' Moved to 18:00, when the other guest holds the table: the table is dropped and the reservation stays at 12:00.
        kaydet(New rezervasyonFrm(CLng(konuk().Rows(0)("REZERVASYONNO"))), Nothing, 18)
        Assert.Equal(12, CInt(Assert.Single(konuk().Rows.Cast(Of DataRow)())("SAAT")))
        ' The table keeps two bookings: the other guest's at 18:00 and this guest's at 12:00.
        Assert.Equal(2, Oku("SELECT ID FROM POS_REZERVASYON WHERE POS_MASA = " & masa).Rows.Count)
    End Sub

    ''' <summary>A platform order's call: the customer's name corrected in the customer form stays, the order's name is
    ''' not written back over it.</summary>
    <Fact>
    Public Sub PlatformOrderCall_TheNameCorrectedInTheCustomerForm_IsKept()
        OturumAc()
        Dim no = Numara()
        Dim cari = Musteri("PLATFORM AD " & no, "Deniz Sok. 9|0544 333 " & no)
        ' The customer card is "M" and a number, linked to the customer below.
        Dim kart = "M" & (YeniId() Mod 100000000).ToString()
        Sql("INSERT INTO CARI_PERAKENDE (ID, CARI, KARTNO) VALUES (@p0, @p1, @p2)", YeniId(), cari, kart)
        Dim grup = YeniId()
        ' A customer group and a district are made so the customer form has values to choose.
        Sql("INSERT INTO CARI_GRUP (ID, AD, AKTIF, POS_EKRANIDA_GOZUKUR, USTID, RISK) VALUES (@p0, @p1, 1, 1, 0, 0)", grup, "PLATFORM GRUP " & no)
        Sql("INSERT INTO ILILCE (USTID, AD) VALUES (0, @p0)", "PLATFORM ILCE " & no)
        Dim ilce = CLng(Sql("SELECT MAX(ID) FROM ILILCE WHERE AD = @p0", "PLATFORM ILCE " & no))
        ' The platform order carries the customer's current name and card number.
        Dim siparis As New EntSiparis With {.Id = "P" & no, .Toplam = 50D, .Products = New List(Of EntUrun) From {New EntUrun With {.Ad = "PIDE", .Miktar = 1D, .Fiyat = 50D}},
                                            .Custemer = New CustemerInfo With {.CustomerName = "PLATFORM AD " & no, .CardNumber = kart, .Adres = "Deniz Sok. 9"}}
        Dim ent As New ManageMigrosYemek With {.EntInfo = New Entegrasyon.EntFirmaInfo With {.Firma = Entegrasyon.EntFirma.MigrosYemek}}
        For Each f In AcikFormlar(Of ComingCall)()
            f.Dispose()
        Next
        Try
            ' The call is opened for the order's phone number with the order, its manager and a
            ' new timer attached.
            CallerManeger.GetInstance.Open("0544333" & no, False, Nothing, Nothing, 1, New CallerEntInfo(siparis, ent, New Timer()))
            Dim arama = Assert.Single(AcikFormlar(Of ComingCall)())
            Application.DoEvents()
            ' DUZELET opens the customer form; the answer corrects the name, sets the group and
            ' district, and saves with OK.
            Yanitlayarak(Sub() Tikla(arama.DUZELET, True),
                         Function(k)
                             If TypeOf k IsNot Carifrm Then Return False
                             Dim c = DirectCast(k, Carifrm)
                             c.cariAd.Text = "PLATFORM AD " & no & " B"
                             c.cariGrupTxt.EditValue = grup
                             c.ilIlce0.EditValue = ilce
                             c.OK.PerformClick()
                             Return True
                         End Function, arama)
        Finally
            For Each f In AcikFormlar(Of ComingCall)()
                f.Dispose()
            Next
        End Try
        ' The saved name is the corrected one, not the order's name.
        Assert.Equal("PLATFORM AD " & no & " B", Sql("SELECT AD FROM CARI WHERE ID = @p0", cari).ToString())
    End Sub
End Class
