' Shows a pop-up menu of report and print choices for a sales row that may be absent. Load places
' the form, enables or greys each label from the permission flags, sets the translated texts, and
' then calls YetkiKotrol, whose row-based settings replace the earlier ones for the print labels.
' Clicking a label stores it in activeLAbel and closes the form, so the caller reads activeLAbel
' afterwards to learn the choice. Design context-menu items open a Rapor design routine chosen by
' the label the menu was opened on.
Imports System.ComponentModel
Public Class RaporEkMenu
    ''' <summary>
    ''' Set by each click handler just before Close. It stays Nothing when the form closes through
    ''' MouseLeave with no click.
    ''' </summary>
    Public activeLAbel As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' May be Nothing. YetkiKotrol then greys all the row-dependent print labels.
    ''' </summary>
    Public ReadOnly SelectedRow As DataRow

    Sub New(row As DataRow)
        MyBase.New()
        InitializeComponent()
        ' Stored after InitializeComponent and read later in Load through YetkiKotrol.
        SelectedRow = row
    End Sub


    Private Sub RaporEkMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Left = 0
        Top = 55
        ' Disable enables the label when its second argument is True, so these Z labels are usable
        ' only with Yetki.Zrapor.
        Disable(Z_URUNLU, Yetki.Zrapor)
        Disable(Z_GRUPLU, Yetki.Zrapor)
        Disable(Z_LISTESI, Yetki.Zrapor)
        Disable(Z_TARIH_ARALIKLI, Yetki.Zrapor)
        Disable(X_URUNLU, Yetki.Xrapor)
        ' Runs after the Zrapor pass, so it greys the Z list even when Zrapor allowed it.
        If Yetki.ZListesiniGoremez Then
            Disable(Z_LISTESI, False)
        End If
        ' Only Enabled is cleared here, so the label keeps the colour set by the pass above.
        If Yetki.ZraporuAlabilirYazdiramaz Then
            Z_TARIH_ARALIKLI.Enabled = False
        End If
        DIZAYN.Text = Dil.Cevir("DIZAYN")
        FATURA_YAZ.Text = Dil.Cevir("FATURA_YAZ")
        GIDER_PUSULASI_YAZ.Text = Dil.Cevir("GIDER_PUSULASI_YAZ")
        FIS_YAZ.Text = Dil.Cevir("FIS_YAZ")
        KUPON_YAZ.Text = Dil.Cevir(KUPON_YAZ.Name)
        TaxFreeYaz.Text = Dil.Cevir(TaxFreeYaz.Name)
        TaxFreeBul.Text = Dil.Cevir(TaxFreeBul.Name)
        Z_LISTESI.Text = Dil.Cevir(Z_LISTESI.Name)
        Z_TARIH_ARALIKLI.Text = "<size=18>Z </size><br><size1=12>1999..2200</size>"
        Z_URUNLU.Text = Dil.Cevir(Z_URUNLU.Name)
        Z_GRUPLU.Text = Dil.Cevir(Z_GRUPLU.Name)
        Z_TARIH_ARALIKLI.Text = Dil.Cevir(Z_TARIH_ARALIKLI.Name)
        PERSONEL_SATIS.Text = Dil.Cevir(PERSONEL_SATIS.Name)
        PAKETCI_DURUM_RAPORU.Text = Dil.Cevir(PAKETCI_DURUM_RAPORU.Name)
        X_URUNLU.Text = Dil.Cevir(X_URUNLU.Name)
        ' The coupon label starts greyed with no design menu. Both are restored only when the
        ' coupon permission and coupon availability both hold, and the design menu also needs
        ' Yetki.Rapor.
        MenuDisable(KUPON_YAZ)

        KUPON_YAZ.ContextMenuStrip = Nothing
        If Yetki.Kupon AndAlso KuponKullanilaBilirmi.Kullanilir Then
            MenuEnable(KUPON_YAZ)
            If Yetki.Rapor Then
                KUPON_YAZ.ContextMenuStrip = DIZAYN_XX
            End If

        End If
        ' Without report permission, these labels lose their design context menu, so DIZAYN_Click
        ' cannot be reached from them.
        If Not Yetki.Rapor Then
            Z_URUNLU.ContextMenuStrip = Nothing
            Z_GRUPLU.ContextMenuStrip = Nothing
            X_URUNLU.ContextMenuStrip = Nothing
            Z_TARIH_ARALIKLI.ContextMenuStrip = Nothing
            PERSONEL_SATIS.ContextMenuStrip = Nothing
        End If
        ' Must run last, because it re-decides the print labels from SelectedRow.
        YetkiKotrol()
    End Sub

    ''' <summary>
    ''' Despite its name, enables the label for True and greys it for False.
    ''' </summary>
    Private Sub Disable(label As DevExpress.XtraEditors.LabelControl, value As Boolean)
        If value Then
            MenuEnable(label)
        Else
            MenuDisable(label)
        End If
    End Sub

    ''' <summary>
    ''' Colour follows the Enabled state: white when usable, grey otherwise.
    ''' </summary>
    Private Sub MenuEnable(label As DevExpress.XtraEditors.LabelControl)
        label.Enabled = True
        label.ForeColor = Color.White
    End Sub

    Private Sub MenuDisable(label As DevExpress.XtraEditors.LabelControl)
        label.Enabled = False
        label.ForeColor = Color.Gray
    End Sub

    ''' <summary>
    ''' With no row, every print label is greyed. For an e-invoice sender, invoice printing is
    ''' always on. The other two print labels are on only when GUN_NO is non-zero and FIS_TIPI is
    ''' neither 3 nor 4, and the coupon label is off. Otherwise, GUN_NO 0 greys the three print
    ''' labels and leaves tax-free and coupon as Load set them. Example: GUN_NO 5 and FIS_TIPI 2
    ''' with no e-invoice enables invoice, expense slip, receipt, tax-free and coupon.
    ''' </summary>
    Private Sub YetkiKotrol()
        If IsNothing(SelectedRow) Then
            Disable(FATURA_YAZ, False)
            Disable(GIDER_PUSULASI_YAZ, False)
            Disable(FIS_YAZ, False)
            Disable(KUPON_YAZ, False)
            Disable(TaxFreeYaz, False)
            Return
        End If
        ' This branch never touches TaxFreeYaz, so it keeps the state from Load.
        If FactoryFatura.GetInstance.Gonderici.EFatura Then
            If CInt_(SelectedRow("GUN_NO")) = 0 OrElse Clng_(SelectedRow("FIS_TIPI")).In(3, 4) Then
                Disable(FATURA_YAZ, True)
                Disable(GIDER_PUSULASI_YAZ, False)
                Disable(FIS_YAZ, False)
            Else
                Disable(FATURA_YAZ, True)
                Disable(GIDER_PUSULASI_YAZ, True)
                Disable(FIS_YAZ, True)

            End If
            Disable(KUPON_YAZ, False)
            Return
        End If

        If CInt_(SelectedRow("GUN_NO")) = 0 Then

            Disable(FATURA_YAZ, False)
            Disable(GIDER_PUSULASI_YAZ, False)
            Disable(FIS_YAZ, False)
            Return
        End If

        Disable(FATURA_YAZ, True)
        Disable(GIDER_PUSULASI_YAZ, True)
        Disable(FIS_YAZ, True)
        Disable(TaxFreeYaz, True)
        If Not IsNothing(SelectedRow) Then
            ' Only receipts of type 2 allow coupon printing.
            If Clng_(SelectedRow("FIS_TIPI")) = 2 Then
                Disable(KUPON_YAZ, True)
            Else
                Disable(KUPON_YAZ, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every choice handler below follows the same pattern: record the label, then close.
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
    ''' The close label is recorded too, so the caller sees closex rather than Nothing.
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
    ''' The sender is a context-menu item, and its owner's SourceControl is the label the menu was
    ''' opened on. The member access is late-bound. The name match picks the design routine, each
    ''' called with its design flag True, and a label with no match does nothing.
    ''' </summary>
    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        If sender.owner.SourceControl.name.ToString = Z_URUNLU.Name.ToString Then
            Rapor.RaporUzun("Z", "25419720", False, True)

        ElseIf sender.owner.SourceControl.name.ToString = Z_GRUPLU.Name.ToString Then
            Rapor.RaporUzun("Z", "25437365", False, True)
        ElseIf sender.owner.SourceControl.name.ToString = X_URUNLU.Name.ToString Then

            Rapor.RaporUzun("X", "25419720", True, True)
        ElseIf sender.owner.SourceControl.name.ToString = Z_TARIH_ARALIKLI.Name.ToString Then
            Rapor.ZRaporuTarihAralikli(True)
        ElseIf sender.owner.SourceControl.name.ToString = PERSONEL_SATIS.Name.ToString Then
            Rapor.PersonelSatis(True)
        ElseIf sender.owner.SourceControl.name.ToString = KUPON_YAZ.Name.ToString Then
            Rapor.KuponYaz(SelectedRow, True)
        ElseIf sender.owner.SourceControl.name.ToString = PAKETCI_DURUM_RAPORU.Name.ToString Then
            Rapor.PaketciDurumRaporu(True)
        End If
    End Sub

    ''' <summary>
    ''' Moving the pointer off the form closes it, and activeLAbel keeps whatever was set before.
    ''' </summary>
    Private Sub RaporEkMenu_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave
        Me.Close()
    End Sub


    ''' <summary>
    ''' Same record-and-close pattern as the other choices.
    ''' </summary>
    Private Sub PAKETCI_DURUM_RAPORU_Click(sender As Object, e As EventArgs) Handles PAKETCI_DURUM_RAPORU.Click
        activeLAbel = PAKETCI_DURUM_RAPORU
        Me.Close()
    End Sub

End Class
