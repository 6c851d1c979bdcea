<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AyarlarFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AyarlarFrm))
        Me.PANEL = New P_POS.MyTableLayoutPanel()
        Me.QR_MENU_MESAJ = New DevExpress.XtraEditors.CheckEdit()
        Me.FK_RAPOR_KOPYA_SAYISI = New System.Windows.Forms.Label()
        Me.FK_ADISYON_KOPYA_SAYISI = New System.Windows.Forms.Label()
        Me.FK_EPSON = New System.Windows.Forms.Label()
        Me.FK_POS_GOSTERGE_KAC_KAREKTER = New System.Windows.Forms.Label()
        Me.FK_COM_TERAZI = New System.Windows.Forms.Label()
        Me.RM60_KOD = New System.Windows.Forms.Label()
        Me.EPSON_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.VARSAYILAN_LOKASYON = New System.Windows.Forms.Label()
        Me.LOKASYON_TLUE = New DevExpress.XtraEditors.TreeListLookUpEdit()
        Me.TreeListLookUpEdit1TreeList = New DevExpress.XtraTreeList.TreeList()
        Me.KASA_AD_TXT = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SearchLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.VARSAYILAN_KASA = New System.Windows.Forms.Label()
        Me.KATDET_CIK = New System.Windows.Forms.Button()
        Me.checkPanel = New P_POS.MyTableLayoutPanel()
        Me.ACILIS_EKRANI_TX = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TELEFON_SIPARISI_ALIR = New DevExpress.XtraEditors.CheckEdit()
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA = New DevExpress.XtraEditors.CheckEdit()
        Me.YAZICISOR_MALI = New DevExpress.XtraEditors.CheckEdit()
        Me.ZENLENIX_PAKET_MERKEZ_ALIR = New DevExpress.XtraEditors.CheckEdit()
        Me.VERESIYE_ONAY = New DevExpress.XtraEditors.CheckEdit()
        Me.YEMEK_CEKI_ONAY = New DevExpress.XtraEditors.CheckEdit()
        Me.NORSATIA_PAKET_ENT = New DevExpress.XtraEditors.CheckEdit()
        Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL = New DevExpress.XtraEditors.CheckEdit()
        Me.TSANTRAL = New DevExpress.XtraEditors.CheckEdit()
        Me.DOUBLE_CLIK_ENGELLEME = New DevExpress.XtraEditors.CheckEdit()
        Me.LOGALMA = New DevExpress.XtraEditors.CheckEdit()
        Me.FK_RESTORANT = New DevExpress.XtraEditors.CheckEdit()
        Me.ESZAMANLAMA_ETIKET_TXT = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ESZAMANLAMA_ETIKET = New System.Windows.Forms.Label()
        Me.panelTerazi = New P_POS.MyTableLayoutPanel()
        Me.TERAZI_MARKASI_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TERAZI_MAX_AGIRLIK = New DevExpress.XtraEditors.TextEdit()
        Me.TERAZI_COM_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TEREZIYI_EKRANSIZ_KULLAN = New DevExpress.XtraEditors.CheckEdit()
        Me.TERAZI_STABIL = New DevExpress.XtraEditors.CheckEdit()
        Me.TableLayoutPanel3 = New P_POS.MyTableLayoutPanel()
        Me.RM_KOD_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.RM_DOSYA_YOLU = New DevExpress.XtraEditors.ButtonEdit()
        Me.BIZERBA_YOL = New DevExpress.XtraEditors.ButtonEdit()
        Me.BIZERBA_DOSYA_YOLU = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4 = New P_POS.MyTableLayoutPanel()
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GOSTERGE_PORTU = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PORT_IP = New DevExpress.XtraEditors.TextEdit()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.IKINCI_EKRAN_ARTI_FONT = New DevExpress.XtraEditors.TextEdit()
        Me.IKINCI_EKRAN_NUMARSI = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ONCELIKLI_CEKMECE = New DevExpress.XtraEditors.CheckEdit()
        Me.IPTAL_FISI_COMA_GONDER = New DevExpress.XtraEditors.CheckEdit()
        Me.CEKMECE_COM = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TableLayoutPanel5 = New P_POS.MyTableLayoutPanel()
        Me.kapttttt = New System.Windows.Forms.Button()
        Me.YEREL_AYARLAR = New P_POS.MyBaslik()
        Me.GELEN_TELEFONLARI_AGA_YOLLA = New DevExpress.XtraEditors.CheckEdit()
        Me.RAPOR_KOPYA_SAYISI_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TableLayoutPanel6 = New P_POS.MyTableLayoutPanel()
        Me.PAKET_KOPYA_SAYISI_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ADISYON_KOPYA_SAYISI_TXT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.kullanilacalGruplar = New System.Windows.Forms.TabPage()
        Me.stokGrupPanel = New P_POS.MyFlowLayoutPanel()
        Me.kullanilacakBolumler = New System.Windows.Forms.TabPage()
        Me.bolumlerPanel = New P_POS.MyFlowLayoutPanel()
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM = New System.Windows.Forms.Label()
        Me.ACILIS_EKRANI = New System.Windows.Forms.Label()
        Me.PANEL.SuspendLayout()
        CType(Me.QR_MENU_MESAJ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPSON_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOKASYON_TLUE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeListLookUpEdit1TreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KASA_AD_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.checkPanel.SuspendLayout()
        CType(Me.ACILIS_EKRANI_TX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TELEFON_SIPARISI_ALIR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YAZICISOR_MALI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZENLENIX_PAKET_MERKEZ_ALIR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VERESIYE_ONAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YEMEK_CEKI_ONAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NORSATIA_PAKET_ENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TSANTRAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DOUBLE_CLIK_ENGELLEME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOGALMA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FK_RESTORANT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ESZAMANLAMA_ETIKET_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTerazi.SuspendLayout()
        CType(Me.TERAZI_MARKASI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERAZI_MAX_AGIRLIK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERAZI_COM_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEREZIYI_EKRANSIZ_KULLAN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERAZI_STABIL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.RM_KOD_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RM_DOSYA_YOLU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BIZERBA_YOL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GOSTERGE_PORTU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PORT_IP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.IKINCI_EKRAN_ARTI_FONT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IKINCI_EKRAN_NUMARSI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ONCELIKLI_CEKMECE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPTAL_FISI_COMA_GONDER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CEKMECE_COM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.GELEN_TELEFONLARI_AGA_YOLLA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RAPOR_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel6.SuspendLayout()
        CType(Me.PAKET_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADISYON_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.kullanilacalGruplar.SuspendLayout()
        Me.kullanilacakBolumler.SuspendLayout()
        Me.SuspendLayout()
        '
        'PANEL
        '
        Me.PANEL.ColumnCount = 2
        Me.PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL.Controls.Add(Me.QR_MENU_MESAJ, 0, 13)
        Me.PANEL.Controls.Add(Me.FK_RAPOR_KOPYA_SAYISI, 0, 1)
        Me.PANEL.Controls.Add(Me.FK_ADISYON_KOPYA_SAYISI, 0, 2)
        Me.PANEL.Controls.Add(Me.FK_EPSON, 0, 3)
        Me.PANEL.Controls.Add(Me.FK_POS_GOSTERGE_KAC_KAREKTER, 0, 4)
        Me.PANEL.Controls.Add(Me.FK_COM_TERAZI, 0, 5)
        Me.PANEL.Controls.Add(Me.RM60_KOD, 0, 6)
        Me.PANEL.Controls.Add(Me.EPSON_TXT, 1, 3)
        Me.PANEL.Controls.Add(Me.VARSAYILAN_LOKASYON, 0, 8)
        Me.PANEL.Controls.Add(Me.LOKASYON_TLUE, 1, 8)
        Me.PANEL.Controls.Add(Me.KASA_AD_TXT, 1, 9)
        Me.PANEL.Controls.Add(Me.VARSAYILAN_KASA, 0, 9)
        Me.PANEL.Controls.Add(Me.KATDET_CIK, 1, 17)
        Me.PANEL.Controls.Add(Me.checkPanel, 1, 11)
        Me.PANEL.Controls.Add(Me.ESZAMANLAMA_ETIKET_TXT, 1, 15)
        Me.PANEL.Controls.Add(Me.ESZAMANLAMA_ETIKET, 0, 15)
        Me.PANEL.Controls.Add(Me.panelTerazi, 1, 5)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel3, 1, 6)
        Me.PANEL.Controls.Add(Me.BIZERBA_YOL, 1, 7)
        Me.PANEL.Controls.Add(Me.BIZERBA_DOSYA_YOLU, 0, 7)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel4, 1, 4)
        Me.PANEL.Controls.Add(Me.PORT_IP, 0, 17)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel1, 1, 10)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel5, 0, 0)
        Me.PANEL.Controls.Add(Me.GELEN_TELEFONLARI_AGA_YOLLA, 0, 12)
        Me.PANEL.Controls.Add(Me.RAPOR_KOPYA_SAYISI_TXT, 1, 1)
        Me.PANEL.Controls.Add(Me.TableLayoutPanel6, 1, 2)
        Me.PANEL.Controls.Add(Me.TabControl1, 0, 16)
        Me.PANEL.Controls.Add(Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM, 0, 10)
        Me.PANEL.Controls.Add(Me.ACILIS_EKRANI, 0, 11)
        Me.PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL.Location = New System.Drawing.Point(0, 0)
        Me.PANEL.Name = "PANEL"
        Me.PANEL.RowCount = 18
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PANEL.Size = New System.Drawing.Size(1000, 627)
        Me.PANEL.TabIndex = 0
        '
        'QR_MENU_MESAJ
        '
        Me.QR_MENU_MESAJ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QR_MENU_MESAJ.Location = New System.Drawing.Point(3, 387)
        Me.QR_MENU_MESAJ.Name = "QR_MENU_MESAJ"
        Me.QR_MENU_MESAJ.Properties.Caption = "QR_MENU_MESAJ"
        Me.QR_MENU_MESAJ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.QR_MENU_MESAJ.Size = New System.Drawing.Size(194, 21)
        Me.QR_MENU_MESAJ.TabIndex = 54
        '
        'FK_RAPOR_KOPYA_SAYISI
        '
        Me.FK_RAPOR_KOPYA_SAYISI.AutoSize = True
        Me.FK_RAPOR_KOPYA_SAYISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_RAPOR_KOPYA_SAYISI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FK_RAPOR_KOPYA_SAYISI.Location = New System.Drawing.Point(3, 55)
        Me.FK_RAPOR_KOPYA_SAYISI.Name = "FK_RAPOR_KOPYA_SAYISI"
        Me.FK_RAPOR_KOPYA_SAYISI.Size = New System.Drawing.Size(194, 27)
        Me.FK_RAPOR_KOPYA_SAYISI.TabIndex = 0
        Me.FK_RAPOR_KOPYA_SAYISI.Text = "RAPOR_KOPYA_SAYISI"
        Me.FK_RAPOR_KOPYA_SAYISI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_ADISYON_KOPYA_SAYISI
        '
        Me.FK_ADISYON_KOPYA_SAYISI.AutoSize = True
        Me.FK_ADISYON_KOPYA_SAYISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_ADISYON_KOPYA_SAYISI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_ADISYON_KOPYA_SAYISI.Location = New System.Drawing.Point(3, 82)
        Me.FK_ADISYON_KOPYA_SAYISI.Name = "FK_ADISYON_KOPYA_SAYISI"
        Me.FK_ADISYON_KOPYA_SAYISI.Size = New System.Drawing.Size(194, 27)
        Me.FK_ADISYON_KOPYA_SAYISI.TabIndex = 1
        Me.FK_ADISYON_KOPYA_SAYISI.Text = "ADISYON_KOPYA_SAYISI"
        Me.FK_ADISYON_KOPYA_SAYISI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_EPSON
        '
        Me.FK_EPSON.AutoSize = True
        Me.FK_EPSON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_EPSON.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_EPSON.Location = New System.Drawing.Point(3, 109)
        Me.FK_EPSON.Name = "FK_EPSON"
        Me.FK_EPSON.Size = New System.Drawing.Size(194, 27)
        Me.FK_EPSON.TabIndex = 2
        Me.FK_EPSON.Text = "EPSON"
        Me.FK_EPSON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_POS_GOSTERGE_KAC_KAREKTER
        '
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.AutoSize = True
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Location = New System.Drawing.Point(3, 136)
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Name = "FK_POS_GOSTERGE_KAC_KAREKTER"
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Size = New System.Drawing.Size(194, 27)
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.TabIndex = 3
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.Text = "POS_GOSTERGE_KAC_KAREKTER"
        Me.FK_POS_GOSTERGE_KAC_KAREKTER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FK_COM_TERAZI
        '
        Me.FK_COM_TERAZI.AutoSize = True
        Me.FK_COM_TERAZI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_COM_TERAZI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_COM_TERAZI.Location = New System.Drawing.Point(3, 163)
        Me.FK_COM_TERAZI.Name = "FK_COM_TERAZI"
        Me.FK_COM_TERAZI.Size = New System.Drawing.Size(194, 27)
        Me.FK_COM_TERAZI.TabIndex = 5
        Me.FK_COM_TERAZI.Text = "COM_TERAZI"
        Me.FK_COM_TERAZI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RM60_KOD
        '
        Me.RM60_KOD.AutoSize = True
        Me.RM60_KOD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RM60_KOD.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RM60_KOD.ForeColor = System.Drawing.Color.Maroon
        Me.RM60_KOD.Location = New System.Drawing.Point(3, 190)
        Me.RM60_KOD.Name = "RM60_KOD"
        Me.RM60_KOD.Size = New System.Drawing.Size(194, 27)
        Me.RM60_KOD.TabIndex = 7
        Me.RM60_KOD.Text = "RM60_KOD"
        Me.RM60_KOD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EPSON_TXT
        '
        Me.EPSON_TXT.Location = New System.Drawing.Point(203, 112)
        Me.EPSON_TXT.Name = "EPSON_TXT"
        Me.EPSON_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EPSON_TXT.Properties.Appearance.Options.UseFont = True
        Me.EPSON_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EPSON_TXT.Properties.Items.AddRange(New Object() {"EVET", "HAYIR", "EVET+MALI_ADISYON", "EVET+MALI_ADISYON+FIS", "EVET+MALI_ADISYON+FIS+ADISYON"})
        Me.EPSON_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.EPSON_TXT.Size = New System.Drawing.Size(202, 22)
        Me.EPSON_TXT.TabIndex = 11
        '
        'VARSAYILAN_LOKASYON
        '
        Me.VARSAYILAN_LOKASYON.AutoSize = True
        Me.VARSAYILAN_LOKASYON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VARSAYILAN_LOKASYON.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VARSAYILAN_LOKASYON.Location = New System.Drawing.Point(3, 244)
        Me.VARSAYILAN_LOKASYON.Name = "VARSAYILAN_LOKASYON"
        Me.VARSAYILAN_LOKASYON.Size = New System.Drawing.Size(194, 27)
        Me.VARSAYILAN_LOKASYON.TabIndex = 21
        Me.VARSAYILAN_LOKASYON.Text = "LOKASYON"
        Me.VARSAYILAN_LOKASYON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LOKASYON_TLUE
        '
        Me.LOKASYON_TLUE.Location = New System.Drawing.Point(203, 247)
        Me.LOKASYON_TLUE.Name = "LOKASYON_TLUE"
        Me.LOKASYON_TLUE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LOKASYON_TLUE.Properties.Appearance.Options.UseFont = True
        Me.LOKASYON_TLUE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LOKASYON_TLUE.Properties.TreeList = Me.TreeListLookUpEdit1TreeList
        Me.LOKASYON_TLUE.Size = New System.Drawing.Size(485, 22)
        Me.LOKASYON_TLUE.TabIndex = 22
        '
        'TreeListLookUpEdit1TreeList
        '
        Me.TreeListLookUpEdit1TreeList.Location = New System.Drawing.Point(0, 0)
        Me.TreeListLookUpEdit1TreeList.Name = "TreeListLookUpEdit1TreeList"
        Me.TreeListLookUpEdit1TreeList.OptionsBehavior.EnableFiltering = True
        Me.TreeListLookUpEdit1TreeList.OptionsView.ShowIndentAsRowStyle = True
        Me.TreeListLookUpEdit1TreeList.Size = New System.Drawing.Size(400, 200)
        Me.TreeListLookUpEdit1TreeList.TabIndex = 0
        '
        'KASA_AD_TXT
        '
        Me.KASA_AD_TXT.Location = New System.Drawing.Point(203, 274)
        Me.KASA_AD_TXT.Name = "KASA_AD_TXT"
        Me.KASA_AD_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KASA_AD_TXT.Properties.Appearance.Options.UseFont = True
        Me.KASA_AD_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.KASA_AD_TXT.Properties.View = Me.SearchLookUpEdit1View
        Me.KASA_AD_TXT.Size = New System.Drawing.Size(485, 22)
        Me.KASA_AD_TXT.TabIndex = 30
        '
        'SearchLookUpEdit1View
        '
        Me.SearchLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchLookUpEdit1View.Name = "SearchLookUpEdit1View"
        Me.SearchLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'VARSAYILAN_KASA
        '
        Me.VARSAYILAN_KASA.AutoSize = True
        Me.VARSAYILAN_KASA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VARSAYILAN_KASA.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VARSAYILAN_KASA.Location = New System.Drawing.Point(3, 271)
        Me.VARSAYILAN_KASA.Name = "VARSAYILAN_KASA"
        Me.VARSAYILAN_KASA.Size = New System.Drawing.Size(194, 27)
        Me.VARSAYILAN_KASA.TabIndex = 31
        Me.VARSAYILAN_KASA.Text = "KASA_AD"
        Me.VARSAYILAN_KASA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KATDET_CIK
        '
        Me.KATDET_CIK.Dock = System.Windows.Forms.DockStyle.Left
        Me.KATDET_CIK.FlatAppearance.BorderSize = 0
        Me.KATDET_CIK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KATDET_CIK.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KATDET_CIK.Location = New System.Drawing.Point(200, 590)
        Me.KATDET_CIK.Margin = New System.Windows.Forms.Padding(0)
        Me.KATDET_CIK.Name = "KATDET_CIK"
        Me.KATDET_CIK.Size = New System.Drawing.Size(200, 37)
        Me.KATDET_CIK.TabIndex = 19
        Me.KATDET_CIK.Text = "KATDET_CIK"
        Me.KATDET_CIK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.KATDET_CIK.UseVisualStyleBackColor = True
        '
        'checkPanel
        '
        Me.checkPanel.ColumnCount = 4
        Me.checkPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.5!))
        Me.checkPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.25!))
        Me.checkPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.5499!))
        Me.checkPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.54746!))
        Me.checkPanel.Controls.Add(Me.ACILIS_EKRANI_TX, 0, 0)
        Me.checkPanel.Controls.Add(Me.TELEFON_SIPARISI_ALIR, 0, 1)
        Me.checkPanel.Controls.Add(Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA, 1, 1)
        Me.checkPanel.Controls.Add(Me.YAZICISOR_MALI, 3, 1)
        Me.checkPanel.Controls.Add(Me.ZENLENIX_PAKET_MERKEZ_ALIR, 3, 2)
        Me.checkPanel.Controls.Add(Me.VERESIYE_ONAY, 1, 2)
        Me.checkPanel.Controls.Add(Me.YEMEK_CEKI_ONAY, 0, 2)
        Me.checkPanel.Controls.Add(Me.NORSATIA_PAKET_ENT, 2, 1)
        Me.checkPanel.Controls.Add(Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL, 0, 3)
        Me.checkPanel.Controls.Add(Me.TSANTRAL, 1, 3)
        Me.checkPanel.Controls.Add(Me.DOUBLE_CLIK_ENGELLEME, 2, 2)
        Me.checkPanel.Controls.Add(Me.LOGALMA, 3, 3)
        Me.checkPanel.Controls.Add(Me.FK_RESTORANT, 1, 0)
        Me.checkPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.checkPanel.Location = New System.Drawing.Point(200, 330)
        Me.checkPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.checkPanel.Name = "checkPanel"
        Me.checkPanel.RowCount = 4
        Me.PANEL.SetRowSpan(Me.checkPanel, 4)
        Me.checkPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.checkPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.checkPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.checkPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.checkPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.checkPanel.Size = New System.Drawing.Size(800, 108)
        Me.checkPanel.TabIndex = 37
        '
        'ACILIS_EKRANI_TX
        '
        Me.ACILIS_EKRANI_TX.Location = New System.Drawing.Point(3, 3)
        Me.ACILIS_EKRANI_TX.Name = "ACILIS_EKRANI_TX"
        Me.ACILIS_EKRANI_TX.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ACILIS_EKRANI_TX.Properties.Appearance.Options.UseFont = True
        Me.ACILIS_EKRANI_TX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ACILIS_EKRANI_TX.Properties.Items.AddRange(New Object() {"ANA_EKRAN", "SATIS", "MASALAR"})
        Me.ACILIS_EKRANI_TX.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.ACILIS_EKRANI_TX.Size = New System.Drawing.Size(166, 22)
        Me.ACILIS_EKRANI_TX.TabIndex = 54
        '
        'TELEFON_SIPARISI_ALIR
        '
        Me.TELEFON_SIPARISI_ALIR.Location = New System.Drawing.Point(3, 30)
        Me.TELEFON_SIPARISI_ALIR.Name = "TELEFON_SIPARISI_ALIR"
        Me.TELEFON_SIPARISI_ALIR.Properties.Caption = "TELEFON_SIPARIS"
        Me.TELEFON_SIPARISI_ALIR.Size = New System.Drawing.Size(166, 19)
        Me.TELEFON_SIPARISI_ALIR.TabIndex = 28
        '
        'TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA
        '
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Location = New System.Drawing.Point(175, 30)
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Name = "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA"
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Properties.Caption = "Terazi etiketi bastığında tartım ekranını kapatma "
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Size = New System.Drawing.Size(260, 19)
        Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.TabIndex = 43
        '
        'YAZICISOR_MALI
        '
        Me.YAZICISOR_MALI.Location = New System.Drawing.Point(621, 30)
        Me.YAZICISOR_MALI.Name = "YAZICISOR_MALI"
        Me.YAZICISOR_MALI.Properties.Caption = "YAZICI_SOR"
        Me.YAZICISOR_MALI.Size = New System.Drawing.Size(170, 19)
        Me.YAZICISOR_MALI.TabIndex = 44
        '
        'ZENLENIX_PAKET_MERKEZ_ALIR
        '
        Me.ZENLENIX_PAKET_MERKEZ_ALIR.Location = New System.Drawing.Point(621, 57)
        Me.ZENLENIX_PAKET_MERKEZ_ALIR.Name = "ZENLENIX_PAKET_MERKEZ_ALIR"
        Me.ZENLENIX_PAKET_MERKEZ_ALIR.Properties.Caption = "ZENLENIX_PAKET_MERKEZ_ALIR"
        Me.ZENLENIX_PAKET_MERKEZ_ALIR.Size = New System.Drawing.Size(166, 19)
        Me.ZENLENIX_PAKET_MERKEZ_ALIR.TabIndex = 48
        Me.ZENLENIX_PAKET_MERKEZ_ALIR.Tag = "ZENLENIX_PAKET_MERKEZ_ALIR"
        '
        'VERESIYE_ONAY
        '
        Me.VERESIYE_ONAY.Location = New System.Drawing.Point(175, 57)
        Me.VERESIYE_ONAY.Name = "VERESIYE_ONAY"
        Me.VERESIYE_ONAY.Properties.Caption = "VERESIYE_ONAY"
        Me.VERESIYE_ONAY.Size = New System.Drawing.Size(209, 19)
        Me.VERESIYE_ONAY.TabIndex = 46
        '
        'YEMEK_CEKI_ONAY
        '
        Me.YEMEK_CEKI_ONAY.Location = New System.Drawing.Point(3, 57)
        Me.YEMEK_CEKI_ONAY.Name = "YEMEK_CEKI_ONAY"
        Me.YEMEK_CEKI_ONAY.Properties.Caption = "YEMEK_CEKI_ONAY"
        Me.YEMEK_CEKI_ONAY.Size = New System.Drawing.Size(166, 19)
        Me.YEMEK_CEKI_ONAY.TabIndex = 45
        '
        'NORSATIA_PAKET_ENT
        '
        Me.NORSATIA_PAKET_ENT.Location = New System.Drawing.Point(441, 30)
        Me.NORSATIA_PAKET_ENT.Name = "NORSATIA_PAKET_ENT"
        Me.NORSATIA_PAKET_ENT.Properties.Caption = "NORSATIA_PAKET_ENT"
        Me.NORSATIA_PAKET_ENT.Size = New System.Drawing.Size(166, 19)
        Me.NORSATIA_PAKET_ENT.TabIndex = 36
        '
        'CARI_KAYITTA_ADRE_ZORUNLU_DEGIL
        '
        Me.checkPanel.SetColumnSpan(Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL, 2)
        Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Location = New System.Drawing.Point(3, 84)
        Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Name = "CARI_KAYITTA_ADRE_ZORUNLU_DEGIL"
        Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Properties.Caption = "CARI_KAYITTA_ADRE_ZORUNLU_DEGIL"
        Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Size = New System.Drawing.Size(432, 21)
        Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.TabIndex = 51
        '
        'TSANTRAL
        '
        Me.TSANTRAL.Location = New System.Drawing.Point(441, 84)
        Me.TSANTRAL.Name = "TSANTRAL"
        Me.TSANTRAL.Properties.Caption = "T-Santral"
        Me.TSANTRAL.Size = New System.Drawing.Size(166, 19)
        Me.TSANTRAL.TabIndex = 53
        '
        'DOUBLE_CLIK_ENGELLEME
        '
        Me.DOUBLE_CLIK_ENGELLEME.Location = New System.Drawing.Point(441, 57)
        Me.DOUBLE_CLIK_ENGELLEME.Name = "DOUBLE_CLIK_ENGELLEME"
        Me.DOUBLE_CLIK_ENGELLEME.Properties.Caption = "DoubleClick"
        Me.DOUBLE_CLIK_ENGELLEME.Size = New System.Drawing.Size(170, 19)
        Me.DOUBLE_CLIK_ENGELLEME.TabIndex = 47
        '
        'LOGALMA
        '
        Me.LOGALMA.Location = New System.Drawing.Point(621, 84)
        Me.LOGALMA.Name = "LOGALMA"
        Me.LOGALMA.Properties.Caption = "Logal"
        Me.LOGALMA.Size = New System.Drawing.Size(75, 19)
        Me.LOGALMA.TabIndex = 35
        '
        'FK_RESTORANT
        '
        Me.FK_RESTORANT.Location = New System.Drawing.Point(175, 3)
        Me.FK_RESTORANT.Name = "FK_RESTORANT"
        Me.FK_RESTORANT.Properties.Caption = "restorant"
        Me.FK_RESTORANT.Size = New System.Drawing.Size(166, 19)
        Me.FK_RESTORANT.TabIndex = 32
        '
        'ESZAMANLAMA_ETIKET_TXT
        '
        Me.ESZAMANLAMA_ETIKET_TXT.Location = New System.Drawing.Point(203, 441)
        Me.ESZAMANLAMA_ETIKET_TXT.Name = "ESZAMANLAMA_ETIKET_TXT"
        Me.ESZAMANLAMA_ETIKET_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ESZAMANLAMA_ETIKET_TXT.Properties.Appearance.Options.UseFont = True
        Me.ESZAMANLAMA_ETIKET_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ESZAMANLAMA_ETIKET_TXT.Properties.View = Me.GridView1
        Me.ESZAMANLAMA_ETIKET_TXT.Size = New System.Drawing.Size(485, 22)
        Me.ESZAMANLAMA_ETIKET_TXT.TabIndex = 41
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'ESZAMANLAMA_ETIKET
        '
        Me.ESZAMANLAMA_ETIKET.AutoSize = True
        Me.ESZAMANLAMA_ETIKET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ESZAMANLAMA_ETIKET.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ESZAMANLAMA_ETIKET.Location = New System.Drawing.Point(3, 438)
        Me.ESZAMANLAMA_ETIKET.Name = "ESZAMANLAMA_ETIKET"
        Me.ESZAMANLAMA_ETIKET.Size = New System.Drawing.Size(194, 27)
        Me.ESZAMANLAMA_ETIKET.TabIndex = 42
        Me.ESZAMANLAMA_ETIKET.Text = "ESZAMANLAMA_ETIKET"
        Me.ESZAMANLAMA_ETIKET.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panelTerazi
        '
        Me.panelTerazi.ColumnCount = 5
        Me.panelTerazi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 205.0!))
        Me.panelTerazi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.panelTerazi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.panelTerazi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelTerazi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.panelTerazi.Controls.Add(Me.TERAZI_MARKASI_TXT, 0, 0)
        Me.panelTerazi.Controls.Add(Me.TERAZI_MAX_AGIRLIK, 2, 0)
        Me.panelTerazi.Controls.Add(Me.TERAZI_COM_TXT, 1, 0)
        Me.panelTerazi.Controls.Add(Me.TEREZIYI_EKRANSIZ_KULLAN, 3, 0)
        Me.panelTerazi.Controls.Add(Me.TERAZI_STABIL, 4, 0)
        Me.panelTerazi.Dock = System.Windows.Forms.DockStyle.Left
        Me.panelTerazi.Location = New System.Drawing.Point(200, 163)
        Me.panelTerazi.Margin = New System.Windows.Forms.Padding(0)
        Me.panelTerazi.Name = "panelTerazi"
        Me.panelTerazi.RowCount = 1
        Me.panelTerazi.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelTerazi.Size = New System.Drawing.Size(774, 27)
        Me.panelTerazi.TabIndex = 44
        '
        'TERAZI_MARKASI_TXT
        '
        Me.TERAZI_MARKASI_TXT.Location = New System.Drawing.Point(3, 3)
        Me.TERAZI_MARKASI_TXT.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.TERAZI_MARKASI_TXT.Name = "TERAZI_MARKASI_TXT"
        Me.TERAZI_MARKASI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TERAZI_MARKASI_TXT.Properties.Appearance.Options.UseFont = True
        Me.TERAZI_MARKASI_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TERAZI_MARKASI_TXT.Properties.Items.AddRange(New Object() {"AVIATOR", "AZER", "CAS", "CAS CL-IND", "CASECII", "CASED", "CASPDII", "DENSI", "DENSI-PC-1DC", "DENSI-PC-30", "DIGI-DS-781", "DIGI-DS-782", "DIGI-DS-980", "DIGI-WIN", "HANA_KANTAR", "ISCALE", "ISCALE-EKO+", "METTLER", "POS_TERAZI", "SELES", "SELES_BASKUL", "TEM", "TEM_BASKUL", "TEM_TEL_030", "TEMMIDI", "T-SCALE", "UZAY"})
        Me.TERAZI_MARKASI_TXT.Properties.Sorted = True
        Me.TERAZI_MARKASI_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.TERAZI_MARKASI_TXT.Size = New System.Drawing.Size(202, 22)
        Me.TERAZI_MARKASI_TXT.TabIndex = 14
        '
        'TERAZI_MAX_AGIRLIK
        '
        Me.TERAZI_MAX_AGIRLIK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TERAZI_MAX_AGIRLIK.Location = New System.Drawing.Point(300, 3)
        Me.TERAZI_MAX_AGIRLIK.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.TERAZI_MAX_AGIRLIK.Name = "TERAZI_MAX_AGIRLIK"
        Me.TERAZI_MAX_AGIRLIK.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TERAZI_MAX_AGIRLIK.Properties.Appearance.Options.UseFont = True
        Me.TERAZI_MAX_AGIRLIK.Properties.Mask.BeepOnError = True
        Me.TERAZI_MAX_AGIRLIK.Properties.Mask.EditMask = "n0"
        Me.TERAZI_MAX_AGIRLIK.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TERAZI_MAX_AGIRLIK.Size = New System.Drawing.Size(67, 22)
        Me.TERAZI_MAX_AGIRLIK.TabIndex = 15
        '
        'TERAZI_COM_TXT
        '
        Me.TERAZI_COM_TXT.Location = New System.Drawing.Point(208, 3)
        Me.TERAZI_COM_TXT.Name = "TERAZI_COM_TXT"
        Me.TERAZI_COM_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TERAZI_COM_TXT.Properties.Appearance.Options.UseFont = True
        Me.TERAZI_COM_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TERAZI_COM_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.TERAZI_COM_TXT.Size = New System.Drawing.Size(86, 22)
        Me.TERAZI_COM_TXT.TabIndex = 17
        '
        'TEREZIYI_EKRANSIZ_KULLAN
        '
        Me.TEREZIYI_EKRANSIZ_KULLAN.Location = New System.Drawing.Point(370, 3)
        Me.TEREZIYI_EKRANSIZ_KULLAN.Name = "TEREZIYI_EKRANSIZ_KULLAN"
        Me.TEREZIYI_EKRANSIZ_KULLAN.Properties.Caption = "Teraziyi ekransız kullan"
        Me.TEREZIYI_EKRANSIZ_KULLAN.Size = New System.Drawing.Size(151, 19)
        Me.TEREZIYI_EKRANSIZ_KULLAN.TabIndex = 29
        '
        'TERAZI_STABIL
        '
        Me.TERAZI_STABIL.Location = New System.Drawing.Point(527, 3)
        Me.TERAZI_STABIL.Name = "TERAZI_STABIL"
        Me.TERAZI_STABIL.Properties.Caption = "S"
        Me.TERAZI_STABIL.Size = New System.Drawing.Size(107, 19)
        Me.TERAZI_STABIL.TabIndex = 30
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.27869!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 71.72131!))
        Me.TableLayoutPanel3.Controls.Add(Me.RM_KOD_TXT, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.RM_DOSYA_YOLU, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(201, 191)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(1)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(732, 25)
        Me.TableLayoutPanel3.TabIndex = 45
        '
        'RM_KOD_TXT
        '
        Me.RM_KOD_TXT.Location = New System.Drawing.Point(3, 1)
        Me.RM_KOD_TXT.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.RM_KOD_TXT.Name = "RM_KOD_TXT"
        Me.RM_KOD_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RM_KOD_TXT.Properties.Appearance.Options.UseFont = True
        Me.RM_KOD_TXT.Size = New System.Drawing.Size(201, 22)
        Me.RM_KOD_TXT.TabIndex = 15
        '
        'RM_DOSYA_YOLU
        '
        Me.RM_DOSYA_YOLU.Location = New System.Drawing.Point(207, 1)
        Me.RM_DOSYA_YOLU.Margin = New System.Windows.Forms.Padding(0, 1, 3, 3)
        Me.RM_DOSYA_YOLU.Name = "RM_DOSYA_YOLU"
        Me.RM_DOSYA_YOLU.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RM_DOSYA_YOLU.Properties.Appearance.Options.UseFont = True
        Me.RM_DOSYA_YOLU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.RM_DOSYA_YOLU.Size = New System.Drawing.Size(493, 22)
        Me.RM_DOSYA_YOLU.TabIndex = 16
        '
        'BIZERBA_YOL
        '
        Me.BIZERBA_YOL.Location = New System.Drawing.Point(203, 220)
        Me.BIZERBA_YOL.Name = "BIZERBA_YOL"
        Me.BIZERBA_YOL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BIZERBA_YOL.Properties.Appearance.Options.UseFont = True
        Me.BIZERBA_YOL.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.BIZERBA_YOL.Size = New System.Drawing.Size(485, 22)
        Me.BIZERBA_YOL.TabIndex = 25
        '
        'BIZERBA_DOSYA_YOLU
        '
        Me.BIZERBA_DOSYA_YOLU.AutoSize = True
        Me.BIZERBA_DOSYA_YOLU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BIZERBA_DOSYA_YOLU.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BIZERBA_DOSYA_YOLU.ForeColor = System.Drawing.Color.Maroon
        Me.BIZERBA_DOSYA_YOLU.Location = New System.Drawing.Point(3, 217)
        Me.BIZERBA_DOSYA_YOLU.Name = "BIZERBA_DOSYA_YOLU"
        Me.BIZERBA_DOSYA_YOLU.Size = New System.Drawing.Size(194, 27)
        Me.BIZERBA_DOSYA_YOLU.TabIndex = 26
        Me.BIZERBA_DOSYA_YOLU.Text = "BIZERBA_DOSYA_YOLU"
        Me.BIZERBA_DOSYA_YOLU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.42857!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.57143!))
        Me.TableLayoutPanel4.Controls.Add(Me.POS_GOSTERGE_KAC_KAREKTER_TXT, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.GOSTERGE_PORTU, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(200, 136)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(525, 27)
        Me.TableLayoutPanel4.TabIndex = 46
        '
        'POS_GOSTERGE_KAC_KAREKTER_TXT
        '
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Location = New System.Drawing.Point(3, 1)
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Margin = New System.Windows.Forms.Padding(3, 1, 0, 3)
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Name = "POS_GOSTERGE_KAC_KAREKTER_TXT"
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.Appearance.Options.UseFont = True
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.Items.AddRange(New Object() {"40", "8"})
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Size = New System.Drawing.Size(98, 22)
        Me.POS_GOSTERGE_KAC_KAREKTER_TXT.TabIndex = 12
        '
        'GOSTERGE_PORTU
        '
        Me.GOSTERGE_PORTU.Location = New System.Drawing.Point(104, 0)
        Me.GOSTERGE_PORTU.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.GOSTERGE_PORTU.Name = "GOSTERGE_PORTU"
        Me.GOSTERGE_PORTU.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GOSTERGE_PORTU.Properties.Appearance.Options.UseFont = True
        Me.GOSTERGE_PORTU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GOSTERGE_PORTU.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.GOSTERGE_PORTU.Size = New System.Drawing.Size(100, 22)
        Me.GOSTERGE_PORTU.TabIndex = 13
        '
        'PORT_IP
        '
        Me.PORT_IP.Location = New System.Drawing.Point(3, 593)
        Me.PORT_IP.Name = "PORT_IP"
        Me.PORT_IP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PORT_IP.Properties.Appearance.Options.UseFont = True
        Me.PORT_IP.Size = New System.Drawing.Size(194, 22)
        Me.PORT_IP.TabIndex = 34
        Me.PORT_IP.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 109.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 222.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.IKINCI_EKRAN_ARTI_FONT, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.IKINCI_EKRAN_NUMARSI, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ONCELIKLI_CEKMECE, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.IPTAL_FISI_COMA_GONDER, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CEKMECE_COM, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(200, 298)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(800, 32)
        Me.TableLayoutPanel1.TabIndex = 49
        '
        'IKINCI_EKRAN_ARTI_FONT
        '
        Me.IKINCI_EKRAN_ARTI_FONT.Location = New System.Drawing.Point(66, 5)
        Me.IKINCI_EKRAN_ARTI_FONT.Margin = New System.Windows.Forms.Padding(3, 5, 0, 3)
        Me.IKINCI_EKRAN_ARTI_FONT.Name = "IKINCI_EKRAN_ARTI_FONT"
        Me.IKINCI_EKRAN_ARTI_FONT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.IKINCI_EKRAN_ARTI_FONT.Properties.Appearance.Options.UseFont = True
        Me.IKINCI_EKRAN_ARTI_FONT.Properties.Mask.BeepOnError = True
        Me.IKINCI_EKRAN_ARTI_FONT.Properties.Mask.EditMask = "n0"
        Me.IKINCI_EKRAN_ARTI_FONT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.IKINCI_EKRAN_ARTI_FONT.Size = New System.Drawing.Size(58, 22)
        Me.IKINCI_EKRAN_ARTI_FONT.TabIndex = 53
        '
        'IKINCI_EKRAN_NUMARSI
        '
        Me.IKINCI_EKRAN_NUMARSI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IKINCI_EKRAN_NUMARSI.Location = New System.Drawing.Point(3, 5)
        Me.IKINCI_EKRAN_NUMARSI.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.IKINCI_EKRAN_NUMARSI.Name = "IKINCI_EKRAN_NUMARSI"
        Me.IKINCI_EKRAN_NUMARSI.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.IKINCI_EKRAN_NUMARSI.Properties.Appearance.Options.UseFont = True
        Me.IKINCI_EKRAN_NUMARSI.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.IKINCI_EKRAN_NUMARSI.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.IKINCI_EKRAN_NUMARSI.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.IKINCI_EKRAN_NUMARSI.Size = New System.Drawing.Size(57, 22)
        Me.IKINCI_EKRAN_NUMARSI.TabIndex = 40
        '
        'ONCELIKLI_CEKMECE
        '
        Me.ONCELIKLI_CEKMECE.Location = New System.Drawing.Point(240, 6)
        Me.ONCELIKLI_CEKMECE.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.ONCELIKLI_CEKMECE.Name = "ONCELIKLI_CEKMECE"
        Me.ONCELIKLI_CEKMECE.Properties.Caption = "ONCELIKLI_CEKMECE"
        Me.ONCELIKLI_CEKMECE.Size = New System.Drawing.Size(216, 19)
        Me.ONCELIKLI_CEKMECE.TabIndex = 41
        '
        'IPTAL_FISI_COMA_GONDER
        '
        Me.IPTAL_FISI_COMA_GONDER.Location = New System.Drawing.Point(462, 3)
        Me.IPTAL_FISI_COMA_GONDER.Name = "IPTAL_FISI_COMA_GONDER"
        Me.IPTAL_FISI_COMA_GONDER.Properties.Caption = "IPTAL_FISI_COMA_GONDER(11)"
        Me.IPTAL_FISI_COMA_GONDER.Size = New System.Drawing.Size(113, 19)
        Me.IPTAL_FISI_COMA_GONDER.TabIndex = 52
        Me.IPTAL_FISI_COMA_GONDER.Visible = False
        '
        'CEKMECE_COM
        '
        Me.CEKMECE_COM.Location = New System.Drawing.Point(131, 5)
        Me.CEKMECE_COM.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.CEKMECE_COM.Name = "CEKMECE_COM"
        Me.CEKMECE_COM.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CEKMECE_COM.Properties.Appearance.Options.UseFont = True
        Me.CEKMECE_COM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CEKMECE_COM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CEKMECE_COM.Size = New System.Drawing.Size(103, 22)
        Me.CEKMECE_COM.TabIndex = 38
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.PANEL.SetColumnSpan(Me.TableLayoutPanel5, 2)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.kapttttt, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.YEREL_AYARLAR, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(1000, 55)
        Me.TableLayoutPanel5.TabIndex = 50
        '
        'kapttttt
        '
        Me.kapttttt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kapttttt.FlatAppearance.BorderSize = 0
        Me.kapttttt.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.kapttttt.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.kapttttt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.kapttttt.Font = New System.Drawing.Font("Segoe UI Semibold", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kapttttt.Image = My.Resources.Resources.kapat
        Me.kapttttt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.kapttttt.Location = New System.Drawing.Point(941, 0)
        Me.kapttttt.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.kapttttt.Name = "kapttttt"
        Me.kapttttt.Size = New System.Drawing.Size(59, 55)
        Me.kapttttt.TabIndex = 20
        Me.kapttttt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.kapttttt.UseVisualStyleBackColor = True
        '
        'YEREL_AYARLAR
        '
        Me.YEREL_AYARLAR.BackColor = System.Drawing.Color.White
        Me.YEREL_AYARLAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YEREL_AYARLAR.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.YEREL_AYARLAR.ForeColor = System.Drawing.Color.Crimson
        Me.YEREL_AYARLAR.Location = New System.Drawing.Point(20, 0)
        Me.YEREL_AYARLAR.Margin = New System.Windows.Forms.Padding(20, 0, 0, 1)
        Me.YEREL_AYARLAR.Name = "YEREL_AYARLAR"
        Me.YEREL_AYARLAR.Size = New System.Drawing.Size(920, 54)
        Me.YEREL_AYARLAR.TabIndex = 21
        Me.YEREL_AYARLAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GELEN_TELEFONLARI_AGA_YOLLA
        '
        Me.GELEN_TELEFONLARI_AGA_YOLLA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GELEN_TELEFONLARI_AGA_YOLLA.Location = New System.Drawing.Point(3, 360)
        Me.GELEN_TELEFONLARI_AGA_YOLLA.Name = "GELEN_TELEFONLARI_AGA_YOLLA"
        Me.GELEN_TELEFONLARI_AGA_YOLLA.Properties.Caption = "GELEN_TELEFONLARI_AGA_YOLLA"
        Me.GELEN_TELEFONLARI_AGA_YOLLA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GELEN_TELEFONLARI_AGA_YOLLA.Size = New System.Drawing.Size(194, 21)
        Me.GELEN_TELEFONLARI_AGA_YOLLA.TabIndex = 52
        '
        'RAPOR_KOPYA_SAYISI_TXT
        '
        Me.RAPOR_KOPYA_SAYISI_TXT.Location = New System.Drawing.Point(203, 58)
        Me.RAPOR_KOPYA_SAYISI_TXT.Name = "RAPOR_KOPYA_SAYISI_TXT"
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.Appearance.Options.UseFont = True
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.RAPOR_KOPYA_SAYISI_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.RAPOR_KOPYA_SAYISI_TXT.Size = New System.Drawing.Size(100, 22)
        Me.RAPOR_KOPYA_SAYISI_TXT.TabIndex = 9
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.51131!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 52.48869!))
        Me.TableLayoutPanel6.Controls.Add(Me.PAKET_KOPYA_SAYISI_TXT, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.ADISYON_KOPYA_SAYISI_TXT, 0, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(200, 82)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(221, 27)
        Me.TableLayoutPanel6.TabIndex = 53
        '
        'PAKET_KOPYA_SAYISI_TXT
        '
        Me.PAKET_KOPYA_SAYISI_TXT.Location = New System.Drawing.Point(106, 3)
        Me.PAKET_KOPYA_SAYISI_TXT.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.PAKET_KOPYA_SAYISI_TXT.Name = "PAKET_KOPYA_SAYISI_TXT"
        Me.PAKET_KOPYA_SAYISI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PAKET_KOPYA_SAYISI_TXT.Properties.Appearance.Options.UseFont = True
        Me.PAKET_KOPYA_SAYISI_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PAKET_KOPYA_SAYISI_TXT.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.PAKET_KOPYA_SAYISI_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.PAKET_KOPYA_SAYISI_TXT.Size = New System.Drawing.Size(100, 22)
        Me.PAKET_KOPYA_SAYISI_TXT.TabIndex = 11
        '
        'ADISYON_KOPYA_SAYISI_TXT
        '
        Me.ADISYON_KOPYA_SAYISI_TXT.Location = New System.Drawing.Point(3, 3)
        Me.ADISYON_KOPYA_SAYISI_TXT.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.ADISYON_KOPYA_SAYISI_TXT.Name = "ADISYON_KOPYA_SAYISI_TXT"
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.Appearance.Options.UseFont = True
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ADISYON_KOPYA_SAYISI_TXT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.ADISYON_KOPYA_SAYISI_TXT.Size = New System.Drawing.Size(100, 22)
        Me.ADISYON_KOPYA_SAYISI_TXT.TabIndex = 10
        '
        'TabControl1
        '
        Me.PANEL.SetColumnSpan(Me.TabControl1, 2)
        Me.TabControl1.Controls.Add(Me.kullanilacalGruplar)
        Me.TabControl1.Controls.Add(Me.kullanilacakBolumler)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 468)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(994, 119)
        Me.TabControl1.TabIndex = 55
        '
        'kullanilacalGruplar
        '
        Me.kullanilacalGruplar.Controls.Add(Me.stokGrupPanel)
        Me.kullanilacalGruplar.Location = New System.Drawing.Point(4, 22)
        Me.kullanilacalGruplar.Margin = New System.Windows.Forms.Padding(1)
        Me.kullanilacalGruplar.Name = "kullanilacalGruplar"
        Me.kullanilacalGruplar.Padding = New System.Windows.Forms.Padding(3)
        Me.kullanilacalGruplar.Size = New System.Drawing.Size(986, 93)
        Me.kullanilacalGruplar.TabIndex = 0
        Me.kullanilacalGruplar.Text = "kullanilacalGruplar"
        Me.kullanilacalGruplar.UseVisualStyleBackColor = True
        '
        'stokGrupPanel
        '
        Me.stokGrupPanel.AutoScroll = True
        Me.stokGrupPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.stokGrupPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.stokGrupPanel.Location = New System.Drawing.Point(3, 3)
        Me.stokGrupPanel.Name = "stokGrupPanel"
        Me.stokGrupPanel.Size = New System.Drawing.Size(980, 87)
        Me.stokGrupPanel.TabIndex = 48
        '
        'kullanilacakBolumler
        '
        Me.kullanilacakBolumler.Controls.Add(Me.bolumlerPanel)
        Me.kullanilacakBolumler.Location = New System.Drawing.Point(4, 22)
        Me.kullanilacakBolumler.Name = "kullanilacakBolumler"
        Me.kullanilacakBolumler.Padding = New System.Windows.Forms.Padding(3)
        Me.kullanilacakBolumler.Size = New System.Drawing.Size(986, 93)
        Me.kullanilacakBolumler.TabIndex = 1
        Me.kullanilacakBolumler.Text = "kullanilacakBolumler"
        Me.kullanilacakBolumler.UseVisualStyleBackColor = True
        '
        'bolumlerPanel
        '
        Me.bolumlerPanel.AutoScroll = True
        Me.bolumlerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bolumlerPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.bolumlerPanel.Location = New System.Drawing.Point(3, 3)
        Me.bolumlerPanel.Name = "bolumlerPanel"
        Me.bolumlerPanel.Size = New System.Drawing.Size(980, 87)
        Me.bolumlerPanel.TabIndex = 49
        '
        'IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM
        '
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.AllowDrop = True
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.AutoSize = True
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.Location = New System.Drawing.Point(3, 298)
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.Name = "IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM"
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.Size = New System.Drawing.Size(194, 32)
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.TabIndex = 39
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.Text = "IKINCI_EKRAN_NO"
        Me.IKINCI_EKRAN_NO_PARA_CEKMECE_USB_COM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ACILIS_EKRANI
        '
        Me.ACILIS_EKRANI.AutoSize = True
        Me.ACILIS_EKRANI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ACILIS_EKRANI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ACILIS_EKRANI.Location = New System.Drawing.Point(3, 330)
        Me.ACILIS_EKRANI.Name = "ACILIS_EKRANI"
        Me.ACILIS_EKRANI.Size = New System.Drawing.Size(194, 27)
        Me.ACILIS_EKRANI.TabIndex = 56
        Me.ACILIS_EKRANI.Text = "ACILIS_EKRANI"
        Me.ACILIS_EKRANI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AyarlarFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1000, 627)
        Me.ControlBox = False
        Me.Controls.Add(Me.PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AyarlarFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.PANEL.ResumeLayout(False)
        Me.PANEL.PerformLayout()
        CType(Me.QR_MENU_MESAJ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPSON_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOKASYON_TLUE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeListLookUpEdit1TreeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KASA_AD_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        Me.checkPanel.ResumeLayout(False)
        CType(Me.ACILIS_EKRANI_TX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TELEFON_SIPARISI_ALIR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YAZICISOR_MALI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZENLENIX_PAKET_MERKEZ_ALIR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VERESIYE_ONAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YEMEK_CEKI_ONAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NORSATIA_PAKET_ENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CARI_KAYITTA_ADRE_ZORUNLU_DEGIL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TSANTRAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DOUBLE_CLIK_ENGELLEME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOGALMA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FK_RESTORANT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ESZAMANLAMA_ETIKET_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTerazi.ResumeLayout(False)
        CType(Me.TERAZI_MARKASI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERAZI_MAX_AGIRLIK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERAZI_COM_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEREZIYI_EKRANSIZ_KULLAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERAZI_STABIL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.RM_KOD_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RM_DOSYA_YOLU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BIZERBA_YOL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.POS_GOSTERGE_KAC_KAREKTER_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GOSTERGE_PORTU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PORT_IP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.IKINCI_EKRAN_ARTI_FONT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IKINCI_EKRAN_NUMARSI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ONCELIKLI_CEKMECE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPTAL_FISI_COMA_GONDER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CEKMECE_COM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel5.ResumeLayout(False)
        CType(Me.GELEN_TELEFONLARI_AGA_YOLLA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RAPOR_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel6.ResumeLayout(False)
        CType(Me.PAKET_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADISYON_KOPYA_SAYISI_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.kullanilacalGruplar.ResumeLayout(False)
        Me.kullanilacakBolumler.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
