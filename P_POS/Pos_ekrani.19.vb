Imports P_POS.Enums
Imports PrivateCard
Imports WMPLib
Imports CashRegister
Imports Newtonsoft.Json
Imports ImpProSimDLLNet
Imports System.Data.SqlClient
Imports System.IO
Imports Hugin.POS.CompactPrinter.FP300
Imports Entegrasyon.Siparis
Imports Entegrasyon.Yemeksepeti
Imports Entegrasyon.Dto
Imports Utility.ClsConstants
Imports DeliveryHero
Imports Yazarkasa
Imports Entegrasyon.Scheduler
Imports PCPOSOKC.Entities.Responses
Imports Newtonsoft.Json.Serialization
Imports Extensions
Imports Dapper
Imports Hugin.Common
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports System.Data.Common
Imports System.Runtime.CompilerServices

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "DB Kaydet"

    ''' <summary>
    ''' Writes a cancellation record to the local database: one header row for POS_GECICI_IPTAL
    ''' followed by the given line rows. With satirmi set, it records cancelled lines only and
    ''' leaves the form open; otherwise it cancels the whole receipt and then resets or closes the
    ''' screen.
    ''' </summary>
    Private Sub Kaydetiptal(iptalSebebim As String, satirlar As ArrayList, Optional satirmi As Boolean = False, Optional tutar As Decimal = 0, Optional secReceiptModel As Hashtable = Nothing, Optional teraziFisleriSatildi As Boolean = False, Optional ekraniAcikTut As Boolean = False)
        ' The pending-file list is dropped only when the whole receipt is cancelled and no scale
        ' receipts were sold; line cancels and scale sales keep it.
        If satirmi = False AndAlso teraziFisleriSatildi = False Then _silinecekDosyalar = Nothing
        Dim Dl = New LocalDataLayer

        Try
            ' Reads the integration and payment-device identifiers stored on the open receipt, so
            ' the cancel record carries them. If no row comes back, an empty IptalBilgi is used,
            ' so the header still has every key.
            Dim Iptal = DataDapper.GetValue(Of IptalBilgi)("SELECT ENT_TYPE,ENT_ID,ING_MOBIL_FIS_NO,PELNOVAN_ID,BEKO_ID,INPOS_ID FROM POS_GECICI WHERE ID=" & Me.Id, False, 120, "LOCAL")

            If IsNothing(Iptal) Then Iptal = New IptalBilgi

            ' Records this table as the last one worked on before anything is saved. It is set
            ' even if the save later fails.
            Sabitler.MasaSonIslemGoren = _masa.GetId()

            Dim fis = New Hashtable
            fis.Add("ID", 0)
            fis.Add("TABLO", "POS_GECICI_IPTAL")
            fis.Add("POS_GECICI", Me.Id)
            fis.Add("IPTAL_SEBEBI", iptalSebebim)
            fis.Add("IS", "S")
            fis.Add("CARI", Me.Carii.Id)
            fis.Add("CARI_ADRES", Me.Carii.CariAdresId)
            fis.Add("CARI_CLIENT_ID", Me.Carii.ClientId)
            fis.Add("ADRES_CLIENT_ID", Me.Carii.ClientAdresId)
            fis.Add("MASA", _masa.GetId())
            fis.Add("PC_ID", Sabitler.PcId)
            fis.Add("MERKEZ_ID", MerkezId)
            fis.Add("TARIH_IPTAL", Date.Now)
            fis.Add("ING_MOBIL_FIS_NO", Iptal.ING_MOBIL_FIS_NO)
            fis.Add("PELNOVAN_ID", Iptal.PELNOVAN_ID)
            fis.Add("BEKO_ID", Iptal.BEKO_ID)
            fis.Add("INPOS_ID", Iptal.INPOS_ID)
            fis.Add("ENT_ID", Iptal.ENT_ID)
            ' The ENT_FIRMA_ID column is filled from ENT_TYPE, not from the ENT_FIRMA_ID field of
            ' this form.
            fis.Add("ENT_FIRMA_ID", Iptal.ENT_TYPE)
            fis.Add("GUN_NO", Sabitler.DblLocal.GetInt("SELECT GUN_NO FROM POS_GECICI  WHERE ID=" & Id))

            Dim tarih = Dl.GetDate("SELECT ADISYON_YAZMA_TARIHI FROM POS_GECICI  WHERE ID=" & Id)

            ' A stored date no later than Sabitler.IlkTarih counts as unset, so the column is left
            ' out instead of being written with that value.
            If tarih > Sabitler.IlkTarih Then fis.Add("ADISYON_YAZMA_TARIHI", tarih)

            If IsNothing(PERSONEL.Tag) Then PERSONEL.Tag = String.Empty
            If Not IsNumeric(PERSONEL.Tag) Then
                PERSONEL.Tag = String.Empty
            End If
            fis.Add("PERSONEL", Sabitler.Kullanici)

            ' A table with no real opening time takes the current time, so TARIH is never written
            ' as the IlkTarih placeholder. The format keeps milliseconds.
            If _masa.Tarih <= Sabitler.IlkTarih Then
                _masa.Tarih = Date.Now
            End If
            fis.Add("TARIH", _masa.Tarih.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            fis.Add("LOKASYON", Sabitler.Lokasyon)

            ' A line cancel writes zero discount and zero paid amount, and only the passed amount.
            ' A full cancel copies the customer discount, its percentage and the payments
            ' collected so far.
            If satirmi = True Then
                fis.Add("ISKONTO", 0)
                fis.Add("CARI_INDIRIM_TOPLAMI", 0)
                fis.Add("ODENEN_TUTAR", 0)
                fis.Add("TUTAR", tutar)
                fis.Add("SATIR_MI", 1)
            Else
                fis.Add("ISKONTO", Me.Carii.Iskonto)
                fis.Add("CARI_INDIRIM_TOPLAMI", Utility.Util.IndirimYuzdesi(Me.Carii.Iskonto))
                fis.Add("ODENEN_TUTAR", Toplamlar.GetTahsilatTotal)
                fis.Add("TUTAR", tutar)
                fis.Add("SATIR_MI", 0)

                ' The order status fields are copied only for receipts that came from an
                ' integration, which is when ENT_ID is not empty.
                If Iptal.ENT_ID.ExNotEmpty Then
                    fis.Add("ENT_ORDER_STATUS_CHANGE_ATT", Dl.GetDate("SELECT ISNULL(ENT_ORDER_STATUS_CHANGE_ATT,'') FROM POS_GECICI  WHERE ID=" & Id))
                    fis.Add("ENT_ORDER_STATUS", DataDapper.GetValue(Of String)("SELECT ISNULL(ENT_ORDER_STATUS,'') FROM POS_GECICI  WHERE ID=" & Id, False, 120, "LOCAL"))
                End If

                If secReceiptModel IsNot Nothing Then
                    Dim SEC_MARKET = secReceiptModel.Item("SEC_MARKET")
                    If SEC_MARKET IsNot Nothing Then fis.Add("SEC_MARKET", SEC_MARKET)
                End If
            End If

            ' The header must be the first element; the line rows passed by the caller follow it
            ' in their original order.
            Dim kayit = New ArrayList From {fis}
            kayit.AddRange(satirlar)

            ' For a whole-receipt cancel, the POS_IPTAL procedure for this receipt is queued on
            ' the same data layer before Save, so it runs as part of that save call.
            If satirmi = False Then
                Dim Proc As New Hashtable
                Proc.Add("ID", Me.Id)
                Proc.Add("PROCEDURE", "POS_IPTAL")

                Dl.AddProcedure(Proc)
            End If

            Dl.Save(kayit, "IPTAL_FIS_KAYIT", Nothing)
            ' On a save error the method returns without resetting the screen, so the receipt
            ' stays open for another try. The Finally block still disposes the data layer.
            If Dl.KayitDurumu.Hatavarmi Then Exit Sub

            If satirmi = False Then
                ' With the close-table-on-payment permission, and unless the caller asks to keep
                ' the screen open, the rows are cleared, a new empty receipt is set up and the
                ' form closes. Otherwise only the new empty receipt is set up.
                If Sabitler.Yetki.TahsilattaMasayiKapat AndAlso Not ekraniAcikTut Then
                    UrunleriTemizle()
                    Yeni(Nothing, 0, 0, -1, "", "", False)
                    Me.Close()
                Else
                    Yeni(Nothing, 0, 0, -1, "", "", False)
                End If
            End If

            If Sabitler.Re Then
                IptalIstekleri.GetInstance.Close()
            End If

        Finally
            Dl.Dispose()
        End Try

    End Sub

    Private Sub KaydetAdisyonYazildi()
        ' Sets the flag that the bill has been printed for this receipt. KaydetAdisyonYazilmedi
        ' clears it again.
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_YAZILDI=1 WHERE ID=" & Id, True)
    End Sub

    Private Sub KaydetAdisyonYazilmedi()
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_YAZILDI=0 WHERE ID=" & Id, True)
    End Sub

    ''' <summary>
    ''' Restaurant mode only. It rewrites which tables this PC holds open. It always deletes this
    ''' PC's POS_ACIK rows; with kullanilarBilir False it then inserts the current table and every
    ''' merged table. All statements run as one batch joined by semicolons.
    ''' </summary>
    Private Sub KaydetPosAcik(Optional kullanilarBilir As Boolean = False)
        If Sabitler.IsRestorant Then
            Dim Satirlar As New List(Of String) From {"DELETE FROM POS_ACIK WHERE PC_ID=" & Sabitler.PcId, "DELETE FROM POS_GECICI_SANDALYE WHERE POS_GECICI=" & Sabitler.PcId}

            If Not kullanilarBilir Then
                ' The user name is cut to 15 characters and single quotes are doubled so it fits
                ' inside the SQL literal. For example, a'b becomes a''b.
                Dim Kullanici = Mid(Sabitler.KullaniciAd, 1, 15).Replace("'", "''")
                ' Table id 0 or below means no table, so no row is inserted for it. Merged ids
                ' that are not positive are skipped in the same way.
                If Me._masa.GetId() > 0 Then Satirlar.Add("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI) VALUES(" & Me._masa.GetId() & "," & Sabitler.PcId & ",'" & Kullanici & "')")
                If IsNothing(_birlestirilenMasalar) = False AndAlso _birlestirilenMasalar.Count > 0 Then
                    For Each masa As Long In _birlestirilenMasalar
                        If masa > 0 Then
                            Satirlar.Add("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI) VALUES(" & masa & "," & Sabitler.PcId & ",'" & Kullanici & "')")
                        End If
                    Next
                End If
            End If

            Sabitler.DblLocal.SaveRow(String.Join(";" & vbNewLine, Satirlar), True)
        End If
    End Sub

    ''' <summary>
    ''' Like KaydetPosAcik, but it marks the tables with TAHSILAT=1 to show payment has started.
    ''' Each statement is sent on its own, not as one batch.
    ''' </summary>
    Private Sub KaydetPosTahsilatBasladi()
        If Sabitler.IsRestorant Then
            Sabitler.DblLocal.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID=" & Sabitler.PcId, True)
            If Me._masa.GetId() > 0 Then Sabitler.DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI,TAHSILAT) VALUES(" & Me._masa.GetId() & "," & Sabitler.PcId & ",'" & Mid(Sabitler.KullaniciAd, 1, 15).Replace("'", "''") & "',1)", True)
            If IsNothing(_birlestirilenMasalar) = False AndAlso _birlestirilenMasalar.Count > 0 Then
                For Each masa As Long In _birlestirilenMasalar
                    If masa > 0 Then Sabitler.DblLocal.SaveRow("INSERT INTO POS_ACIK(POS_MASA,PC_ID,KULLANICI_ADI,TAHSILAT) VALUES(" & masa & "," & Sabitler.PcId & ",'" & Mid(Sabitler.KullaniciAd, 1, 15).Replace("'", "''") & "',1)", True)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the merged-table removal procedure once per merged table, with this receipt as the
    ''' target. The list is cleared only when every call reports success.
    ''' </summary>
    Private Sub KaydetBirlestirilenMasalariSil()
        If IsNothing(_birlestirilenMasalar) = False AndAlso _birlestirilenMasalar.Count > 0 Then
            Dim sonuc = True
            For Each masa As Int64 In _birlestirilenMasalar
                sonuc = Sabitler.DblLocal.SaveRow("EXEC BIRLESTIRELEN_MASALARI_SIL @ID_TASINAN =" & masa & " ,@ID_TASINILAN=" & Id, True) AndAlso sonuc
            Next
            If sonuc Then _birlestirilenMasalar.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Saves the loyalty points spent and earned on this receipt. Prepaid cards are skipped
    ''' entirely. Nothing is written when both amounts are zero, or when a negative result leaves
    ''' neither one above zero.
    ''' </summary>
    Private Overloads Sub KaydetPuan(giderPusulasi As Decimal)

        If Carii.OnOdemeliKart Then
            Exit Sub
        End If
        Dim kullanilanPuan As Decimal = 0
        ' Points spent are the paid-with-points amount divided by the money value of one point.
        ' For example, 20 paid with a value of 0.5 gives 40 points. A value of zero or less leaves
        ' it at 0 and avoids dividing by zero.
        If Sabitler.PuaninParasalKarsiligi > 0 Then kullanilanPuan = (Me.Toplamlar.GetPuanTotal / Sabitler.PuaninParasalKarsiligi)

        Dim kazanilanPuan As Decimal = 0
        If Not Carii.PuanKazanmaz Then
            ' Earned points are the receipt's own point total plus the points for the eligible
            ' amount. The eligible amount is the rows allowed to earn points, minus whatever part
            ' was paid with points, so spending does not earn again.
            kazanilanPuan = Me.Toplamlar.Puan + PuanVer.PuanTutariVer(GetPuanIcinTutar() - Me.Toplamlar.GetPuanTotal, Carii.PuanKartTuru)
        End If
        If kullanilanPuan > 0 Or kazanilanPuan > 0 Then
            Using Dl = New LocalDataLayer
                Dim Puan = New Hashtable

                Puan.Add("ID", "")
                Puan.Add("CARI", Me.Carii.Id)
                Puan.Add("POS_GECICI", Me.Id)
                Puan.Add("FIS", 0)
                ' Both amounts are multiplied by giderPusulasi before saving, so the caller
                ' decides their scale and sign.
                Puan.Add("KAZANILAN", kazanilanPuan * giderPusulasi)
                Puan.Add("HARCANAN", kullanilanPuan * giderPusulasi)

                Puan.Add("TABLO", "PUAN_GECICI")
                Puan.Add("IS", "S")

                Dim kayit = New ArrayList From {Puan}

                Dl.Save(kayit, "PUAN", Nothing)
                If Dl.KayitDurumu.Hatavarmi Then Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)

            End Using
        End If

    End Sub

    ''' <summary>
    ''' Adds up Tutar of every row not flagged PuanVeremez. An empty panel gives 0. Every control in
    ''' the panel is expected to be a Satir.
    ''' </summary>
    Private Function GetPuanIcinTutar() As Decimal
        Dim fis As Decimal
        fis = 0
        For Each satir As Satir In urunlerPanel.Controls
            If satir.PuanVeremez = False Then
                fis += satir.Tutar
            End If
        Next
        Return fis
    End Function

#End Region

    ''' <summary>
    ''' Builds a new Cari for the receipt. When cariId is 0 the default customer is used and its
    ''' price list name goes on the price button. Otherwise the phone number from a package order is
    ''' kept on the customer.
    ''' </summary>
    Private Sub YeniCari(cariId As Long, adresId As Long, yeniGelenAd As String, pakettenGelenGelefon As String)

        Carii = New Cari()

        If cariId = 0 Then
            Carii.Id = Sabitler.VarsayilanCari
            FIYAT_SEC.Text = Carii.StokFiyatAd
        Else
            Carii.Id = cariId
            Carii.PakettenGelenTelefon = pakettenGelenGelefon
            ' The customer's price list replaces the temporary price only when one is set; a 0
            ' keeps the current GeciciFiyatId.
            If Carii.StokFiyatId <> 0 Then
                GeciciFiyatId = Carii.StokFiyatId
            End If
            If Not String.IsNullOrWhiteSpace(Carii.StokFiyatAd) Then
                FIYAT_SEC.Text = Carii.StokFiyatAd
            End If
            ' A passed address overrides the customer's own one only when it is positive and
            ' different.
            If Carii.CariAdresId <> adresId AndAlso adresId > 0 Then Carii.CariAdresId = adresId
        End If

        YeniCariDegisti(yeniGelenAd)

    End Sub

    ''' <summary>
    ''' Shows the customer's picture when a jpg for its id exists. Otherwise it shows the stock
    ''' icon, plus the name for non-default customers. A passed name fills Carii.Ad only when the
    ''' customer has none.
    ''' </summary>
    Private Sub YeniCariDegisti(cariAd As String)

        If Carii.Id <> Sabitler.VarsayilanCari Then
            If IsExistsCariImage() Then
                CariResminiGoster()
            Else
                CariResmiGosterVarsayilan()
                If Carii.Id <> Sabitler.VarsayilanCari Then
                    CariSecBtn.ImageAlign = ContentAlignment.MiddleLeft
                    If cariAd.ExNotEmpty() AndAlso Carii.Ad.ExEmpty Then Carii.Ad = cariAd
                    If Carii.Ad.ExNotEmpty() Then CariSecBtn.Text = Carii.Ad
                Else
                    CariSecBtn.ImageAlign = ContentAlignment.MiddleCenter
                    CariSecBtn.Text = String.Empty
                End If
            End If

        Else

            CariResmiGosterVarsayilan()
            If Carii.Id <> Sabitler.VarsayilanCari Then
                CariSecBtn.ImageAlign = ContentAlignment.MiddleLeft
                If cariAd.ExNotEmpty() AndAlso Carii.Ad.ExEmpty Then Carii.Ad = cariAd
                If Carii.Ad.ExNotEmpty() Then CariSecBtn.Text = Carii.Ad
            Else
                CariSecBtn.ImageAlign = ContentAlignment.MiddleCenter
                CariSecBtn.Text = String.Empty
            End If

        End If

    End Sub

    ''' <summary>
    ''' Refreshes the customer button after a change. Totals are recomputed only in the no-picture
    ''' branch. The credit warning and the credit-sale button state are updated in both cases.
    ''' </summary>
    Private Sub CariDegisti()

        If Carii.Id <> Sabitler.VarsayilanCari AndAlso IsExistsCariImage() Then
            CariResminiGoster()
        Else
            CariResmiGosterVarsayilan()
            CariButtonSetName()
            AltToplamAlGoster(True, True, 1, True)
        End If

        VeresiyeTahsilatLimitiUyarisi()

    End Sub
    ''' <summary>
    ''' Tahsilatlar gözdan geçirilir varsa tahsilat kayıtları silinir
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TahsilatlariIptalEt()
        ' Only acts when payments exist. It deletes them for this receipt, reloads the list from
        ' the data, clears the paid marks on the rows and recomputes the totals, in that order.
        If Toplamlar.Tahsilatlar.Count > 0 Then
            Toplamlar.DeleteToDataTahsilat(Id)
            Toplamlar.SetTahsilatToDataRefres(Id)
            TahsilatIptalEdildiUrunTahsiliKaldir()
            AltToplamAlGoster(True, True, 1, True)
        End If
    End Sub

    Private Sub CariButtonSetName()

        If Carii.Id <> Sabitler.VarsayilanCari Then

            CariSecBtn.ImageAlign = ContentAlignment.MiddleLeft
            If Carii.Ad.ExNotEmpty() Then CariSecBtn.Text = Carii.Ad

        Else

            CariSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            CariSecBtn.Text = String.Empty

        End If
    End Sub

    Private Function IsExistsCariImage() As Boolean
        ' The picture is looked up as URUN_RESIM\<customer id>.jpg under the application folder.
        Return IO.File.Exists(Application.StartupPath & "\URUN_RESIM\" & Carii.Id.ToString() & ".jpg")
    End Function

    ''' <summary>
    ''' The default customer, or a customer marked as never allowed credit, always disables the
    ''' button. A positive risk limit enables it. Otherwise RiskDavranisi 2 disables it and any
    ''' other value enables it.
    ''' </summary>
    Private Sub VeresiyeButonKotrol()

        If Carii.Id = Sabitler.VarsayilanCari OrElse Carii.VeresiyeVerilmez Then
            KT_VERESIYE.Enabled = False
        ElseIf Carii.Risk > 0 Then
            KT_VERESIYE.Enabled = True
        ElseIf Carii.RiskDavranisi = 2 Then
            KT_VERESIYE.Enabled = False
        Else
            KT_VERESIYE.Enabled = True
        End If

    End Sub

    Public Sub VeresiyeTahsilatLimitiUyarisi()
        VeresiyeLimitUyarisi()
        VeresiyeButonKotrol()
    End Sub

    ''' <summary>
    ''' Warns only for a non-default customer with a positive total whose remaining amount is more
    ''' than the risk limit. RiskDavranisi 1 and 2 show the same message; other values show nothing.
    ''' </summary>
    Private Sub VeresiyeLimitUyarisi()

        If Carii.NotVasayilanCari Then

            If Toplamlar.Tutar > 0 Then

                If Toplamlar.Kalan > Carii.Risk Then

                    If Carii.RiskDavranisi = 1 Then

                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.Risk) & "} " & ControlChars.NewLine & Carii.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)

                    ElseIf Carii.RiskDavranisi = 2 Then

                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.Risk) & "} " & ControlChars.NewLine & Carii.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)

                    End If

                End If

            End If

        End If

    End Sub

    Private Sub CariResminiGoster()

        CariSecBtn.Image = Nothing
        Dim eskiResim = CariSecBtn.BackgroundImage
        Using dosyaResmi = Image.FromFile(Application.StartupPath & "\URUN_RESIM\" & Carii.Id.ToString() & ".jpg")
            CariSecBtn.BackgroundImage = New Bitmap(dosyaResmi)
        End Using
        If eskiResim IsNot Nothing Then eskiResim.Dispose()
        ' The first panel row is made taller, from 50 to 75, to fit the picture with the name
        ' shown at the bottom. CariResmiGosterVarsayilan sets it back.
        SATIS_PANEL.RowStyles(0).Height = 75
        CariSecBtn.TextAlign = ContentAlignment.BottomCenter
        CariSecBtn.Text = Carii.Ad
    End Sub

    Private Sub CariResmiGosterVarsayilan()

        CariSecBtn.TextAlign = ContentAlignment.MiddleCenter
        SATIS_PANEL.RowStyles(0).Height = 50
        Dim eskiResim = CariSecBtn.BackgroundImage
        CariSecBtn.BackgroundImage = Nothing
        If eskiResim IsNot Nothing Then eskiResim.Dispose()
        CariSecBtn.Image = PosResimleri.Cari

    End Sub
    ''' <summary>
    ''' Tahsilat iptal edilirse tahsilati varsa kaldırılır
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TahsilatIptalEdildiUrunTahsiliKaldir()

        ' Returns early when no row is marked as paid, so rows are not redrawn for nothing.
        If urunlerPanel.TahsilEdilmisUrunVarmi() = False Then Exit Sub

        For Each urun As Satir In urunlerPanel.Controls

            If urun.TahsilEdildi Then
                urun.TahsilEdildi = False
                urun.Degisti(False)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Assigns a chosen waiter to the selected rows. It stops when the document is closed for
    ''' editing, when PersonelTur is 6, or when the SATICI_SEC permission check fails.
    ''' </summary>
    Private Sub PersonelIslem()

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub

        If Sabitler.PersonelTur = 6 Then Exit Sub

        If Not KontrolEkSifreIleYetkisiVarmi("SATICI_SEC", False, Sabitler.Yetki.SaticiSec, "") Then Exit Sub

        Dim Garsonlar = DataDapper.GetList(Of PosPersonelSecim)("EXEC POS_GARSONLAR @LOKASYON=" & Sabitler.Lokasyon, True, 2, "LOCAL", False)

        If Not IsNothing(Garsonlar) AndAlso Garsonlar.Count > 0 Then

            Using garson = New PersonelSecimiFrm(Garsonlar, False)
                garson.ShowDialog()
                ' A nonzero Id from the dialog counts as a choice; a 0 means nothing was picked
                ' and the rows stay as they are.
                If garson.Id Then
                    For Each satir As Satir In urunlerPanel.Controls
                        If satir.Secilimi Then

                            ' Rows for which ExGarsoniyeUrunuDegil is False keep their waiter.
                            ' Every selected row is deselected either way.
                            If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(satir.Barkod) Then
                                satir.Garson = garson.Id
                                satir.GarsonAd = garson.Ad
                                satir.Degisti(False)
                            End If

                            satir.Secilimi = False
                        End If
                    Next

                End If

            End Using

        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If

    End Sub

    Private Sub BirlestirEvent()

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub


        Dim yetkiVarmi = True
        ' The merge runs directly with the Birlestir permission. Without it, the extra-password
        ' check decides.
        If Not Sabitler.Yetki.Birlestir Then yetkiVarmi = KontrolEkSifreIleYetkisiVarmi("BIRLESTIR", True, Sabitler.Yetki.Birlestir, "")
        If yetkiVarmi Then BirlestirIslem()

    End Sub

    Private Sub BirlestirIslem()
        ' Goes from the last index down, because merging removes rows. UrunuBirlestir exits when
        ' an index is past the current count after earlier removals.
        For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
            UrunuBirlestir(i)
        Next
        AltToplamAlGoster(True, True, 1, True)

        urunlerPanel.SeciliUrunSayisi = 0
        SolButonPaneliniDuzenle(1, 0)
    End Sub

    ''' <summary>
    ''' Merges into row i every other row for the same stock that has no add-ons and matches it in
    ''' every pricing, state, table, waiter and package field. Quantities are added up and the
    ''' merged rows are disposed.
    ''' </summary>
    Public Sub UrunuBirlestir(i As Int32)

        If urunlerPanel.Controls.Count = 0 Then Exit Sub

        If urunlerPanel.Controls.Count - 1 < i Then Exit Sub

        urunlerPanel.SuspendLayout()

        Dim satirSabit As Satir = TryCast(urunlerPanel.Controls(i), Satir)

        ' Rows whose barcode passes ExGarsoniyeUrunu are never merged.
        If Pos_Ekrani_Method.ExGarsoniyeUrunu(satirSabit.Barkod) Then
            urunlerPanel.ResumeLayout()
            Exit Sub
        End If

        ' Going downward means a removal only shifts rows that were already checked. satirSabit is
        ' held by reference, so its own index may change without harm.
        For x = urunlerPanel.Controls.Count - 1 To 0 Step -1
            If x <> i Then
                Dim Satir = TryCast(urunlerPanel.Controls(x), Satir)

                If Satir.Stok = satirSabit.Stok Then

                    If Satir.Urunekleri.Count = 0 AndAlso satirSabit.Urunekleri.Count = 0 AndAlso Satir.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso satirSabit.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso Satir.Barkod = satirSabit.Barkod AndAlso Satir.Iskonto = satirSabit.Iskonto AndAlso Satir.Yazildi = satirSabit.Yazildi AndAlso
                        Satir.Fiyat = satirSabit.Fiyat AndAlso Satir.UrunEklerininFiyati = satirSabit.UrunEklerininFiyati AndAlso
                        Satir.TahsilEdildi = satirSabit.TahsilEdildi AndAlso Satir.FiyatId = satirSabit.FiyatId AndAlso Satir.Masa = satirSabit.Masa AndAlso Satir.Garson = satirSabit.Garson AndAlso
                        Satir.Paket = satirSabit.Paket AndAlso Satir.Kab = satirSabit.Kab AndAlso Satir.FiyatCarpani = satirSabit.FiyatCarpani Then

                        ' Quantity is moved only when the row delete succeeds, so a failed delete
                        ' never counts twice. For example, 2 and 3 of the same item end as one row
                        ' of 5.
                        If Satir.Sil(New DeleteInfo("UrunBirlestirme", "UrunBirlestir") With {.Yaz = False}) Then

                            satirSabit.Miktar += Satir.Miktar

                            UrunDispose(Satir)
                            satirSabit.Degisti(False)

                        End If
                    End If
                End If
            End If
        Next

        urunlerPanel.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Picks the gift-voucher tier with the highest production limit that does not exceed tutar.
    ''' For example, limits 100, 250 and 500 with tutar 300 give 250. Ties keep the first, and with
    ''' no match the new empty instance is returned.
    ''' </summary>
    Private Function HediyeCekiVer(tutar As Decimal) As HediyeCekibilgi

        Dim hediyeCeki As New HediyeCekibilgi

        For Each ceki As HediyeCekibilgi In Sabitler.HediyeCekiLimitleri
            If ceki.UretimLimiti <= tutar Then
                If hediyeCeki.UretimLimiti < ceki.UretimLimiti Then
                    hediyeCeki = ceki
                End If
            End If
        Next

        Return hediyeCeki

    End Function

    Private Sub TeraziInfoTextChanged(sender As Object, e As EventArgs) Handles teraziInfo.TextChanged

        ' A positive reading is shown in the large font. Zero or unreadable text switches to the
        ' small font and replaces the text with the translated label for this control.
        If teraziInfo.Visible Then

            If Sabitler.CDec_(teraziInfo.Text, 0) > 0 Then
                teraziInfo.Font = New Font("Segoe UI Semibold", 18.0!, FontStyle.Bold)
            Else
                teraziInfo.Font = New Font("Segoe UI Semibold", 12.0!, FontStyle.Bold)
                teraziInfo.Text = Sabitler.Dil.Cevir(teraziInfo.Name, False)
            End If

        End If

    End Sub

    Private Sub TeraziInfo_Click(sender As Object, e As EventArgs) Handles teraziInfo.Click
        ' Clicking clears the reading, stops the scale if one exists and switches to
        ' scale-without-display mode.
        teraziInfo.Text = String.Empty
        If Not IsNothing(Terazi) Then Terazi.Stops()
        SetTeraziEkransiz()
    End Sub

    Private Sub GostergePusUrun(urun As Satir)

        ' Sends the row and the current remaining-amount text to the customer display.
        Gosterge.GetInstance.PusUrun(urun, LabelKalan.Text)

    End Sub

    Private Sub DEPO_SEVK_Click(sender As Object, e As EventArgs) Handles DEPO_SEVK.Click
        Dim tamID As String = Id.ToString

        ' DepoSevk.exe is started only after the receipt has been saved and cancelled. It gets the
        ' user and receipt id as arguments, and the screen waits until it exits.
        If DepoSevfineGonder() Then
            Using p As New System.Diagnostics.Process
                p.StartInfo.FileName = "DepoSevk.exe"
                p.StartInfo.Arguments = Sabitler.Kullanici.ToString() & " " & tamID
                p.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
                p.Start()
                p.WaitForExit()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Disabling the button works as a guard against running twice, and the Finally block always
    ''' enables it again. It refuses on an empty or zero receipt, or when part is already paid,
    ''' which shows as remaining less than total.
    ''' </summary>
    Private Function DepoSevfineGonder() As Boolean
        Try
            If urunlerPanel.Controls.Count = 0 OrElse Not Toplamlar.Tutar > 0 Then Return False
            If DEPO_SEVK.Enabled Then
                DEPO_SEVK.Enabled = False
            Else
                Return False
            End If
            If LabelKalan.NotEmpty AndAlso LabelKalan.NumericValue < LabelToplam.NumericValue Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "KISMI_TAHSILATVAR_IPTAL_EDEMEZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If

            If KontrolMasaKapandi() Then Return False

            Dim YetkiVarmi As Boolean

            ' In restaurant mode, when the bill is not printed and cancelling unprinted restaurant
            ' receipts is allowed, the DEPO_SEFK check uses True if nothing is left unsent to the
            ' kitchen. Otherwise it uses the receipt-cancel permission, and every other case uses
            ' that permission too.
            If Not Sabitler.Yetki.DepoSefk AndAlso Sabitler.IsRestorant AndAlso Not _masa.AdisyonYazildi AndAlso Sabitler.Yetki.FisIptalRestoranYazdirilmamis Then
                If Not urunlerPanel.MutfagaYazdirilmamisUrunVarmi() Then
                    YetkiVarmi = KontrolEkSifreIleYetkisiVarmi("DEPO_SEFK", False, True, "")
                Else
                    YetkiVarmi = KontrolEkSifreIleYetkisiVarmi("DEPO_SEFK", False, Sabitler.Yetki.FisIptal, "")
                End If
            Else
                YetkiVarmi = KontrolEkSifreIleYetkisiVarmi("DEPO_SEFK", False, Sabitler.Yetki.FisIptal, "")
            End If

            If Not YetkiVarmi Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIS_IPTAL_YETKISI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If

            ' The table is reloaded if another station changed it, then saved, and only then
            ' cancelled with the reason "Depo Sevk", so the cancel record matches the stored
            ' content.
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

            Kaydet(0, Nothing, "DepoSevfineGonder", Nothing, Date.MinValue, False)

            FisiIptalEt(New Entegrasyon.CancelDto With {.Id = "", .Ad = "Depo Sevk"}, True)

        Catch ex As Exception
            Sabitler.GetLog("Pos_Ekrani / DepoSevfineGonder").WriteError(ex)
            Return False
        Finally
            DEPO_SEVK.Enabled = True
        End Try
        Return True
    End Function
End Class
