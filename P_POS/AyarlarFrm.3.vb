' Edits the POS terminal's local settings. On load it fills the serial-port pickers, the location
' and register lookups and the product-group checkboxes, then shows values read from genel.ini and
' from the app config settings. Saving writes the controls back to both stores, stops the main
' form's timers, closes the second screen and restarts the application so startup code reads the
' new values. GrupSecici must build the group checkboxes before KullanilacakGruplariSec ticks them
' from the saved comma list.
Imports DevExpress.XtraEditors
Imports System.Configuration
Imports System.IO.Ports

Public Class AyarlarFrm
    ''' <summary>
    ''' Shared by the load and save handlers; every ini key is read in the load handler and written
    ''' under the same section and key in the save handler.
    ''' </summary>
    Dim ini As New IniFiles("genel.ini")


    Private Sub AYARLAR_FRM_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim sPorts() As String

        'string dizisi içerisine bilgisayarınızda kullanılabilen portlar aktarılıyor
        sPorts = SerialPort.GetPortNames()
        GOSTERGE_PORTU.Properties.Items.Clear()
        TERAZI_COM_TXT.Properties.Items.Clear()

        ' This has to run before KullanilacakGruplariSec further down, because that method can
        ' only tick checkboxes that already exist in grupPanel.
        GrupSecici()
        ' Each detected port goes into all three pickers, and "BOS" is added after them as the
        ' no-port choice, which is also the ini default for the drawer port.
        For Each sPort In sPorts
            GOSTERGE_PORTU.Properties.Items.Add(sPort.ToString())
            TERAZI_COM_TXT.Properties.Items.Add(sPort.ToString())
            CEKMECE_COM.Properties.Items.Add(sPort.ToString())

        Next
        GOSTERGE_PORTU.Properties.Items.Add("BOS")
        TERAZI_COM_TXT.Properties.Items.Add("BOS")
        CEKMECE_COM.Properties.Items.Add("BOS")

        DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID  FROM LOKASYON  WHERE FIZIKI_MI=1 AND AKTIF=1 AND SATISA_ACIK=1 ORDER BY AD", LOKASYON_TLUE, Lokasyon, False)

        DblLocal.SetControlData("SELECT K.ID,K.AD, L.AD AS LOKASYON,K.LOKASYON AS LOKASYON_IDG FROM KASA_AD AS K INNER JOIN LOKASYON AS L ON K.LOKASYON=L.ID  WHERE K.AKTIF=1 ORDER BY K.AD", KASA_AD_TXT, KullaniciKasasi)

        ' A setting is applied only when it is numeric and positive, so "abc" or "0" leaves the
        ' lookup without a preselection, while "5" selects location 5.
        Dim VarsayilanLokasyon As Long = 0
        If IsNumeric(ConfigurationManager.AppSettings("Lokasyon")) Then
            VarsayilanLokasyon = Clng_(ConfigurationManager.AppSettings("Lokasyon"), 0)
        End If
        If VarsayilanLokasyon > 0 Then
            LOKASYON_TLUE.EditValue = VarsayilanLokasyon
        End If


        Dim VarsayilanKasa As Long = 0
        If IsNumeric(ConfigurationManager.AppSettings("Kasa")) Then
            VarsayilanKasa = Clng_(ConfigurationManager.AppSettings("Kasa"), 0)
        End If
        If VarsayilanKasa > 0 Then
            KASA_AD_TXT.EditValue = VarsayilanKasa
        End If
        ' When R is false, the restaurant option is hidden and forced off, and the save handler
        ' then writes RESTORANTMI=0 whatever the checkbox shows.
        If R Then
            FK_RESTORANT.Checked = CBool_(ConfigurationManager.AppSettings("RESTORANTMI"), True)
        Else
            FK_RESTORANT.Checked = False
            FK_RESTORANT.Visible = False
        End If

        DblLocal.SetControlData("EXEC POS_YAZILACAK_ETIKET_ADI", ESZAMANLAMA_ETIKET_TXT, 0)

        LOGALMA.Checked = CBool_(ConfigurationManager.AppSettings("Log"), False)
        Dil.Change(Me, Nothing, Nothing)
        RAPOR_KOPYA_SAYISI_TXT.EditValue = CInt_(ini.GetInteger("ANA", "RAPOR_KOPYA_SAYISI", 1), 0)
        ADISYON_KOPYA_SAYISI_TXT.EditValue = CInt_(ini.GetInteger("ANA", "ADISYON_KOPYA_SAYISI", 1), 0)
        EPSON_TXT.EditValue = ini.GetString("ANA", "EPSON", "HAYIR")
        POS_GOSTERGE_KAC_KAREKTER_TXT.Text = ini.GetInteger("ANA", "POS_GOSTERGE_KAC_KAREKTER", 40).ToString
        ' The key POS_GOCTERGE_PORTU must stay spelled exactly as in the save handler, or the
        ' saved port will never be read back.
        GOSTERGE_PORTU.EditValue = ini.GetString("ANA", "POS_GOCTERGE_PORTU", "COM6")
        TERAZI_MARKASI_TXT.EditValue = ini.GetString("TERAZI", "TUR", "CAS")
        TERAZI_COM_TXT.EditValue = ini.GetString("TERAZI", "COM", "COM7")
        RM_KOD_TXT.Text = ini.GetString("RM60", "KOD", "455")
        RM_DOSYA_YOLU.Text = ini.GetString("RM60", "DOSYA_YOLU", "C:\DIGI\UPLOAD")
        BIZERBA_YOL.Text = Trim(ini.GetString("BIZERBA", "DOSYA_YOLU", "C:\Market\ticket.log"))
        PORT_IP.Text = Trim(ini.GetString("KAMERA", "PORT_IP", ""))
        ' Ini flags are stored as numeric strings and turned into booleans by CBool_; the save
        ' handler writes them back through CInt_ of the checkbox state.
        YEMEK_SEPETI_SIPARISI_ALIR.Checked = CBool_(ini.GetString("ANA", "YEMEK_SEPETI_SIPARISI_ALIR", "1"), False)
        TELEFON_SIPARISI_ALIR.Checked = CBool_(ini.GetString("ANA", "TELEFON_SIPARISI_ALIR", "1"), False)
        NORSATIA_PAKET_ENT.Checked = CBool_(ini.GetString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", "0"), False)
        CEKMECE_COM.EditValue = ini.GetString("CEKMECE", "COM", "BOS")
        IKINCI_EKRAN_NUMARSI.EditValue = ini.GetString("IKINCI_EKRAN", "NO", "0")
        TERAZI_MAX_AGIRLIK.EditValue = CInt_(ini.GetInteger("ANA", "TERAZI_MAX_AGIRLIK", 30), 0)
        TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Checked = CBool_(ini.GetString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", "0"), False)

        KullanilacakGruplariSec()

        ' When EszamanlamaVarmi is off, the tag picker and its label are hidden and set to 0,
        ' which matches the 0 the save handler stores in that case.
        If EszamanlamaVarmi Then
            ESZAMANLAMA_ETIKET_TXT.EditValue = ini.GetString("ANA", "VARSAYILAN_ETKET_ID", "0")
        Else
            ESZAMANLAMA_ETIKET_TXT.EditValue = 0
            ESZAMANLAMA_ETIKET_TXT.Visible = False
            ESZAMANLAMA_ETIKET.Visible = False

        End If

    End Sub
    Private Sub KullanilacakGruplariSec()
        ' Ticks each group whose Tag equals an id in the saved comma list, so "3,7" ticks the
        ' boxes tagged 3 and 7; an empty value or a lone comma ticks none.
        Dim Gruplar As String = ini.GetString("GRUP", "KULLANILACAKLAR", "").Trim
        If Gruplar <> String.Empty AndAlso Gruplar <> "," Then
            Dim Dizi = Gruplar.Split(","c)
            For Each x In Dizi
                ' Each child of grupPanel is cast to CheckEdit, so the panel must hold only
                ' CheckEdit controls or the cast fails.
                For Each C As CheckEdit In grupPanel.Controls
                    If Clng_(C.Tag, 0) = Clng_(x, 0) Then
                        C.Checked = True
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gathers the Tag of each ticked box in panel order; KullanilacakGruplariSec later splits this
    ''' value on commas, so ListToString must join with commas.
    ''' </summary>
    Private Function KullanilacakGruplariVer() As String
        Dim Liste As New List(Of String)
        For Each C As CheckEdit In grupPanel.Controls
            If C.Checked Then Liste.Add(C.Tag.ToString)
        Next

        Return ListToString(Liste)
    End Function

    ''' <summary>
    ''' Saves in a fixed order: ini values first, then app settings, and only then stops the timers
    ''' and restarts the application.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles KATDET_CIK.Click
        ini.WriteString("ANA", "RAPOR_KOPYA_SAYISI", RAPOR_KOPYA_SAYISI_TXT.EditValue.ToString())
        ini.WriteString("ANA", "ADISYON_KOPYA_SAYISI", ADISYON_KOPYA_SAYISI_TXT.EditValue.ToString())
        ini.WriteString("ANA", "EPSON", EPSON_TXT.EditValue.ToString())
        ini.WriteString("ANA", "POS_GOSTERGE_KAC_KAREKTER", POS_GOSTERGE_KAC_KAREKTER_TXT.Text.ToString())
        ini.WriteString("ANA", "POS_GOCTERGE_PORTU", GOSTERGE_PORTU.EditValue.ToString())
        ini.WriteString("ANA", "TELEFON_SIPARISI_ALIR", CInt_(TELEFON_SIPARISI_ALIR.Checked, 0).ToString())
        ini.WriteString("ANA", "YEMEK_SEPETI_SIPARISI_ALIR", CInt_(YEMEK_SEPETI_SIPARISI_ALIR.Checked, 0).ToString())
        ini.WriteString("TERAZI", "TUR", TERAZI_MARKASI_TXT.EditValue.ToString())
        ini.WriteString("TERAZI", "COM", TERAZI_COM_TXT.EditValue.ToString())
        ini.WriteString("RM60", "KOD", RM_KOD_TXT.Text)
        ini.WriteString("RM60", "DOSYA_YOLU", RM_DOSYA_YOLU.Text)
        ini.WriteString("BIZERBA", "DOSYA_YOLU", BIZERBA_YOL.Text)
        ini.WriteString("KAMERA", "PORT_IP", PORT_IP.Text)
        ini.WriteString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", CInt_(NORSATIA_PAKET_ENT.Checked, 0).ToString())

        ini.WriteString("CEKMECE", "COM", CEKMECE_COM.EditValue.ToString())
        ini.WriteString("IKINCI_EKRAN", "NO", CInt_(IKINCI_EKRAN_NUMARSI.EditValue, 0).ToString())
        ini.WriteString("ANA", "TERAZI_MAX_AGIRLIK", CInt_(TERAZI_MAX_AGIRLIK.EditValue, 0).ToString())
        ini.WriteString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", CInt_(TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Checked, 0).ToString())

        If EszamanlamaVarmi = True Then
            ini.WriteString("ANA", "VARSAYILAN_ETKET_ID", Clng_(ESZAMANLAMA_ETIKET_TXT.EditValue, 0).ToString())
        Else
            ini.WriteString("ANA", "VARSAYILAN_ETKET_ID", 0)
        End If


        ' The group list is saved even when nothing is ticked, which stores an empty list.
        ini.WriteString("GRUP", "KULLANILACAKLAR", KullanilacakGruplariVer)

        ' Location and register are written only for a positive selection; otherwise the earlier
        ' app setting stays unchanged.
        If Clng_(LOKASYON_TLUE.EditValue, 0) > 0 Then APPSETTING_GUNCELLE("Lokasyon", LOKASYON_TLUE.EditValue.ToString(), True)
        If Clng_(KASA_AD_TXT.EditValue, 0) > 0 Then APPSETTING_GUNCELLE("Kasa", KASA_AD_TXT.EditValue.ToString(), True)


        If R Then
            If FK_RESTORANT.Checked Then
                APPSETTING_GUNCELLE("RESTORANTMI", "1", True)
            Else
                APPSETTING_GUNCELLE("RESTORANTMI", "0", True)
            End If
        Else
            APPSETTING_GUNCELLE("RESTORANTMI", "0", True)
        End If
        If LOGALMA.Checked Then
            APPSETTING_GUNCELLE("LOG", "1", True)
        Else
            APPSETTING_GUNCELLE("LOG", "0", True)
        End If
        ' Lets pending window messages run before the second screen is closed and the process
        ' restarts.
        Application.DoEvents()
        IkinciEkraniKapat()
        ' Each main-form timer is disabled and stopped so none of them fires while the application
        ' shuts down for the restart.
        AnaFrm.GONDER_TIMMER.Enabled = False
        AnaFrm.GONDER_TIMMER.Stop()
        AnaFrm.BAGLANTI_YOKSA_KAPAT.Enabled = False
        AnaFrm.BAGLANTI_YOKSA_KAPAT.Stop()
        AnaFrm.MERKEZ_PAKET_TIMMER.Enabled = False
        AnaFrm.MERKEZ_PAKET_TIMMER.Stop()
        AnaFrm.YAZ_KOTROL_TIMMER.Enabled = False
        AnaFrm.YAZ_KOTROL_TIMMER.Stop()
        AnaFrm.YemekSepetiTimer.Enabled = False
        AnaFrm.YemekSepetiTimer.Stop()
        AnaFrm.GRIS_KOTROL.Enabled = False
        AnaFrm.GRIS_KOTROL.Stop()
        ' Closes this instance and starts a new one, so every setting saved above takes effect
        ' only through the fresh startup.
        Application.Restart()

    End Sub
    Private Sub IkinciEkraniKapat()
        ' FormAcikmi is checked first so Close is called only when the second screen is already
        ' open.
        If FormAcikmi("IkinciEkranFrm") Then

            IkinciEkranFrm.Close()
        End If
    End Sub
    ''' <summary>
    ''' Closes without writing anything, so all edits on the form are discarded.
    ''' </summary>
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles kapttttt.Click
        Me.Close()
    End Sub

    Private Sub RM_DOSYA_YOLU_ButtonClick(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RM_DOSYA_YOLU.ButtonClick
        Dim dlg As New System.Windows.Forms.FolderBrowserDialog
        ' The folder dialog opens at the application's startup folder, and only an OK result
        ' replaces the path text.
        dlg.SelectedPath = System.Windows.Forms.Application.StartupPath
        If System.Windows.Forms.DialogResult.OK = dlg.ShowDialog Then
            RM_DOSYA_YOLU.Text = dlg.SelectedPath.ToString()

        End If
    End Sub

    Private Sub BIZERBA_YOL_ButtonClick(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles BIZERBA_YOL.ButtonClick
        Dim dlg As New System.Windows.Forms.FolderBrowserDialog
        dlg.SelectedPath = System.Windows.Forms.Application.StartupPath
        ' Same folder selection as for the RM60 path; cancelling keeps the current text.
        If System.Windows.Forms.DialogResult.OK = dlg.ShowDialog Then
            BIZERBA_YOL.Text = dlg.SelectedPath.ToString()

        End If
    End Sub

    Private Sub AYARLAR_FRM_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape goes through the close button's handler, so it cancels exactly like clicking that
        ' button.
        If e.KeyCode = Keys.Escape Then
            kapttttt.PerformClick()
        End If
    End Sub
    Private Sub GrupSecici()
        Dim GrupTuru As String
        ' Which stored procedure lists the groups depends on whether HIZLI_MENU_VARMI finds a row
        ' for this PcId.
        If DblLocal.IsFind("EXEC HIZLI_MENU_VARMI @PC_ID =" & PcId) Then
            GrupTuru = "POS_STOK_GRUP_HIZLI_MENULU"
        Else
            GrupTuru = "POS_STOK_GRUP"
        End If

        ' Loads the top-level groups (USTID 0) for the current Lokasyon; each row becomes a
        ' CheckEdit named "C" plus the ID, with the ID as its Tag, which both group methods match
        ' against.
        Using Tablo As DataTable = DblLocal.GetDataTable(GrupTuru, New Hashtable From {{"USTID", "0"c}, {"LOKASYON", Lokasyon}})
            For Each Row As DataRow In Tablo.Rows
                Dim CB As New CheckEdit With {.Name = "C" & Row("ID").ToString, .Text = Row("AD").ToString, .Tag = Row("ID"), .Font = New Font("Segoe UI Semibold", 8.0!, FontStyle.Regular), .Margin = New Padding(0), .Padding = New Padding(0)}
                With CB
                    .Properties.AutoWidth = True
                End With
                grupPanel.Controls.Add(CB)
            Next
        End Using

    End Sub

    Private Sub KullanilacalGruplar_DoubleClick(sender As System.Object, e As System.EventArgs) Handles kullanilacalGruplar.DoubleClick
        ' A double-click toggles whether the group checkboxes can be changed.
        grupPanel.Enabled = Not grupPanel.Enabled
    End Sub
End Class
