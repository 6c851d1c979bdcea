''' <summary>
''' Discount by amount: tutar is the total to be paid after the discount, out of YerelMatrah (or out
''' of the discountable part of indirimAlanAlmayan when indirimAlamlar is checked). A user without
''' PosTanimdisiIndirim may not go past PosIskontoUstLimit percent. IPTAL empties tutar, which the
''' callers read as no discount. Money taken here comes back in AlinanTutar/AlinanDoviz.
''' </summary>
Public Class IndirimFrm

    Public Property YerelMatrah As Decimal
    Public Property indirimAlanAlmayan As IndirimAlan
    Public Property PosIskontoUstLimit As Decimal
    Public Property PosTanimdisiIndirim As Boolean
    Public Property DovizId As Long
    Public Property AlinanTutar As Decimal
    Public Property AlinanDoviz As Long

    Private Sub IndirimFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Sabitler.Dil.SetMask(tutar)
        Sabitler.Dil.SetMask(ALINAN_TUTAR)
        ' The choice only matters when some lines take no discount.
        indirimAlamlar.Visible = Not IsNothing(indirimAlanAlmayan) AndAlso indirimAlanAlmayan.Almayan > 0
        MATRAH_LBL.Text = Sabitler.Yuvarla(YerelMatrah).ToString
        tutar.Focus()
    End Sub

    Private Function Matrah() As Decimal
        If indirimAlamlar.Checked AndAlso Not IsNothing(indirimAlanAlmayan) Then Return indirimAlanAlmayan.Alan
        Return YerelMatrah
    End Function

    Private Sub TAMAM_Click(sender As Object, e As EventArgs) Handles TAMAM.Click
        Dim odenecek = Sabitler.CDec_(tutar.Text, 0D)
        Dim matrah_ = Matrah()
        If odenecek <= 0 OrElse odenecek > matrah_ OrElse matrah_ <= 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "TUTAR_HATALI")
            Exit Sub
        End If
        Dim oran = 100 - (odenecek * 100 / matrah_)
        If Not PosTanimdisiIndirim AndAlso PosIskontoUstLimit > 0 AndAlso oran > PosIskontoUstLimit Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK_ISKONTO_LIMITI_YETERSIZ")
            Exit Sub
        End If
        AlinanTutar = Sabitler.CDec_(ALINAN_TUTAR.Text, 0D)
        AlinanDoviz = If(AlinanTutar > 0, DovizId, 0)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        tutar.Text = String.Empty
        AlinanTutar = 0
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
