Partial Public Class Buttons

    ''' <summary>
    ''' The values handed back to the caller through SelectedEvent; every action button stores one
    ''' of them and then closes the form.
    ''' </summary>
    Enum ButtonsEvent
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
    ''' Starts as KAPAT and Load never resets it, so a close that sets nothing (the keyboard button,
    ''' for one) reports KAPAT on a fresh form, while a reused instance keeps its last choice.
    ''' </summary>
    Public SelectedEvent As ButtonsEvent = ButtonsEvent.KAPAT
    Public PaketMi As Boolean
    Public MasaMi As Boolean = False
    Public AdisyonYazidimi As Boolean = False
    ''' <summary>
    ''' Set after the first Load so that translation and permission setup runs once per instance;
    ''' the lock button state, window position and location button below run on every Load.
    ''' </summary>
    Dim _yenimiAcildi As Boolean = False
    Public Dizaynmi As Boolean = False
    Private Sub BIRLESTIR_Click(sender As Object, e As EventArgs) Handles BIRLESTIR.Click
        SelectedEvent = ButtonsEvent.BIRLESTIR
        Me.Close()
    End Sub

    Private Sub Buttons_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Cleared at every Load so that only a DIZAYN menu click made during this showing
            ' marks the result as a design request.
            Dizaynmi = False

            If Not _yenimiAcildi Then
                BIRLESTIR.Text = Sabitler.Dil.Cevir(BIRLESTIR.Name, False)
                MENU.Text = Sabitler.Dil.Cevir(MENU.Name, False)
                BIRLESTIR.Enabled = Sabitler.Yetki.Birlestir

                ' The lock button appears only for users who may unlock tables and when tables are
                ' not locked automatically on printing; the block further down repeats this same
                ' test before changing its look.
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
                ' The right-click DIZAYN menu stays on the two restaurant buttons only for users
                ' with report rights in restaurant mode.
                If Not Sabitler.Yetki.Rapor OrElse Not Sabitler.IsRestorant Then
                    MALI_ADISYON.ContextMenuStrip = Nothing
                    MUTFAK_NOT.ContextMenuStrip = Nothing
                End If

                If Not Sabitler.Yetki.SonFisiYenidenYaz Then
                    SON_FISI_TEKRAR_YAZ.Enabled = False
                End If
            End If
            If Sabitler.Yetki.AdisyonYazildigindaKitleme = False AndAlso Sabitler.Yetki.MasaKilidiAcabilir Then
                ' Enabled for a table, or for a package order when package service is allowed;
                ' otherwise it is greyed out in plain blue.
                If MasaMi OrElse (PaketMi AndAlso Sabitler.Yetki.PaketServis) Then
                    MasayiKitle.Enabled = True
                    ' AdisyonYazidimi sets the direction of the toggle: false shows the red lock
                    ' caption and true the green unlock caption, the same test MasayiKitle_Click
                    ' uses to pick the event.
                    If (Not AdisyonYazidimi) Then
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

            ' Sizes and docks the pop-up near the bottom of the screen; with SatirWidth 305,
            ' ScreenH 768 and Height 400, Width is 350 and Top is 768 - 400 - 75 = 293.
            Me.Width = Sabitler.SatirWidth + 45
            Me.Top = Sabitler.ScreenH - Me.Height - 75
            Me.Left = Sabitler.AcilanFormLeft

            LokasyonSecimi.Enabled = Sabitler.Yetki.LokasyonSecimi
            LokasyonSecimi.Text = Sabitler.Dil.Cevir(LokasyonSecimi.Name, False)

            ' Location choice needs both the permission and a package order, so for a table it is
            ' always disabled.
            If Not PaketMi Then
                LokasyonSecimi.Enabled = False
            End If

        Catch ex As Exception
            ' Errors are logged and swallowed, so the form still opens with whatever setup ran
            ' before the failure.
            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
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
        ' Closes without setting SelectedEvent, so the caller receives the value already held.
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        Me.Close()
    End Sub

    Private Sub MasayiKitle_Click(sender As Object, e As EventArgs) Handles MasayiKitle.Click
        If AdisyonYazidimi Then
            SelectedEvent = ButtonsEvent.MASAYI_ISLEME_AC
        Else
            SelectedEvent = ButtonsEvent.MASAYI_ISLEME_KAPAT
        End If

        Me.Close()
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        ' The menu item's owner is the shared DIZAYN_MENU, and its SourceControl is the button
        ' that was right-clicked; that button decides which action the design request is for, and
        ' any other source leaves the form open.
        Dim Name As String = sender.owner.SourceControl.name.ToString
        If Name = "MALI_ADISYON" Then
            SelectedEvent = ButtonsEvent.MALI_ADISYON
            Dizaynmi = True
            Me.Close()
        ElseIf Name = "MUTFAK_NOT" Then
            SelectedEvent = ButtonsEvent.MUTFAK_NOT
            Dizaynmi = True
            Me.Close()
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
