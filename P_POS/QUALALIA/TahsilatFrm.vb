' Collects the payments for one sale. Each card-button click records one Tahsilat in the public
' Tahsilatlar list and subtracts its value from the remaining amount shown in GELEN_TUTAR. When
' that amount reaches zero or below, the receipt fields are copied into BelgeBilgi and the form
' closes with OK; otherwise the entry fields are reset for the next payment. KartClick runs
' several checks before handing off to TahsilatAl, while NakitTahsilatAl records the whole
' remainder as cash in one step. TahsilatlariGoster overlays per-card totals on the buttons, and
' the amounts are also echoed to a serial customer display.
Imports P_POS
Imports QUALALIA.Siniflar, System.Configuration
Namespace Global.QUALALIA
Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Payments recorded by this form, in the order they were taken. Only TahsilatAl and
    ''' NakitTahsilatAl append to it, and TahsilatlariGoster reads it.
    ''' </summary>
    Public Tahsilatlar As List(Of Tahsilat)
    ''' <summary>
    ''' Discount taken off the remaining amount together with the next recorded payment. It is
    ''' stored in that payment's Indirim and then reset to 0, so each discount is applied once.
    ''' </summary>
    Public IndirlenTutar As Decimal
    Public Carii As Cari
    Public BelgeBilgi As BelgeTipi
    ''' <summary>
    ''' Amount compared with GELEN_TUTAR: while the two are equal no payment has reduced the
    ''' remainder yet, and their difference is the amount paid so far.
    ''' </summary>
    Dim _posEkranindanGelenTutar As Decimal
    ''' <summary>
    ''' When set, its Enabled state is recalculated by Pos_ekrani.AcikHesapEnable after every
    ''' payment TahsilatAl records.
    ''' </summary>
    Dim _veresiyeButonu As MyTahsilatButon

    Friend WithEvents P_KUR As System.Windows.Forms.Label
    Friend WithEvents P_DOVIZ_AD As DevExpress.XtraEditors.LookUpEdit
    ''' <summary>
    ''' Foreign-currency cash handed over, used only while DOVIZ_AD is not the local currency
    ''' DovizAdId.
    ''' </summary>
    Friend WithEvents PARA_TXT As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Amount of the next payment; after a partial payment it is refilled with the new remainder.
    ''' </summary>
    Friend WithEvents TUTAR_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TAHSILAT_INDIRIMI As System.Windows.Forms.Button
    Friend WithEvents DOVIZ_AD As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents KUR As System.Windows.Forms.Label
    ''' <summary>
    ''' Remaining amount still to collect, read back through CDec_ and rewritten after each payment.
    ''' </summary>
    Friend WithEvents GELEN_TUTAR As System.Windows.Forms.Label
    Friend WithEvents TL_TXT As System.Windows.Forms.Label
    Friend WithEvents PARAUSTU_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FIS_NUMARASI_TEXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SERI_NO_TEXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents VERGI_NUMARASI_TEXT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents MUSTERI_AD_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents EMAIL_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FIS_TIPI_TXT As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents VERGI_DAIRESI_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ADRES_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents OZEL_KOD_1 As DevExpress.XtraEditors.SearchLookUpEdit
    ''' <summary>
    ''' Holds the card buttons; TahsilatlariGoster walks its child controls as MyTahsilatButon and
    ''' matches them to payments by Tag.
    ''' </summary>
    Friend WithEvents KARTLAR As System.Windows.Forms.TableLayoutPanel

    Private Sub KartClick(sender As Object, e As EventArgs)
        ' KeyPreview stays off while dialogs may open, and is switched back on at each exit except
        ' the path that closes the form.
        KeyPreview = False
        ' A foreign currency may only be chosen together with a nonzero handed amount.
        If DovizVarTutarYok() Then
            Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "DOVIZ_SECILI_IKEN_ALINAN_PARA_GIRILMIS_OLMALI", , True, 2000, DOVIZ_AD.Text, , , Mesajci.MesajKonumu.Ortada)
            KeyPreview = True
            Exit Sub
        End If
        ' In restaurant mode with the open-table check on, a table that is still open and filled
        ' cancels the collected payments and closes the form without recording anything.
        If (RestorantMi AndAlso MasaKapatmadaAcikMasaKotrolu) AndAlso Pos_ekrani.GetMasaId > 0 AndAlso KontrolMasaAcikVeDolu(Pos_ekrani.GetMasaId(), Pos_ekrani.GetMasaAd(), "ISLEME_DEVAM_EDEMESINIZ") Then
            TahsilatiIptalEt()
            Close()
            Exit Sub
        End If
        ' For the Tekkart button the amount is whatever points the Tekkart dialog returns; when
        ' that is 0, nothing is recorded.
        If IsTekkart AndAlso TextIsTekkart(TryCast(sender, MyTahsilatButon).Text) Then
            Dim KULLANILACAK_TUTAR As Integer = TekkartKullanilanPuan()
            If KULLANILACAK_TUTAR > 0 Then
                TUTAR_TXT.Text = KULLANILACAK_TUTAR.ToString
                TahsilatAl(TryCast(sender, MyTahsilatButon))
            End If
        Else
            TahsilatAl(TryCast(sender, MyTahsilatButon))
        End If
        KeyPreview = True
    End Sub
    Private Function DovizVarTutarYok() As Boolean
        ' True when a currency other than DovizAdId is selected while PARA_TXT parses to 0.
        Return Clng_(DOVIZ_AD.EditValue) <> DovizAdId AndAlso CDec_(PARA_TXT.EditValue) = 0
    End Function
    Private Function TekkartKullanilanPuan() As Integer
        ' Both credentials must be set; otherwise a warning is shown and 0 is returned.
        If TekkartKullaniciAd <> String.Empty AndAlso TekkartSifre <> String.Empty Then
            Using TekkartEkrani As New Browser
                ' The default customer is sent with an empty phone number.
                If Carii.Id = VarsayilanCari Then
                    TekkartEkrani.TelefonNumarası = ""
                Else
                    ' Strips brackets, dashes and spaces, then keeps the last 10 characters. For
                    ' example, "(0532) 123-45 67" becomes "05321234567" and then "5321234567".
                    ' Shorter results fail the length check below and no phone is passed.
                    Dim Telefon As String = Microsoft.VisualBasic.Right(DblLocal.GetString("SELECT TOP 1 TELEFON_CEP FROM CARI_ADRES WHERE CARI=" & Carii.Id).Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "").ToString, 10)
                    If Telefon.Length = 10 Then TekkartEkrani.TelefonNumarası = Telefon
                End If
                TekkartEkrani.AlisVerisTutari = CDec_(TUTAR_TXT.Text)
                TekkartEkrani.ShowDialog()
                ' Points are returned only on OK; a cancelled dialog falls through to return 0.
                If TekkartEkrani.DialogResult = Windows.Forms.DialogResult.OK Then Return CInt_(TekkartEkrani.KULLANILACAK_PUAN.Text)
            End Using
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "Tekkart kullanıcı adı ve şifre tanımlı değil", , , 2000, , , , Mesajci.MesajKonumu.Ustte)
        End If
        Return 0
    End Function
    Sub NakitTahsilatAl()
        ' With nothing left to collect, the form closes with OK and no payment is added.
        If CDec_(GELEN_TUTAR.Text) > 0 Then
            Try
                ' The cash amount is raised to at least the remainder. With 150 remaining, a typed
                ' 100 becomes 150, while a typed 200 stays 200.
                If CDec_(TUTAR_TXT.Text) < CDec_(GELEN_TUTAR.Text) Then TUTAR_TXT.Text = GELEN_TUTAR.Text
                If CDec_(TUTAR_TXT.Text) > 0 Then
                    Try
                        ' Cash is recorded at rate 1 with no change, so Alacak is simply the
                        ' TUTAR_TXT value.
                        KUR.Text = "1".ToString
                        P_KUR.Text = "1".ToString
                        PARAUSTU_TXT.Text = "0".ToString
                        Dim Tahsilatt As New Tahsilat With {.Id = 0, .KartId = KullaniciKasasi, .Ad = SabitText.Nakit, .DovizAdAlacak = Clng_(DOVIZ_AD.EditValue), .KurAlacak = CDec_(KUR.Text), .DovizAdBorc = Clng_(P_DOVIZ_AD.EditValue), .KurBorc = CDec_(P_KUR.Text), .TaksitSayisi = 1}
                        Tahsilatt.ParaUstu = 0
                        Tahsilatt.Alacak = CDec_(TUTAR_TXT.Text)
                        Tahsilatt.Borc = 0
                        Tahsilatt.YerelBorc = 0
                        Tahsilatt.Indirim = 0
                        Tahsilatlar.Add(Tahsilatt)
                        IndirlenTutar = 0
                        ' The 40-character display gets four 10-character fields: label
                        ' left-aligned, amount right-aligned, the remaining-amount caption, then
                        ' GELEN_TUTAR, which this method does not reduce. The 8-character display
                        ' gets only GELEN_TUTAR.
                        If (Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 40) Or YazarkasaMarkasi = 2 Then
                            SendSerialData(Mid(SabitText.Nakit, 1, 10).PadRight(10, " ") & Mid(TUTAR_TXT.Text, 1, 10).PadLeft(10, " ") & Mid(SabitText.GostergeKalan, 1, 10).PadRight(10, " ") & Mid(GELEN_TUTAR.Text, 1, 10).PadLeft(10, " "))
                        ElseIf Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 8 Then
                            SendSerialData(GELEN_TUTAR.Text)
                        End If
                    Catch ex As Exception
                        ' A failure while building the payment cancels the collected payments,
                        ' logs the error and closes with Cancel; the outer Finally still
                        ' re-enables the form.
                        TahsilatiIptalEt()
                        GetLog(GetType(TahsilatFrm).ToString).WriteError(ex)
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        Exit Sub
                    End Try
                End If
                ' Para and ParaUstu are set to 0 here because this path records no handed cash and
                ' no change.
                BelgeBilgi.FisNumarasi = FIS_NUMARASI_TEXT.Text
                BelgeBilgi.Iptal = False
                BelgeBilgi.Ikram = False
                BelgeBilgi.Not1 = ""
                BelgeBilgi.Not2 = ""
                BelgeBilgi.Para = 0
                BelgeBilgi.ParaUstu = 0
                BelgeBilgi.SeriNo = SERI_NO_TEXT.Text
                BelgeBilgi.Tipi = FIS_TIPI_TXT.EditValue
                BelgeBilgi.VergiNumarasi = VERGI_NUMARASI_TEXT.Text
                BelgeBilgi.MusteriAd = MUSTERI_AD_TXT.Text.Trim
                BelgeBilgi.Email = EMAIL_TXT.Text.Trim
                BelgeBilgi.VergiDairesi = VERGI_DAIRESI_TXT.Text
                BelgeBilgi.Adres = ADRES_TXT.Text
                Pos_ekrani.OzelKod1 = Clng_(OZEL_KOD_1.EditValue)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Close()
            Catch ex As Exception
                ' Outer failures cancel the payments without logging.
                TahsilatiIptalEt()
            Finally
                Enabled = True
            End Try
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub
    Private Sub TahsilatAl(ByVal gelenButon As MyTahsilatButon)
        If CDec_(GELEN_TUTAR.Text) > 0 Then
            ' Enabled works as a re-entry guard: it is set False during processing, so a second
            ' click arriving meanwhile is ignored. The Finally below restores it on every path,
            ' including the early Exit Sub returns.
            If VergiKotrolunuGecti() AndAlso Enabled Then
                Dim KartId As Long, KartAdi As String
                Dim IslemKuponu As Long
                ' Stays True unless the form is closing, and tells the Finally to reselect the
                ' amount field via TutariSec.
                Dim TutarAktarildi As Boolean = True
                Try
                    Enabled = False
                    If CDec_(TUTAR_TXT.Text) > 0 Then
                        Try
                            KartId = Clng_(gelenButon.Tag)
                            KartAdi = gelenButon.Text
                            ' Card id 119 needs a coupon. For a receipt type other than 2,
                            ' KuponFrm supplies it, and a chosen coupon with zero Tutar aborts the
                            ' payment. For type 2, Pos_ekrani.Id is used instead. With no coupon
                            ' the payment is refused.
                            If KartId = 119 Then
                                If CInt(FIS_TIPI_TXT.EditValue) <> 2 Then
                                    Using KuponFrmm As New KuponFrm
                                        KuponFrmm.TahsilatTutari = CDec_(TUTAR_TXT.Text)
                                        KuponFrmm.ShowDialog()
                                        If KuponFrmm.Kupon > 0 Then
                                            IslemKuponu = KuponFrmm.Kupon
                                            If KuponFrmm.Tutar > 0 Then
                                                TUTAR_TXT.EditValue = YuvarlaAlt(KuponFrmm.Tutar)
                                            Else
                                                Exit Sub
                                            End If

                                        End If
                                    End Using
                                Else
                                    IslemKuponu = Pos_ekrani.Id
                                End If
                                If IslemKuponu = 0 Then
                                    Msg.Mesajiver(Mesajci.MesajTuru.Kisitli,,, False, 2000, , , , Mesajci.MesajKonumu.Ustte)
                                    Exit Sub
                                End If
                            ElseIf KartId = -1 Then
                                Using SorFrm As New SorMesajciFrm
                                    SorFrm.MesajMetni = If(Carii.OnOdemeliKart, "ON_ODEMELI_TAHSILAT_ONAYI", "VERESIYE_SATIS_ONAYI")
                                    If SorFrm.ShowDialog <> Windows.Forms.DialogResult.OK Then
                                        Exit Sub
                                    End If
                                End Using
                            ElseIf KartId < -2 Then
                                If YazarkasaMarkasi <> 0 Then
                                    Using SorFrm As New SorMesajciFrm
                                        SorFrm.MesajMetni = "KASA_ENT_VARKEN_YEMEK_CEKI"
                                        If SorFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                            TUTAR_TXT.Text = GELEN_TUTAR.Text
                                        Else
                                            Exit Sub
                                        End If
                                    End Using
                                End If
                            End If
                            ' Non-numeric rate and change fields fall back to 1 and 0 before they
                            ' are parsed into the payment.
                            If Not IsNumeric(KUR.Text) Then KUR.Text = "1".ToString
                            If Not IsNumeric(P_KUR.Text) Then P_KUR.Text = "1".ToString
                            If Not IsNumeric(PARAUSTU_TXT.Text) Then PARAUSTU_TXT.Text = "0".ToString
                            ' The button stays disabled while the payment is recorded. The Finally
                            ' re-enables it except for the points card, which therefore stays
                            ' disabled after use.
                            gelenButon.Enabled = False
                            If KartId = PuanKartId Then
                                ' Points are refused when they cover the whole amount and nothing
                                ' has been paid yet. Otherwise, when points do not exceed the
                                ' amount, the amount is lowered to PuanPara passed through
                                ' YuvarlaAlt.
                                If YazarkasaMarkasi AndAlso Pos_ekrani.PuanPara >= CDec_(TUTAR_TXT.Text) AndAlso CDec_(GELEN_TUTAR.Text) = _posEkranindanGelenTutar Then
                                    Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "PUANDA_TUTAR_BUYUK_OLMALI",,, 2000, , , , Mesajci.MesajKonumu.Ustte)
                                    gelenButon.Enabled = True
                                    Exit Sub
                                ElseIf Pos_ekrani.PuanPara <= CDec_(TUTAR_TXT.Text) Then
                                    TUTAR_TXT.Text = YuvarlaAlt(Pos_ekrani.PuanPara).ToString
                                    gelenButon.Enabled = False
                                End If
                                KartAdi = SabitText.Puan
                            End If
                            ' Returns 0 unless an instalment count is asked for and entered,
                            ' whereas NakitTahsilatAl always uses 1.
                            Dim TaksitSayisi As Integer = GetTaksitSayisi(gelenButon)

                            Dim Tahsilatt As New Tahsilat With {.Id = 0, .KartId = KartId, .Ad = KartAdi, .DovizAdAlacak = Clng_(DOVIZ_AD.EditValue), .KurAlacak = CDec_(KUR.Text), .DovizAdBorc = Clng_(P_DOVIZ_AD.EditValue), .KurBorc = CDec_(P_KUR.Text), .TaksitSayisi = TaksitSayisi, .Kupon = IslemKuponu}
                            ' Change is stored only for the user's cash box. For other cards, a
                            ' prepaid-card customer's PARAUSTU becomes GeriOdenecekTutar, and
                            ' everyone else gets 0.
                            If KartId = KullaniciKasasi Then
                                Tahsilatt.ParaUstu = CDec_(PARAUSTU_TXT.Text)
                            Else
                                If Carii.OnOdemeliKart Then
                                    Tahsilatt.GeriOdenecekTutar = CDec_(PARAUSTU_TXT.Text)
                                Else
                                    Tahsilatt.ParaUstu = 0
                                End If
                            End If
                            ' Non-cash cards reset the currency to local before the check below,
                            ' so only the cash box can reach the foreign-currency branch.
                            If KartId <> KullaniciKasasi Then
                                PARA_TXT.Text = ""
                                PARAUSTU_TXT.Text = "0".ToString
                                TL_TXT.Text = "0".ToString
                                DOVIZ_AD.EditValue = DovizAdId
                            End If

                            ' Foreign branch: Alacak is the foreign cash, Borc the foreign change,
                            ' and YerelBorc the local change from TL_TXT. The remainder drops by
                            ' PARA×KUR. For example, with 500 remaining, 20 handed at rate 30 and
                            ' no discount, the result is 500-600 = -100, so the form closes.
                            If Clng_(DOVIZ_AD.EditValue) <> DovizAdId AndAlso IsNumeric(PARA_TXT.Text) Then
                                Tahsilatt.Alacak = CDec_(PARA_TXT.Text)
                                If IsNumeric(PARAUSTU_TXT.Text) AndAlso CDec_(PARAUSTU_TXT.Text) > 0 Then
                                    Tahsilatt.Borc = CDec_(PARAUSTU_TXT.Text)
                                Else
                                    Tahsilatt.Borc = 0
                                End If
                                If CDec_(PARAUSTU_TXT.Text) >= 0 AndAlso IsNumeric(TL_TXT.Text) AndAlso CDec_(TL_TXT.Text) > 0 Then
                                    Tahsilatt.YerelBorc = CDec_(TL_TXT.Text)
                                Else
                                    Tahsilatt.YerelBorc = 0
                                End If
                                GELEN_TUTAR.Text = YuvarlaAlt(CDec_(GELEN_TUTAR.Text) - YuvarlaAlt(CDec_(PARA_TXT.Text) * CDec_(KUR.Text)) - IndirlenTutar).ToString
                            Else
                                Tahsilatt.Alacak = CDec_(TUTAR_TXT.Text)
                                Tahsilatt.Borc = 0
                                Tahsilatt.YerelBorc = 0
                                ' Local branch: remainder minus TUTAR×KUR minus discount. For
                                ' example, 500 - 200×1 - 0 = 300 keeps the form open with TUTAR
                                ' set to 300.
                                GELEN_TUTAR.Text = YuvarlaAlt(CDec_(GELEN_TUTAR.Text) - (CDec_(TUTAR_TXT.Text) * CDec_(KUR.Text)) - IndirlenTutar).ToString
                            End If
                            Tahsilatt.Indirim = IndirlenTutar
                            Tahsilatlar.Add(Tahsilatt)
                            IndirlenTutar = 0
                            ' The open-account button's state is derived from the amount paid so
                            ' far, i.e. the starting amount minus the new remainder.
                            If Not IsNothing(_veresiyeButonu) Then _veresiyeButonu.Enabled = Pos_ekrani.AcikHesapEnable(_posEkranindanGelenTutar - CDec_(GELEN_TUTAR.Text))
                            GostergeyeTahsilat(gelenButon)
                        Catch ex As Exception
                            ' After cancelling and logging, execution still continues to the
                            ' remainder check below.
                            TahsilatiIptalEt()
                            GetLog(GetType(TahsilatFrm).ToString).WriteError(ex)
                        Finally
                            If KartId <> PuanKartId Then
                                gelenButon.Enabled = True
                            End If
                        End Try
                    End If
                    ' A remainder of zero or less completes the sale. Para holds the local value
                    ' of the handed foreign cash, and TutarAktarildi is cleared so the Finally
                    ' does not reselect a field on a closing form.
                    If CDec_(GELEN_TUTAR.Text) <= 0 Then
                        BelgeBilgi.FisNumarasi = FIS_NUMARASI_TEXT.Text.Trim
                        BelgeBilgi.Iptal = False
                        BelgeBilgi.Ikram = False
                        BelgeBilgi.Not1 = String.Empty
                        BelgeBilgi.Not2 = String.Empty
                        If IsNumeric(PARA_TXT.Text) Then BelgeBilgi.Para = YuvarlaAlt(CDec_(PARA_TXT.Text) * CDec_(KUR.Text, 1))
                        If IsNumeric(PARAUSTU_TXT.Text) Then BelgeBilgi.ParaUstu = CDec_(PARAUSTU_TXT.Text)
                        BelgeBilgi.SeriNo = SERI_NO_TEXT.Text.Trim
                        BelgeBilgi.Tipi = FIS_TIPI_TXT.EditValue
                        BelgeBilgi.VergiNumarasi = VERGI_NUMARASI_TEXT.Text.Trim
                        BelgeBilgi.MusteriAd = MUSTERI_AD_TXT.Text.Trim
                        BelgeBilgi.Email = EMAIL_TXT.Text.Trim
                        BelgeBilgi.VergiDairesi = VERGI_DAIRESI_TXT.Text.Trim
                        BelgeBilgi.Adres = ADRES_TXT.Text.Trim
                        Pos_ekrani.OzelKod1 = Clng_(OZEL_KOD_1.EditValue)
                        TutarAktarildi = False
                        Enabled = True

                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Close()
                    Else
                        ' Partial payment: the next amount defaults to the remainder, the currency
                        ' returns to local, totals are redrawn, and the discount button is locked.
                        TUTAR_TXT.Text = GELEN_TUTAR.Text
                        PARA_TXT.Text = ""
                        DOVIZ_AD.EditValue = DovizAdId
                        TahsilatlariGoster()
                        TAHSILAT_INDIRIMI.Enabled = False
                    End If
                Catch ex As Exception
                    TahsilatiIptalEt()
                Finally
                    Enabled = True
                    If TutarAktarildi Then
                        TutariSec(False)
                    End If
                End Try
            End If
        Else
            ' With nothing left to collect, the form closes with OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub
    Private Function GetTaksitSayisi(ByVal gelenButon As MyTahsilatButon) As Integer
        ' An instalment count is asked only for bank-type buttons, and only when the
        ' BankaTaksitSayisiSor app setting parses above 0. Entry is limited to one digit with no
        ' decimal point, so the range is 1 to 9, and anything else returns 0.
        If gelenButon.KartTipi = MyTahsilatButon.Tip.Banka AndAlso CInt_(ConfigurationManager.AppSettings("BankaTaksitSayisiSor"), 0) > 0 Then
            Using SayiFrm As New SayiGirisiFrm
                SayiFrm.girilenDeger.ToolTipTitle = "MASK_INT"
                SayiFrm.girilenDeger.Properties.MaxLength = 1
                SayiFrm.Ortala = True
                SayiFrm.NoktaGirileBilirmi = False
                SayiFrm.BASLIK_LBL.Name = "TAKSIT_SAYISINI_GIRINIZ"
                SayiFrm.ACIKLAMA_LBL.Text = gelenButon.Text
                SayiFrm.Barkod = ""
                SayiFrm.ShowDialog()
                Dim TaksitSayisi As Integer = CInt_(SayiFrm.girilenDeger.Text, 0)
                If TaksitSayisi > 0 Then Return TaksitSayisi
            End Using
        End If
        Return 0
    End Function
    Private Sub GostergeyeTahsilat(ByVal gelenButon As MyTahsilatButon)
        ' Uses the same layout as the cash display, but here GELEN_TUTAR has already been reduced,
        ' so the display shows the remainder after this payment.
        If (Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 40) Or YazarkasaMarkasi = 2 Then
            SendSerialData(Mid(gelenButon.Text, 1, 10).PadRight(10, " ") & Mid(TUTAR_TXT.Text, 1, 10).PadLeft(10, " ") & Mid(SabitText.GostergeKalan, 1, 10).PadRight(10, " ") & Mid(GELEN_TUTAR.Text, 1, 10).PadLeft(10, " "))
        ElseIf Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 8 Then
            SendSerialData(GELEN_TUTAR.Text)
        End If
    End Sub
    ''' <summary>
    ''' Sums KurAlacak×Alacak per KartId over Pos_ekrani.Toplamlar.Tahsilatlar and this form's
    ''' Tahsilatlar, then writes each total onto the matching button. For example, 100 at rate 1
    ''' plus 20 at rate 30 on the same card gives 700.
    ''' </summary>
    Private Sub TahsilatlariGoster()
        Dim TutarlarHash As New Hashtable
        Dim veresiyeVarMi As Boolean
        Try
            For Each Kayit As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                ' Entries with a gift cheque id are left out of both the totals and the flag
                ' below.
                If Kayit.HediyeCekiId = 0 Then
                    If Not TutarlarHash.Contains(Kayit.KartId) Then
                        TutarlarHash.Add(Kayit.KartId, (Kayit.KurAlacak * Kayit.Alacak))
                    Else
                        TutarlarHash(Kayit.KartId) = CDec_(TutarlarHash(Kayit.KartId)) + (Kayit.KurAlacak * Kayit.Alacak)
                    End If
                    ' The flag is set by any id of -1 or above, which includes every positive card
                    ' id.
                    If Kayit.KartId >= -1 Then
                        veresiyeVarMi = True
                    End If
                End If
            Next
            For Each Kayit As Tahsilat In Tahsilatlar
                If Not TutarlarHash.Contains(Kayit.KartId) Then
                    TutarlarHash.Add(Kayit.KartId, (Kayit.KurAlacak * Kayit.Alacak))
                Else
                    TutarlarHash(Kayit.KartId) = CDec_(TutarlarHash(Kayit.KartId)) + (Kayit.KurAlacak * Kayit.Alacak)
                End If
                If Kayit.KartId >= -1 Then
                    veresiyeVarMi = True
                End If
            Next
            For Each Gelen As DictionaryEntry In TutarlarHash
                For Each Button As MyTahsilatButon In KARTLAR.Controls
                    ' With a nonzero YazarkasaMarkasi and the flag set, buttons tagged below -1
                    ' are disabled.
                    If YazarkasaMarkasi Then
                        If veresiyeVarMi AndAlso CInt_(Button.Tag) < -1 Then
                            Button.Enabled = False
                        End If
                    End If
                    ' Old overlay children are disposed before a new bottom-docked total strip is
                    ' added, so repeated redraws do not stack overlays.
                    If Clng_(Gelen.Key) = Clng_(Button.Tag) Then
                        For Each Eski As Control In Button.Controls
                            Eski.Dispose()
                        Next
                        Button.Controls.Clear()
                        Dim _label As New MyTahsilatButon
                        _label.FlatStyle = FlatStyle.Flat
                        With _label
                            .FlatAppearance.BorderSize = 0
                            .Visible = True
                            .AutoSize = False
                            .Tag = Button.Tag
                            .TextAlign = ContentAlignment.MiddleRight
                            .Size = New System.Drawing.Size(Button.Width - 2, 22)
                            Dim kurusizText As Decimal = YuvarlaAlt(CDec_(Gelen.Value))
                            .Text = kurusizText.ToString
                            .Dock = DockStyle.Bottom
                            .BackColor = Color.Transparent
                            .ForeColor = Color.White
                            .Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
                            .TabStop = False
                            .Parent = Button
                            .FlatAppearance.MouseOverBackColor = Color.Transparent
                            .FlatAppearance.MouseDownBackColor = Color.Transparent
                            .Margin = New Padding(0, 0, 1, 1)
                        End With
                        Button.Controls.Add(_label)
                        ' A click on the total strip is forwarded to its parent button. VB gives
                        ' each For Each iteration its own Button variable, so each lambda targets
                        ' its own button.
                        AddHandler _label.Click, Sub() Button.PerformClick()
                    End If
                Next
            Next
        Catch ex As Exception

        Finally
            ' The table is cleared whether or not drawing succeeded.
            TutarlarHash.Clear()
        End Try
    End Sub
End Class
End Namespace
