<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IkinciEkranFrm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IkinciEkranFrm))
        Me.Zamanyayici = New System.Windows.Forms.Timer(Me.components)
        Me.ANA_PANEL = New P_POS.MyTableLayoutPanel()
        Me.LOGO = New DevExpress.XtraEditors.PictureEdit()
        Me.SATIS_PANEL = New P_POS.MyTableLayoutPanel()
        Me.TOPLAMLAR_PANEL = New P_POS.MyTableLayoutPanel()
        Me.ISKONTO_ONCESI_TOPLAM = New System.Windows.Forms.Label()
        Me.KALAN = New P_POS.MyNumericLabelControl()
        Me.TOPLAM = New P_POS.MyNumericLabelControl()
        Me.YAPILAN_ISKONTO = New System.Windows.Forms.Label()
        Me.bilgi = New DevExpress.XtraEditors.LabelControl()
        Me.SON_SATIR = New DevExpress.XtraEditors.LabelControl()
        Me.urunlerAltPanel = New System.Windows.Forms.Panel()
        Me.URUNLER = New P_POS.MyFlowLayoutPanel()
        Me.oynaticiPanel = New System.Windows.Forms.Panel()
        Me.resim = New DevExpress.XtraEditors.PictureEdit()
        Me.video = New AxWMPLib.AxWindowsMediaPlayer()
        Me.ANA_PANEL.SuspendLayout()
        CType(Me.LOGO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SATIS_PANEL.SuspendLayout()
        Me.TOPLAMLAR_PANEL.SuspendLayout()
        Me.urunlerAltPanel.SuspendLayout()
        Me.oynaticiPanel.SuspendLayout()
        CType(Me.resim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.video, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Zamanyayici
        '
        Me.Zamanyayici.Interval = 1
        '
        'ANA_PANEL
        '
        Me.ANA_PANEL.ColumnCount = 2
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.ANA_PANEL.Controls.Add(Me.LOGO, 0, 0)
        Me.ANA_PANEL.Controls.Add(Me.SATIS_PANEL, 1, 0)
        Me.ANA_PANEL.Controls.Add(Me.oynaticiPanel, 0, 1)
        Me.ANA_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANA_PANEL.Name = "ANA_PANEL"
        Me.ANA_PANEL.RowCount = 2
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.ANA_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANA_PANEL.Size = New System.Drawing.Size(905, 676)
        Me.ANA_PANEL.TabIndex = 0
        '
        'LOGO
        '
        Me.LOGO.Cursor = System.Windows.Forms.Cursors.Default
        Me.LOGO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LOGO.Location = New System.Drawing.Point(0, 0)
        Me.LOGO.Margin = New System.Windows.Forms.Padding(0)
        Me.LOGO.Name = "LOGO"
        Me.LOGO.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LOGO.Properties.NullText = "  "
        Me.LOGO.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.LOGO.Properties.ZoomAccelerationFactor = 1.0R
        Me.LOGO.Size = New System.Drawing.Size(905, 125)
        Me.LOGO.TabIndex = 6
        '
        'SATIS_PANEL
        '
        Me.SATIS_PANEL.BackColor = System.Drawing.Color.Black
        Me.SATIS_PANEL.ColumnCount = 1
        Me.SATIS_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SATIS_PANEL.Controls.Add(Me.TOPLAMLAR_PANEL, 0, 3)
        Me.SATIS_PANEL.Controls.Add(Me.bilgi, 0, 2)
        Me.SATIS_PANEL.Controls.Add(Me.SON_SATIR, 0, 0)
        Me.SATIS_PANEL.Controls.Add(Me.urunlerAltPanel, 0, 1)
        Me.SATIS_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SATIS_PANEL.Location = New System.Drawing.Point(905, 0)
        Me.SATIS_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.SATIS_PANEL.Name = "SATIS_PANEL"
        Me.SATIS_PANEL.RowCount = 4
        Me.ANA_PANEL.SetRowSpan(Me.SATIS_PANEL, 2)
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.SATIS_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.SATIS_PANEL.Size = New System.Drawing.Size(1, 676)
        Me.SATIS_PANEL.TabIndex = 8
        '
        'TOPLAMLAR_PANEL
        '
        Me.TOPLAMLAR_PANEL.BackColor = System.Drawing.Color.Black
        Me.TOPLAMLAR_PANEL.ColumnCount = 2
        Me.TOPLAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TOPLAMLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TOPLAMLAR_PANEL.Controls.Add(Me.ISKONTO_ONCESI_TOPLAM, 1, 1)
        Me.TOPLAMLAR_PANEL.Controls.Add(Me.KALAN, 0, 0)
        Me.TOPLAMLAR_PANEL.Controls.Add(Me.TOPLAM, 1, 0)
        Me.TOPLAMLAR_PANEL.Controls.Add(Me.YAPILAN_ISKONTO, 0, 1)
        Me.TOPLAMLAR_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TOPLAMLAR_PANEL.Location = New System.Drawing.Point(0, 556)
        Me.TOPLAMLAR_PANEL.Margin = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.TOPLAMLAR_PANEL.Name = "TOPLAMLAR_PANEL"
        Me.TOPLAMLAR_PANEL.RowCount = 2
        Me.TOPLAMLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TOPLAMLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TOPLAMLAR_PANEL.Size = New System.Drawing.Size(1, 114)
        Me.TOPLAMLAR_PANEL.TabIndex = 10
        '
        'ISKONTO_ONCESI_TOPLAM
        '
        Me.ISKONTO_ONCESI_TOPLAM.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ISKONTO_ONCESI_TOPLAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ISKONTO_ONCESI_TOPLAM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ISKONTO_ONCESI_TOPLAM.ForeColor = System.Drawing.Color.White
        Me.ISKONTO_ONCESI_TOPLAM.Location = New System.Drawing.Point(0, 84)
        Me.ISKONTO_ONCESI_TOPLAM.Margin = New System.Windows.Forms.Padding(0)
        Me.ISKONTO_ONCESI_TOPLAM.Name = "ISKONTO_ONCESI_TOPLAM"
        Me.ISKONTO_ONCESI_TOPLAM.Size = New System.Drawing.Size(1, 30)
        Me.ISKONTO_ONCESI_TOPLAM.TabIndex = 3
        Me.ISKONTO_ONCESI_TOPLAM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KALAN
        '
        Me.KALAN.Appearance.BackColor = System.Drawing.Color.Black
        Me.KALAN.Appearance.Font = New System.Drawing.Font("Segoe UI", 40.0!, System.Drawing.FontStyle.Bold)
        Me.KALAN.Appearance.ForeColor = System.Drawing.Color.White
        Me.KALAN.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KALAN.Appearance.Options.UseBackColor = True
        Me.KALAN.Appearance.Options.UseFont = True
        Me.KALAN.Appearance.Options.UseForeColor = True
        Me.KALAN.Appearance.Options.UseImageAlign = True
        Me.KALAN.Appearance.Options.UseTextOptions = True
        Me.KALAN.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.KALAN.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.KALAN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KALAN.Location = New System.Drawing.Point(0, 0)
        Me.KALAN.Margin = New System.Windows.Forms.Padding(0)
        Me.KALAN.Name = "KALAN"
        Me.KALAN.Size = New System.Drawing.Size(1, 84)
        Me.KALAN.TabIndex = 0
        '
        'TOPLAM
        '
        Me.TOPLAM.Appearance.BackColor = System.Drawing.Color.Black
        Me.TOPLAM.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 40.0!, System.Drawing.FontStyle.Bold)
        Me.TOPLAM.Appearance.ForeColor = System.Drawing.Color.White
        Me.TOPLAM.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TOPLAM.Appearance.Options.UseBackColor = True
        Me.TOPLAM.Appearance.Options.UseFont = True
        Me.TOPLAM.Appearance.Options.UseForeColor = True
        Me.TOPLAM.Appearance.Options.UseImageAlign = True
        Me.TOPLAM.Appearance.Options.UseTextOptions = True
        Me.TOPLAM.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TOPLAM.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.TOPLAM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TOPLAM.Location = New System.Drawing.Point(0, 0)
        Me.TOPLAM.Margin = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.TOPLAM.Name = "TOPLAM"
        Me.TOPLAM.Size = New System.Drawing.Size(1, 84)
        Me.TOPLAM.TabIndex = 1
        Me.TOPLAM.Text = "0.00"
        '
        'YAPILAN_ISKONTO
        '
        Me.YAPILAN_ISKONTO.BackColor = System.Drawing.Color.CornflowerBlue
        Me.YAPILAN_ISKONTO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YAPILAN_ISKONTO.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.YAPILAN_ISKONTO.ForeColor = System.Drawing.Color.White
        Me.YAPILAN_ISKONTO.Location = New System.Drawing.Point(0, 84)
        Me.YAPILAN_ISKONTO.Margin = New System.Windows.Forms.Padding(0)
        Me.YAPILAN_ISKONTO.Name = "YAPILAN_ISKONTO"
        Me.YAPILAN_ISKONTO.Size = New System.Drawing.Size(1, 30)
        Me.YAPILAN_ISKONTO.TabIndex = 2
        Me.YAPILAN_ISKONTO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bilgi
        '
        Me.bilgi.AllowHtmlString = True
        Me.bilgi.Appearance.BackColor = System.Drawing.Color.CornflowerBlue
        Me.bilgi.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.bilgi.Appearance.ForeColor = System.Drawing.Color.White
        Me.bilgi.Appearance.Options.UseBackColor = True
        Me.bilgi.Appearance.Options.UseFont = True
        Me.bilgi.Appearance.Options.UseForeColor = True
        Me.bilgi.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.bilgi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bilgi.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.bilgi.Location = New System.Drawing.Point(0, 534)
        Me.bilgi.Margin = New System.Windows.Forms.Padding(0)
        Me.bilgi.Name = "bilgi"
        Me.bilgi.Size = New System.Drawing.Size(1, 22)
        Me.bilgi.TabIndex = 9
        '
        'SON_SATIR
        '
        Me.SON_SATIR.AllowHtmlString = True
        Me.SON_SATIR.Appearance.BackColor = System.Drawing.Color.Black
        Me.SON_SATIR.Appearance.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SON_SATIR.Appearance.ForeColor = System.Drawing.Color.White
        Me.SON_SATIR.Appearance.Options.UseBackColor = True
        Me.SON_SATIR.Appearance.Options.UseFont = True
        Me.SON_SATIR.Appearance.Options.UseForeColor = True
        Me.SON_SATIR.Appearance.Options.UseTextOptions = True
        Me.SON_SATIR.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.SON_SATIR.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.SON_SATIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SON_SATIR.Location = New System.Drawing.Point(0, 0)
        Me.SON_SATIR.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.SON_SATIR.Name = "SON_SATIR"
        Me.SON_SATIR.Size = New System.Drawing.Size(1, 60)
        Me.SON_SATIR.TabIndex = 11
        '
        'urunlerAltPanel
        '
        Me.urunlerAltPanel.Controls.Add(Me.URUNLER)
        Me.urunlerAltPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.urunlerAltPanel.Location = New System.Drawing.Point(0, 60)
        Me.urunlerAltPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.urunlerAltPanel.Name = "urunlerAltPanel"
        Me.urunlerAltPanel.Size = New System.Drawing.Size(1, 474)
        Me.urunlerAltPanel.TabIndex = 12
        '
        'URUNLER
        '
        Me.URUNLER.AutoScroll = True
        Me.URUNLER.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.URUNLER.BackColor = System.Drawing.Color.White
        Me.URUNLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URUNLER.Location = New System.Drawing.Point(0, 0)
        Me.URUNLER.Margin = New System.Windows.Forms.Padding(2, 0, 5, 0)
        Me.URUNLER.Name = "URUNLER"
        Me.URUNLER.Size = New System.Drawing.Size(1, 474)
        Me.URUNLER.TabIndex = 8
        '
        'oynaticiPanel
        '
        Me.oynaticiPanel.BackColor = System.Drawing.Color.Black
        Me.oynaticiPanel.Controls.Add(Me.resim)
        Me.oynaticiPanel.Controls.Add(Me.video)
        Me.oynaticiPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oynaticiPanel.Location = New System.Drawing.Point(0, 125)
        Me.oynaticiPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.oynaticiPanel.Name = "oynaticiPanel"
        Me.oynaticiPanel.Size = New System.Drawing.Size(905, 551)
        Me.oynaticiPanel.TabIndex = 11
        '
        'resim
        '
        Me.resim.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.resim.Cursor = System.Windows.Forms.Cursors.Default
        Me.resim.Location = New System.Drawing.Point(418, 40)
        Me.resim.Name = "resim"
        Me.resim.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.resim.Properties.Appearance.Options.UseBackColor = True
        Me.resim.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.resim.Properties.NullText = " "
        Me.resim.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.resim.Properties.ZoomAccelerationFactor = 1.0R
        Me.resim.Size = New System.Drawing.Size(390, 329)
        Me.resim.TabIndex = 2
        '
        'video
        '
        Me.video.Enabled = True
        Me.video.Location = New System.Drawing.Point(44, 61)
        Me.video.Margin = New System.Windows.Forms.Padding(0)
        Me.video.Name = "video"
        Me.video.OcxState = CType(resources.GetObject("video.OcxState"), System.Windows.Forms.AxHost.State)
        Me.video.Size = New System.Drawing.Size(335, 329)
        Me.video.TabIndex = 1
        '
        'IkinciEkranFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(905, 676)
        Me.Controls.Add(Me.ANA_PANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IkinciEkranFrm"
        Me.Text = "ikinci_akran"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ANA_PANEL.ResumeLayout(False)
        CType(Me.LOGO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SATIS_PANEL.ResumeLayout(False)
        Me.SATIS_PANEL.PerformLayout()
        Me.TOPLAMLAR_PANEL.ResumeLayout(False)
        Me.TOPLAMLAR_PANEL.PerformLayout()
        Me.urunlerAltPanel.ResumeLayout(False)
        Me.oynaticiPanel.ResumeLayout(False)
        CType(Me.resim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.video, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
