' InitializeComponent of the sale screen (Pos_ekrani): five dock panels (operations, sale, payments, groups,
' products) with the sale list, keypad, totals and payment buttons, and the screen's timers and workers.
Partial Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DockManager = New QUALALIA.CustomDockManager(Me.components)
        Me.DockIslem = New QUALALIA.CustomDockPanel()
        Me.CustomDockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.DockSatis = New QUALALIA.CustomDockPanel()
        Me.CustomDockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.DockTahsilat = New QUALALIA.CustomDockPanel()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.DockGrup = New QUALALIA.CustomDockPanel()
        Me.ControlContainer3 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.DockUrun = New QUALALIA.CustomDockPanel()
        Me.ControlContainer2 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.SolPanel = New P_POS.MyTableLayoutPanel()
        Me.SolUstPanel = New P_POS.MyTableLayoutPanel()
        Me.SolAltPanel = New P_POS.MyTableLayoutPanel()
        Me.BELGE_NOTU = New System.Windows.Forms.Button()
        Me.KISI_SAYISI = New System.Windows.Forms.Button()
        Me.BEKLEYENLER = New System.Windows.Forms.Button()
        Me.DUZELT = New System.Windows.Forms.Button()
        Me.ADISYON = New System.Windows.Forms.Button()
        Me.MUTFAK = New System.Windows.Forms.Button()
        Me.FIYAT_SEC = New System.Windows.Forms.Button()
        Me.BEKLET = New System.Windows.Forms.Button()
        Me.BEKLEYEN = New System.Windows.Forms.Button()
        Me.PERSONEL = New System.Windows.Forms.Button()
        Me.GARSONIYE_UYGULA = New System.Windows.Forms.Button()
        Me.CEKMECE = New System.Windows.Forms.Button()
        Me.StarButons = New System.Windows.Forms.Button()
        Me.ARTIR = New System.Windows.Forms.Button()
        Me.AZALT = New System.Windows.Forms.Button()
        Me.SATIR_IPTAL = New System.Windows.Forms.Button()
        Me.URUN_NOTU = New System.Windows.Forms.Button()
        Me.IKRAM = New System.Windows.Forms.Button()
        Me.MIKTAR_DUZELT = New System.Windows.Forms.Button()
        Me.SATIR_FIYAT_DEGIS = New System.Windows.Forms.Button()
        Me.INDIRIM = New System.Windows.Forms.Button()
        Me.BOL = New System.Windows.Forms.Button()
        Me.PARCALA = New System.Windows.Forms.Button()
        Me.FK_ADISYON = New System.Windows.Forms.Button()
        Me.FK_MUTFAK = New System.Windows.Forms.Button()
        Me.FK_IPTAL = New System.Windows.Forms.Button()
        Me.SATIR_STAR = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SATIS_PANEL = New P_POS.MyTableLayoutPanel()
        Me.CARI_MASA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.CariSecBtn = New System.Windows.Forms.Button()
        Me.MasaSecBtn = New System.Windows.Forms.Button()
        Me.PAKET_SERVIS_SEC = New System.Windows.Forms.Button()
        Me.SATIS_UST_PANEL = New P_POS.MyTableLayoutPanel()
        Me.Aranan = New DevExpress.XtraEditors.TextEdit()
        Me.FIYAT_CARPANI = New P_POS.MyNumericButton()
        Me.SANDALYE_X = New System.Windows.Forms.Button()
        Me.ADET = New P_POS.MyNumericButton()
        Me.RAKAMLAR_PANEL = New P_POS.MyTableLayoutPanel()
        Me.r1 = New System.Windows.Forms.Button()
        Me.r2 = New System.Windows.Forms.Button()
        Me.r3 = New System.Windows.Forms.Button()
        Me.r4 = New System.Windows.Forms.Button()
        Me.r5 = New System.Windows.Forms.Button()
        Me.Yildiz = New System.Windows.Forms.Button()
        Me.RClear = New System.Windows.Forms.Button()
        Me.r6 = New System.Windows.Forms.Button()
        Me.r7 = New System.Windows.Forms.Button()
        Me.r8 = New System.Windows.Forms.Button()
        Me.r9 = New System.Windows.Forms.Button()
        Me.r0 = New System.Windows.Forms.Button()
        Me.rN = New System.Windows.Forms.Button()
        Me.REnter = New System.Windows.Forms.Button()
        Me.PANEL_CARPAN = New P_POS.MyTableLayoutPanel()
        Me.FiyatCarpani05 = New System.Windows.Forms.Button()
        Me.FiyatCarpani1 = New System.Windows.Forms.Button()
        Me.FiyatCarpani15 = New System.Windows.Forms.Button()
        Me.FiyatCarpani2 = New System.Windows.Forms.Button()
        Me.FiyatCarpani0200 = New System.Windows.Forms.Button()
        Me.FiyatCarpani0350 = New System.Windows.Forms.Button()
        Me.FiyatCarpani0750 = New System.Windows.Forms.Button()
        Me.panelAltUstOrta = New P_POS.MyTableLayoutPanel()
        Me.UrunlerInAltindakiPanel = New System.Windows.Forms.Panel()
        Me.urunlerPanel = New P_POS.MyUrunlerPanel()
        Me.OK_PANEL = New P_POS.MyTableLayoutPanel()
        Me.SCROL_BASA_KONUMLAN = New System.Windows.Forms.Button()
        Me.SCROL_YUKARI = New System.Windows.Forms.Button()
        Me.TUMUNU_SEC = New System.Windows.Forms.Button()
        Me.SCROL_ORTAYA_KONUMLAN = New System.Windows.Forms.Button()
        Me.secimiKaldirBtn = New System.Windows.Forms.Button()
        Me.SCROL_ASAGI = New System.Windows.Forms.Button()
        Me.SCROL_SONA_KONUMLAN = New System.Windows.Forms.Button()
        Me.SON_SATIR = New DevExpress.XtraEditors.LabelControl()
        Me.LabelBelgeNotu = New DevExpress.XtraEditors.LabelControl()
        Me.ToplamPanel = New P_POS.MyTableLayoutPanel()
        Me.secilenToplamLbl = New DevExpress.XtraEditors.LabelControl()
        Me.LabelBilgi = New DevExpress.XtraEditors.LabelControl()
        Me.teraziInfo = New System.Windows.Forms.Label()
        Me.TOPLAMLAR_PANEL = New P_POS.MyTableLayoutPanel()
        Me.LabelToplam = New P_POS.MyNumericLabelControl()
        Me.LabelKalan = New P_POS.MyNumericLabelControl()
        Me.LabelIskontoOncesiToplam = New System.Windows.Forms.Label()
        Me.LabelYapilanIskonto = New System.Windows.Forms.Label()
        Me.TAHSILAT_PANEL = New P_POS.MyFlowLayoutPanel()
        Me.KT_NAKIT = New P_POS.MyPosTahsilatButon()
        Me.KT_TAHSILAT = New P_POS.MyPosTahsilatButon()
        Me.KT_VERESIYE = New P_POS.MyPosTahsilatButon()
        Me.FIS_IPTAL = New P_POS.MyPosTahsilatButon()
        Me.FIS_IKRAM = New P_POS.MyPosTahsilatButon()
        Me.PARK = New P_POS.MyPosTahsilatButon()
        Me.FK_INDIRIM = New P_POS.MyPosTahsilatButon()
        Me.ARTTIRIM = New P_POS.MyPosTahsilatButon()
        Me.GIDER_PUSULASI = New P_POS.MyPosTahsilatButon()
        Me.DEPO_SEVK = New P_POS.MyPosTahsilatButon()
        Me.menuButton = New P_POS.MyPosTahsilatButon()
        Me.CIKIS = New P_POS.MyPosTahsilatButon()
        Me.SAG_PANEL = New P_POS.MyTableLayoutPanel()
        Me.grupPanel = New P_POS.MyTableLayoutPanel()
        Me.URUN_PANEL = New P_POS.MyFakePanel()
        Me.DIZAYN_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tool_Tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.WB = New System.ComponentModel.BackgroundWorker()
        Me.CEVAPSIZ = New System.ComponentModel.BackgroundWorker()
        Me.SAYICI = New System.Windows.Forms.Timer(Me.components)
        Me.DolubeClickTimmer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DockManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockIslem.SuspendLayout()
        Me.CustomDockPanel1_Container.SuspendLayout()
        Me.DockSatis.SuspendLayout()
        Me.CustomDockPanel2_Container.SuspendLayout()
        Me.DockTahsilat.SuspendLayout()
        Me.ControlContainer1.SuspendLayout()
        Me.DockGrup.SuspendLayout()
        Me.ControlContainer3.SuspendLayout()
        Me.DockUrun.SuspendLayout()
        Me.ControlContainer2.SuspendLayout()
        Me.SolPanel.SuspendLayout()
        Me.SolUstPanel.SuspendLayout()
        Me.SolAltPanel.SuspendLayout()
        Me.SATIS_PANEL.SuspendLayout()
        Me.CARI_MASA_PANEL.SuspendLayout()
        Me.SATIS_UST_PANEL.SuspendLayout()
        Me.RAKAMLAR_PANEL.SuspendLayout()
        Me.PANEL_CARPAN.SuspendLayout()
        Me.panelAltUstOrta.SuspendLayout()
        Me.UrunlerInAltindakiPanel.SuspendLayout()
        Me.OK_PANEL.SuspendLayout()
        Me.ToplamPanel.SuspendLayout()
        Me.TOPLAMLAR_PANEL.SuspendLayout()
        Me.TAHSILAT_PANEL.SuspendLayout()
        Me.SAG_PANEL.SuspendLayout()
        Me.grupPanel.SuspendLayout()
        Me.DIZAYN_MENU.SuspendLayout()
        Me.SuspendLayout()
        '
        'DockManager
        '
        Me.DockManager.Form = Me
        Me.DockManager.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockUrun, Me.DockGrup, Me.DockTahsilat, Me.DockSatis, Me.DockIslem})
        '
        'SolPanel
        '
        Me.SolPanel.ColumnCount = 1
        Me.SolPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SolPanel.Controls.Add(Me.SolUstPanel, 0, 0)
        Me.SolPanel.Controls.Add(Me.SolAltPanel, 0, 1)
        Me.SolPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SolPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SolPanel.Name = "SolPanel"
        Me.SolPanel.RowCount = 2
        Me.SolPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SolPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.SolPanel.BackColor = System.Drawing.Color.White
        '
        'SolUstPanel
        '
        Me.SolUstPanel.ColumnCount = 1
        Me.SolUstPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SolUstPanel.Controls.Add(Me.BELGE_NOTU, 0, 0)
        Me.SolUstPanel.Controls.Add(Me.KISI_SAYISI, 0, 1)
        Me.SolUstPanel.Controls.Add(Me.BEKLEYENLER, 0, 2)
        Me.SolUstPanel.Controls.Add(Me.DUZELT, 0, 3)
        Me.SolUstPanel.Controls.Add(Me.ADISYON, 0, 4)
        Me.SolUstPanel.Controls.Add(Me.MUTFAK, 0, 5)
        Me.SolUstPanel.Controls.Add(Me.FIYAT_SEC, 0, 6)
        Me.SolUstPanel.Controls.Add(Me.BEKLET, 0, 7)
        Me.SolUstPanel.Controls.Add(Me.BEKLEYEN, 0, 8)
        Me.SolUstPanel.Controls.Add(Me.PERSONEL, 0, 9)
        Me.SolUstPanel.Controls.Add(Me.GARSONIYE_UYGULA, 0, 10)
        Me.SolUstPanel.Controls.Add(Me.CEKMECE, 0, 11)
        Me.SolUstPanel.Controls.Add(Me.StarButons, 0, 12)
        Me.SolUstPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SolUstPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SolUstPanel.Name = "SolUstPanel"
        Me.SolUstPanel.RowCount = 13
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.33!))
        Me.SolUstPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        '
        'SolAltPanel
        '
        Me.SolAltPanel.ColumnCount = 1
        Me.SolAltPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SolAltPanel.Controls.Add(Me.ARTIR, 0, 0)
        Me.SolAltPanel.Controls.Add(Me.AZALT, 0, 1)
        Me.SolAltPanel.Controls.Add(Me.SATIR_IPTAL, 0, 2)
        Me.SolAltPanel.Controls.Add(Me.URUN_NOTU, 0, 3)
        Me.SolAltPanel.Controls.Add(Me.IKRAM, 0, 4)
        Me.SolAltPanel.Controls.Add(Me.MIKTAR_DUZELT, 0, 5)
        Me.SolAltPanel.Controls.Add(Me.SATIR_FIYAT_DEGIS, 0, 6)
        Me.SolAltPanel.Controls.Add(Me.INDIRIM, 0, 7)
        Me.SolAltPanel.Controls.Add(Me.BOL, 0, 8)
        Me.SolAltPanel.Controls.Add(Me.PARCALA, 0, 9)
        Me.SolAltPanel.Controls.Add(Me.FK_ADISYON, 0, 10)
        Me.SolAltPanel.Controls.Add(Me.FK_MUTFAK, 0, 11)
        Me.SolAltPanel.Controls.Add(Me.FK_IPTAL, 0, 12)
        Me.SolAltPanel.Controls.Add(Me.SATIR_STAR, 0, 13)
        Me.SolAltPanel.Controls.Add(Me.Button2, 0, 14)
        Me.SolAltPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SolAltPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SolAltPanel.Name = "SolAltPanel"
        Me.SolAltPanel.RowCount = 15
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.14!))
        Me.SolAltPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        '
        'BELGE_NOTU
        '
        Me.BELGE_NOTU.BackColor = System.Drawing.Color.SteelBlue
        Me.BELGE_NOTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BELGE_NOTU.FlatAppearance.BorderSize = 0
        Me.BELGE_NOTU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BELGE_NOTU.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BELGE_NOTU.ForeColor = System.Drawing.Color.White
        Me.BELGE_NOTU.Margin = New System.Windows.Forms.Padding(1)
        Me.BELGE_NOTU.Name = "BELGE_NOTU"
        Me.BELGE_NOTU.TabStop = False
        Me.BELGE_NOTU.Text = "Not"
        Me.BELGE_NOTU.UseVisualStyleBackColor = False
        '
        'KISI_SAYISI
        '
        Me.KISI_SAYISI.BackColor = System.Drawing.Color.SteelBlue
        Me.KISI_SAYISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KISI_SAYISI.FlatAppearance.BorderSize = 0
        Me.KISI_SAYISI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KISI_SAYISI.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KISI_SAYISI.ForeColor = System.Drawing.Color.White
        Me.KISI_SAYISI.Margin = New System.Windows.Forms.Padding(1)
        Me.KISI_SAYISI.Name = "KISI_SAYISI"
        Me.KISI_SAYISI.TabStop = False
        Me.KISI_SAYISI.Text = "Kisi"
        Me.KISI_SAYISI.UseVisualStyleBackColor = False
        '
        'BEKLEYENLER
        '
        Me.BEKLEYENLER.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.BEKLEYENLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BEKLEYENLER.FlatAppearance.BorderSize = 0
        Me.BEKLEYENLER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BEKLEYENLER.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BEKLEYENLER.ForeColor = System.Drawing.Color.White
        Me.BEKLEYENLER.Margin = New System.Windows.Forms.Padding(1)
        Me.BEKLEYENLER.Name = "BEKLEYENLER"
        Me.BEKLEYENLER.TabStop = False
        Me.BEKLEYENLER.Text = "Bekleyenler"
        Me.BEKLEYENLER.UseVisualStyleBackColor = False
        '
        'DUZELT
        '
        Me.DUZELT.BackColor = System.Drawing.Color.SlateGray
        Me.DUZELT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DUZELT.FlatAppearance.BorderSize = 0
        Me.DUZELT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DUZELT.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DUZELT.ForeColor = System.Drawing.Color.White
        Me.DUZELT.Margin = New System.Windows.Forms.Padding(1)
        Me.DUZELT.Name = "DUZELT"
        Me.DUZELT.TabStop = False
        Me.DUZELT.Text = "Duzelt"
        Me.DUZELT.UseVisualStyleBackColor = False
        '
        'ADISYON
        '
        Me.ADISYON.BackColor = System.Drawing.Color.DarkOrange
        Me.ADISYON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADISYON.FlatAppearance.BorderSize = 0
        Me.ADISYON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ADISYON.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ADISYON.ForeColor = System.Drawing.Color.White
        Me.ADISYON.Margin = New System.Windows.Forms.Padding(1)
        Me.ADISYON.Name = "ADISYON"
        Me.ADISYON.TabStop = False
        Me.ADISYON.Text = "Adisyon"
        Me.ADISYON.UseVisualStyleBackColor = False
        Me.ADISYON.ContextMenuStrip = Me.DIZAYN_MENU
        '
        'MUTFAK
        '
        Me.MUTFAK.BackColor = System.Drawing.Color.DarkOrange
        Me.MUTFAK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MUTFAK.FlatAppearance.BorderSize = 0
        Me.MUTFAK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MUTFAK.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MUTFAK.ForeColor = System.Drawing.Color.White
        Me.MUTFAK.Margin = New System.Windows.Forms.Padding(1)
        Me.MUTFAK.Name = "MUTFAK"
        Me.MUTFAK.TabStop = False
        Me.MUTFAK.Text = "Mutfak"
        Me.MUTFAK.UseVisualStyleBackColor = False
        Me.MUTFAK.ContextMenuStrip = Me.DIZAYN_MENU
        '
        'FIYAT_SEC
        '
        Me.FIYAT_SEC.BackColor = System.Drawing.Color.SteelBlue
        Me.FIYAT_SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FIYAT_SEC.FlatAppearance.BorderSize = 0
        Me.FIYAT_SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FIYAT_SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FIYAT_SEC.ForeColor = System.Drawing.Color.White
        Me.FIYAT_SEC.Margin = New System.Windows.Forms.Padding(1)
        Me.FIYAT_SEC.Name = "FIYAT_SEC"
        Me.FIYAT_SEC.TabStop = False
        Me.FIYAT_SEC.Text = "Fiyat"
        Me.FIYAT_SEC.UseVisualStyleBackColor = False
        '
        'BEKLET
        '
        Me.BEKLET.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.BEKLET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BEKLET.FlatAppearance.BorderSize = 0
        Me.BEKLET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BEKLET.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BEKLET.ForeColor = System.Drawing.Color.White
        Me.BEKLET.Margin = New System.Windows.Forms.Padding(1)
        Me.BEKLET.Name = "BEKLET"
        Me.BEKLET.TabStop = False
        Me.BEKLET.Text = "Beklet"
        Me.BEKLET.UseVisualStyleBackColor = False
        '
        'BEKLEYEN
        '
        Me.BEKLEYEN.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.BEKLEYEN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BEKLEYEN.FlatAppearance.BorderSize = 0
        Me.BEKLEYEN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BEKLEYEN.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BEKLEYEN.ForeColor = System.Drawing.Color.White
        Me.BEKLEYEN.Margin = New System.Windows.Forms.Padding(1)
        Me.BEKLEYEN.Name = "BEKLEYEN"
        Me.BEKLEYEN.TabStop = False
        Me.BEKLEYEN.Text = "Bekleyen"
        Me.BEKLEYEN.UseVisualStyleBackColor = False
        '
        'PERSONEL
        '
        Me.PERSONEL.BackColor = System.Drawing.Color.SteelBlue
        Me.PERSONEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PERSONEL.FlatAppearance.BorderSize = 0
        Me.PERSONEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PERSONEL.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PERSONEL.ForeColor = System.Drawing.Color.White
        Me.PERSONEL.Margin = New System.Windows.Forms.Padding(1)
        Me.PERSONEL.Name = "PERSONEL"
        Me.PERSONEL.TabStop = False
        Me.PERSONEL.Text = "Personel"
        Me.PERSONEL.UseVisualStyleBackColor = False
        '
        'GARSONIYE_UYGULA
        '
        Me.GARSONIYE_UYGULA.BackColor = System.Drawing.Color.SteelBlue
        Me.GARSONIYE_UYGULA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GARSONIYE_UYGULA.FlatAppearance.BorderSize = 0
        Me.GARSONIYE_UYGULA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GARSONIYE_UYGULA.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GARSONIYE_UYGULA.ForeColor = System.Drawing.Color.White
        Me.GARSONIYE_UYGULA.Margin = New System.Windows.Forms.Padding(1)
        Me.GARSONIYE_UYGULA.Name = "GARSONIYE_UYGULA"
        Me.GARSONIYE_UYGULA.TabStop = False
        Me.GARSONIYE_UYGULA.Text = "Garsoniye"
        Me.GARSONIYE_UYGULA.UseVisualStyleBackColor = False
        '
        'CEKMECE
        '
        Me.CEKMECE.BackColor = System.Drawing.Color.DimGray
        Me.CEKMECE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CEKMECE.FlatAppearance.BorderSize = 0
        Me.CEKMECE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CEKMECE.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CEKMECE.ForeColor = System.Drawing.Color.White
        Me.CEKMECE.Margin = New System.Windows.Forms.Padding(1)
        Me.CEKMECE.Name = "CEKMECE"
        Me.CEKMECE.TabStop = False
        Me.CEKMECE.Text = "Cekmece"
        Me.CEKMECE.UseVisualStyleBackColor = False
        '
        'StarButons
        '
        Me.StarButons.BackColor = System.Drawing.Color.DimGray
        Me.StarButons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StarButons.FlatAppearance.BorderSize = 0
        Me.StarButons.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StarButons.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.StarButons.ForeColor = System.Drawing.Color.White
        Me.StarButons.Margin = New System.Windows.Forms.Padding(1)
        Me.StarButons.Name = "StarButons"
        Me.StarButons.TabStop = False
        Me.StarButons.Text = "*"
        Me.StarButons.UseVisualStyleBackColor = False
        Me.StarButons.Visible = False
        '
        'ARTIR
        '
        Me.ARTIR.BackColor = System.Drawing.Color.SeaGreen
        Me.ARTIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ARTIR.FlatAppearance.BorderSize = 0
        Me.ARTIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ARTIR.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ARTIR.ForeColor = System.Drawing.Color.White
        Me.ARTIR.Margin = New System.Windows.Forms.Padding(1)
        Me.ARTIR.Name = "ARTIR"
        Me.ARTIR.TabStop = False
        Me.ARTIR.Text = "+"
        Me.ARTIR.UseVisualStyleBackColor = False
        '
        'AZALT
        '
        Me.AZALT.BackColor = System.Drawing.Color.Firebrick
        Me.AZALT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AZALT.FlatAppearance.BorderSize = 0
        Me.AZALT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AZALT.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AZALT.ForeColor = System.Drawing.Color.White
        Me.AZALT.Margin = New System.Windows.Forms.Padding(1)
        Me.AZALT.Name = "AZALT"
        Me.AZALT.TabStop = False
        Me.AZALT.Text = "-"
        Me.AZALT.UseVisualStyleBackColor = False
        '
        'SATIR_IPTAL
        '
        Me.SATIR_IPTAL.BackColor = System.Drawing.Color.Crimson
        Me.SATIR_IPTAL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SATIR_IPTAL.FlatAppearance.BorderSize = 0
        Me.SATIR_IPTAL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SATIR_IPTAL.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SATIR_IPTAL.ForeColor = System.Drawing.Color.White
        Me.SATIR_IPTAL.Margin = New System.Windows.Forms.Padding(1)
        Me.SATIR_IPTAL.Name = "SATIR_IPTAL"
        Me.SATIR_IPTAL.TabStop = False
        Me.SATIR_IPTAL.Text = "Satir Iptal"
        Me.SATIR_IPTAL.UseVisualStyleBackColor = False
        '
        'URUN_NOTU
        '
        Me.URUN_NOTU.BackColor = System.Drawing.Color.SteelBlue
        Me.URUN_NOTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URUN_NOTU.FlatAppearance.BorderSize = 0
        Me.URUN_NOTU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.URUN_NOTU.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.URUN_NOTU.ForeColor = System.Drawing.Color.White
        Me.URUN_NOTU.Margin = New System.Windows.Forms.Padding(1)
        Me.URUN_NOTU.Name = "URUN_NOTU"
        Me.URUN_NOTU.TabStop = False
        Me.URUN_NOTU.Text = "Urun Notu"
        Me.URUN_NOTU.UseVisualStyleBackColor = False
        '
        'IKRAM
        '
        Me.IKRAM.BackColor = System.Drawing.Color.MediumPurple
        Me.IKRAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IKRAM.FlatAppearance.BorderSize = 0
        Me.IKRAM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.IKRAM.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.IKRAM.ForeColor = System.Drawing.Color.White
        Me.IKRAM.Margin = New System.Windows.Forms.Padding(1)
        Me.IKRAM.Name = "IKRAM"
        Me.IKRAM.TabStop = False
        Me.IKRAM.Text = "Ikram"
        Me.IKRAM.UseVisualStyleBackColor = False
        '
        'MIKTAR_DUZELT
        '
        Me.MIKTAR_DUZELT.BackColor = System.Drawing.Color.SlateGray
        Me.MIKTAR_DUZELT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MIKTAR_DUZELT.FlatAppearance.BorderSize = 0
        Me.MIKTAR_DUZELT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MIKTAR_DUZELT.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MIKTAR_DUZELT.ForeColor = System.Drawing.Color.White
        Me.MIKTAR_DUZELT.Margin = New System.Windows.Forms.Padding(1)
        Me.MIKTAR_DUZELT.Name = "MIKTAR_DUZELT"
        Me.MIKTAR_DUZELT.TabStop = False
        Me.MIKTAR_DUZELT.Text = "Miktar"
        Me.MIKTAR_DUZELT.UseVisualStyleBackColor = False
        '
        'SATIR_FIYAT_DEGIS
        '
        Me.SATIR_FIYAT_DEGIS.BackColor = System.Drawing.Color.SlateGray
        Me.SATIR_FIYAT_DEGIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SATIR_FIYAT_DEGIS.FlatAppearance.BorderSize = 0
        Me.SATIR_FIYAT_DEGIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SATIR_FIYAT_DEGIS.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SATIR_FIYAT_DEGIS.ForeColor = System.Drawing.Color.White
        Me.SATIR_FIYAT_DEGIS.Margin = New System.Windows.Forms.Padding(1)
        Me.SATIR_FIYAT_DEGIS.Name = "SATIR_FIYAT_DEGIS"
        Me.SATIR_FIYAT_DEGIS.TabStop = False
        Me.SATIR_FIYAT_DEGIS.Text = "Fiyat Degis"
        Me.SATIR_FIYAT_DEGIS.UseVisualStyleBackColor = False
        '
        'INDIRIM
        '
        Me.INDIRIM.BackColor = System.Drawing.Color.MediumPurple
        Me.INDIRIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.INDIRIM.FlatAppearance.BorderSize = 0
        Me.INDIRIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.INDIRIM.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.INDIRIM.ForeColor = System.Drawing.Color.White
        Me.INDIRIM.Margin = New System.Windows.Forms.Padding(1)
        Me.INDIRIM.Name = "INDIRIM"
        Me.INDIRIM.TabStop = False
        Me.INDIRIM.Text = "Indirim"
        Me.INDIRIM.UseVisualStyleBackColor = False
        '
        'BOL
        '
        Me.BOL.BackColor = System.Drawing.Color.DarkOrange
        Me.BOL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BOL.FlatAppearance.BorderSize = 0
        Me.BOL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BOL.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BOL.ForeColor = System.Drawing.Color.White
        Me.BOL.Margin = New System.Windows.Forms.Padding(1)
        Me.BOL.Name = "BOL"
        Me.BOL.TabStop = False
        Me.BOL.Text = "Bol"
        Me.BOL.UseVisualStyleBackColor = False
        '
        'PARCALA
        '
        Me.PARCALA.BackColor = System.Drawing.Color.DarkOrange
        Me.PARCALA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PARCALA.FlatAppearance.BorderSize = 0
        Me.PARCALA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PARCALA.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PARCALA.ForeColor = System.Drawing.Color.White
        Me.PARCALA.Margin = New System.Windows.Forms.Padding(1)
        Me.PARCALA.Name = "PARCALA"
        Me.PARCALA.TabStop = False
        Me.PARCALA.Text = "Parcala"
        Me.PARCALA.UseVisualStyleBackColor = False
        '
        'FK_ADISYON
        '
        Me.FK_ADISYON.BackColor = System.Drawing.Color.DarkOrange
        Me.FK_ADISYON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_ADISYON.FlatAppearance.BorderSize = 0
        Me.FK_ADISYON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_ADISYON.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_ADISYON.ForeColor = System.Drawing.Color.White
        Me.FK_ADISYON.Margin = New System.Windows.Forms.Padding(1)
        Me.FK_ADISYON.Name = "FK_ADISYON"
        Me.FK_ADISYON.TabStop = False
        Me.FK_ADISYON.Text = "Adisyon"
        Me.FK_ADISYON.UseVisualStyleBackColor = False
        '
        'FK_MUTFAK
        '
        Me.FK_MUTFAK.BackColor = System.Drawing.Color.DarkOrange
        Me.FK_MUTFAK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_MUTFAK.FlatAppearance.BorderSize = 0
        Me.FK_MUTFAK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_MUTFAK.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_MUTFAK.ForeColor = System.Drawing.Color.White
        Me.FK_MUTFAK.Margin = New System.Windows.Forms.Padding(1)
        Me.FK_MUTFAK.Name = "FK_MUTFAK"
        Me.FK_MUTFAK.TabStop = False
        Me.FK_MUTFAK.Text = "Mutfak"
        Me.FK_MUTFAK.UseVisualStyleBackColor = False
        '
        'FK_IPTAL
        '
        Me.FK_IPTAL.BackColor = System.Drawing.Color.Crimson
        Me.FK_IPTAL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_IPTAL.FlatAppearance.BorderSize = 0
        Me.FK_IPTAL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_IPTAL.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_IPTAL.ForeColor = System.Drawing.Color.White
        Me.FK_IPTAL.Margin = New System.Windows.Forms.Padding(1)
        Me.FK_IPTAL.Name = "FK_IPTAL"
        Me.FK_IPTAL.TabStop = False
        Me.FK_IPTAL.Text = "Iptal"
        Me.FK_IPTAL.UseVisualStyleBackColor = False
        '
        'SATIR_STAR
        '
        Me.SATIR_STAR.BackColor = System.Drawing.Color.DimGray
        Me.SATIR_STAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SATIR_STAR.FlatAppearance.BorderSize = 0
        Me.SATIR_STAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SATIR_STAR.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SATIR_STAR.ForeColor = System.Drawing.Color.White
        Me.SATIR_STAR.Margin = New System.Windows.Forms.Padding(1)
        Me.SATIR_STAR.Name = "SATIR_STAR"
        Me.SATIR_STAR.TabStop = False
        Me.SATIR_STAR.Text = "*"
        Me.SATIR_STAR.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Margin = New System.Windows.Forms.Padding(1)
        Me.Button2.Name = "Button2"
        Me.Button2.TabStop = False
        Me.Button2.Text = ""
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'SATIS_PANEL
        '
        Me.SATIS_PANEL.ColumnCount = 1
        Me.SATIS_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SATIS_PANEL.Controls.Add(Me.CARI_MASA_PANEL, 0, 0)
        Me.SATIS_PANEL.Controls.Add(Me.SATIS_UST_PANEL, 0, 1)
        Me.SATIS_PANEL.Controls.Add(Me.RAKAMLAR_PANEL, 0, 2)
        Me.SATIS_PANEL.Controls.Add(Me.panelAltUstOrta, 0, 3)
        Me.SATIS_PANEL.Controls.Add(Me.SON_SATIR, 0, 4)
        Me.SATIS_PANEL.Controls.Add(Me.LabelBelgeNotu, 0, 5)
        Me.SATIS_PANEL.Controls.Add(Me.ToplamPanel, 0, 6)
        Me.SATIS_PANEL.Controls.Add(Me.TOPLAMLAR_PANEL, 0, 7)
        Me.SATIS_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SATIS_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.SATIS_PANEL.Name = "SATIS_PANEL"
        Me.SATIS_PANEL.RowCount = 8
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.SATIS_PANEL.BackColor = System.Drawing.Color.White
        '
        'CARI_MASA_PANEL
        '
        Me.CARI_MASA_PANEL.ColumnCount = 3
        Me.CARI_MASA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.CARI_MASA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.CARI_MASA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.CARI_MASA_PANEL.Controls.Add(Me.CariSecBtn, 0, 0)
        Me.CARI_MASA_PANEL.Controls.Add(Me.MasaSecBtn, 1, 0)
        Me.CARI_MASA_PANEL.Controls.Add(Me.PAKET_SERVIS_SEC, 2, 0)
        Me.CARI_MASA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_MASA_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.CARI_MASA_PANEL.Name = "CARI_MASA_PANEL"
        Me.CARI_MASA_PANEL.RowCount = 1
        Me.CARI_MASA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'CariSecBtn
        '
        Me.CariSecBtn.BackColor = System.Drawing.Color.CornflowerBlue
        Me.CariSecBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CariSecBtn.FlatAppearance.BorderSize = 0
        Me.CariSecBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CariSecBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CariSecBtn.ForeColor = System.Drawing.Color.White
        Me.CariSecBtn.Margin = New System.Windows.Forms.Padding(1)
        Me.CariSecBtn.Name = "CariSecBtn"
        Me.CariSecBtn.TabStop = False
        ' No text here: its TextChanged handler reads Carii, which the sale sets when it loads.
        Me.CariSecBtn.UseVisualStyleBackColor = False
        '
        'MasaSecBtn
        '
        Me.MasaSecBtn.BackColor = System.Drawing.Color.DarkOrange
        Me.MasaSecBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MasaSecBtn.FlatAppearance.BorderSize = 0
        Me.MasaSecBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MasaSecBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MasaSecBtn.ForeColor = System.Drawing.Color.White
        Me.MasaSecBtn.Margin = New System.Windows.Forms.Padding(1)
        Me.MasaSecBtn.Name = "MasaSecBtn"
        Me.MasaSecBtn.TabStop = False
        ' No text here: its TextChanged handler reads Carii, which the sale sets when it loads.
        Me.MasaSecBtn.UseVisualStyleBackColor = False
        '
        'PAKET_SERVIS_SEC
        '
        Me.PAKET_SERVIS_SEC.BackColor = System.Drawing.Color.CornflowerBlue
        Me.PAKET_SERVIS_SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKET_SERVIS_SEC.FlatAppearance.BorderSize = 0
        Me.PAKET_SERVIS_SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PAKET_SERVIS_SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PAKET_SERVIS_SEC.ForeColor = System.Drawing.Color.White
        Me.PAKET_SERVIS_SEC.Margin = New System.Windows.Forms.Padding(1)
        Me.PAKET_SERVIS_SEC.Name = "PAKET_SERVIS_SEC"
        Me.PAKET_SERVIS_SEC.TabStop = False
        Me.PAKET_SERVIS_SEC.Text = ""
        Me.PAKET_SERVIS_SEC.UseVisualStyleBackColor = False
        '
        'SATIS_UST_PANEL
        '
        Me.SATIS_UST_PANEL.ColumnCount = 4
        Me.SATIS_UST_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SATIS_UST_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.SATIS_UST_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.SATIS_UST_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.SATIS_UST_PANEL.Controls.Add(Me.Aranan, 0, 0)
        Me.SATIS_UST_PANEL.Controls.Add(Me.FIYAT_CARPANI, 1, 0)
        Me.SATIS_UST_PANEL.Controls.Add(Me.SANDALYE_X, 2, 0)
        Me.SATIS_UST_PANEL.Controls.Add(Me.ADET, 3, 0)
        Me.SATIS_UST_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SATIS_UST_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.SATIS_UST_PANEL.Name = "SATIS_UST_PANEL"
        Me.SATIS_UST_PANEL.RowCount = 1
        Me.SATIS_UST_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'Aranan
        '
        Me.Aranan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Aranan.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Aranan.Margin = New System.Windows.Forms.Padding(1, 6, 1, 1)
        Me.Aranan.Name = "Aranan"
        Me.Aranan.TabIndex = 0
        '
        'FIYAT_CARPANI
        '
        Me.FIYAT_CARPANI.BackColor = System.Drawing.Color.SteelBlue
        Me.FIYAT_CARPANI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FIYAT_CARPANI.FlatAppearance.BorderSize = 0
        Me.FIYAT_CARPANI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FIYAT_CARPANI.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FIYAT_CARPANI.ForeColor = System.Drawing.Color.White
        Me.FIYAT_CARPANI.Margin = New System.Windows.Forms.Padding(1)
        Me.FIYAT_CARPANI.Name = "FIYAT_CARPANI"
        Me.FIYAT_CARPANI.TabStop = False
        Me.FIYAT_CARPANI.Text = ""
        Me.FIYAT_CARPANI.UseVisualStyleBackColor = False
        '
        'SANDALYE_X
        '
        Me.SANDALYE_X.BackColor = System.Drawing.Color.SteelBlue
        Me.SANDALYE_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SANDALYE_X.FlatAppearance.BorderSize = 0
        Me.SANDALYE_X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SANDALYE_X.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SANDALYE_X.ForeColor = System.Drawing.Color.White
        Me.SANDALYE_X.Margin = New System.Windows.Forms.Padding(1)
        Me.SANDALYE_X.Name = "SANDALYE_X"
        Me.SANDALYE_X.TabStop = False
        Me.SANDALYE_X.Text = "X"
        Me.SANDALYE_X.UseVisualStyleBackColor = False
        '
        'ADET
        '
        Me.ADET.BackColor = System.Drawing.Color.DimGray
        Me.ADET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADET.FlatAppearance.BorderSize = 0
        Me.ADET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ADET.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ADET.ForeColor = System.Drawing.Color.White
        Me.ADET.Margin = New System.Windows.Forms.Padding(1)
        Me.ADET.Name = "ADET"
        Me.ADET.TabStop = False
        Me.ADET.Text = "1"
        Me.ADET.UseVisualStyleBackColor = False
        '
        'RAKAMLAR_PANEL
        '
        Me.RAKAMLAR_PANEL.ColumnCount = 7
        Me.RAKAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.RAKAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.RAKAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.RAKAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.RAKAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.RAKAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.RAKAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.RAKAMLAR_PANEL.Controls.Add(Me.PANEL_CARPAN, 0, 0)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r1, 0, 1)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r2, 1, 1)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r3, 2, 1)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r4, 3, 1)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r5, 4, 1)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.Yildiz, 5, 1)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.RClear, 6, 1)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r6, 0, 2)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r7, 1, 2)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r8, 2, 2)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r9, 3, 2)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.r0, 4, 2)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.rN, 5, 2)
        Me.RAKAMLAR_PANEL.Controls.Add(Me.REnter, 6, 2)
        Me.RAKAMLAR_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RAKAMLAR_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.RAKAMLAR_PANEL.Name = "RAKAMLAR_PANEL"
        Me.RAKAMLAR_PANEL.RowCount = 3
        Me.RAKAMLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.RAKAMLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RAKAMLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        '
        'r1
        '
        Me.r1.BackColor = System.Drawing.Color.DimGray
        Me.r1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r1.FlatAppearance.BorderSize = 0
        Me.r1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r1.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r1.ForeColor = System.Drawing.Color.White
        Me.r1.Margin = New System.Windows.Forms.Padding(1)
        Me.r1.Name = "r1"
        Me.r1.TabStop = False
        Me.r1.Text = "1"
        Me.r1.UseVisualStyleBackColor = False
        '
        'r2
        '
        Me.r2.BackColor = System.Drawing.Color.DimGray
        Me.r2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r2.FlatAppearance.BorderSize = 0
        Me.r2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r2.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r2.ForeColor = System.Drawing.Color.White
        Me.r2.Margin = New System.Windows.Forms.Padding(1)
        Me.r2.Name = "r2"
        Me.r2.TabStop = False
        Me.r2.Text = "2"
        Me.r2.UseVisualStyleBackColor = False
        '
        'r3
        '
        Me.r3.BackColor = System.Drawing.Color.DimGray
        Me.r3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r3.FlatAppearance.BorderSize = 0
        Me.r3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r3.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r3.ForeColor = System.Drawing.Color.White
        Me.r3.Margin = New System.Windows.Forms.Padding(1)
        Me.r3.Name = "r3"
        Me.r3.TabStop = False
        Me.r3.Text = "3"
        Me.r3.UseVisualStyleBackColor = False
        '
        'r4
        '
        Me.r4.BackColor = System.Drawing.Color.DimGray
        Me.r4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r4.FlatAppearance.BorderSize = 0
        Me.r4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r4.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r4.ForeColor = System.Drawing.Color.White
        Me.r4.Margin = New System.Windows.Forms.Padding(1)
        Me.r4.Name = "r4"
        Me.r4.TabStop = False
        Me.r4.Text = "4"
        Me.r4.UseVisualStyleBackColor = False
        '
        'r5
        '
        Me.r5.BackColor = System.Drawing.Color.DimGray
        Me.r5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r5.FlatAppearance.BorderSize = 0
        Me.r5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r5.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r5.ForeColor = System.Drawing.Color.White
        Me.r5.Margin = New System.Windows.Forms.Padding(1)
        Me.r5.Name = "r5"
        Me.r5.TabStop = False
        Me.r5.Text = "5"
        Me.r5.UseVisualStyleBackColor = False
        '
        'Yildiz
        '
        Me.Yildiz.BackColor = System.Drawing.Color.DimGray
        Me.Yildiz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Yildiz.FlatAppearance.BorderSize = 0
        Me.Yildiz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Yildiz.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Yildiz.ForeColor = System.Drawing.Color.White
        Me.Yildiz.Margin = New System.Windows.Forms.Padding(1)
        Me.Yildiz.Name = "Yildiz"
        Me.Yildiz.TabStop = False
        Me.Yildiz.Text = "*"
        Me.Yildiz.UseVisualStyleBackColor = False
        '
        'RClear
        '
        Me.RClear.BackColor = System.Drawing.Color.Crimson
        Me.RClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RClear.FlatAppearance.BorderSize = 0
        Me.RClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RClear.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RClear.ForeColor = System.Drawing.Color.White
        Me.RClear.Margin = New System.Windows.Forms.Padding(1)
        Me.RClear.Name = "RClear"
        Me.RClear.TabStop = False
        Me.RClear.Text = "C"
        Me.RClear.UseVisualStyleBackColor = False
        '
        'r6
        '
        Me.r6.BackColor = System.Drawing.Color.DimGray
        Me.r6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r6.FlatAppearance.BorderSize = 0
        Me.r6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r6.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r6.ForeColor = System.Drawing.Color.White
        Me.r6.Margin = New System.Windows.Forms.Padding(1)
        Me.r6.Name = "r6"
        Me.r6.TabStop = False
        Me.r6.Text = "6"
        Me.r6.UseVisualStyleBackColor = False
        '
        'r7
        '
        Me.r7.BackColor = System.Drawing.Color.DimGray
        Me.r7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r7.FlatAppearance.BorderSize = 0
        Me.r7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r7.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r7.ForeColor = System.Drawing.Color.White
        Me.r7.Margin = New System.Windows.Forms.Padding(1)
        Me.r7.Name = "r7"
        Me.r7.TabStop = False
        Me.r7.Text = "7"
        Me.r7.UseVisualStyleBackColor = False
        '
        'r8
        '
        Me.r8.BackColor = System.Drawing.Color.DimGray
        Me.r8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r8.FlatAppearance.BorderSize = 0
        Me.r8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r8.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r8.ForeColor = System.Drawing.Color.White
        Me.r8.Margin = New System.Windows.Forms.Padding(1)
        Me.r8.Name = "r8"
        Me.r8.TabStop = False
        Me.r8.Text = "8"
        Me.r8.UseVisualStyleBackColor = False
        '
        'r9
        '
        Me.r9.BackColor = System.Drawing.Color.DimGray
        Me.r9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r9.FlatAppearance.BorderSize = 0
        Me.r9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r9.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r9.ForeColor = System.Drawing.Color.White
        Me.r9.Margin = New System.Windows.Forms.Padding(1)
        Me.r9.Name = "r9"
        Me.r9.TabStop = False
        Me.r9.Text = "9"
        Me.r9.UseVisualStyleBackColor = False
        '
        'r0
        '
        Me.r0.BackColor = System.Drawing.Color.DimGray
        Me.r0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.r0.FlatAppearance.BorderSize = 0
        Me.r0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.r0.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.r0.ForeColor = System.Drawing.Color.White
        Me.r0.Margin = New System.Windows.Forms.Padding(1)
        Me.r0.Name = "r0"
        Me.r0.TabStop = False
        Me.r0.Text = "0"
        Me.r0.UseVisualStyleBackColor = False
        '
        'rN
        '
        Me.rN.BackColor = System.Drawing.Color.DimGray
        Me.rN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rN.FlatAppearance.BorderSize = 0
        Me.rN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rN.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.rN.ForeColor = System.Drawing.Color.White
        Me.rN.Margin = New System.Windows.Forms.Padding(1)
        Me.rN.Name = "rN"
        Me.rN.TabStop = False
        Me.rN.Text = "."
        Me.rN.UseVisualStyleBackColor = False
        '
        'REnter
        '
        Me.REnter.BackColor = System.Drawing.Color.SeaGreen
        Me.REnter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.REnter.FlatAppearance.BorderSize = 0
        Me.REnter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.REnter.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.REnter.ForeColor = System.Drawing.Color.White
        Me.REnter.Margin = New System.Windows.Forms.Padding(1)
        Me.REnter.Name = "REnter"
        Me.REnter.TabStop = False
        Me.REnter.Text = "OK"
        Me.REnter.UseVisualStyleBackColor = False
        '
        'PANEL_CARPAN
        '
        Me.PANEL_CARPAN.ColumnCount = 7
        Me.PANEL_CARPAN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.PANEL_CARPAN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.PANEL_CARPAN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.PANEL_CARPAN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.PANEL_CARPAN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.PANEL_CARPAN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.PANEL_CARPAN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.PANEL_CARPAN.Controls.Add(Me.FiyatCarpani05, 0, 0)
        Me.PANEL_CARPAN.Controls.Add(Me.FiyatCarpani1, 1, 0)
        Me.PANEL_CARPAN.Controls.Add(Me.FiyatCarpani15, 2, 0)
        Me.PANEL_CARPAN.Controls.Add(Me.FiyatCarpani2, 3, 0)
        Me.PANEL_CARPAN.Controls.Add(Me.FiyatCarpani0200, 4, 0)
        Me.PANEL_CARPAN.Controls.Add(Me.FiyatCarpani0350, 5, 0)
        Me.PANEL_CARPAN.Controls.Add(Me.FiyatCarpani0750, 6, 0)
        Me.PANEL_CARPAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_CARPAN.Margin = New System.Windows.Forms.Padding(0)
        Me.PANEL_CARPAN.Name = "PANEL_CARPAN"
        Me.PANEL_CARPAN.RowCount = 1
        Me.PANEL_CARPAN.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RAKAMLAR_PANEL.SetColumnSpan(Me.PANEL_CARPAN, 7)
        '
        'FiyatCarpani05
        '
        Me.FiyatCarpani05.BackColor = System.Drawing.Color.SteelBlue
        Me.FiyatCarpani05.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatCarpani05.FlatAppearance.BorderSize = 0
        Me.FiyatCarpani05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiyatCarpani05.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FiyatCarpani05.ForeColor = System.Drawing.Color.White
        Me.FiyatCarpani05.Margin = New System.Windows.Forms.Padding(1)
        Me.FiyatCarpani05.Name = "FiyatCarpani05"
        Me.FiyatCarpani05.TabStop = False
        Me.FiyatCarpani05.Text = "0.5"
        Me.FiyatCarpani05.UseVisualStyleBackColor = False
        '
        'FiyatCarpani1
        '
        Me.FiyatCarpani1.BackColor = System.Drawing.Color.SteelBlue
        Me.FiyatCarpani1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatCarpani1.FlatAppearance.BorderSize = 0
        Me.FiyatCarpani1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiyatCarpani1.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FiyatCarpani1.ForeColor = System.Drawing.Color.White
        Me.FiyatCarpani1.Margin = New System.Windows.Forms.Padding(1)
        Me.FiyatCarpani1.Name = "FiyatCarpani1"
        Me.FiyatCarpani1.TabStop = False
        Me.FiyatCarpani1.Text = "1"
        Me.FiyatCarpani1.UseVisualStyleBackColor = False
        '
        'FiyatCarpani15
        '
        Me.FiyatCarpani15.BackColor = System.Drawing.Color.SteelBlue
        Me.FiyatCarpani15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatCarpani15.FlatAppearance.BorderSize = 0
        Me.FiyatCarpani15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiyatCarpani15.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FiyatCarpani15.ForeColor = System.Drawing.Color.White
        Me.FiyatCarpani15.Margin = New System.Windows.Forms.Padding(1)
        Me.FiyatCarpani15.Name = "FiyatCarpani15"
        Me.FiyatCarpani15.TabStop = False
        Me.FiyatCarpani15.Text = "1.5"
        Me.FiyatCarpani15.UseVisualStyleBackColor = False
        '
        'FiyatCarpani2
        '
        Me.FiyatCarpani2.BackColor = System.Drawing.Color.SteelBlue
        Me.FiyatCarpani2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatCarpani2.FlatAppearance.BorderSize = 0
        Me.FiyatCarpani2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiyatCarpani2.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FiyatCarpani2.ForeColor = System.Drawing.Color.White
        Me.FiyatCarpani2.Margin = New System.Windows.Forms.Padding(1)
        Me.FiyatCarpani2.Name = "FiyatCarpani2"
        Me.FiyatCarpani2.TabStop = False
        Me.FiyatCarpani2.Text = "2"
        Me.FiyatCarpani2.UseVisualStyleBackColor = False
        '
        'FiyatCarpani0200
        '
        Me.FiyatCarpani0200.BackColor = System.Drawing.Color.SteelBlue
        Me.FiyatCarpani0200.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatCarpani0200.FlatAppearance.BorderSize = 0
        Me.FiyatCarpani0200.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiyatCarpani0200.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FiyatCarpani0200.ForeColor = System.Drawing.Color.White
        Me.FiyatCarpani0200.Margin = New System.Windows.Forms.Padding(1)
        Me.FiyatCarpani0200.Name = "FiyatCarpani0200"
        Me.FiyatCarpani0200.TabStop = False
        Me.FiyatCarpani0200.Text = "0.2"
        Me.FiyatCarpani0200.UseVisualStyleBackColor = False
        '
        'FiyatCarpani0350
        '
        Me.FiyatCarpani0350.BackColor = System.Drawing.Color.SteelBlue
        Me.FiyatCarpani0350.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatCarpani0350.FlatAppearance.BorderSize = 0
        Me.FiyatCarpani0350.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiyatCarpani0350.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FiyatCarpani0350.ForeColor = System.Drawing.Color.White
        Me.FiyatCarpani0350.Margin = New System.Windows.Forms.Padding(1)
        Me.FiyatCarpani0350.Name = "FiyatCarpani0350"
        Me.FiyatCarpani0350.TabStop = False
        Me.FiyatCarpani0350.Text = "0.35"
        Me.FiyatCarpani0350.UseVisualStyleBackColor = False
        '
        'FiyatCarpani0750
        '
        Me.FiyatCarpani0750.BackColor = System.Drawing.Color.SteelBlue
        Me.FiyatCarpani0750.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiyatCarpani0750.FlatAppearance.BorderSize = 0
        Me.FiyatCarpani0750.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiyatCarpani0750.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FiyatCarpani0750.ForeColor = System.Drawing.Color.White
        Me.FiyatCarpani0750.Margin = New System.Windows.Forms.Padding(1)
        Me.FiyatCarpani0750.Name = "FiyatCarpani0750"
        Me.FiyatCarpani0750.TabStop = False
        Me.FiyatCarpani0750.Text = "0.75"
        Me.FiyatCarpani0750.UseVisualStyleBackColor = False
        '
        'panelAltUstOrta
        '
        Me.panelAltUstOrta.ColumnCount = 2
        Me.panelAltUstOrta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAltUstOrta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.panelAltUstOrta.Controls.Add(Me.UrunlerInAltindakiPanel, 0, 0)
        Me.panelAltUstOrta.Controls.Add(Me.OK_PANEL, 1, 0)
        Me.panelAltUstOrta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAltUstOrta.Margin = New System.Windows.Forms.Padding(0)
        Me.panelAltUstOrta.Name = "panelAltUstOrta"
        Me.panelAltUstOrta.RowCount = 1
        Me.panelAltUstOrta.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'UrunlerInAltindakiPanel
        '
        Me.UrunlerInAltindakiPanel.BackColor = System.Drawing.Color.White
        Me.UrunlerInAltindakiPanel.Controls.Add(Me.urunlerPanel)
        Me.UrunlerInAltindakiPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UrunlerInAltindakiPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.UrunlerInAltindakiPanel.Name = "UrunlerInAltindakiPanel"
        '
        'urunlerPanel
        '
        Me.urunlerPanel.AutoScroll = True
        Me.urunlerPanel.BackColor = System.Drawing.Color.White
        Me.urunlerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.urunlerPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.urunlerPanel.Location = New System.Drawing.Point(0, 0)
        Me.urunlerPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.urunlerPanel.Name = "urunlerPanel"
        Me.urunlerPanel.WrapContents = False
        '
        'OK_PANEL
        '
        Me.OK_PANEL.ColumnCount = 1
        Me.OK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OK_PANEL.Controls.Add(Me.SCROL_BASA_KONUMLAN, 0, 0)
        Me.OK_PANEL.Controls.Add(Me.SCROL_YUKARI, 0, 1)
        Me.OK_PANEL.Controls.Add(Me.TUMUNU_SEC, 0, 2)
        Me.OK_PANEL.Controls.Add(Me.SCROL_ORTAYA_KONUMLAN, 0, 4)
        Me.OK_PANEL.Controls.Add(Me.secimiKaldirBtn, 0, 6)
        Me.OK_PANEL.Controls.Add(Me.SCROL_ASAGI, 0, 7)
        Me.OK_PANEL.Controls.Add(Me.SCROL_SONA_KONUMLAN, 0, 8)
        Me.OK_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.OK_PANEL.Name = "OK_PANEL"
        Me.OK_PANEL.RowCount = 9
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.OK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        '
        'SCROL_BASA_KONUMLAN
        '
        Me.SCROL_BASA_KONUMLAN.BackColor = System.Drawing.Color.LightSlateGray
        Me.SCROL_BASA_KONUMLAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SCROL_BASA_KONUMLAN.FlatAppearance.BorderSize = 0
        Me.SCROL_BASA_KONUMLAN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SCROL_BASA_KONUMLAN.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SCROL_BASA_KONUMLAN.ForeColor = System.Drawing.Color.White
        Me.SCROL_BASA_KONUMLAN.Margin = New System.Windows.Forms.Padding(1)
        Me.SCROL_BASA_KONUMLAN.Name = "SCROL_BASA_KONUMLAN"
        Me.SCROL_BASA_KONUMLAN.TabStop = False
        Me.SCROL_BASA_KONUMLAN.Text = "|<"
        Me.SCROL_BASA_KONUMLAN.UseVisualStyleBackColor = False
        '
        'SCROL_YUKARI
        '
        Me.SCROL_YUKARI.BackColor = System.Drawing.Color.LightSlateGray
        Me.SCROL_YUKARI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SCROL_YUKARI.FlatAppearance.BorderSize = 0
        Me.SCROL_YUKARI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SCROL_YUKARI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SCROL_YUKARI.ForeColor = System.Drawing.Color.White
        Me.SCROL_YUKARI.Margin = New System.Windows.Forms.Padding(1)
        Me.SCROL_YUKARI.Name = "SCROL_YUKARI"
        Me.SCROL_YUKARI.TabStop = False
        Me.SCROL_YUKARI.Text = "<"
        Me.SCROL_YUKARI.UseVisualStyleBackColor = False
        '
        'TUMUNU_SEC
        '
        Me.TUMUNU_SEC.BackColor = System.Drawing.Color.LightSlateGray
        Me.TUMUNU_SEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUMUNU_SEC.FlatAppearance.BorderSize = 0
        Me.TUMUNU_SEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TUMUNU_SEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TUMUNU_SEC.ForeColor = System.Drawing.Color.White
        Me.TUMUNU_SEC.Margin = New System.Windows.Forms.Padding(1)
        Me.TUMUNU_SEC.Name = "TUMUNU_SEC"
        Me.TUMUNU_SEC.TabStop = False
        Me.TUMUNU_SEC.Text = "T"
        Me.TUMUNU_SEC.UseVisualStyleBackColor = False
        '
        'SCROL_ORTAYA_KONUMLAN
        '
        Me.SCROL_ORTAYA_KONUMLAN.BackColor = System.Drawing.Color.LightSlateGray
        Me.SCROL_ORTAYA_KONUMLAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SCROL_ORTAYA_KONUMLAN.FlatAppearance.BorderSize = 0
        Me.SCROL_ORTAYA_KONUMLAN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SCROL_ORTAYA_KONUMLAN.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SCROL_ORTAYA_KONUMLAN.ForeColor = System.Drawing.Color.White
        Me.SCROL_ORTAYA_KONUMLAN.Margin = New System.Windows.Forms.Padding(1)
        Me.SCROL_ORTAYA_KONUMLAN.Name = "SCROL_ORTAYA_KONUMLAN"
        Me.SCROL_ORTAYA_KONUMLAN.TabStop = False
        Me.SCROL_ORTAYA_KONUMLAN.Text = "="
        Me.SCROL_ORTAYA_KONUMLAN.UseVisualStyleBackColor = False
        '
        'secimiKaldirBtn
        '
        Me.secimiKaldirBtn.BackColor = System.Drawing.Color.LightSlateGray
        Me.secimiKaldirBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.secimiKaldirBtn.FlatAppearance.BorderSize = 0
        Me.secimiKaldirBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.secimiKaldirBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.secimiKaldirBtn.ForeColor = System.Drawing.Color.White
        Me.secimiKaldirBtn.Margin = New System.Windows.Forms.Padding(1)
        Me.secimiKaldirBtn.Name = "secimiKaldirBtn"
        Me.secimiKaldirBtn.TabStop = False
        Me.secimiKaldirBtn.Text = "K"
        Me.secimiKaldirBtn.UseVisualStyleBackColor = False
        '
        'SCROL_ASAGI
        '
        Me.SCROL_ASAGI.BackColor = System.Drawing.Color.LightSlateGray
        Me.SCROL_ASAGI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SCROL_ASAGI.FlatAppearance.BorderSize = 0
        Me.SCROL_ASAGI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SCROL_ASAGI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SCROL_ASAGI.ForeColor = System.Drawing.Color.White
        Me.SCROL_ASAGI.Margin = New System.Windows.Forms.Padding(1)
        Me.SCROL_ASAGI.Name = "SCROL_ASAGI"
        Me.SCROL_ASAGI.TabStop = False
        Me.SCROL_ASAGI.Text = ">"
        Me.SCROL_ASAGI.UseVisualStyleBackColor = False
        '
        'SCROL_SONA_KONUMLAN
        '
        Me.SCROL_SONA_KONUMLAN.BackColor = System.Drawing.Color.LightSlateGray
        Me.SCROL_SONA_KONUMLAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SCROL_SONA_KONUMLAN.FlatAppearance.BorderSize = 0
        Me.SCROL_SONA_KONUMLAN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SCROL_SONA_KONUMLAN.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SCROL_SONA_KONUMLAN.ForeColor = System.Drawing.Color.White
        Me.SCROL_SONA_KONUMLAN.Margin = New System.Windows.Forms.Padding(1)
        Me.SCROL_SONA_KONUMLAN.Name = "SCROL_SONA_KONUMLAN"
        Me.SCROL_SONA_KONUMLAN.TabStop = False
        Me.SCROL_SONA_KONUMLAN.Text = ">|"
        Me.SCROL_SONA_KONUMLAN.UseVisualStyleBackColor = False
        '
        'SON_SATIR
        '
        Me.SON_SATIR.AllowHtmlString = True
        Me.SON_SATIR.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SON_SATIR.Appearance.Options.UseFont = True
        Me.SON_SATIR.BackColor = System.Drawing.Color.Black
        Me.SON_SATIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SON_SATIR.ForeColor = System.Drawing.Color.White
        Me.SON_SATIR.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.SON_SATIR.Name = "SON_SATIR"
        '
        'LabelBelgeNotu
        '
        Me.LabelBelgeNotu.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelBelgeNotu.Appearance.Options.UseFont = True
        Me.LabelBelgeNotu.BackColor = System.Drawing.Color.LemonChiffon
        Me.LabelBelgeNotu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelBelgeNotu.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelBelgeNotu.Name = "LabelBelgeNotu"
        '
        'ToplamPanel
        '
        Me.ToplamPanel.ColumnCount = 2
        Me.ToplamPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ToplamPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.ToplamPanel.Controls.Add(Me.secilenToplamLbl, 0, 0)
        Me.ToplamPanel.Controls.Add(Me.LabelBilgi, 0, 1)
        Me.ToplamPanel.Controls.Add(Me.teraziInfo, 1, 1)
        Me.ToplamPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToplamPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ToplamPanel.Name = "ToplamPanel"
        Me.ToplamPanel.RowCount = 2
        Me.ToplamPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.ToplamPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'secilenToplamLbl
        '
        Me.secilenToplamLbl.Appearance.ForeColor = System.Drawing.Color.Crimson
        Me.secilenToplamLbl.Appearance.Options.UseForeColor = True
        Me.secilenToplamLbl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.secilenToplamLbl.Name = "secilenToplamLbl"
        Me.secilenToplamLbl.Visible = False
        '
        'LabelBilgi
        '
        Me.LabelBilgi.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelBilgi.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.LabelBilgi.Appearance.Options.UseFont = True
        Me.LabelBilgi.Appearance.Options.UseForeColor = True
        Me.LabelBilgi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelBilgi.Name = "LabelBilgi"
        '
        'teraziInfo
        '
        Me.teraziInfo.BackColor = System.Drawing.Color.Gold
        Me.teraziInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.teraziInfo.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.teraziInfo.Margin = New System.Windows.Forms.Padding(1)
        Me.teraziInfo.Name = "teraziInfo"
        Me.teraziInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.teraziInfo.Visible = False
        '
        'TOPLAMLAR_PANEL
        '
        Me.TOPLAMLAR_PANEL.ColumnCount = 2
        Me.TOPLAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TOPLAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TOPLAMLAR_PANEL.Controls.Add(Me.LabelToplam, 0, 0)
        Me.TOPLAMLAR_PANEL.Controls.Add(Me.LabelKalan, 1, 0)
        Me.TOPLAMLAR_PANEL.Controls.Add(Me.LabelIskontoOncesiToplam, 0, 1)
        Me.TOPLAMLAR_PANEL.Controls.Add(Me.LabelYapilanIskonto, 1, 1)
        Me.TOPLAMLAR_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TOPLAMLAR_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.TOPLAMLAR_PANEL.Name = "TOPLAMLAR_PANEL"
        Me.TOPLAMLAR_PANEL.RowCount = 2
        Me.TOPLAMLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TOPLAMLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        '
        'LabelToplam
        '
        Me.LabelToplam.Appearance.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LabelToplam.Appearance.Options.UseForeColor = True
        Me.LabelToplam.Appearance.Options.UseTextOptions = True
        Me.LabelToplam.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelToplam.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelToplam.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelToplam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelToplam.Name = "LabelToplam"
        Me.LabelToplam.Text = "0.00"
        '
        'LabelKalan
        '
        Me.LabelKalan.Appearance.ForeColor = System.Drawing.Color.Crimson
        Me.LabelKalan.Appearance.Options.UseForeColor = True
        Me.LabelKalan.Appearance.Options.UseTextOptions = True
        Me.LabelKalan.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelKalan.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelKalan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelKalan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelKalan.Name = "LabelKalan"
        Me.LabelKalan.Text = "0.00"
        '
        'LabelIskontoOncesiToplam
        '
        Me.LabelIskontoOncesiToplam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelIskontoOncesiToplam.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelIskontoOncesiToplam.ForeColor = System.Drawing.Color.DimGray
        Me.LabelIskontoOncesiToplam.Name = "LabelIskontoOncesiToplam"
        Me.LabelIskontoOncesiToplam.Text = "0"
        Me.LabelIskontoOncesiToplam.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelYapilanIskonto
        '
        Me.LabelYapilanIskonto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelYapilanIskonto.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelYapilanIskonto.ForeColor = System.Drawing.Color.DimGray
        Me.LabelYapilanIskonto.Name = "LabelYapilanIskonto"
        Me.LabelYapilanIskonto.Text = "0"
        Me.LabelYapilanIskonto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TAHSILAT_PANEL
        '
        Me.TAHSILAT_PANEL.BackColor = System.Drawing.Color.White
        Me.TAHSILAT_PANEL.Controls.Add(Me.KT_NAKIT)
        Me.TAHSILAT_PANEL.Controls.Add(Me.KT_TAHSILAT)
        Me.TAHSILAT_PANEL.Controls.Add(Me.KT_VERESIYE)
        Me.TAHSILAT_PANEL.Controls.Add(Me.FIS_IPTAL)
        Me.TAHSILAT_PANEL.Controls.Add(Me.FIS_IKRAM)
        Me.TAHSILAT_PANEL.Controls.Add(Me.PARK)
        Me.TAHSILAT_PANEL.Controls.Add(Me.FK_INDIRIM)
        Me.TAHSILAT_PANEL.Controls.Add(Me.ARTTIRIM)
        Me.TAHSILAT_PANEL.Controls.Add(Me.GIDER_PUSULASI)
        Me.TAHSILAT_PANEL.Controls.Add(Me.DEPO_SEVK)
        Me.TAHSILAT_PANEL.Controls.Add(Me.menuButton)
        Me.TAHSILAT_PANEL.Controls.Add(Me.CIKIS)
        Me.TAHSILAT_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAHSILAT_PANEL.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.TAHSILAT_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.TAHSILAT_PANEL.Name = "TAHSILAT_PANEL"
        Me.TAHSILAT_PANEL.WrapContents = False
        '
        'KT_NAKIT
        '
        Me.KT_NAKIT.BackColor = System.Drawing.Color.ForestGreen
        Me.KT_NAKIT.FlatAppearance.BorderSize = 0
        Me.KT_NAKIT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KT_NAKIT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KT_NAKIT.ForeColor = System.Drawing.Color.White
        Me.KT_NAKIT.Margin = New System.Windows.Forms.Padding(1)
        Me.KT_NAKIT.Name = "KT_NAKIT"
        Me.KT_NAKIT.TabStop = False
        Me.KT_NAKIT.Text = "Nakit"
        Me.KT_NAKIT.UseVisualStyleBackColor = False
        Me.KT_NAKIT.BoyOran = 2
        Me.KT_NAKIT.Dock = System.Windows.Forms.DockStyle.None
        Me.KT_NAKIT.Size = New System.Drawing.Size(108, 60)
        Me.KT_NAKIT.Sira = 0
        '
        'KT_TAHSILAT
        '
        Me.KT_TAHSILAT.BackColor = System.Drawing.Color.SeaGreen
        Me.KT_TAHSILAT.FlatAppearance.BorderSize = 0
        Me.KT_TAHSILAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KT_TAHSILAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KT_TAHSILAT.ForeColor = System.Drawing.Color.White
        Me.KT_TAHSILAT.Margin = New System.Windows.Forms.Padding(1)
        Me.KT_TAHSILAT.Name = "KT_TAHSILAT"
        Me.KT_TAHSILAT.TabStop = False
        Me.KT_TAHSILAT.Text = "Tahsilat"
        Me.KT_TAHSILAT.UseVisualStyleBackColor = False
        Me.KT_TAHSILAT.BoyOran = 2
        Me.KT_TAHSILAT.Dock = System.Windows.Forms.DockStyle.None
        Me.KT_TAHSILAT.Size = New System.Drawing.Size(108, 60)
        Me.KT_TAHSILAT.Sira = 1
        '
        'KT_VERESIYE
        '
        Me.KT_VERESIYE.BackColor = System.Drawing.Color.DarkCyan
        Me.KT_VERESIYE.FlatAppearance.BorderSize = 0
        Me.KT_VERESIYE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KT_VERESIYE.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KT_VERESIYE.ForeColor = System.Drawing.Color.White
        Me.KT_VERESIYE.Margin = New System.Windows.Forms.Padding(1)
        Me.KT_VERESIYE.Name = "KT_VERESIYE"
        Me.KT_VERESIYE.TabStop = False
        Me.KT_VERESIYE.Text = "Veresiye"
        Me.KT_VERESIYE.UseVisualStyleBackColor = False
        Me.KT_VERESIYE.BoyOran = 1
        Me.KT_VERESIYE.Dock = System.Windows.Forms.DockStyle.None
        Me.KT_VERESIYE.Size = New System.Drawing.Size(108, 60)
        Me.KT_VERESIYE.Sira = 2
        '
        'FIS_IPTAL
        '
        Me.FIS_IPTAL.BackColor = System.Drawing.Color.Crimson
        Me.FIS_IPTAL.FlatAppearance.BorderSize = 0
        Me.FIS_IPTAL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FIS_IPTAL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FIS_IPTAL.ForeColor = System.Drawing.Color.White
        Me.FIS_IPTAL.Margin = New System.Windows.Forms.Padding(1)
        Me.FIS_IPTAL.Name = "FIS_IPTAL"
        Me.FIS_IPTAL.TabStop = False
        Me.FIS_IPTAL.Text = "Fis Iptal"
        Me.FIS_IPTAL.UseVisualStyleBackColor = False
        Me.FIS_IPTAL.BoyOran = 1
        Me.FIS_IPTAL.Dock = System.Windows.Forms.DockStyle.None
        Me.FIS_IPTAL.Size = New System.Drawing.Size(108, 60)
        Me.FIS_IPTAL.Sira = 3
        '
        'FIS_IKRAM
        '
        Me.FIS_IKRAM.BackColor = System.Drawing.Color.MediumPurple
        Me.FIS_IKRAM.FlatAppearance.BorderSize = 0
        Me.FIS_IKRAM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FIS_IKRAM.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FIS_IKRAM.ForeColor = System.Drawing.Color.White
        Me.FIS_IKRAM.Margin = New System.Windows.Forms.Padding(1)
        Me.FIS_IKRAM.Name = "FIS_IKRAM"
        Me.FIS_IKRAM.TabStop = False
        Me.FIS_IKRAM.Text = "Fis Ikram"
        Me.FIS_IKRAM.UseVisualStyleBackColor = False
        Me.FIS_IKRAM.BoyOran = 1
        Me.FIS_IKRAM.Dock = System.Windows.Forms.DockStyle.None
        Me.FIS_IKRAM.Size = New System.Drawing.Size(108, 60)
        Me.FIS_IKRAM.Sira = 4
        '
        'PARK
        '
        Me.PARK.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.PARK.FlatAppearance.BorderSize = 0
        Me.PARK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PARK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PARK.ForeColor = System.Drawing.Color.White
        Me.PARK.Margin = New System.Windows.Forms.Padding(1)
        Me.PARK.Name = "PARK"
        Me.PARK.TabStop = False
        Me.PARK.Text = "Park"
        Me.PARK.UseVisualStyleBackColor = False
        Me.PARK.BoyOran = 1
        Me.PARK.Dock = System.Windows.Forms.DockStyle.None
        Me.PARK.Size = New System.Drawing.Size(108, 60)
        Me.PARK.Sira = 5
        '
        'FK_INDIRIM
        '
        Me.FK_INDIRIM.BackColor = System.Drawing.Color.MediumPurple
        Me.FK_INDIRIM.FlatAppearance.BorderSize = 0
        Me.FK_INDIRIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_INDIRIM.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_INDIRIM.ForeColor = System.Drawing.Color.White
        Me.FK_INDIRIM.Margin = New System.Windows.Forms.Padding(1)
        Me.FK_INDIRIM.Name = "FK_INDIRIM"
        Me.FK_INDIRIM.TabStop = False
        Me.FK_INDIRIM.Text = "Indirim"
        Me.FK_INDIRIM.UseVisualStyleBackColor = False
        Me.FK_INDIRIM.BoyOran = 1
        Me.FK_INDIRIM.Dock = System.Windows.Forms.DockStyle.None
        Me.FK_INDIRIM.Size = New System.Drawing.Size(108, 60)
        Me.FK_INDIRIM.Sira = 6
        '
        'ARTTIRIM
        '
        Me.ARTTIRIM.BackColor = System.Drawing.Color.MediumPurple
        Me.ARTTIRIM.FlatAppearance.BorderSize = 0
        Me.ARTTIRIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ARTTIRIM.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ARTTIRIM.ForeColor = System.Drawing.Color.White
        Me.ARTTIRIM.Margin = New System.Windows.Forms.Padding(1)
        Me.ARTTIRIM.Name = "ARTTIRIM"
        Me.ARTTIRIM.TabStop = False
        Me.ARTTIRIM.Text = "Arttirim"
        Me.ARTTIRIM.UseVisualStyleBackColor = False
        Me.ARTTIRIM.BoyOran = 1
        Me.ARTTIRIM.Dock = System.Windows.Forms.DockStyle.None
        Me.ARTTIRIM.Size = New System.Drawing.Size(108, 60)
        Me.ARTTIRIM.Sira = 7
        '
        'GIDER_PUSULASI
        '
        Me.GIDER_PUSULASI.BackColor = System.Drawing.Color.SlateGray
        Me.GIDER_PUSULASI.FlatAppearance.BorderSize = 0
        Me.GIDER_PUSULASI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GIDER_PUSULASI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GIDER_PUSULASI.ForeColor = System.Drawing.Color.White
        Me.GIDER_PUSULASI.Margin = New System.Windows.Forms.Padding(1)
        Me.GIDER_PUSULASI.Name = "GIDER_PUSULASI"
        Me.GIDER_PUSULASI.TabStop = False
        Me.GIDER_PUSULASI.Text = "Gider Pusulasi"
        Me.GIDER_PUSULASI.UseVisualStyleBackColor = False
        Me.GIDER_PUSULASI.BoyOran = 1
        Me.GIDER_PUSULASI.Dock = System.Windows.Forms.DockStyle.None
        Me.GIDER_PUSULASI.Size = New System.Drawing.Size(108, 60)
        Me.GIDER_PUSULASI.Sira = 8
        '
        'DEPO_SEVK
        '
        Me.DEPO_SEVK.BackColor = System.Drawing.Color.SlateGray
        Me.DEPO_SEVK.FlatAppearance.BorderSize = 0
        Me.DEPO_SEVK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DEPO_SEVK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DEPO_SEVK.ForeColor = System.Drawing.Color.White
        Me.DEPO_SEVK.Margin = New System.Windows.Forms.Padding(1)
        Me.DEPO_SEVK.Name = "DEPO_SEVK"
        Me.DEPO_SEVK.TabStop = False
        Me.DEPO_SEVK.Text = "Depo Sevk"
        Me.DEPO_SEVK.UseVisualStyleBackColor = False
        Me.DEPO_SEVK.BoyOran = 1
        Me.DEPO_SEVK.Dock = System.Windows.Forms.DockStyle.None
        Me.DEPO_SEVK.Size = New System.Drawing.Size(108, 60)
        Me.DEPO_SEVK.Sira = 9
        '
        'menuButton
        '
        Me.menuButton.BackColor = System.Drawing.Color.DimGray
        Me.menuButton.FlatAppearance.BorderSize = 0
        Me.menuButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.menuButton.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.menuButton.ForeColor = System.Drawing.Color.White
        Me.menuButton.Margin = New System.Windows.Forms.Padding(1)
        Me.menuButton.Name = "menuButton"
        Me.menuButton.TabStop = False
        Me.menuButton.Text = "..."
        Me.menuButton.UseVisualStyleBackColor = False
        Me.menuButton.BoyOran = 1
        Me.menuButton.Dock = System.Windows.Forms.DockStyle.None
        Me.menuButton.Size = New System.Drawing.Size(108, 60)
        Me.menuButton.Sira = 10
        '
        'CIKIS
        '
        Me.CIKIS.BackColor = System.Drawing.Color.Black
        Me.CIKIS.FlatAppearance.BorderSize = 0
        Me.CIKIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CIKIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CIKIS.ForeColor = System.Drawing.Color.White
        Me.CIKIS.Margin = New System.Windows.Forms.Padding(1)
        Me.CIKIS.Name = "CIKIS"
        Me.CIKIS.TabStop = False
        Me.CIKIS.Text = "Cikis"
        Me.CIKIS.UseVisualStyleBackColor = False
        Me.CIKIS.BoyOran = 1
        Me.CIKIS.Dock = System.Windows.Forms.DockStyle.None
        Me.CIKIS.Size = New System.Drawing.Size(108, 60)
        Me.CIKIS.Sira = 11
        '
        'SAG_PANEL
        '
        Me.SAG_PANEL.ColumnCount = 1
        Me.SAG_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SAG_PANEL.Controls.Add(Me.grupPanel, 0, 0)
        Me.SAG_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SAG_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.SAG_PANEL.Name = "SAG_PANEL"
        Me.SAG_PANEL.RowCount = 1
        Me.SAG_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'grupPanel
        '
        Me.grupPanel.BackColor = System.Drawing.Color.White
        Me.grupPanel.ColumnCount = 1
        Me.grupPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.grupPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grupPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.grupPanel.Name = "grupPanel"
        Me.grupPanel.RowCount = 1
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'URUN_PANEL
        '
        Me.URUN_PANEL.BackColor = System.Drawing.Color.White
        Me.URUN_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URUN_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.URUN_PANEL.Name = "URUN_PANEL"
        '
        'DockIslem
        '
        Me.DockIslem.Controls.Add(Me.CustomDockPanel1_Container)
        Me.DockIslem.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockIslem.Name = "DockIslem"
        Me.DockIslem.Options.ShowCloseButton = False
        Me.DockIslem.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockIslem.ShowBorder = False
        Me.DockIslem.ShowCaption = False
        Me.DockIslem.Size = New System.Drawing.Size(110, 768)
        Me.DockIslem.Text = "Islem"
        '
        'CustomDockPanel1_Container
        '
        Me.CustomDockPanel1_Container.Controls.Add(Me.SolPanel)
        Me.CustomDockPanel1_Container.Name = "CustomDockPanel1_Container"
        '
        'DockSatis
        '
        Me.DockSatis.Controls.Add(Me.CustomDockPanel2_Container)
        Me.DockSatis.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockSatis.Name = "DockSatis"
        Me.DockSatis.Options.ShowCloseButton = False
        Me.DockSatis.OriginalSize = New System.Drawing.Size(380, 200)
        Me.DockSatis.ShowBorder = False
        Me.DockSatis.ShowCaption = False
        Me.DockSatis.Size = New System.Drawing.Size(380, 768)
        Me.DockSatis.Text = "Satis"
        '
        'CustomDockPanel2_Container
        '
        Me.CustomDockPanel2_Container.Controls.Add(Me.SATIS_PANEL)
        Me.CustomDockPanel2_Container.Name = "CustomDockPanel2_Container"
        '
        'DockTahsilat
        '
        Me.DockTahsilat.Controls.Add(Me.ControlContainer1)
        Me.DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.DockTahsilat.Name = "DockTahsilat"
        Me.DockTahsilat.Options.ShowCloseButton = False
        Me.DockTahsilat.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockTahsilat.ShowBorder = False
        Me.DockTahsilat.ShowCaption = False
        Me.DockTahsilat.Size = New System.Drawing.Size(110, 768)
        Me.DockTahsilat.Text = "Tahsilat"
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.TAHSILAT_PANEL)
        Me.ControlContainer1.Name = "ControlContainer1"
        '
        'DockGrup
        '
        Me.DockGrup.Controls.Add(Me.ControlContainer3)
        Me.DockGrup.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.DockGrup.Name = "DockGrup"
        Me.DockGrup.Options.ShowCloseButton = False
        Me.DockGrup.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockGrup.ShowBorder = False
        Me.DockGrup.ShowCaption = False
        Me.DockGrup.Size = New System.Drawing.Size(150, 768)
        Me.DockGrup.Text = "Gruplar"
        '
        'ControlContainer3
        '
        Me.ControlContainer3.Controls.Add(Me.SAG_PANEL)
        Me.ControlContainer3.Name = "ControlContainer3"
        '
        'DockUrun
        '
        Me.DockUrun.Controls.Add(Me.ControlContainer2)
        Me.DockUrun.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.DockUrun.Name = "DockUrun"
        Me.DockUrun.Options.ShowCloseButton = False
        Me.DockUrun.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockUrun.ShowBorder = False
        Me.DockUrun.ShowCaption = False
        Me.DockUrun.Text = "Urunler"
        '
        'ControlContainer2
        '
        Me.ControlContainer2.Controls.Add(Me.URUN_PANEL)
        Me.ControlContainer2.Name = "ControlContainer2"
        '
        'DIZAYN_MENU
        '
        Me.DIZAYN_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DIZAYN})
        Me.DIZAYN_MENU.Name = "DIZAYN_MENU"
        '
        'DIZAYN
        '
        Me.DIZAYN.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DIZAYN.Name = "DIZAYN"
        Me.DIZAYN.Text = "DIZAYN"
        '
        'SAYICI
        '
        Me.SAYICI.Interval = 1000
        '
        'DolubeClickTimmer
        '
        Me.DolubeClickTimmer.Interval = 300
        '
        'Pos_ekrani
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.DockUrun)
        Me.Controls.Add(Me.DockGrup)
        Me.Controls.Add(Me.DockTahsilat)
        Me.Controls.Add(Me.DockSatis)
        Me.Controls.Add(Me.DockIslem)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "Pos_ekrani"
        Me.Text = "Pos_ekrani"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DockManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DIZAYN_MENU.ResumeLayout(False)
        Me.grupPanel.ResumeLayout(False)
        Me.SAG_PANEL.ResumeLayout(False)
        Me.TAHSILAT_PANEL.ResumeLayout(False)
        Me.TOPLAMLAR_PANEL.ResumeLayout(False)
        Me.ToplamPanel.ResumeLayout(False)
        Me.OK_PANEL.ResumeLayout(False)
        Me.UrunlerInAltindakiPanel.ResumeLayout(False)
        Me.panelAltUstOrta.ResumeLayout(False)
        Me.PANEL_CARPAN.ResumeLayout(False)
        Me.RAKAMLAR_PANEL.ResumeLayout(False)
        Me.SATIS_UST_PANEL.ResumeLayout(False)
        Me.CARI_MASA_PANEL.ResumeLayout(False)
        Me.SATIS_PANEL.ResumeLayout(False)
        Me.SolAltPanel.ResumeLayout(False)
        Me.SolUstPanel.ResumeLayout(False)
        Me.SolPanel.ResumeLayout(False)
        Me.ControlContainer2.ResumeLayout(False)
        Me.DockUrun.ResumeLayout(False)
        Me.ControlContainer3.ResumeLayout(False)
        Me.DockGrup.ResumeLayout(False)
        Me.ControlContainer1.ResumeLayout(False)
        Me.DockTahsilat.ResumeLayout(False)
        Me.CustomDockPanel2_Container.ResumeLayout(False)
        Me.DockSatis.ResumeLayout(False)
        Me.CustomDockPanel1_Container.ResumeLayout(False)
        Me.DockIslem.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
