' Shows a menu of actions for one line (Stok). Each button stores its choice in SelectedEvent and
' closes the form, and the caller reads SelectedEvent afterwards to decide what to do. Load
' translates the captions through Dil.Cevir, places the form near the bottom of the screen, and
' enables or hides buttons from global flags. The ISTIHBARAT button is the one that does its own
' work: it opens an edit dialog for the line's stock item before closing.
Imports Extensions

Public Class ButtonsSatir
    Public Enum ButtonsSatirEvent
        DEGISIM_FISI
        PAKET
        PERSONEL
        GARSON_ISTEGI_IPTAL
        KAPAT
        DEGISIM_FISI_DIZAYN
        TAHSILAT_ICIN_SEC
        AD_ETIKETI
        AD_ETIKETI_DIZAYN
    End Enum
    ''' <summary>
    ''' Because the default is KAPAT, closing the form without pressing a button reports KAPAT to
    ''' the caller.
    ''' </summary>
    Public SelectedEvent As ButtonsSatirEvent = ButtonsSatirEvent.KAPAT
    Dim _yenimiAcildi As Boolean = False
    ''' <summary>
    ''' Must be assigned before ISTIHBARAT is clicked, since its Stok value is matched against
    ''' IstihbaratiOlanUrunler and handed to the edit dialog.
    ''' </summary>
    Public Stok As Satir
    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        SelectedEvent = ButtonsSatirEvent.KAPAT
        Me.Close()
    End Sub
    Private Sub FK_DEGISIM_FISI_Click(sender As Object, e As EventArgs) Handles FK_DEGISIM_FISI.Click
        SelectedEvent = ButtonsSatirEvent.DEGISIM_FISI
        Me.Close()
    End Sub
    Private Sub PAKET_Click(sender As Object, e As EventArgs) Handles PAKET.Click
        SelectedEvent = ButtonsSatirEvent.PAKET
        Me.Close()
    End Sub
    Private Sub FK_PERSONEL_Click(sender As Object, e As EventArgs) Handles FK_PERSONEL.Click
        SelectedEvent = ButtonsSatirEvent.PERSONEL
        Me.Close()
    End Sub
    Private Sub GARSON_SATIR_IPTAL_Click(sender As Object, e As EventArgs) Handles GARSON_SATIR_IPTAL.Click
        SelectedEvent = ButtonsSatirEvent.GARSON_ISTEGI_IPTAL
        Me.Close()
    End Sub
    Private Sub ButonsSatir_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not _yenimiAcildi Then
            FK_DEGISIM_FISI.Text = Dil.Cevir(FK_DEGISIM_FISI.Name, False)
            GARSON_SATIR_IPTAL.Text = Dil.Cevir(GARSON_SATIR_IPTAL.Name, False)
            PAKET.Text = Dil.Cevir(PAKET.Name, False)
            FK_PERSONEL.Text = Dil.Cevir(FK_PERSONEL.Name, False)
            MENU.Text = Dil.Cevir(MENU.Name, False)
            DIZAYN.Text = Dil.Cevir(DIZAYN.Name, False)
            adEtiketi.Text = Dil.Cevir(adEtiketi.Name, False)
            ISTIHBARAT.Text = Dil.Cevir("ISTIHBARAT", False)
        End If
        ' The line-cancel button stays visible only when both IsRestorant and Re are True.
        If IsRestorant = False OrElse Re = False Then GARSON_SATIR_IPTAL.Visible = False

        TahsilatIcinSecBtn.Enabled = Yetki.Parcala
        TahsilatIcinSecBtn.Text = Dil.Cevir(TahsilatIcinSecBtn.Name, False)
        ' The width follows SatirWidth plus a 45 px margin. The top leaves 75 px below the form,
        ' so with ScreenH 1080 and Height 200 the form sits at 805.
        Me.Width = SatirWidth + 45
        Me.Top = ScreenH - Me.Height - 75
        Me.Left = AcilanFormLeft
        If GarsoniyeVarmi = False Then
            PAKET.Enabled = False
        End If
        ISTIHBARAT.Enabled = PosStokIstihbaratiDegisebilirmi
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        ' The context menu's SourceControl is the button the menu was opened on, reached through
        ' late binding. Any other source leaves the form open and SelectedEvent unchanged.
        Dim name = sender.owner.SourceControl.name.ToString()
        If name = "FK_DEGISIM_FISI" Then
            SelectedEvent = ButtonsSatirEvent.DEGISIM_FISI_DIZAYN
            Me.Close()
        ElseIf name = "adEtiketi" Then
            SelectedEvent = ButtonsSatirEvent.AD_ETIKETI_DIZAYN
            Me.Close()
        End If

    End Sub

    Private Sub TahsilatIcinSecBtn_Click(sender As Object, e As EventArgs) Handles TahsilatIcinSecBtn.Click
        SelectedEvent = ButtonsSatirEvent.TAHSILAT_ICIN_SEC

        Me.Close()
    End Sub

    Private Sub adEtiketi_Click(sender As Object, e As EventArgs) Handles adEtiketi.Click
        SelectedEvent = ButtonsSatirEvent.AD_ETIKETI

        Me.Close()
    End Sub

    Private Sub ISTIHBAART_Click(sender As Object, e As EventArgs) Handles ISTIHBARAT.Click
        ' The value stays empty when no product matches, and the loop keeps the first match only.
        Dim value As String = String.Empty
        For Each item In IstihbaratiOlanUrunler
            If item.Id = Stok.Stok Then
                value = item.Ad.ExReplaceTabAndEnter()
                Exit For
            End If
        Next

        Using frm As New StokIstihbaratDegis
            frm.Top = Me.Top
            frm.Left = Me.Left
            frm.stok = Stok.Stok
            frm.STOK_AD.Text = Stok.Ad
            frm.Value.Text = value
            frm.ShowDialog()
            ' The form closes after the dialog is dismissed without setting SelectedEvent, so the
            ' caller sees its current value, KAPAT by default.
            Me.Close()
        End Using
    End Sub
End Class
