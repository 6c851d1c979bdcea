Imports Extensions

''' <summary>
''' Each tile's click stores that tile in activeLAbel and closes the form, so the caller reads
''' activeLAbel after closing to learn which action was picked. The right-click DIZAYN item instead
''' calls rpr directly and leaves the form open.
''' </summary>
Partial Public Class RaporEkMenu
    ''' <summary>
    ''' Stays Nothing when the form closes through MouseLeave without a tile click.
    ''' </summary>
    Public activeLAbel As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' May be Nothing, in which case YetkiKotrol disables every printing tile.
    ''' </summary>
    Public ReadOnly SelectedRow As DataRow
    ''' <summary>
    ''' Used only by DIZAYN_Click to open report design.
    ''' </summary>
    Dim rpr As Rapor

    ''' <param name="row">DataRow</param>
    ''' <param name="form">Rapor</param>
    Sub New(ByVal row As DataRow, ByVal form As Rapor)
        InitializeComponent()
        Me.SelectedRow = row
        rpr = form
    End Sub

    Private Sub RaporEkMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 55
        ' A True permission enables the tile and False greys it out, so these calls mirror the
        ' Zrapor and Xrapor flags directly.
        Disable(Z_URUNLU, Sabitler.Yetki.Zrapor)
        Disable(Z_GRUPLU, Sabitler.Yetki.Zrapor)
        Disable(Z_LISTESI, Sabitler.Yetki.Zrapor)
        Disable(Z_TARIH_ARALIKLI, Sabitler.Yetki.Zrapor) 'Tarihli raporlar 
        Disable(X_URUNLU, Sabitler.Yetki.Xrapor)
        ' Must come after the Zrapor pass above, so that ZListesiniGoremez wins even for a user
        ' who holds Zrapor.
        If Sabitler.Yetki.ZListesiniGoremez Then Disable(Z_LISTESI, False)
        ' Only Enabled is cleared here, not the colour, so this tile keeps white text while
        ' ignoring clicks.
        If Sabitler.Yetki.ZraporuAlabilirYazdiramaz Then Z_TARIH_ARALIKLI.Enabled = False


        DIZAYN.Text = Sabitler.Dil.Cevir("DIZAYN", False)
        FATURA_YAZ.Text = Sabitler.Dil.Cevir("FATURA_YAZ", False)
        GIDER_PUSULASI_YAZ.Text = Sabitler.Dil.Cevir("GIDER_PUSULASI_YAZ", False)
        FIS_YAZ.Text = Sabitler.Dil.Cevir("FIS_YAZ", False)
        KUPON_YAZ.Text = Sabitler.Dil.Cevir(KUPON_YAZ.Name, False)
        TaxFreeYaz.Text = Sabitler.Dil.Cevir(TaxFreeYaz.Name, False)
        TaxFreeBul.Text = Sabitler.Dil.Cevir(TaxFreeBul.Name, False)
        Z_LISTESI.Text = Sabitler.Dil.Cevir(Z_LISTESI.Name, False)
        Z_TARIH_ARALIKLI.Text = "<size=18>Z </size><br><size1=12>1999..2200</size>"
        Z_URUNLU.Text = Sabitler.Dil.Cevir(Z_URUNLU.Name, False)
        Z_GRUPLU.Text = Sabitler.Dil.Cevir(Z_GRUPLU.Name, False)
        Z_TARIH_ARALIKLI.Text = Sabitler.Dil.Cevir(Z_TARIH_ARALIKLI.Name, False)
        PERSONEL_SATIS.Text = Sabitler.Dil.Cevir(PERSONEL_SATIS.Name, False)
        PAKETCI_DURUM_RAPORU.Text = Sabitler.Dil.Cevir(PAKETCI_DURUM_RAPORU.Name, False)
        X_URUNLU.Text = Sabitler.Dil.Cevir(X_URUNLU.Name, False)

        ' The coupon tile starts disabled and without the design menu. Kupon permission with usable
        ' coupons enables it; it regains DIZAYN_XX only when Rapor permission holds too. Its final
        ' enabled state is set afterwards by YetkiKotrol.
        MenuDisable(KUPON_YAZ)
        KUPON_YAZ.ContextMenuStrip = Nothing
        If Sabitler.Yetki.Kupon Then
            If Sabitler.KuponKullanilaBilirmi.Kullanilir Then
                MenuEnable(KUPON_YAZ)
                If Sabitler.Yetki.Rapor Then KUPON_YAZ.ContextMenuStrip = DIZAYN_XX
            End If
        End If

        ' Without Rapor permission these tiles lose the right-click design menu. Z_LISTESI never
        ' had one.
        If Not Sabitler.Yetki.Rapor Then
            Z_URUNLU.ContextMenuStrip = Nothing
            Z_GRUPLU.ContextMenuStrip = Nothing
            X_URUNLU.ContextMenuStrip = Nothing
            Z_TARIH_ARALIKLI.ContextMenuStrip = Nothing
            PERSONEL_SATIS.ContextMenuStrip = Nothing
        End If
        ' Runs last, so its decisions based on SelectedRow override the enabled states set earlier
        ' for the printing tiles.
        YetkiKotrol()
    End Sub

    ''' <summary>
    ''' Despite the name, value is the permission itself: True calls MenuEnable and False calls
    ''' MenuDisable.
    ''' </summary>
    Private Sub Disable(label As DevExpress.XtraEditors.LabelControl, value As Boolean)
        If value Then
            MenuEnable(label)
        Else
            MenuDisable(label)
        End If
    End Sub

    Private Sub MenuEnable(ByVal label As DevExpress.XtraEditors.LabelControl)
        label.Enabled = True
        label.ForeColor = Color.White
    End Sub
    ''' <summary>
    ''' Grey text is the only visual cue, because these labels keep their background colour when
    ''' disabled.
    ''' </summary>
    Private Sub MenuDisable(ByVal label As DevExpress.XtraEditors.LabelControl)
        label.Enabled = False
        label.ForeColor = Color.Gray
    End Sub

    ''' <summary>
    ''' For an e-invoice sender, GUN_NO 5 with FIS_TIPI 1 enables invoice, expense slip and receipt.
    ''' GUN_NO 0, or FIS_TIPI 3 or 4, leaves only the invoice enabled. The coupon is always off on
    ''' this path. Otherwise, GUN_NO 0 disables all three. Any other GUN_NO enables them plus
    ''' TaxFreeYaz, and enables the coupon only when FIS_TIPI is 2.
    ''' </summary>
    Private Sub YetkiKotrol()
        If IsNothing(SelectedRow) Then
            Disable(FATURA_YAZ, False)
            Disable(GIDER_PUSULASI_YAZ, False)
            Disable(FIS_YAZ, False)
            Disable(KUPON_YAZ, False)
            Disable(TaxFreeYaz, False)
        Else
            If FactoryFatura.GetInstance.Gonderici.EFatura Then
                ' In tests whether FIS_TIPI is one of the listed values, so 3 or 4 gives the same
                ' result as GUN_NO 0.
                If Sabitler.CInt_(SelectedRow("GUN_NO"), 0) = 0 OrElse Sabitler.Clng_(SelectedRow("FIS_TIPI"), 0L).[In](New Long() {3L, 4L}) Then
                    Disable(FATURA_YAZ, True)
                    Disable(GIDER_PUSULASI_YAZ, False)
                    Disable(FIS_YAZ, False)
                Else
                    Disable(FATURA_YAZ, True)
                    Disable(GIDER_PUSULASI_YAZ, True)
                    Disable(FIS_YAZ, True)
                End If
                Disable(KUPON_YAZ, False)
            Else
                ' TaxFreeYaz and KUPON_YAZ are left untouched in this branch, so they keep the
                ' state set during Load.
                If Sabitler.CInt_(SelectedRow("GUN_NO"), 0) = 0 Then
                    Disable(FATURA_YAZ, False)
                    Disable(GIDER_PUSULASI_YAZ, False)
                    Disable(FIS_YAZ, False)
                Else
                    Disable(FATURA_YAZ, True)
                    Disable(GIDER_PUSULASI_YAZ, True)
                    Disable(FIS_YAZ, True)
                    Disable(TaxFreeYaz, True)
                    If Not IsNothing(SelectedRow) Then
                        If Sabitler.Clng_(SelectedRow("FIS_TIPI"), 0L) = 2 Then
                            Disable(KUPON_YAZ, True)
                        Else
                            Disable(KUPON_YAZ, False)
                        End If

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' All tile handlers follow this pattern: record the label, then close. The caller, not this
    ''' form, performs the report or print action.
    ''' </summary>
    Private Sub Z_LISTESI_Click(sender As Object, e As EventArgs) Handles Z_LISTESI.Click
        activeLAbel = Z_LISTESI
        Me.Close()
    End Sub

    Private Sub Z_URUNLU_Click(sender As Object, e As EventArgs) Handles Z_URUNLU.Click
        activeLAbel = Z_URUNLU
        Me.Close()
    End Sub

    Private Sub Z_GRUPLU_Click(sender As Object, e As EventArgs) Handles Z_GRUPLU.Click
        activeLAbel = Z_GRUPLU
        Me.Close()
    End Sub

    Private Sub Z_TARIH_ARALIKLI_Click(sender As Object, e As EventArgs) Handles Z_TARIH_ARALIKLI.Click
        activeLAbel = Z_TARIH_ARALIKLI
        Me.Close()
    End Sub

    Private Sub X_URUNLU_Click(sender As Object, e As EventArgs) Handles X_URUNLU.Click
        activeLAbel = X_URUNLU
        Me.Close()
    End Sub

    Private Sub PERSONEL_SATIS_Click(sender As Object, e As EventArgs) Handles PERSONEL_SATIS.Click
        activeLAbel = PERSONEL_SATIS
        Me.Close()
    End Sub

    Private Sub FATURA_YAZ_Click(sender As Object, e As EventArgs) Handles FATURA_YAZ.Click
        activeLAbel = FATURA_YAZ
        Me.Close()
    End Sub

    Private Sub GIDER_PUSULASI_YAZ_Click(sender As Object, e As EventArgs) Handles GIDER_PUSULASI_YAZ.Click
        activeLAbel = GIDER_PUSULASI_YAZ
        Me.Close()
    End Sub

    Private Sub FIS_YAZ_Click(sender As Object, e As EventArgs) Handles FIS_YAZ.Click
        activeLAbel = FIS_YAZ
        Me.Close()
    End Sub

    Private Sub KUPON_YAZ_Click(sender As Object, e As EventArgs) Handles KUPON_YAZ.Click
        activeLAbel = KUPON_YAZ
        Me.Close()
    End Sub


    ''' <summary>
    ''' Sets activeLAbel to closex, which lets the caller tell an explicit close from a MouseLeave
    ''' close, where activeLAbel stays Nothing.
    ''' </summary>
    Private Sub HUCRE_DEGERINI_KOPYALA_Click(sender As Object, e As EventArgs) Handles closex.Click
        activeLAbel = closex
        Me.Close()
    End Sub


    Private Sub TaxFreeYaz_Click(sender As Object, e As EventArgs) Handles TaxFreeYaz.Click
        activeLAbel = TaxFreeYaz
        Me.Close()
    End Sub

    Private Sub TaxFreeBul_Click(sender As Object, e As EventArgs) Handles TaxFreeBul.Click
        activeLAbel = TaxFreeBul
        Me.Close()
    End Sub

    ''' <summary>
    ''' sender is the DIZAYN item; its owner is DIZAYN_XX, whose SourceControl is the tile that was
    ''' right-clicked. The tile is matched by Name through late binding, which needs Option Strict
    ''' Off. Z_URUNLU and X_URUNLU pass the same report code but different first and third
    ''' arguments. A tile with no matching branch does nothing.
    ''' </summary>
    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click

        If sender.owner.SourceControl.name.ToString = Z_URUNLU.Name.ToString Then
            rpr.RaporUzun("Z", "25419720", False, True)
        ElseIf sender.owner.SourceControl.name.ToString = Z_GRUPLU.Name.ToString Then
            rpr.RaporUzun("Z", "25437365", False, True)
        ElseIf sender.owner.SourceControl.name.ToString = X_URUNLU.Name.ToString Then
            rpr.RaporUzun("X", "25419720", True, True)
        ElseIf sender.owner.SourceControl.name.ToString = Z_TARIH_ARALIKLI.Name.ToString Then
            rpr.ZRaporuTarihAralikli(True)
        ElseIf sender.owner.SourceControl.name.ToString = PERSONEL_SATIS.Name.ToString Then
            rpr.PersonelSatis(True)
        ElseIf sender.owner.SourceControl.name.ToString = KUPON_YAZ.Name.ToString Then
            rpr.KuponYaz(SelectedRow, True)
        ElseIf sender.owner.SourceControl.name.ToString = PAKETCI_DURUM_RAPORU.Name.ToString Then
            rpr.PaketciDurumRaporu(True)
        End If
    End Sub

    ''' <summary>
    ''' Closes without setting activeLAbel, so the caller sees no selection.
    ''' </summary>
    Private Sub RaporEkMenu_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        Me.Close()
    End Sub


    Private Sub PAKETCI_DURUM_RAPORU_Click(sender As Object, e As EventArgs) Handles PAKETCI_DURUM_RAPORU.Click
        activeLAbel = PAKETCI_DURUM_RAPORU
        Me.Close()
    End Sub
End Class
