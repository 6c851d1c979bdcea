' InitializeComponent of the main menu (AnaFrm): the tile menu (Tile_Control with its three groups), the
' title bar (user name, cash register, clock), the status line and the form's timers and workers.
Partial Class AnaFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents RALVANOR As DevExpress.XtraEditors.TileItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement3 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement4 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement5 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement6 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement7 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement8 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement9 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement10 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement11 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement12 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement13 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement14 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement15 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement16 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement17 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement18 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement19 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement20 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement21 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement22 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.DIS_PANEL = New P_POS.MyTableLayoutPanel()
        Me.UST_PANEL = New P_POS.MyTableLayoutPanel()
        Me.RESIM = New DevExpress.XtraEditors.PictureEdit()
        Me.AD_KULLANICI = New System.Windows.Forms.Label()
        Me.aktifKasaAdi = New System.Windows.Forms.Label()
        Me.ZAMAN = New DevExpress.XtraEditors.LabelControl()
        Me.Tile_Control = New DevExpress.XtraEditors.TileControl()
        Me.TitSatis = New DevExpress.XtraEditors.TileGroup()
        Me.SATIS = New DevExpress.XtraEditors.TileItem()
        Me.ERP12 = New DevExpress.XtraEditors.TileItem()
        Me.INI_AYARLAR = New DevExpress.XtraEditors.TileItem()
        Me.SES = New DevExpress.XtraEditors.TileItem()
        Me.SES_AYAR = New DevExpress.XtraEditors.TileItem()
        Me.yedekAl = New DevExpress.XtraEditors.TileItem()
        Me.ENT_DURUM = New DevExpress.XtraEditors.TileItem()
        Me.internet = New DevExpress.XtraEditors.TileItem()
        Me.RALVANOR = New DevExpress.XtraEditors.TileItem()
        Me.KAPAT = New DevExpress.XtraEditors.TileItem()
        Me.TileMasaPaketRezervasyon = New DevExpress.XtraEditors.TileGroup()
        Me.FK_MASALAR = New DevExpress.XtraEditors.TileItem()
        Me.PAKET_SERVIS = New DevExpress.XtraEditors.TileItem()
        Me.ARAYANLAR = New DevExpress.XtraEditors.TileItem()
        Me.FK_REZERVASYON = New DevExpress.XtraEditors.TileItem()
        Me.FK_REZERVASYON_LISTESI = New DevExpress.XtraEditors.TileItem()
        Me.TileRaporFinans = New DevExpress.XtraEditors.TileGroup()
        Me.RAPORLAR = New DevExpress.XtraEditors.TileItem()
        Me.MALI_RAPORLAR = New DevExpress.XtraEditors.TileItem()
        Me.TAHSILAT = New DevExpress.XtraEditors.TileItem()
        Me.ODEME = New DevExpress.XtraEditors.TileItem()
        Me.MASRAF_GIRISI = New DevExpress.XtraEditors.TileItem()
        Me.CARILER = New DevExpress.XtraEditors.TileItem()
        Me.DEPO_SEFK = New DevExpress.XtraEditors.TileItem()
        Me.ALT_PANEL = New P_POS.MyTableLayoutPanel()
        Me.SERVER_BAGALNTI_VARMI = New System.Windows.Forms.Label()
        Me.GONDERILMEMIS = New System.Windows.Forms.Label()
        Me.BILGI_ALIM_DURUMU = New System.Windows.Forms.Label()
        Me.VRS = New System.Windows.Forms.Label()
        Me.TELEFON_RESMI = New System.Windows.Forms.Label()
        Me.LEF = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.WorkerTarihAlici = New System.ComponentModel.BackgroundWorker()
        Me.WorkerGonder = New System.ComponentModel.BackgroundWorker()
        Me.WorkerServerdanAl = New System.ComponentModel.BackgroundWorker()
        Me.WorkerLogBosalt = New System.ComponentModel.BackgroundWorker()
        Me.WorkerMerkeziPaket = New System.ComponentModel.BackgroundWorker()
        Me.WorkerYaz = New System.ComponentModel.BackgroundWorker()
        Me.WorkerEfis = New System.ComponentModel.BackgroundWorker()
        Me.TimmerGonger = New System.Windows.Forms.Timer(Me.components)
        Me.TimmerKullaniciSayisiKotrol = New System.Windows.Forms.Timer(Me.components)
        Me.TimmerYazKotrol = New System.Windows.Forms.Timer(Me.components)
        Me.TimmerBaglantiYoksaKapat = New System.Windows.Forms.Timer(Me.components)
        Me.TimmerMerkeziPaket = New System.Windows.Forms.Timer(Me.components)
        Me.TimmerTSantral = New System.Windows.Forms.Timer(Me.components)
        Me.GarsonCagirTimmer = New System.Windows.Forms.Timer(Me.components)
        Me.eCallerTimmer = New System.Windows.Forms.Timer(Me.components)
        Me.DIS_PANEL.SuspendLayout()
        Me.UST_PANEL.SuspendLayout()
        CType(Me.RESIM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ALT_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'DIS_PANEL
        '
        Me.DIS_PANEL.BackColor = System.Drawing.Color.White
        Me.DIS_PANEL.ColumnCount = 1
        Me.DIS_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DIS_PANEL.Controls.Add(Me.UST_PANEL, 0, 0)
        Me.DIS_PANEL.Controls.Add(Me.Tile_Control, 0, 1)
        Me.DIS_PANEL.Controls.Add(Me.ALT_PANEL, 0, 2)
        Me.DIS_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DIS_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.DIS_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.DIS_PANEL.Name = "DIS_PANEL"
        Me.DIS_PANEL.RowCount = 3
        Me.DIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.DIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 450.0!))
        Me.DIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DIS_PANEL.Size = New System.Drawing.Size(1024, 768)
        Me.DIS_PANEL.TabIndex = 0
        '
        'UST_PANEL
        '
        Me.UST_PANEL.ColumnCount = 4
        Me.UST_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.UST_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.UST_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.UST_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.UST_PANEL.Controls.Add(Me.RESIM, 0, 0)
        Me.UST_PANEL.Controls.Add(Me.AD_KULLANICI, 1, 0)
        Me.UST_PANEL.Controls.Add(Me.aktifKasaAdi, 2, 0)
        Me.UST_PANEL.Controls.Add(Me.ZAMAN, 3, 0)
        Me.UST_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UST_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.UST_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.UST_PANEL.Name = "UST_PANEL"
        Me.UST_PANEL.RowCount = 1
        Me.UST_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.UST_PANEL.Size = New System.Drawing.Size(1024, 90)
        Me.UST_PANEL.TabIndex = 0
        '
        'RESIM
        '
        Me.RESIM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RESIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RESIM.Location = New System.Drawing.Point(3, 3)
        Me.RESIM.Name = "RESIM"
        Me.RESIM.Size = New System.Drawing.Size(84, 84)
        Me.RESIM.TabIndex = 0
        '
        'AD_KULLANICI
        '
        Me.AD_KULLANICI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AD_KULLANICI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD_KULLANICI.Font = New System.Drawing.Font("Segoe UI Semibold", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD_KULLANICI.ForeColor = System.Drawing.Color.RoyalBlue
        Me.AD_KULLANICI.Location = New System.Drawing.Point(93, 0)
        Me.AD_KULLANICI.Name = "AD_KULLANICI"
        Me.AD_KULLANICI.Size = New System.Drawing.Size(565, 90)
        Me.AD_KULLANICI.TabIndex = 1
        Me.AD_KULLANICI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'aktifKasaAdi
        '
        Me.aktifKasaAdi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.aktifKasaAdi.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.aktifKasaAdi.ForeColor = System.Drawing.Color.DimGray
        Me.aktifKasaAdi.Location = New System.Drawing.Point(664, 0)
        Me.aktifKasaAdi.Name = "aktifKasaAdi"
        Me.aktifKasaAdi.Size = New System.Drawing.Size(244, 90)
        Me.aktifKasaAdi.TabIndex = 2
        Me.aktifKasaAdi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ZAMAN
        '
        Me.ZAMAN.AllowHtmlString = True
        Me.ZAMAN.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ZAMAN.Appearance.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ZAMAN.Appearance.Options.UseFont = True
        Me.ZAMAN.Appearance.Options.UseForeColor = True
        Me.ZAMAN.Appearance.Options.UseTextOptions = True
        Me.ZAMAN.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ZAMAN.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ZAMAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZAMAN.Location = New System.Drawing.Point(914, 0)
        Me.ZAMAN.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ZAMAN.Name = "ZAMAN"
        Me.ZAMAN.Size = New System.Drawing.Size(106, 90)
        Me.ZAMAN.TabIndex = 3
        '
        'Tile_Control
        '
        Me.Tile_Control.AllowDrag = False
        Me.Tile_Control.AllowSelectedItem = False
        Me.Tile_Control.BackColor = System.Drawing.Color.White
        Me.Tile_Control.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tile_Control.Groups.Add(Me.TitSatis)
        Me.Tile_Control.Groups.Add(Me.TileMasaPaketRezervasyon)
        Me.Tile_Control.Groups.Add(Me.TileRaporFinans)
        Me.Tile_Control.IndentBetweenGroups = 30
        Me.Tile_Control.IndentBetweenItems = 6
        Me.Tile_Control.ItemSize = 150
        Me.Tile_Control.Location = New System.Drawing.Point(0, 90)
        Me.Tile_Control.Margin = New System.Windows.Forms.Padding(0)
        Me.Tile_Control.MaxId = 22
        Me.Tile_Control.Name = "Tile_Control"
        Me.Tile_Control.Padding = New System.Windows.Forms.Padding(18)
        Me.Tile_Control.Size = New System.Drawing.Size(1024, 450)
        Me.Tile_Control.TabIndex = 1
        '
        'TitSatis
        '
        Me.TitSatis.Items.Add(Me.SATIS)
        Me.TitSatis.Items.Add(Me.ERP12)
        Me.TitSatis.Items.Add(Me.INI_AYARLAR)
        Me.TitSatis.Items.Add(Me.SES)
        Me.TitSatis.Items.Add(Me.SES_AYAR)
        Me.TitSatis.Items.Add(Me.yedekAl)
        Me.TitSatis.Items.Add(Me.ENT_DURUM)
        Me.TitSatis.Items.Add(Me.internet)
        Me.TitSatis.Items.Add(Me.RALVANOR)
        Me.TitSatis.Items.Add(Me.KAPAT)
        Me.TitSatis.Name = "TitSatis"
        '
        'SATIS
        '
        Me.SATIS.AppearanceItem.Normal.BackColor = System.Drawing.Color.Crimson
        Me.SATIS.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.SATIS.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.SATIS.AppearanceItem.Normal.Options.UseBackColor = True
        Me.SATIS.AppearanceItem.Normal.Options.UseFont = True
        Me.SATIS.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement1.Text = "SATIS"
        TileItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.SATIS.Elements.Add(TileItemElement1)
        Me.SATIS.Id = 0
        Me.SATIS.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.SATIS.Name = "SATIS"
        '
        'ERP12
        '
        Me.ERP12.AppearanceItem.Normal.BackColor = System.Drawing.Color.SteelBlue
        Me.ERP12.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ERP12.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.ERP12.AppearanceItem.Normal.Options.UseBackColor = True
        Me.ERP12.AppearanceItem.Normal.Options.UseFont = True
        Me.ERP12.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement2.Text = "ERP12"
        TileItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.ERP12.Elements.Add(TileItemElement2)
        Me.ERP12.Id = 1
        Me.ERP12.Name = "ERP12"
        '
        'INI_AYARLAR
        '
        Me.INI_AYARLAR.AppearanceItem.Normal.BackColor = System.Drawing.Color.SlateGray
        Me.INI_AYARLAR.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.INI_AYARLAR.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.INI_AYARLAR.AppearanceItem.Normal.Options.UseBackColor = True
        Me.INI_AYARLAR.AppearanceItem.Normal.Options.UseFont = True
        Me.INI_AYARLAR.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement3.Text = "INI_AYARLAR"
        TileItemElement3.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.INI_AYARLAR.Elements.Add(TileItemElement3)
        Me.INI_AYARLAR.Id = 2
        Me.INI_AYARLAR.Name = "INI_AYARLAR"
        '
        'SES
        '
        Me.SES.AppearanceItem.Normal.BackColor = System.Drawing.Color.SlateGray
        Me.SES.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.SES.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.SES.AppearanceItem.Normal.Options.UseBackColor = True
        Me.SES.AppearanceItem.Normal.Options.UseFont = True
        Me.SES.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement4.Text = "SES"
        TileItemElement4.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.SES.Elements.Add(TileItemElement4)
        Me.SES.Id = 3
        Me.SES.Name = "SES"
        '
        'SES_AYAR
        '
        Me.SES_AYAR.AppearanceItem.Normal.BackColor = System.Drawing.Color.SlateGray
        Me.SES_AYAR.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.SES_AYAR.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.SES_AYAR.AppearanceItem.Normal.Options.UseBackColor = True
        Me.SES_AYAR.AppearanceItem.Normal.Options.UseFont = True
        Me.SES_AYAR.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement5.Text = "SES_AYAR"
        TileItemElement5.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.SES_AYAR.Elements.Add(TileItemElement5)
        Me.SES_AYAR.Id = 4
        Me.SES_AYAR.Name = "SES_AYAR"
        '
        'yedekAl
        '
        Me.yedekAl.AppearanceItem.Normal.BackColor = System.Drawing.Color.DarkOliveGreen
        Me.yedekAl.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.yedekAl.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.yedekAl.AppearanceItem.Normal.Options.UseBackColor = True
        Me.yedekAl.AppearanceItem.Normal.Options.UseFont = True
        Me.yedekAl.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement6.Text = "YEDEK_AL"
        TileItemElement6.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.yedekAl.Elements.Add(TileItemElement6)
        Me.yedekAl.Id = 5
        Me.yedekAl.Name = "yedekAl"
        '
        'ENT_DURUM
        '
        Me.ENT_DURUM.AppearanceItem.Normal.BackColor = System.Drawing.Color.Teal
        Me.ENT_DURUM.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ENT_DURUM.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.ENT_DURUM.AppearanceItem.Normal.Options.UseBackColor = True
        Me.ENT_DURUM.AppearanceItem.Normal.Options.UseFont = True
        Me.ENT_DURUM.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement7.Text = "ENT_DURUM"
        TileItemElement7.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.ENT_DURUM.Elements.Add(TileItemElement7)
        Me.ENT_DURUM.Id = 6
        Me.ENT_DURUM.Name = "ENT_DURUM"
        '
        'internet
        '
        Me.internet.AppearanceItem.Normal.BackColor = System.Drawing.Color.Teal
        Me.internet.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.internet.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.internet.AppearanceItem.Normal.Options.UseBackColor = True
        Me.internet.AppearanceItem.Normal.Options.UseFont = True
        Me.internet.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement8.Text = "INTERNET"
        TileItemElement8.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.internet.Elements.Add(TileItemElement8)
        Me.internet.Id = 7
        Me.internet.Name = "internet"
        '
        'RALVANOR
        '
        Me.RALVANOR.AppearanceItem.Normal.BackColor = System.Drawing.Color.MidnightBlue
        Me.RALVANOR.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.RALVANOR.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.RALVANOR.AppearanceItem.Normal.Options.UseBackColor = True
        Me.RALVANOR.AppearanceItem.Normal.Options.UseFont = True
        Me.RALVANOR.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement9.Text = "RALVANOR"
        TileItemElement9.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.RALVANOR.Elements.Add(TileItemElement9)
        Me.RALVANOR.Id = 8
        Me.RALVANOR.Name = "RALVANOR"
        '
        'KAPAT
        '
        Me.KAPAT.AppearanceItem.Normal.BackColor = System.Drawing.Color.Black
        Me.KAPAT.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KAPAT.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.KAPAT.AppearanceItem.Normal.Options.UseBackColor = True
        Me.KAPAT.AppearanceItem.Normal.Options.UseFont = True
        Me.KAPAT.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement10.Text = "KAPAT"
        TileItemElement10.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.KAPAT.Elements.Add(TileItemElement10)
        Me.KAPAT.Id = 9
        Me.KAPAT.Name = "KAPAT"
        '
        'TileMasaPaketRezervasyon
        '
        Me.TileMasaPaketRezervasyon.Items.Add(Me.FK_MASALAR)
        Me.TileMasaPaketRezervasyon.Items.Add(Me.PAKET_SERVIS)
        Me.TileMasaPaketRezervasyon.Items.Add(Me.ARAYANLAR)
        Me.TileMasaPaketRezervasyon.Items.Add(Me.FK_REZERVASYON)
        Me.TileMasaPaketRezervasyon.Items.Add(Me.FK_REZERVASYON_LISTESI)
        Me.TileMasaPaketRezervasyon.Name = "TileMasaPaketRezervasyon"
        '
        'FK_MASALAR
        '
        Me.FK_MASALAR.AppearanceItem.Normal.BackColor = System.Drawing.Color.DarkOrange
        Me.FK_MASALAR.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.FK_MASALAR.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.FK_MASALAR.AppearanceItem.Normal.Options.UseBackColor = True
        Me.FK_MASALAR.AppearanceItem.Normal.Options.UseFont = True
        Me.FK_MASALAR.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement11.Text = "MASALAR"
        TileItemElement11.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.FK_MASALAR.Elements.Add(TileItemElement11)
        Me.FK_MASALAR.Id = 10
        Me.FK_MASALAR.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.FK_MASALAR.Name = "FK_MASALAR"
        '
        'PAKET_SERVIS
        '
        Me.PAKET_SERVIS.AppearanceItem.Normal.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.PAKET_SERVIS.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.PAKET_SERVIS.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.PAKET_SERVIS.AppearanceItem.Normal.Options.UseBackColor = True
        Me.PAKET_SERVIS.AppearanceItem.Normal.Options.UseFont = True
        Me.PAKET_SERVIS.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement12.Text = "PAKET_SERVIS"
        TileItemElement12.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.PAKET_SERVIS.Elements.Add(TileItemElement12)
        Me.PAKET_SERVIS.Id = 11
        Me.PAKET_SERVIS.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.PAKET_SERVIS.Name = "PAKET_SERVIS"
        '
        'ARAYANLAR
        '
        Me.ARAYANLAR.AppearanceItem.Normal.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.ARAYANLAR.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ARAYANLAR.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.ARAYANLAR.AppearanceItem.Normal.Options.UseBackColor = True
        Me.ARAYANLAR.AppearanceItem.Normal.Options.UseFont = True
        Me.ARAYANLAR.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement13.Text = "ARAYANLAR"
        TileItemElement13.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.ARAYANLAR.Elements.Add(TileItemElement13)
        Me.ARAYANLAR.Id = 12
        Me.ARAYANLAR.Name = "ARAYANLAR"
        '
        'FK_REZERVASYON
        '
        Me.FK_REZERVASYON.AppearanceItem.Normal.BackColor = System.Drawing.Color.Purple
        Me.FK_REZERVASYON.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.FK_REZERVASYON.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.FK_REZERVASYON.AppearanceItem.Normal.Options.UseBackColor = True
        Me.FK_REZERVASYON.AppearanceItem.Normal.Options.UseFont = True
        Me.FK_REZERVASYON.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement14.Text = "REZERVASYON"
        TileItemElement14.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.FK_REZERVASYON.Elements.Add(TileItemElement14)
        Me.FK_REZERVASYON.Id = 13
        Me.FK_REZERVASYON.Name = "FK_REZERVASYON"
        '
        'FK_REZERVASYON_LISTESI
        '
        Me.FK_REZERVASYON_LISTESI.AppearanceItem.Normal.BackColor = System.Drawing.Color.Purple
        Me.FK_REZERVASYON_LISTESI.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.FK_REZERVASYON_LISTESI.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.FK_REZERVASYON_LISTESI.AppearanceItem.Normal.Options.UseBackColor = True
        Me.FK_REZERVASYON_LISTESI.AppearanceItem.Normal.Options.UseFont = True
        Me.FK_REZERVASYON_LISTESI.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement15.Text = "REZERVASYON_LISTESI"
        TileItemElement15.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.FK_REZERVASYON_LISTESI.Elements.Add(TileItemElement15)
        Me.FK_REZERVASYON_LISTESI.Id = 14
        Me.FK_REZERVASYON_LISTESI.Name = "FK_REZERVASYON_LISTESI"
        '
        'TileRaporFinans
        '
        Me.TileRaporFinans.Items.Add(Me.RAPORLAR)
        Me.TileRaporFinans.Items.Add(Me.MALI_RAPORLAR)
        Me.TileRaporFinans.Items.Add(Me.TAHSILAT)
        Me.TileRaporFinans.Items.Add(Me.ODEME)
        Me.TileRaporFinans.Items.Add(Me.MASRAF_GIRISI)
        Me.TileRaporFinans.Items.Add(Me.CARILER)
        Me.TileRaporFinans.Items.Add(Me.DEPO_SEFK)
        Me.TileRaporFinans.Name = "TileRaporFinans"
        '
        'RAPORLAR
        '
        Me.RAPORLAR.AppearanceItem.Normal.BackColor = System.Drawing.Color.RoyalBlue
        Me.RAPORLAR.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.RAPORLAR.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.RAPORLAR.AppearanceItem.Normal.Options.UseBackColor = True
        Me.RAPORLAR.AppearanceItem.Normal.Options.UseFont = True
        Me.RAPORLAR.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement16.Text = "RAPORLAR"
        TileItemElement16.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.RAPORLAR.Elements.Add(TileItemElement16)
        Me.RAPORLAR.Id = 15
        Me.RAPORLAR.Name = "RAPORLAR"
        '
        'MALI_RAPORLAR
        '
        Me.MALI_RAPORLAR.AppearanceItem.Normal.BackColor = System.Drawing.Color.RoyalBlue
        Me.MALI_RAPORLAR.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.MALI_RAPORLAR.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.MALI_RAPORLAR.AppearanceItem.Normal.Options.UseBackColor = True
        Me.MALI_RAPORLAR.AppearanceItem.Normal.Options.UseFont = True
        Me.MALI_RAPORLAR.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement17.Text = "MALI_RAPORLAR"
        TileItemElement17.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.MALI_RAPORLAR.Elements.Add(TileItemElement17)
        Me.MALI_RAPORLAR.Id = 16
        Me.MALI_RAPORLAR.Name = "MALI_RAPORLAR"
        '
        'TAHSILAT
        '
        Me.TAHSILAT.AppearanceItem.Normal.BackColor = System.Drawing.Color.ForestGreen
        Me.TAHSILAT.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TAHSILAT.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.TAHSILAT.AppearanceItem.Normal.Options.UseBackColor = True
        Me.TAHSILAT.AppearanceItem.Normal.Options.UseFont = True
        Me.TAHSILAT.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement18.Text = "TAHSILAT"
        TileItemElement18.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TAHSILAT.Elements.Add(TileItemElement18)
        Me.TAHSILAT.Id = 17
        Me.TAHSILAT.Name = "TAHSILAT"
        '
        'ODEME
        '
        Me.ODEME.AppearanceItem.Normal.BackColor = System.Drawing.Color.Firebrick
        Me.ODEME.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ODEME.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.ODEME.AppearanceItem.Normal.Options.UseBackColor = True
        Me.ODEME.AppearanceItem.Normal.Options.UseFont = True
        Me.ODEME.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement19.Text = "ODEME"
        TileItemElement19.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.ODEME.Elements.Add(TileItemElement19)
        Me.ODEME.Id = 18
        Me.ODEME.Name = "ODEME"
        '
        'MASRAF_GIRISI
        '
        Me.MASRAF_GIRISI.AppearanceItem.Normal.BackColor = System.Drawing.Color.Firebrick
        Me.MASRAF_GIRISI.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.MASRAF_GIRISI.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.MASRAF_GIRISI.AppearanceItem.Normal.Options.UseBackColor = True
        Me.MASRAF_GIRISI.AppearanceItem.Normal.Options.UseFont = True
        Me.MASRAF_GIRISI.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement20.Text = "MASRAF_GIRISI"
        TileItemElement20.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.MASRAF_GIRISI.Elements.Add(TileItemElement20)
        Me.MASRAF_GIRISI.Id = 19
        Me.MASRAF_GIRISI.Name = "MASRAF_GIRISI"
        '
        'CARILER
        '
        Me.CARILER.AppearanceItem.Normal.BackColor = System.Drawing.Color.CornflowerBlue
        Me.CARILER.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CARILER.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.CARILER.AppearanceItem.Normal.Options.UseBackColor = True
        Me.CARILER.AppearanceItem.Normal.Options.UseFont = True
        Me.CARILER.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement21.Text = "CARILER"
        TileItemElement21.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.CARILER.Elements.Add(TileItemElement21)
        Me.CARILER.Id = 20
        Me.CARILER.Name = "CARILER"
        '
        'DEPO_SEFK
        '
        Me.DEPO_SEFK.AppearanceItem.Normal.BackColor = System.Drawing.Color.CornflowerBlue
        Me.DEPO_SEFK.AppearanceItem.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.DEPO_SEFK.AppearanceItem.Normal.ForeColor = System.Drawing.Color.White
        Me.DEPO_SEFK.AppearanceItem.Normal.Options.UseBackColor = True
        Me.DEPO_SEFK.AppearanceItem.Normal.Options.UseFont = True
        Me.DEPO_SEFK.AppearanceItem.Normal.Options.UseForeColor = True
        TileItemElement22.Text = "DEPO_SEVK"
        TileItemElement22.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.DEPO_SEFK.Elements.Add(TileItemElement22)
        Me.DEPO_SEFK.Id = 21
        Me.DEPO_SEFK.Name = "DEPO_SEFK"
        '
        'ALT_PANEL
        '
        Me.ALT_PANEL.ColumnCount = 5
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.ALT_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.ALT_PANEL.Controls.Add(Me.SERVER_BAGALNTI_VARMI, 0, 1)
        Me.ALT_PANEL.Controls.Add(Me.GONDERILMEMIS, 1, 1)
        Me.ALT_PANEL.Controls.Add(Me.BILGI_ALIM_DURUMU, 2, 1)
        Me.ALT_PANEL.Controls.Add(Me.VRS, 3, 1)
        Me.ALT_PANEL.Controls.Add(Me.TELEFON_RESMI, 4, 1)
        Me.ALT_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ALT_PANEL.Location = New System.Drawing.Point(0, 540)
        Me.ALT_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.ALT_PANEL.Name = "ALT_PANEL"
        Me.ALT_PANEL.RowCount = 2
        Me.ALT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ALT_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.ALT_PANEL.Size = New System.Drawing.Size(1024, 228)
        Me.ALT_PANEL.TabIndex = 2
        '
        'SERVER_BAGALNTI_VARMI
        '
        Me.SERVER_BAGALNTI_VARMI.BackColor = System.Drawing.Color.Green
        Me.SERVER_BAGALNTI_VARMI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SERVER_BAGALNTI_VARMI.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SERVER_BAGALNTI_VARMI.ForeColor = System.Drawing.Color.White
        Me.SERVER_BAGALNTI_VARMI.Margin = New System.Windows.Forms.Padding(1)
        Me.SERVER_BAGALNTI_VARMI.Name = "SERVER_BAGALNTI_VARMI"
        Me.SERVER_BAGALNTI_VARMI.TabIndex = 0
        Me.SERVER_BAGALNTI_VARMI.Text = "Server"
        Me.SERVER_BAGALNTI_VARMI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GONDERILMEMIS
        '
        Me.GONDERILMEMIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GONDERILMEMIS.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GONDERILMEMIS.ForeColor = System.Drawing.Color.Crimson
        Me.GONDERILMEMIS.Name = "GONDERILMEMIS"
        Me.GONDERILMEMIS.TabIndex = 1
        Me.GONDERILMEMIS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BILGI_ALIM_DURUMU
        '
        Me.BILGI_ALIM_DURUMU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BILGI_ALIM_DURUMU.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BILGI_ALIM_DURUMU.ForeColor = System.Drawing.Color.DimGray
        Me.BILGI_ALIM_DURUMU.Name = "BILGI_ALIM_DURUMU"
        Me.BILGI_ALIM_DURUMU.TabIndex = 2
        Me.BILGI_ALIM_DURUMU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VRS
        '
        Me.VRS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VRS.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.VRS.ForeColor = System.Drawing.Color.Gray
        Me.VRS.Name = "VRS"
        Me.VRS.TabIndex = 3
        Me.VRS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELEFON_RESMI
        '
        Me.TELEFON_RESMI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON_RESMI.Name = "TELEFON_RESMI"
        Me.TELEFON_RESMI.TabIndex = 4
        Me.TELEFON_RESMI.Visible = False
        '
        'WorkerGonder, WorkerServerdanAl, WorkerMerkeziPaket
        '
        Me.WorkerGonder.WorkerSupportsCancellation = True
        Me.WorkerServerdanAl.WorkerSupportsCancellation = True
        Me.WorkerMerkeziPaket.WorkerSupportsCancellation = True
        '
        'TimmerGonger
        '
        Me.TimmerGonger.Interval = 15000
        '
        'TimmerKullaniciSayisiKotrol
        '
        Me.TimmerKullaniciSayisiKotrol.Enabled = True
        Me.TimmerKullaniciSayisiKotrol.Interval = 10000
        '
        'TimmerYazKotrol
        '
        Me.TimmerYazKotrol.Interval = 5000
        '
        'TimmerBaglantiYoksaKapat
        '
        Me.TimmerBaglantiYoksaKapat.Interval = 5000
        '
        'TimmerMerkeziPaket
        '
        Me.TimmerMerkeziPaket.Interval = 20000
        '
        'TimmerTSantral
        '
        Me.TimmerTSantral.Interval = 5000
        '
        'GarsonCagirTimmer
        '
        Me.GarsonCagirTimmer.Interval = 1000
        '
        'eCallerTimmer
        '
        Me.eCallerTimmer.Interval = 1000
        '
        'AnaFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.DIS_PANEL)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "AnaFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "P_POS"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.DIS_PANEL.ResumeLayout(False)
        Me.UST_PANEL.ResumeLayout(False)
        CType(Me.RESIM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ALT_PANEL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
