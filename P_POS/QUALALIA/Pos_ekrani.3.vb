' Helper methods for the point-of-sale form: they classify scanned input, check tracked stock and
' customer limits, show prices, load old receipts for returns, find staff by card, handle keypad
' buttons and lay out the dock panels. Keypad handlers build the text in Aranan. REnter_Click then
' routes that text by numeric range or prefix, either to BarkoddanAra or to a return lookup that
' feeds the selected lines back into BarkoddanAra. The form-level state they share includes
' Aranan, ADET, SON_SATIR and the _fiyatGor flag. SonSatir_Click toggles _fiyatGor and FiyatGor
' resets it.
Imports P_POS
Imports Hugin.Common.SyritraYazarKasaDonanimClass
Imports System.IO
Imports log4net

Namespace Global.QUALALIA
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True, after warning the user and clearing the barcode, when selling this line would
    ''' push a tracked product past its allowed quantity. Example: Miktar 10, already sold 8, miktar
    ''' 2 with multiplier 1.5 gives fark 11, which is more than 10, so the message shows 2
    ''' remaining. Barcodes not in the tracked list always return False.
    ''' </summary>
    Private Function PosTakipliUrunSatilamaz(ByVal miktar As Decimal, ByVal fiyatCarpani As Decimal, ByVal barkod As String) As Boolean
        Dim takipUrun As TakipUrun = TakipliUrunler.GetInstance().IsFind(barkod)
        Dim fark As Decimal
        Dim kalan As Integer
        If Not IsNothing(takipUrun) Then
            ' Single quotes are doubled so the barcode stays inside the SQL string literal passed
            ' to the stored procedure.
            Dim miktarInt As Integer = Sabitler.DblLocal.GetInt("EXEC POS_TAKIPLI_STOK @BARKOD='" + barkod.Replace("'", "''") + "'")
            fark = miktarInt + (miktar * fiyatCarpani)
            kalan = takipUrun.Miktar - miktarInt
            If fark > takipUrun.Miktar Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ELDE_YETERLI_MIKTARDA_URUN_YOK", Sabitler.Dil.Cevir("ELDEKI_URUN_SAYISI", True) & " = " & kalan)
                BarkodTemizle()
                Return True
            End If
        End If
        Return False
    End Function

#Region "Bizerba"
    ''' <summary>
    ''' InStr is 1-based and returns 0 when the text is absent, so any occurrence of the folder path
    ''' anywhere in the input counts.
    ''' </summary>
    Private Function IsBizerba(ByVal barkod As String) As Boolean
        Return InStr(barkod, "C:\Market\bekleyen\") > 0
    End Function

#End Region

#Region "Digispoker"
    Private Function IsDigiBarkod(ByVal barkod As String) As Boolean
        ' The input must be non-numeric, start with the literal RM60, and have a configured Digi
        ' file path.
        Return Not IsNumeric(barkod) AndAlso barkod.StartsWith("RM60") AndAlso DigiDosyaYolu <> ""
    End Function

    Private Function IsDigiRm60(ByVal barkod As String) As Boolean
        ' The configured prefix must itself be numeric, so an empty DigiDosyaBaslangici makes this
        ' False before StartsWith is reached.
        Return IsNumeric(DigiDosyaBaslangici) AndAlso barkod.StartsWith(DigiDosyaBaslangici) AndAlso DigiDosyaYolu <> ""
    End Function

#End Region

#Region "Parekende"
    Private Function IsPosGeciciId(ByVal barkod As String) As Boolean
        ' Applies only while the current document has Id 0 and the numeric input exceeds
        ' 8000000000000000000.
        Return Id = 0 AndAlso IsNumeric(barkod) AndAlso Sabitler.Clng_(barkod) - 8000000000000000000L > 0
    End Function

#End Region

#Region "Restaurant"
    Private Function IsMasaBarkodu(ByVal barkod As String) As Boolean
        ' The prefix must be at least two characters long, and the barcode at least two characters
        ' longer than the prefix. For example, with prefix MS the input MS12 qualifies but MS1
        ' does not.
        Return RestorantMi AndAlso MasaKartBaslangici.Length > 1 AndAlso _
        barkod.Length >= MasaKartBaslangici.Length + 2 AndAlso _
        barkod.StartsWith(MasaKartBaslangici)
    End Function

#End Region


    ''' <summary>
    ''' Warns when the net amount exceeds the customer's risk limit; the net amount is the total
    ''' minus the customer discount minus payments already taken. Example: total 120, discount 10,
    ''' collected 0, risk 100 gives 110, which triggers the warning. The line is removed only when
    ''' satir.Sil is true, and the subtotal is then recalculated twice with different arguments.
    ''' </summary>
    Private Sub OnOdemeliKartRiskAsimiVarmi(ByVal satir As Satir)
        If (Toplamlar.Tutar - CariIndirimTutari - Toplamlar.GetTahsilatTotal) > Carii.Risk Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.RisklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & YuvarlaAlt(Carii.Risk) & "} " & vbNewLine & Carii.Ad)
            If satir.Sil Then
                UrunDisponse(satir)
                AltToplamAlGoster()
                AltToplamAlGoster(True, True, 1, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the daily limit first. The monthly limit is checked only when the daily one was not
    ''' exceeded. A monthly overrun does not set limitasildi, so the risk check below still runs
    ''' after it. The final subtotal refresh runs on every path.
    ''' </summary>
    Private Sub LimitAsimKotrol(ByVal urun As Satir)
        Dim limitasildi As Boolean = False
        If Carii.GunlukSatisLimitKontrollu AndAlso (Toplamlar.Tutar - CariIndirimTutari) > Carii.KalanGunlukSatisBakiyesi(Id) Then
            limitasildi = True
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.GunluklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & YuvarlaAlt(Carii.KalanGunlukSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text)
            If urun.Sil Then
                UrunDisponse(urun)
            End If
        End If
        If Not limitasildi AndAlso Carii.AylikSatisLimitKontrolu AndAlso (Toplamlar.Tutar - CariIndirimTutari) > Carii.KalanAylikSatisBakiyesi(Id) Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.AyliklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & YuvarlaAlt(Carii.KalanAylikSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text)
            If urun.Sil Then
                UrunDisponse(urun)
            End If
        End If
        ' The risk check runs here only for behaviour mode 2, after the subtotal is recalculated
        ' so the comparison uses current totals.
        If Not limitasildi AndAlso Carii.RiskDavranisi = 2 Then
            AltToplamAlGoster()
            KontrolRiskAsimiVarmi()
        End If
        AltToplamAlGoster(True, True, 1, True)
    End Sub

    ''' <summary>
    ''' In mode 1 the user is only warned and the result stays False. In mode 2 the warning comes
    ''' with True so callers can block the action. Other modes return False silently. tahsilati
    ''' subtracts a payment not yet in the collection total. Example: total 500, collected 100,
    ''' tahsilati 50, risk 300 gives 350, which is over the limit.
    ''' </summary>
    Private Function KontrolRiskAsimiVarmi(Optional ByVal tahsilati As Decimal = 0) As Boolean
        If Carii.RiskDavranisi = 1 Then
            If (Toplamlar.Tutar - CariIndirimTutari - Toplamlar.GetTahsilatTotal - tahsilati) > Carii.Risk Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.RisklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & YuvarlaAlt(Carii.Risk) & "} " & vbNewLine & Carii.Ad)
            End If
        ElseIf Carii.RiskDavranisi = 2 AndAlso (Toplamlar.Tutar - CariIndirimTutari - Toplamlar.GetTahsilatTotal - tahsilati) > Carii.Risk Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.RisklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & YuvarlaAlt(Carii.Risk) & "} " & vbNewLine & Carii.Ad)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The flag GrupNotlariOtomatikAcilir picks which stored procedure checks for items sold
    ''' together. The result is simply whether that query finds a row.
    ''' </summary>
    Private Function BirlikteSatilanlarVarmi(ByVal stok As Long) As Boolean
        If Sabitler.GrupNotlariOtomatikAcilir Then
            If Sabitler.DblLocal.IsFind("EXEC POS_URUN_EKI_VARMI @STOK=" & stok) Then
                Return True
            Else
                Return False
            End If
        Else
            If Sabitler.DblLocal.IsFind("EXEC POS_URUN_EKI_VARMI_GRUPSUZ @STOK=" & stok) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Same procedure choice as the one-argument overload, but kotrol is forwarded by reference to
    ''' IsFind.
    ''' </summary>
    Private Function BirlikteSatilanlarVarmi(ByVal stok As Long, ByRef kotrol As Integer) As Boolean
        If Sabitler.GrupNotlariOtomatikAcilir Then
            If Sabitler.DblLocal.IsFind("EXEC POS_URUN_EKI_VARMI @STOK=" & stok, kotrol) Then
                Return True
            Else
                Return False
            End If
        Else
            If Sabitler.DblLocal.IsFind("EXEC POS_URUN_EKI_VARMI_GRUPSUZ @STOK=" & stok, kotrol) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' When Bul loads the held receipt with this number, the receipt is removed from the held list
    ''' and the input is cleared so the next scan starts fresh.
    ''' </summary>
    Private Function BekleyenFisiBul(ByVal barkod As Long) As Boolean
        If Bul(Sabitler.Clng_(barkod)) Then
            KaydetBeklenlerdenFisiSil(barkod)
            BarkodTemizle()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' kontrolEan stays False unless the barcode has exactly 13 characters, so the checksum
    ''' conditions below only pass for EAN-13 input.
    ''' </summary>
    Private Sub FiyatGor(ByVal barkod As String)
        Sabitler.SesVerFiyatGor()
        Dim kontrolEan As Boolean
        If barkod.Length = 13 Then
            kontrolEan = Sabitler.IsChecksumEan13(barkod)
        End If
        ' For 13-digit scale barcodes whose first two characters match the weight, amount or count
        ' flag, only the first 7 characters are kept so the lookup uses the product part. The
        ' weight and amount flags need a valid checksum. For the count flag, an invalid checksum
        ' leaves the full barcode unchanged.
        Dim aa As String = Mid(barkod, 1, 2)
        If IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso Terazitartimbayragi.Contains(aa) AndAlso Not kontrolEan = False Then
            barkod = barkod.Substring(0, 7)
        ElseIf IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso aa = Terazitutarbayragi AndAlso kontrolEan = True Then
            barkod = barkod.Substring(0, 7)
        ElseIf IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso aa = Teraziadetbayragi Then
            If kontrolEan Then
                barkod = barkod.Substring(0, 7)
            End If
        End If

        ' The lookup uses the user's price list first. If nothing is found and that list differs
        ' from the default, it retries once with the default list.
        Dim htb As New Hashtable From {{"FIYAT_AD", Sabitler.KullaniciFiyatId}, {"BARKOD", barkod}}
        Dim dt As DataTable = Sabitler.DblLocal.GetDataTable("POS_STOK_FIYAT_GOR", htb)
        If IsNothing(dt) OrElse dt.Rows.Count = 0 Then
            If Not Sabitler.KullaniciFiyatId = Sabitler.VarsayilanFiyatId Then
                htb("FIYAT_AD") = Sabitler.VarsayilanFiyatId
                dt = Sabitler.DblLocal.GetDataTable("POS_STOK_FIYAT_GOR", htb)
            End If
        End If
        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            Dim fiyat As Decimal
            ' Prices stored without VAT get the retail VAT rate added. Example: 100 with rate 18
            ' becomes 100 / 100 * 118 = 118.
            If Not CBool_(dt.Rows(0)("KDV_DAHILMI")) Then
                fiyat = (CDec_(dt.Rows(0)("FIYAT")) / 100) * (100 + CDec_(dt.Rows(0)("KDV_PAREKENDE")))
            Else
                fiyat = CDec_(dt.Rows(0)("FIYAT"))
            End If
            Dim dovizId As Long = Clng_(dt.Rows(0)("DOVIZ_ID"))
            ' Currency id 1 is used as-is. Any other currency is multiplied by its exchange rate
            ' and rounded to a line amount.
            If dovizId <> 1 Then
                Dim kur As Decimal = Sabitler.DblLocal.GetKur(dovizId)
                fiyat = YuvarlaSatir(kur * fiyat)
            End If
            ' Despite its name, iskontosuz holds the discount amount. It is the percentage that
            ' IndirimYuzdesi derives from ISKONTO, plus the fixed ISKONTO_TUTAR. Example: price
            ' 118, 10 percent and 2 fixed give 13.8, so the discounted price is 104.2.
            Dim iskontosuz As Decimal = YuvarlaSatir((fiyat / 100) * IndirimYuzdesi(dt.Rows(0)("ISKONTO").ToString()))
            iskontosuz += CDec_(dt.Rows(0)("ISKONTO_TUTAR"))
            Dim iskontolu As Decimal = YuvarlaSatir(fiyat - iskontosuz)
            If dt.Rows.Count > 0 Then
                ' A second, discounted price is shown only when the discount actually changes the
                ' price.
                If fiyat = iskontolu Then
                    SON_SATIR.Text = dt.Rows(0)("AD").ToString() & vbNewLine _
                       & SabitText.Fiyat & " : ".ToString() & YuvarlaSatir(fiyat).ToString() & " ".ToString() & SabitText.Ytl
                Else
                    SON_SATIR.Text = dt.Rows(0)("AD").ToString() & vbNewLine _
                   & SabitText.Fiyat & " : ".ToString() & YuvarlaSatir(fiyat).ToString() & " ".ToString() & _
                                    SabitText.IskontoluFiyat & " : ".ToString() & iskontolu & " ".ToString() & SabitText.Ytl
                End If
            End If
        Else
            Sabitler.SesVer()
        End If
        If Not IsNothing(dt) Then dt.Dispose()
        htb.Clear()
        ' Price-check mode and its crimson highlight are reset after every lookup, found or not,
        ' so each activation covers a single scan.
        _fiyatGor = False
        SON_SATIR.BackColor = Color.Black
    End Sub

    ''' <summary>
    ''' Needs a live server connection. The receipt's lines are shown in a selection dialog, and on
    ''' OK each chosen line is added with ADET set to its quantity just before BarkoddanAra. The old
    ''' receipt number is written as the document note for every line.
    ''' </summary>
    Private Function IadeIcinEskiFisiBul(ByVal eskiFisId As Long) As Boolean
        If Sabitler.DblServer.IsConnetDatabase Then
            Using dt As DataTable = Sabitler.DblServer.GetDataTableServer("POS_IADE_FIS_SECIMI_FIS_NO", New Hashtable From {{"FISNO", eskiFisId.ToString}})
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                    Using MyForm As New IadeSecimiFrm
                        MyForm.Dt = dt
                        MyForm.BelgeNo = eskiFisId.ToString()
                        MyForm.ShowDialog()
                        If MyForm.DialogResult = Windows.Forms.DialogResult.OK Then
                            ' The flag is raised before the lines are added and is cleared again
                            ' below if no product row ended up on the panel.
                            _geciciBelgeTipiGiderPusulasimi = True
                            For Each iade As IadeSecim In MyForm.Arr
                                ADET.Text = iade.Miktar.ToString
                                BarkoddanAra(iade.Barkod.Trim, False, iade.Fiyat, 0, True)
                                Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, eskiFisId.ToString())
                                BelgeNotuGuncelle()
                            Next
                            If urunlerPanel.Controls.Count > 0 Then
                                TahsilatMenuDegis()
                            Else
                                _geciciBelgeTipiGiderPusulasimi = False
                            End If
                            UrunlerPanelZeminRengi()
                            Application.DoEvents()
                        End If
                    End Using
                    ' Returns True whenever the receipt exists, even if the user cancels the
                    ' dialog. False means it was not found or there was no connection.
                    Return True
                Else
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_BULUNAMADI", "")
                End If
            End Using
        Else
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
        End If
        Return False
    End Function

    Private Sub PersonelBulKartNodan(ByVal kartNo As String)
        ' For staff type 6 the logged-in user becomes the seller directly, skipping the card
        ' lookup and both permission checks.
        If Sabitler.PersonelTur = 6 Then
            PERSONEL.Text = Sabitler.KullaniciAd
            PERSONEL.Tag = Sabitler.Kullanici
            Return
        End If
        If KontrolBelgeIslemeKapadi() Then Return
        If KontrolEkSifreYetkisiVarmi("SATICI_SEC", False, Sabitler.Yetki.SaticiSec) = False Then Return
        ' The lookup is by location and trimmed card number. The name goes to PERSONEL.Text and
        ' the id to PERSONEL.Tag.
        Using dt As DataTable = Sabitler.DblLocal.GetDataTable("POS_KARTNODAN_PERSONEL_BUL", _
                                                   New Hashtable From {{"LOKASYON", Lokasyon}, {"KARTNO", kartNo.Trim()}})
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                PERSONEL.Text = dt.Rows(0)("AD").ToString()
                PERSONEL.Tag = dt.Rows(0)("ID")
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "SATICITANIMIYOK")
                Exit Sub
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Only numeric captions are applied as the price multiplier. Focus returns to Aranan so the
    ''' next scan or key press lands there.
    ''' </summary>
    Private Sub FiyatCarpani_Click(sender As Object, e As EventArgs) Handles FiyatCarpani0750.Click, FiyatCarpani0350.Click, FiyatCarpani0200.Click, FiyatCarpani2.Click, FiyatCarpani15.Click, FiyatCarpani1.Click, FiyatCarpani05.Click
        Dim s As Button = TryCast(sender, Button)
        If IsNumeric(s.Text) Then
            FiyatCarpaniText(s.Text)
        End If
        Aranan.Focus()
    End Sub

    ''' <summary>
    ''' The caret moves to the end so keypad digits and scanner input keep appending rather than
    ''' inserting mid-text.
    ''' </summary>
    Private Sub Rakam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles r0.Click, r1.Click, r2.Click, r3.Click, r4.Click, r5.Click, r6.Click, r7.Click, r8.Click, r9.Click, rN.Click
        Aranan.Text += CType(sender, Button).Text
        Aranan.Focus()
        Aranan.SelectionStart = Aranan.Text.Length
    End Sub

    ''' <summary>
    ''' Numeric input becomes the quantity for the next item. Otherwise, with search permission, a
    ''' stock search opens and each chosen barcode is added. Aranan is cleared in every case.
    ''' </summary>
    Private Sub Yildiz_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Yildiz.Click
        If IsNumeric(Aranan.Text.Trim) Then
            ADET.Text = Aranan.Text
        ElseIf Sabitler.Yetki.UrunArama Then
            Using MyForm As New StokAramafrm
                MyForm.Aranan = Aranan.Text.Trim
                MyForm.ShowDialog()
                If MyForm.Barkod.Count > 0 Then
                    For Each stokbarkod As String In MyForm.Barkod
                        BarkoddanAra(stokbarkod.Trim)
                    Next
                End If
            End Using
        End If
        Aranan.Text = ""
    End Sub

    ''' <summary>
    ''' Resets quantity and multiplier to 1 and removes the last character. Example: 123 becomes 12.
    ''' The length comes from the trimmed text but Mid cuts the untrimmed text.
    ''' </summary>
    Private Sub RClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RClear.Click
        ADET.Text = "1".ToString
        FiyatCarpaniText("1".ToString)
        If Aranan.Text.Trim.Length > 0 Then Aranan.Text = Mid(Aranan.Text, 1, Aranan.Text.Trim.Length - 1)
    End Sub

    Private Sub REnter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles REnter.Click
        If Aranan.Text.Trim <> String.Empty Then
            ' Numeric input below 8000000000000000000 is handled as a product barcode. Input above
            ' it is handled as an old receipt id for a return. A value exactly equal to it reaches
            ' the final Else and is also searched as a barcode.
            If IsNumeric(Aranan.Text.Trim) AndAlso (Sabitler.Clng_(Aranan.Text.Trim) - 8000000000000000000L) < 0 Then
                If Aranan.Text = "880203033".ToString Then ' kapama kodu programi kapatır
                    WB.CancelAsync()
                    Me.Close()
                Else
                    BarkoddanAra(Aranan.Text.Trim)
                End If
            ElseIf IsNumeric(Aranan.Text.Trim) AndAlso (Sabitler.Clng_(Aranan.Text.Trim) - 8000000000000000000L) > 0 Then
                Dim eskiFisId As Long = Sabitler.Clng_(Aranan.Text)
                Aranan.Text = ""
                IadeIcinEskiFisiBul(eskiFisId)
            ElseIf Mid(Aranan.Text.Trim, 1, 4) = "PRI:" Or Mid(Aranan.Text.Trim, 1, 4) = ",,,," Or Mid(Aranan.Text.Trim, 1, 4) = "...." Then
                ' ",,,," and "...." become "PRI:", and any remaining commas or dots become
                ' hyphens. Example: ",,,,12.5" becomes "PRI:12-5".
                Dim belgeNo As String = Aranan.Text.Replace(",,,,", "PRI:").Replace("....", "PRI:").Replace(",", "-").Replace(".", "-")
                Aranan.Text = ""
                If Sabitler.DblServer.IsConnetDatabase Then
                    Using dt As DataTable = Sabitler.DblServer.GetDataTableServer("POS_IADE_FIS_SECIMI", New Hashtable From {{"BELGE_NO", belgeNo}})
                        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                            Using MyForm As New IadeSecimiFrm
                                MyForm.Dt = dt
                                MyForm.BelgeNo = belgeNo
                                MyForm.ShowDialog()
                                If MyForm.DialogResult = Windows.Forms.DialogResult.OK Then
                                    For Each iade As IadeSecim In MyForm.Arr
                                        ADET.Text = iade.Miktar.ToString
                                        ' Unlike the receipt-id path in IadeIcinEskiFisiBul, this
                                        ' path sets no expense-slip flag and passes only the price
                                        ' to BarkoddanAra.
                                        BarkoddanAra(iade.Barkod.Trim, False, iade.Fiyat)
                                        Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, belgeNo)
                                        BelgeNotuGuncelle()
                                    Next
                                End If
                            End Using
                        Else
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_BULUNAMADI", "")
                        End If
                    End Using
                Else
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                    Exit Sub
                End If
            Else
                BarkoddanAra(Aranan.Text.Trim)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles price-check mode only for users with the price-view permission, using crimson as the
    ''' active colour. Without the permission the mode is forced off and a restriction message is
    ''' shown.
    ''' </summary>
    Private Sub SonSatir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SON_SATIR.Click
        If Sabitler.Yetki.FiyatGor Then
            If _fiyatGor Then
                _fiyatGor = False
                SON_SATIR.BackColor = Color.Black
            Else
                _fiyatGor = True
                SON_SATIR.BackColor = Color.Crimson
            End If
        Else
            _fiyatGor = False
            SON_SATIR.BackColor = Color.Black
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "FIYAT_GOR_YETKISI_YOK")
        End If
    End Sub

    Private Sub SonSatir_TextChanged(sender As Object, e As EventArgs) Handles SON_SATIR.TextChanged
        ' The text is mirrored to the second-screen form only when more than one monitor exists
        ' and that form is open.
        If Screen.AllScreens.Count > 1 AndAlso Sabitler.FormAcikmi(IkinciEkranFrm.Name) Then
            IkinciEkranFrm.SON_SATIR.Text = SON_SATIR.Text
        End If
        ' The placeholder price-check caption is drawn silver and right-aligned. Any real text is
        ' drawn white at the default alignment.
        If SON_SATIR.Text.Trim = SabitText.FiyatGor.Trim Then
            SON_SATIR.Font = New Font("Segoe UI Semibold", 11, FontStyle.Bold)
            SON_SATIR.ForeColor = Color.Silver
            SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Else
            SON_SATIR.Font = New Font("Segoe UI Semibold", 11.25, FontStyle.Bold)
            SON_SATIR.ForeColor = Color.White
            SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Default
        End If
    End Sub

    ''' <summary>
    ''' DockIslem's caption state is used as the indicator, so all five panels change together only
    ''' when the requested state differs from it.
    ''' </summary>
    Private Sub DuzenlemeModu(ByVal durum As Boolean)
        If DockIslem.ShowCaption <> durum Then
            DockIslem.ShowCaption = durum
            DockIslem.ShowBorder = durum
            DockSatis.ShowCaption = durum
            DockSatis.ShowBorder = durum
            DockTahsilat.ShowCaption = durum
            DockTahsilat.ShowBorder = durum
            DockGrup.ShowCaption = durum
            DockGrup.ShowBorder = durum
            DockUrun.ShowCaption = durum
            DockUrun.ShowBorder = durum
        End If
    End Sub

    ''' <summary>
    ''' Restores the saved layout from ekran.xml in the startup folder when that file exists. If no
    ''' group is marked as visible on the POS, the product and group panels are hidden and the sales
    ''' panel fills the remaining width. Example: a 1366-pixel screen with two 110-wide side panels
    ''' leaves 1146.
    ''' </summary>
    Private Sub DockYerlesim()

        If IO.File.Exists(Application.StartupPath & "\ekran.xml") Then
            EkranXmlVarmi = True
            DockManager.RestoreLayoutFromXml(Application.StartupPath & "\ekran.xml")
            If Not KotrolPostagozukenGrupVarmi() Then
                DockUrun.Visible = False
                DockGrup.Visible = False
                ' With a saved layout, panel widths are forced to 110 and payment is moved to the
                ' right only when the payment panel is not docked left or right. Otherwise the
                ' existing side widths are kept and only the sales width is refit.
                If Not (DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right OrElse DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left) Then
                    If Not DockIslem.Width = 110 Then
                        DockIslem.Width = 110
                    End If
                    If Not DockTahsilat.Width = 110 Then
                        DockTahsilat.Width = 110
                    End If
                    If Not DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width Then
                        DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width
                    End If
                    If Not DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right Then
                        DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
                    End If
                Else
                    If Not DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width Then
                        DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width
                    End If
                End If
            End If
        Else
            If Not KotrolPostagozukenGrupVarmi() Then
                DockUrun.Visible = False
                DockGrup.Visible = False
                If Not DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right Then
                    DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
                End If
                If Not DockIslem.Width = 110 Then
                    DockIslem.Width = 110
                End If
                If Not DockTahsilat.Width = 110 Then
                    DockTahsilat.Width = 110
                End If
                If Not DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width Then
                    DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width
                End If
            Else
                ' When groups are shown, the product panel takes the width left after the action
                ' and group panels.
                If Not DockUrun.Width = ScreenW - DockIslem.Width - DockGrup.Width Then
                    DockUrun.Width = ScreenW - DockIslem.Width - DockGrup.Width
                End If
            End If
        End If
        ' Row and panel widths are derived from the final sales panel width. At 800 or more, for
        ' example 1146, rows switch to horizontal layout. SatirYatay is never set back to False
        ' here.
        SatirWidth = DockSatis.Width - 45
        urunlerPanel.Location = New Point
        urunlerPanel.ResumeLayout(True)
        urunlerPanel.Width = DockSatis.Width - 26
        If DockSatis.Width >= 800 Then
            Sabitler.SatirYatay = True
        End If
    End Sub

    Private Sub Kisayollar()
        ' The tooltips show the function-key shortcut for each button.
        Tool_Tip.SetToolTip(FIS_IPTAL, "F2")
        Tool_Tip.SetToolTip(FIS_IKRAM, "F3")
        Tool_Tip.SetToolTip(KT_TAHSILAT, "F4")
        Tool_Tip.SetToolTip(KT_NAKIT, "F6")
        Tool_Tip.SetToolTip(DUZELT, "F7")
        Tool_Tip.SetToolTip(ADISYON, "F8")
        Tool_Tip.SetToolTip(MUTFAK, "F9")
        Tool_Tip.SetToolTip(CIKIS, "F10")
        Tool_Tip.SetToolTip(CariSecBtn, "F11")
        Tool_Tip.SetToolTip(Yildiz, "*")
        ' The rN key is captioned with a dot, so Rakam_Click appends a decimal point to Aranan.
        rN.Text = ".".ToString()
    End Sub

End Class
End Namespace
