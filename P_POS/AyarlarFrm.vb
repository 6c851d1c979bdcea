Imports System.IO.Ports
Imports Utility
Imports System.Configuration
Imports Ortak
Imports IniFile
Imports Extensions

''' <summary>
''' Settings form for the terminal. Load fills the editors from genel.ini and the application
''' config, and the save button writes them back and restarts the application.
''' </summary>
Partial Public Class AyarlarFrm
    ''' <summary>
    ''' One Ini instance over genel.ini in the startup folder. Load reads through it and the save
    ''' handler writes through it, so every section and key name must match between the two.
    ''' </summary>
    Dim iniDosya As Ini = New Ini(Application.StartupPath, "genel.ini")


    ''' <summary>
    ''' The order matters here. The group and section checkboxes must exist before
    ''' KullanilacakGruplariSec and KullanilacakBolumleriSec tick them. The port lists must be
    ''' filled before saved ports are assigned as EditValue.
    ''' </summary>
    Private Sub AYARLAR_FRM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IptalFisiComportaGorderVisible()
        ' Only ports present on the machine right now are offered, read once per load.
        Dim portlar() = SerialPort.GetPortNames()
        GOSTERGE_PORTU.Properties.Items.Clear()
        TERAZI_COM_TXT.Properties.Items.Clear()
        CEKMECE_COM.Properties.Items.Clear()
        GrupSecici()
        BolumSecici()
        For Each p As String In portlar
            GOSTERGE_PORTU.Properties.Items.Add(p.ToString)
            TERAZI_COM_TXT.Properties.Items.Add(p.ToString)
            CEKMECE_COM.Properties.Items.Add(p.ToString)
        Next
        ' Only the drawer list gets the Acilmaz entry after the real ports.
        CEKMECE_COM.Properties.Items.Add(Sabitler.SabitText.Acilmaz)

        ACILIS_EKRANI_TX.Properties.Items.Clear()
        ACILIS_EKRANI_TX.Properties.Items.Add(Sabitler.Dil.Cevir("ANA_EKRAN", False))
        ACILIS_EKRANI_TX.Properties.Items.Add(Sabitler.Dil.Cevir("SATIS", False))
        ACILIS_EKRANI_TX.Properties.Items.Add(Sabitler.Dil.Cevir("MASALAR", False))

        ' The Bos text has its size tags stripped, and that plain text becomes the last item in
        ' all three port lists.
        Dim bosText As String = Sabitler.SabitText.Bos.Replace("<size=8>", "").Replace("</size>", "")
        GOSTERGE_PORTU.Properties.Items.Add(bosText)
        TERAZI_COM_TXT.Properties.Items.Add(bosText)
        CEKMECE_COM.Properties.Items.Add(bosText)

        ' The default location ID comes from app config with 0 as the fallback. It is passed as
        ' the preselected value of the location tree.
        Dim secLokasyon = Clng_(ConfigurationManager.AppSettings("Lokasyon"), 0)
        ' Only locations that are physical, active and open for sale are offered, sorted by name.
        DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID  FROM LOKASYON  WHERE FIZIKI_MI=1 AND AKTIF=1 AND SATISA_ACIK=1 ORDER BY AD", LOKASYON_TLUE, secLokasyon, False)

        Dim secKasa = Clng_(ConfigurationManager.AppSettings("Kasa"), 0)
        ' Only active registers are listed, each shown with its location name through the join.
        ' The saved register ID is preselected.
        DblLocal.SetControlData("SELECT K.ID,K.AD, L.AD AS LOKASYON,K.LOKASYON AS LOKASYON_IDG FROM KASA_AD AS K INNER JOIN LOKASYON AS L ON K.LOKASYON=L.ID  WHERE K.AKTIF=1 ORDER BY K.AD", KASA_AD_TXT, secKasa)

        ' RESTORANTMI falls back to True when missing, unlike the Log flag below, which falls back
        ' to False.
        FK_RESTORANT.Checked = CBool_(ConfigurationManager.AppSettings("RESTORANTMI"), True)

        DblLocal.SetControlData("EXEC POS_YAZILACAK_ETIKET_ADI", ESZAMANLAMA_ETIKET_TXT, 0)

        LOGALMA.Checked = CBool_(ConfigurationManager.AppSettings("Log"), False)
        Sabitler.Dil.Change(Me)

        ' Copy counts are stored as integers with a default of 1. The combos offer 1 to 10.
        RAPOR_KOPYA_SAYISI_TXT.EditValue = CInt_(iniDosya.GetInteger("ANA", "RAPOR_KOPYA_SAYISI", 1), 0)
        ADISYON_KOPYA_SAYISI_TXT.EditValue = CInt_(iniDosya.GetInteger("ANA", "ADISYON_KOPYA_SAYISI", 1), 0)
        PAKET_KOPYA_SAYISI_TXT.EditValue = CInt_(iniDosya.GetInteger("ANA", "PAKET_KOPYA_SAYISI", 1), 0)
        EPSON_TXT.EditValue = iniDosya.GetString("ANA", "EPSON", "HAYIR")
        ' Defaults to 40 characters. The combo offers only 40 and 8.
        POS_GOSTERGE_KAC_KAREKTER_TXT.Text = iniDosya.GetInteger("ANA", "POS_GOSTERGE_KAC_KAREKTER", 40).ToString
        ' The key is spelled POS_GOCTERGE_PORTU here and in the save handler. Both spellings must
        ' stay identical or the saved port will not load back.
        GOSTERGE_PORTU.EditValue = iniDosya.GetString("ANA", "POS_GOCTERGE_PORTU", String.Empty)
        TERAZI_MARKASI_TXT.EditValue = iniDosya.GetString("TERAZI", "TUR", "CAS")
        TERAZI_COM_TXT.EditValue = iniDosya.GetString("TERAZI", "COM", "COM7")
        RM_KOD_TXT.Text = iniDosya.GetString("RM60", "KOD", "455")
        RM_DOSYA_YOLU.Text = iniDosya.GetString("RM60", "DOSYA_YOLU", "C:\DIGI\UPLOAD")
        BIZERBA_YOL.Text = Trim(iniDosya.GetString("BIZERBA", "DOSYA_YOLU", "C:\Market"))
        PORT_IP.Text = Trim(iniDosya.GetString("KAMERA", "PORT_IP", ""))
        ' Flags are stored as "0"/"1" strings. The defaults differ per key: TELEFON_SIPARISI_ALIR,
        ' QR_MENU_MESAJ and DOUBLE_CLICK default to "1", and the rest default to "0".
        TSANTRAL.Checked = CBool_(iniDosya.GetString("ANA", "TSANTRAL", "0"), False)
        TELEFON_SIPARISI_ALIR.Checked = CBool_(iniDosya.GetString("ANA", "TELEFON_SIPARISI_ALIR", "1"), False)
        NORSATIA_PAKET_ENT.Checked = CBool_(iniDosya.GetString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", "0"), False)
        ' The drawer port defaults to the literal "BOS" when the key is missing.
        CEKMECE_COM.EditValue = iniDosya.GetString("CEKMECE", "COM", "BOS")
        IKINCI_EKRAN_NUMARSI.EditValue = iniDosya.GetString("IKINCI_EKRAN", "NO", "0")
        YAZICISOR_MALI.Checked = CBool_(iniDosya.GetString("ANA", "MALI_YAZICISOR", "0"), False)
        VERESIYE_ONAY.Checked = CBool_(iniDosya.GetString("ANA", "VERESIYE_ONAY", "0"), False)
        YEMEK_CEKI_ONAY.Checked = CBool_(iniDosya.GetString("ANA", "YEMEK_CEKI_ONAY", "0"), False)
        ONCELIKLI_CEKMECE.Checked = CBool_(iniDosya.GetString("ANA", "ONCELIKLI_CEKMECE", "0"), False)
        TERAZI_STABIL.Checked = CBool_(iniDosya.GetString("TERAZI", "TERAZI_STABIL", "0"), False)
        QR_MENU_MESAJ.Checked = CBool_(iniDosya.GetString("ANA", "QR_MENU_MESAJ", "1"), False)
        DARALI_SEC_PASIF.Checked = CBool_(iniDosya.GetString("ANA", "DARALI_SEC_PASIF", "0"), False)
        ' The extra font size for the second screen defaults to "4" and is shown as text in the
        ' numeric-masked editor.
        IKINCI_EKRAN_ARTI_FONT.Text = CInt_(iniDosya.GetString("ANA", "IKINCI_EKRAN_ARTI_FONT", "4"), 0).ToString
        TERAZI_MAX_AGIRLIK.EditValue = CInt_(iniDosya.GetInteger("ANA", "TERAZI_MAX_AGIRLIK", 30), 0)
        TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Checked = CBool_(iniDosya.GetString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", "0"), False)
        DOUBLE_CLIK_ENGELLEME.Checked = CBool_(iniDosya.GetString("ANA", "DOUBLE_CLICK", "1"), False)
        ZENLENIX_PAKET_MERKEZ_ALIR.Checked = CBool_(iniDosya.GetString("ANA", "ZENLENIX_PAKET_MERKEZ_ALIR", "0"), False)
        CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Checked = CBool_(iniDosya.GetString("ANA", "CARI_KAYITTA_ADRE_ZORUNLU_DEGIL", "0"), False)
        GELEN_TELEFONLARI_AGA_YOLLA.Checked = CBool_(iniDosya.GetString("ANA", "GELEN_TELEFONLARI_AGA_YOLLA", "0"), False)
        TEREZIYI_EKRANSIZ_KULLAN.Checked = CBool_(iniDosya.GetString("ANA", "TEREZIYI_EKRANSIZ_KULLAN", "0"), False)
        ' The saved value is honoured only where the checkbox is offered. Otherwise it is
        ' forced off, so the next save writes 0 for it.
        If NoKasa(YazarKasaUtil.Marka) OrElse FactoryFatura.GetInstance.Gonderici.EFis Then
            IPTAL_FISI_COMA_GONDER.Checked = CBool_(iniDosya.GetString("ANA", "IPTAL_FISI_COMA_GONDER", "0"), False)
        Else
            IPTAL_FISI_COMA_GONDER.Checked = False
        End If
        ' ACILIS_EKRANI is stored as an index into the three translated items added above: 0 is
        ' ANA_EKRAN, 1 is SATIS and 2 is MASALAR. Storing the index keeps it independent of the
        ' display language.
        ACILIS_EKRANI_TX.SelectedIndex = CInt_(iniDosya.GetString("ANA", "ACILIS_EKRANI", "0"), 0)
        ' Must run after GrupSecici and BolumSecici have created the checkboxes they tick.
        KullanilacakGruplariSec()
        KullanilacakBolumleriSec()
        ' Without HasEszamanlama the label picker and its caption are hidden and the value is
        ' pinned to 0. The save handler mirrors this.
        If HasEszamanlama Then
            ESZAMANLAMA_ETIKET_TXT.EditValue = iniDosya.GetString("ANA", "VARSAYILAN_ETKET_ID", "0")
        Else
            ESZAMANLAMA_ETIKET_TXT.EditValue = 0
            ESZAMANLAMA_ETIKET_TXT.Visible = False
            ESZAMANLAMA_ETIKET.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Only turns the option on, when NoKasa holds for the register brand or e-receipts are
    ''' enabled. Nothing here hides it again; it starts hidden from the designer.
    ''' </summary>
    Private Sub IptalFisiComportaGorderVisible()
        If NoKasa(YazarKasaUtil.Marka) OrElse FactoryFatura.GetInstance.Gonderici.EFis Then
            IPTAL_FISI_COMA_GONDER.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Save handler. It writes every ini value first, then the app config entries, then stops
    ''' timers and restarts. All writes must finish before Application.Restart, because the restart
    ''' ends this process.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles KATDET_CIK.Click
        iniDosya.WriteString("ANA", "RAPOR_KOPYA_SAYISI", RAPOR_KOPYA_SAYISI_TXT.EditValue.ToString)
        iniDosya.WriteString("ANA", "ADISYON_KOPYA_SAYISI", ADISYON_KOPYA_SAYISI_TXT.EditValue.ToString)
        iniDosya.WriteString("ANA", "PAKET_KOPYA_SAYISI", PAKET_KOPYA_SAYISI_TXT.EditValue.ToString)
        iniDosya.WriteString("ANA", "EPSON", EPSON_TXT.EditValue.ToString)
        iniDosya.WriteString("ANA", "POS_GOSTERGE_KAC_KAREKTER", POS_GOSTERGE_KAC_KAREKTER_TXT.Text)
        iniDosya.WriteString("ANA", "POS_GOCTERGE_PORTU", GOSTERGE_PORTU.EditValue.ToString)
        iniDosya.WriteString("ANA", "TELEFON_SIPARISI_ALIR", CInt_(TELEFON_SIPARISI_ALIR.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "TSANTRAL", CInt_(TSANTRAL.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "VERESIYE_ONAY", CInt_(VERESIYE_ONAY.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "YEMEK_CEKI_ONAY", CInt_(YEMEK_CEKI_ONAY.Checked, 0).ToString)
        iniDosya.WriteString("TERAZI", "TUR", TERAZI_MARKASI_TXT.EditValue.ToString)
        iniDosya.WriteString("TERAZI", "COM", TERAZI_COM_TXT.EditValue.ToString)
        iniDosya.WriteString("RM60", "KOD", RM_KOD_TXT.Text)
        iniDosya.WriteString("RM60", "DOSYA_YOLU", RM_DOSYA_YOLU.Text)
        iniDosya.WriteString("BIZERBA", "DOSYA_YOLU", BIZERBA_YOL.Text)
        iniDosya.WriteString("KAMERA", "PORT_IP", PORT_IP.Text)
        iniDosya.WriteString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", CInt_(NORSATIA_PAKET_ENT.Checked, 0).ToString)
        iniDosya.WriteString("CEKMECE", "COM", CEKMECE_COM.EditValue.ToString)
        ' The second screen number is converted with CInt_ using 0 as the fallback, while load
        ' reads it back as a string with default "0".
        iniDosya.WriteString("IKINCI_EKRAN", "NO", CInt_(IKINCI_EKRAN_NUMARSI.EditValue, 0).ToString)
        iniDosya.WriteString("ANA", "MALI_YAZICISOR", CInt_(YAZICISOR_MALI.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "DOUBLE_CLICK", CInt_(DOUBLE_CLIK_ENGELLEME.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "ZENLENIX_PAKET_MERKEZ_ALIR", CInt_(ZENLENIX_PAKET_MERKEZ_ALIR.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "CARI_KAYITTA_ADRE_ZORUNLU_DEGIL", CInt_(CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "GELEN_TELEFONLARI_AGA_YOLLA", CInt_(GELEN_TELEFONLARI_AGA_YOLLA.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "ONCELIKLI_CEKMECE", CInt_(ONCELIKLI_CEKMECE.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "TEREZIYI_EKRANSIZ_KULLAN", CInt_(TEREZIYI_EKRANSIZ_KULLAN.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "IPTAL_FISI_COMA_GONDER", CInt_(IPTAL_FISI_COMA_GONDER.Checked, 0).ToString)
        iniDosya.WriteString("TERAZI", "TERAZI_STABIL", CInt_(TERAZI_STABIL.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "QR_MENU_MESAJ", CInt_(QR_MENU_MESAJ.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "IKINCI_EKRAN_ARTI_FONT", CInt_(IKINCI_EKRAN_ARTI_FONT.EditValue, 0).ToString)
        ' Saves SelectedIndex, matching the index-based load. It is -1 when nothing is selected.
        iniDosya.WriteString("ANA", "ACILIS_EKRANI", ACILIS_EKRANI_TX.SelectedIndex.ToString)
        iniDosya.WriteString("ANA", "DARALI_SEC_PASIF", CInt_(DARALI_SEC_PASIF.Checked, 0).ToString)
        iniDosya.WriteString("ANA", "TERAZI_MAX_AGIRLIK", CInt_(TERAZI_MAX_AGIRLIK.EditValue, 0).ToString)
        iniDosya.WriteString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", CInt_(TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Checked, 0).ToString)
        ' Same HasEszamanlama branch as load: with the feature off, 0 is always written.
        If HasEszamanlama Then
            iniDosya.WriteString("ANA", "VARSAYILAN_ETKET_ID", Clng_(ESZAMANLAMA_ETIKET_TXT.EditValue, 0).ToString)
        Else
            iniDosya.WriteString("ANA", "VARSAYILAN_ETKET_ID", 0)
        End If

        ' Group and section choices are stored as lists of the checked checkboxes' Tag IDs.
        iniDosya.WriteString("GRUP", "KULLANILACAKLAR", KullanilacakGruplariVer())
        iniDosya.WriteString("BOLUM", "KULLANILACAKLAR", KullanilacakBolumleriVer())

        ' Location and register go to app config rather than the ini. A cleared picker (set to 0
        ' by the Delete key handlers) is saved as "0".
        APPSETTING_GUNCELLE("Lokasyon", Clng_(LOKASYON_TLUE.EditValue, 0).ToString, True)
        APPSETTING_GUNCELLE("Kasa", Clng_(KASA_AD_TXT.EditValue, 0).ToString, True)

        If FK_RESTORANT.Checked Then
            APPSETTING_GUNCELLE("RESTORANTMI", "1", True)
        Else
            APPSETTING_GUNCELLE("RESTORANTMI", "0", True)
        End If

        If LOGALMA.Checked Then
            APPSETTING_GUNCELLE("LOG", "1", True)
        Else
            APPSETTING_GUNCELLE("LOG", "0", True)
        End If
        ' Lets queued window messages run before the second screen is closed and the timers are
        ' stopped.
        Application.DoEvents()
        IkinciEkraniKapat()
        ' The main form's timers are disabled so none of them fires while the application is
        ' shutting down for the restart.
        AnaFrm.TimmerGonger.Enabled = False
        AnaFrm.TimmerBaglantiYoksaKapat.Enabled = False
        AnaFrm.TimmerMerkeziPaket.Enabled = False
        AnaFrm.TimmerYazKotrol.Enabled = False
        AnaFrm.TimmerKullaniciSayisiKotrol.Enabled = False
        ' Closes this instance and starts a new one, which reads the settings just written at
        ' startup.
        Application.Restart()
    End Sub

    ''' <summary>
    ''' Closes the second display form only when Sabitler reports it open.
    ''' </summary>
    Private Sub IkinciEkraniKapat()
        If Sabitler.IsOpenedForm("IkinciEkranFrm") Then
            IkinciEkranFrm.Close()
        End If
    End Sub
    ''' <summary>
    ''' Closes without saving, so any edits made on the form are dropped.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles kapttttt.Click
        Close()
    End Sub

    ''' <summary>
    ''' The folder dialog starts at the application folder. On cancel the current path is left
    ''' unchanged.
    ''' </summary>
    Private Sub RM_DOSYA_YOLU_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RM_DOSYA_YOLU.ButtonClick
        Dim folderDlg As New FolderBrowserDialog
        folderDlg.SelectedPath = Application.StartupPath

        If System.Windows.Forms.DialogResult.OK = folderDlg.ShowDialog Then
            RM_DOSYA_YOLU.Text = folderDlg.SelectedPath.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Same folder picking as RM_DOSYA_YOLU, but for the Bizerba path.
    ''' </summary>
    Private Sub BIZERBA_YOL_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles BIZERBA_YOL.ButtonClick
        Dim folderDlg As New FolderBrowserDialog
        folderDlg.SelectedPath = Application.StartupPath

        If System.Windows.Forms.DialogResult.OK = folderDlg.ShowDialog Then
            BIZERBA_YOL.Text = folderDlg.SelectedPath.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Escape triggers the close button and so discards edits, the same as clicking it.
    ''' </summary>
    Private Sub AYARLAR_FRM_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then kapttttt.PerformClick()
    End Sub

    ''' <summary>
    ''' Builds one checkbox per stock group in stokGrupPanel. The quick-menu procedure is used, with
    ''' PC_ID added, only when HIZLI_MENU_VARMI reports a result for this PC. Otherwise
    ''' POS_STOK_GRUP runs with just USTID and LOKASYON.
    ''' </summary>
    Private Sub GrupSecici()
        Dim hshtable As Hashtable
        Dim proc As String
        Dim hs As New Hashtable
        ' USTID is passed as the Char '0', not a string or number.
        hs.Add("USTID", "0"C)
        hs.Add("LOKASYON", Lokasyon)
        hshtable = hs
        If DblLocal.HasResult("EXEC HIZLI_MENU_VARMI @PC_ID =" & PcId).Value Then
            proc = "POS_STOK_GRUP_HIZLI_MENULU"
            hshtable.Add("PC_ID", PcId)
        Else
            proc = "POS_STOK_GRUP"
        End If
        Using dt = DblLocal.GetDataTable(proc, hshtable)
            If dt.NotNothing Then
                For Each DR As DataRow In dt.Value.Rows
                    Dim tmp = New DevExpress.XtraEditors.CheckEdit()
                    ' Tag holds the group ID. KullanilacakGruplariSec matches saved IDs against
                    ' Tag, and KullanilacakGruplariVer saves Tag back.
                    tmp.Name = "C" & DR("ID").ToString
                    tmp.Text = DR("AD").ToString
                    tmp.Tag = DR("ID")
                    tmp.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, System.Drawing.FontStyle.Regular)
                    tmp.Margin = New Padding(0)
                    tmp.Padding = New Padding(0)
                    With tmp.Properties
                        .AutoWidth = True
                    End With
                    stokGrupPanel.Controls.Add(tmp)
                Next

                ' An extra HICBIRI checkbox is appended after the real groups. Its fixed Tag is
                ' saved and re-ticked like any group ID.
                Dim hepsi = New DevExpress.XtraEditors.CheckEdit()
                hepsi.Name = "C" & "_HICRIRI"
                hepsi.Text = Sabitler.Dil.Cevir("HICBIRI", False)
                hepsi.Tag = -9991423657
                hepsi.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, System.Drawing.FontStyle.Regular)
                hepsi.Margin = New Padding(0)
                hepsi.Padding = New Padding(0)
                With hepsi.Properties
                    .AutoWidth = True
                End With
                stokGrupPanel.Controls.Add(hepsi)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Reads the comma list saved under GRUP and returns early when it is empty or only ",". For
    ''' each stored ID, every checkbox whose Tag equals it numerically is ticked. For example, "3,7"
    ''' ticks the boxes tagged 3 and 7. Boxes are never unticked here.
    ''' </summary>
    Private Sub KullanilacakGruplariSec()
        Dim strgrp As String = iniDosya.GetString("GRUP", "KULLANILACAKLAR", "").Trim
        If strgrp.ExEmpty OrElse strgrp = "," Then Return
        Dim grp = strgrp.Split(","c)
        For Each str As String In grp
            ' The loop variable is typed as CheckEdit, so the panel must hold only CheckEdits. Any
            ' other control added to it would raise an InvalidCastException.
            For Each T As DevExpress.XtraEditors.CheckEdit In stokGrupPanel.Controls
                If Clng_(T.Tag, 0) = Clng_(str, 0) Then
                    T.Checked = True
                Else

                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Collects the Tag of each ticked box in panel order. The loader splits on commas, so whatever
    ''' ListToString produces must stay comma-separated for the round trip.
    ''' </summary>
    Private Function KullanilacakGruplariVer() As String
        Dim sonuc As List(Of String) = New List(Of String)
        For Each T As DevExpress.XtraEditors.CheckEdit In stokGrupPanel.Controls
            If T.Checked Then
                sonuc.Add(T.Tag.ToString())
            End If
        Next

        Return Sabitler.ListToString(sonuc)
    End Function

    ''' <summary>
    ''' Builds one checkbox per table section of the current Lokasyon. The columns here are Id and
    ''' Ad, not ID and AD, and no HICBIRI box is added.
    ''' </summary>
    Private Sub BolumSecici()
        Using dt = DblLocal.GetDataTable("EXEC POS_MASA_BOLUMLERI @LOKASYON=" & Lokasyon)
            If dt.NotNothing Then
                For Each DR As DataRow In dt.Value.Rows
                    Dim tmp = New DevExpress.XtraEditors.CheckEdit()
                    tmp.Name = "C" & DR("Id").ToString
                    tmp.Text = DR("Ad").ToString
                    tmp.Tag = DR("Id")
                    tmp.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, System.Drawing.FontStyle.Regular)
                    tmp.Margin = New Padding(0)
                    tmp.Padding = New Padding(0)
                    With tmp.Properties
                        .AutoWidth = True
                    End With
                    bolumlerPanel.Controls.Add(tmp)
                Next
            End If
        End Using


    End Sub
    ''' <summary>
    ''' Same matching as KullanilacakGruplariSec, over the BOLUM list and bolumlerPanel.
    ''' </summary>
    Private Sub KullanilacakBolumleriSec()
        Dim strgrp As String = iniDosya.GetString("BOLUM", "KULLANILACAKLAR", "").Trim
        If strgrp.ExEmpty OrElse strgrp = "," Then Return
        Dim grp = strgrp.Split(","c)
        For Each str As String In grp
            For Each T As DevExpress.XtraEditors.CheckEdit In bolumlerPanel.Controls
                If Clng_(T.Tag, 0) = Clng_(str, 0) Then
                    T.Checked = True
                Else

                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Same collection as KullanilacakGruplariVer, over bolumlerPanel.
    ''' </summary>
    Private Function KullanilacakBolumleriVer() As String
        Dim sonuc As List(Of String) = New List(Of String)
        For Each T As DevExpress.XtraEditors.CheckEdit In bolumlerPanel.Controls
            If T.Checked Then
                sonuc.Add(T.Tag.ToString())
            End If
        Next

        Return Sabitler.ListToString(sonuc)
    End Function


    ''' <summary>
    ''' Delete clears the location to 0, which the save handler writes to app config as "0".
    ''' </summary>
    Private Sub LOKASYON_TLUE_KeyDown(sender As Object, e As KeyEventArgs) Handles LOKASYON_TLUE.KeyDown
        If e.KeyCode = Keys.Delete Then LOKASYON_TLUE.EditValue = 0
    End Sub

    ''' <summary>
    ''' Delete clears the register to 0 in the same way.
    ''' </summary>
    Private Sub KASA_AD_TXT_KeyDown(sender As Object, e As KeyEventArgs) Handles KASA_AD_TXT.KeyDown
        If e.KeyCode = Keys.Delete Then KASA_AD_TXT.EditValue = 0
    End Sub
End Class
