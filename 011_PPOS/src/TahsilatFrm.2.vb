Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only -1 or the value of Sabitler.KullaniciKasasi is kept; any other assignment stores 0.
    ''' Yeni writes the backing field directly, which skips this filter.
    ''' </summary>
    Public Property TahsilatiOtomatikKapatanKart As Long
        Get
            Return _tahsilatiOtomatikKapatanKart
        End Get
        Set(ByVal Value As Long)
            If (Value = -1 OrElse Value = Sabitler.KullaniciKasasi) Then
                _tahsilatiOtomatikKapatanKart = Value
            Else
                _tahsilatiOtomatikKapatanKart = 0
            End If
        End Set
    End Property


    ''' <summary>
    ''' Every assignment, including Yeni's reset to 0, also refreshes the collection-discount label.
    ''' </summary>
    Public Property IndirlenTutar As Decimal
        Get
            Return _indirlenTutar
        End Get
        Set(value As Decimal)
            _indirlenTutar = value
            TahsilatIndirimYazisi()
        End Set
    End Property


    Private Sub TahsilatIndirimYazisi()
        If _indirlenTutar <> 0 Then
            ' The discount is divided by the rate typed in TahsilatDovizKur and shown with
            ' YuvarlamasayisiAlt decimals. For example, 100 at a rate of 2 with two decimals shows
            ' 50.00, using the current culture's separators. A zero discount restores the default
            ' caption instead.
            TAHSILAT_INDIRIMI.Text = Sabitler.Yuvarla(_indirlenTutar / Sabitler.CDec_(TahsilatDovizKur.Text, 0D)).ToString("N" & Sabitler.YuvarlamasayisiAlt)
        Else
            TAHSILAT_INDIRIMI.Text = SabitTexList.GetInstance.TahsilatIndirimi
        End If
    End Sub


    ''' <summary>
    ''' Returns the milliseconds since Yeni restarted the stopwatch. It returns -1 when no
    ''' measurement is running, for example when logging is off or the result has already been
    ''' written.
    ''' </summary>
    Private Function AcilisOlcumAni() As Long
        Return If(_acilisSayaci.IsRunning, _acilisSayaci.ElapsedMilliseconds, -1L)
    End Function

    ''' <summary>
    ''' Writes at most one log line per opening. The first call stops the stopwatch, so any later
    ''' call in the same opening exits at once. Stage times below zero print as "-", and isinmis is
    ''' only printed for a first opening. The total is the time elapsed when the stopwatch stops.
    ''' </summary>
    Private Sub AcilisOlcumunuYaz(ByVal ilkAcilis As Boolean, ByVal isinmis As Boolean,
                                  ByVal loadAni As Long, ByVal kurulumAni As Long, ByVal gosterAni As Long)
        If Not _acilisSayaci.IsRunning Then Exit Sub
        _acilisSayaci.Stop()
        Dim fmt As Func(Of Long, String) = Function(an) If(an < 0, "-", an & "ms")
        Sabitler.GetLog(GetType(TahsilatFrm).ToString).WriteLog(
            "TAHSILAT_ACILIS" &
            " ilk=" & ilkAcilis.ToString &
            " isinmis=" & If(ilkAcilis, isinmis.ToString, "-") &
            " yeniLoad=" & fmt(loadAni) &
            " kurulum=" & fmt(kurulumAni) &
            " goster=" & fmt(gosterAni) &
            " toplam=" & fmt(_acilisSayaci.ElapsedMilliseconds))
    End Sub

    ''' <summary>
    ''' Resets all per-sale state so the form can be reused for the next sale without being rebuilt.
    ''' The opening-time stopwatch is restarted only when logging is enabled.
    ''' </summary>
    Public Sub Yeni()
        If Sabitler.GetLog.LogWrite Then _acilisSayaci.Restart()

        ' ######################################### BÜTÜN ROTATİF BURDA SIFIRLANACAK.

        Tahsilatlar = New List(Of Tahsilat)
        ' Goes through the property rather than the field so the discount label returns to its
        ' default caption.
        IndirlenTutar = 0
        PosEkranindaGeciciIskontoVarmi = False
        ' Remembers the previous customer's id before dropping the customer object, so it survives
        ' the reset.
        If Not IsNothing(Carii) Then
            _oncekiCariId = Carii.Id
            Carii = Nothing
        End If
        BelgeBilgi = New BelgeTipi
        VarsayilanBasimTipi = 0
        TahsilattakiGarsoniyeTutari = 0
        GelenBelgeTipiSabit = False
        ' Assigns the backing field directly, so the setter's -1 / user-till filter is not
        ' involved.
        _tahsilatiOtomatikKapatanKart = 0

        _tahsilatiOtomatikKapatanKart = 0


        GiderPusulasiYapilaMaz = False
        _posEkranindanGelenTutar = 0
        _geciciPosIskontoUstLimit = 0
        _klavyeNerde = "T"

        ' Every entry field is emptied so no value from the previous sale carries over into the
        ' new one.
        txtEmailTxt.Text = String.Empty
        txtFisNumarasiTxt.Text = String.Empty
        txtTahsilatTutari.Text = String.Empty
        txtPASAPORT_NO_TXT.Text = String.Empty
        txtParaUstuTutar.Text = String.Empty
        txtSeriNoTxt.Text = String.Empty
        txtParaTutari.Text = String.Empty
        txtVergiDairesiTxt.Text = String.Empty
        txtVergiNumarasiTxt.Text = String.Empty
        txtYerelParaUstu.Text = String.Empty
        txtTahsilIcinGelenTutar.Text = String.Empty
        txtMusteriAdiTxt.Text = String.Empty
        txtMusteriTipiLbl.Text = String.Empty
        txtENAZ_7_KAREKTER.Text = String.Empty
        txtONVEYA_11_KAREKTER.Text = String.Empty
        txtTELEFON.Text = String.Empty
        ' Always returns the form to its first tab.
        TABKONTROL.SelectedTabPageIndex = 0

    End Sub

    Public Sub Dumy()
    End Sub

    ''' <summary>
    ''' Lets setup run ahead of time. It does nothing unless an opening is pending and setup has not
    ''' yet run. Layout is suspended so the many control changes in IlkKurulum do not each trigger a
    ''' relayout.
    ''' </summary>
    Public Sub Isit()
        ' Yalnızca ilk açılış ertelenmiş ve kurulum henüz yapılmamışsa çalışır.
        If Not _yenmiAcildi OrElse _ilkKurulumYapildi Then Exit Sub
        Me.SuspendLayout()
        Try
            IlkKurulum()
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Per-opening preparation, which runs the one-time setup first if Isit has not already done
    ''' it. Clearing _yenmiAcildi at the end makes later Isit calls exit early.
    ''' </summary>
    Private Sub YeniAcildiIse()
        Me.SuspendLayout()
        Try
            If Not _ilkKurulumYapildi Then
                ' Kurulum henüz yapılmamışsa burada yapılır.
                IlkKurulum()
            End If
            ParaButonuYaziTipleriniAyarla()

            ' Rebinds the receipt-type and currency lookups with their default selections. The
            ' collection currency and the change currency share the same currency list.
            Sabitler.DblLocal.SetLookUpEditData(Sabitler.FisTipleriData, FisTipiTxt, Sabitler.DefaultFisTipi)
            Sabitler.DblLocal.SetLookUpEditData(Sabitler.DovizAldariData, TahsilatDoviz, Sabitler.DovizAdId)
            Sabitler.DblLocal.SetLookUpEditData(Sabitler.DovizAldariData, ParaUstuDoviz, Sabitler.DovizAdId)

            KartlariYerlestir()

            ' On screens up to 1024 wide, the form fills the width right of AcilanFormLeft at the
            ' top. For example, a width of 1024 with a left of 100 gives a 924-wide form at (100,
            ' 0). Wider screens get a centred 1024-wide form; on 1920x1080 with a height of 700,
            ' it sits at (448, 190).
            If Sabitler.ScreenW <= 1024 Then
                Me.Width = Sabitler.ScreenW - Sabitler.AcilanFormLeft
                Me.Location = New Drawing.Point(Sabitler.AcilanFormLeft, 0)
            Else
                Me.Width = 1024
                Me.Location = New Drawing.Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
            End If
        Finally
            Me.ResumeLayout()
        End Try
        _yenmiAcildi = False
    End Sub

    ''' <summary>
    ''' One-time setup: it applies the language, wires the amount validators and fills the cash
    ''' button captions.
    ''' </summary>
    Private Sub IlkKurulum()
        ' Bir kere çalışacak
        Sabitler.Dil.Change(Me)

        ' Removing the handlers before adding them keeps each one attached only once, even if this
        ' runs more than once.
        RemoveHandler txtTahsilatTutari.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
        RemoveHandler txtParaTutari.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
        RemoveHandler txtParaUstuTutar.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan

        AddHandler txtTahsilatTutari.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
        AddHandler txtParaTutari.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
        AddHandler txtParaUstuTutar.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan


        ' This key enters the decimal point.
        bn.Text = ".".ToString
        bn1.Text = Sabitler.PosPara1
        bn5.Text = Sabitler.PosPara5
        bn10.Text = Sabitler.PosPara10
        bn20.Text = Sabitler.PosPara20
        bn50.Text = Sabitler.PosPara50
        bn100.Text = Sabitler.PosPara100
        bn200.Text = Sabitler.PosPara200
        ' A fixed-amount button is shown only when its configured amount is positive. When S1 is
        ' hidden, ODEME_IPTAL spans two columns to fill the gap.
        If CInt(Sabitler.PosSabitTutar1) > 0 Then
            S1.Text = Sabitler.PosSabitTutar1
        Else
            S1.Visible = False
            S1.Enabled = False
            rakam_panel.SetColumnSpan(ODEME_IPTAL, 2)
        End If
        If CInt(Sabitler.PosSabitTutar2) > 0 Then
            S2.Text = Sabitler.PosSabitTutar2
        Else
            S2.Visible = False
            S2.Enabled = False
            ' When S2 is hidden, C spans two rows to fill its cell.
            rakam_panel.SetRowSpan(C, 2)
        End If

        ' This flag is set only after every step has succeeded, so a setup that throws is
        ' attempted again on the next opening.
        _ilkKurulumYapildi = True
    End Sub

    ' joined from TahsilatFrm.7.vb (left-out copy): members the built program calls
    Public GelenBelgeTipiSabit As Boolean = False ' Pos dan Yada Belgeden Gelen Sabit gibi FiLETREEKEN
    ''' <summary>
    ''' Starts at Sabitler.VarsayilanCari, so a previous customer id exists before any customer is
    ''' chosen.
    ''' </summary>
    Private _oncekiCariId As Long = Sabitler.VarsayilanCari

    Private ReadOnly _acilisSayaci As New Stopwatch()
    Private _yenmiAcildi As Boolean = True ' form ilk açıldığında varsayılan para üstü veya toplam tutar çıkıyora göre basılacak tuş
    Private taksitSayisiSorulur As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Two flags for one taxpayer: whether it uses e-invoices and whether it is registered locally.
    ''' Case 1 rejects an e-invoice user, and case 3 requires one.
    ''' </summary>
    Private Class Mukellef
        Public Efaturacimi As Boolean = False
        Public BizdeKayitlimi As Boolean = False

    End Class


    ''' <summary>
    ''' The all-ones number is accepted unless e-receipts are enabled and the grand total exceeds
    ''' the receipt limit. In that case the box is cleared and False is returned. The value
    ''' 22222222222 is always accepted. Any other number must pass Tcn or Vkn after trimming.
    ''' </summary>
    Private Function VergiNoCheck() As Boolean

        If txtVergiNumarasiTxt.Text.Trim = "11111111111" Then
            If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Pos_ekrani.Toplamlar.GenelToplam > YazarKasaUtil.FisLimiti Then
                txtVergiNumarasiTxt.Text = ""
                Return False
            Else
                Return True
            End If
        End If

        If txtVergiNumarasiTxt.Text.Trim = "22222222222" Then
            Return True
        End If

        Return Tcn(txtVergiNumarasiTxt.Text.Trim) OrElse Vkn(txtVergiNumarasiTxt.Text.Trim)

    End Function

    ''' <summary>
    ''' Same as VergiNoCheck except that the all-ones number is always rejected and 22222222222 gets
    ''' no exception, so it must pass Tcn or Vkn.
    ''' </summary>
    Private Function VergiNoCheckEFatura() As Boolean

        If txtVergiNumarasiTxt.Text.Trim = "11111111111" Then
            Return False
        End If


        Return Tcn(txtVergiNumarasiTxt.Text.Trim) OrElse Vkn(txtVergiNumarasiTxt.Text.Trim)

    End Function


    ''' <summary>
    ''' Enter and the box's button both run EmukellefKotrol; leaving the box runs it only while
    ''' _vergiNoEKontrolYapilmadi is True.
    ''' </summary>
    Private Sub txtVergiNumarasiTxt_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVergiNumarasiTxt.KeyDown
        If e.KeyCode = Keys.Enter Then
            EmukellefKotrol()
        End If

    End Sub

    Private Sub txtVergiNumarasiTxt_Leave(sender As Object, e As EventArgs) Handles txtVergiNumarasiTxt.Leave

        If _vergiNoEKontrolYapilmadi Then
            EmukellefKotrol()
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the customer name is unacceptable. In that case it also focuses the name
    ''' box, and it shows a message unless mesajVer is False. It may fill in the name as a side
    ''' effect.
    ''' </summary>
    Private Function MusteriAdEmpty(Optional mesajVer As Boolean = True) As Boolean

        Dim vergiNo As String = txtVergiNumarasiTxt.Text.Trim
        Dim musteriAdi As String = txtMusteriAdiTxt.Text.Trim
        ' Uses the POS grand total, not _posEkranindanGelenTutar. A total equal to the limit
        ' counts as under it.
        Dim fisLimitiAltinda As Boolean = Pos_ekrani.Toplamlar.GenelToplam <= YazarKasaUtil.FisLimiti

        ' vergiNo 10 haneden fazla ise bireylerde vergino ile ad birleşebiliyor

        If vergiNo.ExNotEmpty Then

            If musteriAdi.ExEmpty Then

                ' With the all-ones number and a total at or below the limit, an empty name is
                ' filled with "Muhtelif Müşteri" and accepted at once. Above the limit, the empty
                ' name is rejected.
                If vergiNo = "11111111111" AndAlso fisLimitiAltinda Then
                    txtMusteriAdiTxt.Text = "Muhtelif Müşteri"
                    Return False
                Else
                    MusteriAdBosMesaj(mesajVer)
                    Return True
                End If

            ElseIf vergiNo.Length > 10 Then

                ' Numbers longer than 10 characters need a full name. ParseFullName must return a
                ' valid model, and neither the first nor the last part may consist of a single
                ' repeated letter. For example, "Ali Yilmaz" passes and "Aaa Yilmaz" fails.
                Dim adSoyadModel = Utility.Util.ParseFullName(musteriAdi)

                If Not adSoyadModel.IsValid() Then
                    MusteriAdBosMesaj(mesajVer)
                    Return True
                End If
                If Utility.Util.TumHarflerAyni(adSoyadModel.FirstName) OrElse Utility.Util.TumHarflerAyni(adSoyadModel.LastName) Then
                    MusteriAdBosMesaj(mesajVer)
                    Return True
                End If
            End If
        End If

        ' This check applies whatever the tax number is. A name such as "xxxx", made of one
        ' repeated letter, is rejected.
        If Utility.Util.TumHarflerAyni(musteriAdi) Then
            MusteriAdBosMesaj(mesajVer)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Focuses the name box with the caret at the end even when the message is suppressed.
    ''' </summary>
    Private Sub MusteriAdBosMesaj(Optional mesajVer As Boolean = True)
        If mesajVer Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MUSTERI_AD_BOS")
        End If
        txtMusteriAdiTxt.SelectionStart = txtMusteriAdiTxt.Text.Length
        txtMusteriAdiTxt.Focus()
    End Sub

    ''' <summary>
    ''' The discount text is refreshed after a currency is picked, and focus then returns to the
    ''' money box.
    ''' </summary>
    Private Sub TahsilatDovizAd_Closed(sender As Object, e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles TahsilatDoviz.Closed
        TahsilatIndirimYazisi()
        txtParaTutari.Focus()
    End Sub

    ''' <summary>
    ''' Rate cache keyed by currency id. A rate of 1 is never stored, so it is fetched again on each
    ''' call.
    ''' </summary>
    Private ReadOnly _gosterimKurlari As Dictionary(Of Long, Decimal) = New Dictionary(Of Long, Decimal)

    ''' <summary>
    ''' Returns the cached rate when present. Otherwise it asks DblLocal.GetKur and caches the
    ''' result unless it equals 1.
    ''' </summary>
    Private Function GosterimKuru(dovizId As Long) As Decimal
        Dim kur As Decimal
        If _gosterimKurlari.TryGetValue(dovizId, kur) Then
            Return kur
        End If

        kur = DblLocal.GetKur(dovizId, 0)

        If kur <> 1 Then _gosterimKurlari(dovizId) = kur
        Return kur
    End Function


    ''' <summary>
    ''' Returns the tab control to its first page and calls TopMost(True) on CallerManeger as the
    ''' form closes.
    ''' </summary>
    Private Sub TahsilatFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        TABKONTROL.SelectedTabPageIndex = 0

        CallerManeger.GetInstance.TopMost(True)
    End Sub

    ''' <summary>
    ''' Key presses in the tax number box are filtered by NumberTextKeyPress.
    ''' </summary>
    Private Sub txtVergiNumarasiTxt_Properties_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVergiNumarasiTxt.KeyPress
        NumberTextKeyPress(txtVergiNumarasiTxt, e)
    End Sub

    ''' <summary>
    ''' The country list is loaded the first time the box becomes visible without a data source, and
    ''' it is not reloaded after that.
    ''' </summary>
    Private Sub UlkeTxt_VisibleChanged(sender As Object, e As EventArgs) Handles UlkeTxt.VisibleChanged

        If UlkeTxt.Visible AndAlso IsNothing(UlkeTxt.Properties.DataSource) Then
            DblLocal.SetSearchLookUpEditData(UlkerKodlarData, UlkeTxt)
        End If
    End Sub

    Private Sub D2_Click(sender As Object, e As EventArgs) Handles D2.Click
        MsgBox(D2.Text)
    End Sub
End Class
