' Shows translated alert popups for a fixed set of message kinds and logs each text it shows.
' ShowMessage, and the Mesajiver overload that takes a sound file, build a CustomAlertControl; the
' shorter Mesajiver overload builds a DevExpress AlertControl with its own fonts and colors. For
' each kind a title and a text key are picked. The key, the caller's texts and the format values
' then pass through Sabitler.Dil.Cevir and are joined into one body. Every alert's BeforeFormShow
' goes to BeforeFormShoww, which places the form by _konum. Because that field and the callbacks
' live on the instance, the most recent call's values apply to any alert still waiting to show or
' be clicked.
Imports DevExpress.XtraBars.Alerter
Imports System.Drawing

Public Class Mesajci
    Implements IDisposable

    ''' <summary>
    ''' Values run from 0 to 15 in order. The alias members below reuse those values, and members
    ''' with no initializer continue from the last alias, so Kasaeksibakiyeveremez is 16, Gul 18 and
    ''' Hareketlikartsilinemez 20. VB names are case-insensitive, so callers writing Bosgecilemez,
    ''' Hata, Kisitli or Diger reach BOSGECILEMEZ, HATA, KISITLI and DIGER without needing an alias.
    ''' </summary>
    Public Enum MesajTuru
        KAYIT_YAPILDI
        KAYIT_YAPILA_MADI
        KAYIT_SILINDI
        KAYITSILIN_EME_DI
        BOSGECILEMEZ
        HATA
        SQL_BALANTISORUNU
        KISITLI
        RISKLIMITI_ASILDI
        AYLIKLIMITI_ASILDI
        GUNLUKLIMITI_ASILDI
        RISKLIMITI_ASILDI_KAYIT_YAPILMADI
        DIGER
        GRUP_DISI_SATIS
        DATA_SORUNU
        SATIS_DISI_URUN
        ' the names Mesajiver's callers use (joined from Mesajci.2.vb): the same kinds under their other spelling, then its own kinds
        Kayityapildi = KAYIT_YAPILDI
        Kayityapilamadi = KAYIT_YAPILA_MADI
        Kayitsilindi = KAYIT_SILINDI
        Kayitsilinemedi = KAYITSILIN_EME_DI
        SqlBalantisorunu = SQL_BALANTISORUNU
        RisklimitiAsildi = RISKLIMITI_ASILDI
        AyliklimitiAsildi = AYLIKLIMITI_ASILDI
        GunluklimitiAsildi = GUNLUKLIMITI_ASILDI
        RisklimitiAsildiKayitYapilmadi = RISKLIMITI_ASILDI_KAYIT_YAPILMADI
        GrupDisiSatis = GRUP_DISI_SATIS
        DataSorunu = DATA_SORUNU
        SatisDisiUrun = SATIS_DISI_URUN
        Kasaeksibakiyeveremez
        Bankaeksibakiyeveremez
        Gul
        Uzul
        Hareketlikartsilinemez
    End Enum

    ''' <summary>
    ''' Read by BeforeFormShoww, where ALTTA and any unlisted value fall into the bottom-centre
    ''' case. The Ustte default in Mesajiver resolves to USTTE because names are case-insensitive.
    ''' </summary>
    Public Enum MesajKonumu
        USTTE
        ORTADA
        ALTTA
        SAG_UST
    End Enum

    ''' <summary>
    ''' Position requested by the latest call on this instance, read later when a form is about to
    ''' show.
    ''' </summary>
    Private _konum As MesajKonumu
    ''' <summary>
    ''' Each callback field is overwritten on every ShowMessage call, set to Nothing when the caller
    ''' passes none. A new call therefore replaces the callbacks of an earlier alert that has not
    ''' been clicked yet.
    ''' </summary>
    Dim _closeCallBack As Action(Of AlertForm)
    Dim _beforeShowCallBack As Action(Of AlertForm)
    Dim _dokununcaCallBack As Action(Of AlertForm)
    ''' <summary>
    ''' Set to True when any alert from ShowMessage starts closing; the shown code never sets it
    ''' back to False.
    ''' </summary>
    Public Kapandi As Boolean
    ''' <summary>
    ''' Stores the position and callbacks, builds the alert with autoFormDelay, wires the show and
    ''' close handlers, and then picks title, text key and style in the If chain. Kinds the chain
    ''' does not list, such as Kasaeksibakiyeveremez, Gul and Uzul, keep the " ! ! ! " title, no
    ''' text key and no style call. Any exception inside is logged and not rethrown, so the caller
    ''' never learns that the alert failed.
    ''' </summary>
    Public Sub ShowMessage(tur As MesajTuru, Optional mesajEki As String = "", Optional ekMesaj As String = "", Optional ses As Boolean = False, Optional autoFormDelay As Integer = 2000, Optional ByVal sFormat0 As String = "", Optional ByVal sFormat1 As String = "", Optional ByVal sFormat2 As String = "", Optional konum As MesajKonumu = MesajKonumu.USTTE, Optional sesDosyasi As String = "", Optional action As Action(Of AlertForm) = Nothing, Optional beforeShow As Action(Of AlertForm) = Nothing, Optional dokununca As Action(Of AlertForm) = Nothing)
        Try
            _konum = konum
            _closeCallBack = action
            _beforeShowCallBack = beforeShow
            _dokununcaCallBack = dokununca
            Dim mesaj As String = String.Empty
            Dim baslik As String = " ! ! ! "
            Dim alert As New CustomAlertControl(autoFormDelay)
            AddHandler alert.BeforeFormShow, New AlertFormEventHandler(AddressOf BeforeFormShoww)
            AddHandler alert.FormClosing, New AlertFormClosingEventHandler(AddressOf ClosingForm)
            ' Error kinds force ses to True whatever the caller passed.
            ' RISKLIMITI_ASILDI_KAYIT_YAPILMADI, DIGER and the two success kinds keep the caller's
            ' value. This kind also replaces the caller's delay with 4000 ms.
            If tur = MesajTuru.KAYIT_YAPILA_MADI Then
                ses = True
                mesaj = "save_error"
                baslik = "DIKKAT"
                alert.AutoFormDelay = 4000
                alert.Danger()
            ElseIf tur = MesajTuru.KAYIT_YAPILDI Then
                mesaj = "save_ok"
                baslik = ":)"
                alert.Succes()
            ElseIf tur = MesajTuru.KAYIT_SILINDI Then
                mesaj = "save_delete"
                baslik = ":)"
                alert.Succes()
            ElseIf tur = MesajTuru.KAYITSILIN_EME_DI Then
                ses = True
                mesaj = "save_delete_error"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.BOSGECILEMEZ Then
                ses = True
                mesaj = "bosgecilemez"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.HATA Then
                ' HATA and DATA_SORUNU have no text key, so their body is only the caller's
                ' mesajEki and ekMesaj.
                ses = True
                mesaj = String.Empty
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.SQL_BALANTISORUNU Then
                ses = True
                mesaj = "connectionyok"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.KISITLI Then
                ses = True
                mesaj = "kisitli"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.RISKLIMITI_ASILDI Then
                ses = True
                mesaj = "risklimiti_asildi"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.RISKLIMITI_ASILDI_KAYIT_YAPILMADI Then
                mesaj = "risklimiti_asildi_kayit_yapilmadi"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.GRUP_DISI_SATIS Then
                ses = True
                mesaj = "grup_disi_satis"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.SATIS_DISI_URUN Then
                ses = True
                mesaj = "satis_disi_urun"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.DIGER Then
                ' DIGER gets the warning title but calls Succes and has no text key.
                baslik = "DIKKAT"
                alert.Succes()
            ElseIf tur = MesajTuru.AYLIKLIMITI_ASILDI Then
                ses = True
                mesaj = "ayliklimiti_asildi"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.GUNLUKLIMITI_ASILDI Then
                ses = True
                mesaj = "gunluklimiti_asildi"
                baslik = "DIKKAT"
                alert.Danger()
            ElseIf tur = MesajTuru.DATA_SORUNU Then
                ses = True
                baslik = "DIKKAT"
                alert.Danger()
            End If

            ' A non-blank key text is translated and ends with CRLF, so the caller's text starts
            ' on its own line.
            If Not String.IsNullOrWhiteSpace(mesaj) Then
                mesaj = Sabitler.Dil.Cevir(mesaj, True) & vbCrLf
            End If

            If Not String.IsNullOrWhiteSpace(mesajEki) Then
                mesajEki = Sabitler.Dil.Cevir(mesajEki, True)
                ' Format values are used only from the left: all three, the first two, or the
                ' first alone. A value after a blank one is ignored; for example, sFormat0 and
                ' sFormat2 set with sFormat1 blank takes the single-value branch. If mesajEki has
                ' more placeholders than the values supplied, String.Format throws, the Catch logs
                ' it, and no alert is shown.
                If String.IsNullOrWhiteSpace(sFormat0) Then
                    mesajEki &= vbCrLf
                ElseIf Not String.IsNullOrWhiteSpace(sFormat0) AndAlso Not String.IsNullOrWhiteSpace(sFormat1) AndAlso Not String.IsNullOrWhiteSpace(sFormat2) Then
                    sFormat0 = Sabitler.Dil.Cevir(sFormat0, True)
                    sFormat1 = Sabitler.Dil.Cevir(sFormat1, True)
                    sFormat2 = Sabitler.Dil.Cevir(sFormat2, True)
                    ' With mesajEki "{0} / {1} / {2}" and values A, B and C, and Cevir returning
                    ' them unchanged, the result is "A / B / C" followed by CRLF.
                    mesajEki = String.Format(mesajEki, sFormat0, sFormat1, sFormat2) & vbCrLf
                ElseIf Not String.IsNullOrWhiteSpace(sFormat0) AndAlso Not String.IsNullOrWhiteSpace(sFormat1) Then
                    sFormat0 = Sabitler.Dil.Cevir(sFormat0, True)
                    sFormat1 = Sabitler.Dil.Cevir(sFormat1, True)
                    mesajEki = String.Format(mesajEki, sFormat0, sFormat1) & vbCrLf

                ElseIf Not String.IsNullOrWhiteSpace(sFormat0) Then
                    sFormat0 = Sabitler.Dil.Cevir(sFormat0, True)
                    mesajEki = String.Format(mesajEki, sFormat0) & vbCrLf
                End If
            End If

            ' ekMesaj is appended last with no line break. For SQL_BALANTISORUNU with mesajEki
            ' "x", the body is Cevir("connectionyok") CRLF, then Cevir("x") CRLF, then the
            ' translated ekMesaj.
            If Not String.IsNullOrWhiteSpace(ekMesaj) Then
                ekMesaj = Sabitler.Dil.Cevir(ekMesaj, True)
            End If

            If Not String.IsNullOrWhiteSpace(baslik) Then
                ' The title goes through Cevir with False as its second argument, while all the
                ' texts pass True.
                baslik = Sabitler.Dil.Cevir(baslik, False) & vbCrLf
            End If

            ' sesDosyasi defaults to an empty string, which is handed to SesVer as it is.
            If ses Then
                SesVerEnt.GetInstance.SesVer(sesDosyasi)
            End If
            ' Registered before Show_, so that a click on the alert reaches MesajaDokundu and the
            ' stored callbacks.
            AddHandler alert.AlertClick, AddressOf MesajaDokundu

            ' Show an alert window.
            alert.Show_(baslik, mesaj & mesajEki & ekMesaj)
            ' Logs the same four parts joined by " - " and converted to plain text by
            ' HtmlToPlainText. This line runs only if Show_ returned without throwing.
            Sabitler.GetLog(GetType(Mesajci).ToString()).WriteLog(Sabitler.HtmlToPlainText(baslik & " -  " & mesaj & " - " & mesajEki & " - " & ekMesaj, True))
        Catch ex As Exception
            Sabitler.GetLog(GetType(Mesajci).ToString()).WriteLog(ex.ToString())
        End Try
    End Sub

    Private Sub ClosingForm(sender As Object, e As AlertFormClosingEventArgs)
        ' Wired only for alerts built by ShowMessage; the short Mesajiver overload does not
        ' subscribe to FormClosing.
        Kapandi = True
    End Sub

    ''' <summary>
    ''' The action and dokununca callbacks run when the alert is clicked, not when it closes.
    ''' </summary>
    Private Sub MesajaDokundu(sender As Object, e As AlertClickEventArgs)
        ' The action callback runs before dokununca. This handler does not close the form itself,
        ' unlike the click handler in the short Mesajiver overload.
        If Not IsNothing(_closeCallBack) Then
            _closeCallBack.Invoke(e.AlertForm)
        End If
        If Not IsNothing(_dokununcaCallBack) Then
            _dokununcaCallBack.Invoke(e.AlertForm)
        End If
    End Sub

    Public Sub BeforeFormShoww(sender As Object, e As AlertFormEventArgs)
        ' Opacity is set before the callback runs, so the callback can still change it.
        e.AlertForm.OpacityLevel = 1
        ' The callback runs before the position is computed, so any width it gives the form is the
        ' width SAG_UST uses. Alerts from the short Mesajiver overload also pass through here and
        ' run whatever beforeShow an earlier ShowMessage left stored.
        If Not IsNothing(_beforeShowCallBack) Then
            _beforeShowCallBack.Invoke(e.AlertForm)
        End If
        ' Only the primary screen is used. On a 1920x1080 screen, USTTE gives (910, 0), ORTADA
        ' (910, 490), the bottom case (910, 980), and SAG_UST with a 300-pixel-wide form gives
        ' (1580, 40).
        If _konum = MesajKonumu.USTTE Then
            e.Location = New Point((Screen.PrimaryScreen.Bounds.Width - 100) \ 2, 0)
        ElseIf _konum = MesajKonumu.ORTADA Then
            e.Location = New Point((Screen.PrimaryScreen.Bounds.Width - 100) \ 2, (Screen.PrimaryScreen.Bounds.Height - 100) \ 2)
        ElseIf _konum = MesajKonumu.SAG_UST Then
            e.Location = New Point(Screen.PrimaryScreen.Bounds.Width - e.AlertForm.Width - 40, 40)
        Else
            e.Location = New Point((Screen.PrimaryScreen.Bounds.Width - 100) \ 2, Screen.PrimaryScreen.Bounds.Height - 100)
        End If
        ' Processes pending window messages before the form appears.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs the overload with True and tells the garbage collector not to run a finalizer for
        ' this object.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean = False
    ''' <summary>
    ''' This method does the actual work of disposing of all resources used by the class.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only records the first call; later calls find the flag already set and do nothing.
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
    ' joined from Mesajci.2.vb (left-out copy): members the built program calls

    ''' <summary>
    ''' Mesajiver as the callers that name a sound file (and the alert actions) call it: the same
    ''' arguments as ShowMessage, which shows it.
    ''' </summary>
    Public Sub Mesajiver(tur As MesajTuru, mesajEki As String, ekMesaj As String, ses As Boolean, autoFormDelay As Integer, sFormat0 As String, sFormat1 As String, sFormat2 As String, mesajinKonumu As MesajKonumu, sesDosyasi As String, Optional action As Action(Of AlertForm) = Nothing, Optional beforeShow As Action(Of AlertForm) = Nothing)
        ' Every parameter up to sesDosyasi is required, so a call with ten or more arguments binds
        ' here and one with nine or fewer binds to the overload below. No dokununca is passed, so
        ' ShowMessage stores Nothing for it and only action runs on a click.
        ShowMessage(tur, mesajEki, ekMesaj, ses, autoFormDelay, sFormat0, sFormat1, sFormat2, mesajinKonumu, sesDosyasi, action, beforeShow)
    End Sub

    ''' <summary>
    ''' Builds a new AlertControl on each call and stores no callbacks. It handles the kinds
    ''' ShowMessage leaves out, namely Kasaeksibakiyeveremez, Bankaeksibakiyeveremez,
    ''' Hareketlikartsilinemez, Gul and Uzul, alongside the shared ones.
    ''' </summary>
    Public Sub Mesajiver(ByVal tur As MesajTuru, Optional ByVal mesajEki As String = "", Optional ByVal ekMesaj As String = "", Optional ByVal ses As Boolean = False, Optional ByVal autoFormDelay As Integer = 2000, Optional ByVal sFormat0 As String = "", Optional ByVal sFormat1 As String = "", Optional ByVal sFormat2 As String = "", Optional mesajinKonumu As MesajKonumu = MesajKonumu.Ustte)
        Try
            _konum = mesajinKonumu
            Dim sAdd As String = ""
            Dim sBaslik As String = " ! ! ! "
            Dim alertControl As New DevExpress.XtraBars.Alerter.AlertControl
            ' Font sizes are in points: 16 for the title and 12 for the body.
            alertControl.AppearanceCaption.Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold, GraphicsUnit.Point, CType(162, Byte))
            alertControl.AppearanceCaption.Options.UseFont = True
            alertControl.AppearanceText.Font = New Font("Segoe UI Semibold", 12, FontStyle.Regular, GraphicsUnit.Point, CType(162, Byte))
            alertControl.AppearanceText.Options.UseFont = True
            alertControl.AutoFormDelay = autoFormDelay
            ' TopRight is the control's own placement, but BeforeFormShoww then sets the location
            ' from _konum.
            alertControl.FormLocation = DevExpress.XtraBars.Alerter.AlertFormLocation.TopRight
            alertControl.FormMaxCount = 3
            alertControl.FormShowingEffect = DevExpress.XtraBars.Alerter.AlertFormShowingEffect.SlideHorizontal

            alertControl.AllowHtmlText = True
            alertControl.ShowPinButton = False
            alertControl.AutoHeight = True

            ' Black stays the caption color for kinds the chain does not recolor, such as Gul.
            ' Warnings switch it to red and the save and delete successes to dark green.
            alertControl.AppearanceCaption.ForeColor = Color.Black
            AddHandler alertControl.BeforeFormShow, New DevExpress.XtraBars.Alerter.AlertFormEventHandler(AddressOf BeforeFormShoww)
            ' Uses the same title and key choices as ShowMessage for the shared kinds, with the
            ' caption color taking the place of its style calls. Kayityapilamadi again replaces
            ' the caller's delay with 4000 ms.
            If tur = MesajTuru.Kayityapilamadi Then
                ses = True
                sAdd = "save_error"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
                alertControl.AutoFormDelay = 4000
            ElseIf tur = MesajTuru.Kayityapildi Then
                sAdd = "save_ok"
                sBaslik = ":)"
                alertControl.AppearanceCaption.ForeColor = Color.DarkGreen
            ElseIf tur = MesajTuru.Kayitsilindi Then
                sAdd = "save_delete"
                sBaslik = ":)"
                alertControl.AppearanceCaption.ForeColor = Color.DarkGreen
            ElseIf tur = MesajTuru.Kayitsilinemedi Then
                ses = True
                sAdd = "save_delete_error"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.Bosgecilemez Then
                ses = True
                sAdd = "bosgecilemez"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.Hata Then
                ses = True
                sAdd = ""
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.SqlBalantisorunu Then
                ses = True
                sAdd = "connectionyok"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.Kisitli Then
                ses = True
                sAdd = "kisitli"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.RisklimitiAsildi Then
                ses = True
                sAdd = "risklimiti_asildi"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.Kasaeksibakiyeveremez Then
                ses = True
                sAdd = "kasaeksibakiyeveremez"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.RisklimitiAsildiKayitYapilmadi Then
                sAdd = "risklimiti_asildi_kayit_yapilmadi"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.Bankaeksibakiyeveremez Then
                ses = True
                sAdd = "bankaeksibakiyeveremez"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.Hareketlikartsilinemez Then
                ses = True
                sAdd = "hareketlikartsilinemez"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.GrupDisiSatis Then
                ses = True
                sAdd = "grup_disi_satis"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.SatisDisiUrun Then
                ses = True
                sAdd = "satis_disi_urun"
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            ElseIf tur = MesajTuru.Diger Then
                sBaslik = "DIKKAT"
                alertControl.AppearanceCaption.ForeColor = Color.Red
            ElseIf tur = MesajTuru.Gul Then
                sBaslik = ":)"
            ElseIf tur = MesajTuru.Uzul Then
                ses = True
                sBaslik = "DIKKAT"
                alertControl.AppearanceCaption.ForeColor = Color.Red
            ElseIf tur = MesajTuru.AyliklimitiAsildi Then
                ses = True
                sAdd = "ayliklimiti_asildi"
                sBaslik = "DIKKAT"
                alertControl.AppearanceCaption.ForeColor = Color.Red
            ElseIf tur = MesajTuru.GunluklimitiAsildi Then
                ses = True
                sAdd = "gunluklimiti_asildi"
                sBaslik = "DIKKAT"
                alertControl.AppearanceCaption.ForeColor = Color.Red
            ElseIf tur = MesajTuru.DataSorunu Then
                ses = True
                alertControl.AppearanceCaption.ForeColor = Color.Red
                sBaslik = "DIKKAT"
            End If


            ' Comparing with "" treats Nothing as empty, as VB string equality does. Unlike in
            ' ShowMessage, a whitespace-only mesajEki or format value counts as present here.
            If sAdd.Trim <> "" Then
                sAdd = Sabitler.Dil.Cevir(sAdd, True) & vbNewLine
            End If

            If mesajEki <> "" Then
                mesajEki = Sabitler.Dil.Cevir(mesajEki, True)
                If sFormat0 = "" Then
                    mesajEki = mesajEki & vbNewLine
                ElseIf [sFormat0] <> "" AndAlso [sFormat1] <> "" AndAlso [sFormat2] <> "" Then
                    sFormat0 = Sabitler.Dil.Cevir(sFormat0, True)
                    sFormat1 = Sabitler.Dil.Cevir(sFormat1, True)
                    sFormat2 = Sabitler.Dil.Cevir(sFormat2, True)
                    mesajEki = String.Format(mesajEki, sFormat0, sFormat1, sFormat2) & vbNewLine
                ElseIf [sFormat0] <> "" AndAlso [sFormat1] <> "" Then
                    sFormat0 = Sabitler.Dil.Cevir(sFormat0, True)
                    sFormat1 = Sabitler.Dil.Cevir(sFormat1, True)
                    mesajEki = String.Format(mesajEki, sFormat0, sFormat1) & vbNewLine
                ElseIf [sFormat0] <> "" Then
                    sFormat0 = Sabitler.Dil.Cevir(sFormat0, True)
                    mesajEki = String.Format(mesajEki, sFormat0) & vbNewLine
                End If
            End If

            If ekMesaj <> "" Then
                ekMesaj = Sabitler.Dil.Cevir(ekMesaj, True)

            End If

            If sBaslik.Trim <> "" Then
                sBaslik = Sabitler.Dil.Cevir(sBaslik, False) & vbNewLine
            End If
            ' Plays the sound through Sabitler.SesVer with no file, whereas ShowMessage passes
            ' sesDosyasi on.
            If ses Then
                Sabitler.SesVer()
            End If

            ' A click closes the alert at once, and no callbacks run.
            AddHandler alertControl.AlertClick, Sub(sender As Object, e As AlertClickEventArgs) e.AlertForm.Close()
            Dim info As New DevExpress.XtraBars.Alerter.AlertInfo(sBaslik, sAdd & mesajEki & ekMesaj)
            alertControl.Show(Nothing, info)
            ' Unlike in ShowMessage, a failure anywhere above is swallowed by the empty Catch and
            ' nothing is written to the log.
            Sabitler.GetLog(GetType(Mesajci).ToString).WriteLog(Sabitler.HtmlToPlainText(sBaslik & " -  " & sAdd & " - " & mesajEki & " - " & ekMesaj, True))

        Catch ex As Exception

        End Try
    End Sub
End Class
