Imports Extensions

''' <summary>
''' Every button stores its choice in SelectedEvent and closes the form, so the caller reads
''' SelectedEvent once the form has closed.
''' </summary>
Partial Public Class ButtonsSatir
    ''' <summary>
    ''' The two _DIZAYN values come from the shared right-click menu, not from a button click.
    ''' </summary>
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
    ''' Defaults to KAPAT, so closing without a button choice, including after the ISTIHBARAT
    ''' editor, reports KAPAT.
    ''' </summary>
    Public SelectedEvent As ButtonsSatirEvent = ButtonsSatirEvent.KAPAT
    ''' <summary>
    ''' Load translates the captions only while this is False.
    ''' </summary>
    Dim _yenimiAcildi As Boolean = False
    ''' <summary>
    ''' Must be set before ISTIHBARAT is clicked: its Stok value is the product id searched for, and
    ''' Ad is the name shown in the editor.
    ''' </summary>
    Public Stok As Satir

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Me.SelectedEvent = ButtonsSatirEvent.KAPAT
        Me.Close()
    End Sub
    Private Sub FK_DEGISIM_FISI_Click(sender As Object, e As EventArgs) Handles FK_DEGISIM_FISI.Click
        Me.SelectedEvent = ButtonsSatirEvent.DEGISIM_FISI
        Me.Close()
    End Sub
    Private Sub PAKET_Click(sender As Object, e As EventArgs) Handles PAKET.Click
        Me.SelectedEvent = ButtonsSatirEvent.PAKET
        Me.Close()
    End Sub
    Private Sub FK_PERSONEL_Click(sender As Object, e As EventArgs) Handles FK_PERSONEL.Click
        Me.SelectedEvent = ButtonsSatirEvent.PERSONEL
        Me.Close()
    End Sub

    Private Sub GARSON_SATIR_IPTAL_Click(sender As Object, e As EventArgs) Handles GARSON_SATIR_IPTAL.Click
        Me.SelectedEvent = ButtonsSatirEvent.GARSON_ISTEGI_IPTAL
        Me.Close()
    End Sub

    Private Sub ButonsSatir_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If _yenimiAcildi = False Then
            FK_DEGISIM_FISI.Text = Sabitler.Dil.Cevir(FK_DEGISIM_FISI.Name, False)
            GARSON_SATIR_IPTAL.Text = Sabitler.Dil.Cevir(GARSON_SATIR_IPTAL.Name, False)
            PAKET.Text = Sabitler.Dil.Cevir(PAKET.Name, False)
            FK_PERSONEL.Text = Sabitler.Dil.Cevir(FK_PERSONEL.Name, False)
            MENU.Text = Sabitler.Dil.Cevir(MENU.Name, False)
            DIZAYN.Text = Sabitler.Dil.Cevir(DIZAYN.Name, False)
            adEtiketi.Text = Sabitler.Dil.Cevir(adEtiketi.Name, False)
            ISTIHBARAT.Text = Sabitler.Dil.Cevir("ISTIHBARAT", False)
        End If
        ' The waiter-cancel button stays visible only when both flags are True.
        If Sabitler.IsRestorant = False OrElse Sabitler.Re = False Then
            GARSON_SATIR_IPTAL.Visible = False
        End If
        TahsilatIcinSecBtn.Enabled = Sabitler.Yetki.Parcala
        ' The split caption is translated on every load, outside the _yenimiAcildi check.
        TahsilatIcinSecBtn.Text = Sabitler.Dil.Cevir(TahsilatIcinSecBtn.Name, False)
        Me.Width = Sabitler.SatirWidth + 45
        ' Sits 75 px above the screen bottom, e.g. ScreenH 1080 and Height 400 give Top 605.
        Me.Top = Sabitler.ScreenH - Me.Height - 75
        Me.Left = Sabitler.AcilanFormLeft
        If Sabitler.GarsoniyeVarmi = False Then
            PAKET.Enabled = False
        End If
        ISTIHBARAT.Enabled = Sabitler.PosStokIstihbaratiDegisebilirmi
    End Sub

    ''' <summary>
    ''' DIZAYN_MENU is attached to both FK_DEGISIM_FISI and adEtiketi, and the menu's SourceControl
    ''' name tells which one was right-clicked; any other source leaves the form open.
    ''' </summary>
    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        Dim ButtonName = sender.owner.SourceControl.name.ToString
        Select Case ButtonName
            Case "FK_DEGISIM_FISI"
                Me.SelectedEvent = ButtonsSatirEvent.DEGISIM_FISI_DIZAYN
                Me.Close()
                Return
            Case "adEtiketi"
                SelectedEvent = ButtonsSatirEvent.AD_ETIKETI_DIZAYN
                Close()
                Return
            Case Else
                Return
        End Select
    End Sub

    Private Sub TahsilatIcinSecBtn_Click(sender As Object, e As EventArgs) Handles TahsilatIcinSecBtn.Click
        SelectedEvent = ButtonsSatirEvent.TAHSILAT_ICIN_SEC
        Close()
    End Sub

    Private Sub adEtiketi_Click(sender As Object, e As EventArgs) Handles adEtiketi.Click
        SelectedEvent = ButtonsSatirEvent.AD_ETIKETI
        Close()
    End Sub

    ''' <summary>
    ''' Finds the product's current note by id, taking the first match or an empty string if none
    ''' matches, then edits it in a modal form at this form's position and closes this form
    ''' afterwards.
    ''' </summary>
    Private Sub ISTIHBAART_Click(sender As Object, e As EventArgs) Handles ISTIHBARAT.Click
        Dim r As String = String.Empty
        For Each d In Sabitler.IstihbaratiOlanUrunler
            If d.Id = Stok.Stok Then
                r = d.Ad.ExReplaceTabAndEnter()
                Exit For
            End If
        Next
        Using f As New StokIstihbaratDegis()
            f.Top = Me.Top
            f.Left = Me.Left
            f.stok = Stok.Stok
            f.STOK_AD.Text = Stok.Ad
            f.Value.Text = r
            f.ShowDialog()
            Me.Close()
        End Using
    End Sub
End Class
