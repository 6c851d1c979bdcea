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
        If _indirlenTutar <> 0 AndAlso Sabitler.CDec_(TahsilatDovizKur.Text, 0D) <> 0D Then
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
        bn.Text = "."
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

End Class
