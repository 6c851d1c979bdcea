<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MasalarFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MasalarFrm))
        Me.ANAPANEL = New P_POS.MyTableLayoutPanel()
        Me.masalarTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.ACIKMASALAR = New DevExpress.XtraTab.XtraTabPage()
        Me.TblPanelAcikMasalar = New P_POS.MyTableLayoutPanel()
        Me.txtArama = New DevExpress.XtraEditors.TextEdit()
        Me.panelDoluMasalar = New P_POS.MyFlowLayoutPanel()
        Me.DOLU_BOS_PANEL = New P_POS.MyTableLayoutPanel()
        Me.ADISYON_X = New System.Windows.Forms.Label()
        Me.CIKIS = New System.Windows.Forms.Label()
        Me.TARIH_SAAT = New DevExpress.XtraEditors.LabelControl()
        Me.TUTARR = New System.Windows.Forms.Label()
        Me.BOSALT = New System.Windows.Forms.Label()
        Me.GARSON_DEVIR = New System.Windows.Forms.Label()
        Me.KISI = New DevExpress.XtraEditors.LabelControl()
        Me.MASA = New DevExpress.XtraEditors.LabelControl()
        Me.BtnPaketServis = New System.Windows.Forms.Label()
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BOLUM_EKLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MASAEKLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.TOPLU_MASA_EKLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DUZENLEMEMODUNAGEC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.KAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.YERLESIMIKAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OTOMATIKYERLESTIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.BU_BOLUMU_OTOMATIK_OLUSTUR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MASA_ADI_FONTUNU_BUYULT = New System.Windows.Forms.ToolStripMenuItem()
        Me.WB = New System.ComponentModel.BackgroundWorker()
        Me.MasaControl = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSaat = New System.Windows.Forms.Timer(Me.components)
        Me.ANAPANEL.SuspendLayout()
        CType(Me.masalarTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.masalarTabControl.SuspendLayout()
        Me.ACIKMASALAR.SuspendLayout()
        Me.TblPanelAcikMasalar.SuspendLayout()
        CType(Me.txtArama.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DOLU_BOS_PANEL.SuspendLayout()
        Me.SAG_MENU.SuspendLayout()
        Me.SuspendLayout()
        '
        'ANAPANEL
        '
        Me.ANAPANEL.BackColor = System.Drawing.Color.White
        Me.ANAPANEL.ColumnCount = 2
        Me.ANAPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANAPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ANAPANEL.Controls.Add(Me.masalarTabControl, 0, 0)
        Me.ANAPANEL.Controls.Add(Me.DOLU_BOS_PANEL, 1, 0)
        Me.ANAPANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANAPANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANAPANEL.Name = "ANAPANEL"
        Me.ANAPANEL.RowCount = 1
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANAPANEL.Size = New System.Drawing.Size(1024, 600)
        Me.ANAPANEL.TabIndex = 0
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
        Me.masalarTabControl.Location = New System.Drawing.Point(0, 0)
        Me.masalarTabControl.LookAndFeel.SkinName = "McSkin"
        Me.masalarTabControl.Margin = New System.Windows.Forms.Padding(0)
        Me.masalarTabControl.MultiLine = DevExpress.Utils.DefaultBoolean.[True]
        Me.masalarTabControl.Name = "masalarTabControl"
        Me.masalarTabControl.PaintStyleName = "Skin"
        Me.masalarTabControl.SelectedTabPage = Me.ACIKMASALAR
        Me.masalarTabControl.Size = New System.Drawing.Size(944, 600)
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
        Me.ACIKMASALAR.Size = New System.Drawing.Size(938, 564)
        Me.ACIKMASALAR.Text = "Acik Masalar"
        '
        'TblPanelAcikMasalar
        '
        Me.TblPanelAcikMasalar.ColumnCount = 1
        Me.TblPanelAcikMasalar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblPanelAcikMasalar.Controls.Add(Me.txtArama, 0, 0)
        Me.TblPanelAcikMasalar.Controls.Add(Me.panelDoluMasalar, 0, 1)
        Me.TblPanelAcikMasalar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblPanelAcikMasalar.Location = New System.Drawing.Point(0, 0)
        Me.TblPanelAcikMasalar.Margin = New System.Windows.Forms.Padding(0)
        Me.TblPanelAcikMasalar.Name = "TblPanelAcikMasalar"
        Me.TblPanelAcikMasalar.RowCount = 2
        Me.TblPanelAcikMasalar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TblPanelAcikMasalar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblPanelAcikMasalar.Size = New System.Drawing.Size(938, 564)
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
        Me.txtArama.Size = New System.Drawing.Size(936, 32)
        Me.txtArama.TabIndex = 0
        '
        'panelDoluMasalar
        '
        Me.panelDoluMasalar.AutoScroll = True
        Me.panelDoluMasalar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelDoluMasalar.Location = New System.Drawing.Point(0, 34)
        Me.panelDoluMasalar.Margin = New System.Windows.Forms.Padding(0)
        Me.panelDoluMasalar.Name = "panelDoluMasalar"
        Me.panelDoluMasalar.Size = New System.Drawing.Size(938, 530)
        Me.panelDoluMasalar.TabIndex = 0
        '
        'DOLU_BOS_PANEL
        '
        Me.DOLU_BOS_PANEL.BackColor = System.Drawing.Color.White
        Me.DOLU_BOS_PANEL.ColumnCount = 1
        Me.DOLU_BOS_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DOLU_BOS_PANEL.Controls.Add(Me.ADISYON_X, 0, 4)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.CIKIS, 0, 8)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.TARIH_SAAT, 0, 0)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.TUTARR, 0, 6)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.BOSALT, 0, 5)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.GARSON_DEVIR, 0, 3)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.KISI, 0, 1)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.MASA, 0, 2)
        Me.DOLU_BOS_PANEL.Controls.Add(Me.BtnPaketServis, 0, 7)
        Me.DOLU_BOS_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DOLU_BOS_PANEL.Location = New System.Drawing.Point(944, 0)
        Me.DOLU_BOS_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.DOLU_BOS_PANEL.Name = "DOLU_BOS_PANEL"
        Me.DOLU_BOS_PANEL.RowCount = 9
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.DOLU_BOS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.DOLU_BOS_PANEL.Size = New System.Drawing.Size(80, 600)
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
        Me.ADISYON_X.Location = New System.Drawing.Point(0, 230)
        Me.ADISYON_X.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.ADISYON_X.Name = "ADISYON_X"
        Me.ADISYON_X.Size = New System.Drawing.Size(80, 69)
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
        Me.CIKIS.Image = My.Resources.Resources.kapatBeyaz32
        Me.CIKIS.Location = New System.Drawing.Point(0, 520)
        Me.CIKIS.Margin = New System.Windows.Forms.Padding(0)
        Me.CIKIS.Name = "CIKIS"
        Me.CIKIS.Size = New System.Drawing.Size(80, 80)
        Me.CIKIS.TabIndex = 20
        Me.CIKIS.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TARIH_SAAT
        '
        Me.TARIH_SAAT.AllowHtmlString = True
        Me.TARIH_SAAT.Appearance.BackColor = System.Drawing.Color.MediumPurple
        Me.TARIH_SAAT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TARIH_SAAT.Appearance.ForeColor = System.Drawing.Color.White
        Me.TARIH_SAAT.Appearance.Options.UseBackColor = True
        Me.TARIH_SAAT.Appearance.Options.UseFont = True
        Me.TARIH_SAAT.Appearance.Options.UseForeColor = True
        Me.TARIH_SAAT.Appearance.Options.UseTextOptions = True
        Me.TARIH_SAAT.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TARIH_SAAT.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.TARIH_SAAT.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.TARIH_SAAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TARIH_SAAT.Location = New System.Drawing.Point(0, 0)
        Me.TARIH_SAAT.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.TARIH_SAAT.Name = "TARIH_SAAT"
        Me.TARIH_SAAT.Size = New System.Drawing.Size(80, 69)
        Me.TARIH_SAAT.TabIndex = 26
        Me.TARIH_SAAT.Text = "tarih saat"
        '
        'TUTARR
        '
        Me.TUTARR.AutoSize = True
        Me.TUTARR.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TUTARR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TUTARR.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.TUTARR.ForeColor = System.Drawing.Color.White
        Me.TUTARR.Location = New System.Drawing.Point(0, 370)
        Me.TUTARR.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.TUTARR.Name = "TUTARR"
        Me.TUTARR.Size = New System.Drawing.Size(80, 69)
        Me.TUTARR.TabIndex = 22
        Me.TUTARR.Text = "000"
        Me.TUTARR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BOSALT
        '
        Me.BOSALT.AutoSize = True
        Me.BOSALT.BackColor = System.Drawing.Color.Black
        Me.BOSALT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BOSALT.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.BOSALT.ForeColor = System.Drawing.Color.White
        Me.BOSALT.Location = New System.Drawing.Point(0, 300)
        Me.BOSALT.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.BOSALT.Name = "BOSALT"
        Me.BOSALT.Size = New System.Drawing.Size(80, 69)
        Me.BOSALT.TabIndex = 23
        Me.BOSALT.Text = "Boşalt"
        Me.BOSALT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GARSON_DEVIR
        '
        Me.GARSON_DEVIR.AutoSize = True
        Me.GARSON_DEVIR.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.GARSON_DEVIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GARSON_DEVIR.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.GARSON_DEVIR.ForeColor = System.Drawing.Color.White
        Me.GARSON_DEVIR.Location = New System.Drawing.Point(0, 160)
        Me.GARSON_DEVIR.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.GARSON_DEVIR.Name = "GARSON_DEVIR"
        Me.GARSON_DEVIR.Size = New System.Drawing.Size(80, 69)
        Me.GARSON_DEVIR.TabIndex = 25
        Me.GARSON_DEVIR.Text = "Garson devir"
        Me.GARSON_DEVIR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'KISI
        '
        Me.KISI.AllowHtmlString = True
        Me.KISI.Appearance.BackColor = System.Drawing.Color.MediumPurple
        Me.KISI.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KISI.Appearance.ForeColor = System.Drawing.Color.White
        Me.KISI.Appearance.Options.UseBackColor = True
        Me.KISI.Appearance.Options.UseFont = True
        Me.KISI.Appearance.Options.UseForeColor = True
        Me.KISI.Appearance.Options.UseTextOptions = True
        Me.KISI.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.KISI.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.KISI.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.KISI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KISI.Location = New System.Drawing.Point(0, 70)
        Me.KISI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.KISI.Name = "KISI"
        Me.KISI.Size = New System.Drawing.Size(80, 44)
        Me.KISI.TabIndex = 27
        '
        'MASA
        '
        Me.MASA.AllowHtmlString = True
        Me.MASA.Appearance.BackColor = System.Drawing.Color.MediumPurple
        Me.MASA.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MASA.Appearance.ForeColor = System.Drawing.Color.White
        Me.MASA.Appearance.Options.UseBackColor = True
        Me.MASA.Appearance.Options.UseFont = True
        Me.MASA.Appearance.Options.UseForeColor = True
        Me.MASA.Appearance.Options.UseTextOptions = True
        Me.MASA.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.MASA.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.MASA.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.MASA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MASA.Location = New System.Drawing.Point(0, 115)
        Me.MASA.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.MASA.Name = "MASA"
        Me.MASA.Size = New System.Drawing.Size(80, 44)
        Me.MASA.TabIndex = 28
        '
        'BtnPaketServis
        '
        Me.BtnPaketServis.AutoSize = True
        Me.BtnPaketServis.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BtnPaketServis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnPaketServis.Image = CType(resources.GetObject("BtnPaketServis.Image"), System.Drawing.Image)
        Me.BtnPaketServis.Location = New System.Drawing.Point(0, 440)
        Me.BtnPaketServis.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnPaketServis.Name = "BtnPaketServis"
        Me.BtnPaketServis.Size = New System.Drawing.Size(80, 80)
        Me.BtnPaketServis.TabIndex = 29
        '
        'SAG_MENU
        '
        Me.SAG_MENU.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BOLUM_EKLE, Me.ToolStripMenuItem4, Me.MASAEKLE, Me.TOPLU_MASA_EKLE, Me.ToolStripMenuItem3, Me.DUZENLEMEMODUNAGEC, Me.ToolStripMenuItem5, Me.KAYDET, Me.YERLESIMIKAYDET, Me.ToolStripMenuItem1, Me.OTOMATIKYERLESTIR, Me.BU_BOLUMU_OTOMATIK_OLUSTUR, Me.ToolStripMenuItem2, Me.MASA_ADI_FONTUNU_BUYULT})
        Me.SAG_MENU.Name = "MENU"
        Me.SAG_MENU.Size = New System.Drawing.Size(421, 340)
        '
        'BOLUM_EKLE
        '
        Me.BOLUM_EKLE.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.BOLUM_EKLE.Name = "BOLUM_EKLE"
        Me.BOLUM_EKLE.Size = New System.Drawing.Size(420, 34)
        Me.BOLUM_EKLE.Text = "BOLUM_EKLE"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(417, 6)
        '
        'MASAEKLE
        '
        Me.MASAEKLE.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.MASAEKLE.Name = "MASAEKLE"
        Me.MASAEKLE.Size = New System.Drawing.Size(420, 34)
        Me.MASAEKLE.Text = "MASA_EKLE"
        '
        'TOPLU_MASA_EKLE
        '
        Me.TOPLU_MASA_EKLE.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.TOPLU_MASA_EKLE.Name = "TOPLU_MASA_EKLE"
        Me.TOPLU_MASA_EKLE.Size = New System.Drawing.Size(420, 34)
        Me.TOPLU_MASA_EKLE.Text = "TOPLU_MASA_EKLE"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(417, 6)
        '
        'DUZENLEMEMODUNAGEC
        '
        Me.DUZENLEMEMODUNAGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.DUZENLEMEMODUNAGEC.Name = "DUZENLEMEMODUNAGEC"
        Me.DUZENLEMEMODUNAGEC.Size = New System.Drawing.Size(420, 34)
        Me.DUZENLEMEMODUNAGEC.Text = "DUZENLEMEMODUNAGEC"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(417, 6)
        '
        'KAYDET
        '
        Me.KAYDET.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.KAYDET.Name = "KAYDET"
        Me.KAYDET.Size = New System.Drawing.Size(420, 34)
        Me.KAYDET.Text = "KAYDET"
        '
        'YERLESIMIKAYDET
        '
        Me.YERLESIMIKAYDET.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.YERLESIMIKAYDET.Name = "YERLESIMIKAYDET"
        Me.YERLESIMIKAYDET.Size = New System.Drawing.Size(420, 34)
        Me.YERLESIMIKAYDET.Text = "YERLESIMIKAYDET"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(417, 6)
        '
        'OTOMATIKYERLESTIR
        '
        Me.OTOMATIKYERLESTIR.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.OTOMATIKYERLESTIR.Name = "OTOMATIKYERLESTIR"
        Me.OTOMATIKYERLESTIR.Size = New System.Drawing.Size(420, 34)
        Me.OTOMATIKYERLESTIR.Text = "OTOMATIK_YERLESTIR"
        '
        'BU_BOLUMU_OTOMATIK_OLUSTUR
        '
        Me.BU_BOLUMU_OTOMATIK_OLUSTUR.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.BU_BOLUMU_OTOMATIK_OLUSTUR.Name = "BU_BOLUMU_OTOMATIK_OLUSTUR"
        Me.BU_BOLUMU_OTOMATIK_OLUSTUR.Size = New System.Drawing.Size(420, 34)
        Me.BU_BOLUMU_OTOMATIK_OLUSTUR.Text = "BU_BOLUMU_OTOMATIK_OLUSTUR"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(417, 6)
        '
        'MASA_ADI_FONTUNU_BUYULT
        '
        Me.MASA_ADI_FONTUNU_BUYULT.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.MASA_ADI_FONTUNU_BUYULT.Name = "MASA_ADI_FONTUNU_BUYULT"
        Me.MASA_ADI_FONTUNU_BUYULT.Size = New System.Drawing.Size(420, 34)
        Me.MASA_ADI_FONTUNU_BUYULT.Text = "MASA_ADI_FONTUNU_BUYULT"
        '
        'WB
        '
        Me.WB.WorkerSupportsCancellation = True
        '
        'MasaControl
        '
        Me.MasaControl.Interval = 60000
        '
        'TimerSaat
        '
        Me.TimerSaat.Interval = 60000
        '
        'MasalarFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.ANAPANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "MasalarFrm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ANAPANEL.ResumeLayout(False)
        CType(Me.masalarTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.masalarTabControl.ResumeLayout(False)
        Me.ACIKMASALAR.ResumeLayout(False)
        Me.TblPanelAcikMasalar.ResumeLayout(False)
        CType(Me.txtArama.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DOLU_BOS_PANEL.ResumeLayout(False)
        Me.DOLU_BOS_PANEL.PerformLayout()
        Me.SAG_MENU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SAG_MENU As ContextMenuStrip
    Friend WithEvents BOLUM_EKLE As ToolStripMenuItem
    Friend WithEvents MASAEKLE As ToolStripMenuItem
    Friend WithEvents TOPLU_MASA_EKLE As ToolStripMenuItem
    Friend WithEvents KAYDET As ToolStripMenuItem
    Friend WithEvents OTOMATIKYERLESTIR As ToolStripMenuItem
    Friend WithEvents DUZENLEMEMODUNAGEC As ToolStripMenuItem
    Friend WithEvents YERLESIMIKAYDET As ToolStripMenuItem
    Friend WithEvents WB As System.ComponentModel.BackgroundWorker
    Friend WithEvents MasaControl As Timer
    Friend WithEvents CIKIS As Label
    Friend WithEvents TUTARR As Label
    Friend WithEvents masalarTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents ACIKMASALAR As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BOSALT As Label
    Friend WithEvents ADISYON_X As Label
    Friend WithEvents GARSON_DEVIR As Label
    Friend WithEvents TARIH_SAAT As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TimerSaat As Timer
    Friend WithEvents ANAPANEL As MyTableLayoutPanel
    Friend WithEvents DOLU_BOS_PANEL As MyTableLayoutPanel
    Friend WithEvents TblPanelAcikMasalar As MyTableLayoutPanel
    Friend WithEvents panelDoluMasalar As MyFlowLayoutPanel
    Friend WithEvents txtArama As DevExpress.XtraEditors.TextEdit
    Friend WithEvents KISI As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MASA As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnPaketServis As Label
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents BU_BOLUMU_OTOMATIK_OLUSTUR As ToolStripMenuItem
    Friend WithEvents MASA_ADI_FONTUNU_BUYULT As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
End Class
