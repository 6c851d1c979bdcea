' Runs a main menu form: tiles open dialogs, and timers paired with BackgroundWorkers poll for
' outside work in the background. Each poll takes the same path. A timer tick starts its worker
' only when it is idle and passes it a holder object. DoWork fills that holder off the UI thread
' and returns it in e.Result, and RunWorkerCompleted, back on the UI thread, opens the matching
' form. The status tiles for the YemekSepetiDukkans shops and for NorsatiaPaketSync first ask for
' confirmation, then send the new state out, and only then check a tile and write the state to the
' local database. Shared state lives in Sabitler and in the _value field that the sound handlers
' keep.
Imports System.IO
Imports System.Net.Sockets
Imports System.ServiceModel
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Xml
Imports CoreAudio
Imports RalriVo
Imports SYBENO
Imports Newtonsoft.Json
Imports P_POS.YS

Partial Public Class AnaFrm
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub MALI_RAPORLAR_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles MALI_RAPORLAR.ItemClick
        ' YazarkasaMarkasi values 1 and 3 to 7 share one report form and value 2 gets its own
        ' form; any other value opens nothing.
        If Sabitler.YazarkasaMarkasi = 1 Or
          Sabitler.YazarkasaMarkasi = 3 Or
          Sabitler.YazarkasaMarkasi = 4 Or
          Sabitler.YazarkasaMarkasi = 5 Or
                Sabitler.YazarkasaMarkasi = 6 Or
              Sabitler.YazarkasaMarkasi = 7 Then
            Using MaliRaporlar As New F_MALI_RAPORLARFORMU
                MaliRaporlar.ShowDialog()
            End Using
        ElseIf Sabitler.YazarkasaMarkasi = 2 Then
            Using MaliRaporlar As New FK_olivettiFormu
                MaliRaporlar.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub RESIMLERI_AL_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles RESIMLERI_AL.DoWork
        Using Dbl As New DataLayer
            Dbl.PictureToDiskStok()
        End Using
    End Sub


    ''' <summary>
    ''' Runs SifreYetkiKotrol once for each change of PosYetkiDegisti. The flag is cleared only
    ''' after the check returns, so if the check throws, it runs again on the next activation.
    ''' </summary>
    Private Sub Ana_frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Sabitler.PosYetkiDegisti Then
            ' Dropping the reference means that any later use of Pos_ekrani has to work with a
            ' fresh instance or with none.
            Pos_ekrani = Nothing
            SifreYetkiKotrol()
            Sabitler.PosYetkiDegisti = False
        End If
    End Sub

    Private Sub AD_KULLANICI_Click(sender As Object, e As EventArgs) Handles AD_KULLANICI.Click
        ' The password prompt appears only when the form is maximized. Anything other than OK from
        ' the prompt closes this form.
        If Me.WindowState = FormWindowState.Maximized Then
            Using SifreGiris As New SifreGirisFrm
                SifreGiris.ShowDialog()
                If SifreGiris.DialogResult <> DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If
    End Sub

    Private Sub SES_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles SES.ItemClick
        SesAyari()
    End Sub

    ''' <summary>
    ''' Sets SesVerebilirmi and hides both sound tiles when no playback device is found, when the
    ''' volume configurator reports none, or when any step throws. The icon shows VD for zero volume
    ''' and VE otherwise.
    ''' </summary>
    Private Sub SesKontrol()
        Try
            If (Sabitler.Play_device_found()) Then
                Dim _Volume As New SystemVolumeConfigurator
                If _Volume.VarMi AndAlso _Volume.device_found() Then
                    If _Volume.GetVolume() = 0 Then
                        SES.Image = My.Resources.VD
                    Else
                        ' Keeps the last non-zero volume in _value so that SesAyari can restore it
                        ' after muting.
                        _value = _Volume.GetVolume()
                        SES.Image = My.Resources.VE
                    End If
                    Sabitler.SesVerebilirmi = True
                Else
                    Sabitler.SesVerebilirmi = False
                    SES.Visible = False
                    SES_AYAR.Visible = False
                End If
            Else
                Sabitler.SesVerebilirmi = False
                SES.Visible = False
                SES_AYAR.Visible = False
            End If
        Catch ex As Exception
            Sabitler.SesVerebilirmi = False
            SES.Visible = False
            SES_AYAR.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Toggles mute. Example: at volume 35, _value becomes 35 and the volume is set to 0 with the
    ''' VD icon; on the next click the volume reads 0, so 35 is restored with the VE icon. Errors
    ''' are ignored, so the icon can stay unchanged.
    ''' </summary>
    Private Sub SesAyari()
        Try
            Dim _Volume As New SystemVolumeConfigurator
            If _Volume.GetVolume() > 0 Then
                _value = _Volume.GetVolume()
            End If

            If _Volume.GetVolume() = 0 Then
                _Volume.SetVolume(_value)
                SES.Image = My.Resources.VE
            Else
                _Volume.SetVolume(0)
                SES.Image = My.Resources.VD
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AYARLAR_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles SES_AYAR.ItemClick
        Using Ayarlar As New SesAyarlariFrm
            Ayarlar.ShowDialog()
        End Using

    End Sub

    Private Sub AYARLAR_ItemClick_1(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles INI_AYARLAR.ItemClick

        Using Ayarlar As New AyarlarFrm
            Ayarlar.ShowDialog()
        End Using

    End Sub

    Private Sub ERP12_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles ERP12.ItemClick
        Sabitler.ProgramCalistir("Erp12.exe")
    End Sub

    Private Sub LOGBOSALT_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles LOGBOSALT_WORK.DoWork
        ' Old POS records are deleted only when PosLogTemizleme is set.
        If Sabitler.PosLogTemizleme Then
            Dim sorgu As New EskiPosBilgileriniSil
            sorgu.Yap()
        End If
    End Sub

    ''' <summary>
    ''' A tick that finds the worker busy does nothing and leaves the interval alone. While a run is
    ''' in flight the interval is 20 seconds, and a successful completion raises it to 40 seconds.
    ''' </summary>
    Private Sub MERKEZ_PAKET_Tick(sender As Object, e As EventArgs) Handles MERKEZ_PAKET_TIMMER.Tick
        If Not MERKEZ_PAKET_WORK.IsBusy Then
            MERKEZ_PAKET_TIMMER.Interval = 20000
            Dim forms As New MerkeziPaket
            MERKEZ_PAKET_WORK.RunWorkerAsync(forms)
        End If
    End Sub

    ''' <summary>
    ''' Dt is queried only when the network is up, synchronization is enabled, no cancel is pending
    ''' and the server database answers. Otherwise the holder comes back with Dt as it was created.
    ''' </summary>
    Private Sub MERKEZ_PAKET_WORK_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MERKEZ_PAKET_WORK.DoWork
        Dim forms = DirectCast(e.Argument, MerkeziPaket)
        If My.Computer.Network.IsAvailable Then
            If Sabitler.EszamanlamaVarmi AndAlso Not MERKEZ_PAKET_WORK.CancellationPending AndAlso Sabitler.DblServer.IsConnetDatabase() Then
                Dim Sorgu As New Hashtable
                Sorgu.Add("LOKASYON", Sabitler.Lokasyon)
                forms.Dt = Sabitler.DblServer.GetDataTableServer("POS_MERKEZDE_PAKET_VARMI", Sorgu)
            End If

        End If
        ' Setting e.Cancel makes the completed handler see Cancelled and skip the result.
        If MERKEZ_PAKET_WORK.CancellationPending Then
            e.Cancel = True
        End If
        e.Result = forms
    End Sub

    Private Sub MERKEZ_PAKET_WORK_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MERKEZ_PAKET_WORK.RunWorkerCompleted
        ' Cancelled and Error are checked before e.Result is read, because reading Result from a
        ' cancelled or failed run throws. After a failure the interval stays at 20 seconds.
        If Not e.Cancelled AndAlso e.Error Is Nothing Then
            MERKEZ_PAKET_TIMMER.Interval = 40000
            Dim forms = DirectCast(e.Result, MerkeziPaket)


            ' A new packet form opens only if none is open already and the query returned rows.
            If Not Sabitler.FormAcikmi("MERKEZDEN_GELEN_PAKET") AndAlso Not IsNothing(forms.Dt) Then
                If forms.Dt.Rows.Count > 0 Then
                    If Sabitler.FormAcikmi(Pos_ekrani.Name.ToString) Then
                        ' When the POS screen is open and has items on its product panel, a short
                        ' notice is shown instead and the packet waits for a later poll.
                        If Pos_ekrani.urunlerPanel.Controls.Count > 0 Then
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "MERKEZI_SIPATIS_VAR", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            Exit Sub
                        End If
                    End If
                    MerkezdenGelenPaketFrm.Paket = forms.Dt
                    MerkezdenGelenPaketFrm.Show()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' If GetServerTime throws, the error is logged and NetTarihi keeps its previous value.
    ''' </summary>
    Private Sub TarihAliciDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles TARIH_ALICI.DoWork
        If Sabitler.InternetBaglantisiVarmi() Then
            Try
                Sabitler.NetTarihi = GetServerTime()
            Catch ex As Exception
                Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
            End Try
        End If
    End Sub

    Private Sub TarihAliciRunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles TARIH_ALICI.RunWorkerCompleted
        ' A warning appears only when NetTarihi's date part differs from the midnight value given
        ' by CDate and also differs from today's local date. When every server fails,
        ' GetServerTime returns DateTime.Now, so no warning is shown.
        If Sabitler.NetTarihi.Date <> CDate("#12:00:00 AM#") Then
            If Sabitler.NetTarihi.Date <> Date.Now.Date Then
                MsgBox(Sabitler.Dil.Cevir("TARIH_DUZELT", False) & vbNewLine & Sabitler.NetTarihi.Date, MsgBoxStyle.Critical, "Erp12")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks each server in order over the daytime protocol on TCP port 13 and returns the first
    ''' reply that parses. If no server answers, it falls back to the local DateTime.Now.
    ''' </summary>
    Public Shared Function GetServerTime() As DateTime
        Dim ret As DateTime = DateTime.Now

        Dim servers() As String = New String() {"time-c.nist.gov", "time-d.nist.gov", _
            "nist1-macon.macon.ga.us", "wolfnisttime.com", "nist.netservicesgroup.com", _
            "nisttime.carsoncity.k12.mi.us", "nist1-lnk.binary.net", "wwv.nist.gov", _
            "time.nist.gov", "utcnist.colorado.edu", "utcnist2.colorado.edu", _
            "nist-time-server.eoni.com", "nist-time-server.eoni.com"}

        For Each Server As String In servers
            Try
                Dim result As String = String.Empty

                Using clnt As New TcpClient()
                    ' The connect gets one second; on a timeout the result stays empty and the
                    ' next server is tried. Connection errors are caught by the outer Try and also
                    ' move on.
                    If (clnt.ConnectAsync(Server, 13).Wait(1000)) Then
                        Using reader As New StreamReader(clnt.GetStream())
                            result = reader.ReadToEnd()
                        End Using
                    End If

                    If (Not String.IsNullOrEmpty(result)) Then
                        Dim splits() As String = result.Split(" "c)
                        ' A reply is accepted only if it has at least six space-separated fields
                        ' and the sixth is "0". The second field holds a two-digit YY-MM-DD date
                        ' and the third holds HH:MM:SS.
                        If (splits.Length >= 6 AndAlso splits(5) = "0") Then
                            Dim dateSplits() As String = splits(1).Split("-"c)
                            Dim timeSplits() As String = splits(2).Split(":"c)
                            ' The two-digit year is offset by 2000, so a year field of 5 gives
                            ' 2005. The DateTime is built with an unspecified kind, which
                            ' ToLocalTime treats as UTC when it converts.
                            ret = New DateTime(Convert.ToInt32(dateSplits(0)) + 2000, _
                                Convert.ToInt32(dateSplits(1)), Convert.ToInt32(dateSplits(2)), _
                                Convert.ToInt32(timeSplits(0)), Convert.ToInt32(timeSplits(1)), _
                                Convert.ToInt32(timeSplits(2))).ToLocalTime()
                            Return ret
                        End If
                    End If
                End Using
            Catch ex As Exception
            End Try
        Next

        Return ret
    End Function

    Private Sub YedekAlItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles yedekAl.ItemClick
        Sabitler.DblLocal.SetBackup()
    End Sub

    Private Sub ZAMAN_DoubleClick(sender As Object, e As EventArgs) Handles ZAMAN.DoubleClick
        ' Double-clicking the ZAMAN control deletes every row of POS_ACIK in the local database.
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_ACIK", True)
    End Sub

    Private Sub NorsatiaPaketTimer_Tick(sender As Object, e As EventArgs) Handles NorsatiaPaketTimer.Tick
        ' An idle worker is started and the next check is set for 30 seconds. A busy worker
        ' shortens the interval to 10 seconds so the next attempt comes sooner.
        If Not NorsatiaPaketBck.IsBusy Then
            NorsatiaPaketTimer.Interval = 30000
            NorsatiaPaketBck.RunWorkerAsync(New NorsatiaPaketBaslik)
        Else
            NorsatiaPaketTimer.Interval = 10000
        End If
    End Sub

    Private Sub NorsatiaPaketBck_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles NorsatiaPaketBck.DoWork
        e.Result = NorsatiaPaketSync.GetInstance.PaketKotrol()
    End Sub

    Private Sub NorsatiaPaketBck_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles NorsatiaPaketBck.RunWorkerCompleted
        ' A failed run yields Nothing, and then no form opens.
        Dim p As NorsatiaPaketBaslik = If(e.Error Is Nothing, DirectCast(e.Result, NorsatiaPaketBaslik), Nothing)
        If Not IsNothing(p) Then
            ' A durum 1 packet opens the call form only when NORSATIA_PAKET_ALINDIMI finds no local
            ' record of its id. Any durum other than 1 or 7 is ignored.
            If p.durum = 1 And Not Sabitler.DblLocal.IsFind("EXEC NORSATIA_PAKET_ALINDIMI @ID=" & p.id) Then
                AramaFormunuAcNorsatiaPket(p.telefon, p)
            ElseIf p.durum = 7 Then
                ' A durum 7 packet opens the cancel form only if the packet was received locally
                ' and not yet cancelled. In every other case, IptalEdildi is reported back through
                ' PaketStatusDegistir.
                If Sabitler.DblLocal.IsFind("EXEC NORSATIA_PAKET_ALINDIMI @ID=" & p.id) AndAlso Not Sabitler.DblLocal.IsFind("EXEC NORSATIA_PAKET_IPTAL_EDILDIMI @ID=" & p.id) Then
                    IptalFormunuAc(p)
                Else
                    NorsatiaPaketSync.GetInstance.PaketStatusDegistir(p.id, NorsatiaPaketSync.Status.IptalEdildi, "", 0L)
                End If
            End If
        End If
    End Sub

    Private Sub IptalFormunuAc(norsatiaPaketBaslik As NorsatiaPaketBaslik)
        Using frm As New NorsatiaPakIptal
            frm.paket = norsatiaPaketBaslik
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Builds one empty YsSiparis for each shop, keyed 0 to Count-1, so the worker and the
    ''' completed handler can index orders by shop position. Example: two shops give keys 0 and 1.
    ''' </summary>
    Private Sub YEMEK_SEPETI_TIMMER_Tick(sender As Object, e As EventArgs) Handles YemekSepetiTimer.Tick
        If Not YEMEK_SEPETI_WORK.IsBusy Then
            Dim YsSiparisler As New Dictionary(Of Integer, YsSiparis)
            For i As Integer = 0 To Sabitler.YemekSepetiDukkans.Count - 1
                YsSiparisler.Add(i, New YsSiparis)
            Next
            YEMEK_SEPETI_WORK.RunWorkerAsync(YsSiparisler)
            YemekSepetiTimer.Interval = 10000
        Else
            YemekSepetiTimer.Interval = 20000
        End If
    End Sub

    Private Sub YEMEK_SEPETI_WORK_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles YEMEK_SEPETI_WORK.DoWork
        Try
            ' When the network is down or a cancel is pending, Result is Nothing and the completed
            ' handler does nothing.
            If My.Computer.Network.IsAvailable AndAlso Not YEMEK_SEPETI_WORK.CancellationPending Then
                Dim YsSiparisler = DirectCast(e.Argument, Dictionary(Of Integer, YsSiparis))
                ' One SOAP client serves every shop in turn, each shop with its own AuthHeader
                ' credentials.
                Using t As New IntegrationSoapClient()
                For i As Integer = 0 To Sabitler.YemekSepetiDukkans.Count - 1
                    YsSiparisler(i).DunkanIndex = i
                    Dim c As New AuthHeader With {.UserName = Sabitler.YemekSepetiDukkans(i).KullanciAdi, .Password = Sabitler.YemekSepetiDukkans(i).Sifre}
                    Dim message = t.GetMessageV2(c)
                    If Not IsNothing(message) Then
                        ' Each shop's message is written to ys.xml in the working directory,
                        ' replacing the previous shop's file, and then read back through
                        ' XmlReader.
                        Dim path = "ys.xml"
                        If File.Exists(path) Then
                            File.Delete(path)
                        End If
                        File.WriteAllText(path, message)
                        Using reader As XmlReader = XmlReader.Create(path)
                            While reader.Read()
                                If reader.IsStartElement() Then
                                    ' Get element name and switch on it.
                                    Select Case reader.Name
                                        ' Attributes of each order element overwrite the shop's
                                        ' entry, so when a message holds several orders, only the
                                        ' last one is kept.
                                        Case "order"
                                            YsSiparisler(i).OrderId = Sabitler.CInt_(reader("Id"), 0)
                                            YsSiparisler(i).MessageId = Sabitler.CInt_(reader("MessageId"), 0)
                                            YsSiparisler(i).RestaurantName = reader("RestaurantName")
                                            YsSiparisler(i).RestaurantCatalog = reader("RestaurantCatalog")
                                            YsSiparisler(i).RestaurantCategory = reader("RestaurantCategory")
                                            YsSiparisler(i).CustomerName = reader("CustomerName")
                                            YsSiparisler(i).CustomerId = reader("CustomerId")
                                            YsSiparisler(i).PaymentNote = reader("PaymentNote")
                                            YsSiparisler(i).OrderTotal = reader("OrderTotal")
                                            YsSiparisler(i).CustomerPhone = reader("CustomerPhone")
                                            YsSiparisler(i).CustomerPhone2 = reader("CustomerPhone2")
                                            YsSiparisler(i).City = reader("City")
                                            YsSiparisler(i).Region = reader("Region")
                                            YsSiparisler(i).Address = reader("Address")
                                            YsSiparisler(i).AddressDescription = reader("AddressDescription")
                                            YsSiparisler(i).OrderNote = reader("OrderNote")
                                            YsSiparisler(i).DeliveryTime = reader("DeliveryTime")
                                            YsSiparisler(i).AddressId = reader("AddressId")
                                    End Select
                                End If

                            End While
                        End Using
                    End If
                Next
                End Using
                e.Result = YsSiparisler
            Else
                e.Result = Nothing
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString()).WriteError(ex)
            e.Result = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' DoWork catches its own exceptions, so Result can be read here without checking Error. Only
    ''' entries whose OrderId is non-zero open the call form.
    ''' </summary>
    Private Sub YS_B_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles YEMEK_SEPETI_WORK.RunWorkerCompleted
        Dim YsSiparisler = DirectCast(e.Result, Dictionary(Of Integer, YsSiparis))
        If Not IsNothing(YsSiparisler) Then
            For i As Integer = 0 To YsSiparisler.Count - 1
                If Not IsNothing(YsSiparisler(i)) Then
                    If YsSiparisler(i).OrderId <> 0 Then
                        Sabitler.AramaFormunuAc(YsSiparisler(i).CustomerPhone, YsSiparisler(i))
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub YemekSepeti_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles YS_KAPALI.ItemClick, YS_ACIK.ItemClick, YS_YOGUN.ItemClick
        YemekSepetiStatusChange(TryCast(sender, DevExpress.XtraEditors.TileItem))
    End Sub

    ''' <summary>
    ''' The tile's Tag selects the state: 0 is closed, 1 is busy and 2 is open. Example: Tag 1 shows
    ''' YS_YOGUN_YAP, sends HugeDemand and checks YS_YOGUN. A Tag outside 0 to 2 sends nothing, so
    ''' YSDurum stays -1.
    ''' </summary>
    Private Sub YemekSepetiStatusChange(I As DevExpress.XtraEditors.TileItem)
        Try
            Dim MT As String = ""
            Dim durum = Sabitler.CInt_(I.Tag, 0)
            Select Case durum
                Case 0
                    MT = "YS_KAPALI_YAP"
                Case 1
                    MT = "YS_YOGUN_YAP"
                Case 2
                    MT = "YS_ACIK_YAP"
            End Select
            Using SorMesajciFrm
                SorMesajciFrm.MesajMetni = MT
                SorMesajciFrm.ShowDialog()
                If SorMesajciFrm.DialogResult = DialogResult.OK Then

                    ' YSDurum takes the state of any shop that answers "OK", so one success is
                    ' enough to move the tiles. If none answers "OK", it stays -1, no tile
                    ' changes, and Status is left as it was.
                    Dim YSDurum As Integer = -1
                    Dim sonuc As String

                    Dim t = New IntegrationSoapClient()

                    ' Every shop gets the same state, and the replies from all of them are
                    ' collected before any tile changes.
                    For Each Dukkan As YsDukkan In Sabitler.YemekSepetiDukkans
                        Dim c As New AuthHeader With {.UserName = Dukkan.KullanciAdi, .Password = Dukkan.Sifre}

                        Select Case Sabitler.CInt_(I.Tag, 0)
                            Case 0
                                sonuc = t.UpdateRestaurantState(c, Sabitler.YsCatalogName, Sabitler.YsCategoryName, RestaurantStates.Closed)
                                If sonuc = "OK" Then
                                    YSDurum = 0
                                End If
                            Case 1
                                sonuc = t.UpdateRestaurantState(c, Sabitler.YsCatalogName, Sabitler.YsCategoryName, RestaurantStates.HugeDemand)
                                If sonuc = "OK" Then
                                    YSDurum = 1
                                End If
                            Case 2
                                sonuc = t.UpdateRestaurantState(c, Sabitler.YsCatalogName, Sabitler.YsCategoryName, RestaurantStates.Open)
                                If sonuc = "OK" Then
                                    YSDurum = 2
                                End If
                        End Select
                    Next
                    Select Case YSDurum
                        Case 0
                            YS_ACIK.Checked = False
                            YS_KAPALI.Checked = True
                            YS_YOGUN.Checked = False
                        Case 1
                            YS_ACIK.Checked = False
                            YS_KAPALI.Checked = False
                            YS_YOGUN.Checked = True
                        Case 2
                            YS_ACIK.Checked = True
                            YS_KAPALI.Checked = False
                            YS_YOGUN.Checked = False
                    End Select
                    If YSDurum <> -1 Then
                    ' The saved Status goes only to the YS_RestaurantList row that is joined to
                    ' the current Lokasyon.
                    Sabitler.DblLocal.SaveRow("UPDATE YS_RestaurantList SET Status = " & YSDurum & " FROM YS_RestaurantList AS Y INNER JOIN LOKASYON AS L ON Y.ID =L.YS_RestaurantList WHERE L.ID=" & Sabitler.Lokasyon, True)
                    End If

                End If
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString()).WriteError(ex)
        End Try

    End Sub

    Private Sub NORSATIA_ACIK_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles NORSATIA_YOGUN.ItemClick, NORSATIA_ACIK.ItemClick, NORSATIA_KAPALI.ItemClick
        ' The clicked tile's Tag gives the state code passed on, using the same 0, 1 and 2 mapping
        ' as the YemekSepeti tiles.
        NorsatiaStatusChange(Sabitler.CInt_(TryCast(sender, DevExpress.XtraEditors.TileItem).Tag, 0))
    End Sub

    Private Sub NorsatiaStatusChange(I As Integer)
        Try
            Dim MT As String = ""
            Dim durum = I
            Select Case durum
                Case 0
                    MT = "NORSATIA_KAPALI_YAP"
                Case 1
                    MT = "NORSATIA_YOGUN_YAP"
                Case 2
                    MT = "NORSATIA_ACIK_YAP"
            End Select
            Using SorMesajciFrm
                SorMesajciFrm.MesajMetni = MT
                SorMesajciFrm.ShowDialog()
                If SorMesajciFrm.DialogResult = DialogResult.OK Then
                    ' The tiles and NORSATIA_STATUS change only when CompanyStatus reports success.
                    If NorsatiaPaketSync.GetInstance.CompanyStatus(I) Then
                        Select Case I
                            Case 0
                                NORSATIA_ACIK.Checked = False
                                NORSATIA_KAPALI.Checked = True
                                NORSATIA_YOGUN.Checked = False
                            Case 1
                                NORSATIA_ACIK.Checked = False
                                NORSATIA_KAPALI.Checked = False
                                NORSATIA_YOGUN.Checked = True
                            Case 2
                                NORSATIA_ACIK.Checked = True
                                NORSATIA_KAPALI.Checked = False
                                NORSATIA_YOGUN.Checked = False
                        End Select
                        ' The statement has no WHERE clause, so every row of FIRMASABITLERI gets
                        ' the new NORSATIA_STATUS.
                        Sabitler.DblLocal.SaveRow("UPDATE FIRMASABITLERI SET NORSATIA_STATUS = " & I, True)
                    End If
                End If
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString()).WriteError(ex)
        End Try
    End Sub

End Class
