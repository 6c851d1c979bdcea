' Runs the main screen's background work, its menu tiles and its shutdown. Timers start background
' workers. One worker prints queued kitchen, bill and service slips. Another sends closed
' receipts, cancellations and finance records to the server and reports back whether the
' connection held and whether unsent receipts remain. A third pulls data from the server and
' queues labels for items whose prices changed. Incoming calls appear as wide tiles that are
' rebuilt after each click. Closing the form stops every timer, logs out and can shut down the
' computer.
Imports System.ComponentModel
Imports System.Web.Script.Serialization
Imports DevExpress.XtraEditors

Imports F_DRANOTRO_Core
Imports VelveVia

Partial Public Class AnaFrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Processes the print queue for this location. Nothing runs unless Re or Rt is set. One row
    ''' can trigger a kitchen print, a bill print and a service print, each when its column is above
    ''' zero.
    ''' </summary>
    Private Sub YAZ_DoWork(sender As Object, e As DoWorkEventArgs) Handles YAZ_WORK.DoWork
        If Not (Re Or Rt) Then Exit Sub
        If YAZ_WORK.CancellationPending Then Exit Sub
        Using Tablo = DblLocal.GetDataTable("EXEC POS_YAZ_KONTROL_LISTE @LOKASYON=" & Lokasyon)
            If IsNothing(Tablo) Then Exit Sub
            For Each satir As DataRow In Tablo.Rows

                ' The queue row is deleted before its prints run, so each row is handled at most
                ' once.
                DblLocal.SaveRow("EXEC POS_YAZ_KONTROL_SIL @ID=" & satir("ID").ToString, True)
                If Clng_(satir("M"), 0) > 0 Then
                    Using Yaz As New FastreportClas
                        ' With MarsVar on, the kitchen gets the MutfagaYazMarsVar print, and the
                        ' plain kitchen print is added only when MarsTaMutfagaTumuUrunleriGonder
                        ' is set. Without MarsVar, only the plain print runs.
                        If MarsVar Then
                            Yaz.MutfagaYazMarsVar(Clng_(satir("M_PS"), 0), False)
                            If MarsTaMutfagaTumuUrunleriGonder Then
                                Yaz.MutfagaYaz(Clng_(satir("M_PS"), 0), False, 0)
                            End If
                        Else
                            Yaz.MutfagaYaz(Clng_(satir("M_PS"), 0), False, 0)
                        End If
                    End Using
                End If
                If Clng_(satir("A"), 0) > 0 Then
                    ' A FisiYenidenHesapla is built for the same A_PS id and is kept alive for the
                    ' whole bill print. The bill uses A as its second argument and the user from
                    ' KULLANICI.
                    Using Fisi_ayrla As New FisiYenidenHesapla(Clng_(satir("A_PS"), 0))
                        Using Yaz As New FastreportClas
                            Yaz.AdisyonYaz(Clng_(satir("A_PS"), 0), Clng_(satir("A"), 0), False, False, True, Clng_(satir("KULLANICI"), 0))
                        End Using
                    End Using
                End If
                If Clng_(satir("YENIMI"), 0) > 0 Then
                    Using Yaz As New FastreportClas
                        Yaz.ServisYaz(Clng_(satir("YENIMI"), 0), False)
                    End Using
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the caller tiles from POS_ARAYAN rows whose DURUM is 0. Tiles from the previous
    ''' build are kept in _silinecekAramalar so they can be removed first. Without that step, every
    ''' refresh would add duplicate tiles.
    ''' </summary>
    Public Sub Arayanlari_listele()
        Using tablo = DblLocal.GetDataTable("SELECT KARTID,TELEFON,ISNULL(KART,'') AS KART,TARIH,ISNULL(YS_MessageId,'') AS YS_MessageId FROM POS_ARAYAN  WHERE DURUM = 0")
            If buton_grup.Items.Count > 0 Then
                For Each karttamstil As TileItem In _silinecekAramalar
                    buton_grup.Items.Remove(karttamstil)
                Next
            End If
            _silinecekAramalar.Clear()

            If Not IsNothing(tablo) Then
                If tablo.Rows.Count > 0 Then
                    ' sayac only makes tile names unique: arayan_btn0, arayan_btn1 and so on.
                    Dim sayac As Integer
                    For Each satir As DataRow In tablo.Rows
                        Dim kartkutuphane As New TileItem With {.ItemSize = TileItemSize.Wide}

                        Dim kart As New TileItemElement With {
                                .Image = TELEFON_RESMI.Image,
                                .ImageAlignment = TileItemContentAlignment.TopLeft,
                                .TextAlignment = TileItemContentAlignment.BottomRight
                            }
                        kartkutuphane.Elements.Add(kart)
                        kartkutuphane.Name = "arayan_btn" & sayac
                        kartkutuphane.AllowSelectAnimation = False
                        ' The tile's Tag carries the phone, card id and message id, which
                        ' ArayaniSec reads back on click.
                        Dim ayrac As New YsArayanBilgisi With {
                            .Telefon = satir("TELEFON").ToString,
                            .KartId = Clng_(satir("KARTID"), 0),
                            .MessageId = CInt_(satir("YS_MessageId"), 0)
                        }

                        kartkutuphane.Tag = ayrac

                        ' Shows the card name in bold, then the phone, then the call time. The
                        ' hour is not padded and the minute is padded to two digits, so a call at
                        ' 09:05 shows as 9:05.
                        kart.Text = "<size=8><b>".ToString() & satir("KART").ToString() & "</b></br>".ToString() & satir("TELEFON").ToString & "<br><b>".ToString() & CDate(satir("TARIH")).Hour & ":".ToString() & CDate(satir("TARIH")).Minute.ToString.PadLeft(2, "0"c) & "</b></size>".ToString
                        AddHandler kartkutuphane.ItemClick, AddressOf ArayaniSec
                        buton_grup.Items.Add(kartkutuphane)
                        _silinecekAramalar.Add(kartkutuphane)
                        sayac += 1
                    Next
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Handles a click on a caller tile. It opens the call form for the phone, marks the call
    ''' handled (DURUM=1) and relists, so the tile disappears. Any exception is logged, not shown.
    ''' </summary>
    Private Sub ArayaniSec(sender As Object, e As TileItemEventArgs)
        Dim kart = TryCast(sender, TileItem)
        Try
            Dim bilgi = TryCast(kart.Tag, YsArayanBilgisi)
            If Not IsNothing(bilgi.Telefon) Then
                AramaFormunuAc(bilgi.Telefon, Nothing)
            End If
            ' The branch follows the Tag's text form. A numeric text other than "0" marks the call
            ' by KARTID. Any other text marks every row with that phone, with quotes doubled for
            ' the SQL literal.
            If IsNumeric(kart.Tag.ToString) AndAlso kart.Tag.ToString <> "0" Then
                DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE KARTID =" & bilgi.KartId, True)
            Else
                DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE TELEFON ='" & Replace(bilgi.Telefon, "'", "''") & "'", True)
            End If
            _silinecekAramalar.Add(sender)
            Arayanlari_listele()
        Catch ex As Exception
            GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' End stops the process at once, so FormClosing, the POS_ACIK cleanup and the logout do not
    ''' run.
    ''' </summary>
    Private Sub BAGLANTI_YOKSA_KAPAT_Tick(sender As Object, e As EventArgs) Handles BAGLANTI_YOKSA_KAPAT.Tick
        End
    End Sub

    ''' <summary>
    ''' Reflects the send worker's result on the UI thread. The indicator is green only when the
    ''' worker reports a live connection. A Nothing result, which the worker returns after an
    ''' exception, paints it red.
    ''' </summary>
    Private Sub GONDER_W_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles GONDER_WORK.RunWorkerCompleted
        If Not IsNothing(e.Result) Then
            Dim Sonuc = CType(e.Result, WorkerParameters)
            If Sonuc.BaglantiVarmi Then
                SERVER_BAGALNTI_VARMI.BackColor = Color.Green
            Else
                SERVER_BAGALNTI_VARMI.BackColor = Color.Red
            End If
            If Sonuc.ServeraGonderilmemisFisVarmi Then
                GONDERILMEMIS.Text = SabitText.ServeraGonderilmemisFislerVar
            Else
                GONDERILMEMIS.Text = ""
            End If
            Sonuc.Dispose()
        Else
            SERVER_BAGALNTI_VARMI.BackColor = Color.Red
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sends work to the server in a fixed order: receipts with a nonzero total, then zero-total
    ''' non-treat receipts with POS_SIPARIS_TIPI below 4, then treat receipts, then cancellations,
    ''' then ZGonder, then finance. The connection is checked again before every single record.
    ''' Losing it sets BaglantiVarmi to False and jumps to ZKapat, which leaves the Using and
    ''' disposes fis.
    ''' </summary>
    Private Sub GONDER_W_DoWork(sender As Object, e As DoWorkEventArgs) Handles GONDER_WORK.DoWork
        Dim Gelen = CType(e.Argument, WorkerParameters)
        Try
            If GONDER_WORK.CancellationPending Then GoTo ZKapat
            Dim serverBaglantisi = DblServer.IsConnetDatabase
            Gelen.BaglantiVarmi = serverBaglantisi
            If Not serverBaglantisi Then GoTo ZKapat
            Using fis = New FisiKapat()
                Dim Tablo As DataTable
                If GONDER_WORK.CancellationPending Then GoTo ZKapat
                Tablo = DblLocal.GetDataTable("SELECT ID,ISNULL(FIS_TIPI,0) AS FIS_TIPI FROM POS_GECICI " &
                                               " WHERE PC_ID=" & PcId & " AND TUTAR<>0 AND KAPANDI=1 AND ANA_DATAYA_ISLENDI=0")
                If Not IsNothing(Tablo) Then
                    For Each satir As DataRow In Tablo.Rows
                        If GONDER_WORK.CancellationPending Then Exit For
                        If IsNumeric(satir("ID")) Then
                            ' FIS_TIPI 2 is saved through GiderPusulasiKaydet and every other type
                            ' through FisKaydet. For example, a row with ID 57 and FIS_TIPI 2
                            ' calls GiderPusulasiKaydet(57).
                            If CInt_(satir("FIS_TIPI"), 0) = 2 Then
                                If DblServer.IsConnetDatabase Then
                                    fis.GiderPusulasiKaydet(Clng_(satir("ID"), 0))
                                Else
                                    Gelen.BaglantiVarmi = False
                                    GoTo ZKapat
                                End If
                            Else
                                If DblServer.IsConnetDatabase Then
                                    fis.FisKaydet(Clng_(satir("ID"), 0))
                                Else
                                    Gelen.BaglantiVarmi = False
                                    GoTo ZKapat
                                End If
                            End If
                        End If
                    Next
                End If
                If GONDER_WORK.CancellationPending Then GoTo ZKapat
                Tablo = DblLocal.GetDataTable("SELECT ID ,ISNULL(FIS_TIPI,0) AS FIS_TIPI FROM POS_GECICI " &
                    " WHERE POS_SIPARIS_TIPI<4 AND PC_ID=" & PcId & " AND (TUTAR=0 AND IKRAM=0)  AND KAPANDI=1 AND ANA_DATAYA_ISLENDI=0")
                If Not IsNothing(Tablo) Then
                    For Each satir As DataRow In Tablo.Rows
                        If GONDER_WORK.CancellationPending Then Exit For
                        If IsNumeric(satir("ID")) Then
                            If CInt_(satir("FIS_TIPI"), 0) = 2 Then
                                If DblServer.IsConnetDatabase Then
                                    fis.GiderPusulasiKaydet(Clng_(satir("ID"), 0))
                                Else
                                    Gelen.BaglantiVarmi = False
                                    GoTo ZKapat
                                End If
                            Else
                                If DblServer.IsConnetDatabase Then
                                    fis.FisKaydet(Clng_(satir("ID"), 0))
                                Else
                                    Gelen.BaglantiVarmi = False
                                    GoTo ZKapat
                                End If
                            End If
                        End If
                    Next
                End If
                If GONDER_WORK.CancellationPending Then GoTo ZKapat
                ' Zero-total rows with IKRAM above 0 go here. For example, TUTAR 0 and IKRAM 5 is
                ' sent through IkramKaydet, while TUTAR 0 and IKRAM 0 was handled by the previous
                ' query.
                Tablo = DblLocal.GetDataTable("SELECT ID  FROM POS_GECICI " &
                     " WHERE PC_ID=" & PcId & " AND (TUTAR=0 AND IKRAM>0) AND KAPANDI=1 AND ANA_DATAYA_ISLENDI=0")
                If Not IsNothing(Tablo) Then
                    For Each satir As DataRow In Tablo.Rows
                        If GONDER_WORK.CancellationPending Then Exit For
                        If IsNumeric(satir("ID")) Then
                            If DblServer.IsConnetDatabase Then
                                fis.IkramKaydet(Clng_(satir("ID"), 0))
                            Else
                                Gelen.BaglantiVarmi = False
                                GoTo ZKapat
                            End If
                        End If
                    Next
                End If
                If GONDER_WORK.CancellationPending Then GoTo ZKapat
                Tablo = DblLocal.GetDataTable("SELECT ID FROM POS_GECICI_IPTAL " &
                     " WHERE PC_ID= " & PcId & " AND ANA_DATAYA_ISLENDI=0")
                If Not IsNothing(Tablo) Then
                    For Each satir As DataRow In Tablo.Rows
                        ' Exit For only leaves this loop. The next CancellationPending check then
                        ' jumps to ZKapat.
                        If GONDER_WORK.CancellationPending Then Exit For
                        If IsNumeric(satir("ID")) Then
                            If DblServer.IsConnetDatabase Then
                                fis.IptalKaydet(Clng_(satir("ID"), 0))
                            Else
                                Gelen.BaglantiVarmi = False
                                GoTo ZKapat
                            End If
                        End If
                    Next
                End If
                ' ZGonder runs with no connection check of its own and no cancellation check
                ' before it.
                fis.ZGonder()
                If GONDER_WORK.CancellationPending Then GoTo ZKapat
                If DblServer.IsConnetDatabase Then
                    Using fin As New FinansKapat
                        fin.Basla()
                    End Using
                Else
                    Gelen.BaglantiVarmi = False
                End If
            End Using
' Reached on success, on a lost connection or on cancellation. Only receipts with a nonzero total
' are counted as unsent for the label shown on the form.
ZKapat:
            Gelen.ServeraGonderilmemisFisVarmi = DblLocal.IsFind("SELECT TOP 1 ID  FROM POS_GECICI " &
                                                                 " WHERE PC_ID=" & PcId & " AND TUTAR<>0 AND KAPANDI=1 AND ANA_DATAYA_ISLENDI=0")
            If Not IsNothing(OtomatikZRaporu) Then
                OtomatikZRaporu.BugunuKotrolEt()
            End If
        Catch ex As Exception
            GetLog(GetType(AnaFrm).ToString).WriteError(ex)
            ' Finally still assigns Gelen, which is Nothing after this point, so the completed
            ' handler sees a Nothing result.
            e.Result = Nothing
            Gelen = Nothing
        Finally
            e.Result = Gelen
        End Try
    End Sub

    ''' <summary>
    ''' Stops the timer for the duration of the tick and restarts it in Finally, so ticks never
    ''' overlap. The first tick uses the designer interval and every later tick uses 15 seconds.
    ''' Exceptions are swallowed so the timer keeps running.
    ''' </summary>
    Private Sub GONDER_T_Tick(sender As Object, e As EventArgs) Handles GONDER_TIMMER.Tick
        GONDER_TIMMER.Interval = 15000
        GONDER_TIMMER.Stop()
        Application.DoEvents()
        Try
            ZAMAN.Text = DateTime.Now.ToShortDateString & vbNewLine & DateTime.Now.ToShortTimeString
            ' A worker is started only when it is idle, so a slow run is never started twice.
            If EszamanlamaVarmi AndAlso Not SERVERDEN_AL_WORK.IsBusy Then
                SERVERDEN_AL_WORK.RunWorkerAsync(New ServerdanAl)
            End If
            ' For YazarkasaMarkasi 2 under user DRANOTRO990, sending and the forced collection are
            ' skipped. Finally still restarts the timer.
            If YazarkasaMarkasi = 2 AndAlso Environment.UserName.ToString.Trim = "DRANOTRO990" Then Exit Try
            If Not GONDER_WORK.IsBusy Then
                GONDER_WORK.RunWorkerAsync(New WorkerParameters)
            End If
            MakeSomeGarbage()
        Catch ex As Exception

        Finally
            GONDER_TIMMER.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full collection and waits for finalizers. Because it is called from the timer tick,
    ''' the UI thread blocks until both finish.
    ''' </summary>
    Public Shared Sub MakeSomeGarbage()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Pulls server data only when the network is available and synchronisation is on. Otherwise
    ''' the argument is returned unchanged, and its Durum is whatever ServerdanAl held at
    ''' construction.
    ''' </summary>
    Private Sub SERVERDEN_AL_DoWork(sender As Object, e As DoWorkEventArgs) Handles SERVERDEN_AL_WORK.DoWork
        Dim Gelen = CType(e.Argument, ServerdanAl)
        If My.Computer.Network.IsAvailable AndAlso EszamanlamaVarmi Then
            Using sunucu = New DataServer
                If sunucu.IsConnetDatabase Then
                    Gelen.Durum = sunucu.ServerdanAl(False)
                    Gelen.FiyatiDegisenler = sunucu.FiyatiDegisenler
                Else
                    Gelen.Durum = SabitText.MerkezBaglantisiYok
                End If
            End Using
        End If
        e.Result = Gelen
    End Sub

    ''' <summary>
    ''' A worker exception arrives through e.Error. It is logged and the "no central connection"
    ''' text is shown, without reading e.Result.
    ''' </summary>
    Private Sub SERVERDEN_AL_WORK_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles SERVERDEN_AL_WORK.RunWorkerCompleted
        If Not IsNothing(e.Error) Then
            GetLog(GetType(AnaFrm).ToString).WriteError(e.Error)
            BILGI_ALIM_DURUMU.Text = SabitText.MerkezBaglantisiYok
            Exit Sub
        End If
        Dim Sonuc = CType(e.Result, ServerdanAl)
        BILGI_ALIM_DURUMU.Text = Sonuc.Durum

        ' Labels are queued only when some prices changed and a label document id is configured.
        ' The ids are joined with commas, so {12, 40} becomes "12,40".
        If Not IsNothing(Sonuc.FiyatiDegisenler) AndAlso Sonuc.FiyatiDegisenler.Count > 0 AndAlso EszamalamaEtiketId > 0 Then
            EtiketTablosunaYaz(String.Join(",", Sonuc.FiyatiDegisenler))
        End If
        Sonuc.Dispose()
    End Sub

    ''' <summary>
    ''' Fetches the rows to label through POS_YAZILACAK_ETIKETLER for the given ids. Each row is
    ''' stamped with one copy, this location and the label document id. The rows are then copied
    ''' into an ETIKET-shaped table without IND and bulk-written to ETIKET.
    ''' </summary>
    Private Sub EtiketTablosunaYaz(idler As String)
        Using Kayit As New DataLayer
            Dim eskiTablo = Kayit.GetDataTable("EXEC POS_YAZILACAK_ETIKETLER @ID='" & Replace(idler, "'", "''") & "'")
            Dim pcTablo = Kayit.DataTableOrnegiOlustur("ETIKET")
            pcTablo.Columns.Remove(pcTablo.Columns("IND"))
            Dim yenipcTablo As DataTable = pcTablo.Clone
            For n As Integer = 0 To eskiTablo.Rows.Count - 1
                eskiTablo.Rows(n)("ETIKET_ADET") = 1
                eskiTablo.Rows(n)("PC_ID") = Lokasyon
                eskiTablo.Rows(n)("RAPOR_BELGE") = EszamalamaEtiketId
                ' ImportRow copies values into the columns that exist in yenipcTablo, by column
                ' name. Columns the procedure returned that are not in ETIKET are dropped.
                yenipcTablo.ImportRow(eskiTablo.Rows(n))
            Next

            If eskiTablo.Rows.Count > 0 Then
                If yenipcTablo.Columns.Contains("IND") Then
                    yenipcTablo.Columns.Remove(yenipcTablo.Columns("IND"))
                End If
                Kayit.DataTableToData(yenipcTablo, "ETIKET")
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Repeats the login check every minute until it succeeds. With no connection, a short notice
    ''' is shown and the timer keeps running. A failed Giris shows a restricted message for 60
    ''' seconds. Only a successful login stops and disables the timer.
    ''' </summary>
    Private Sub GRIS_KOTROL_Tick(sender As Object, e As EventArgs) Handles GRIS_KOTROL.Tick
        GRIS_KOTROL.Interval = 60000
        Using data = New DataLayer
            If data.NotIsConnetDatabase Then
                Msg.Mesajiver(Mesajci.MesajTuru.Gul, "connectionyok", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Exit Sub
            End If
            If Not data.Giris() Then
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "MKS", "", True, 60000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Exit Sub
            End If
            GRIS_KOTROL.Stop()
            GRIS_KOTROL.Enabled = False
        End Using
    End Sub

    ''' <summary>
    ''' When a database was in use, it removes this PC's POS_ACIK row and logs out before stopping
    ''' the timers. The flag PcKapanacakmi decides whether Windows is shut down afterward.
    ''' </summary>
    Private Sub AnaFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If _dataVar Then
            Using data = New DataLayer
                data.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID=" & PcId, True)
                data.Cikis()
            End Using
        End If
        GONDER_TIMMER.Enabled = False
        GONDER_TIMMER.Stop()
        BAGLANTI_YOKSA_KAPAT.Enabled = False
        BAGLANTI_YOKSA_KAPAT.Stop()
        MERKEZ_PAKET_TIMMER.Enabled = False
        MERKEZ_PAKET_TIMMER.Stop()
        YAZ_KOTROL_TIMMER.Enabled = False
        YAZ_KOTROL_TIMMER.Stop()
        YemekSepetiTimer.Enabled = False
        YemekSepetiTimer.Stop()
        GRIS_KOTROL.Enabled = False
        GRIS_KOTROL.Stop()
        ' Application.Exit returns to this method, so the shutdown check below still runs.
        Application.Exit()
        If PcKapanacakmi Then
            ' "-s -t 00" asks Windows to shut down with no delay.
            Process.Start("shutdown", "-s -t 00")
        End If
    End Sub

    Private Sub PAKET_SERVIS_ItemClick(sender As Object, e As TileItemEventArgs) Handles PAKET_SERVIS.ItemClick
        Using Frm As New PaketServisFrm
            Frm.ShowDialog()
        End Using

    End Sub

    Private Sub REZERVASYON_ItemClick(sender As Object, e As TileItemEventArgs) Handles FK_REZERVASYON.ItemClick
        Using frm As New rezervasyonFrm
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub RAPORLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles RAPORLAR.ItemClick
        Using Frm As New Rapor
            Frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The three finance tiles open the same form. FinansTipi is 0 for collection, 1 for payment
    ''' and 2 for expense, and the tile's colour and text are copied so the form matches the tile.
    ''' </summary>
    Private Sub TAHSILAT_ItemClick(sender As Object, e As TileItemEventArgs) Handles TAHSILAT.ItemClick
        Using frm As New FinasFrm
            frm.ISLEM_TIPI.BackColor = TAHSILAT.AppearanceItem.Normal.BackColor
            frm.FinansTipi = 0
            frm.ISLEM_TIPI.Text = TAHSILAT.Text
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub ODEME_ItemClick(sender As Object, e As TileItemEventArgs) Handles ODEME.ItemClick
        Using frm As New FinasFrm
            frm.ISLEM_TIPI.BackColor = ODEME.AppearanceItem.Normal.BackColor
            frm.FinansTipi = 1
            frm.ISLEM_TIPI.Text = ODEME.Text
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub MASRAF_GIRISI_ItemClick(sender As Object, e As TileItemEventArgs) Handles MASRAF_GIRISI.ItemClick
        Using frm As New FinasFrm
            frm.ISLEM_TIPI.BackColor = MASRAF_GIRISI.AppearanceItem.Normal.BackColor
            frm.FinansTipi = 2
            frm.ISLEM_TIPI.Text = MASRAF_GIRISI.Text
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The two order timers are switched off while the confirmation dialog is open and restored to
    ''' their saved states if the user cancels. After confirmation, PcKapanacakmi is set by device
    ''' brand. Brand 2 asks the user. Brand 1 only unlocks the device keys and leaves the flag as it
    ''' was. Any other brand shuts down unless the user has desktop permission. Close then triggers
    ''' FormClosing, which reads the flag.
    ''' </summary>
    Private Sub CIKIS_ItemClick(sender As Object, e As TileItemEventArgs) Handles KAPAT.ItemClick
        Dim SS = YemekSepetiTimer.Enabled
        Dim EPS = NorsatiaPaketTimer.Enabled
        YemekSepetiTimer.Enabled = False
        NorsatiaPaketTimer.Enabled = False

        Using Frm As New SorMesajciFrm
            Frm.Name = "Kapat"
            Frm.MesajMetni = "PROGRAM_KAPATILACAK"
            Frm.ShowDialog()
            If Frm.DialogResult <> Windows.Forms.DialogResult.OK Then
                PcKapanacakmi = False
                YemekSepetiTimer.Enabled = SS
                NorsatiaPaketTimer.Enabled = EPS
                Exit Sub
            End If
        End Using
        If YazarkasaMarkasi = 2 Then
            If SorSoru("CIHAZIDA_KAPATAYIMI_MI", "", "", False, False, True) Then
                PcKapanacakmi = True
            Else
                PcKapanacakmi = False
            End If
        ElseIf YazarkasaMarkasi = 1 Then
            ' The repeated YazarkasaMarkasi = 1 test is already true inside this branch. The call
            ' also needs a restaurant setup and an existing Vera.
            If RestorantMi AndAlso YazarkasaMarkasi = 1 AndAlso Not IsNothing(Vera) Then Vera.TusKilidiniKapat()
        Else
            If Yetki.MasaUstu Then
                PcKapanacakmi = False
            Else
                PcKapanacakmi = True
            End If
        End If
        IkinciEkraniKapat()
        Me.Close()
    End Sub

    Private Sub IkinciEkraniKapat()
        If FormAcikmi("IkinciEkranFrm") Then
            IkinciEkranFrm.Close()
        End If
    End Sub

    ''' <summary>
    ''' The tile is disabled and DoEvents lets it repaint before the modal sales screen opens, so a
    ''' second tap cannot open it again. Yeni resets the shared sales form before each use.
    ''' </summary>
    Private Sub SATIS_ItemClick(sender As Object, e As TileItemEventArgs) Handles SATIS.ItemClick
        SATIS.Enabled = False
        Application.DoEvents()
        Pos_ekrani.Yeni(Nothing, 0, 0, -1, "")
        Pos_ekrani.ShowDialog()
        SATIS.Enabled = True
        If RestorantMi AndAlso Yetki.MasaCikisindeSifreEkraniniAc Then
            Using frm As New SifreGirisFrm
                frm.ShowDialog()
                ' Anything but OK from the password screen closes the main form, which runs the
                ' full FormClosing shutdown.
                If frm.DialogResult <> Windows.Forms.DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the tables screen. MasaSecilen is cleared after the dialog so the next
    ''' opening starts without a selection. The password check here does not depend on RestorantMi.
    ''' </summary>
    Private Sub FK_MASALAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles FK_MASALAR.ItemClick
        FK_MASALAR.Enabled = False
        Application.DoEvents()
        MasalarFrm.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI
        MasalarFrm.ShowDialog()
        MasalarFrm.MasaSecilen = Nothing
        FK_MASALAR.Enabled = True
        If Yetki.MasaCikisindeSifreEkraniniAc Then
            Using frm As New SifreGirisFrm
                frm.ShowDialog()
                If frm.DialogResult <> Windows.Forms.DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If
    End Sub

    Private Sub FK_REZERVASYON_LISTESI_ItemClick(sender As Object, e As TileItemEventArgs) Handles FK_REZERVASYON_LISTESI.ItemClick
        Using frm As New RezervasyonListeFrm
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Toggles between maximized and a 400x120 strip at the top right. The width is read before
    ''' leaving maximized. For example, a width of 1920 gives Left 1490, so the strip ends 30 pixels
    ''' from that edge. Row 1 is collapsed to 0 and later restored to 450.
    ''' </summary>
    Private Sub RESIM_Click(sender As Object, e As EventArgs) Handles RESIM.Click
        If WindowState = FormWindowState.Maximized Then
            VRS.Visible = False
            Dim saga = Me.Width
            WindowState = FormWindowState.Normal
            Me.Width = 400
            Me.Height = 120
            Me.Top = 0
            Me.Left = saga - 430
            Me.DIS_PANEL.RowStyles(1).Height = 0
        Else
            WindowState = FormWindowState.Maximized
            Me.DIS_PANEL.RowStyles(1).Height = 450
            VRS.Visible = True
        End If
    End Sub

    Private Sub ARAYANLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles ARAYANLAR.ItemClick
        Using frm As New ArayanlarFrm
            frm.ShowDialog()
        End Using
    End Sub
End Class
