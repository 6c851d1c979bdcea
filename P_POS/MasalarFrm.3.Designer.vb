<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasalarFrm
    Inherits DevExpress.XtraEditors.XtraForm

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
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MasalarFrm))
        Me.ANAPANEL = New MyTableLayoutPanel()
        Me.DOLU_BOS_PANEL = New MyTableLayoutPanel()
        Me.ADISYON_X = New System.Windows.Forms.Label()
        Me.CIKIS = New System.Windows.Forms.Label()
        Me.TARIH_SAAT = New System.Windows.Forms.Label()
        Me.TUTARR = New System.Windows.Forms.Label()
        Me.BOSALT = New System.Windows.Forms.Label()
        Me.GARSON_DEVIR = New System.Windows.Forms.Label()
        Me.BOLUM = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BOLUM_EKLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.MASAEKLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.TOPLU_MASA_EKLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.KAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.OTOMATIKYERLESTIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.DUZENLEMEMODUNAGEC = New System.Windows.Forms.ToolStripMenuItem()
        Me.YERLESIMIKAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.KISI = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.MASA = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.masalarTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.ACIKMASALAR = New DevExpress.XtraTab.XtraTabPage()
        Me.TblPanelAcikMasalar = New MyTableLayoutPanel()
        Me.txtArama = New DevExpress.XtraEditors.TextEdit()
        Me.panelAcikMasalar = New MyFlowLayoutPanel()
        Me.WB = New System.ComponentModel.BackgroundWorker()
        Me.MasaControl = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSaat = New System.Windows.Forms.Timer(Me.components)
        Me.ANAPANEL.SuspendLayout()
        Me.DOLU_BOS_PANEL.SuspendLayout()
        CType(Me.BOLUM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAG_MENU.SuspendLayout()
        CType(Me.KISI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MASA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.masalarTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.masalarTabControl.SuspendLayout()
        Me.ACIKMASALAR.SuspendLayout()
        Me.TblPanelAcikMasalar.SuspendLayout()
        CType(Me.txtArama.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ANAPANEL
        '
        Me.ANAPANEL.BackColor = System.Drawing.Color.White
        Me.ANAPANEL.ColumnCount = 2
        Me.ANAPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.ANAPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANAPANEL.Controls.Add(Me.DOLU_BOS_PANEL, 0, 0)
        Me.ANAPANEL.Controls.Add(Me.masalarTabControl, 1, 0)
        Me.ANAPANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANAPANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANAPANEL.Name = "ANAPANEL"
        Me.ANAPANEL.RowCount = 1
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ANAPANEL.Size = New System.Drawing.Size(874, 567)
        Me.ANAPANEL.TabIndex = 0
        '
        'DOLU_BOS_PANEL
        '
        Me.DOLU_BOS_PANEL.BackColor = System.Drawing.Color.White
        Me.DOLU_BOS_PANEL.ColumnCount = 1
        Me.DOLU_BOS_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DOLU_BOS_PANEL.Controls.Add(Me.ADISYON_X, 0, 5)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.CIKIS, 0, 8)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.TARIH_SAAT, 0, 0)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.TUTARR, 0, 7)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.BOSALT, 0, 6)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.GARSON_DEVIR, 0, 4)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.BOLUM, 0, 1)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.KISI, 0, 3)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.MASA, 0, 2)
        Me.DOLU_BOS_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DOLU_BOS_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.DOLU_BOS_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.DOLU_BOS_PANEL.Name = "DOLU_BOS_PANEL"
        Me.DOLU_BOS_PANEL.RowCount = 9
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.DOLU_BOS_PANEL.Size = New System.Drawing.Size(120, 567)
        Me.DOLU_BOS_PANEL.TabIndex = 5
        '
        'ADISYON_X
        '
        Me.ADISYON_X.BackColor = System.Drawing.Color.Crimson
        Me.ADISYON_X.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ADISYON_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADISYON_X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ADISYON_X.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ADISYON_X.ForeColor = System.Drawing.Color.White
        Me.ADISYON_X.Image = My.Resources.Resources.star_32
        Me.ADISYON_X.Location = New System.Drawing.Point(0, 360)
        Me.ADISYON_X.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.ADISYON_X.Name = "ADISYON_X"
        Me.ADISYON_X.Size = New System.Drawing.Size(120, 59)
        Me.ADISYON_X.TabIndex = 24
        Me.ADISYON_X.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CIKIS
        '
        Me.CIKIS.BackColor = System.Drawing.Color.Crimson
        Me.CIKIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CIKIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CIKIS.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CIKIS.ForeColor = System.Drawing.Color.White
        Me.CIKIS.Image = My.Resources.Resources.frmKapat
        Me.CIKIS.Location = New System.Drawing.Point(0, 485)
        Me.CIKIS.Margin = New System.Windows.Forms.Padding(0)
        Me.CIKIS.Name = "CIKIS"
        Me.CIKIS.Size = New System.Drawing.Size(120, 82)
        Me.CIKIS.TabIndex = 20
        Me.CIKIS.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TARIH_SAAT
        '
        Me.TARIH_SAAT.AutoSize = True
        Me.TARIH_SAAT.BackColor = System.Drawing.Color.MediumPurple
        Me.TARIH_SAAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TARIH_SAAT.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TARIH_SAAT.ForeColor = System.Drawing.Color.White
        Me.TARIH_SAAT.Location = New System.Drawing.Point(0, 0)
        Me.TARIH_SAAT.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.TARIH_SAAT.Name = "TARIH_SAAT"
        Me.TARIH_SAAT.Size = New System.Drawing.Size(120, 24)
        Me.TARIH_SAAT.TabIndex = 26
        Me.TARIH_SAAT.Text = "tarih saat"
        Me.TARIH_SAAT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TUTARR
        '
        Me.TUTARR.AutoSize = True
        Me.TUTARR.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TUTARR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUTARR.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TUTARR.ForeColor = System.Drawing.Color.White
        Me.TUTARR.Location = New System.Drawing.Point(0, 460)
        Me.TUTARR.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.TUTARR.Name = "TUTARR"
        Me.TUTARR.Size = New System.Drawing.Size(120, 24)
        Me.TUTARR.TabIndex = 22
        Me.TUTARR.Text = "000"
        Me.TUTARR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BOSALT
        '
        Me.BOSALT.AutoSize = True
        Me.BOSALT.BackColor = System.Drawing.Color.Black
        Me.BOSALT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BOSALT.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BOSALT.ForeColor = System.Drawing.Color.White
        Me.BOSALT.Location = New System.Drawing.Point(0, 420)
        Me.BOSALT.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.BOSALT.Name = "BOSALT"
        Me.BOSALT.Size = New System.Drawing.Size(120, 39)
        Me.BOSALT.TabIndex = 23
        Me.BOSALT.Text = "Boşalt"
        Me.BOSALT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GARSON_DEVIR
        '
        Me.GARSON_DEVIR.AutoSize = True
        Me.GARSON_DEVIR.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.GARSON_DEVIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GARSON_DEVIR.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GARSON_DEVIR.ForeColor = System.Drawing.Color.White
        Me.GARSON_DEVIR.Location = New System.Drawing.Point(0, 310)
        Me.GARSON_DEVIR.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.GARSON_DEVIR.Name = "GARSON_DEVIR"
        Me.GARSON_DEVIR.Size = New System.Drawing.Size(120, 49)
        Me.GARSON_DEVIR.TabIndex = 25
        Me.GARSON_DEVIR.Text = "Garson devir"
        Me.GARSON_DEVIR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BOLUM
        '
        Me.BOLUM.BackColor = System.Drawing.Color.MediumPurple
        Me.BOLUM.BackImageTransparentColor = System.Drawing.Color.Transparent
        Me.BOLUM.BackSecondaryColor = System.Drawing.Color.MediumPurple
        ChartArea2.BackColor = System.Drawing.Color.MediumPurple
        ChartArea2.BackSecondaryColor = System.Drawing.Color.Indigo
        ChartArea2.BorderColor = System.Drawing.Color.White
        ChartArea2.Name = "ChartArea1"
        Me.BOLUM.ChartAreas.Add(ChartArea2)
        Me.BOLUM.ContextMenuStrip = Me.SAG_MENU
        Me.BOLUM.Dock = System.Windows.Forms.DockStyle.Fill
        Legend2.BackColor = System.Drawing.Color.Indigo
        Legend2.Enabled = False
        Legend2.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Legend2.ForeColor = System.Drawing.Color.White
        Legend2.IsTextAutoFit = False
        Legend2.Name = "Legend1"
        Legend2.TitleBackColor = System.Drawing.Color.Indigo
        Legend2.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Legend2.TitleForeColor = System.Drawing.Color.White
        Me.BOLUM.Legends.Add(Legend2)
        Me.BOLUM.Location = New System.Drawing.Point(0, 25)
        Me.BOLUM.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.BOLUM.Name = "BOLUM"
        Me.BOLUM.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series2.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Series2.IsVisibleInLegend = False
        Series2.LabelForeColor = System.Drawing.Color.White
        Series2.Legend = "Legend1"
        Series2.MarkerColor = System.Drawing.Color.Indigo
        Series2.MarkerStyle = System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Square
        Series2.Name = "Series1"
        Series2.YValuesPerPoint = 2
        Me.BOLUM.Series.Add(Series2)
        Me.BOLUM.Size = New System.Drawing.Size(120, 94)
        Me.BOLUM.TabIndex = 21
        Me.BOLUM.TabStop = False
        Me.BOLUM.Text = "Chart2"
        Me.BOLUM.TextAntiAliasingQuality = System.Windows.Forms.DataVisualization.Charting.TextAntiAliasingQuality.SystemDefault
        '
        'SAG_MENU
        '
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BOLUM_EKLE, Me.MASAEKLE, Me.TOPLU_MASA_EKLE, Me.KAYDET, Me.OTOMATIKYERLESTIR, Me.DUZENLEMEMODUNAGEC, Me.YERLESIMIKAYDET})
        Me.SAG_MENU.Name = "MENU"
        Me.SAG_MENU.Size = New System.Drawing.Size(217, 158)
        '
        'BOLUM_EKLE
        '
        Me.BOLUM_EKLE.Name = "BOLUM_EKLE"
        Me.BOLUM_EKLE.Size = New System.Drawing.Size(216, 22)
        Me.BOLUM_EKLE.Text = "BOLUM_EKLE"
        '
        'MASAEKLE
        '
        Me.MASAEKLE.Name = "MASAEKLE"
        Me.MASAEKLE.Size = New System.Drawing.Size(216, 22)
        Me.MASAEKLE.Text = "MASA_EKLE"
        '
        'TOPLU_MASA_EKLE
        '
        Me.TOPLU_MASA_EKLE.Name = "TOPLU_MASA_EKLE"
        Me.TOPLU_MASA_EKLE.Size = New System.Drawing.Size(216, 22)
        Me.TOPLU_MASA_EKLE.Text = "TOPLU_MASA_EKLE"
        '
        'KAYDET
        '
        Me.KAYDET.Name = "KAYDET"
        Me.KAYDET.Size = New System.Drawing.Size(216, 22)
        Me.KAYDET.Text = "KAYDET"
        '
        'OTOMATIKYERLESTIR
        '
        Me.OTOMATIKYERLESTIR.Name = "OTOMATIKYERLESTIR"
        Me.OTOMATIKYERLESTIR.Size = New System.Drawing.Size(216, 22)
        Me.OTOMATIKYERLESTIR.Text = "OTOMATIK_YERLESTIR"
        '
        'DUZENLEMEMODUNAGEC
        '
        Me.DUZENLEMEMODUNAGEC.Name = "DUZENLEMEMODUNAGEC"
        Me.DUZENLEMEMODUNAGEC.Size = New System.Drawing.Size(216, 22)
        Me.DUZENLEMEMODUNAGEC.Text = "DUZENLEMEMODUNAGEC"
        '
        'YERLESIMIKAYDET
        '
        Me.YERLESIMIKAYDET.Name = "YERLESIMIKAYDET"
        Me.YERLESIMIKAYDET.Size = New System.Drawing.Size(216, 22)
        Me.YERLESIMIKAYDET.Text = "YERLESIMIKAYDET"
        '
        'KISI
        '
        Me.KISI.BackColor = System.Drawing.Color.MediumPurple
        Me.KISI.BackImageTransparentColor = System.Drawing.Color.Transparent
        Me.KISI.BackSecondaryColor = System.Drawing.Color.MediumPurple
        ChartArea1.BackColor = System.Drawing.Color.MediumPurple
        ChartArea1.BackSecondaryColor = System.Drawing.Color.Indigo
        ChartArea1.BorderColor = System.Drawing.Color.White
        ChartArea1.Name = "ChartArea1"
        Me.KISI.ChartAreas.Add(ChartArea1)
        Me.KISI.ContextMenuStrip = Me.SAG_MENU
        Me.KISI.Dock = System.Windows.Forms.DockStyle.Fill
        Legend1.BackColor = System.Drawing.Color.Indigo
        Legend1.Enabled = False
        Legend1.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Legend1.ForeColor = System.Drawing.Color.White
        Legend1.IsTextAutoFit = False
        Legend1.Name = "Legend1"
        Legend1.TitleBackColor = System.Drawing.Color.Indigo
        Legend1.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Legend1.TitleForeColor = System.Drawing.Color.White
        Me.KISI.Legends.Add(Legend1)
        Me.KISI.Location = New System.Drawing.Point(0, 215)
        Me.KISI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.KISI.Name = "KISI"
        Me.KISI.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series1.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Series1.IsVisibleInLegend = False
        Series1.LabelForeColor = System.Drawing.Color.White
        Series1.Legend = "Legend1"
        Series1.MarkerColor = System.Drawing.Color.Indigo
        Series1.MarkerStyle = System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Square
        Series1.Name = "Series1"
        Series1.YValuesPerPoint = 2
        Me.KISI.Series.Add(Series1)
        Me.KISI.Size = New System.Drawing.Size(120, 94)
        Me.KISI.TabIndex = 18
        Me.KISI.TabStop = False
        Me.KISI.Text = "Chart1"
        Me.KISI.TextAntiAliasingQuality = System.Windows.Forms.DataVisualization.Charting.TextAntiAliasingQuality.SystemDefault
        '
        'MASA
        '
        Me.MASA.BackColor = System.Drawing.Color.MediumPurple
        Me.MASA.BackImageTransparentColor = System.Drawing.Color.Transparent
        Me.MASA.BackSecondaryColor = System.Drawing.Color.MediumPurple
        ChartArea3.BackColor = System.Drawing.Color.MediumPurple
        ChartArea3.BackSecondaryColor = System.Drawing.Color.Indigo
        ChartArea3.BorderColor = System.Drawing.Color.White
        ChartArea3.Name = "ChartArea1"
        Me.MASA.ChartAreas.Add(ChartArea3)
        Me.MASA.ContextMenuStrip = Me.SAG_MENU
        Me.MASA.Dock = System.Windows.Forms.DockStyle.Fill
        Legend3.BackColor = System.Drawing.Color.Indigo
        Legend3.Enabled = False
        Legend3.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Legend3.ForeColor = System.Drawing.Color.White
        Legend3.IsTextAutoFit = False
        Legend3.Name = "Legend1"
        Legend3.TitleBackColor = System.Drawing.Color.Indigo
        Legend3.TitleFont = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Legend3.TitleForeColor = System.Drawing.Color.White
        Me.MASA.Legends.Add(Legend3)
        Me.MASA.Location = New System.Drawing.Point(0, 120)
        Me.MASA.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.MASA.Name = "MASA"
        Me.MASA.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Series3.ChartArea = "ChartArea1"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series3.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Series3.IsVisibleInLegend = False
        Series3.LabelForeColor = System.Drawing.Color.White
        Series3.Legend = "Legend1"
        Series3.MarkerColor = System.Drawing.Color.Indigo
        Series3.MarkerStyle = System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Square
        Series3.Name = "Series1"
        Series3.YValuesPerPoint = 2
        Me.MASA.Series.Add(Series3)
        Me.MASA.Size = New System.Drawing.Size(120, 94)
        Me.MASA.TabIndex = 19
        Me.MASA.TabStop = False
        Me.MASA.Text = "Chart2"
        Me.MASA.TextAntiAliasingQuality = System.Windows.Forms.DataVisualization.Charting.TextAntiAliasingQuality.SystemDefault
        '
        'masalarTabControl
        '
        Me.masalarTabControl.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.masalarTabControl.Appearance.BackColor = System.Drawing.Color.White
        Me.masalarTabControl.Appearance.Options.UseBackColor = True
        Me.masalarTabControl.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.masalarTabControl.AppearancePage.Header.Options.UseFont = True
        Me.masalarTabControl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.masalarTabControl.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.masalarTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.masalarTabControl.Location = New System.Drawing.Point(120, 0)
        Me.masalarTabControl.LookAndFeel.SkinName = "McSkin"
        Me.masalarTabControl.Margin = New System.Windows.Forms.Padding(0)
        Me.masalarTabControl.MultiLine = DevExpress.Utils.DefaultBoolean.[True]
        Me.masalarTabControl.Name = "masalarTabControl"
        Me.masalarTabControl.PaintStyleName = "Skin"
        Me.masalarTabControl.SelectedTabPage = Me.ACIKMASALAR
        Me.masalarTabControl.Size = New System.Drawing.Size(754, 567)
        Me.masalarTabControl.TabIndex = 6
        Me.masalarTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.ACIKMASALAR})
        '
        'ACIKMASALAR
        '
        Me.ACIKMASALAR.AllowDrop = True
        Me.ACIKMASALAR.AlwaysScrollActiveControlIntoView = False
        Me.ACIKMASALAR.Appearance.PageClient.BackColor = System.Drawing.Color.White
        Me.ACIKMASALAR.Appearance.PageClient.Options.UseBackColor = True
        Me.ACIKMASALAR.Controls.Add(Me.TblPanelAcikMasalar)
        Me.ACIKMASALAR.Margin = New System.Windows.Forms.Padding(0)
        Me.ACIKMASALAR.Name = "ACIKMASALAR"
        Me.ACIKMASALAR.Size = New System.Drawing.Size(752, 532)
        Me.ACIKMASALAR.Text = "Acik Masalar"
        '
        'TblPanelAcikMasalar
        '
        Me.TblPanelAcikMasalar.ColumnCount = 1
        Me.TblPanelAcikMasalar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblPanelAcikMasalar.Controls.Add(Me.txtArama, 0, 0)
        Me.TblPanelAcikMasalar.Controls.Add(Me.panelAcikMasalar, 0, 1)
        Me.TblPanelAcikMasalar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblPanelAcikMasalar.Location = New System.Drawing.Point(0, 0)
        Me.TblPanelAcikMasalar.Margin = New System.Windows.Forms.Padding(0)
        Me.TblPanelAcikMasalar.Name = "TblPanelAcikMasalar"
        Me.TblPanelAcikMasalar.RowCount = 2
        Me.TblPanelAcikMasalar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TblPanelAcikMasalar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblPanelAcikMasalar.Size = New System.Drawing.Size(752, 532)
        Me.TblPanelAcikMasalar.TabIndex = 0
        '
        'txtArama
        '
        Me.txtArama.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtArama.EditValue = ""
        Me.txtArama.Location = New System.Drawing.Point(1, 1)
        Me.txtArama.Margin = New System.Windows.Forms.Padding(1)
        Me.txtArama.Name = "txtArama"
        Me.txtArama.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtArama.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtArama.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.txtArama.Properties.Appearance.Options.UseBackColor = True
        Me.txtArama.Properties.Appearance.Options.UseFont = True
        Me.txtArama.Properties.NullText = "MASA_ARAMA"
        Me.txtArama.Properties.NullValuePrompt = "MASA_ARAMA"
        Me.txtArama.Properties.NullValuePromptShowForEmptyValue = True
        Me.txtArama.Properties.ShowNullValuePromptWhenFocused = True
        Me.txtArama.Size = New System.Drawing.Size(750, 32)
        Me.txtArama.TabIndex = 0
        '
        'panelAcikMasalar
        '
        Me.panelAcikMasalar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAcikMasalar.Location = New System.Drawing.Point(0, 34)
        Me.panelAcikMasalar.Margin = New System.Windows.Forms.Padding(0)
        Me.panelAcikMasalar.Name = "panelAcikMasalar"
        Me.panelAcikMasalar.Size = New System.Drawing.Size(752, 498)
        Me.panelAcikMasalar.TabIndex = 0
        '
        'WB
        '
        Me.WB.WorkerSupportsCancellation = True
        '
        'MasaControl
        '
        Me.MasaControl.Interval = 30000
        '
        'TimerSaat
        '
        Me.TimerSaat.Enabled = True
        Me.TimerSaat.Interval = 60000
        '
        'MasalarFrm
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 567)
        Me.Controls.Add(Me.ANAPANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "MasalarFrm"
        Me.Text = "MASALAR"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ANAPANEL.ResumeLayout(False)
        Me.DOLU_BOS_PANEL.ResumeLayout(False)
        Me.DOLU_BOS_PANEL.PerformLayout()
        CType(Me.BOLUM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAG_MENU.ResumeLayout(False)
        CType(Me.KISI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MASA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.masalarTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.masalarTabControl.ResumeLayout(False)
        Me.ACIKMASALAR.ResumeLayout(False)
        Me.TblPanelAcikMasalar.ResumeLayout(False)
        CType(Me.txtArama.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BOLUM As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents panelAcikMasalar As MyFlowLayoutPanel
End Class
