' Lets the operator raise a POS document total, either by a percentage or by typing a new total,
' and leaves the chosen rate in the public Yuzde field when the form closes. The preset buttons
' and the percentage button work out the new total as BelgeToplami scaled by (100 + rate) / 100.
' The amount button works the other way, deriving the rate from the typed total. Before closing,
' these paths check the prepaid-card balance of Carii and then the cap in
' GeciciPosArtirimUstLimit; a failed check clears Yuzde and keeps the form open. Escape and the
' cancel button close the form with Yuzde cleared, and every close turns non-numeric or negative
' input into "0".
Partial Public Class ArtttirimFrm
    ''' <summary>
    ''' Assigning Nothing leaves this cap at zero, so unless the caller sets it, any positive rate
    ''' fails the cap checks.
    ''' </summary>
    Public GeciciPosArtirimUstLimit As Decimal = Nothing
    ''' <summary>
    ''' When False, keypad presses are ignored and tutar is disabled at load, so only the preset
    ''' buttons can set a rate.
    ''' </summary>
    Public PosTanimdisiIndirim As Boolean = False
    Public BelgeToplami As Decimal

    Public Yuzde As Decimal
    Public Carii As Cari

    Private Sub Rakam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bn.MouseDown, b9.MouseDown, b8.MouseDown, b7.MouseDown, b6.MouseDown, b5.MouseDown, b4.MouseDown, b3.MouseDown,
        b2.MouseDown, b1.MouseDown, b0.MouseDown
        If PosTanimdisiIndirim = True Then
            Dim butntext As String = TryCast(sender, Button).Text
            If butntext = "C" Then
                tutar.Text = String.Empty
                Exit Sub
            End If
            ' Selected text is replaced by the pressed key; otherwise digits are appended, and a
            ' decimal point is added only if there is none yet.
            If tutar.SelectionLength > 0 Then
                tutar.Text = butntext
            Else
                If butntext = "." Then
                    If InStr(tutar.Text, ".") = 0 Then tutar.Text += butntext
                Else
                    tutar.Text += butntext
                End If
            End If

        End If
    End Sub
    Private Sub C_Click(sender As Object, e As EventArgs) Handles C.Click
        tutar.Text = String.Empty
        tutar.Focus()
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.SetLocationProductListTop(Me)
        Me.Height = Sabitler.AcilanFormHeight
        Sabitler.Dil.Change(Me)

        AddHandler tutar.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
        bn.Text = "."
        tutar.Enabled = PosTanimdisiIndirim
        A1.Text = "% " + Sabitler.PosArt1.ToString
        A2.Text = "% " + Sabitler.PosArt2.ToString
        A3.Text = "% " + Sabitler.PosArt3.ToString
        A4.Text = "% " + Sabitler.PosArt4.ToString
    End Sub
    Private Sub A_Click(sender As Object, e As EventArgs) Handles A1.Click, A2.Click, A3.Click, A4.Click
        Yuzde = Nothing
        Dim sp() As String = Split(TryCast(sender, Button).Text, "%")
        ' Button text such as "% 5" splits on "%" into "" and " 5", so sp(1) holds the rate; it is
        ' copied into tutar because UstLimitKontrol checks the cap against that text.
        If sp.Length > 0 AndAlso IsNumeric(sp(1)) Then tutar.Text = sp(1).ToString.Trim
        Yuzde = Sabitler.CDec_(sp(1).ToString.Trim, 0D)
        ' Example: BelgeToplami 200 and Yuzde 10 give 2 × 110 = 220.
        Dim YeniTutar As Decimal = (BelgeToplami / 100D) * (Yuzde + 100D)
        If UstLimitKontrol(YeniTutar) Then Me.Close() : Exit Sub
        ' Reaching this line means a check failed, so the rate is cleared and the form stays open.
        Yuzde = Nothing

    End Sub
    ''' <summary>
    ''' Returns True only when the new total fits the prepaid balance and the percentage typed in
    ''' tutar does not exceed the cap; on either failure it empties tutar.
    ''' </summary>
    Private Function UstLimitKontrol(ByVal yeniTutar As Decimal) As Boolean
        If Not OnOdemeliKotrunuGecti(yeniTutar) Then tutar.Text = String.Empty : Return False 'carinin kullanılabilir bakiyesi artırım tutarının altına düştü kontrolu
        If Sabitler.CDec_(tutar.Text, 0D) > GeciciPosArtirimUstLimit Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ARTIRIM_UST_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing) : tutar.Text = String.Empty
            Return False
        End If
        Return True
    End Function
    Private Function OnOdemeliKotrunuGecti(ByVal yeniTutar As Decimal) As Boolean 'onodemeli kart limit kontrolü
        ' With no customer, or the default customer, there is no balance limit; otherwise a
        ' prepaid-card customer's Risk is treated as the available balance.
        If Not IsNothing(Carii) AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
            If Carii.OnOdemeliKart AndAlso yeniTutar > Carii.Risk Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.Risk) & "} " + vbNewLine + Carii.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing) : Return False
            End If
        End If
        Return True
    End Function
    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including the successful ones, so a close never leaves tutar
        ' non-numeric or negative.
        If Not IsNumeric(tutar.Text) Then tutar.Text = "0" : Exit Sub
        If Sabitler.CDec_(tutar.Text, 0D) < 0D Then tutar.Text = "0" : Yuzde = Nothing : Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EKSI_ARTIRIM_YAPILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
    End Sub
    'YUZDE OLARAK ARTTIR BUTONU TIKALANDIĞINDA
    Private Sub YUZDE_ARTIR_Click(sender As Object, e As EventArgs) Handles YUZDE_ARTIR.Click
        Yuzde = Sabitler.CDec_(tutar.Text, 0D)
        Dim YeniTutar As Decimal = (BelgeToplami / 100D) * (Yuzde + 100D)
        If UstLimitKontrol(YeniTutar) Then Me.Close() : Exit Sub
        Yuzde = Nothing
    End Sub
    'FIAT OLARAK ARTITR BUTONU TIKLANDIĞINDA
    Private Sub FK_TUTAR_Click(sender As Object, e As EventArgs) Handles TUTAR_DEGIS.Click
        Yuzde = Nothing
        Dim YeniTutar As Decimal = Sabitler.CDec_(tutar.Text, 0D)
        If Not OnOdemeliKotrunuGecti(YeniTutar) Then Exit Sub
        If YeniTutar > 0D Then
            ' The typed total is compared with the total shown on the POS screen label, not with
            ' BelgeToplami.
            If Sabitler.CDec_(Pos_ekrani.LabelToplam.Text, 0D) > YeniTutar Then 'Ürün Toplamı Artırktan Büyükse eksilticeği için kontrolu
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EKSI_ARTIRIM_YAPILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing) : Exit Sub
            End If
            ' Example: 250 against a total of 200 gives (50 × 100) / 200 = 25 percent.
            Yuzde = ((YeniTutar - BelgeToplami) * 100D) / BelgeToplami
            If Yuzde <= GeciciPosArtirimUstLimit Then
                Me.Close()
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ARTIRIM_UST_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                tutar.Text = String.Empty
            End If
        Else
            ' Zero or empty input closes the form with Yuzde still Nothing, meaning no increase.
            Me.Close()
        End If
    End Sub
    Private Sub ARTTTIRIM_FRM_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode() = Keys.Escape) Then
            tutar.Text = String.Empty
            Yuzde = Nothing
            Me.Close()
        End If
    End Sub

    Private Sub ArtttirimFrm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Gives tutar focus each time the form is activated, so typed input goes to the amount
        ' box.
        tutar.Focus()
    End Sub

    Private Sub Rakam_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bn.MouseDown, b9.MouseDown, b8.MouseDown, b7.MouseDown, b6.MouseDown, b5.MouseDown, b4.MouseDown, b3.MouseDown,
        b2.MouseDown, b1.MouseDown, b0.MouseDown
    End Sub

    Private Sub FK_ARTTIRIM_Click(sender As Object, e As EventArgs) Handles FK_ARTTIRIM.Click
        YUZDE = Nothing
        Me.Close()
    End Sub
End Class
