''' <summary>
''' Shows a short DevExpress alert popup for a message type, translated through Sabitler.Dil and
''' logged as plain text. Mesajiver builds a new AlertControl on each call and picks the caption,
''' colour, sound and resource text by MesajTuru. It also stores the requested position in _konum,
''' which BeforeFormShoww reads to move the form just before it appears. MesajaDokundu closes an
''' alert when it is clicked. Errors while building or showing the alert are logged and not passed
''' on to the caller.
''' </summary>
Public Class Mesajci
    Implements IDisposable
    ''' <summary>
    ''' Each kind chosen in Mesajiver sets the caption, colour and sound, and most also set a
    ''' resource key whose translation starts the text. Hata, Diger, Gul, Uzul and DataSorunu set no
    ''' key, so only the caller's texts appear for them.
    ''' </summary>
    Public Enum MesajTuru
        Kayityapildi
        Kayityapilamadi
        Kayitsilindi
        Kayitsilinemedi
        Bosgecilemez
        Hata
        SqlBalantisorunu
        Kisitli
        RisklimitiAsildi
        AyliklimitiAsildi
        GunluklimitiAsildi
        RisklimitiAsildiKayitYapilmadi
        Kasaeksibakiyeveremez
        Bankaeksibakiyeveremez
        Diger
        Gul
        Uzul
        Hareketlikartsilinemez
        GrupDisiSatis
        DataSorunu
        SatisDisiUrun
    End Enum
    ''' <summary>
    ''' Vertical placement applied in BeforeFormShoww. All three positions share the same x
    ''' coordinate.
    ''' </summary>
    Public Enum MesajKonumu
        Ustte
        Ortada
        Altta
    End Enum
    ''' <summary>
    ''' Last requested position, shared by all alerts of this instance. BeforeFormShoww uses
    ''' whatever the most recent Mesajiver call stored.
    ''' </summary>
    Private _konum As MesajKonumu
#Region "Ses"

    ''' <summary>
    ''' The defaults are a black caption reading ' ! ! ! ', the caller's sound choice and the given
    ''' delay in milliseconds. The branches below override them per type. Each call creates its own
    ''' AlertControl and attaches its own handlers to it.
    ''' </summary>
    Public Sub Mesajiver(ByVal tur As MesajTuru, Optional ByVal mesajEki As String = "", Optional ByVal ekMesaj As String = "", Optional ByVal ses As Boolean = False, Optional ByVal autoFormDelay As Integer = 2000, Optional ByVal sFormat0 As String = "", Optional ByVal sFormat1 As String = "", Optional ByVal sFormat2 As String = "", Optional mesajinKonumu As MesajKonumu = MesajKonumu.Ustte)
        Try
            _konum = mesajinKonumu
            Dim sAdd As String = ""
            Dim sBaslik As String = " ! ! ! "
            Dim alertControl As New DevExpress.XtraBars.Alerter.AlertControl
            alertControl.AppearanceCaption.Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold, GraphicsUnit.Point, CType(162, Byte))
            alertControl.AppearanceCaption.Options.UseFont = True
            alertControl.AppearanceText.Font = New Font("Segoe UI Semibold", 12, FontStyle.Regular, GraphicsUnit.Point, CType(162, Byte))
            alertControl.AppearanceText.Options.UseFont = True
            alertControl.AutoFormDelay = autoFormDelay
            alertControl.FormLocation = DevExpress.XtraBars.Alerter.AlertFormLocation.TopRight
            alertControl.FormMaxCount = 3
            alertControl.FormShowingEffect = DevExpress.XtraBars.Alerter.AlertFormShowingEffect.SlideHorizontal

            alertControl.AllowHtmlText = True
            alertControl.ShowPinButton = False
            alertControl.AutoHeight = True

            alertControl.AppearanceCaption.ForeColor = Color.Black
            AddHandler alertControl.BeforeFormShow, New DevExpress.XtraBars.Alerter.AlertFormEventHandler(AddressOf BeforeFormShoww)
            ' Error kinds force the sound on regardless of the ses argument. Kayityapildi,
            ' Kayitsilindi, RisklimitiAsildiKayitYapilmadi, Diger and Gul keep the caller's
            ' choice. Only Kayityapilamadi lengthens the display, to 4000 ms.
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


            ' The resource key is replaced by its translation and ends with a line break, so it
            ' sits on its own line above the caller's text.
            If sAdd.Trim <> "" Then
                sAdd = Sabitler.Dil.Cevir(sAdd, True) & vbNewLine
            End If

            ' mesajEki is translated first and then used as the format string. Format arguments
            ' count only in order: with sFormat0 set, sFormat1 empty and sFormat2 set, only {0} is
            ' filled. A {1} or {2} left in the text then throws a FormatException, and the outer
            ' Catch logs it and drops the whole alert.
            If mesajEki <> "" Then
                mesajEki = Sabitler.Dil.Cevir(mesajEki, True)
                ' Without sFormat0 the translated text is used as it is, so braces in it are never
                ' treated as placeholders.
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

            ' The caption is translated with False as the second argument, unlike the texts above,
            ' and it also gets a trailing line break.
            If sBaslik.Trim <> "" Then
                sBaslik = Sabitler.Dil.Cevir(sBaslik, False) & vbNewLine
            End If
            If ses Then
                Sabitler.SesVer()
            End If

            ' Clicking the alert closes it at once instead of waiting for AutoFormDelay.
            AddHandler alertControl.AlertClick, AddressOf Me.MesajaDokundu
            ' The body is the resource text, then the formatted mesajEki, then ekMesaj.
            ' AllowHtmlText lets these carry HTML, and the log entry is converted to plain text.
            Dim info As New DevExpress.XtraBars.Alerter.AlertInfo(sBaslik, sAdd & mesajEki & ekMesaj)
            alertControl.Show(Nothing, info)
            Sabitler.GetLog(GetType(Mesajci).ToString).WriteLog(Sabitler.HtmlToPlainText(sBaslik & " -  " & sAdd & " - " & mesajEki & " - " & ekMesaj))

        Catch ex As Exception
            ' Any failure, including a bad format string, is only logged. The caller gets neither
            ' an alert nor an exception.
            Sabitler.GetLog(GetType(Mesajci).ToString).WriteLog(ex.ToString)
        End Try
    End Sub
    Private Sub MesajaDokundu(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Alerter.AlertClickEventArgs)
        e.AlertForm.Close()

    End Sub
    ''' <summary>
    ''' Replaces the TopRight location set on the control. x is the screen width minus 100, halved
    ''' with integer division. On a 1920x1080 primary screen x is 910, and y is 0 for Ustte, 490 for
    ''' Ortada and 980 for Altta.
    ''' </summary>
    Public Sub BeforeFormShoww(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Alerter.AlertFormEventArgs)
        If _konum = MesajKonumu.Ustte Then
            e.Location = New Point((Screen.PrimaryScreen.Bounds.Width - 100) \ 2, 0)

        ElseIf _konum = MesajKonumu.Ortada Then
            e.Location = New Point((Screen.PrimaryScreen.Bounds.Width - 100) \ 2, (Screen.PrimaryScreen.Bounds.Height - 100) \ 2)
        Else
            e.Location = New Point((Screen.PrimaryScreen.Bounds.Width - 100) \ 2, (Screen.PrimaryScreen.Bounds.Height - 100))
        End If
        ' Processes pending window messages before the form is shown.
        Application.DoEvents()
    End Sub

#End Region

#Region "IDisposable Support"
    ' To detect redundant calls
    Private _disposed As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only the flag is kept here. The alert controls created by Mesajiver are not tracked or
        ' released by this class.
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
