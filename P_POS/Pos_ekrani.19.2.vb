' Handles cancelling, table-open markers, loyalty points, customer display, waiter assignment,
' line merging, depot shipment and the star-button menu for the sales form. The methods share the
' form's state: Id as the current POS_GECICI record, _masa, Carii, the form-level DblLocal and the
' Satir rows held in urunlerPanel.Controls. Kaydetiptal saves a cancel header together with its
' line rows and, for a whole receipt, resets or closes the form only after the save succeeds.
' DepoSevfineGonder checks its conditions first, then saves through Kaydet before cancelling
' through FisiIptalEt. DEPO_SEVK_Click starts the external program only when that sequence returns
' True.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls
Imports Entegrasyon
Imports Extensions
Imports GMPSmartDLLNet
Imports ImpProSimDLLNet
Imports log4net
Imports Utility
Imports YemekSepetiDto

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form


#Region "Kaydet"

    ''' <summary>
    ''' Builds one POS_GECICI_IPTAL header hashtable, places it in front of the given row hashtables
    ''' and saves them all under "IPTAL_FIS_KAYIT". When satirmi is True it records a line-level
    ''' cancel: the discount and paid fields are zero, no POS_IPTAL procedure is queued and the form
    ''' is not reset. secReceiptModel is read only on the whole-receipt path.
    ''' </summary>
    Private Sub Kaydetiptal(iptalSebebim As String, satirlar As ArrayList, Optional satirmi As Boolean = False, Optional tutar As Decimal = 0, Optional secReceiptModel As Hashtable = Nothing)

        ' This local declaration hides the form's DblLocal field inside this method, and Finally
        ' disposes it. The GUN_NO lookup below uses Sabitler.DblLocal instead.
        Dim DblLocal As New LocalDataLayer

        Try
            Dim iptalBilgi = DataDapper.GetValue(Of IptalBilgi)("SELECT ENT_TYPE,ENT_ID,ING_MOBIL_FIS_NO,PELNOVAN_ID FROM POS_GECICI WHERE ID=" & Id, False, 120, "LOCAL")
            ' When the lookup yields Nothing, an empty IptalBilgi takes its place so the property
            ' reads below do not fail.
            If IsNothing(iptalBilgi) Then
                iptalBilgi = New IptalBilgi
            End If

            Sabitler.MasaSonIslemGoren = _masa.GetId

            Dim MHTable As New Hashtable

            MHTable.Add("ID", 0)
            MHTable.Add("TABLO", "POS_GECICI_IPTAL")
            MHTable.Add("POS_GECICI", Id)
            MHTable.Add("IPTAL_SEBEBI", iptalSebebim)
            MHTable.Add("IS", "S")
            MHTable.Add("CARI", Carii.Id)
            MHTable.Add("CARI_ADRES", Carii.CariAdresId)
            MHTable.Add("CARI_CLIENT_ID", Carii.ClientId)
            MHTable.Add("ADRES_CLIENT_ID", Carii.ClientAdresId)
            MHTable.Add("MASA", _masa.GetId)
            MHTable.Add("PC_ID", Sabitler.PcId)
            MHTable.Add("MERKEZ_ID", MerkezId)
            MHTable.Add("TARIH_IPTAL", DateTime.Now)
            MHTable.Add("ING_MOBIL_FIS_NO", iptalBilgi.ING_MOBIL_FIS_NO)
            MHTable.Add("PELNOVAN_ID", iptalBilgi.PELNOVAN_ID)
            MHTable.Add("ENT_ID", iptalBilgi.ENT_ID)
            MHTable.Add("ENT_FIRMA_ID", iptalBilgi.ENT_TYPE)
            MHTable.Add("GUN_NO", Sabitler.DblLocal.GetInt("SELECT GUN_NO FROM POS_GECICI  WHERE ID=" & Id))


            Dim adisyonYazmaTarihi = DblLocal.GetDate("SELECT ADISYON_YAZMA_TARIHI FROM POS_GECICI  WHERE ID=" & Id)

            ' The print date is stored only when it is later than IlkTarih. A date at or before
            ' IlkTarih counts as unset and leaves the key out.
            If adisyonYazmaTarihi > IlkTarih Then
                MHTable.Add("ADISYON_YAZMA_TARIHI", adisyonYazmaTarihi)
            End If


            ' The tag is reset to an empty string unless it holds a numeric value. The PERSONEL
            ' column below takes Sabitler.Kullanici, not this tag.
            If IsNothing(PERSONEL.Tag) Then PERSONEL.Tag = String.Empty
            If Not IsNumeric(PERSONEL.Tag) Then PERSONEL.Tag = String.Empty

            MHTable.Add("PERSONEL", Sabitler.Kullanici)

            ' A table date at or before IlkTarih is treated as unset and replaced with the current
            ' time. This also changes _masa.Tarih for any later use, and the value is written as
            ' text with milliseconds.
            If _masa.Tarih <= IlkTarih Then
                _masa.Tarih = Date.Now
            End If

            MHTable.Add("TARIH", _masa.Tarih.ToString("yyyy-MM-dd HH:mm:ss.fff"))

            MHTable.Add("LOKASYON", Lokasyon)
            ' Example: cancelling one line with tutar 25 writes TUTAR 25, ISKONTO 0,
            ' CARI_INDIRIM_TOPLAMI 0, ODENEN_TUTAR 0 and SATIR_MI 1.
            If satirmi Then
                MHTable.Add("ISKONTO", 0)
                MHTable.Add("CARI_INDIRIM_TOPLAMI", 0)
                MHTable.Add("ODENEN_TUTAR", 0)
                MHTable.Add("TUTAR", tutar)

                MHTable.Add("SATIR_MI", 1)
            Else
                MHTable.Add("ISKONTO", Carii.Iskonto)
                MHTable.Add("CARI_INDIRIM_TOPLAMI", Util.IndirimYuzdesi(Carii.Iskonto))
                ' For a whole receipt, payments already taken are recorded so the cancel row shows
                ' how much had been collected.
                MHTable.Add("ODENEN_TUTAR", Toplamlar.GetTahsilatTotal)
                MHTable.Add("TUTAR", tutar)
                MHTable.Add("SATIR_MI", 0)

                ' The integration order status fields are copied only when the receipt carries an
                ' ENT_ID.
                If ExNotEmpty(iptalBilgi.ENT_ID) Then

                    MHTable.Add("ENT_ORDER_STATUS_CHANGE_ATT", DblLocal.GetDate("SELECT ISNULL(ENT_ORDER_STATUS_CHANGE_ATT,'') FROM POS_GECICI  WHERE ID=" & Id))
                    MHTable.Add("ENT_ORDER_STATUS", DataDapper.GetValue(Of String)("SELECT ISNULL(ENT_ORDER_STATUS,'') FROM POS_GECICI  WHERE ID=" & Id, False, 120, "LOCAL"))
                End If

                ' A Hashtable indexer returns Nothing for a missing key. A model without
                ' "SEC_MARKET", or no model at all, therefore adds nothing.
                Dim SmarketReceipt = If(IsNothing(secReceiptModel), Nothing, secReceiptModel("SEC_MARKET"))

                If Not IsNothing(SmarketReceipt) Then

                    MHTable.Add("SEC_MARKET", SmarketReceipt)

                End If

            End If


            ' The header must be the first element, and the rows from satirlar follow it in their
            ' given order.
            Dim MTable As New ArrayList From {
                    MHTable
                }

            MTable.AddRange(satirlar)

            ' For a whole-receipt cancel, the POS_IPTAL procedure for the current Id is registered
            ' on the data layer before Save is called.
            If satirmi = False Then
                DblLocal.AddProcedure(New Hashtable From {
                  {"ID", Id},
                  {"PROCEDURE", "POS_IPTAL"}
              })
            End If

            DblLocal.Save(MTable, "IPTAL_FIS_KAYIT", Nothing)


            ' The follow-up steps run only when the save reports no error. On failure the form
            ' stays as it is, and no message is shown here.
            If DblLocal.KayitDurumu.Hatavarmi = False Then

                If satirmi = False Then
                    ' With TahsilattaMasayiKapat set, the lines are cleared, the form is reset and
                    ' then closed. Otherwise it is only reset and stays open.
                    If Sabitler.Yetki.TahsilattaMasayiKapat Then
                        UrunleriTemizle()
                        Yeni(Nothing, 0, 0, -1, "", "")
                        Me.Close()
                    Else
                        Yeni(Nothing, 0, 0, -1, "", "")
                    End If
                End If

                If Re Then
                    IptalIstekleri.GetInstance.Close()
                End If

            End If
        Finally
            ' The data layer is disposed even when an exception occurs. The exception is not
            ' caught here, so it reaches the caller.
            DblLocal.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets ADISYON_YAZILDI to 1 on the current record through the form-level DblLocal;
    ''' KaydetAdisyonYazilmedi below sets it back to 0.
    ''' </summary>
    Private Sub KaydetAdisyonYazildi()
        DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_YAZILDI=1 WHERE ID=" & Id, True)
    End Sub

    Private Sub KaydetAdisyonYazilmedi()
        DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_YAZILDI=0 WHERE ID=" & Id, True)
    End Sub


    ''' <summary>
    ''' Applies in restaurant mode only. It deletes every POS_ACIK row of this PC and the
    ''' POS_GECICI_SANDALYE rows whose POS_GECICI equals PcId. Unless kullanilarBilir is True, it
    ''' then inserts one row for the current table and one for each merged table id above zero. With
    ''' True, only the deletes run.
    ''' </summary>
    Private Sub KaydetPosAcik(Optional kullanilarBilir As Boolean = False)
        If IsRestorant Then
            DblLocal.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID=" & PcId, True)
            DblLocal.SaveRow("DELETE FROM POS_GECICI_SANDALYE WHERE POS_GECICI=" & PcId, True)

            If kullanilarBilir = False Then


                If _masa.GetId > 0 Then
                    ' Example: a 20-character user name keeps its first 15 characters, and each '
                    ' in them is doubled so the value stays inside the quoted SQL text.
                    DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI) VALUES(" & _masa.GetId & "," & PcId & ",'" & Replace(Mid(KullaniciAd, 1, 15), "'", "''") & "')", True)
                End If

                If Not IsNothing(_birlestirilenMasalar) AndAlso _birlestirilenMasalar.Count > 0 Then
                    For Each birlesticekMasa In _birlestirilenMasalar
                        If birlesticekMasa > 0 Then
                            DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI) VALUES(" & birlesticekMasa & "," & PcId & ",'" & Replace(Mid(KullaniciAd, 1, 15), "'", "''") & "')", True)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as KaydetPosAcik but with TAHSILAT=1, and POS_GECICI_SANDALYE is left alone.
    ''' Deleting first means this PC's existing markers are replaced by collection-state rows rather
    ''' than duplicated.
    ''' </summary>
    Private Sub KaydetPosTahsilatBasladi()
        If IsRestorant Then

            DblLocal.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID=" & PcId, True)

            If _masa.GetId > 0 Then
                DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI,TAHSILAT) VALUES(" & _masa.GetId & "," & PcId & ",'" & Replace(Mid(KullaniciAd, 1, 15), "'", "''") & "',1)", True)
            End If

            If Not IsNothing(_birlestirilenMasalar) AndAlso _birlestirilenMasalar.Count > 0 Then
                For Each birlesticekMasa In _birlestirilenMasalar
                    If birlesticekMasa > 0 Then
                        DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI,TAHSILAT) VALUES(" & birlesticekMasa & "," & PcId & ",'" & Replace(Mid(KullaniciAd, 1, 15), "'", "''") & "',1)", True)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub KaydetBirlestirilenMasalariSil()
        If Not IsNothing(_birlestirilenMasalar) AndAlso _birlestirilenMasalar.Count > 0 Then
            Dim hata As Boolean = True
            For Each masaId In _birlestirilenMasalar
                ' hata stays True only when every call succeeds, and only then is the list
                ' cleared.
                Dim result As Boolean = DblLocal.SaveRow("EXEC BIRLESTIRELEN_MASALARI_SIL @ID_TASINAN =" & masaId & " ,@ID_TASINILAN=" & Id, True)
                hata = hata AndAlso result
            Next
            ' If any call failed, the whole list is kept. A later call then runs the procedure
            ' again for every entry, including those that already succeeded.
            If hata Then
                _birlestirilenMasalar.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped for prepaid cards. Spent points and earned points are computed separately, and a
    ''' PUAN_GECICI row is saved only when either is above zero.
    ''' </summary>
    Private Sub KaydetPuan(giderPusulasi As Decimal)
        If Carii.OnOdemeliKart = False Then
            Dim harcanan As Decimal = 0
            If Sabitler.PuaninParasalKarsiligi > 0 Then
                ' Converts the amount paid with points into a point count. Example: GetPuanTotal
                ' 10 with PuaninParasalKarsiligi 0.5 gives 20. A ratio of zero or less leaves it
                ' at 0 instead of dividing by zero.
                harcanan = Toplamlar.GetPuanTotal / Sabitler.PuaninParasalKarsiligi
            End If

            Dim Kazanilan As Decimal = 0

            If Carii.PuanKazanmaz = False Then  ' ürün toplamı puan harcadığı miktara göre hesapla kazanılan puan
                ' Points are earned only on the eligible total minus the amount paid with points.
                ' Example: eligible 100 with 10 paid by points passes 90 to PuanVer, and the
                ' result is added to Toplamlar.Puan.
                Kazanilan = Toplamlar.Puan + PuanVer.PuanTutariVer(GetPuanIcinTutar() - Toplamlar.GetPuanTotal, Carii.PuanKartTuru)
            End If

            If harcanan > 0 Or Kazanilan > 0 Then
                ' A separate LocalDataLayer hides the form field here and is disposed at End
                ' Using.
                Using DblLocal As New LocalDataLayer
                    Dim MHTable As New Hashtable
                    MHTable.Add("ID", "")
                    MHTable.Add("CARI", Carii.Id)
                    MHTable.Add("POS_GECICI", Id)
                    MHTable.Add("FIS", 0)
                    ' Both values are multiplied by giderPusulasi: 1 keeps them as computed, and 0
                    ' writes zeros. The above-zero check was made before this multiplication.
                    MHTable.Add("KAZANILAN", Kazanilan * giderPusulasi)
                    MHTable.Add("HARCANAN", harcanan * giderPusulasi) 'puan harcadığında
                    MHTable.Add("TABLO", "PUAN_GECICI")
                    MHTable.Add("IS", "S")

                    Dim MTable As New ArrayList From {
                        MHTable
                    }

                    DblLocal.Save(MTable, "PUAN", Nothing)

                    If DblLocal.KayitDurumu.Hatavarmi Then Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)


                End Using

            End If
        End If

    End Sub

    ''' <summary>
    ''' Sums Tutar over every line except those marked PuanVeremez, and an empty panel returns 0.
    ''' The For Each cast requires every control in the panel to be a Satir.
    ''' </summary>
    Private Function GetPuanIcinTutar() As Decimal
        Dim res As Decimal = 0

        For Each urun As Satir In urunlerPanel.Controls
            If Not urun.PuanVeremez Then
                res += urun.Tutar
            End If
        Next

        Return res
    End Function

#End Region

#Region "Yonetim"
    ''' <summary>
    ''' Replaces Carii with a new Cari. An id of 0 selects the default customer. Otherwise the phone
    ''' is set, and the price list is applied only when its id is non-zero or its name is not blank.
    ''' YeniCariDegisti then refreshes the button.
    ''' </summary>
    Private Sub YeniCari(cariId As Long, adresId As Long, yeniGelenAd As String, pakettenGelenGelefon As String)
        Carii = New Cari

        If cariId = 0 Then
            Carii.Id = VarsayilanCari
            FIYAT_SEC.Text = Carii.StokFiyatAd
        Else
            Carii.Id = cariId
            Carii.PakettenGelenTelefon = pakettenGelenGelefon
            If Not Carii.StokFiyatId = 0 Then
                GeciciFiyatId = Carii.StokFiyatId
            End If
            If Not String.IsNullOrWhiteSpace(Carii.StokFiyatAd) Then
                FIYAT_SEC.Text = Carii.StokFiyatAd
            End If

            ' The address is overridden only by a positive, different id. Example: current 5 with
            ' adresId 0 stays 5, and adresId 7 becomes 7.
            If Carii.CariAdresId <> adresId Then
                If adresId > 0 Then
                    Carii.CariAdresId = adresId
                End If
            End If
        End If

        YeniCariDegisti(yeniGelenAd)
    End Sub


    ''' <summary>
    ''' When a non-default customer has an image file, it shows the image and exits early, so cariAd
    ''' is not copied into Carii.Ad on that path. Otherwise it shows the default icon. A non-default
    ''' customer's name is left-aligned, with cariAd filling in an empty name, and the default
    ''' customer gets a blank, centred button.
    ''' </summary>
    Private Sub YeniCariDegisti(cariAd As String)
        If Not Carii.Id = VarsayilanCari AndAlso IsExistsCariImage() Then
            CariResminiGoster()
            Exit Sub
        End If

        CariResmiGosterVarsayilan()

        If Not Carii.Id = VarsayilanCari Then
            CariSecBtn.ImageAlign = ContentAlignment.MiddleLeft

            If ExNotEmpty(cariAd) AndAlso ExEmpty(Carii.Ad) Then
                Carii.Ad = cariAd
            End If

            If ExNotEmpty(Carii.Ad) Then
                CariSecBtn.Text = Carii.Ad
            End If
        Else
            CariSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            CariSecBtn.Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Same display choice as YeniCariDegisti but with no fallback name. In every case it ends by
    ''' refreshing the risk warning and the credit button.
    ''' </summary>
    Private Sub CariDegisti()
        If Not Carii.Id = VarsayilanCari AndAlso IsExistsCariImage() Then
            CariResminiGoster()
        Else
            CariResmiGosterVarsayilan()
            CariButtonSetName()
        End If
        VeresiyeTahsilatLimitiUyarisi()
    End Sub


    Private Sub CariButtonSetName()
        If Not Carii.Id = VarsayilanCari Then
            CariSecBtn.ImageAlign = ContentAlignment.MiddleLeft


            If ExNotEmpty(Carii.Ad) Then
                CariSecBtn.Text = Carii.Ad
            End If
        Else
            CariSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            CariSecBtn.Text = String.Empty
        End If
    End Sub


    Private Function IsExistsCariImage() As Boolean
        ' The image is looked up as URUN_RESIM\<customer id>.jpg under the application's startup
        ' folder.
        Return File.Exists(Application.StartupPath + "\URUN_RESIM\" + Carii.Id.ToString + ".jpg")
    End Function

    ''' <summary>
    ''' Disabled for the default customer or when VeresiyeVerilmez is set. It is enabled when Risk
    ''' is above zero. With Risk at or below zero, it is disabled only when RiskDavranisi is 2.
    ''' </summary>
    Private Sub VeresiyeButonKotrol()
        If Carii.Id = VarsayilanCari OrElse Carii.VeresiyeVerilmez = True Then
            KT_VERESIYE.Enabled = False
        Else
            If Carii.Risk > 0 Then
                KT_VERESIYE.Enabled = True
            Else
                If Carii.RiskDavranisi = 2 Then
                    KT_VERESIYE.Enabled = False
                Else
                    KT_VERESIYE.Enabled = True
                End If
            End If
        End If

    End Sub

    Public Sub VeresiyeTahsilatLimitiUyarisi()
        VeresiyeLimitUyarisi()
        VeresiyeButonKotrol()
    End Sub


    Private Sub VeresiyeLimitUyarisi()
        ' Warns only for a non-default customer with a positive total whose remaining amount
        ' exceeds Risk. Example: Risk 100 with Kalan 150 shows the message. RiskDavranisi 1 and 2
        ' show the same message, and any other value shows none.
        If Carii.NotVasayilanCari AndAlso Toplamlar.Tutar > 0 AndAlso Toplamlar.Kalan > Carii.Risk Then
            If Carii.RiskDavranisi = 1 Then
                Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.Risk) & "} " & vbNewLine & Carii.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            ElseIf Carii.RiskDavranisi = 2 Then
                Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.Risk) & "} " & vbNewLine & Carii.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If
    End Sub


    Private Sub CariResminiGoster()
        CariSecBtn.Image = Nothing
        Dim eskiResim = CariSecBtn.BackgroundImage
        ' Image.FromFile keeps the file open until the image is disposed, so the previous
        ' background is disposed only after the new one is assigned. The first row grows to 75 to
        ' fit the picture.
        CariSecBtn.BackgroundImage = Image.FromFile(Application.StartupPath + "\URUN_RESIM\" + Carii.Id.ToString + ".jpg")
        If Not IsNothing(eskiResim) Then eskiResim.Dispose()
        SATIS_PANEL.RowStyles(0).Height = 75
        CariSecBtn.TextAlign = ContentAlignment.BottomCenter
        CariSecBtn.Text = Carii.Ad
    End Sub

    Private Sub CariResmiGosterVarsayilan()
        CariSecBtn.TextAlign = ContentAlignment.MiddleCenter
        ' Row height returns to 50, and the old background image is disposed after being detached.
        SATIS_PANEL.RowStyles(0).Height = 50
        Dim eskiResim = CariSecBtn.BackgroundImage
        CariSecBtn.BackgroundImage = Nothing
        If Not IsNothing(eskiResim) Then eskiResim.Dispose()
        CariSecBtn.Image = My.Resources.cari
    End Sub




#End Region

#Region "Garson kısmı"

    ''' <summary>
    ''' Clears the collected flag on each collected line and redraws it through Degisti(False).
    ''' </summary>
    Public Sub TahsilatIptalEdildiUrunTahsiliKaldir()
        For Each urun As Satir In urunlerPanel.Controls
            If urun.TahsilEdildi Then
                urun.TahsilEdildi = False
                urun.Degisti(False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Exits when the document is locked, when PersonelTur is 6 or when the permission check fails.
    ''' After the dialog, F.Id 0 means nothing was chosen. Every selected line is deselected, but
    ''' only lines that are not garsoniye items receive the waiter.
    ''' </summary>
    Private Sub PersonelIslem()
        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If


        If Sabitler.PersonelTur = 6 Then
            Exit Sub
        End If


        If KontrolEkSifreIleYetkisiVarmi("SATICI_SEC", False, Sabitler.Yetki.SaticiSec, "") = False Then
            Exit Sub
        End If

        Dim garsonlar = DataDapper.GetList(Of PosPersonelSecim)("EXEC POS_GARSONLAR @LOKASYON=" & Sabitler.Lokasyon, True, 2, "LOCAL", False)

        If Not IsNothing(garsonlar) AndAlso garsonlar.Count > 0 Then
            Using F As New PersonelSecimiFrm(garsonlar, False)
                F.ShowDialog()
                If F.Id <> 0 Then
                    For Each urun As Satir In urunlerPanel.Controls
                        If urun.Secilimi = True Then
                            If ExGarsoniyeUrunuDegil(urun.Barkod) Then
                                urun.Garson = F.Id
                                urun.GarsonAd = F.Ad
                                urun.Degisti(False)
                            End If
                            urun.Secilimi = False
                        End If
                    Next
                End If
            End Using
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If

    End Sub

#End Region

#Region "Urun"

    Private Sub BirlestirEvent()

        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If

        Dim kontrol = True

        ' The extra-password check is asked only when the user lacks the Birlestir permission.
        If Not Sabitler.Yetki.Birlestir Then
            kontrol = KontrolEkSifreIleYetkisiVarmi("BIRLESTIR", True, Sabitler.Yetki.Birlestir, "")
        End If

        If kontrol Then
            BirlestirIslem()
        End If

    End Sub


    Private Sub BirlestirIslem()

        ' Runs from the last index down. UrunuBirlestir returns early when an index is already
        ' past the end after earlier removals.
        For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
            UrunuBirlestir(i)
        Next

        ' After merging, totals are recomputed, the selection count is reset and the left button
        ' panel is rearranged.
        AltToplamAlGoster(True, True, 1, True)
        urunlerPanel.SeciliUrunSayisi = 0
        SolButonPaneliniDuzenle(1, 0)
    End Sub

    ''' <summary>
    ''' Row i is the source. Every other row equal on all the compared fields, with neither row
    ''' having add-ons or bundled items, is deleted without printing, and its quantity is added to
    ''' the source. Example: three identical rows of quantity 1 become one row of quantity 3.
    ''' </summary>
    Public Sub UrunuBirlestir(i As Integer)

        If urunlerPanel.Controls.Count = 0 Then
            Exit Sub
        End If

        If urunlerPanel.Controls.Count - 1 < i Then
            Exit Sub
        End If

        urunlerPanel.SuspendLayout()
        Dim urunS As Satir = TryCast(urunlerPanel.Controls(i), Satir)

        ' Garsoniye lines are never merged. The layout is resumed on this early exit too, so
        ' Suspend and Resume stay paired.
        If ExGarsoniyeUrunu(urunS.Barkod) Then
            urunlerPanel.ResumeLayout()
            Exit Sub
        End If

        ' j runs downward, so a removal below the source shifts only positions already visited and
        ' never makes a later j point at the source.
        For j = urunlerPanel.Controls.Count - 1 To 0 Step -1
            If j <> i Then
                Dim urunD As Satir = TryCast(urunlerPanel.Controls(j), Satir)
                If urunD.Stok = urunS.Stok AndAlso urunD.Urunekleri.Count = 0 AndAlso urunS.Urunekleri.Count = 0 AndAlso urunD.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso urunS.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso
                        urunD.Barkod = urunS.Barkod AndAlso
                        urunD.Iskonto = urunS.Iskonto AndAlso
                        urunD.Yazildi = urunS.Yazildi AndAlso
                        urunD.Fiyat = urunS.Fiyat AndAlso
                        urunD.UrunEklerininFiyati = urunS.UrunEklerininFiyati AndAlso
                        urunD.TahsilEdildi = urunS.TahsilEdildi AndAlso
                        urunD.FiyatId = urunS.FiyatId AndAlso
                        urunD.Masa = urunS.Masa AndAlso
                        urunD.Garson = urunS.Garson AndAlso
                        urunD.Paket = urunS.Paket AndAlso
                        urunD.Kab = urunS.Kab AndAlso
                        urunD.FiyatCarpani = urunS.FiyatCarpani Then

                    If urunD.Sil(New DeleteInfo("UrunBirlestirme", "UrunBirlestir") With {.Yaz = False}) Then
                        urunS.Miktar += urunD.Miktar
                        UrunDispose(urunD)
                        urunS.Degisti(False)
                    End If


                End If

            End If
        Next
        urunlerPanel.ResumeLayout()
    End Sub

#End Region

#Region "Diger"

    ''' <summary>
    ''' Picks the entry with the highest UretimLimiti that does not exceed tutar. Example: limits
    ''' 50, 100 and 200 with tutar 150 give 100. The strict comparison keeps the first of equal
    ''' limits, and when no entry qualifies a new empty HediyeCekibilgi is returned.
    ''' </summary>
    Private Function HediyeCekiVer(tutar As Decimal) As HediyeCekibilgi
        Dim eniyiHediye As New HediyeCekibilgi
        For Each bilgi In HediyeCekiLimitleri
            If bilgi.UretimLimiti <= tutar AndAlso eniyiHediye.UretimLimiti < bilgi.UretimLimiti Then
                eniyiHediye = bilgi
            End If
        Next
        Return eniyiHediye
    End Function

    Private Sub TeraziInfoTextChanged(sender As Object, e As EventArgs) Handles teraziInfo.TextChanged
        If teraziInfo.Visible Then
            ' Text that CDec_ turns into a value above zero is shown in the large font. Anything
            ' else switches to the smaller font and the translated label text.
            If 0 < CDec_(teraziInfo.Text, 0) Then
                teraziInfo.Font = New Font("Segoe UI Semibold", 18, FontStyle.Bold)
            Else
                teraziInfo.Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                teraziInfo.Text = Dil.Cevir(teraziInfo.Name, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the display, stops the scale if one exists, then calls SetTeraziEkransiz.
    ''' </summary>
    Private Sub TeraziInfo_Click(sender As Object, e As EventArgs) Handles teraziInfo.Click
        teraziInfo.Text = String.Empty
        If Not IsNothing(Terazi) Then
            Terazi.Stops()
        End If
        SetTeraziEkransiz()
    End Sub

#End Region

#Region "Gosterge"

    Private Sub GostergePusUrun(urun As Satir)
        Gosterge.GetInstance.PusUrun(urun, LabelKalan.Text)
    End Sub

#End Region


#Region "Sevk"


    Private Sub DEPO_SEVK_Click(sender As Object, e As EventArgs) Handles DEPO_SEVK.Click
        ' The id is read before DepoSevfineGonder runs, because that call saves and cancels the
        ' receipt and the program's arguments must refer to it.
        Dim geciciId As String = Id.ToString

        If DepoSevfineGonder() Then
            Using P As New Process
                P.StartInfo.FileName = "DepoSevk.exe"
                P.StartInfo.Arguments = Kullanici.ToString + " " + geciciId.ToString
                P.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
                ' WaitForExit blocks the form until DepoSevk.exe closes.
                P.Start()
                P.WaitForExit()
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Returns True only after the receipt has been saved and cancelled with the reason "Depo
    ''' Sevk". An empty or zero-total receipt, a partial payment, a closed table, a failed
    ''' permission check or an exception returns False. The button is disabled while this runs to
    ''' block a second click, and Finally enables it again on every exit.
    ''' </summary>
    Private Function DepoSevfineGonder() As Boolean
        Try
            If urunlerPanel.Controls.Count = 0 OrElse Toplamlar.Tutar <= 0 Then
                Return False
            Else
                If DEPO_SEVK.Enabled Then
                    DEPO_SEVK.Enabled = False
                Else
                    Return False
                End If
            End If

            ' A remaining amount below the total means part is already collected. Example: total
            ' 100 with 60 remaining means 40 was taken, so the shipment is refused.
            If LabelKalan.NotEmpty AndAlso LabelKalan.NumericValue < LabelToplam.NumericValue Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "KISMI_TAHSILATVAR_IPTAL_EDEMEZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If

            If KontrolMasaKapandi() Then
                Return False
            End If

            Dim yetkiVarmi As Boolean
            ' In restaurant mode, this branch applies when the user lacks DepoSefk, the bill is
            ' not printed and FisIptalRestoranYazdirilmamis is granted. If no line is left
            ' unprinted to the kitchen, the check is passed a granted flag; otherwise it uses
            ' FisIptal.
            If Sabitler.Yetki.DepoSefk = False AndAlso IsRestorant AndAlso _masa.AdisyonYazildi = False AndAlso Sabitler.Yetki.FisIptalRestoranYazdirilmamis Then
                ' ve yazdırılmamış!
                If urunlerPanel.MutfagaYazdirilmamisUrunVarmi() = False Then
                    yetkiVarmi = KontrolEkSifreIleYetkisiVarmi("DEPO_SEFK", False, True, "")
                Else
                    yetkiVarmi = KontrolEkSifreIleYetkisiVarmi("DEPO_SEFK", False, Sabitler.Yetki.FisIptal, "")
                End If

            Else
                yetkiVarmi = KontrolEkSifreIleYetkisiVarmi("DEPO_SEFK", False, Sabitler.Yetki.FisIptal, "")
            End If

            If yetkiVarmi = False Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIS_IPTAL_YETKISI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If

            ' Reloads the table if another terminal changed it, so the save and cancel below act
            ' on current contents.
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

            Kaydet(0, Nothing, "DepoSevfineGonder", Nothing)
            FisiIptalEt(New CancelDto With {.Id = "", .Ad = "Depo Sevk"})

        Catch ex As Exception
            Sabitler.GetLog("Pos_Ekrani / DepoSevfineGonder").WriteError(ex)
            Return False
        Finally
            DEPO_SEVK.Enabled = True
        End Try


        Return True
    End Function

#End Region

    Private Sub StarButons_Click(sender As Object, e As EventArgs) Handles StarButons.Click

        ' The dialog's choice is preset to BIRLESTIR, so merging runs if the dialog leaves it
        ' unchanged. Package mode is set for any non-zero, non-default customer.
        Buttons.SelectedEvent = Buttons.ButtonsEvent.BIRLESTIR
        Buttons.PaketMi = Carii.Id <> 0 AndAlso Not Carii.Id = VarsayilanCari
        Buttons.MasaMi = GetMasaId() > 0
        Buttons.AdisyonYazidimi = _masa.AdisyonYazildi

        Buttons.ShowDialog()


        Select Case Buttons.SelectedEvent
            Case Buttons.ButtonsEvent.BIRLESTIR
                BirlestirEvent()
            Case Buttons.ButtonsEvent.MUTFAK_NOT
                MutfagaNotYaz(Buttons.Dizaynmi)
            Case Buttons.ButtonsEvent.MALI_ADISYON
                MaliAdisyonYaz(Buttons.Dizaynmi)
            Case Buttons.ButtonsEvent.LOKASYON_SEC
                LokasyonSecEvent()
            Case Buttons.ButtonsEvent.MASAYI_ISLEME_AC
                MasaKilidiniAc()
            Case Buttons.ButtonsEvent.MASAYI_ISLEME_KAPAT
                ' Runs the lock procedure for the current record, then refreshes the screen for
                ' the printed-bill state.
                DblLocal.SaveRow("EXEC POS_MASAYI_ISLEM_KAPAT @ID=" & Id, True)
                AdisyonYazildiEkraniAyarla()
            Case Buttons.ButtonsEvent.TAHSILAT_ICIN_SEC
                TahsilatIcinSecEvent()
            Case Buttons.ButtonsEvent.SON_FISI_TEKRAR_YAZ
                SonFisiTekrarYaz()
        End Select
    End Sub

End Class
