''' <summary>
''' Asks for the password of a user who holds the permission SorulanYetki (a column of
''' POS_PERSONEL_BILGI, e.g. INDIRIM or GIDER_PUSULASI). On success Ad, Id, PosIskontoUstLimit,
''' PosArtirimUstLimit and PosTanimdisiIndirim hold that user; otherwise Ad stays empty, which the callers read as refused.
''' </summary>
Public Class SifreSorFrm

    Public Property SorulanYetki As String = String.Empty
    Public Property PosGecici As Long
    Public Property EkBilgi As String = String.Empty
    Public Property Ad As String = String.Empty
    Public Property Id As Long
    Public Property PosIskontoUstLimit As Decimal
    Public Property PosArtirimUstLimit As Decimal
    Public Property PosTanimdisiIndirim As Boolean

    Private Sub SifreSorFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        ' A non-blank EkBilgi is appended in braces after the translated permission name; for
        ' example, EkBilgi "5%" adds " {5%}".
        YETKI_LBL.Text = Sabitler.Dil.Cevir(SorulanYetki, True) & If(String.IsNullOrWhiteSpace(EkBilgi), "", " {" & EkBilgi & "}")
        SIFRE_TXT.Focus()
    End Sub

    Private Sub TAMAM_Click(sender As Object, e As EventArgs) Handles TAMAM.Click
        ' The typed password is the only parameter, and only the first returned row is checked.
        Using dt = Sabitler.DblLocal.GetDataTable("POS_PERSONEL_BILGI", New Hashtable From {{"SIFRE", SIFRE_TXT.Text}})
            If dt.NotNothing AndAlso dt.Value.Rows.Count > 0 Then
                Dim row = dt.Value.Rows(0)
                ' The permission name is used as a column name, so a name the returned row lacks
                ' counts as no permission, for any password.
                If row.Table.Columns.Contains(SorulanYetki) AndAlso Sabitler.CBool_(row(SorulanYetki), False) Then
                    Ad = row("KULLANICI_AD").ToString
                    Id = Sabitler.Clng_(row("KULLANICI"), 0)
                    PosIskontoUstLimit = Sabitler.CDec_(row("POS_ISKONTO_UST_LIMIT"), 0D)
                    PosArtirimUstLimit = Sabitler.CDec_(row("POS_ARTIRIM_UST_LIMIT"), 0D)
                    PosTanimdisiIndirim = Sabitler.CBool_(row("TANIM_DISI_INDIRIM_YAPABILIR"), False)
                    DialogResult = DialogResult.OK
                    Close()
                    Exit Sub
                End If
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKINIZ_YOK")
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SIFRE_HATALI")
            End If
        End Using
        ' Both refusal paths reach here and leave the dialog open, so the password is cleared and
        ' focus returned for another try.
        SIFRE_TXT.Text = String.Empty
        SIFRE_TXT.Focus()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        ' Ad is cleared so that a cancel reads as refused.
        Ad = String.Empty
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub SifreSorFrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter and Escape go through the buttons, so keyboard and mouse take the same path.
        If e.KeyCode = Keys.Enter Then TAMAM.PerformClick()
        If e.KeyCode = Keys.Escape Then IPTAL.PerformClick()
    End Sub
End Class
