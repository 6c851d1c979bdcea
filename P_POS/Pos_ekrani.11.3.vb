' Validation checks and totals-panel handlers for the sales screen form. They read the same shared
' state: the rows in urunlerPanel, the Toplamlar totals and collections, and the ToplamLlb and
' KalanLbl labels. The Boolean checks do not share one meaning: some return True to block an
' action after showing a Msg.Mesajiver warning, and others return True to allow it. The permission
' checks copy the configured limits into temporary fields before calling
' KontrolEkSifreYetkisiVarmi, and then test those fields. AlYadaBul decides whether to load or
' create the current receipt, and it always clears the carried-over package customer fields when
' it finishes.
Imports System.Text
Imports System.ServiceModel
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the action is blocked: it clears the selection, shows a message and clears
    ''' the barcode. The ByRef flag is set if any counted row is already printed. Every control in
    ''' urunlerPanel must be a Satir, because For Each casts each one. An empty panel is always
    ''' blocked: the count is 0, so the row-count tests are met.
    ''' </summary>
    Private Function KontrolIptalIkramBol(mesaj As String, Optional ByRef yazdirilmisVarmi As Boolean = False) As Boolean
        Dim SatirSayaci As Integer
        ' With no collections yet, rows that are selected, are the service-charge product or have
        ' a price before the treat all count as affected. The action is allowed only if at least
        ' one row is left untouched.
        If Toplamlar.GetTahsilatTotal <= 0 Then
            For Each Item As Satir In urunlerPanel.Controls
                If Item.Secilimi OrElse Item.Barkod.Trim = PosGarsoniyeUrunu OrElse Item.IkramOncesiFiyat > 0 Then
                    SatirSayaci += 1
                    If Item.Yazildi Then
                        yazdirilmisVarmi = True
                    End If
                End If
            Next
            If SatirSayaci < urunlerPanel.Controls.Count Then Return False
            SecimiKaldir()
            Msg.Mesajiver(Mesajci.MesajTuru.Gul, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            BarkodTemizle()
            Return True
        Else
            ' Once payments exist, the amount of the affected rows must also fit into what is
            ' still uncollected.
            Dim GarsoniyeUcreti As Decimal

            For Each Item As Satir In urunlerPanel.Controls
                ' In per-person service-charge mode the service-charge row itself counts as
                ' affected. Otherwise each selected row adds its own service-charge share on top
                ' of its amount.
                If PosGarsoniyeKisiSayisindan Then
                    If Item.Secilimi OrElse Item.Barkod.Trim = PosGarsoniyeUrunu Then
                        SatirSayaci += 1
                        GarsoniyeUcreti += Item.Tutar
                        If Item.Yazildi Then yazdirilmisVarmi = True
                    End If
                Else
                    If Item.Secilimi Then
                        SatirSayaci += 1
                        GarsoniyeUcreti += Item.Tutar
                        GarsoniyeUcreti += UrununGarsoniyePayiniVer(Item.Tutar)
                        If Item.Yazildi Then yazdirilmisVarmi = True
                    End If
                End If
            Next
            If SatirSayaci >= urunlerPanel.Controls.Count Then
                SecimiKaldir()
                Msg.Mesajiver(Mesajci.MesajTuru.Gul, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                BarkodTemizle()
                Return True
            Else
                ' Example: the receipt is 100 and 40 is collected, leaving 60. Selected rows of 50
                ' with a share of 5 give 55, which is allowed. Rows giving 70 are blocked with the
                ' collection-exceeds-receipt message.
                If GarsoniyeUcreti > Toplamlar.GetFisTotal - Toplamlar.GetTahsilatTotal Then
                    SecimiKaldir()
                    Msg.Mesajiver(Mesajci.MesajTuru.Gul, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    BarkodTemizle()
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Discounts need a positive total, no partial collection (the remaining amount equals the
    ''' total), and a subtotal at or above CariIskontosuIcinFisAltLimiti. Only then are the password
    ''' permission checks tried.
    ''' </summary>
    Private Function KontrolIndirimYapabilir() As Boolean
        If CDec_(ToplamLlb.Text, 0) > 0 Then
            If CDec_(KalanLbl.Text, 0) = CDec_(ToplamLlb.Text, 0) Then
                If Toplamlar.Tutar + Toplamlar.IskontoSatir + Toplamlar.CariIndirimTutari >= CariIskontosuIcinFisAltLimiti Then

                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ISKONTOSU_ICIN_FIS_ALT_LIMITI_YETERSIZ", CariIskontosuIcinFisAltLimiti.ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Return False
                End If
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "PARCALI_TAH_VAR_INDIRIM", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
        Else
            Return False
        End If

        ' The limits are copied into fields before the permission calls. The field is tested again
        ' after the second KontrolEkSifreYetkisiVarmi call, so that path passes only if the field
        ' is above zero at that point.
        _geciciPosIskontoUstLimit = PosIskontoUstLimit
        _geciciPosTanimdisiIndirim = Yetki.TanimDisiIndirimYapabilir

        If KontrolEkSifreYetkisiVarmi("INDIRIM", False, Yetki.Indirim, "") Then

            If _geciciPosIskontoUstLimit > 0 Then
                Return True
            ElseIf KontrolEkSifreYetkisiVarmi("INDIRIM", True, False, "") AndAlso _geciciPosIskontoUstLimit > 0 Then
                Return True
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "INDIRIM_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
        Else

            If KontrolEkSifreYetkisiVarmi("INDIRIM", True, False, "") AndAlso _geciciPosIskontoUstLimit > 0 Then
                Return True
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "INDIRIM_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Unlike discounts, a surcharge only needs a positive total. Partial collections and the
    ''' subtotal limit are not checked.
    ''' </summary>
    Private Function KontrolArttirimYapabilir() As Boolean
        If CDec_(ToplamLlb.Text, 0) > 0 Then
        Else
            Return False
        End If
        _geciciPosArtirimUstLimit = PosArttirimUstLimit
        _geciciPosTanimdisiIndirim = Yetki.TanimDisiIndirimYapabilir

        If KontrolEkSifreYetkisiVarmi("ARTTIRIM", False, Yetki.Arttirim, "") Then

            If _geciciPosArtirimUstLimit > 0 Then
                Return True
            ElseIf KontrolEkSifreYetkisiVarmi("ARTTIRIM", False, False, "") AndAlso _geciciPosArtirimUstLimit > 0 Then
                Return True
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ARTTIRIM_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If

        Else

            If KontrolEkSifreYetkisiVarmi("ARTTIRIM", False, False, "") AndAlso _geciciPosArtirimUstLimit > 0 Then
                Return True
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ARTTIRIM_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Returns a Cari for the new id unless a limit check fails. The daily limit is tested first,
    ''' and the monthly limit only when the daily one did not trigger. When either triggers, the
    ''' returned object gets eskiCariId, so the caller keeps the old customer. Example: a total of
    ''' 500 with a customer discount of 50 gives 450; against a daily remaining balance of 400 that
    ''' triggers the warning.
    ''' </summary>
    Private Function KontrolRiskLimitiAsimiVarmiGunlukAylik(yeniCariId As Long, eskiCariId As Long, Optional ByVal kartno As String = "") As Cari
        ' The default customer skips all limit checks.
        If Not (yeniCariId = VarsayilanCari) Then
            Dim c As New Cari With {.Kartno = kartno, .Id = yeniCariId}
            Dim limitKontrolIstendi As Boolean

            If Not limitKontrolIstendi AndAlso c.GunlukSatisLimitKontrollu Then
                If Me.Toplamlar.Tutar - CariIndirimTutari > c.KalanGunlukSatisBakiyesi(Id) Then
                    Msg.Mesajiver(Mesajci.MesajTuru.GunluklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & YuvarlaAlt(c.KalanGunlukSatisBakiyesi(Id)) & "} " & vbNewLine & c.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    limitKontrolIstendi = True
                End If
            End If

            If Not limitKontrolIstendi AndAlso c.AylikSatisLimitKontrolu Then
                If Me.Toplamlar.Tutar - CariIndirimTutari > c.KalanAylikSatisBakiyesi(Id) Then
                    Msg.Mesajiver(Mesajci.MesajTuru.AyliklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & YuvarlaAlt(c.KalanAylikSatisBakiyesi(Id)) & "} " & vbNewLine & c.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    limitKontrolIstendi = True
                End If
            End If

            If limitKontrolIstendi Then
                c.Id = eskiCariId
            End If

            Return c
        Else
            Return New Cari With {.Id = Sabitler.VarsayilanCari}
        End If
    End Function

    ''' <summary>
    ''' Asks the user again each time the connection test fails, calling itself while the user
    ''' answers OK. It returns False once the user declines.
    ''' </summary>
    Private Function KontrolDatabaseBaglantisi() As Boolean
        If Not DblLocal.IsConnetDatabase() Then
            Dim tekrardene As Boolean
            Using sor As New SorMesajciFrm
                sor.MesajBasligi = "DIKKAT"
                sor.MesajMetni = "DATA_BAGLANTISI_YOK_YENIDEEN_DENEMEK_ISTEMISINIZ"
                sor.ShowDialog()
                If sor.DialogResult = DialogResult.OK Then tekrardene = True
            End Using
            If tekrardene Then
                Return KontrolDatabaseBaglantisi()
            Else
                Return False
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' True only outside restaurant mode, when choosing a salesperson is mandatory, the receipt has
    ''' no rows yet, and the PERSONEL tag, read through Clng_ with Kullanici as the second argument,
    ''' still equals Kullanici.
    ''' </summary>
    Private Function IsSaticiSecilecek() As Boolean
        If Not RestorantMi AndAlso SaticiSecmekMecburmu Then
            If urunlerPanel.Controls.Count = 0 Then
                If Clng_(PERSONEL.Tag, Kullanici) = Kullanici Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    Private Function IsTelefon(ByVal barkod As String) As Boolean
        barkod = barkod.Replace(" ", "")
        ' Spaces are removed first. Example: "+90 555 123 45 67" becomes 13 characters, starts
        ' with "+", and the 11 characters after the plus are numeric, so it counts as a phone
        ' number. A 10-character input fails because only lengths 8, 11, 12 and 13 pass.
        If barkod.Length > 7 AndAlso barkod.StartsWith("+") AndAlso IsNumeric(Mid(barkod, 2, 11)) AndAlso (barkod.Length = 8 Or barkod.Length = 11 Or barkod.Length = 12 Or barkod.Length = 13) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function IsCari(ByVal barkod As String) As Boolean
        ' An empty prefix is rejected, because StartsWith with an empty string would match every
        ' barcode.
        If MusteriKartBaslangici.Trim.Length > 0 AndAlso barkod.Length > 3 AndAlso barkod.StartsWith(MusteriKartBaslangici.Trim) Then
            Return True
        End If
        Return False
    End Function

    Private Function IsPersonel(ByVal barkod As String) As Boolean
        ' Same prefix rule as IsCari, using the personnel card prefix.
        If barkod.Length > 3 AndAlso PersonelKartBaslangici.Trim.Length > 0 AndAlso barkod.StartsWith(PersonelKartBaslangici.Trim) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True (blocked) in restaurant mode when the user lacks the print-before-collect
    ''' permission and the saved receipt has not been printed. It also marks the table's receipt as
    ''' unprinted.
    ''' </summary>
    Private Function KontrolAdisyonYazilmadanTahsilatYapilamaz() As Boolean
        If RestorantMi Then

            If Not Yetki.AdisyonYazilmadanTahsilat Then
                If Id > 0 Then
                    If Not KontrolAdisyonYazdirildi() Then
                        Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "TAHSILAT_ICIN_ADISYON_YAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ortada)
                        _masa.AdisyonYazildi = False
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Refreshes both promotion flags for today's date and the current location. On any exception
    ''' the error is logged and the flags keep their previous values.
    ''' </summary>
    Private Sub KontrolPromosyonVarmi()
        Try
            Dim ht As New Hashtable
            ht.Add("TARIH", DateTime.Now.Date)
            ht.Add("LOKASYON", Lokasyon)
            _promasyonVarmi = DblLocal.IsFind("PROMASYON_VARMI", ht)
            _promasyonVarmiToplam = DblLocal.IsFind("PROMASYON_VARMI_TOPLAM", ht)
            ht.Clear()
        Catch ex As Exception
            GetLog(GetType(Pos_ekrani).ToString).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' True means the chosen table's receipt is already printed, so the table is closed to changes.
    ''' Ids of zero or below are never blocked.
    ''' </summary>
    Private Function KontrolAdisyonYazdirildiMiMasalardanSecilen(secilenPosGeciciId As Long) As Boolean
        If RestorantMi Then
            If secilenPosGeciciId > 0 _
            AndAlso DblLocal.IsFind("EXEC POS_ADISYON_YAZDIRILDIMI @ID=" & secilenPosGeciciId) Then

                Msg.Mesajiver(Mesajci.MesajTuru.Diger, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Line decrease is allowed only through the SATIR_IPTAL password or permission check. A
    ''' refusal shows the no-permission message.
    ''' </summary>
    Private Function KotrolAzaltaBilir() As Boolean
        Dim sonuc As Boolean = KontrolEkSifreYetkisiVarmi("SATIR_IPTAL", True, Yetki.SatirIptal, "")
        If Not sonuc Then Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "IPTAL_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        Return sonuc
    End Function

    ''' <summary>
    ''' Caches a positive result: once PosEkranidaGrupVarmi is True, no further queries run. A False
    ''' result is queried again on every call. The quick-menu variant is used when this PC has a
    ''' quick menu.
    ''' </summary>
    Private Function KotrolPostagozukenGrupVarmi() As Boolean
        If Not PosEkranidaGrupVarmi Then
            If DblLocal.IsFind("EXEC HIZLI_MENU_VARMI @PC_ID =" & PcId) Then
                PosEkranidaGrupVarmi = DblLocal.IsFind("POS_STOK_GRUP_HIZLI_MENULU", New Hashtable From {{"USTID", "0"c}, {"LOKASYON", Lokasyon}})
            Else
                PosEkranidaGrupVarmi = DblLocal.IsFind("POS_STOK_GRUP", New Hashtable From {{"USTID", "0"c}, {"LOKASYON", Lokasyon}})
            End If
        End If

        Return PosEkranidaGrupVarmi

    End Function

    ''' <summary>
    ''' Scans the rows from last to first and stops at the first service-charge row.
    ''' </summary>
    Private Function KontrolFisteGarsoniyeUrunuEklimi() As Boolean
        For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
            If TryCast(urunlerPanel.Controls(i), Satir).Barkod = PosGarsoniyeUrunu Then
                Return True
            End If
        Next
        Return False
    End Function

#Region "CIP"

    ''' <summary>
    ''' One handler serves every totals label, and sender.Name tells which label changed.
    ''' </summary>
    Private Sub AltToplamlar_TextChanged(sender As System.Object, e As System.EventArgs) Handles ISKONTO_ONCESI_TOPLAM.TextChanged, YAPILAN_ISKONTO.TextChanged, ToplamLlb.TextChanged, BELGE_NOTU_LABEL.TextChanged, KalanLbl.TextChanged, bilgi.TextChanged
        If sender.Name = BELGE_NOTU_LABEL.Name Then
            BelgeNotuGuncelle()
            ' A note consisting only of "/" deletes the receipt note, and the note is then
            ' reloaded. The button image reflects whether a note remains.
            If GetBelgeNotu() = "/" Then
                Notlar.Delete(Id, Notlar.Tip.BELGE_NOTU)
                BelgeNotuGuncelle()
            End If
            If GetBelgeNotu() = String.Empty Then
                BELGE_NOTU.Image = My.Resources.belgeNotuCB
            Else
                BELGE_NOTU.Image = My.Resources.belgeNotuC
            End If
        End If
        If sender.Name = KalanLbl.Name Then
            ' A zero remaining amount is shown as blank. The amount turns red only when something
            ' is collected but not all of it, that is, when it is above zero and differs from the
            ' total.
            If CDec_(sender.Text, 0) = 0 Then sender.Text = ""
            If CDec_(KalanLbl.Text, 0) > 0 AndAlso CDec_(KalanLbl.Text, 0) <> CDec_(ToplamLlb.Text, 0) Then
                KalanLbl.ForeColor = Color.Red
            Else
                KalanLbl.ForeColor = Color.Black
            End If
        End If
        ' Mirrors the totals to the second-screen form when more than one screen exists and that
        ' form is open. Any exception while copying is caught and ignored, so it does not reach
        ' the caller.
        If Screen.AllScreens.Count > 1 AndAlso FormAcikmi(IkinciEkranFrm.Name) Then
            Try
                IkinciEkranFrm.ISKONTO_ONCESI_TOPLAM.Text = ISKONTO_ONCESI_TOPLAM.Text
                IkinciEkranFrm.YAPILAN_ISKONTO.Text = YAPILAN_ISKONTO.Text
                IkinciEkranFrm.TOPLAM.Text = ToplamLlb.Text
                IkinciEkranFrm.KALAN.Text = KalanLbl.Text
                IkinciEkranFrm.KALAN.ForeColor = KalanLbl.ForeColor
                IkinciEkranFrm.bilgi.Text = bilgi.Text
                IkinciEkranFrm.TOPLAMLAR_PANEL.RowStyles(1).Height = TOPLAMLAR_PANEL.RowStyles(1).Height
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' For a saved receipt, builds a tagged summary: the prepaid card balance minus pending
    ''' postings, the item quantities, the cost, and the collections with currency names. It is
    ''' shown in a dialog titled with the day number only when the text is not empty.
    ''' </summary>
    Private Sub Kalan_Click(sender As System.Object, e As System.EventArgs) Handles KalanLbl.Click
        If Id > 0 Then
            Dim ic As New StringBuilder
            If Carii.OnOdemeliKart Then
                Dim kartBakiyesi As Decimal = DblLocal.GetDecimal("POS_ON_ODEMELI_KART_BAKIYESI @CARI=" & Carii.Id) - DblLocal.GetDecimal("POS_KART_POSTBEKLEYEN @CARI=" & Carii.Id)
                If kartBakiyesi <> 0 Then
                    ic.AppendLine("<size=20><u><color=yellow>" & Dil.Cevir("KART_BAKIYESI", False) & "</color></u></size>")
                    ic.AppendLine("<size=18><u><color=yellow>" & YuvarlaAlt(kartBakiyesi) & "</color></u></size>")
                End If
            End If

            Using dt As DataTable = DblLocal.GetDataTable("POS_GECICI_OZET", _
                                                          New Hashtable From {{"POS_GECICI", Id}})
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                    ic.AppendLine("<size=20><u>" & Dil.Cevir("URUNLER", False) & "</u></size>")
                    For i As Integer = 0 To dt.Rows.Count - 1
                        ic.AppendLine(dt.Rows(i)("AD").ToString.Trim & dt.Rows(i)("MIKTAR").ToString.PadLeft(10, " "c).ToString)
                    Next
                End If
            End Using
            Dim fisMaliyet As Decimal = DblLocal.GetString("POS_FIS_MALIYET", New Hashtable From {{"POS_GECICI", Id}})
            If fisMaliyet <> 0 Then
                ic.AppendLine("<size=14>m:" & YuvarlaAlt(fisMaliyet) & "</size>")
            End If

            If Toplamlar.GetTahsilatTotal > 0 AndAlso Toplamlar.Tahsilatlar.Count > 0 Then
                ic.AppendLine(vbNewLine & "<size=20><u>" & Dil.Cevir("TAHSILATLAR", False) & "</u></size>")
                For Each tahsilat As Tahsilat In Toplamlar.Tahsilatlar
                    ' Gift-cheque collections show the cheque amount instead of the credited
                    ' amount.
                    If tahsilat.HediyeCekiId > 0 Then
                        ic.AppendLine(tahsilat.Ad & " " & YuvarlaAlt(CDec_(tahsilat.HediyeCekiTutar, 0)).ToString & " " & DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=" & tahsilat.DovizAdAlacak))
                    Else
                        ic.AppendLine(tahsilat.Ad & " " & YuvarlaAlt(CDec_(tahsilat.Alacak, 0)).ToString & " " & DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=" & tahsilat.DovizAdAlacak))

                    End If
                Next
            End If

            Dim fisNo As Integer = DblLocal.GetInt("SELECT GUN_NO FROM POS_GECICI WHERE ID=" & Id)

            If ic.ToString.Trim <> "" Then
                Using BelgeNotuFrm As New BilgilendirFrm
                    If fisNo > 0 Then
                        BelgeNotuFrm.BASLIK_X.Text = SabitText.GunNo & " :  ".ToString & fisNo.ToString
                    End If
                    BelgeNotuFrm.METIN.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                    BelgeNotuFrm.METIN.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
                    BelgeNotuFrm.METIN.Text = ic.ToString.Trim
                    BelgeNotuFrm.ShowDialog()
                End Using
            End If
            ic.Clear()
        End If
    End Sub

    Private Sub TOPLAM_Click(sender As System.Object, e As System.EventArgs) Handles ToplamLlb.Click
        HediyeCekiSecimi()
    End Sub

    ''' <summary>
    ''' Gift cheques are offered only when the total reaches HediyeCekiKullanimLimiti. After the
    ''' dialog closes, each returned collection is assigned to Toplamlar.SetTahsilat in turn, and
    ''' the totals are then redisplayed.
    ''' </summary>
    Private Sub HediyeCekiSecimi()
        If CDec_(ToplamLlb.Text, 0) >= Sabitler.HediyeCekiKullanimLimiti Then
            Using FrmHc As New HediyeCekiFrm
                FrmHc.Kalan = CDec_(KalanLbl.Text, 0)
                FrmHc.ShowDialog()

                For Each tahsilat As Tahsilat In FrmHc.Tahsilatlar
                    Me.Toplamlar.SetTahsilat = tahsilat
                Next

                AltToplamAlGoster(True, True, 1, True)
            End Using
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "FIS_TUTARI_HEDIYE_CEKI_LIMITINDE_DEGIL", Dil.Cevir("HEDIYE_CEKI_KULLANIM_LIMITI", False) & ":" & Sabitler.HediyeCekiKullanimLimiti, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If
    End Sub

    ''' <summary>
    ''' Order of choices: an existing receipt id is reloaded; otherwise a MerkezId fetches the
    ''' package from the centre; otherwise a table either reloads its receipt or opens a new one.
    ''' Without a table id, a new receipt is opened for the carried-over package customer, if one is
    ''' set.
    ''' </summary>
    Public Sub AlYadaBul()
        If Id <> 0 Then
            Bul(0)
        ElseIf MerkezId <> 0 Then
            PaketiMerkezdenAl()
        ElseIf Not IsNothing(_masa) Then
            If _masa.GetId() > 0 Then
                Bul(0)
                ' Bul can leave Id at zero, and then a new receipt is created for the table.
                If Id = 0 Then Yeni(_masa, 0, 0, -1, "")
            Else
                If PakettenGelenCari <> 0 Then
                    Yeni(Nothing, PakettenGelenCari, PakettenGelenAdres, -1, "")
                Else
                    Yeni(Nothing, 0, 0, -1, "")
                End If


                ' A pending order message is passed to its import routine. The carry-over fields
                ' are cleared here because Exit Sub skips the clear at the end.
                If YemekSepetiMesaj <> Nothing Then
                    YemekSepetiSiparisiAl(YemekSepetiMesaj)
                    PaketCariBilgiBosalt()
                    Exit Sub
                ElseIf Not IsNothing(NorsatiaPaket) AndAlso NorsatiaPaketId <> Nothing AndAlso NorsatiaPaket.Urunler.Count > 0 Then
                    NorsatiaPaketSiparisiniAl()
                End If
            End If
        End If


        PaketCariBilgiBosalt()

    End Sub

    ''' <summary>
    ''' Resets the package customer and address carried over from the package screen, so the next
    ''' receipt does not reuse them.
    ''' </summary>
    Private Sub PaketCariBilgiBosalt()
        PakettenGelenCari = Nothing
        PakettenGelenAdres = Nothing
    End Sub

#End Region


End Class
