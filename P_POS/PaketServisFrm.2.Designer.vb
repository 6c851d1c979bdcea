<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaketServisFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PaketServisFrm))
        Me.ANA_PANEL_PAKET = New P_POS.MyTableLayoutPanel()
        Me.BASLIK_PANEL = New P_POS.MyTableLayoutPanel()
        Me.ZAMAN = New DevExpress.XtraEditors.LabelControl()
        Me.FK_PAKET_SERVIS = New P_POS.MyBaslik()
        Me.KAPAT = New System.Windows.Forms.Label()
        Me.FK_YENILE = New System.Windows.Forms.Button()
        Me.RedEdilenSayisi = New System.Windows.Forms.Label()
        Me.labelLokasyon = New System.Windows.Forms.Label()
        Me.TAB_KONTROL = New DevExpress.XtraTab.XtraTabControl()
        Me.PAKETLER = New DevExpress.XtraTab.XtraTabPage()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.PAKET_SERVIS_GRD = New P_POS.DXSample.MyGridControl()
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GORUNUM_KAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.T4 = New System.Windows.Forms.ToolStripSeparator()
        Me.YENILE = New System.Windows.Forms.ToolStripMenuItem()
        Me.T1 = New System.Windows.Forms.ToolStripSeparator()
        Me.YENI_LOKASYONA_GONDER = New System.Windows.Forms.ToolStripMenuItem()
        Me.T2 = New System.Windows.Forms.ToolStripSeparator()
        Me.IPTAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FK_FIS_ICERIGI = New System.Windows.Forms.ToolStripMenuItem()
        Me.FK_FIS_ICERIGI_TT = New System.Windows.Forms.ToolStripSeparator()
        Me.YEMEK_SEPETI_TESLIM_EDILDI = New System.Windows.Forms.ToolStripMenuItem()
        Me.PAKET_SERVIS_GW = New P_POS.DXSample.MyGridView()
        Me.BUTON_PANEL_PAKET = New P_POS.MyTableLayoutPanel()
        Me.FK_SATIS = New System.Windows.Forms.Button()
        Me.PAKETCI = New System.Windows.Forms.Button()
        Me.panelKartlar = New P_POS.MyTableLayoutPanel()
        Me.grupPanel = New P_POS.MyTableLayoutPanel()
        Me.tumuBtn = New System.Windows.Forms.Button()
        Me.kuryedebtn = New System.Windows.Forms.Button()
        Me.bekleyenlerbtn = New System.Windows.Forms.Button()
        Me.emextenGelenbtn = New System.Windows.Forms.Button()
        Me.yemekSepetindenGelenBtn = New System.Windows.Forms.Button()
        Me.telefonlaGelenBtn = New System.Windows.Forms.Button()
        Me.secimiKaldirBtn = New System.Windows.Forms.Button()
        Me.tumunusecBtn = New System.Windows.Forms.Button()
        Me.paketciIcinSec = New System.Windows.Forms.Button()
        Me.getirdenGelenBtn = New System.Windows.Forms.Button()
        Me.TrendyoldanGelen = New System.Windows.Forms.Button()
        Me.CEVAPLANMAMIS_ARAMALAR = New DevExpress.XtraTab.XtraTabPage()
        Me.PANEL_CEVAPSIZLAR = New P_POS.MyTableLayoutPanel()
        Me.KT_SATIS = New System.Windows.Forms.Button()
        Me.CEVAPSIZ = New P_POS.DXSample.MyGridControl()
        Me.SAGMENU_CEV = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GORUSME_YAPILDI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GORUNUM_KAYDET_CEV = New System.Windows.Forms.ToolStripMenuItem()
        Me.CEVAPSIZ_GW = New P_POS.DXSample.MyGridView()
        Me.YENILEYICI = New System.Windows.Forms.Timer(Me.components)
        Me.migrosGelenBtn = New System.Windows.Forms.Button()
        Me.KASAYA_NAKIT_YAZDIR_TIRE = New System.Windows.Forms.ToolStripSeparator()
        Me.KASAYA_NAKIT_YAZDIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.SECILENLERE_ADISYON_YAZDIR_TT = New System.Windows.Forms.ToolStripSeparator()
        Me.SECILENLERE_ADISYON_YAZDIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.AksiyonPanel = New P_POS.MyTableLayoutPanel()
        Me.KURYE_CAGIR = New System.Windows.Forms.Button()
        Me.ANA_PANEL_PAKET.SuspendLayout()
        Me.BASLIK_PANEL.SuspendLayout()
        CType(Me.TAB_KONTROL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_KONTROL.SuspendLayout()
        Me.PAKETLER.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PAKET_SERVIS_GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAG_MENU.SuspendLayout()
        CType(Me.PAKET_SERVIS_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BUTON_PANEL_PAKET.SuspendLayout()
        Me.AksiyonPanel.SuspendLayout()
        Me.grupPanel.SuspendLayout()
        Me.CEVAPLANMAMIS_ARAMALAR.SuspendLayout()
        Me.PANEL_CEVAPSIZLAR.SuspendLayout()
        CType(Me.CEVAPSIZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAGMENU_CEV.SuspendLayout()
        CType(Me.CEVAPSIZ_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANA_PANEL_PAKET
        '
        Me.ANA_PANEL_PAKET.ColumnCount = 2
        Me.ANA_PANEL_PAKET.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ANA_PANEL_PAKET.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL_PAKET.Controls.Add(Me.BASLIK_PANEL, 0, 0)
        Me.ANA_PANEL_PAKET.Controls.Add(Me.TAB_KONTROL, 0, 1)
        Me.ANA_PANEL_PAKET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL_PAKET.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL_PAKET.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_PANEL_PAKET.Name = "ANA_PANEL_PAKET"
        Me.ANA_PANEL_PAKET.RowCount = 2
        Me.ANA_PANEL_PAKET.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.ANA_PANEL_PAKET.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL_PAKET.Size = New System.Drawing.Size(1024, 768)
        Me.ANA_PANEL_PAKET.TabIndex = 2
        '
        'BASLIK_PANEL
        '
        Me.BASLIK_PANEL.ColumnCount = 7
        Me.ANA_PANEL_PAKET.SetColumnSpan(Me.BASLIK_PANEL, 2)
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.BASLIK_PANEL.Controls.Add(Me.ZAMAN, 0, 0)
        Me.BASLIK_PANEL.Controls.Add(Me.FK_PAKET_SERVIS, 0, 0)
        Me.BASLIK_PANEL.Controls.Add(Me.KAPAT, 6, 0)
        Me.BASLIK_PANEL.Controls.Add(Me.FK_YENILE, 4, 0)
        Me.BASLIK_PANEL.Controls.Add(Me.RedEdilenSayisi, 2, 0)
        Me.BASLIK_PANEL.Controls.Add(Me.labelLokasyon, 3, 0)
        Me.BASLIK_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BASLIK_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.BASLIK_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.BASLIK_PANEL.Name = "BASLIK_PANEL"
        Me.BASLIK_PANEL.RowCount = 1
        Me.BASLIK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BASLIK_PANEL.Size = New System.Drawing.Size(1024, 55)
        Me.BASLIK_PANEL.TabIndex = 2
        '
        'ZAMAN
        '
        Me.ZAMAN.AllowHtmlString = True
        Me.ZAMAN.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ZAMAN.Appearance.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ZAMAN.Appearance.Options.UseFont = True
        Me.ZAMAN.Appearance.Options.UseForeColor = True
        Me.ZAMAN.Appearance.Options.UseTextOptions = True
        Me.ZAMAN.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ZAMAN.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ZAMAN.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ZAMAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZAMAN.Location = New System.Drawing.Point(691, 0)
        Me.ZAMAN.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ZAMAN.Name = "ZAMAN"
        Me.ZAMAN.Size = New System.Drawing.Size(66, 55)
        Me.ZAMAN.TabIndex = 14
        '
        'FK_PAKET_SERVIS
        '
        Me.FK_PAKET_SERVIS.BackColor = System.Drawing.Color.White
        Me.FK_PAKET_SERVIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_PAKET_SERVIS.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.FK_PAKET_SERVIS.ForeColor = System.Drawing.Color.Crimson
        Me.FK_PAKET_SERVIS.Location = New System.Drawing.Point(0, 0)
        Me.FK_PAKET_SERVIS.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_PAKET_SERVIS.Name = "FK_PAKET_SERVIS"
        Me.FK_PAKET_SERVIS.Size = New System.Drawing.Size(689, 54)
        Me.FK_PAKET_SERVIS.TabIndex = 11
        Me.FK_PAKET_SERVIS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAPAT
        '
        Me.KAPAT.AutoSize = True
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(964, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(60, 55)
        Me.KAPAT.TabIndex = 2
        Me.KAPAT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FK_YENILE
        '
        Me.FK_YENILE.BackColor = System.Drawing.Color.ForestGreen
        Me.FK_YENILE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_YENILE.FlatAppearance.BorderSize = 0
        Me.FK_YENILE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_YENILE.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_YENILE.ForeColor = System.Drawing.Color.White
        Me.FK_YENILE.Image = CType(resources.GetObject("FK_YENILE.Image"), System.Drawing.Image)
        Me.FK_YENILE.Location = New System.Drawing.Point(879, 0)
        Me.FK_YENILE.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.FK_YENILE.Name = "FK_YENILE"
        Me.FK_YENILE.Size = New System.Drawing.Size(59, 55)
        Me.FK_YENILE.TabIndex = 10
        Me.FK_YENILE.TabStop = False
        Me.FK_YENILE.Text = "Yenile"
        Me.FK_YENILE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FK_YENILE.UseVisualStyleBackColor = False
        '
        'RedEdilenSayisi
        '
        Me.RedEdilenSayisi.AutoSize = True
        Me.RedEdilenSayisi.BackColor = System.Drawing.Color.Crimson
        Me.RedEdilenSayisi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RedEdilenSayisi.Font = New System.Drawing.Font("Segoe UI Semibold", 20.0!, System.Drawing.FontStyle.Bold)
        Me.RedEdilenSayisi.ForeColor = System.Drawing.Color.White
        Me.RedEdilenSayisi.Location = New System.Drawing.Point(762, 0)
        Me.RedEdilenSayisi.Name = "RedEdilenSayisi"
        Me.RedEdilenSayisi.Size = New System.Drawing.Size(54, 55)
        Me.RedEdilenSayisi.TabIndex = 12
        Me.RedEdilenSayisi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RedEdilenSayisi.Visible = False
        '
        'labelLokasyon
        '
        Me.labelLokasyon.AutoSize = True
        Me.labelLokasyon.BackColor = System.Drawing.Color.CornflowerBlue
        Me.labelLokasyon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelLokasyon.Image = My.Resources.Resources.T
        Me.labelLokasyon.Location = New System.Drawing.Point(822, 0)
        Me.labelLokasyon.Name = "labelLokasyon"
        Me.labelLokasyon.Size = New System.Drawing.Size(54, 55)
        Me.labelLokasyon.TabIndex = 13
        '
        'TAB_KONTROL
        '
        Me.TAB_KONTROL.Appearance.BackColor = System.Drawing.Color.White
        Me.TAB_KONTROL.Appearance.Options.UseBackColor = True
        Me.TAB_KONTROL.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TAB_KONTROL.AppearancePage.Header.Options.UseFont = True
        Me.ANA_PANEL_PAKET.SetColumnSpan(Me.TAB_KONTROL, 2)
        Me.TAB_KONTROL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_KONTROL.Location = New System.Drawing.Point(0, 56)
        Me.TAB_KONTROL.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.TAB_KONTROL.Name = "TAB_KONTROL"
        Me.TAB_KONTROL.SelectedTabPage = Me.PAKETLER
        Me.TAB_KONTROL.Size = New System.Drawing.Size(1024, 712)
        Me.TAB_KONTROL.TabIndex = 3
        Me.TAB_KONTROL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.PAKETLER, Me.CEVAPLANMAMIS_ARAMALAR})
        '
        'PAKETLER
        '
        Me.PAKETLER.Controls.Add(Me.TableLayoutPanel1)
        Me.PAKETLER.Name = "PAKETLER"
        Me.PAKETLER.Size = New System.Drawing.Size(1018, 672)
        Me.PAKETLER.Text = "Paketler"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PAKET_SERVIS_GRD, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BUTON_PANEL_PAKET, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grupPanel, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1018, 672)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'PAKET_SERVIS_GRD
        '
        Me.PAKET_SERVIS_GRD.ContextMenuStrip = Me.SAG_MENU
        Me.PAKET_SERVIS_GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKET_SERVIS_GRD.Location = New System.Drawing.Point(90, 1)
        Me.PAKET_SERVIS_GRD.MainView = Me.PAKET_SERVIS_GW
        Me.PAKET_SERVIS_GRD.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.PAKET_SERVIS_GRD.Name = "PAKET_SERVIS_GRD"
        Me.PAKET_SERVIS_GRD.Size = New System.Drawing.Size(868, 671)
        Me.PAKET_SERVIS_GRD.TabIndex = 0
        Me.PAKET_SERVIS_GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.PAKET_SERVIS_GW})
        Me.PAKET_SERVIS_GRD.Visible = False
        '
        'SAG_MENU
        '
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GORUNUM_KAYDET, Me.T4, Me.YENILE, Me.T1, Me.YENI_LOKASYONA_GONDER, Me.T2, Me.IPTAL, Me.ToolStripMenuItem1, Me.FK_FIS_ICERIGI, Me.FK_FIS_ICERIGI_TT, Me.YEMEK_SEPETI_TESLIM_EDILDI, Me.KASAYA_NAKIT_YAZDIR_TIRE, Me.KASAYA_NAKIT_YAZDIR, Me.SECILENLERE_ADISYON_YAZDIR_TT, Me.SECILENLERE_ADISYON_YAZDIR})
        Me.SAG_MENU.Name = "SAG_MENU"
        Me.SAG_MENU.Size = New System.Drawing.Size(369, 238)
        '
        'GORUNUM_KAYDET
        '
        Me.GORUNUM_KAYDET.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GORUNUM_KAYDET.Name = "GORUNUM_KAYDET"
        Me.GORUNUM_KAYDET.Size = New System.Drawing.Size(368, 34)
        Me.GORUNUM_KAYDET.Text = "GORUNUM_KAYDET"
        '
        'T4
        '
        Me.T4.Name = "T4"
        Me.T4.Size = New System.Drawing.Size(365, 6)
        '
        'YENILE
        '
        Me.YENILE.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.YENILE.Name = "YENILE"
        Me.YENILE.Size = New System.Drawing.Size(368, 34)
        Me.YENILE.Text = "YENILE"
        '
        'T1
        '
        Me.T1.Name = "T1"
        Me.T1.Size = New System.Drawing.Size(365, 6)
        '
        'YENI_LOKASYONA_GONDER
        '
        Me.YENI_LOKASYONA_GONDER.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.YENI_LOKASYONA_GONDER.Name = "YENI_LOKASYONA_GONDER"
        Me.YENI_LOKASYONA_GONDER.Size = New System.Drawing.Size(368, 34)
        Me.YENI_LOKASYONA_GONDER.Text = "YENI_LOKASYONA_GONDER"
        '
        'T2
        '
        Me.T2.Name = "T2"
        Me.T2.Size = New System.Drawing.Size(365, 6)
        '
        'IPTAL
        '
        Me.IPTAL.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.IPTAL.Name = "IPTAL"
        Me.IPTAL.Size = New System.Drawing.Size(368, 34)
        Me.IPTAL.Text = "IPTAL"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(365, 6)
        '
        'FK_FIS_ICERIGI
        '
        Me.FK_FIS_ICERIGI.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.FK_FIS_ICERIGI.Name = "FK_FIS_ICERIGI"
        Me.FK_FIS_ICERIGI.Size = New System.Drawing.Size(368, 34)
        Me.FK_FIS_ICERIGI.Text = "FisIcerigi"
        '
        'FK_FIS_ICERIGI_TT
        '
        Me.FK_FIS_ICERIGI_TT.Name = "FK_FIS_ICERIGI_TT"
        Me.FK_FIS_ICERIGI_TT.Size = New System.Drawing.Size(365, 6)
        '
        'YEMEK_SEPETI_TESLIM_EDILDI
        '
        Me.YEMEK_SEPETI_TESLIM_EDILDI.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.YEMEK_SEPETI_TESLIM_EDILDI.Name = "YEMEK_SEPETI_TESLIM_EDILDI"
        Me.YEMEK_SEPETI_TESLIM_EDILDI.Size = New System.Drawing.Size(368, 34)
        Me.YEMEK_SEPETI_TESLIM_EDILDI.Text = "YEMEK_SEPETI_TESLIM_EDILDI"
        '
        'PAKET_SERVIS_GW
        '
        Me.PAKET_SERVIS_GW.Appearance.GroupPanel.BackColor = System.Drawing.Color.White
        Me.PAKET_SERVIS_GW.Appearance.GroupPanel.Options.UseBackColor = True
        Me.PAKET_SERVIS_GW.ColumnPanelRowHeight = 40
        Me.PAKET_SERVIS_GW.GridControl = Me.PAKET_SERVIS_GRD
        Me.PAKET_SERVIS_GW.Name = "PAKET_SERVIS_GW"
        Me.PAKET_SERVIS_GW.OptionsBehavior.Editable = False
        Me.PAKET_SERVIS_GW.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.PAKET_SERVIS_GW.OptionsSelection.UseIndicatorForSelection = False
        Me.PAKET_SERVIS_GW.OptionsView.ColumnAutoWidth = False
        Me.PAKET_SERVIS_GW.OptionsView.ShowAutoFilterRow = True
        Me.PAKET_SERVIS_GW.OptionsView.ShowDetailButtons = False
        Me.PAKET_SERVIS_GW.OptionsView.ShowGroupPanel = False
        Me.PAKET_SERVIS_GW.OptionsView.ShowIndicator = False
        Me.PAKET_SERVIS_GW.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.PAKET_SERVIS_GW.RowHeight = 45
        Me.PAKET_SERVIS_GW.Tag = "PAKET"
        '
        'BUTON_PANEL_PAKET
        '
        Me.BUTON_PANEL_PAKET.BackColor = System.Drawing.Color.White
        Me.BUTON_PANEL_PAKET.ColumnCount = 1
        Me.BUTON_PANEL_PAKET.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BUTON_PANEL_PAKET.Controls.Add(Me.FK_SATIS, 0, 0)
        Me.BUTON_PANEL_PAKET.Controls.Add(Me.PAKETCI, 0, 1)
        Me.BUTON_PANEL_PAKET.Controls.Add(Me.panelKartlar, 0, 2)
        Me.BUTON_PANEL_PAKET.Controls.Add(Me.AksiyonPanel, 0, 3)
        Me.BUTON_PANEL_PAKET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BUTON_PANEL_PAKET.Location = New System.Drawing.Point(1, 1)
        Me.BUTON_PANEL_PAKET.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.BUTON_PANEL_PAKET.Name = "BUTON_PANEL_PAKET"
        Me.BUTON_PANEL_PAKET.RowCount = 4
        Me.BUTON_PANEL_PAKET.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.BUTON_PANEL_PAKET.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.BUTON_PANEL_PAKET.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.BUTON_PANEL_PAKET.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BUTON_PANEL_PAKET.Size = New System.Drawing.Size(88, 671)
        Me.BUTON_PANEL_PAKET.TabIndex = 1
        '
        'FK_SATIS
        '
        Me.FK_SATIS.BackColor = System.Drawing.Color.CornflowerBlue
        Me.FK_SATIS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FK_SATIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_SATIS.FlatAppearance.BorderSize = 0
        Me.FK_SATIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_SATIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.FK_SATIS.ForeColor = System.Drawing.Color.White
        Me.FK_SATIS.Image = CType(resources.GetObject("FK_SATIS.Image"), System.Drawing.Image)
        Me.FK_SATIS.Location = New System.Drawing.Point(0, 0)
        Me.FK_SATIS.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_SATIS.Name = "FK_SATIS"
        Me.FK_SATIS.Size = New System.Drawing.Size(88, 74)
        Me.FK_SATIS.TabIndex = 18
        Me.FK_SATIS.TabStop = False
        Me.FK_SATIS.Text = "Ekran"
        Me.FK_SATIS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FK_SATIS.UseVisualStyleBackColor = False
        '
        'PAKETCI
        '
        Me.PAKETCI.BackColor = System.Drawing.Color.Indigo
        Me.PAKETCI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PAKETCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKETCI.FlatAppearance.BorderSize = 0
        Me.PAKETCI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PAKETCI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.PAKETCI.ForeColor = System.Drawing.Color.White
        Me.PAKETCI.Image = My.Resources.Resources.add_user_2_24
        Me.PAKETCI.Location = New System.Drawing.Point(0, 75)
        Me.PAKETCI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.PAKETCI.Name = "PAKETCI"
        Me.PAKETCI.Size = New System.Drawing.Size(88, 74)
        Me.PAKETCI.TabIndex = 6
        Me.PAKETCI.TabStop = False
        Me.PAKETCI.Text = "Paketci"
        Me.PAKETCI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PAKETCI.UseVisualStyleBackColor = False
        '
        'panelKartlar
        '
        Me.panelKartlar.ColumnCount = 1
        Me.panelKartlar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelKartlar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelKartlar.Location = New System.Drawing.Point(0, 150)
        Me.panelKartlar.Margin = New System.Windows.Forms.Padding(0)
        Me.panelKartlar.Name = "panelKartlar"
        Me.panelKartlar.RowCount = 1
        Me.panelKartlar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panelKartlar.Size = New System.Drawing.Size(88, 521)
        Me.panelKartlar.TabIndex = 19
        '
        'grupPanel
        '
        Me.grupPanel.BackColor = System.Drawing.Color.Transparent
        Me.grupPanel.ColumnCount = 1
        Me.grupPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.grupPanel.Controls.Add(Me.tumuBtn, 0, 0)
        Me.grupPanel.Controls.Add(Me.kuryedebtn, 0, 2)
        Me.grupPanel.Controls.Add(Me.bekleyenlerbtn, 0, 1)
        Me.grupPanel.Controls.Add(Me.emextenGelenbtn, 0, 7)
        Me.grupPanel.Controls.Add(Me.yemekSepetindenGelenBtn, 0, 6)
        Me.grupPanel.Controls.Add(Me.telefonlaGelenBtn, 0, 5)
        Me.grupPanel.Controls.Add(Me.secimiKaldirBtn, 0, 13)
        Me.grupPanel.Controls.Add(Me.tumunusecBtn, 0, 12)
        Me.grupPanel.Controls.Add(Me.paketciIcinSec, 0, 3)
        Me.grupPanel.Controls.Add(Me.getirdenGelenBtn, 0, 9)
        Me.grupPanel.Controls.Add(Me.TrendyoldanGelen, 0, 8)
        Me.grupPanel.Controls.Add(Me.migrosGelenBtn, 0, 10)
        Me.grupPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grupPanel.Location = New System.Drawing.Point(959, 0)
        Me.grupPanel.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.grupPanel.Name = "grupPanel"
        Me.grupPanel.RowCount = 15
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.grupPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.grupPanel.Size = New System.Drawing.Size(59, 672)
        Me.grupPanel.TabIndex = 2
        '
        'tumuBtn
        '
        Me.tumuBtn.BackgroundImage = My.Resources.Resources.circlecornflowerblue
        Me.tumuBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.tumuBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tumuBtn.FlatAppearance.BorderSize = 0
        Me.tumuBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.tumuBtn.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.tumuBtn.ForeColor = System.Drawing.Color.White
        Me.tumuBtn.Location = New System.Drawing.Point(3, 3)
        Me.tumuBtn.Name = "tumuBtn"
        Me.tumuBtn.Size = New System.Drawing.Size(53, 48)
        Me.tumuBtn.TabIndex = 0
        Me.tumuBtn.Text = "T"
        Me.tumuBtn.UseVisualStyleBackColor = True
        '
        'kuryedebtn
        '
        Me.kuryedebtn.BackgroundImage = My.Resources.Resources.circleIndigo
        Me.kuryedebtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.kuryedebtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kuryedebtn.FlatAppearance.BorderSize = 0
        Me.kuryedebtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.kuryedebtn.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kuryedebtn.ForeColor = System.Drawing.Color.White
        Me.kuryedebtn.Image = My.Resources.Resources.scooter_2_24
        Me.kuryedebtn.Location = New System.Drawing.Point(3, 111)
        Me.kuryedebtn.Name = "kuryedebtn"
        Me.kuryedebtn.Size = New System.Drawing.Size(53, 48)
        Me.kuryedebtn.TabIndex = 1
        Me.kuryedebtn.UseVisualStyleBackColor = True
        '
        'bekleyenlerbtn
        '
        Me.bekleyenlerbtn.BackgroundImage = My.Resources.Resources.circleCrimson
        Me.bekleyenlerbtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bekleyenlerbtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bekleyenlerbtn.FlatAppearance.BorderSize = 0
        Me.bekleyenlerbtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bekleyenlerbtn.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bekleyenlerbtn.ForeColor = System.Drawing.Color.White
        Me.bekleyenlerbtn.Location = New System.Drawing.Point(3, 57)
        Me.bekleyenlerbtn.Name = "bekleyenlerbtn"
        Me.bekleyenlerbtn.Size = New System.Drawing.Size(53, 48)
        Me.bekleyenlerbtn.TabIndex = 2
        Me.bekleyenlerbtn.Text = "B"
        Me.bekleyenlerbtn.UseVisualStyleBackColor = True
        '
        'emextenGelenbtn
        '
        Me.emextenGelenbtn.BackgroundImage = My.Resources.Resources.circleBeyaz
        Me.emextenGelenbtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.emextenGelenbtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.emextenGelenbtn.FlatAppearance.BorderSize = 0
        Me.emextenGelenbtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.emextenGelenbtn.Font = New System.Drawing.Font("Segoe UI Black", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.emextenGelenbtn.ForeColor = System.Drawing.Color.White
        Me.emextenGelenbtn.Image = CType(resources.GetObject("emextenGelenbtn.Image"), System.Drawing.Image)
        Me.emextenGelenbtn.Location = New System.Drawing.Point(3, 348)
        Me.emextenGelenbtn.Name = "emextenGelenbtn"
        Me.emextenGelenbtn.Size = New System.Drawing.Size(53, 39)
        Me.emextenGelenbtn.TabIndex = 4
        Me.emextenGelenbtn.UseVisualStyleBackColor = True
        '
        'yemekSepetindenGelenBtn
        '
        Me.yemekSepetindenGelenBtn.BackgroundImage = My.Resources.Resources.circleBeyaz
        Me.yemekSepetindenGelenBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.yemekSepetindenGelenBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.yemekSepetindenGelenBtn.FlatAppearance.BorderSize = 0
        Me.yemekSepetindenGelenBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.yemekSepetindenGelenBtn.Font = New System.Drawing.Font("Segoe UI Black", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.yemekSepetindenGelenBtn.ForeColor = System.Drawing.Color.White
        Me.yemekSepetindenGelenBtn.Image = CType(resources.GetObject("yemekSepetindenGelenBtn.Image"), System.Drawing.Image)
        Me.yemekSepetindenGelenBtn.Location = New System.Drawing.Point(3, 303)
        Me.yemekSepetindenGelenBtn.Name = "yemekSepetindenGelenBtn"
        Me.yemekSepetindenGelenBtn.Size = New System.Drawing.Size(53, 39)
        Me.yemekSepetindenGelenBtn.TabIndex = 3
        Me.yemekSepetindenGelenBtn.UseVisualStyleBackColor = True
        '
        'telefonlaGelenBtn
        '
        Me.telefonlaGelenBtn.BackgroundImage = My.Resources.Resources.circleBeyaz
        Me.telefonlaGelenBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.telefonlaGelenBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.telefonlaGelenBtn.FlatAppearance.BorderSize = 0
        Me.telefonlaGelenBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.telefonlaGelenBtn.Font = New System.Drawing.Font("Segoe UI Black", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.telefonlaGelenBtn.ForeColor = System.Drawing.Color.White
        Me.telefonlaGelenBtn.Image = CType(resources.GetObject("telefonlaGelenBtn.Image"), System.Drawing.Image)
        Me.telefonlaGelenBtn.Location = New System.Drawing.Point(3, 258)
        Me.telefonlaGelenBtn.Name = "telefonlaGelenBtn"
        Me.telefonlaGelenBtn.Size = New System.Drawing.Size(53, 39)
        Me.telefonlaGelenBtn.TabIndex = 5
        Me.telefonlaGelenBtn.UseVisualStyleBackColor = True
        '
        'secimiKaldirBtn
        '
        Me.secimiKaldirBtn.BackgroundImage = CType(resources.GetObject("secimiKaldirBtn.BackgroundImage"), System.Drawing.Image)
        Me.secimiKaldirBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.secimiKaldirBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.secimiKaldirBtn.FlatAppearance.BorderSize = 0
        Me.secimiKaldirBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.secimiKaldirBtn.Font = New System.Drawing.Font("Segoe UI Black", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.secimiKaldirBtn.ForeColor = System.Drawing.Color.White
        Me.secimiKaldirBtn.Location = New System.Drawing.Point(3, 621)
        Me.secimiKaldirBtn.Name = "secimiKaldirBtn"
        Me.secimiKaldirBtn.Size = New System.Drawing.Size(53, 48)
        Me.secimiKaldirBtn.TabIndex = 7
        Me.secimiKaldirBtn.UseVisualStyleBackColor = True
        '
        'tumunusecBtn
        '
        Me.tumunusecBtn.BackgroundImage = CType(resources.GetObject("tumunusecBtn.BackgroundImage"), System.Drawing.Image)
        Me.tumunusecBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.tumunusecBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tumunusecBtn.FlatAppearance.BorderSize = 0
        Me.tumunusecBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.tumunusecBtn.Font = New System.Drawing.Font("Segoe UI Black", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.tumunusecBtn.ForeColor = System.Drawing.Color.White
        Me.tumunusecBtn.Location = New System.Drawing.Point(3, 567)
        Me.tumunusecBtn.Name = "tumunusecBtn"
        Me.tumunusecBtn.Size = New System.Drawing.Size(53, 48)
        Me.tumunusecBtn.TabIndex = 6
        Me.tumunusecBtn.UseVisualStyleBackColor = True
        '
        'paketciIcinSec
        '
        Me.paketciIcinSec.BackgroundImage = My.Resources.Resources.circle_48
        Me.paketciIcinSec.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.paketciIcinSec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paketciIcinSec.FlatAppearance.BorderSize = 0
        Me.paketciIcinSec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.paketciIcinSec.Font = New System.Drawing.Font("Segoe UI Black", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.paketciIcinSec.ForeColor = System.Drawing.Color.White
        Me.paketciIcinSec.Image = CType(resources.GetObject("paketciIcinSec.Image"), System.Drawing.Image)
        Me.paketciIcinSec.Location = New System.Drawing.Point(3, 165)
        Me.paketciIcinSec.Name = "paketciIcinSec"
        Me.paketciIcinSec.Size = New System.Drawing.Size(53, 48)
        Me.paketciIcinSec.TabIndex = 8
        Me.paketciIcinSec.UseVisualStyleBackColor = True
        '
        'getirdenGelenBtn
        '
        Me.getirdenGelenBtn.BackgroundImage = My.Resources.Resources.circleBeyaz
        Me.getirdenGelenBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.getirdenGelenBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.getirdenGelenBtn.FlatAppearance.BorderSize = 0
        Me.getirdenGelenBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.getirdenGelenBtn.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.getirdenGelenBtn.ForeColor = System.Drawing.Color.Indigo
        Me.getirdenGelenBtn.Location = New System.Drawing.Point(3, 438)
        Me.getirdenGelenBtn.Name = "getirdenGelenBtn"
        Me.getirdenGelenBtn.Size = New System.Drawing.Size(53, 39)
        Me.getirdenGelenBtn.TabIndex = 9
        Me.getirdenGelenBtn.Text = "G"
        Me.getirdenGelenBtn.UseVisualStyleBackColor = True
        '
        'TrendyoldanGelen
        '
        Me.TrendyoldanGelen.BackgroundImage = My.Resources.Resources.circleBeyaz
        Me.TrendyoldanGelen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TrendyoldanGelen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TrendyoldanGelen.FlatAppearance.BorderSize = 0
        Me.TrendyoldanGelen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TrendyoldanGelen.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.TrendyoldanGelen.ForeColor = System.Drawing.Color.OrangeRed
        Me.TrendyoldanGelen.Location = New System.Drawing.Point(3, 393)
        Me.TrendyoldanGelen.Name = "TrendyoldanGelen"
        Me.TrendyoldanGelen.Size = New System.Drawing.Size(53, 39)
        Me.TrendyoldanGelen.TabIndex = 10
        Me.TrendyoldanGelen.Text = "T"
        Me.TrendyoldanGelen.UseVisualStyleBackColor = True
        '
        'CEVAPLANMAMIS_ARAMALAR
        '
        Me.CEVAPLANMAMIS_ARAMALAR.Controls.Add(Me.PANEL_CEVAPSIZLAR)
        Me.CEVAPLANMAMIS_ARAMALAR.Name = "CEVAPLANMAMIS_ARAMALAR"
        Me.CEVAPLANMAMIS_ARAMALAR.Size = New System.Drawing.Size(1018, 672)
        Me.CEVAPLANMAMIS_ARAMALAR.Text = "Cevaplanmamış aramalar"
        '
        'PANEL_CEVAPSIZLAR
        '
        Me.PANEL_CEVAPSIZLAR.BackColor = System.Drawing.Color.White
        Me.PANEL_CEVAPSIZLAR.ColumnCount = 2
        Me.PANEL_CEVAPSIZLAR.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.PANEL_CEVAPSIZLAR.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_CEVAPSIZLAR.Controls.Add(Me.KT_SATIS, 0, 0)
        Me.PANEL_CEVAPSIZLAR.Controls.Add(Me.CEVAPSIZ, 1, 0)
        Me.PANEL_CEVAPSIZLAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_CEVAPSIZLAR.Location = New System.Drawing.Point(0, 0)
        Me.PANEL_CEVAPSIZLAR.Margin = New System.Windows.Forms.Padding(0)
        Me.PANEL_CEVAPSIZLAR.Name = "PANEL_CEVAPSIZLAR"
        Me.PANEL_CEVAPSIZLAR.RowCount = 1
        Me.PANEL_CEVAPSIZLAR.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 688.0!))
        Me.PANEL_CEVAPSIZLAR.Size = New System.Drawing.Size(1018, 672)
        Me.PANEL_CEVAPSIZLAR.TabIndex = 2
        '
        'KT_SATIS
        '
        Me.KT_SATIS.BackColor = System.Drawing.Color.CornflowerBlue
        Me.KT_SATIS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.KT_SATIS.Dock = System.Windows.Forms.DockStyle.Top
        Me.KT_SATIS.FlatAppearance.BorderSize = 0
        Me.KT_SATIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KT_SATIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KT_SATIS.ForeColor = System.Drawing.Color.White
        Me.KT_SATIS.Image = CType(resources.GetObject("KT_SATIS.Image"), System.Drawing.Image)
        Me.KT_SATIS.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.KT_SATIS.Location = New System.Drawing.Point(0, 1)
        Me.KT_SATIS.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.KT_SATIS.Name = "KT_SATIS"
        Me.KT_SATIS.Size = New System.Drawing.Size(90, 89)
        Me.KT_SATIS.TabIndex = 19
        Me.KT_SATIS.TabStop = False
        Me.KT_SATIS.Text = "Ekran"
        Me.KT_SATIS.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.KT_SATIS.UseVisualStyleBackColor = False
        '
        'CEVAPSIZ
        '
        Me.CEVAPSIZ.ContextMenuStrip = Me.SAGMENU_CEV
        Me.CEVAPSIZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CEVAPSIZ.Location = New System.Drawing.Point(91, 1)
        Me.CEVAPSIZ.MainView = Me.CEVAPSIZ_GW
        Me.CEVAPSIZ.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.CEVAPSIZ.Name = "CEVAPSIZ"
        Me.CEVAPSIZ.Size = New System.Drawing.Size(927, 687)
        Me.CEVAPSIZ.TabIndex = 1
        Me.CEVAPSIZ.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.CEVAPSIZ_GW})
        '
        'SAGMENU_CEV
        '
        Me.SAGMENU_CEV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GORUSME_YAPILDI, Me.ToolStripMenuItem2, Me.GORUNUM_KAYDET_CEV})
        Me.SAGMENU_CEV.Name = "SAG_MENU"
        Me.SAGMENU_CEV.Size = New System.Drawing.Size(274, 78)
        '
        'GORUSME_YAPILDI
        '
        Me.GORUSME_YAPILDI.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.GORUSME_YAPILDI.Name = "GORUSME_YAPILDI"
        Me.GORUSME_YAPILDI.Size = New System.Drawing.Size(273, 34)
        Me.GORUSME_YAPILDI.Text = "GORUSME_YAPILDI"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(270, 6)
        '
        'GORUNUM_KAYDET_CEV
        '
        Me.GORUNUM_KAYDET_CEV.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.GORUNUM_KAYDET_CEV.Name = "GORUNUM_KAYDET_CEV"
        Me.GORUNUM_KAYDET_CEV.Size = New System.Drawing.Size(273, 34)
        Me.GORUNUM_KAYDET_CEV.Text = "GORUNUM_KAYDET"
        '
        'CEVAPSIZ_GW
        '
        Me.CEVAPSIZ_GW.ColumnPanelRowHeight = 40
        Me.CEVAPSIZ_GW.GridControl = Me.CEVAPSIZ
        Me.CEVAPSIZ_GW.Name = "CEVAPSIZ_GW"
        Me.CEVAPSIZ_GW.OptionsBehavior.Editable = False
        Me.CEVAPSIZ_GW.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.CEVAPSIZ_GW.OptionsView.ColumnAutoWidth = False
        Me.CEVAPSIZ_GW.OptionsView.ShowAutoFilterRow = True
        Me.CEVAPSIZ_GW.OptionsView.ShowDetailButtons = False
        Me.CEVAPSIZ_GW.OptionsView.ShowGroupPanel = False
        Me.CEVAPSIZ_GW.OptionsView.ShowIndicator = False
        Me.CEVAPSIZ_GW.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'YENILEYICI
        '
        Me.YENILEYICI.Interval = 60000
        '
        'migrosGelenBtn
        '
        Me.migrosGelenBtn.BackgroundImage = My.Resources.Resources.circleBeyaz
        Me.migrosGelenBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.migrosGelenBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.migrosGelenBtn.FlatAppearance.BorderSize = 0
        Me.migrosGelenBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.migrosGelenBtn.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.migrosGelenBtn.ForeColor = System.Drawing.Color.Sienna
        Me.migrosGelenBtn.Location = New System.Drawing.Point(3, 483)
        Me.migrosGelenBtn.Name = "migrosGelenBtn"
        Me.migrosGelenBtn.Size = New System.Drawing.Size(53, 39)
        Me.migrosGelenBtn.TabIndex = 11
        Me.migrosGelenBtn.Text = "M"
        Me.migrosGelenBtn.UseVisualStyleBackColor = True
        '
        'KASAYA_NAKIT_YAZDIR_TIRE
        '
        Me.KASAYA_NAKIT_YAZDIR_TIRE.Name = "KASAYA_NAKIT_YAZDIR_TIRE"
        Me.KASAYA_NAKIT_YAZDIR_TIRE.Size = New System.Drawing.Size(270, 6)
        '
        'KASAYA_NAKIT_YAZDIR
        '
        Me.KASAYA_NAKIT_YAZDIR.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.KASAYA_NAKIT_YAZDIR.Name = "KASAYA_NAKIT_YAZDIR"
        Me.KASAYA_NAKIT_YAZDIR.Size = New System.Drawing.Size(273, 34)
        Me.KASAYA_NAKIT_YAZDIR.Text = "KASAYA_NAKIT_YAZDIR"
        '
        'SECILENLERE_ADISYON_YAZDIR_TT
        '
        Me.SECILENLERE_ADISYON_YAZDIR_TT.Name = "SECILENLERE_ADISYON_YAZDIR_TT"
        Me.SECILENLERE_ADISYON_YAZDIR_TT.Size = New System.Drawing.Size(270, 6)
        '
        'SECILENLERE_ADISYON_YAZDIR
        '
        Me.SECILENLERE_ADISYON_YAZDIR.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.SECILENLERE_ADISYON_YAZDIR.Name = "SECILENLERE_ADISYON_YAZDIR"
        Me.SECILENLERE_ADISYON_YAZDIR.Size = New System.Drawing.Size(273, 34)
        Me.SECILENLERE_ADISYON_YAZDIR.Text = "SECILENLERE_ADISYON_YAZDIR"
        '
        'AksiyonPanel
        '
        Me.AksiyonPanel.BackColor = System.Drawing.Color.White
        Me.AksiyonPanel.ColumnCount = 1
        Me.AksiyonPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AksiyonPanel.Controls.Add(Me.KURYE_CAGIR, 0, 0)
        Me.AksiyonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AksiyonPanel.Location = New System.Drawing.Point(0, 225)
        Me.AksiyonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.AksiyonPanel.Name = "AksiyonPanel"
        Me.AksiyonPanel.RowCount = 2
        Me.AksiyonPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.AksiyonPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AksiyonPanel.Size = New System.Drawing.Size(90, 447)
        Me.AksiyonPanel.TabIndex = 3
        '
        'KURYE_CAGIR
        '
        Me.KURYE_CAGIR.BackColor = System.Drawing.Color.DarkOrange
        Me.KURYE_CAGIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KURYE_CAGIR.FlatAppearance.BorderSize = 0
        Me.KURYE_CAGIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KURYE_CAGIR.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KURYE_CAGIR.ForeColor = System.Drawing.Color.White
        Me.KURYE_CAGIR.Location = New System.Drawing.Point(0, 1)
        Me.KURYE_CAGIR.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.KURYE_CAGIR.Name = "KURYE_CAGIR"
        Me.KURYE_CAGIR.Size = New System.Drawing.Size(90, 73)
        Me.KURYE_CAGIR.TabIndex = 0
        Me.KURYE_CAGIR.TabStop = False
        Me.KURYE_CAGIR.Text = "Kurye"
        Me.KURYE_CAGIR.UseVisualStyleBackColor = False
        '
        'PaketServisFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.ANA_PANEL_PAKET)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PaketServisFrm"
        Me.Text = "paket_frm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ANA_PANEL_PAKET.ResumeLayout(False)
        Me.BASLIK_PANEL.ResumeLayout(False)
        Me.BASLIK_PANEL.PerformLayout()
        CType(Me.TAB_KONTROL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_KONTROL.ResumeLayout(False)
        Me.PAKETLER.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PAKET_SERVIS_GRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAG_MENU.ResumeLayout(False)
        CType(Me.PAKET_SERVIS_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BUTON_PANEL_PAKET.ResumeLayout(False)
        Me.AksiyonPanel.ResumeLayout(False)
        Me.grupPanel.ResumeLayout(False)
        Me.CEVAPLANMAMIS_ARAMALAR.ResumeLayout(False)
        Me.PANEL_CEVAPSIZLAR.ResumeLayout(False)
        CType(Me.CEVAPSIZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAGMENU_CEV.ResumeLayout(False)
        CType(Me.CEVAPSIZ_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents T4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents YENILE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BUTON_PANEL_PAKET As P_POS.MyTableLayoutPanel
    Friend WithEvents getirdenGelenBtn As System.Windows.Forms.Button
End Class
