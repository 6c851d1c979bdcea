Imports CashRegister
Imports Devexpress.Cip
Imports System.ComponentModel
Imports Extensions
Imports SybenoMobil
Imports System.Text

Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

#Region "Methodlar"
    ''' <summary>
    ''' Returns False only when the sender has EFatura and the stored-procedure check reports a hit;
    ''' in that case the exemption-code check below is skipped. Otherwise it runs
    ''' EbelgeMuafiyetKoduKotrol, which can end the process, and then returns True. A sender without
    ''' EFatura also gets True.
    ''' </summary>
    Private Function EbelgeZorunluluklar() As Boolean

        If FactoryFatura.GetInstance.Gonderici.EFatura Then
            If Sabitler.DblLocal.Has("EXEC POS_TANIMSIZ_EFATURA_BIRIMI_VARMI", True, 120, "LOCAL") Then
                Using frm As New BilgilendirFrm
                    frm.EkAcikalama = "BIRIMLERIN_EFATURADAKI_KARSILIKLARINI_KOTROL_EDINIZ"
                    ' The body text is emptied, so the translation key set in EkAcikalama carries
                    ' the whole message.
                    frm.metinLabel.Text = ""
                    frm.ShowDialog()
                End Using
                ' Returning here means the caller gets False without EbelgeMuafiyetKoduKotrol
                ' having run.
                Return False
            End If
        End If
        EbelgeMuafiyetKoduKotrol()
        Return True
    End Function

    ''' <summary>
    ''' Acts only for EFis senders. If any stocks lack an exemption code, it lists them in a dialog
    ''' and then stops the application with End, so control never returns to the caller.
    ''' </summary>
    Private Sub EbelgeMuafiyetKoduKotrol()

        If FactoryFatura.GetInstance.Gonderici.EFis Then

            ' A Nothing or empty list means every stock has a code, and the method does nothing.
            Dim stoklar As List(Of String) = DataDapper.GetList(Of String)("EXEC VERI_MUAFIYET_KODU_GRILMEMIS_STOKLAR")
            If Not IsNothing(stoklar) AndAlso stoklar.Count > 0 Then

                Dim sb As New System.Text.StringBuilder
                For Each stokAdi As String In stoklar
                    ' Names are separated with the label's line-break tag. For stocks A and B the
                    ' text becomes "A</br>B</br></br><size=30> Program'dan çıkılacak.</size>".
                    sb.Append(stokAdi & "</br>")
                Next
                sb.Append("</br><size=30> Program'dan çıkılacak.</size>")
                ' The Using block disposes the dialog first; then the VB End statement stops the
                ' process at once, without running FormClosing or other close handlers.
                Using frm As New BilgilendirFrm
                    frm.baslikLabel.Text = Sabitler.Dil.Cevir("MUAFIYET_KODU_GRILMEMIS_STOKLAR_VAR", False)
                    frm.metinLabel.Text = sb.ToString
                    frm.EkAcikalama = "LUTFEN_ARKA_OFISE_BILDIRINIZ"
                    frm.ShowDialog()
                End Using
                End
            End If

        End If
    End Sub


    ''' <summary>
    ''' Shows a dialog with the translated heading, the given description and a small text holding
    ''' DataVersiyonu, DataVersiyonuServer and a fixed literal after "e:".
    ''' </summary>
    Private Sub VersiyonBilgilendir(baslik As String, aciklama As String)
        Using frm As New BilgilendirFrm
            frm.baslikLabel.Text = Sabitler.Dil.Cevir(baslik, False)
            frm.EkAcikalama = aciklama
            frm.metinLabel.Text = "<size=13>d:".ToString & Sabitler.DataVersiyonu & " ds:".ToString & Sabitler.DataVersiyonuServer & " e:".ToString & 1010.7 & "</size></br>"
            frm.ShowDialog()
        End Using
    End Sub


    ''' <summary>
    ''' When PcControl.Check fails, the waiting message is closed before any dialog is shown. The
    ''' message in erm is shown only if Check left text there, and then the message loop is exited
    ''' and the process is ended.
    ''' </summary>
    Private Sub CheckAppId()
        Dim erm As String = String.Empty

        If Not New PcControl().Check(erm) Then
            WaitingMessage.BekleyiciMessageClose()
            ' A failed check with an empty erm exits without showing anything.
            If erm.ExNotEmpty Then
                Sabitler.SorSoru(erm, Sabitler.Dil.Cevir("DIKKAT", False), "", False, False, False, "Ok", "HAYIR", 0, False)
            End If
            Application.ExitThread()
            End
        End If
    End Sub


    ''' <summary>
    ''' Each tile's caption comes from the translation whose key matches the tile's own name.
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
    ''' Reads three app settings; a missing or blank value makes it return silently. It then
    ''' registers with Setup and subscribes to incoming numbers only if status reads OK. On failure
    ''' it runs didreg.bat if present and shows the status. Every exception is swallowed, so a
    ''' failure here never blocks the menu.
    ''' </summary>
    Private Sub DidTelekom()
        Try
            Dim didDomain As String = System.Configuration.ConfigurationManager.AppSettings("didDomain")
            If IsNothing(didDomain) OrElse didDomain.ExEmpty Then Return

            Dim didUser As String = System.Configuration.ConfigurationManager.AppSettings("didUser")
            If IsNothing(didUser) OrElse didUser.ExEmpty Then Return

            Dim didpassword As String = System.Configuration.ConfigurationManager.AppSettings("didpassword")
            If IsNothing(didpassword) OrElse didpassword.ExEmpty Then Return
            Dim santral As New Setup
            AddHandler santral.OnIsRegister, AddressOf RegisterBilgileriGonderildi
            ' Spaces are stripped from all three values, so "user 1" is sent as "user1".
            santral.Registers(didDomain.Replace(" ", ""), didUser.Replace(" ", ""), didpassword.Replace(" ", ""))

            ' Registers must have set status by the time it returns. Trim lets " OK " count as
            ' success.
            If santral.status.Trim = "OK" Then
                ' NumaraGeldi is wired only on this branch, so incoming calls are handled only
                ' after a successful registration.
                AddHandler santral.OnNumaraGeldi, AddressOf NumaraGeldi
            Else

                ' The batch file is looked up beside the executable. Disposing the Process object
                ' after Start neither waits for it nor stops it.
                Dim filePath As String = Application.StartupPath + "\didreg.bat"
                If IO.File.Exists(filePath) Then
                    Using Uygulama As New Process()
                        Uygulama.StartInfo.FileName = filePath
                        Uygulama.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                        Uygulama.StartInfo.CreateNoWindow = True
                        Uygulama.Start()
                    End Using
                End If

                Using frm As New BilgilendirFrm
                    RemoveHandler santral.OnNumaraGeldi, AddressOf NumaraGeldi
                    frm.EkAcikalama = "<size=24>Ip santral bilgilerinde <color=yellow>HATA</color></size>"
                    frm.metinLabel.Text = santral.status
                    frm.KopyaText.Text = santral.status
                    frm.ShowDialog()
                End Using
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs only with the PaketServis permission. It opens the caller window for the number and,
    ''' when both the forwarding permission and the listener exist, also passes the number to
    ''' _eCallerIdDinleyici.
    ''' </summary>
    Private Sub NumaraGeldi(sendder As Object, numara As Sonuc)
        If Sabitler.Yetki.PaketServis Then
            CallerManeger.GetInstance.Open(numara.Number, False, New Point(), New Size(), 1, Nothing)
            If Sabitler.Yetki.GelenTelefonlariAgaYolla AndAlso Not IsNothing(_eCallerIdDinleyici) Then
                _eCallerIdDinleyici.Send(numara.Number)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A RegisterStatus without the substring "200" counts as a failed registration; "200 OK", for
    ''' example, passes. On failure it stops handling incoming numbers from that Setup and shows the
    ''' status, but only for users with PaketServis.
    ''' </summary>
    Private Sub RegisterBilgileriGonderildi(sender As Object, sonuc As Register)
        If Sabitler.Yetki.PaketServis AndAlso Not sonuc.RegisterStatus.Contains("200") Then
            Using frm As New BilgilendirFrm
                RemoveHandler TryCast(sender, Setup).OnNumaraGeldi, AddressOf NumaraGeldi
                frm.EkAcikalama = "<size=24>Ip santral bilgilerinde <color=yellow>HATA</color></size>"
                frm.metinLabel.Text = sonuc.RegisterStatus
                frm.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Maps permission flags onto tile Enabled and Visible. The order matters: later blocks
    ''' override earlier ones. For example, TahsilatYapabilirApp hides six tiles after their
    ''' permissions were applied. The restaurant tiles are set only when IsRestorant is true;
    ''' otherwise they keep their current state. Pos_ekrani.YetkiDegisti is set on every call.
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
        ' The flag is inverted: yedekAl is shown unless the user has YedekAlamaz.
        yedekAl.Enabled = Not Sabitler.Yetki.YedekAlamaz
        yedekAl.Visible = Not Sabitler.Yetki.YedekAlamaz
        ' Always hidden here; DepoSefkSayisi shows it again when it gets a positive count.
        DEPO_SEFK.Enabled = False
        DEPO_SEFK.Visible = False

        ' The relative path is resolved against the process's current directory, which can differ
        ' from the startup folder.
        If System.IO.File.Exists("Erp12.exe") Then
            ERP12.Enabled = Sabitler.Yetki.Erp12Ac
            ERP12.Visible = Sabitler.Yetki.Erp12Ac
        Else
            ERP12.Enabled = False
            ERP12.Visible = False
        End If

        ' When the ARAYANLAR tile is hidden, PAKET_SERVIS is widened; otherwise it gets the
        ' default size.
        If Not Sabitler.Yetki.Arayanlar Then
            PAKET_SERVIS.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Else
            PAKET_SERVIS.ItemSize = DevExpress.XtraEditors.TileItemSize.Default
        End If


        If Sabitler.IsRestorant Then

            FK_REZERVASYON.Enabled = Sabitler.Yetki.RezervasyonYapabilir
            FK_REZERVASYON.Visible = Sabitler.Yetki.RezervasyonYapabilir
            FK_REZERVASYON_LISTESI.Enabled = Sabitler.Yetki.RezervasyonYapabilir
            FK_REZERVASYON_LISTESI.Visible = Sabitler.Yetki.RezervasyonYapabilir
            FK_MASALAR.Enabled = Sabitler.Yetki.Masalar
            FK_MASALAR.Visible = Sabitler.Yetki.Masalar
        End If

        If YazarKasaUtil.Marka.HasMaliRapor AndAlso Sabitler.Yetki.MaliRaporlar Then
            MALI_RAPORLAR.Visible = True
            MALI_RAPORLAR.Enabled = True
            MALI_RAPORLAR.Text = Sabitler.Dil.Cevir(MALI_RAPORLAR.Name, False)
        Else
            MALI_RAPORLAR.Visible = False
            MALI_RAPORLAR.Enabled = False
        End If


        ' Only Visible is cleared here, so these tiles keep the Enabled value set from
        ' permissions.
        If Not SabitlerConst.TahsilatYapabilirApp Then
            RAPORLAR.Visible = False
            MALI_RAPORLAR.Visible = False
            TAHSILAT.Visible = False
            ODEME.Visible = False
            MASRAF_GIRISI.Visible = False
            ARAYANLAR.Visible = False
        End If


        ' For these two tiles only Visible follows the permission.
        SES.Visible = Sabitler.Yetki.SesAyarlari
        SES_AYAR.Visible = Sabitler.Yetki.SesAyarlari

        INI_AYARLAR.Visible = Sabitler.Yetki.IniAyarlari
        INI_AYARLAR.Enabled = Sabitler.Yetki.IniAyarlari
        Pos_ekrani.YetkiDegisti = True

    End Sub

    ''' <summary>
    ''' Rebuilds the unhandled-call tiles. First it removes the tiles this method added last time,
    ''' which are tracked in _silinecekAramalar. Then it adds one medium tile per POS_ARAYAN row
    ''' with DURUM = 0. If the query fails, the old tiles stay as they are.
    ''' </summary>
    Public Sub Arayanlari_listele()

        ' ISNULL keeps KART and YS_MessageId from being DBNull, so their ToString gives an empty
        ' string.
        Using sonuc = Sabitler.DblLocal.GetDataTable("SELECT KARTID,TELEFON,ISNULL(KART,'') AS KART,TARIH,ISNULL(YS_MessageId,'') AS YS_MessageId FROM POS_ARAYAN  WHERE DURUM = 0")
            If Not sonuc.IsError Then
                If TileRaporFinans.Items.Count > 0 Then
                    For Each sil As DevExpress.XtraEditors.TileItem In _silinecekAramalar
                        TileRaporFinans.Items.Remove(sil)
                    Next
                End If

                ' The list is cleared after removal, so from here on it holds only the tiles
                ' created in this pass.
                _silinecekAramalar.Clear()
                Dim i As Integer
                For Each dr As DataRow In sonuc.Value.Rows
                    Dim Tarik As DevExpress.XtraEditors.TileItem

                    Tarik = New DevExpress.XtraEditors.TileItem
                    Tarik.ItemSize = DevExpress.XtraEditors.TileItemSize.Medium
                    Dim Sutun1 As DevExpress.XtraEditors.TileItemElement
                    Sutun1 = New DevExpress.XtraEditors.TileItemElement
                    Sutun1.Image = TELEFON_RESMI.Image
                    Sutun1.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
                    Sutun1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomRight

                    Tarik.Elements.Add(Sutun1)
                    ' Names run arayan_btn0, arayan_btn1 and so on, and they are unique only
                    ' within one pass.
                    Tarik.Name = "arayan_btn" & i
                    Tarik.AllowSelectAnimation = False
                    ' The tile carries the phone, card id and message id for ArayaniSec. KARTID is
                    ' read through Clng_ with 0L as its second argument.
                    Dim bilgi As New ArayanBilgisi() With {.Telefon = dr("TELEFON").ToString, .KartId = Sabitler.Clng_(dr("KARTID"), 0L), .MessageId = dr("YS_MessageId").ToString}
                    Tarik.Tag = bilgi
                    ' The hour is not padded but the minute is; a call at 09:05 shows as "9:05".
                    Sutun1.Text = "<size=8><b>".ToString & dr("KART").ToString & "</b></br>".ToString & dr("TELEFON").ToString & "<br><b>".ToString & CDate(dr("TARIH")).Hour & ":".ToString & CDate(dr("TARIH")).Minute.ToString.PadLeft(2, "0"c) & "</b></size>".ToString
                    AddHandler Tarik.ItemClick, AddressOf ArayaniSec

                    TileRaporFinans.Items.Add(Tarik)
                    _silinecekAramalar.Add(Tarik)
                    i += 1
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the caller window for the tile's phone, marks the call handled by setting DURUM = 1,
    ''' then rebuilds the list. The marked row no longer matches DURUM = 0, so its tile is not
    ''' recreated. Exceptions are logged and not rethrown.
    ''' </summary>
    Private Sub ArayaniSec(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs)

        Dim tarihCikar As DevExpress.XtraEditors.TileItem = TryCast(sender, DevExpress.XtraEditors.TileItem)
        Try

            Dim bilgi As ArayanBilgisi = TryCast(tarihCikar.Tag, ArayanBilgisi)

            If Not IsNothing(bilgi.Telefon) Then
                CallerManeger.GetInstance.Open(bilgi.Telefon, False, New Point(), New Size(), 1, Nothing)
            End If


            ' Rows are matched by KARTID only when the tile's card id is non-zero.
            ' Otherwise every row with that phone number is marked.
            If bilgi.KartId <> 0 Then
                Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE KARTID =" & bilgi.KartId, True)
            Else
                ' Single quotes are doubled to keep the literal intact; O'Neil becomes 'O''Neil'.
                Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE TELEFON ='" & Replace(bilgi.Telefon, "'", "''") & "'", True)
            End If

            _silinecekAramalar.Add(sender)
            Arayanlari_listele()

        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any tick ends the process immediately with End, with no close handlers run.
    ''' </summary>
    Private Sub TimmerBaglantiYoksaKapat_Tick(sender As Object, e As EventArgs) Handles TimmerBaglantiYoksaKapat.Tick
        End
    End Sub

    ''' <summary>
    ''' Without the DepoSefk permission, the tile is left as SifreYetkiKotrol set it, which is
    ''' hidden. A positive count shows the number; zero or a negative count hides the tile again.
    ''' </summary>
    Private Sub DepoSefkSayisi(sayi As Integer)
        If Not Sabitler.Yetki.DepoSefk Then
            Return
        End If
        If sayi > 0 Then
            DEPO_SEFK.Text = sayi.ToString
            DEPO_SEFK.Enabled = True
            DEPO_SEFK.Visible = True
        Else
            DEPO_SEFK.Text = ""
            DEPO_SEFK.Enabled = False
            DEPO_SEFK.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The main heartbeat: 30 s with sync enabled, 15 s without. The timer is off while the tick
    ''' runs and is re-enabled in Finally, so ticks never overlap, even when a step throws.
    ''' Exceptions are swallowed. Order: the year check can end the process first, then the clock is
    ''' updated, the sync is scheduled and the send worker is started.
    ''' </summary>
    Private Sub TimmerGonger_Tick(sender As Object, e As EventArgs) Handles TimmerGonger.Tick

        If Sabitler.HasEszamanlama Then
            TimmerGonger.Interval = 30000
        Else
            TimmerGonger.Interval = 15000
        End If

        TimmerGonger.Enabled = False
        ' DoEvents can run other queued handlers here. Disabling the timer first keeps a second
        ' tick from starting inside this one.
        Application.DoEvents()

        Try

            If Not KAPAT.Visible Then
                KAPAT.Visible = True
            End If
            YilDegistiyseProgramiKapat()
            SetDateTimeValue()
            _serverAlWork()
            ' RunWorkerAsync throws if the worker is still running, so it is started only when
            ' idle.
            If Not WorkerGonder.IsBusy Then
                WorkerGonder.RunWorkerAsync(New WorkerParameters)
            End If

            MakeSomeGarbage()
            KlavyeYerlestir.TarihSaatAyarlariniKapat()

        Catch ex As Exception

        Finally
            TimmerGonger.Enabled = True
        End Try

    End Sub


    ''' <summary>
    ''' Decides whether to start the server pull. It does nothing when sync is off or a pull is
    ''' running, and runs on every tick when EszamanlamaPeriyotu is Nothing. Each non-empty list
    ''' must contain the current value, and an empty list matches anything. Example: Days empty,
    ''' Hours {9, 18}, Munites {0} runs at 09:00 and 18:00 every day. Two ticks can fall in the same
    ''' minute, and the IsBusy guard blocks the second only while the first is still running.
    ''' </summary>
    Private Sub _serverAlWork()
        If Not Sabitler.HasEszamanlama OrElse WorkerServerdanAl.IsBusy Then
            Return
        End If
        If IsNothing(EszamanlamaPeriyotu) Then

            WorkerServerdanAl.RunWorkerAsync(New ServerdanAlDurum)
            Return
        End If

        Dim simdi As Date = Date.Now


        If Not EszamanlamaPeriyotu.Days.ExEmptyList Then
            ' Days is compared with the day of the month (1–31), not the weekday.
            If Not EszamanlamaPeriyotu.Days.Contains(simdi.Day) Then
                Return
            End If
        End If
        If Not EszamanlamaPeriyotu.Hours.ExEmptyList Then
            If Not EszamanlamaPeriyotu.Hours.Contains(simdi.Hour) Then
                Return
            End If

        End If
        If Not EszamanlamaPeriyotu.Munites.ExEmptyList Then
            If Not EszamanlamaPeriyotu.Munites.Contains(simdi.Minute) Then
                Return
            End If
        End If

        WorkerServerdanAl.RunWorkerAsync(New ServerdanAlDurum)
    End Sub

    ''' <summary>
    ''' When the year differs from oldYear and the sender has EFis, it shows a message and ends the
    ''' process. An oldYear of zero never triggers it. Gonderici is checked for Nothing before EFis
    ''' is read.
    ''' </summary>
    Private Sub YilDegistiyseProgramiKapat()

        Dim NewYear As Integer = Date.Now.Year
        If Not oldYear.ExIsZero AndAlso oldYear <> NewYear AndAlso Not IsNothing(FactoryFatura.GetInstance.Gonderici) AndAlso FactoryFatura.GetInstance.Gonderici.EFis Then
            Using frm As New BilgilendirFrm
                frm.baslikLabel.Text = "M U T L U   Y I L L A R"
                frm.metinLabel.Text = "<size=18>Program kapatılacak yeniden açınız !</size><br><br><size=24>Ana makinanın açık olduğundan emin olunuz ! </size>"
                frm.ShowDialog()
            End Using
            End
        End If

    End Sub


    ''' <summary>
    ''' Uses the current culture's short date and time formats.
    ''' </summary>
    Private Sub SetDateTimeValue()
        ZAMAN.Text = "<size=9>" & Date.Now.ToShortDateString & "</size><br><size=16>" & Date.Now.ToShortTimeString & "</size>"

    End Sub

    ''' <summary>
    ''' Throttled by the shared _sonGc stopwatch: it returns early until GcAraligi has passed. After
    ''' a full collection it waits for finalizers, which blocks the calling UI thread, and then
    ''' restarts the stopwatch.
    ''' </summary>
    Public Shared Sub MakeSomeGarbage()
        If _sonGc.Elapsed < GcAraligi Then
            Exit Sub
        End If
        GC.Collect()
        GC.WaitForPendingFinalizers()
        _sonGc.Restart()
    End Sub

    ''' <summary>
    ''' Runs on a background thread and touches no controls. Durum and FiyatiDegisenler are filled
    ''' only when sync is on and a network is present. Otherwise the argument object goes back
    ''' unchanged, and the result is always set.
    ''' </summary>
    Private Sub WorkerServerdanAl_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles WorkerServerdanAl.DoWork

        Dim durum As ServerdanAlDurum = CType(e.Argument, ServerdanAlDurum)
        ' IsAvailable reports any network connection, not reachability of the server;
        ' HasConnectServer checks that.
        If Sabitler.HasEszamanlama AndAlso My.Computer.Network.IsAvailable Then
            Using netChk As New ServerDataLayer
                If netChk.HasConnectServer Then
                    durum.Durum = netChk.ServerdanAlWorker
                    durum.FiyatiDegisenler = netChk.FiyatiDegisenler
                Else
                    durum.Durum = Sabitler.SabitText.MerkezBaglantisiYok

                End If
            End Using
        End If
        e.Result = durum


    End Sub

    ''' <summary>
    ''' Runs on the UI thread, where the status label can be updated. The result object is disposed
    ''' at the end and not reused.
    ''' </summary>
    Private Sub WorkerServerdanAl_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles WorkerServerdanAl.RunWorkerCompleted

        If IsNothing(e.Result) Then
            Return
        End If
        Dim gelen As ServerdanAlDurum = CType(e.Result, ServerdanAlDurum)

        BILGI_ALIM_DURUMU.Text = gelen.Durum
        ' Labels are queued only when prices changed and a label document id above zero is
        ' configured. Ids {12, 40} are passed as "12,40".
        If Not IsNothing(gelen.FiyatiDegisenler) AndAlso gelen.FiyatiDegisenler.Count > 0 AndAlso Sabitler.EszamalamaEtiketId > 0 Then
            EtiketTablosunaYaz(String.Join(",", gelen.FiyatiDegisenler))
        End If
        gelen.Dispose()

    End Sub

    ''' <summary>
    ''' Fetches the rows to print for the given ids and copies them into a table shaped like ETIKET
    ''' minus IND. Each row gets one copy, this location's PC_ID and the sync label document, and
    ''' the result is written to ETIKET. ImportRow matches columns by name, so result columns not in
    ''' ETIKET are dropped.
    ''' </summary>
    Private Sub EtiketTablosunaYaz(idler As String)
        Using dbl As New LocalDataLayer
            Using dt = dbl.GetDataTable("EXEC POS_YAZILACAK_ETIKETLER @ID='" & Replace(idler, "'", "''") & "'")
                If dt.NotNothing Then
                    Dim etiket As DataTable = dbl.DataTableOrnegiOlustur("ETIKET")
                    ' IND is removed before Clone, so the cloned table has no IND column either.
                    etiket.Columns.Remove(etiket.Columns("IND"))
                    Dim impRows As DataTable = etiket.Clone
                    For Each dr As DataRow In dt.Value.Rows
                        ' These values are set on the procedure's own rows, so its result must
                        ' contain these columns or the assignment throws.
                        dr("ETIKET_ADET") = 1
                        dr("PC_ID") = Sabitler.Lokasyon
                        dr("RAPOR_BELGE") = Sabitler.EszamalamaEtiketId
                        impRows.ImportRow(dr)
                    Next
                    If impRows.Columns.Contains("IND") Then
                        impRows.Columns.Remove(impRows.Columns("IND"))
                    End If
                    dbl.DataTableToData(impRows, "ETIKET")
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "FIYATI_DEGISEN_URUNLER_ETIKET_TABLOSUNA_YAZILDI", "", True, 600000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Repeats every 60 s until dbl.Giris succeeds, then stops itself. While Giris fails it shows
    ''' the restricted message. When the database is unreachable it shows a connection error and
    ''' keeps retrying.
    ''' </summary>
    Private Sub TimmerKullaniciSayisiKotrol_Tick(sender As Object, e As EventArgs) Handles TimmerKullaniciSayisiKotrol.Tick
        TimmerKullaniciSayisiKotrol.Interval = 60000
        Using dbl As New LocalDataLayer
            If dbl.HasConnetDatabase Then
                If Not dbl.Giris Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MKS", "", True, 60000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Else
                    TimmerKullaniciSayisiKotrol.Enabled = False
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "connectionyok", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End Using
    End Sub

    Private Sub AnaFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Closing is cancelled when Alt alone is held, so Alt+F4 does not close the main menu.
            If Control.ModifierKeys = Keys.Alt OrElse Control.ModifierKeys = Keys.F4 Then
                e.Cancel = True
                Exit Sub
            End If

            ' Only when data was available, this PC's POS_ACIK row is deleted and the data layer's
            ' Cikis is called.
            If _dataVar Then
                Using dbl As New LocalDataLayer
                    dbl.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID=" & Sabitler.PcId, True)
                    dbl.Cikis()
                End Using
            End If
            ' All timers are stopped so none fires, including the one that calls End, while
            ' shutdown continues.
            TimmerGonger.Enabled = False
            TimmerBaglantiYoksaKapat.Enabled = False
            TimmerMerkeziPaket.Enabled = False
            TimmerYazKotrol.Enabled = False
            TimmerKullaniciSayisiKotrol.Enabled = False
            TimmerTSantral.Enabled = False
            ' Helper programs are closed by name.
            KlavyeYerlestir.ProgramKapat("12CallerId")
            KlavyeYerlestir.ProgramKapat("QrMenuGarsonCagir")
            ' Register-specific release: generic registers unlock keys, Vera unlocks only outside
            ' restaurant mode, and Quadanex ends its session.
            If YazarKasaUtil.Marka.IsGeneric Then
                GenericCashRegister.GetInstance.KeyUnlock()
            ElseIf Not Sabitler.IsRestorant AndAlso YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Vera Then
                VeraMain.GetInstance.TusKilidiniKapat()
            ElseIf YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Hugin Then
            End If
            If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Quadanex Then
                CashRegister.Quadanex.Utils.EndXX()
            End If
            ' Code after Application.Exit still runs. If PcKapanacakmi is set, Windows shutdown is
            ' started with a zero-second delay. Any exception during closing is swallowed.
            Application.Exit()
            If Sabitler.PcKapanacakmi Then
                Process.Start("shutdown", "-s -t 00")
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub PAKET_SERVIS_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles PAKET_SERVIS.ItemClick
        ' Uses the default form instance, which is shown again later and not disposed here.
        PaketServisFrm.ShowDialog()
    End Sub

    Private Sub REZERVASYON_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles FK_REZERVASYON.ItemClick

        Using frm As New rezervasyonFrm
            frm.ShowDialog()
        End Using

    End Sub

    Private Sub RAPORLAR_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles RAPORLAR.ItemClick

        Using frm As New Rapor
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' TAHSILAT, ODEME and MASRAF_GIRISI share FinasFrm and differ only by FinansTipi (0, 1, 2),
    ''' title text and a title color taken from the tile's back color.
    ''' </summary>
    Private Sub TAHSILAT_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles TAHSILAT.ItemClick

        Using frm As New FinasFrm
            frm.ISLEM_TIPI.ForeColor = TAHSILAT.AppearanceItem.Normal.BackColor
            frm.FinansTipi = 0
            frm.ISLEM_TIPI.Text = TAHSILAT.Text
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub ODEME_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles ODEME.ItemClick

        Using frm As New FinasFrm
            frm.ISLEM_TIPI.ForeColor = ODEME.AppearanceItem.Normal.BackColor
            frm.FinansTipi = 1
            frm.ISLEM_TIPI.Text = ODEME.Text
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub MASRAF_GIRISI_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles MASRAF_GIRISI.ItemClick

        Using frm As New FinasFrm
            frm.ISLEM_TIPI.ForeColor = MASRAF_GIRISI.AppearanceItem.Normal.BackColor
            frm.FinansTipi = 2
            frm.ISLEM_TIPI.Text = MASRAF_GIRISI.Text
            frm.ShowDialog()
        End Using
    End Sub
    ''' <summary>
    ''' Asks for confirmation. A non-OK answer clears PcKapanacakmi and returns. Vera leaves the
    ''' flag as it was and unlocks keys in restaurant mode. Other registers shut the PC down unless
    ''' the user has MasaUstu. Close then runs AnaFrm_FormClosing, which acts on the flag.
    ''' </summary>
    Private Sub CIKIS_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles KAPAT.ItemClick
        Using frm As New SorMesajciFrm()
            frm.Name = "Kapat"
            frm.MesajMetni = "PROGRAM_KAPATILACAK"
            frm.ShowDialog()
            ' DialogResult is read inside the Using block, before the dialog is disposed.
            If frm.DialogResult <> DialogResult.OK Then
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
        Close()

    End Sub

    ''' <summary>
    ''' Checking first keeps the default-instance reference from creating a new form just to close
    ''' it.
    ''' </summary>
    Private Sub IkinciEkraniKapat()
        If Sabitler.IsOpenedForm("IkinciEkranFrm") Then
            IkinciEkranFrm.Close()
        End If
    End Sub


    Private Sub SATIS_ItemClickAsync(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles SATIS.ItemClick
        SatisEkraniniShow()
    End Sub

    ''' <summary>
    ''' The tile is disabled during loading to block repeated clicks, and DoEvents repaints before
    ''' the sale is reset and shown modally. Afterwards, in restaurant mode with
    ''' MasaCikisindeSifreEkraniniAc, a password prompt follows. Anything but OK closes the main
    ''' menu through FormClosing.
    ''' </summary>
    Public Sub SatisEkraniniShow()
        SATIS.Enabled = False
        Application.DoEvents()
        Pos_ekrani.Yeni(Nothing, 0L, 0L, -1, "", "", False)
        Pos_ekrani.ShowDialog()
        SATIS.Enabled = True
        If Sabitler.IsRestorant AndAlso Sabitler.Yetki.MasaCikisindeSifreEkraniniAc Then
            Using form As New SifreGirisFrm(True)
                form.ShowDialog()
                If form.DialogResult <> DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If
    End Sub


    Private Sub FK_MASALAR_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles FK_MASALAR.ItemClick
        MasalarEkraniniShow()
    End Sub

    ''' <summary>
    ''' Sets the entry source before showing the tables form and clears MasaSecilen afterwards.
    ''' Unlike the sales path, the password prompt here depends only on the permission, not on
    ''' IsRestorant.
    ''' </summary>
    Public Sub MasalarEkraniniShow()
        FK_MASALAR.Enabled = False
        Application.DoEvents()
        MasalarFrm.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI
        MasalarFrm.ShowDialog()
        MasalarFrm.MasaSecilen = Nothing
        FK_MASALAR.Enabled = True
        If Sabitler.Yetki.MasaCikisindeSifreEkraniniAc Then
            Using form As New SifreGirisFrm(True)
                form.ShowDialog()
                If form.DialogResult <> DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If
    End Sub

    Private Sub FK_REZERVASYON_LISTESI_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles FK_REZERVASYON_LISTESI.ItemClick
        Using frm As New RezervasyonListeFrm
            frm.ShowDialog()
        End Using
    End Sub
#End Region

End Class
