''' <summary>
''' A pop-up action menu: each button stores its choice in the public SelectedEvent field and closes
''' the form, so the choice stays readable after the form closes. Before the form is shown, PaketMi,
''' MasaMi and AdisyonYazidimi are set from outside, and Buttons_Load uses them to enable, caption
''' and colour the lock and location buttons. Captions and permissions from Sabitler that do not
''' depend on this state are applied only once per instance, guarded by _yenimiAcildi. The
''' state-dependent parts are reapplied on every load. Dizaynmi marks a design request made from a
''' context menu, as distinct from a plain click on the same button.
''' </summary>
Public Class Buttons
    Public Enum ButtonsEvent
        BIRLESTIR
        LOKASYON_SEC
        KAPAT
        MASAYI_ISLEME_KAPAT
        MASAYI_ISLEME_AC
        MUTFAK_NOT
        MALI_ADISYON
        TAHSILAT_ICIN_SEC
        SON_FISI_TEKRAR_YAZ
    End Enum
    ''' <summary>
    ''' Defaults to KAPAT, so a form closed without any button, or through KLAVYE, reports the same
    ''' result as the close button.
    ''' </summary>
    Public SelectedEvent As ButtonsEvent = ButtonsEvent.KAPAT

    Public PaketMi As Boolean
    Public MasaMi As Boolean = False
    Public AdisyonYazidimi As Boolean = False
    Private _yenimiAcildi As Boolean = False
    Public Dizaynmi As Boolean = False
    Private Sub BIRLESTIR_Click(sender As Object, e As EventArgs) Handles BIRLESTIR.Click
        SelectedEvent = ButtonsEvent.BIRLESTIR
        Me.Close()
    End Sub

    Private Sub Buttons_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Cleared on each load so that a design flag from an earlier showing of the same
            ' instance does not carry over.
            Dizaynmi = False

            If _yenimiAcildi = False Then

                BIRLESTIR.Text = Sabitler.Dil.Cevir(BIRLESTIR.Name, False)
                MENU.Text = Sabitler.Dil.Cevir(MENU.Name, False)
                BIRLESTIR.Enabled = Sabitler.Yetki.Birlestir
                ' Uses the same permission test as the state block further down, so the lock
                ' button is visible only where that block can configure it.
                MasayiKitle.Visible = Sabitler.Yetki.MasaKilidiAcabilir AndAlso Not Sabitler.Yetki.AdisyonYazildigindaKitleme
                MasayiKitle.Text = Sabitler.Dil.Cevir(MasayiKitle.Name, False)
                DIZAYN.Text = Sabitler.Dil.Cevir(DIZAYN.Name, False)
                SON_FISI_TEKRAR_YAZ.Text = Sabitler.Dil.Cevir(SON_FISI_TEKRAR_YAZ.Name, False)
                TahsilatIcinSecBtn.Text = Sabitler.Dil.Cevir(TahsilatIcinSecBtn.Name, False)
                TahsilatIcinSecBtn.Enabled = Sabitler.Yetki.Parcala

                _yenimiAcildi = True

                If Not Sabitler.IsRestorant Then
                    MUTFAK_NOT.Enabled = False
                    MALI_ADISYON.Enabled = False
                    MUTFAK_NOT.Visible = False
                    MALI_ADISYON.Visible = False
                Else

                    MUTFAK_NOT.Text = Sabitler.Dil.Cevir(MUTFAK_NOT.Name, False)
                    MALI_ADISYON.Text = Sabitler.Dil.Cevir(MALI_ADISYON.Name, False)
                    MUTFAK_NOT.Enabled = Sabitler.Yetki.MutfakNot
                    MALI_ADISYON.Enabled = Sabitler.Yetki.MaliAdisyon

                End If

                ' The DIZAYN item lives in these context menus, so removing them hides design
                ' access from users without report rights and in non-restaurant mode.
                If Not Sabitler.Yetki.Rapor OrElse Not Sabitler.IsRestorant Then

                    MALI_ADISYON.ContextMenuStrip = Nothing
                    MUTFAK_NOT.ContextMenuStrip = Nothing

                End If

            End If


            If Sabitler.Yetki.AdisyonYazildigindaKitleme = False AndAlso Sabitler.Yetki.MasaKilidiAcabilir Then
                ' Tables always qualify, but parcel orders qualify only with parcel-service
                ' permission. Anything else leaves the button disabled and blue.
                If MasaMi OrElse (PaketMi AndAlso Sabitler.Yetki.PaketServis) Then

                    MasayiKitle.Enabled = True

                    ' With no receipt written, the button offers locking in crimson. Once a
                    ' receipt is written, it shows the "masayiIslemeAc" caption in green.
                    If AdisyonYazidimi = False Then
                        MasayiKitle.Text = Sabitler.Dil.Cevir(MasayiKitle.Name, False)
                        MasayiKitle.BackColor = Color.Crimson
                    Else
                        MasayiKitle.Text = Sabitler.Dil.Cevir("masayiIslemeAc", False)
                        MasayiKitle.BackColor = Color.MediumSeaGreen
                    End If

                Else
                    MasayiKitle.Enabled = False
                    MasayiKitle.BackColor = Color.CornflowerBlue
                End If
            End If

            ' For example, a SatirWidth of 400 gives a width of 445, and the top is set so the
            ' form's bottom edge sits 75 pixels above ScreenH.
            Me.Width = Sabitler.SatirWidth + 45
            Me.Top = Sabitler.ScreenH - Me.Height - 75
            Me.Left = Sabitler.AcilanFormLeft

            LokasyonSecimi.Enabled = Sabitler.Yetki.LokasyonSecimi
            LokasyonSecimi.Text = Sabitler.Dil.Cevir(LokasyonSecimi.Name, False)
            ' Location selection applies only to parcel orders, even when the permission allows
            ' it.
            If Not PaketMi Then LokasyonSecimi.Enabled = False


        Catch ex As Exception
            ' A failure is only logged, so the form still opens with whatever setup finished
            ' before the error.
            Sabitler.GetLog(Me.GetType().Name).WriteError(ex)
        End Try
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        SelectedEvent = ButtonsEvent.KAPAT
        Me.Close()
    End Sub

    Private Sub LokasyonSecimi_Click(sender As Object, e As EventArgs) Handles LokasyonSecimi.Click
        SelectedEvent = ButtonsEvent.LOKASYON_SEC
        Me.Close()
    End Sub

    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        Me.Close()
    End Sub

    Private Sub MasayiKitle_Click(sender As Object, e As EventArgs) Handles MasayiKitle.Click

        ' The chosen event depends on AdisyonYazidimi: a written receipt means the table is
        ' reopened, otherwise it is locked.
        If AdisyonYazidimi Then
            SelectedEvent = ButtonsEvent.MASAYI_ISLEME_AC
        Else
            SelectedEvent = ButtonsEvent.MASAYI_ISLEME_KAPAT
        End If

        Me.Close()
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click

        ' Late-bound: the sender is the DIZAYN menu item, its owner is the context menu, and
        ' SourceControl is the button that was right-clicked. Any other source name leaves the
        ' form open with nothing set.
        Dim s As String = sender.owner.SourceControl.name.ToString

        If s = "MALI_ADISYON" Then
            SelectedEvent = ButtonsEvent.MALI_ADISYON
            Dizaynmi = True
            Me.Close()
            Exit Sub
        End If

        If s = "MUTFAK_NOT" Then
            SelectedEvent = ButtonsEvent.MUTFAK_NOT
            Dizaynmi = True
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub MALI_ADISYON_Click(sender As Object, e As EventArgs) Handles MALI_ADISYON.Click

        SelectedEvent = ButtonsEvent.MALI_ADISYON
        Me.Close()

    End Sub

    Private Sub MUTFAK_NOT_Click(sender As Object, e As EventArgs) Handles MUTFAK_NOT.Click
        SelectedEvent = ButtonsEvent.MUTFAK_NOT
        Me.Close()
    End Sub

    Private Sub TahsilatIcinSecBtn_Click(sender As Object, e As EventArgs) Handles TahsilatIcinSecBtn.Click
        SelectedEvent = ButtonsEvent.TAHSILAT_ICIN_SEC
        Me.Close()
    End Sub

    Private Sub SON_FISI_TEKRAR_YAZ_Click(sender As Object, e As EventArgs) Handles SON_FISI_TEKRAR_YAZ.Click

        SelectedEvent = ButtonsEvent.SON_FISI_TEKRAR_YAZ
        Me.Close()

    End Sub
End Class
