' Runs the main menu form of the point-of-sale program: startup checks for e-document
' prerequisites, language and permission settings for the menu tiles, IP telephony registration, a
' list of recent callers, periodic background work, and shutdown. Rows of unhandled callers from
' POS_ARAYAN become tiles whose Tag holds an ArayanBilgisi. Clicking one opens the caller screen,
' marks the row handled and rebuilds the tiles. The TimmerGonger tick drives two
' BackgroundWorkers, and the server fetch returns a ServerdanAlDurum whose price-changed ids are
' written to the label table. Several paths stop the process with End, and a normal close clears
' this PC's POS_ACIK row, stops the timers and may shut the PC down.
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports Devexpress.Cip
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Extensions
Imports GMP3_SmartClassDLLWrapper
Imports IntegrationCore
Imports Ortak
Imports Utility

Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

#Region "Ebelge"

    ''' <summary>
    ''' Returns False only for an e-invoice sender when the stored procedure reports units without
    ''' an e-invoice equivalent, after a modal notice. Otherwise it runs the exemption check and
    ''' returns True. That check either returns or ends the process, so callers should treat False
    ''' as "do not continue".
    ''' </summary>
    Private Function EbelgeZorunluluklar() As Boolean

        If FactoryFatura.GetInstance.Gonderici.EFatura Then
            If Sabitler.DblLocal.Has("EXEC POS_TANIMSIZ_EFATURA_BIRIMI_VARMI", True, 120, "LOCAL") Then
                Using bilgiForm = New BilgilendirFrm
                    bilgiForm.EkAcikalama = "BIRIMLERIN_EFATURADAKI_KARSILIKLARINI_KOTROL_EDINIZ"
                    ' The text label is emptied so only the translated explanation key is shown.
                    bilgiForm.metinLabel.Text = ""
                    bilgiForm.ShowDialog()
                End Using
                ' Returning here skips the exemption check, so that check runs only after the unit
                ' check passes.
                Return False
            End If
        End If

        EbelgeMuafiyetKoduKotrol()
        Return True

    End Function

    ''' <summary>
    ''' Applies only to e-receipt senders. It lists stock items the stored procedure reports as
    ''' missing an exemption code, shows them, and then ends the process. It comes back to the
    ''' caller only when the list is Nothing or empty.
    ''' </summary>
    Private Sub EbelgeMuafiyetKoduKotrol()
        If Not FactoryFatura.GetInstance.Gonderici.EFis Then Return

        Dim liste = DataDapper.GetList(Of String)("EXEC VERI_MUAFIYET_KODU_GRILMEMIS_STOKLAR")

        If IsNothing(liste) OrElse liste.Count < 1 Then Return
        Dim sb As New Text.StringBuilder

        For Each item As String In liste
            ' Each item is followed by a break tag so the label shows one per line, e.g. items "A"
            ' and "B" give "A</br>B</br>".
            sb.Append(item & "</br>")
        Next

        ' The closing line tells the user the program will exit, matching the End that follows the
        ' dialog.
        sb.Append("</br><size=30> Program'dan çıkılacak.</size>")

        Using bilgiForm = New BilgilendirFrm
            bilgiForm.baslikLabel.Text = Sabitler.Dil.Cevir("MUAFIYET_KODU_GRILMEMIS_STOKLAR_VAR", False)
            bilgiForm.metinLabel.Text = sb.ToString
            bilgiForm.EkAcikalama = "LUTFEN_ARKA_OFISE_BILDIRINIZ"
            ' The dialog is modal. After it closes, End stops execution at once, so the
            ' FormClosing cleanup of this form does not run on this path.
            bilgiForm.ShowDialog()
        End Using
        End

    End Sub

#End Region

    ''' <summary>
    ''' Shows a notice with the translated title and the caller's explanation, plus a small-text
    ''' line with the local data version, the server data version and a fixed "e:" value.
    ''' </summary>
    Private Sub VersiyonBilgilendir(baslik As String, aciklama As String)
        Using bilgiForm = New BilgilendirFrm
            bilgiForm.baslikLabel.Text = Sabitler.Dil.Cevir(baslik, False)
            bilgiForm.EkAcikalama = aciklama
            bilgiForm.metinLabel.Text = "<size=13>" & "d:" & Sabitler.DataVersiyonu & " " & "ds:" & Sabitler.DataVersiyonuServer &
                " " & "e:" & 70.8 & "</size></br>"
            bilgiForm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' PcControl.Check reports failure through its return value and may fill msg. On failure the
    ''' waiting message is closed first so it cannot cover the question dialog. A non-empty msg is
    ''' then shown, and the thread loop and the process both end.
    ''' </summary>
    Private Sub CheckAppId()
        Dim msg As String = String.Empty
        If Not New PcControl().Check(msg) Then
            WaitingMessage.BekleyiciMessageClose()
            If msg.ExNotEmpty Then
                Sabitler.SorSoru(msg, Sabitler.Dil.Cevir("DIKKAT", False), "", False, False, False, "Ok", "HAYIR", 0)
            End If
            Application.ExitThread()
            End
        End If
    End Sub

    ''' <summary>
    ''' Each tile's text is translated with a key equal to the tile's own name.
    ''' </summary>
    Private Sub ButonDil()
        SATIS.Text = Sabitler.Dil.Cevir("SATIS", False)
        RAPORLAR.Text = Sabitler.Dil.Cevir("RAPORLAR", False)
        TAHSILAT.Text = Sabitler.Dil.Cevir("TAHSILAT", False)
        ODEME.Text = Sabitler.Dil.Cevir("ODEME", False)
        MASRAF_GIRISI.Text = Sabitler.Dil.Cevir("MASRAF_GIRISI", False)
        ARAYANLAR.Text = Sabitler.Dil.Cevir("ARAYANLAR", False)
    End Sub

    ''' <summary>
    ''' Each of the three appSettings entries is required; if any is missing or empty, registration
    ''' is skipped silently. Spaces are removed from all three before registering. With status "OK",
    ''' incoming numbers are routed to NumaraGeldi. Otherwise an optional batch file is started and
    ''' an error dialog shows the status, also as copyable text. Every exception is swallowed so
    ''' telephony problems never stop the form.
    ''' </summary>
    Private Sub DidTelekom()
        Try
            Dim domain = Configuration.ConfigurationManager.AppSettings("didDomain")
            If IsNothing(domain) OrElse domain.ExEmpty Then Exit Sub
            Dim user = Configuration.ConfigurationManager.AppSettings("didUser")
            If IsNothing(user) OrElse user.ExEmpty Then Exit Sub
            Dim password = Configuration.ConfigurationManager.AppSettings("didpassword")
            If IsNothing(password) OrElse password.ExEmpty Then Exit Sub

            Dim baglanti = New Devexpress.Cip.Setup
            ' The register-result handler is attached before Registers is called, so the result
            ' event raised by registration reaches RegisterBilgileriGonderildi.
            AddHandler baglanti.OnIsRegister, AddressOf RegisterBilgileriGonderildi
            baglanti.Registers(domain.Replace(" ", ""), user.Replace(" ", ""), password.Replace(" ", ""))
            If baglanti.status.Trim() = "OK" Then
                AddHandler baglanti.OnNumaraGeldi, AddressOf NumaraGeldi
            Else
                If IO.File.Exists(Application.StartupPath & "\didreg.bat") Then
                    ' The batch file is started hidden and not awaited; its exit code is never
                    ' read.
                    Using p As New Process
                        p.StartInfo.FileName = Application.StartupPath & "\didreg.bat"
                        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                        p.StartInfo.CreateNoWindow = True
                        p.Start()
                    End Using
                End If

                Using bilgiForm = New BilgilendirFrm
                    ' Removing a handler that was never added is a no-op in VB, so this only
                    ' guarantees that no number events arrive after a failed registration.
                    RemoveHandler baglanti.OnNumaraGeldi, AddressOf NumaraGeldi
                    bilgiForm.EkAcikalama = "<size=24>Ip santral bilgilerinde <color=yellow>HATA</color></size>"
                    bilgiForm.metinLabel.Text = baglanti.status
                    bilgiForm.KopyaText.Text = baglanti.status

                    bilgiForm.ShowDialog()
                End Using

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Acts only with package-service permission. It opens the caller screen for the incoming
    ''' number and, when forwarding is permitted and a listener exists, passes the same number to
    ''' _eCallerIdDinleyici.
    ''' </summary>
    Private Sub NumaraGeldi(ByVal sendder As Object, numara As Devexpress.Cip.Sonuc)
        If Sabitler.Yetki.PaketServis Then
            CallerManeger.GetInstance.Open(numara.Number, False, Nothing, Nothing, 1, Nothing)
            If Sabitler.Yetki.GelenTelefonlariAgaYolla AndAlso Not IsNothing(_eCallerIdDinleyici) Then
                _eCallerIdDinleyici.Send(numara.Number)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A status containing "200" is taken as success and ignored. Any other status unsubscribes
    ''' NumaraGeldi from the sending Setup and shows the raw status to the user.
    ''' </summary>
    Private Sub RegisterBilgileriGonderildi(sender As Object, sonuc As Register)
        If Not Sabitler.Yetki.PaketServis Then Exit Sub
        If sonuc.RegisterStatus.Contains("200") Then Exit Sub

        Using bilgiForm = New BilgilendirFrm
            RemoveHandler TryCast(sender, Setup).OnNumaraGeldi, AddressOf NumaraGeldi
            bilgiForm.EkAcikalama = "<size=24>Ip santral bilgilerinde <color=yellow>HATA</color></size>"
            bilgiForm.metinLabel.Text = sonuc.RegisterStatus
            bilgiForm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Maps permission flags onto each tile's Enabled and Visible values. Later blocks override
    ''' earlier ones, e.g. when TahsilatYapabilirApp is False, RAPORLAR is hidden even with report
    ''' permission, and MALI_RAPORLAR is hidden even after being shown just above.
    ''' </summary>
    Private Sub SifreYetkiKotrol()
        TAHSILAT.Enabled = Sabitler.Yetki.CariTahsilatYapabilir
        TAHSILAT.Visible = Sabitler.Yetki.CariTahsilatYapabilir
        MASRAF_GIRISI.Enabled = Sabitler.Yetki.MasrafYapabilir
        MASRAF_GIRISI.Visible = Sabitler.Yetki.MasrafYapabilir
        ODEME.Enabled = Sabitler.Yetki.CariOdemeYapabilir
        ODEME.Visible = Sabitler.Yetki.CariOdemeYapabilir
        RAPORLAR.Enabled = Sabitler.Yetki.Rapor
        RAPORLAR.Visible = Sabitler.Yetki.Rapor
        ARAYANLAR.Enabled = Sabitler.Yetki.Arayanlar
        ARAYANLAR.Visible = Sabitler.Yetki.Arayanlar
        SATIS.Enabled = Sabitler.Yetki.Satis
        SATIS.Visible = Sabitler.Yetki.Satis
        PAKET_SERVIS.Enabled = Sabitler.Yetki.PaketServis
        PAKET_SERVIS.Visible = Sabitler.Yetki.PaketServis
        ' The flag is inverted: YedekAlamaz True hides and disables the backup tile.
        yedekAl.Enabled = Not Sabitler.Yetki.YedekAlamaz
        yedekAl.Visible = Not Sabitler.Yetki.YedekAlamaz

        ' The depot shipment tile always starts hidden; DepoSefkSayisi shows it later when a
        ' positive count arrives.
        DEPO_SEFK.Enabled = False
        DEPO_SEFK.Visible = False

        ' The relative path is resolved against the current working directory, not the startup
        ' folder.
        If IO.File.Exists("Erp12.exe") Then
            ERP12.Enabled = Sabitler.Yetki.Erp12Ac
            ERP12.Visible = Sabitler.Yetki.Erp12Ac
        Else
            ERP12.Enabled = False
            ERP12.Visible = False
        End If

        ' When the callers tile is not permitted, the package-service tile is widened to fill its
        ' place.
        If Not Sabitler.Yetki.Arayanlar Then
            PAKET_SERVIS.ItemSize = TileItemSize.Wide
        Else
            PAKET_SERVIS.ItemSize = TileItemSize.Default
        End If

        ' Outside restaurant mode these tiles keep whatever state they already had.
        If Sabitler.IsRestorant Then
            FK_REZERVASYON.Enabled = Sabitler.Yetki.RezervasyonYapabilir
            FK_REZERVASYON.Visible = Sabitler.Yetki.RezervasyonYapabilir
            FK_REZERVASYON_LISTESI.Enabled = Sabitler.Yetki.RezervasyonYapabilir
            FK_REZERVASYON_LISTESI.Visible = Sabitler.Yetki.RezervasyonYapabilir
            FK_MASALAR.Enabled = Sabitler.Yetki.Masalar
            FK_MASALAR.Visible = Sabitler.Yetki.Masalar
        End If

        ' Fiscal reports need both a cash register brand that supports them and the user's
        ' permission.
        If YazarKasaUtil.Marka.HasMaliRapor AndAlso Sabitler.Yetki.MaliRaporlar Then
            MALI_RAPORLAR.Visible = True
            MALI_RAPORLAR.Enabled = True
            MALI_RAPORLAR.Text = Sabitler.Dil.Cevir(MALI_RAPORLAR.Name, False)
        Else
            MALI_RAPORLAR.Visible = False
            MALI_RAPORLAR.Enabled = False
        End If

        ' Only Visible is changed here, so the Enabled values set above are kept.
        If Not SabitlerConst.TahsilatYapabilirApp Then
            RAPORLAR.Visible = False
            MALI_RAPORLAR.Visible = False
            TAHSILAT.Visible = False
            ODEME.Visible = False
            MASRAF_GIRISI.Visible = False
            ARAYANLAR.Visible = False
        End If

        SES.Visible = Sabitler.Yetki.SesAyarlari
        SES_AYAR.Visible = Sabitler.Yetki.SesAyarlari
        INI_AYARLAR.Visible = Sabitler.Yetki.IniAyarlari
        INI_AYARLAR.Enabled = Sabitler.Yetki.IniAyarlari

        ' Tells the Pos_ekrani instance that permissions have changed.
        Pos_ekrani.YetkiDegisti = True

    End Sub

#Region "Arayanlar"

    ''' <summary>
    ''' Reads callers with DURUM = 0 and removes the caller tiles added by the previous build,
    ''' leaving other tiles in TileRaporFinans in place. It then adds one medium tile per row and
    ''' records each new tile for the next rebuild. A query error leaves the current tiles
    ''' unchanged.
    ''' </summary>
    Sub Arayanlari_listele()

        Using dt = Sabitler.DblLocal.GetDataTable("SELECT KARTID,TELEFON,ISNULL(KART,'') AS KART,TARIH,ISNULL(YS_MessageId,'') AS YS_MessageId FROM POS_ARAYAN  WHERE DURUM = 0")
            If dt.IsError Then Exit Sub

            If TileRaporFinans.Items.Count > 0 Then
                For Each item As DevExpress.XtraEditors.TileItem In _silinecekAramalar
                    TileRaporFinans.Items.Remove(item)
                Next
            End If
            ' The list is cleared even when the group was empty, so it only ever holds tiles from
            ' the current build.
            _silinecekAramalar.Clear()

            Dim sira As Integer
            For Each satir As DataRow In dt.Value.Rows

                Dim TitleItem As New TileItem
                Dim TITLEyazi As New TileItemElement

                TitleItem.ItemSize = TileItemSize.Medium  'Medium Büyük
                TITLEyazi.Image = TELEFON_RESMI.Image
                TITLEyazi.ImageAlignment = TileItemContentAlignment.TopLeft
                TITLEyazi.TextAlignment = TileItemContentAlignment.BottomRight

                TitleItem.Elements.Add(TITLEyazi)
                ' The running index gives tiles names arayan_btn0, arayan_btn1 and so on, so the
                ' names are unique within one build.
                TitleItem.Name = "arayan_btn" & sira  'ad olması lazım hepsin farklı isimde olacak bunun kurallı otomatik artan hale
                TitleItem.AllowSelectAnimation = False

                ' Clng_ is given 0 as its fallback for KARTID.
                Dim bilgi As New ArayanBilgisi With {.Telefon = satir("TELEFON").ToString, .KartId = Sabitler.Clng_(satir("KARTID"), 0),
                            .MessageId = satir("YS_MessageId").ToString}

                TitleItem.Tag = bilgi
                ' The time is the hour unpadded and the minute padded to two digits, e.g. a call
                ' at 9:05 shows "9:05", not "09:05".
                TITLEyazi.Text = "<size=8>" &
                                 "<b>" & satir("KART").ToString & "</b></br>" &
                                 satir("TELEFON").ToString & "<br>" &
                                 "<b>" & CDate(satir("TARIH")).Hour & ":" & CDate(satir("TARIH")).Minute.ToString.PadLeft(2, "0"c) & "</b>" &
                                "</size>"

                AddHandler TitleItem.ItemClick, AddressOf ArayaniSec

                TileRaporFinans.Items.Add(TitleItem) 'buton otomatik generate edilip ekleniyor
                _silinecekAramalar.Add(TitleItem)

                sira += 1
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Opens the caller screen for the tile's phone number, marks the matching POS_ARAYAN row
    ''' handled and rebuilds the tiles. Any exception is logged, not rethrown.
    ''' </summary>
    Private Sub ArayaniSec(sender As Object, e As TileItemEventArgs)
        Dim Gelen = TryCast(sender, TileItem)

        Try
            Dim bilgi = TryCast(Gelen.Tag, ArayanBilgisi)

            If Not IsNothing(bilgi.Telefon) Then CallerManeger.GetInstance.Open(bilgi.Telefon, False, Nothing, Nothing, 1, Nothing)

            ' When the Tag's string form is numeric and not "0", the row is matched by card id.
            ' Otherwise it is matched by phone number, with single quotes doubled for the SQL
            ' literal.
            If IsNumeric(Gelen.Tag.ToString) AndAlso Gelen.Tag.ToString <> "0" Then
                Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE KARTID =" & bilgi.KartId, True)
            Else
                Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE TELEFON ='" & Replace(bilgi.Telefon, "'", "''") & "'", True)
            End If

            ' Adding the clicked tile makes sure it is among the tiles removed by the rebuild.
            _silinecekAramalar.Add(sender)
            Arayanlari_listele()

        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString()).WriteError(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Ends the process outright when this timer fires, without raising the closing logic.
    ''' </summary>
    Private Sub TimmerBaglantiYoksaKapat_Tick(sender As Object, e As EventArgs) Handles TimmerBaglantiYoksaKapat.Tick
        End
    End Sub

    ''' <summary>
    ''' Ignored without depot permission. A positive count shows the tile with the count as its
    ''' text; zero or a negative count clears and hides it.
    ''' </summary>
    Private Sub DepoSefkSayisi(sayi As Integer)
        If Not Sabitler.Yetki.DepoSefk Then Exit Sub
        If sayi > 0 Then
            DEPO_SEFK.Text = sayi.ToString()
            DEPO_SEFK.Enabled = True
            DEPO_SEFK.Visible = True
        Else
            DEPO_SEFK.Text = ""
            DEPO_SEFK.Enabled = False
            DEPO_SEFK.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The interval is reset on every tick: 30 s with synchronisation, 15 s without. The timer is
    ''' disabled during the work and re-enabled in Finally, so ticks never overlap even when a step
    ''' throws. Exceptions are otherwise swallowed.
    ''' </summary>
    Private Sub TimmerGonger_Tick(sender As Object, e As EventArgs) Handles TimmerGonger.Tick
        TimmerGonger.Interval = If(Sabitler.HasEszamanlama, 30000, 15000)
        TimmerGonger.Enabled = False
        ' Lets pending UI messages be processed before the work starts.
        Application.DoEvents()
        Try
            If KAPAT.Visible = False Then
                KAPAT.Visible = True
            End If
            ' The year check runs first because it may end the process before any worker is
            ' started.
            YilDegistiyseProgramiKapat()
            SetDateTimeValue()
            ' Each run gets a new ServerdanAlDurum, which DoWork fills and hands back as its
            ' result. A busy worker is simply skipped until a later tick.
            If Sabitler.HasEszamanlama = True AndAlso WorkerServerdanAl.IsBusy = False Then WorkerServerdanAl.RunWorkerAsync(New ServerdanAlDurum)
            If WorkerGonder.IsBusy = False Then WorkerGonder.RunWorkerAsync(New WorkerParameters)
            MakeSomeGarbage()
            TarihSaatAyarlariniKapat()
        Catch ex As Exception
        Finally
            TimmerGonger.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' An oldYear of zero counts as not yet recorded, so no check is made. When the current year
    ''' differs from oldYear, only e-receipt senders get the notice and a process end; other senders
    ''' keep running.
    ''' </summary>
    Private Sub YilDegistiyseProgramiKapat()
        Dim yenıYear = DateTime.Now.Year
        If Not oldYear.ExIsZero AndAlso oldYear <> yenıYear Then
            If Not IsNothing(FactoryFatura.GetInstance.Gonderici) AndAlso FactoryFatura.GetInstance.Gonderici.EFis Then
                Using bilgiForm = New BilgilendirFrm
                    bilgiForm.baslikLabel.Text = "M U T L U   Y I L L A R"
                    bilgiForm.metinLabel.Text = "<size=18>Program kapatılacak yeniden açınız !</size><br><br><size=24>Ana makinanın açık olduğundan emin olunuz ! </size>"
                    bilgiForm.ShowDialog()
                End Using
                End
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the short date in small text above the short time in larger text, both in the current
    ''' culture's format.
    ''' </summary>
    Private Sub SetDateTimeValue()
        ZAMAN.Text = "<size=9>" & DateTime.Now.ToShortDateString & "</size>" & "<br>" & "<size=16>" & DateTime.Now.ToShortTimeString & "</size>"
    End Sub

    ''' <summary>
    ''' Forces a full collection and blocks the calling thread until pending finalizers finish; on
    ''' each TimmerGonger tick this is the UI thread.
    ''' </summary>
    Public Shared Sub MakeSomeGarbage()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and does not touch controls. When synchronisation is off or the
    ''' network is unavailable, the argument is returned unchanged, so Result is always set.
    ''' </summary>
    Private Sub WorkerServerdanAl_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerServerdanAl.DoWork
        Dim durum = DirectCast(e.Argument, ServerdanAlDurum)
        If Sabitler.HasEszamanlama AndAlso My.Computer.Network.IsAvailable Then
            Using db = New ServerDataLayer
                If db.HasConnectServer Then
                    durum.Durum = db.ServerdanAlWorker()
                    durum.FiyatiDegisenler = db.FiyatiDegisenler
                Else
                    durum.Durum = Sabitler.SabitText.MerkezBaglantisiYok
                End If
            End Using
        End If
        e.Result = durum
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. On error it logs and shows the no-connection text. Otherwise the
    ''' label shows the fetched status, and changed-price ids go to the label table only when a
    ''' label report id is set. For example, ids 12 and 40 are joined as "12,40". The status object
    ''' is disposed at the end and must not be used afterwards.
    ''' </summary>
    Private Sub WorkerServerdanAl_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WorkerServerdanAl.RunWorkerCompleted
        If Not IsNothing(e.Error) Then
            Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(e.Error)
            BILGI_ALIM_DURUMU.Text = Sabitler.SabitText.MerkezBaglantisiYok
            Exit Sub
        End If
        If IsNothing(e.Result) Then Exit Sub
        Dim durum = DirectCast(e.Result, ServerdanAlDurum)
        BILGI_ALIM_DURUMU.Text = durum.Durum
        If Not IsNothing(durum.FiyatiDegisenler) AndAlso durum.FiyatiDegisenler.Count > 0 AndAlso Sabitler.EszamalamaEtiketId > 0 Then
            EtiketTablosunaYaz(String.Join(",", durum.FiyatiDegisenler))
        End If
        durum.Dispose()
    End Sub

    ''' <summary>
    ''' Gets label rows for the comma-separated ids from the stored procedure. Each row gets a
    ''' quantity of 1, this location and the synchronisation label report id, and is copied into a
    ''' table with the ETIKET schema minus IND. The table is then written to ETIKET, and a notice is
    ''' shown for 600000 ms, i.e. 10 minutes.
    ''' </summary>
    Private Sub EtiketTablosunaYaz(idler As String)
        Using db = New LocalDataLayer
            Using dt = db.GetDataTable("EXEC POS_YAZILACAK_ETIKETLER @ID='" & Replace(idler, "'", "''") & "'")
                If dt.NotNothing Then
                    Dim gecici = db.DataTableOrnegiOlustur("ETIKET")
                    gecici.Columns.Remove(gecici.Columns("IND"))

                    ' Clone copies only the schema, so atilacak starts empty with the ETIKET
                    ' columns except IND.
                    Dim atilacak = gecici.Clone

                    Dim satir As DataRow
                    For Each satir In dt.Value.Rows
                        ' The source rows are changed in place before ImportRow copies them, and
                        ' ImportRow keeps values only for columns whose names match.
                        satir("ETIKET_ADET") = 1
                        satir("PC_ID") = Sabitler.Lokasyon
                        satir("RAPOR_BELGE") = Sabitler.EszamalamaEtiketId
                        atilacak.ImportRow(satir)
                    Next
                    If atilacak.Columns.Contains("IND") Then
                        atilacak.Columns.Remove(atilacak.Columns("IND"))
                    End If
                    db.DataTableToData(atilacak, "ETIKET")
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "FIYATI_DEGISEN_URUNLER_ETIKET_TABLOSUNA_YAZILDI", "", True, 600000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Checks every 60 s. Once the database is reachable and Giris succeeds, the timer stops for
    ''' good. A failed Giris shows the "MKS" notice for 60 s, and a lost connection shows a 2 s
    ''' error; both retry on the next tick.
    ''' </summary>
    Private Sub TimmerKullaniciSayisiKotrol_Tick(sender As Object, e As EventArgs) Handles TimmerKullaniciSayisiKotrol.Tick
        TimmerKullaniciSayisiKotrol.Interval = 60000
        Using db = New LocalDataLayer
            If db.HasConnetDatabase Then
                If db.Giris Then
                    TimmerKullaniciSayisiKotrol.Enabled = False
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MKS", "", True, 60000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "connectionyok", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Set on the first real close so that a second FormClosing skips the cleanup.
    ''' </summary>
    Private _kapaniyor As Boolean

    ''' <summary>
    ''' Closing is cancelled when ModifierKeys equals Alt alone. Otherwise, on the first pass, this
    ''' PC's open-terminal row is deleted and Cikis is called, but only when _dataVar is set. The
    ''' timers are then stopped, helper programs are closed and the application exits, optionally
    ''' shutting down the PC.
    ''' </summary>
    Private Sub AnaFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Control.ModifierKeys = Keys.Alt OrElse
               Control.ModifierKeys = Keys.F4 Then
                e.Cancel = True
            Else
                ' Application.Exit below raises FormClosing again, and Mono's has no guard against
                ' that: the second raise finds the work done.
                If _kapaniyor Then Exit Sub
                _kapaniyor = True
                If _dataVar Then
                    Using db As New LocalDataLayer
                        db.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID=" & Sabitler.PcId, True)
                        db.Cikis()
                    End Using
                End If

                ' Stopping the timers keeps ticks, including the one that calls End, from running
                ' during shutdown.
                TimmerGonger.Enabled = False
                TimmerBaglantiYoksaKapat.Enabled = False
                TimmerMerkeziPaket.Enabled = False
                TimmerYazKotrol.Enabled = False
                TimmerKullaniciSayisiKotrol.Enabled = False
                TimmerTSantral.Enabled = False

                ProgramKapat("12CallerId")
                ProgramKapat("QrMenuGarsonCagir")

                ' The Quadanex register gets its end call before the application exits.
                Select Case YazarKasaUtil.Marka
                    Case YazarKasaUtil.Markalar.Quadanex
                        CashRegister.Quadanex.Utils.EndXX()
                End Select

                System.Windows.Forms.Application.Exit()
                ' PcKapanacakmi is set by the exit tile; "-s -t 00" asks Windows for an immediate
                ' shutdown.
                If Sabitler.PcKapanacakmi Then
                    Process.Start("shutdown", "-s -t 00")
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub PAKET_SERVIS_ItemClick(sender As Object, e As TileItemEventArgs) Handles PAKET_SERVIS.ItemClick
        ' The default PaketServisFrm instance is shown modally and not disposed, so the same
        ' instance is reused on each click.
        PaketServisFrm.ShowDialog()
    End Sub

    Private Sub REZERVASYON_ItemClick(sender As Object, e As TileItemEventArgs) Handles FK_REZERVASYON.ItemClick
        Using rezFrm = New rezervasyonFrm
            rezFrm.ShowDialog()
        End Using
    End Sub

    Private Sub RAPORLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles RAPORLAR.ItemClick
        Using rpr = New Rapor
            rpr.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' FinasFrm is shared by three tiles and told apart by FinansTipi: 0 here, 1 for payment and 2
    ''' for expense. The header takes the clicked tile's text and uses its background colour as the
    ''' text colour.
    ''' </summary>
    Private Sub TAHSILAT_ItemClick(sender As Object, e As TileItemEventArgs) Handles TAHSILAT.ItemClick
        Using finans = New FinasFrm
            finans.ISLEM_TIPI.ForeColor = TAHSILAT.AppearanceItem.Normal.BackColor
            finans.FinansTipi = 0
            finans.ISLEM_TIPI.Text = TAHSILAT.Text
            finans.ShowDialog()
        End Using
    End Sub

    Private Sub ODEME_ItemClick(sender As Object, e As TileItemEventArgs) Handles ODEME.ItemClick
        Using finans = New FinasFrm
            finans.ISLEM_TIPI.ForeColor = ODEME.AppearanceItem.Normal.BackColor
            finans.FinansTipi = 1
            finans.ISLEM_TIPI.Text = ODEME.Text
            finans.ShowDialog()
        End Using
    End Sub

    Private Sub MASRAF_GIRISI_ItemClick(sender As Object, e As TileItemEventArgs) Handles MASRAF_GIRISI.ItemClick
        Using finans = New FinasFrm
            finans.ISLEM_TIPI.ForeColor = MASRAF_GIRISI.AppearanceItem.Normal.BackColor
            finans.FinansTipi = 2
            finans.ISLEM_TIPI.Text = MASRAF_GIRISI.Text
            finans.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Anything but OK in the confirmation resets PcKapanacakmi to False and aborts. With a Vera
    ''' register, restaurant mode turns off the key lock and PcKapanacakmi is left as it was. With
    ''' other brands, desktop permission keeps the PC on and its absence requests shutdown. Me.Close
    ''' then raises FormClosing, which does the cleanup.
    ''' </summary>
    Private Sub CIKIS_ItemClick(sender As Object, e As TileItemEventArgs) Handles KAPAT.ItemClick
        Using sor = New SorMesajciFrm With {.Name = "Kapat", .MesajMetni = "PROGRAM_KAPATILACAK"}
            sor.ShowDialog()
            If Not sor.DialogResult = DialogResult.OK Then
                Sabitler.PcKapanacakmi = False
                Exit Sub
            End If
        End Using

        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Vera Then
            If Sabitler.IsRestorant Then
                VeraMain.GetInstance.TusKilidiniKapat()
            End If
        Else
            If Sabitler.Yetki.MasaUstu Then
                Sabitler.PcKapanacakmi = False
            Else
                Sabitler.PcKapanacakmi = True
            End If
        End If

        IkinciEkraniKapat()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checking first avoids touching the IkinciEkranFrm default instance when that form is not
    ''' open.
    ''' </summary>
    Private Sub IkinciEkraniKapat()
        If Sabitler.IsOpenedForm("IkinciEkranFrm") Then
            IkinciEkranFrm.Close()
        End If
    End Sub

    Private Sub SATIS_ItemClickAsync(sender As Object, e As TileItemEventArgs) Handles SATIS.ItemClick
        SatisEkraniniShow()
    End Sub

    ''' <summary>
    ''' The tile is disabled while the sales screen is open so repeated clicks cannot open it twice,
    ''' and DoEvents repaints it first. In restaurant mode with the permission, a password prompt
    ''' follows, and anything but OK closes the main form.
    ''' </summary>
    Sub SatisEkraniniShow()
        SATIS.Enabled = False
        Application.DoEvents()
        Pos_ekrani.Yeni(Nothing, 0, 0, -1, "", "")
        Pos_ekrani.ShowDialog()
        SATIS.Enabled = True

        If Sabitler.IsRestorant AndAlso Sabitler.Yetki.MasaCikisindeSifreEkraniniAc Then
            Using sifre = New SifreGirisFrm(True)
                sifre.ShowDialog()
                If Not sifre.DialogResult = DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If

    End Sub

    Private Sub FK_MASALAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles FK_MASALAR.ItemClick
        MasalarEkraniniShow()
    End Sub

    ''' <summary>
    ''' Uses the same pattern for tables. The origin flag is set before showing, and the selected
    ''' table is cleared after. Unlike the sales path, this password prompt does not depend on
    ''' restaurant mode.
    ''' </summary>
    Sub MasalarEkraniniShow()
        FK_MASALAR.Enabled = False
        Application.DoEvents()
        MasalarFrm.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI
        MasalarFrm.ShowDialog()
        MasalarFrm.MasaSecilen = Nothing
        FK_MASALAR.Enabled = True

        If Sabitler.Yetki.MasaCikisindeSifreEkraniniAc Then
            Using sifre = New SifreGirisFrm(True)
                sifre.ShowDialog()
                If Not sifre.DialogResult = DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If

    End Sub

    Private Sub FK_REZERVASYON_LISTESI_ItemClick(sender As Object, e As TileItemEventArgs) Handles FK_REZERVASYON_LISTESI.ItemClick
        Using listeFrm = New RezervasyonListeFrm
            listeFrm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Toggles between full screen and a small strip. With desktop permission, a maximised form
    ''' shrinks to 400×120 at the top, the second panel row collapses and VRS is hidden. For
    ''' example, an old width of 1920 puts Left at 1490, so the right edge sits at 1890. Any other
    ''' state restores full screen with a 450 px row.
    ''' </summary>
    Private Sub RESIM_Click(sender As Object, e As EventArgs) Handles RESIM.Click
        If WindowState = FormWindowState.Maximized Then
            If Sabitler.Yetki.MasaUstu = True Then
                VRS.Visible = False
                Dim eski_genislik As Integer = Width
                WindowState = FormWindowState.Normal
                Width = 400
                Height = 120
                Top = 0
                Left = (eski_genislik - 430)
                DIS_PANEL.RowStyles(1).Height = 0
            End If
        Else
            WindowState = FormWindowState.Maximized
            DIS_PANEL.RowStyles(1).Height = 450
            VRS.Visible = True
        End If
    End Sub

    Private Sub ARAYANLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles ARAYANLAR.ItemClick
        Using arayanListesi = New ArayanlarFrm
            arayanListesi.ShowDialog()
        End Using
    End Sub

End Class
