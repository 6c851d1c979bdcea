' Provides the POS settings screen. On load it fills the port, opening-screen, location and
' register pickers and builds checkbox lists of stock groups and table sections from the local
' database, then copies each stored value from genel.ini and the app settings into its control.
' Saving writes every control back under the same section and key names, updates the app settings,
' closes the second screen, stops the main form's timers and restarts the application so the new
' values are read at startup. The checkbox panels must be built before the stored group and
' section IDs are ticked.
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports Entegrasyon.CrystalDecisions.CrystalReports.Engine
Imports Entegrasyon.CrystalDecisions.Shared
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Extensions
Public Class AyarlarFrm


    ''' <summary>
    ''' One INI reader/writer for genel.ini in the startup folder, shared by load and save. The
    ''' section and key strings used in both places must stay identical, or a saved value will not
    ''' be read back.
    ''' </summary>
    Dim ini As New IniFile.Ini(Application.StartupPath, "genel.ini")

    Private Sub AYARLAR_FRM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.IptalFisiComportaGorderVisible()
        Dim portNames As String() = System.IO.Ports.SerialPort.GetPortNames()

        ' The lists are cleared before filling, so the serial ports found now are the only port
        ' choices. An entry for an empty value is appended after them.
        GOSTERGE_PORTU.Properties.Items.Clear()
        TERAZI_COM_TXT.Properties.Items.Clear()
        CEKMECE_COM.Properties.Items.Clear()
        ' The group and section panels are filled here, ahead of KullanilacakGruplariSec and
        ' KullanilacakBolumleriSec near the end of Load, which tick boxes that must already exist.
        GrupSecici()
        BolumSecici()

        For Each port As String In portNames
            GOSTERGE_PORTU.Properties.Items.Add(port.ToString())
            TERAZI_COM_TXT.Properties.Items.Add(port.ToString())
            CEKMECE_COM.Properties.Items.Add(port.ToString())
        Next
        ' Only the drawer combo gets this extra fixed entry, placed after the real ports.
        CEKMECE_COM.Properties.Items.Add(Sabitler.SabitText.Acilmaz)

        ACILIS_EKRANI_TX.Properties.Items.Clear()

        ' Only the position of these three items is saved, because ACILIS_EKRANI stores
        ' SelectedIndex. Reordering them or inserting one would change what stored values such as
        ' 0, 1 and 2 select.
        ACILIS_EKRANI_TX.Properties.Items.Add(Sabitler.Dil.Cevir("ANA_EKRAN", False))
        ACILIS_EKRANI_TX.Properties.Items.Add(Sabitler.Dil.Cevir("SATIS", False))
        ACILIS_EKRANI_TX.Properties.Items.Add(Sabitler.Dil.Cevir("MASALAR", False))

        ' The size markup is stripped from the shared empty text so the combos show plain text. It
        ' is added as the last choice of each port list.
        Dim bosSrng As String = Sabitler.SabitText.Bos.Replace("<size=8>", "").Replace("</size>", "")
        GOSTERGE_PORTU.Properties.Items.Add(bosSrng)
        TERAZI_COM_TXT.Properties.Items.Add(bosSrng)
        CEKMECE_COM.Properties.Items.Add(bosSrng)

        ' Reads the location ID from the app settings, with 0 as the fallback passed to Clng_. It
        ' preselects the matching row among active physical locations open for sales.
        Dim Lok As Int64 = Clng_(System.Configuration.ConfigurationManager.AppSettings("Lokasyon"), 0)
        Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID  FROM LOKASYON  WHERE FIZIKI_MI=1 AND AKTIF=1 AND SATISA_ACIK=1 ORDER BY AD", LOKASYON_TLUE, Lok, False)
        Dim Kasa As Int64 = Clng_(System.Configuration.ConfigurationManager.AppSettings("Kasa"), 0)
        ' The register query also returns the owning location's name and ID next to each register.
        ' The register stored in the app settings is preselected.
        Sabitler.DblLocal.SetControlData("SELECT K.ID,K.AD, L.AD AS LOKASYON,K.LOKASYON AS LOKASYON_IDG FROM KASA_AD AS K INNER JOIN LOKASYON AS L ON K.LOKASYON=L.ID  WHERE K.AKTIF=1 ORDER BY K.AD", KASA_AD_TXT, Kasa)

        ' Restaurant mode defaults to checked when the app setting is absent, while logging below
        ' defaults to unchecked.
        Me.FK_RESTORANT.Checked = CBool_(System.Configuration.ConfigurationManager.AppSettings("RESTORANTMI"), True)
        Sabitler.DblLocal.SetControlData("EXEC POS_YAZILACAK_ETIKET_ADI", ESZAMANLAMA_ETIKET_TXT, 0)

        Me.LOGALMA.Checked = CBool_(System.Configuration.ConfigurationManager.AppSettings("Log"), False)

        Sabitler.Dil.Change(Me)

        ' Copy counts default to 1 when the key is missing from the ANA section.
        Me.RAPOR_KOPYA_SAYISI_TXT.EditValue = CInt_(ini.GetInteger("ANA", "RAPOR_KOPYA_SAYISI", 1), 0)
        Me.ADISYON_KOPYA_SAYISI_TXT.EditValue = CInt_(ini.GetInteger("ANA", "ADISYON_KOPYA_SAYISI", 1), 0)
        Me.PAKET_KOPYA_SAYISI_TXT.EditValue = CInt_(ini.GetInteger("ANA", "PAKET_KOPYA_SAYISI", 1), 0)
        Me.EPSON_TXT.EditValue = ini.GetString("ANA", "EPSON", "HAYIR")
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Text = ini.GetInteger("ANA", "POS_GOSTERGE_KAC_KAREKTER", 40).ToString
        ' The key is read exactly as written at save, so both spellings must change together.
        Me.GOSTERGE_PORTU.EditValue = ini.GetString("ANA", "POS_GOCTERGE_PORTU", "COM6")
        Me.TERAZI_MARKASI_TXT.EditValue = ini.GetString("TERAZI", "TUR", "CAS")
        Me.TERAZI_COM_TXT.EditValue = ini.GetString("TERAZI", "COM", "COM7")
        Me.RM_KOD_TXT.Text = ini.GetString("RM60", "KOD", "455")
        Me.RM_DOSYA_YOLU.Text = ini.GetString("RM60", "DOSYA_YOLU", "C:\DIGI\UPLOAD")
        Me.BIZERBA_YOL.Text = Trim(ini.GetString("BIZERBA", "DOSYA_YOLU", "C:\Market"))
        Me.PORT_IP.Text = Trim(ini.GetString("KAMERA", "PORT_IP", ""))
        ' Flags are stored as "0"/"1" text and turned into a checkbox state with CBool_. Save
        ' writes them back as CInt_ of the Checked value.
        Me.TSANTRAL.Checked = CBool_(ini.GetString("ANA", "TSANTRAL", "0"), False)
        Me.TELEFON_SIPARISI_ALIR.Checked = CBool_(ini.GetString("ANA", "TELEFON_SIPARISI_ALIR", "1"), False)
        Me.NORSATIA_PAKET_ENT.Checked = CBool_(ini.GetString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", "0"), False)
        Me.CEKMECE_COM.EditValue = ini.GetString("CEKMECE", "COM", "BOS")
        Me.IKINCI_EKRAN_NUMARSI.EditValue = ini.GetString("IKINCI_EKRAN", "NO", "0")
        Me.YAZICISOR_MALI.Checked = CBool_(ini.GetString("ANA", "MALI_YAZICISOR", "0"), False)
        Me.VERESIYE_ONAY.Checked = CBool_(ini.GetString("ANA", "VERESIYE_ONAY", "0"), False)
        Me.YEMEK_CEKI_ONAY.Checked = CBool_(ini.GetString("ANA", "YEMEK_CEKI_ONAY", "0"), False)
        Me.ONCELIKLI_CEKMECE.Checked = CBool_(ini.GetString("ANA", "ONCELIKLI_CEKMECE", "0"), False)
        Me.TERAZI_STABIL.Checked = CBool_(ini.GetString("TERAZI", "TERAZI_STABIL", "0"), False)
        Me.QR_MENU_MESAJ.Checked = CBool_(ini.GetString("ANA", "QR_MENU_MESAJ", "1"), False)
        Me.IKINCI_EKRAN_ARTI_FONT.Text = CInt_(ini.GetString("ANA", "IKINCI_EKRAN_ARTI_FONT", "4"), 0).ToString
        Me.TERAZI_MAX_AGIRLIK.EditValue = CInt_(ini.GetInteger("ANA", "TERAZI_MAX_AGIRLIK", 30), 0)
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Checked = CBool_(ini.GetString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", "0"), False)
        Me.DOUBLE_CLIK_ENGELLEME.Checked = CBool_(ini.GetString("ANA", "DOUBLE_CLICK", "1"), False)
        Me.ZENLENIX_PAKET_MERKEZ_ALIR.Checked = CBool_(ini.GetString("ANA", "ZENLENIX_PAKET_MERKEZ_ALIR", "0"), False)
        Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Checked = CBool_(ini.GetString("ANA", "CARI_KAYITTA_ADRE_ZORUNLU_DEGIL", "0"), False)
        Me.GELEN_TELEFONLARI_AGA_YOLLA.Checked = CBool_(ini.GetString("ANA", "GELEN_TELEFONLARI_AGA_YOLLA", "0"), False)
        Me.TEREZIYI_EKRANSIZ_KULLAN.Checked = CBool_(ini.GetString("ANA", "TEREZIYI_EKRANSIZ_KULLAN", "0"), False)

        ' When the condition that makes the checkbox visible does not hold, the stored value is
        ' ignored and the box is forced off. The next save then stores 0 for it.
        If YazarkasaMarkalariEctensions.NoKasa(YazarKasaUtil.Marka) OrElse FactoryFatura.GetInstance.Gonderici.EFis Then
            Me.IPTAL_FISI_COMA_GONDER.Checked = CBool_(ini.GetString("ANA", "IPTAL_FISI_COMA_GONDER", "0"), False)
        Else
            Me.IPTAL_FISI_COMA_GONDER.Checked = False
        End If
        ' The stored index picks one of the three opening screens added above.
        ACILIS_EKRANI_TX.SelectedIndex = CInt_(ini.GetString("ANA", "ACILIS_EKRANI", "0"), 0)
        ' Ticks the saved group and section IDs in the panels built at the start of Load.
        KullanilacakGruplariSec()
        KullanilacakBolumleriSec()
        ' Without synchronisation the label picker and its caption are hidden and set to 0. Save
        ' then writes 0 for VARSAYILAN_ETKET_ID.
        If Sabitler.HasEszamanlama Then
            Me.ESZAMANLAMA_ETIKET_TXT.EditValue = ini.GetString("ANA", "VARSAYILAN_ETKET_ID", "0")
        Else
            Me.ESZAMANLAMA_ETIKET_TXT.EditValue = 0
            ESZAMANLAMA_ETIKET_TXT.Visible = False
            ESZAMANLAMA_ETIKET.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Only ever sets Visible to True and never hides the checkbox.
    ''' </summary>
    Private Sub IptalFisiComportaGorderVisible()
        If YazarkasaMarkalariEctensions.NoKasa(YazarKasaUtil.Marka) OrElse FactoryFatura.GetInstance.Gonderici.EFis Then

            Me.IPTAL_FISI_COMA_GONDER.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Saves every setting and restarts the application. Nothing takes effect until the restart,
    ''' and after this handler ends the form does not keep running with the new values.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles KATDET_CIK.Click
        ini.WriteString("ANA", "RAPOR_KOPYA_SAYISI", Me.RAPOR_KOPYA_SAYISI_TXT.EditValue.ToString)
        ini.WriteString("ANA", "ADISYON_KOPYA_SAYISI", Me.ADISYON_KOPYA_SAYISI_TXT.EditValue.ToString)
        ini.WriteString("ANA", "PAKET_KOPYA_SAYISI", Me.PAKET_KOPYA_SAYISI_TXT.EditValue.ToString)
        ini.WriteString("ANA", "EPSON", Me.EPSON_TXT.EditValue.ToString)
        ini.WriteString("ANA", "POS_GOSTERGE_KAC_KAREKTER", Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Text.ToString)
        ini.WriteString("ANA", "POS_GOCTERGE_PORTU", Me.GOSTERGE_PORTU.EditValue.ToString)
        ini.WriteString("ANA", "TELEFON_SIPARISI_ALIR", CInt_(Me.TELEFON_SIPARISI_ALIR.Checked, 0).ToString)
        ini.WriteString("ANA", "TSANTRAL", CInt_(Me.TSANTRAL.Checked, 0).ToString)
        ini.WriteString("ANA", "VERESIYE_ONAY", CInt_(Me.VERESIYE_ONAY.Checked, 0).ToString)
        ini.WriteString("ANA", "YEMEK_CEKI_ONAY", CInt_(Me.YEMEK_CEKI_ONAY.Checked, 0).ToString)
        ini.WriteString("TERAZI", "TUR", Me.TERAZI_MARKASI_TXT.EditValue.ToString)
        ini.WriteString("TERAZI", "COM", Me.TERAZI_COM_TXT.EditValue.ToString)
        ini.WriteString("RM60", "KOD", Me.RM_KOD_TXT.Text)
        ini.WriteString("RM60", "DOSYA_YOLU", Me.RM_DOSYA_YOLU.Text)
        ini.WriteString("BIZERBA", "DOSYA_YOLU", Me.BIZERBA_YOL.Text)
        ini.WriteString("KAMERA", "PORT_IP", Me.PORT_IP.Text)
        ini.WriteString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", CInt_(Me.NORSATIA_PAKET_ENT.Checked, 0).ToString)
        ini.WriteString("CEKMECE", "COM", CEKMECE_COM.EditValue.ToString)
        ini.WriteString("IKINCI_EKRAN", "NO", CInt_(IKINCI_EKRAN_NUMARSI.EditValue, 0).ToString)
        ini.WriteString("ANA", "MALI_YAZICISOR", CInt_(Me.YAZICISOR_MALI.Checked, 0).ToString)
        ini.WriteString("ANA", "DOUBLE_CLICK", CInt_(Me.DOUBLE_CLIK_ENGELLEME.Checked, 0).ToString)
        ini.WriteString("ANA", "ZENLENIX_PAKET_MERKEZ_ALIR", CInt_(ZENLENIX_PAKET_MERKEZ_ALIR.Checked, 0).ToString)
        ini.WriteString("ANA", "CARI_KAYITTA_ADRE_ZORUNLU_DEGIL", CInt_(Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Checked, 0).ToString)
        ini.WriteString("ANA", "GELEN_TELEFONLARI_AGA_YOLLA", CInt_(Me.GELEN_TELEFONLARI_AGA_YOLLA.Checked, 0).ToString)
        ini.WriteString("ANA", "ONCELIKLI_CEKMECE", CInt_(Me.ONCELIKLI_CEKMECE.Checked, 0).ToString)
        ini.WriteString("ANA", "TEREZIYI_EKRANSIZ_KULLAN", CInt_(Me.TEREZIYI_EKRANSIZ_KULLAN.Checked, 0).ToString)
        ini.WriteString("ANA", "IPTAL_FISI_COMA_GONDER", CInt_(Me.IPTAL_FISI_COMA_GONDER.Checked, 0).ToString)
        ini.WriteString("TERAZI", "TERAZI_STABIL", CInt_(Me.TERAZI_STABIL.Checked, 0).ToString)
        ini.WriteString("ANA", "QR_MENU_MESAJ", CInt_(Me.QR_MENU_MESAJ.Checked, 0).ToString)
        ini.WriteString("ANA", "IKINCI_EKRAN_ARTI_FONT", CInt_(Me.IKINCI_EKRAN_ARTI_FONT.EditValue, 0).ToString)
        ' Saves the position in the opening-screen list, not the text of the item, so the value
        ' does not depend on the translation.
        ini.WriteString("ANA", "ACILIS_EKRANI", ACILIS_EKRANI_TX.SelectedIndex.ToString)


        ini.WriteString("ANA", "TERAZI_MAX_AGIRLIK", CInt_(Me.TERAZI_MAX_AGIRLIK.EditValue, 0).ToString)
        ini.WriteString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", CInt_(Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Checked, 0).ToString)
        ' Mirrors the load logic: the stored label ID is kept only when synchronisation exists.
        If Sabitler.HasEszamanlama Then
            ini.WriteString("ANA", "VARSAYILAN_ETKET_ID", Clng_(Me.ESZAMANLAMA_ETIKET_TXT.EditValue, 0).ToString)
        Else
            ini.WriteString("ANA", "VARSAYILAN_ETKET_ID", 0)

        End If

        ' Each list is the tags of the checked boxes joined by ListToString.
        ' KullanilacakGruplariSec and KullanilacakBolumleriSec split it on commas at the next
        ' load.
        ini.WriteString("GRUP", "KULLANILACAKLAR", KullanilacakGruplariVer())
        ini.WriteString("BOLUM", "KULLANILACAKLAR", KullanilacakBolumleriVer())


        ' Location and register go to the app settings as numbers, not to the INI file. A picker
        ' cleared with Delete is saved as "0".
        APPSETTING_GUNCELLE("Lokasyon", Clng_(LOKASYON_TLUE.EditValue, 0).ToString, True)
        APPSETTING_GUNCELLE("Kasa", Clng_(KASA_AD_TXT.EditValue, 0).ToString, True)
        If Me.FK_RESTORANT.Checked Then
            APPSETTING_GUNCELLE("RESTORANTMI", "1", True)
        Else
            APPSETTING_GUNCELLE("RESTORANTMI", "0", True)

        End If
        If LOGALMA.Checked Then
            APPSETTING_GUNCELLE("LOG", "1", True)
        Else
            APPSETTING_GUNCELLE("LOG", "0", True)

        End If

        ' Processes pending window messages before the second screen is closed and the timers are
        ' stopped.
        Application.DoEvents()
        IkinciEkraniKapat()
        ' The main form's timers are stopped so none of them fires while the application is
        ' shutting down for the restart.
        AnaFrm.TimmerGonger.Enabled = False
        AnaFrm.TimmerBaglantiYoksaKapat.Enabled = False
        AnaFrm.TimmerMerkeziPaket.Enabled = False
        AnaFrm.TimmerYazKotrol.Enabled = False
        AnaFrm.TimmerKullaniciSayisiKotrol.Enabled = False

        ' Closes the application and starts a new instance, which reads the updated INI and app
        ' settings from the beginning.
        Application.Restart()

    End Sub

    ''' <summary>
    ''' Closes the second screen only when Sabitler reports it as open.
    ''' </summary>
    Private Sub IkinciEkraniKapat()
        If Sabitler.IsOpenedForm("IkinciEkranFrm") Then
            IkinciEkranFrm.Close()

        End If
    End Sub

    ''' <summary>
    ''' Closes without saving, so any edits are discarded. The Escape key is routed here as well.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles kapttttt.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The folder dialog opens at the startup folder. Cancelling leaves the current path unchanged.
    ''' </summary>
    Private Sub RM_DOSYA_YOLU_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RM_DOSYA_YOLU.ButtonClick
        Using fbd As New FolderBrowserDialog
            fbd.SelectedPath = Application.StartupPath

            If (DialogResult.OK = fbd.ShowDialog()) Then
                RM_DOSYA_YOLU.Text = fbd.SelectedPath.ToString()
            End If
        End Using
    End Sub
    Private Sub BIZERBA_YOL_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles BIZERBA_YOL.ButtonClick
        Using fbd As New FolderBrowserDialog
            fbd.SelectedPath = Application.StartupPath

            If (DialogResult.OK = fbd.ShowDialog()) Then
                BIZERBA_YOL.Text = fbd.SelectedPath.ToString()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Escape clicks the close button, so it behaves exactly like closing without saving.
    ''' </summary>
    Private Sub AYARLAR_FRM_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            kapttttt.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Adds one checkbox per stock group, each with the group ID in its Tag, followed by a "none"
    ''' checkbox. That checkbox's fixed negative Tag is saved and restored in the list like any
    ''' other ID.
    ''' </summary>
    Private Sub GrupSecici()
        Dim pr As New Hashtable From {{"USTID", "0"c}, {"LOKASYON", Sabitler.Lokasyon}}
        Dim sp = "POS_STOK_GRUP"

        ' When the fast-menu check for this PC returns true, the fast-menu variant of the
        ' procedure is used and it also receives PC_ID.
        If Sabitler.DblLocal.HasResult("EXEC HIZLI_MENU_VARMI @PC_ID =" & Sabitler.PcId).Value Then
            sp = "POS_STOK_GRUP_HIZLI_MENULU"
            pr.Add("PC_ID", Sabitler.PcId)
        End If

        Using dt = Sabitler.DblLocal.GetDataTable(sp, pr)
            ' When no table comes back, the panel stays empty and the "none" checkbox is not added
            ' either.
            If dt.NotNothing Then
                For Each dr As DataRow In dt.Value.Rows
                    Dim cb As New CheckEdit()

                    With cb
                        .Name = "C" & dr("ID").ToString
                        .Text = dr("AD").ToString
                        .Tag = dr("ID")
                        .Font = New Font("Segoe UI Semibold", 8, FontStyle.Regular)
                        .Margin = New Padding(0)
                        .Padding = New Padding(0)

                    End With

                    With cb.Properties
                        .AutoWidth = True
                    End With

                    stokGrupPanel.Controls.Add(cb)

                Next

                Dim cbhic As New CheckEdit()
                With cbhic
                    .Name = "C_HICRIRI"
                    .Text = Sabitler.Dil.Cevir("HICBIRI", False)
                    .Tag = -9991423657
                    .Font = New Font("Segoe UI Semibold", 8, FontStyle.Regular)
                    .Margin = New Padding(0)
                    .Padding = New Padding(0)

                End With

                With cbhic.Properties
                    .AutoWidth = True
                End With

                stokGrupPanel.Controls.Add(cbhic)
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Ticks every group checkbox whose Tag equals one of the stored comma-separated IDs. For
    ''' example, "5,12" ticks the boxes tagged 5 and 12. IDs that match no box are ignored, and an
    ''' empty string or a lone comma leaves every box unticked.
    ''' </summary>
    Private Sub KullanilacakGruplariSec()
        Dim kullanilacaklar = ini.GetString("GRUP", "KULLANILACAKLAR", "").Trim

        If kullanilacaklar.ExEmpty OrElse kullanilacaklar = "," Then
            Exit Sub
        End If

        Dim ids = kullanilacaklar.Split(","c)

        For Each id In ids
            ' Every control in the panel is cast to CheckEdit, so the panel may only hold the
            ' checkboxes added by GrupSecici.
            For Each cb As CheckEdit In stokGrupPanel.Controls

                If Clng_(cb.Tag, 0) = Clng_(id, 0) Then
                    cb.Checked = True

                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Gathers the Tags of the checked boxes in panel order. This is the text
    ''' KullanilacakGruplariSec parses at the next load.
    ''' </summary>
    Private Function KullanilacakGruplariVer() As String
        Dim list As New List(Of String)
        For Each cb As CheckEdit In stokGrupPanel.Controls
            If cb.Checked Then
                list.Add(cb.Tag.ToString)
            End If
        Next
        Return ListToString(list)
    End Function


#Region "Bölüm"
    ''' <summary>
    ''' Builds one checkbox per table section of the current location, reading the Id and Ad
    ''' columns. Unlike the group panel, no "none" checkbox is added.
    ''' </summary>
    Private Sub BolumSecici()
        Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_MASA_BOLUMLERI @LOKASYON=" & Sabitler.Lokasyon)
            If dt.NotNothing Then
                For Each dr As DataRow In dt.Value.Rows
                    Dim cb As New CheckEdit()

                    With cb
                        .Name = "C" & dr("Id").ToString
                        .Text = dr("Ad").ToString
                        .Tag = dr("Id")
                        .Font = New Font("Segoe UI Semibold", 8, FontStyle.Regular)
                        .Margin = New Padding(0)
                        .Padding = New Padding(0)

                    End With

                    With cb.Properties
                        .AutoWidth = True
                    End With

                    bolumlerPanel.Controls.Add(cb)

                Next
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Uses the same matching as KullanilacakGruplariSec, but reads the BOLUM section and checks
    ''' the section panel.
    ''' </summary>
    Private Sub KullanilacakBolumleriSec()
        Dim kullanilacaklar = ini.GetString("BOLUM", "KULLANILACAKLAR", "").Trim

        If kullanilacaklar.ExEmpty OrElse kullanilacaklar = "," Then
            Exit Sub
        End If

        Dim ids = kullanilacaklar.Split(","c)

        For Each id In ids
            For Each cb As CheckEdit In bolumlerPanel.Controls

                If Clng_(cb.Tag, 0) = Clng_(id, 0) Then
                    cb.Checked = True

                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the checked section IDs in the format that KullanilacakBolumleriSec reads back.
    ''' </summary>
    Private Function KullanilacakBolumleriVer() As String
        Dim list As New List(Of String)
        For Each cb As CheckEdit In bolumlerPanel.Controls
            If cb.Checked Then
                list.Add(cb.Tag.ToString)
            End If
        Next
        Return ListToString(list)
    End Function
#End Region

    ''' <summary>
    ''' Delete resets the location to 0, which save then stores in the app settings.
    ''' </summary>
    Private Sub LOKASYON_TLUE_KeyDown(sender As Object, e As KeyEventArgs) Handles LOKASYON_TLUE.KeyDown
        If e.KeyCode = Keys.Delete Then
            LOKASYON_TLUE.EditValue = 0
        End If
    End Sub

    ''' <summary>
    ''' Delete resets the register to 0 in the same way, and save stores it as "0".
    ''' </summary>
    Private Sub KASA_AD_TXT_KeyDown(sender As Object, e As KeyEventArgs) Handles KASA_AD_TXT.KeyDown
        If e.KeyCode = Keys.Delete Then
            KASA_AD_TXT.EditValue = 0
        End If
    End Sub
End Class
