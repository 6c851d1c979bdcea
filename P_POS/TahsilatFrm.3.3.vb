' Handles the payment screen of the point-of-sale form: taking the amount due, the cash handed
' over and the change, each of which can be in its own currency. A shared field, _klavyeNerde,
' records which of the three amount boxes last got focus, and the on-screen keypad writes into
' that box. Every change to an amount, paid sum or currency runs ParaUstuHesapla, so the change
' shown always follows the latest inputs. Discounts and part-payment cancellation each ask for a
' supervisor password when the user lacks the right, and every such request is logged. Tab
' changes, receipt-number and tax-number checks sit alongside this.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo

Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works out the change, expressed in the change currency: (paid × paid-currency rate − amount)
    ''' ÷ change-currency rate. For example, paid 100 at rate 1, amount 85, change rate 1 gives 15.
    ''' The change rate must be nonzero, since Decimal division by zero throws. If either the paid
    ''' sum or the amount is zero or not a number, the change and local-change boxes are emptied and
    ''' hidden.
    ''' </summary>
    Private Sub ParaUstuHesapla()
        If CDec_(PARA_TXT.Text, 0) > 0 AndAlso
            CDec_(TUTAR_TXT.Text, 0) > 0 Then
            Dim hesap As Decimal = (CDec_(PARA_TXT.Text, 0) * CDec_(KUR.Text, 0) - CDec_(TUTAR_TXT.Text, 0)) / CDec_(P_KUR.Text, 0)
            ' A change currency other than DovizAdId is rounded with YuvarlaDoviz. The DovizAdId
            ' currency is rounded with YuvarlaAlt.
            If Clng_(P_DOVIZ_AD.EditValue, 0) <> DovizAdId Then
                PARAUSTU_TXT.Text = YuvarlaDoviz(hesap).ToString
            Else
                PARAUSTU_TXT.Text = YuvarlaAlt(hesap).ToString
            End If
            PARAUSTU_TXT.Visible = True
            ' The change box can be edited only when the paid currency differs from DovizAdId.
            ' That lets the cashier split foreign-currency change, which
            ' PARAUSTU_TXT_EditValueChanged_1 then balances in TL_TXT.
            If Clng_(DOVIZ_AD.EditValue, 0) <> DovizAdId Then
                PARAUSTU_TXT.Enabled = True
            Else
                PARAUSTU_TXT.Enabled = False
            End If
        Else
            PARAUSTU_TXT.Text = String.Empty
            TL_TXT.Text = String.Empty
            PARAUSTU_TXT.Visible = False
        End If

    End Sub

    Private Sub PARA_TXT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PARA_TXT.Enter
        ' The code "P" routes keypad presses to the paid box. The whole text is selected so that
        ' the first key replaces it rather than appending to it.
        _klavyeNerde = "P"
        PARA_TXT.SelectAll()

        ' The focused box is drawn crimson with white text and the other two are reset to white
        ' with black text, so the keypad target is visible.
        TUTAR_TXT.BackColor = Color.White
        PARAUSTU_TXT.BackColor = Color.White
        PARA_TXT.BackColor = Color.Crimson

        TUTAR_TXT.ForeColor = Color.Black
        PARAUSTU_TXT.ForeColor = Color.Black
        PARA_TXT.ForeColor = Color.White
    End Sub
    Private Sub TUTAR_TXT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TUTAR_TXT.Enter
        ' The code "T" routes keypad presses to the amount box.
        _klavyeNerde = "T"
        TUTAR_TXT.SelectAll()

        TUTAR_TXT.BackColor = Color.Crimson
        PARAUSTU_TXT.BackColor = Color.White
        PARA_TXT.BackColor = Color.White

        TUTAR_TXT.ForeColor = Color.White
        PARAUSTU_TXT.ForeColor = Color.Black
        PARA_TXT.ForeColor = Color.Black
    End Sub
    Private Sub PARAUSTU_TXT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PARAUSTU_TXT.Enter
        ' The code "PU" routes keypad presses to the change box.
        _klavyeNerde = "PU"
        PARAUSTU_TXT.SelectAll()

        TUTAR_TXT.BackColor = Color.White
        PARAUSTU_TXT.BackColor = Color.Crimson
        PARA_TXT.BackColor = Color.White

        TUTAR_TXT.ForeColor = Color.Black
        PARAUSTU_TXT.ForeColor = Color.White
        PARA_TXT.ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' Sends keypad presses to the box named by _klavyeNerde. "C" clears the box even when it is
    ''' disabled. Digits and "." are ignored while the box is disabled.
    ''' </summary>
    Private Sub NumerikTuslar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles b9.Click, b8.Click, b7.Click, b6.Click, b5.Click, b4.Click, b3.Click, b2.Click, b1.Click, b0.Click, bn.Click, C.Click
        Dim buton As Button = TryCast(sender, Button)
        Dim butonText As String = buton.Text

        Select Case _klavyeNerde
            Case "T"
                If butonText = "C" Then
                    TUTAR_TXT.Text = String.Empty
                    TUTAR_TXT.Focus()
                Else
                    If TUTAR_TXT.Enabled = True Then
                        ' A selection, such as the one made on Enter or mouse hover, is replaced
                        ' by the pressed key instead of being appended to.
                        If TUTAR_TXT.SelectionLength > 0 Then
                            TUTAR_TXT.Text = butonText.ToString
                        Else
                            If butonText = "." Then
                                ' InStr returns 0 when the text has no ".", so a second decimal
                                ' point is never added. For example, "12.5" stays "12.5".
                                If InStr(TUTAR_TXT.Text, ".") = 0 Then
                                    TUTAR_TXT.Text += butonText.ToString
                                End If
                            Else
                                TUTAR_TXT.Text += butonText.ToString
                            End If
                        End If
                    End If
                End If
            Case "P"
                If butonText = "C" Then
                    PARA_TXT.Text = String.Empty
                    ' Clearing the paid sum moves focus to the PARA control rather than to
                    ' PARA_TXT.
                    PARA.Focus()
                Else
                    If PARA_TXT.Enabled = True Then
                        If PARA_TXT.SelectionLength > 0 Then
                            PARA_TXT.Text = butonText.ToString
                        Else
                            If butonText = "." Then
                                If InStr(PARA_TXT.Text, ".") = 0 Then
                                    PARA_TXT.Text += butonText.ToString
                                End If
                            Else
                                PARA_TXT.Text += butonText.ToString
                            End If
                        End If
                    End If
                End If
            Case "PU"
                ' The change box takes keypad input only while ParaUstuHesapla shows it, that is,
                ' only while there is a positive paid sum and amount.
                If PARAUSTU_TXT.Visible = True Then
                    If butonText = "C" Then
                        PARAUSTU_TXT.Text = String.Empty
                        PARAUSTU_TXT.Focus()
                    Else
                        If PARAUSTU_TXT.Enabled = True Then
                            If PARAUSTU_TXT.SelectionLength > 0 Then
                                PARAUSTU_TXT.Text = butonText.ToString
                            Else
                                If butonText = "." Then
                                    If InStr(PARAUSTU_TXT.Text, ".") = 0 Then
                                        PARAUSTU_TXT.Text += butonText.ToString
                                    End If
                                Else
                                    PARAUSTU_TXT.Text += butonText.ToString
                                End If
                            End If
                        End If
                    End If
                End If
        End Select
    End Sub

    Private Sub TUTAR_TXT_TextChanged(sender As Object, e As EventArgs) Handles TUTAR_TXT.TextChanged
        ' Limits the amount to GELEN_TUTAR less the applied discount, and
        ' overwrites a larger entry with that remainder. No limit applies while GELEN_TUTAR is
        ' zero or not a number.
        If CDec_(GELEN_TUTAR.Text, 0) > 0 AndAlso CDec_(TUTAR_TXT.Text, 0) > (CDec_(GELEN_TUTAR.Text, 0) - IndirlenTutar) Then
            ' Setting Text raises this handler again, but on that pass the value equals the limit,
            ' so it does not change a second time. For example, GELEN_TUTAR 100 with discount 10
            ' and an entry of 95 becomes 90.
            TUTAR_TXT.Text = (CDec_(GELEN_TUTAR.Text, 0) - IndirlenTutar).ToString
        End If

        ParaUstuHesapla()
    End Sub

    Private Sub PARA_TXT_EditValueChanged(sender As Object, e As EventArgs) Handles PARA_TXT.EditValueChanged
        ParaUstuHesapla()
    End Sub

    Private Sub DOVIZ_AD_EditValueChanged(sender As Object, e As EventArgs) Handles DOVIZ_AD.EditValueChanged
        ' The paid currency's rate is fetched from DblLocal (0 when none). The caption becomes the
        ' currency name followed by the text kept in the label's Tag.
        KUR.Text = DblLocal.GetKur(Clng_(DOVIZ_AD.EditValue, 0), 0).ToString()
        PARA.Text = DOVIZ_AD.Text + " ".ToString + PARA.Tag.ToString
        ParaUstuHesapla()
    End Sub

    Private Sub DOVIZ_AD_Closed(sender As Object, e As ClosedEventArgs) Handles DOVIZ_AD.Closed
        ' After a currency is picked, focus returns to the paid box so the keypad writes there.
        PARA_TXT.Focus()
    End Sub
    Private Sub P_DOVIZ_AD_EditValueChanged(sender As Object, e As EventArgs) Handles P_DOVIZ_AD.EditValueChanged
        ' Does the same as the paid-currency handler for the change currency, driving P_KUR, the
        ' divisor in ParaUstuHesapla.
        P_KUR.Text = DblLocal.GetKur(Clng_(P_DOVIZ_AD.EditValue, 0), 0).ToString()
        PARAUSTU.Text = P_DOVIZ_AD.Text + " ".ToString + PARAUSTU.Tag.ToString
        ParaUstuHesapla()
    End Sub

    ''' <summary>
    ''' indirimin iptal edilmiş hali
    ''' </summary>
    Private Sub IskontoIptal()
        ' Drops the collected Tahsilatlar and the discount, then restores both the due and entered
        ' amounts to the total passed in from the POS screen.
        Tahsilatlar.Clear()

        IndirlenTutar = 0
        GELEN_TUTAR.Text = _posEkranindanGelenTutar.ToString
        TUTAR_TXT.Text = _posEkranindanGelenTutar.ToString

        ' VB's And binds tighter than Or, so this reads (port present And 40-column display) Or
        ' the Arkaplan cash-register type.
        If Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 40 Or YazarkasaMarkasi = YazarkasaTipi.Arkaplan Then
            ' Builds one 40-character display line: the total label padded to 20 on the right,
            ' then the amount cut to 20 and right-aligned in 20.
            SendSerialData(SabitText.GostergeToplam.PadRight(20, " "c).ToString() + Mid(GELEN_TUTAR.Text, 1, 20).PadLeft(20, " "c))
        ElseIf Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 8 Then
            SendSerialData(GELEN_TUTAR.Text)
        End If
    End Sub

    Private Sub ODEME_IPTAL_Click(sender As Object, e As EventArgs) Handles ODEME_IPTAL.Click
        ' Cancels every payment entered on this form.
        TahsilatiIptalEt()
    End Sub

    ''' <summary>
    ''' Resets discounts and currencies, strips the payment buttons and, if any part-payments exist,
    ''' deletes them only with authorization and confirmation. Any exception is logged and
    ''' swallowed, so the form stays open.
    ''' </summary>
    Private Sub TahsilatiIptalEt()
        Try
            IskontoIptal()
            DOVIZ_AD.EditValue = DovizAdId
            P_DOVIZ_AD.EditValue = DovizAdId
            PARA_TXT.Text = ""
            TAHSILAT_INDIRIMI.Enabled = True
            'tahsilatlar ekrandan siliniyor
            For Each Tahsilat As MyTahsilatButon In KARTLAR.Controls
                ' Goes backwards because disposing a child removes it from the Controls
                ' collection. Forward indexing would skip items.
                For i As Integer = Tahsilat.Controls.Count - 1 To 0 Step -1
                    Tahsilat.Controls(i).Dispose()
                Next
                Tahsilat.Controls.Clear()
                If Tahsilat.Enabled = False Then
                    ' Points cards are always re-enabled. Meal vouchers are re-enabled only while
                    ' the POS screen's collected total is zero.
                    If Tahsilat.KartTipi = MyTahsilatButon.Tip.Puan Then
                        Tahsilat.Enabled = True
                    ElseIf Tahsilat.KartTipi = MyTahsilatButon.Tip.YemekCeki Then
                        If Pos_ekrani.Toplamlar.GetTahsilatTotal = 0 Then
                            Tahsilat.Enabled = True
                        End If
                    End If
                End If
            Next
            'Geçiçi tahsilatlar siliniyor
            If Pos_ekrani.Toplamlar.Tahsilatlar.Count > 0 OrElse DblLocal.IsFind("SELECT ID FROM POS_TAHSILATLAR  WHERE POS_GECICI=" & Pos_ekrani.Id) Then
                If EkSifreYetkisiVarmi("PARCALI_TAHSILAT_IPTAL", False, Yetki.ParcaliTahsilatIptal) Then
                    If SorSoru("PARCALI_TAHSILATLARI_IPTAL", "", "", False, True, True) = True Then
                        ' Deletes the stored part-payments, reloads them, clears the paid flag on
                        ' the items and refreshes the subtotal before closing this form. The three
                        ' later calls rely on the deletion coming first.
                        Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
                        Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(Pos_ekrani.Id)
                        Pos_ekrani.TahsilatIptalEdildiUrunTahsiliKaldir()
                        Pos_ekrani.AltToplamAlGoster(True, True, 1, True)
                        Close()
                    Else
                        ' Declining or lacking authorization leaves the form open with the amount
                        ' reselected.
                        TutariSec(True)
                    End If
                Else
                    TutariSec(True)
                End If
            Else
                TutariSec(True)
            End If
        Catch ex As Exception
            GetLog(GetType(TahsilatFrm).ToString).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True at once when the user already holds the right. Otherwise it shows the password
    ''' form, where a non-empty Ad means someone authorized it. That person's discount ceiling then
    ''' replaces _geciciPosIskontoUstLimit and their id is logged. The log entry is written even
    ''' when the dialog is cancelled, naming the current user as the authorizer.
    ''' </summary>
    Private Function EkSifreYetkisiVarmi(sorunalYetki As String, satirMi As Boolean, yetkiVarmi As Boolean) As Boolean
        Dim yetkiVan As Boolean
        Dim yetkiyiKullanan As Long = Kullanici

        If Not yetkiVarmi Then
            Using SifreSorFrm
                SifreSorFrm.SorulanYetki = sorunalYetki
                SifreSorFrm.PosGecici = Pos_ekrani.Id
                SifreSorFrm.ShowDialog()
                If SifreSorFrm.Ad <> "" Then
                    _geciciPosIskontoUstLimit = SifreSorFrm.PosIskontoUstLimit
                    yetkiyiKullanan = SifreSorFrm.Id
                    yetkiVan = True
                End If
            End Using
        Else
            yetkiVan = True
        End If

        PosYetkiliIslemleriKayit(satirMi, sorunalYetki, yetkiyiKullanan)

        Return yetkiVan
    End Function
    Private Sub PosYetkiliIslemleriKayit(satirMi As Boolean, sorunalYetki As String, yetkiyiKullanan As Long)
        ' One save row for POS_YETKILI_ISLEMLERI. An ID of 0 and IS "S" are passed to
        ' DataLayer.Save together with the table name.
        Dim _AutoTransactionTutar As New Hashtable
        With _AutoTransactionTutar
            .Add("ID", 0)
            .Add("POS_GECICI", Pos_ekrani.Id)
            .Add("SATIR", CInt_(satirMi, 0))
            ' The question is stored in translated form through Dil.Cevir.
            .Add("POS_YETKI_SORUSU", Dil.Cevir(sorunalYetki, False))
            .Add("KULLANICI", Kullanici)
            .Add("YETKILI_KULLANICI", yetkiyiKullanan)
            .Add("IS", "S")
            .Add("TABLO", "POS_YETKILI_ISLEMLERI")
        End With
        Using dta As New DataLayer
            dta.Save(New ArrayList From {_AutoTransactionTutar}, "SIFRE_SOR", Nothing)
        End Using
    End Sub


    ''' <summary>
    ''' A discount needs a positive amount and a receipt total, after adding back line and account
    ''' discounts, of at least CariIskontosuIcinFisAltLimiti. It also needs a nonzero discount
    ''' ceiling, taken from the user or from a supervisor who enters a password.
    ''' </summary>
    Private Function IndirimYapabilirMi() As Boolean
        Dim sonuc As Boolean = False
        If CDec_(TUTAR_TXT.Text, 0) > 0 Then
            If Pos_ekrani.Toplamlar.Tutar + Pos_ekrani.Toplamlar.IskontoSatir + Pos_ekrani.Toplamlar.CariIndirimTutari >= CariIskontosuIcinFisAltLimiti Then
                ' Resets the working ceiling to the user's own before any supervisor can override
                ' it.
                _geciciPosIskontoUstLimit = PosIskontoUstLimit
                If EkSifreYetkisiVarmi("INDIRIM", False, Yetki.Indirim) Then
                    If _geciciPosIskontoUstLimit > 0 Then
                        sonuc = True
                    Else
                        ' A user with the right but a zero ceiling must still get a supervisor
                        ' whose ceiling is above zero.
                        If EkSifreYetkisiVarmi("INDIRIM", True, False) AndAlso _geciciPosIskontoUstLimit > 0 Then
                            sonuc = True
                        Else
                            Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "INDIRIM_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            sonuc = False
                        End If
                    End If
                Else
                    If EkSifreYetkisiVarmi("INDIRIM", True, False) AndAlso _geciciPosIskontoUstLimit > 0 Then
                        sonuc = True
                    Else
                        Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "INDIRIM_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        sonuc = False
                    End If
                End If
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ISKONTOSU_ICIN_FIS_ALT_LIMITI_YETERSIZ", CariIskontosuIcinFisAltLimiti.ToString(), False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                sonuc = False
            End If
        Else
            sonuc = False
        End If

        Return sonuc
    End Function

    Private Sub YUZDE_Click(sender As Object, e As EventArgs) Handles TAHSILAT_INDIRIMI.Click
        If IndirimYapabilirMi() Then
            IskontoIptal()
            ' Cancels any earlier discount first, then leaves the service charge out of the
            ' discountable sum. For example, amount 110 with a 10 service charge gives 100. A
            ' dialog result of 90 sets IndirlenTutar to 10 and the amount to 100, which is within
            ' the GELEN_TUTAR−IndirlenTutar cap of 110−10.
            Dim Gelen As Decimal = CDec_(TUTAR_TXT.Text, 0) - TahsilattakiGarsoniyeTutari
            Using Indirim As New IndirimFrm
                Indirim.gelen.Text = Gelen.ToString
                Indirim.PosIskontoUstLimit = _geciciPosIskontoUstLimit
                Indirim.PosTanimdisiIndirim = Yetki.TanimDisiIndirimYapabilir
                Indirim.ShowDialog()
                ' If the dialog returns a non-number, the amount stays at the full price restored
                ' by IskontoIptal.
                If IsNumeric(Indirim.tutar.Text) Then
                    IndirlenTutar = Gelen - CDec_(Indirim.tutar.Text, 0)
                    TUTAR_TXT.Text = (CDec_(Indirim.tutar.Text, 0) + TahsilattakiGarsoniyeTutari).ToString
                    If Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 40 Or YazarkasaMarkasi = YazarkasaTipi.Arkaplan Then
                        ' Builds a 40-character display line from four 10-character fields:
                        ' discount label, discount, remaining label, remaining amount.
                        SendSerialData(Mid(SabitText.GostergeIndirim, 1, 10).PadRight(10, " "c).ToString() + _
                                       Mid(IndirlenTutar.ToString, 1, 10).PadLeft(10, " "c) + _
                                       Mid(SabitText.GostergeKalan, 1, 10).PadRight(10, " "c).ToString() + _
                                       Mid(TUTAR_TXT.Text, 1, 10).PadLeft(10, " "c))
                    ElseIf Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 8 Then
                        SendSerialData(TUTAR_TXT.Text)
                    End If
                End If
            End Using
            TutariSec(False)
        End If

    End Sub

    Private Sub GELEN_TUTAR_Click(sender As Object, e As EventArgs) Handles GELEN_TUTAR.Click
        TUTAR_TXT.Text = GELEN_TUTAR.Text
    End Sub
    '' PARA USTÜ LABELA TUTAR YAZDIRIR
    Private Sub PARAUSTU_TXT_EditValueChanged_1(sender As Object, e As EventArgs) Handles PARAUSTU_TXT.EditValueChanged
        ' Runs only when the paid sum is positive and the amount and change are numbers. The TL
        ' change is the paid sum in local terms, minus the change given in the foreign currency,
        ' minus the amount. For example, paid 100 at rate 1, amount 85 and change 10 at rate 1
        ' give 5.
        If IsNumeric(PARA_TXT.Text.Trim) AndAlso CDec_(PARA_TXT.Text.Trim, 0) > 0 AndAlso IsNumeric(TUTAR_TXT.Text.Trim) AndAlso IsNumeric(PARAUSTU_TXT.Text.Trim) Then
            Dim odene As Decimal = CDec_(PARA_TXT.Text, 0) * CDec_(KUR.Text, 0)
            Dim paraüstü As Decimal = CDec_(PARAUSTU_TXT.Text, 0) * CDec_(P_KUR.Text, 0)
            Dim tlParaUstü As Decimal = odene - paraüstü - CDec_(TUTAR_TXT.Text, 0)
            TL_TXT.Text = YuvarlaAlt(tlParaUstü).ToString
        End If

    End Sub

    Private Sub GELEN_TUTAR_Click_1(sender As Object, e As EventArgs) Handles GELEN_TUTAR.Click
        TUTAR_TXT.Text = GELEN_TUTAR.Text
    End Sub

    Private Sub PARA_TXT_MouseEnter(sender As Object, e As EventArgs) Handles PARA_TXT.MouseEnter, TUTAR_TXT.MouseEnter, PARAUSTU_TXT.MouseEnter
        ' Hovering selects the box's text so that the next keypad key replaces it.
        TryCast(sender, TextEdit).SelectAll()
    End Sub

    Private Sub ParaClick(sender As Object, e As EventArgs) Handles bn10.Click, bn5.Click, bn1.Click, bn20.Click, bn50.Click, bn100.Click, bn200.Click
        ' Banknote buttons add to the paid sum only for the default account or an account without
        ' a prepaid card. For example, pressing 50 then 20 gives 70.
        If Carii.Id = VarsayilanCari OrElse Not Carii.OnOdemeliKart Then
            If Not IsNumeric(PARA_TXT.Text) Then
                PARA_TXT.Text = "0".ToString
            End If
            Dim para As Button = TryCast(sender, Button)
            If IsNumeric(para.Text) Then
                PARA_TXT.Text = (CDec_(PARA_TXT.Text, 0) + CDec_(para.Text, 0)).ToString
            End If
            ' Focusing and selecting the amount box raises its Enter handler, so the keypad target
            ' switches to "T".
            TUTAR.Focus()
            TUTAR_TXT.Select()
        End If
    End Sub

    Private Sub TABKONTROL_SelectedPageChanging(sender As Object, e As TabPageChangingEventArgs) Handles TABKONTROL.SelectedPageChanging
        ' While changing, SelectedTabPageIndex is still the page being left. Leaving page 1 is
        ' cancelled unless VergiKotrolunuGecti passes.
        If TABKONTROL.SelectedTabPageIndex = 1 Then
            If Not VergiKotrolunuGecti() Then
                e.Cancel = True
            End If
        ElseIf TABKONTROL.SelectedTabPageIndex = 0 Then
            FIS_TIPI_TXT.Focus()
        End If
    End Sub

    Private Sub TABKONTROL_SelectedPageChanged(sender As Object, e As TabPageChangedEventArgs) Handles TABKONTROL.SelectedPageChanged
        If TABKONTROL.SelectedTabPageIndex = 0 Then
            ' Returning to the payment page reselects the amount.
            TutariSec(False)
        End If
        TabResminiDegis()
    End Sub

    Private Sub TabResminiDegis()
        Try
            For Each row As XtraTabPage In TABKONTROL.TabPages
                ' Only the selected page keeps an image; every other page's image is cleared.
                If row.Name <> TABKONTROL.SelectedTabPage.Name Then
                    row.Image = Nothing
                Else
                    TABKONTROL.SelectedTabPage.Image = My.Resources.tahsilatMavi
                End If
            Next
        Catch ex As Exception
            GetLog(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try
    End Sub

    Private Sub FIS_NUMARASI_TEXT_TextChanged(sender As Object, e As EventArgs) Handles FIS_NUMARASI_TEXT.TextChanged
        Dim fistip As Integer = CInt_(FIS_TIPI_TXT.EditValue, 0)
        ' Receipt type 1 accepts 6 characters; every other type needs 7. The warning label is
        ' emptied once the length is reached.
        If fistip = 1 Then
            If FIS_NUMARASI_TEXT.Text.ToString.Length >= 6 Then
                ENAZ_7_KAREKTER.Text = String.Empty
            Else
                ENAZ_7_KAREKTER.Text = SabitText.Enaz7Karekter
            End If
        Else
            If FIS_NUMARASI_TEXT.Text.ToString.Length >= 7 Then
                ENAZ_7_KAREKTER.Text = String.Empty
            Else
                ENAZ_7_KAREKTER.Text = SabitText.Enaz7Karekter
            End If
        End If
    End Sub
    Private Sub VERGI_NUMARASI_TEXT_TextChanged(sender As Object, e As EventArgs) Handles VERGI_NUMARASI_TEXT.TextChanged
        ' The warning clears only at exactly 10 or 11 characters.
        If VERGI_NUMARASI_TEXT.Text.ToString.Length = 10 Or VERGI_NUMARASI_TEXT.Text.ToString.Length = 11 Then
            ONVEYA_11_KAREKTER.Text = ""
        Else
            ONVEYA_11_KAREKTER.Text = SabitText.Enaz1011Karekter
        End If
    End Sub

    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_XX.Click
        ' Passes the argument string, ending with this form's Name, to the on-screen keyboard
        ' launcher.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub

    Private Sub CP_Click(sender As Object, e As EventArgs) Handles CP.Click
        PARA_TXT.Text = ""
    End Sub

    Private Sub VERGI_NUMARASI_TEXT_Leave(sender As Object, e As EventArgs) Handles VERGI_NUMARASI_TEXT.Leave
        VERGI_NO_KOTROL()
    End Sub

    Private Function E_FATURA_MULLEFIMI() As Boolean
        ' Queries only when e-invoicing is on and a tax number is entered. Single quotes are
        ' doubled before the number is placed in the procedure call, and the result is whatever
        ' DblLocal.IsFind reports for it.
        If EFatura AndAlso VERGI_NUMARASI_TEXT.Text.Trim <> "" Then
            Return DblLocal.IsFind("EXEC POS_EFATURA_MUKELLEFI_MI_VERGI_NO @VERGI_NUMARASI = '" & VERGI_NUMARASI_TEXT.Text.Replace("'", "''") & "'")
        Else
            Return False
        End If
    End Function

End Class
