<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComingCall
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComingCall))
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.PaketBilgisi = New DevExpress.XtraEditors.LabelControl()
        Me.adres0 = New System.Windows.Forms.RadioButton()
        Me.adres1 = New System.Windows.Forms.RadioButton()
        Me.adres2 = New System.Windows.Forms.RadioButton()
        Me.adEditPanel = New P_POS.MyTableLayoutPanel()
        Me.cariAdi = New System.Windows.Forms.Label()
        Me.DUZELET = New System.Windows.Forms.Button()
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.Minimize = New System.Windows.Forms.Button()
        Me.FK_ARAMA = New DevExpress.XtraEditors.LabelControl()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.telefonGrup = New P_POS.MyTableLayoutPanel()
        Me.TELEFON_TXT = New System.Windows.Forms.Label()
        Me.grupAdi = New DevExpress.XtraEditors.LabelControl()
        Me.Liste = New System.Windows.Forms.ListBox()
        Me.butonpanel = New P_POS.MyTableLayoutPanel()
        Me.YS_RED = New System.Windows.Forms.Button()
        Me.ONCEKI_SIPARIS = New System.Windows.Forms.Button()
        Me.YENI = New System.Windows.Forms.Button()
        Me.PAKET_AKTAR = New System.Windows.Forms.Button()
        Me.BEKLET = New System.Windows.Forms.Button()
        Me.Tekrarla = New System.Windows.Forms.Button()
        Me.SONRAKI_SIPARIS = New System.Windows.Forms.Button()
        Me.sayi = New DevExpress.XtraEditors.TextEdit()
        Me.anapanel.SuspendLayout()
        Me.adEditPanel.SuspendLayout()
        Me.baslikPanel.SuspendLayout()
        Me.telefonGrup.SuspendLayout()
        Me.butonpanel.SuspendLayout()
        CType(Me.sayi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapanel
        '
        Me.anapanel.BackColor = System.Drawing.Color.White
        Me.anapanel.ColumnCount = 2
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.anapanel.Controls.Add(Me.PaketBilgisi, 0, 6)
        Me.anapanel.Controls.Add(Me.adres0, 0, 3)
        Me.anapanel.Controls.Add(Me.adres1, 0, 4)
        Me.anapanel.Controls.Add(Me.adres2, 0, 5)
        Me.anapanel.Controls.Add(Me.adEditPanel, 0, 2)
        Me.anapanel.Controls.Add(Me.baslikPanel, 0, 0)
        Me.anapanel.Controls.Add(Me.telefonGrup, 0, 1)
        Me.anapanel.Controls.Add(Me.Liste, 1, 1)
        Me.anapanel.Controls.Add(Me.butonpanel, 0, 7)
        Me.anapanel.Controls.Add(Me.sayi, 1, 6)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 8
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.anapanel.Size = New System.Drawing.Size(644, 334)
        Me.anapanel.TabIndex = 0
        '
        'PaketBilgisi
        '
        Me.PaketBilgisi.AllowHtmlString = True
        Me.PaketBilgisi.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PaketBilgisi.Appearance.ForeColor = System.Drawing.Color.Black
        Me.PaketBilgisi.Appearance.Options.UseFont = True
        Me.PaketBilgisi.Appearance.Options.UseForeColor = True
        Me.PaketBilgisi.Appearance.Options.UseTextOptions = True
        Me.PaketBilgisi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.PaketBilgisi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaketBilgisi.Location = New System.Drawing.Point(1, 232)
        Me.PaketBilgisi.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.PaketBilgisi.Name = "PaketBilgisi"
        Me.PaketBilgisi.Size = New System.Drawing.Size(343, 38)
        Me.PaketBilgisi.TabIndex = 6
        '
        'adres0
        '
        Me.adres0.AutoSize = True
        Me.adres0.Checked = True
        Me.adres0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres0.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.adres0.ForeColor = System.Drawing.Color.DarkBlue
        Me.adres0.Location = New System.Drawing.Point(1, 118)
        Me.adres0.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.adres0.Name = "adres0"
        Me.adres0.Padding = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.adres0.Size = New System.Drawing.Size(343, 38)
        Me.adres0.TabIndex = 9
        Me.adres0.TabStop = True
        Me.adres0.Text = "İŞ"
        Me.adres0.UseVisualStyleBackColor = True
        '
        'adres1
        '
        Me.adres1.AutoSize = True
        Me.adres1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres1.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.adres1.ForeColor = System.Drawing.Color.DarkRed
        Me.adres1.Location = New System.Drawing.Point(1, 156)
        Me.adres1.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.adres1.Name = "adres1"
        Me.adres1.Padding = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.adres1.Size = New System.Drawing.Size(343, 38)
        Me.adres1.TabIndex = 10
        Me.adres1.Text = "EV"
        Me.adres1.UseVisualStyleBackColor = True
        '
        'adres2
        '
        Me.adres2.AutoSize = True
        Me.adres2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adres2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.adres2.ForeColor = System.Drawing.Color.DarkGreen
        Me.adres2.Location = New System.Drawing.Point(1, 194)
        Me.adres2.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.adres2.Name = "adres2"
        Me.adres2.Padding = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.adres2.Size = New System.Drawing.Size(343, 38)
        Me.adres2.TabIndex = 11
        Me.adres2.Text = "DİĞER"
        Me.adres2.UseVisualStyleBackColor = True
        '
        'adEditPanel
        '
        Me.adEditPanel.BackColor = System.Drawing.Color.White
        Me.adEditPanel.ColumnCount = 2
        Me.adEditPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.adEditPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.adEditPanel.Controls.Add(Me.cariAdi, 1, 0)
        Me.adEditPanel.Controls.Add(Me.DUZELET, 0, 0)
        Me.adEditPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adEditPanel.Location = New System.Drawing.Point(0, 80)
        Me.adEditPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.adEditPanel.Name = "adEditPanel"
        Me.adEditPanel.RowCount = 1
        Me.adEditPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.adEditPanel.Size = New System.Drawing.Size(344, 38)
        Me.adEditPanel.TabIndex = 12
        '
        'cariAdi
        '
        Me.cariAdi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cariAdi.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cariAdi.Location = New System.Drawing.Point(61, 0)
        Me.cariAdi.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.cariAdi.Name = "cariAdi"
        Me.cariAdi.Size = New System.Drawing.Size(282, 38)
        Me.cariAdi.TabIndex = 1
        Me.cariAdi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DUZELET
        '
        Me.DUZELET.BackColor = System.Drawing.Color.White
        Me.DUZELET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DUZELET.FlatAppearance.BorderSize = 0
        Me.DUZELET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DUZELET.ForeColor = System.Drawing.Color.White
        Me.DUZELET.Image = CType(resources.GetObject("DUZELET.Image"), System.Drawing.Image)
        Me.DUZELET.Location = New System.Drawing.Point(1, 0)
        Me.DUZELET.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.DUZELET.Name = "DUZELET"
        Me.DUZELET.Size = New System.Drawing.Size(59, 37)
        Me.DUZELET.TabIndex = 8
        Me.DUZELET.TabStop = False
        Me.DUZELET.UseVisualStyleBackColor = False
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 3
        Me.anapanel.SetColumnSpan(Me.baslikPanel, 2)
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.baslikPanel.Controls.Add(Me.Minimize, 0, 0)
        Me.baslikPanel.Controls.Add(Me.FK_ARAMA, 0, 0)
        Me.baslikPanel.Controls.Add(Me.VAZGEC, 2, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(644, 42)
        Me.baslikPanel.TabIndex = 13
        '
        'Minimize
        '
        Me.Minimize.BackColor = System.Drawing.Color.White
        Me.Minimize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Minimize.FlatAppearance.BorderSize = 0
        Me.Minimize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Minimize.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Minimize.ForeColor = System.Drawing.Color.White
        Me.Minimize.Image = CType(resources.GetObject("Minimize.Image"), System.Drawing.Image)
        Me.Minimize.Location = New System.Drawing.Point(534, 0)
        Me.Minimize.Margin = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.Minimize.Name = "Minimize"
        Me.Minimize.Size = New System.Drawing.Size(51, 42)
        Me.Minimize.TabIndex = 9
        Me.Minimize.TabStop = False
        Me.Minimize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Minimize.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Minimize.UseVisualStyleBackColor = False
        '
        'FK_ARAMA
        '
        Me.FK_ARAMA.AllowHtmlString = True
        Me.FK_ARAMA.Appearance.BackColor = System.Drawing.Color.White
        Me.FK_ARAMA.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.FK_ARAMA.Appearance.ForeColor = System.Drawing.Color.Black
        Me.FK_ARAMA.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FK_ARAMA.Appearance.Options.UseBackColor = True
        Me.FK_ARAMA.Appearance.Options.UseFont = True
        Me.FK_ARAMA.Appearance.Options.UseForeColor = True
        Me.FK_ARAMA.Appearance.Options.UseImageAlign = True
        Me.FK_ARAMA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FK_ARAMA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_ARAMA.Location = New System.Drawing.Point(0, 0)
        Me.FK_ARAMA.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_ARAMA.Name = "FK_ARAMA"
        Me.FK_ARAMA.Size = New System.Drawing.Size(534, 41)
        Me.FK_ARAMA.TabIndex = 8
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.White
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = CType(resources.GetObject("VAZGEC.Image"), System.Drawing.Image)
        Me.VAZGEC.Location = New System.Drawing.Point(589, 0)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(55, 42)
        Me.VAZGEC.TabIndex = 0
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.VAZGEC.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'telefonGrup
        '
        Me.telefonGrup.ColumnCount = 2
        Me.telefonGrup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.telefonGrup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.telefonGrup.Controls.Add(Me.TELEFON_TXT, 0, 0)
        Me.telefonGrup.Controls.Add(Me.grupAdi, 1, 0)
        Me.telefonGrup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.telefonGrup.Location = New System.Drawing.Point(0, 42)
        Me.telefonGrup.Margin = New System.Windows.Forms.Padding(0)
        Me.telefonGrup.Name = "telefonGrup"
        Me.telefonGrup.RowCount = 1
        Me.telefonGrup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.telefonGrup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.telefonGrup.Size = New System.Drawing.Size(344, 38)
        Me.telefonGrup.TabIndex = 14
        '
        'TELEFON_TXT
        '
        Me.TELEFON_TXT.BackColor = System.Drawing.Color.White
        Me.TELEFON_TXT.Cursor = System.Windows.Forms.Cursors.Default
        Me.TELEFON_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON_TXT.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TELEFON_TXT.ForeColor = System.Drawing.Color.Crimson
        Me.TELEFON_TXT.Location = New System.Drawing.Point(1, 0)
        Me.TELEFON_TXT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.TELEFON_TXT.Name = "TELEFON_TXT"
        Me.TELEFON_TXT.Padding = New System.Windows.Forms.Padding(1)
        Me.TELEFON_TXT.Size = New System.Drawing.Size(171, 38)
        Me.TELEFON_TXT.TabIndex = 0
        Me.TELEFON_TXT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grupAdi
        '
        Me.grupAdi.AllowHtmlString = True
        Me.grupAdi.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!)
        Me.grupAdi.Appearance.Options.UseFont = True
        Me.grupAdi.Appearance.Options.UseTextOptions = True
        Me.grupAdi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.grupAdi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grupAdi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grupAdi.Location = New System.Drawing.Point(175, 3)
        Me.grupAdi.Name = "grupAdi"
        Me.grupAdi.Size = New System.Drawing.Size(166, 32)
        Me.grupAdi.TabIndex = 1
        '
        'Liste
        '
        Me.Liste.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Liste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Liste.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Liste.FormattingEnabled = True
        Me.Liste.ItemHeight = 15
        Me.Liste.Location = New System.Drawing.Point(347, 45)
        Me.Liste.Name = "Liste"
        Me.anapanel.SetRowSpan(Me.Liste, 5)
        Me.Liste.Size = New System.Drawing.Size(294, 184)
        Me.Liste.TabIndex = 15
        '
        'butonpanel
        '
        Me.butonpanel.BackColor = System.Drawing.Color.White
        Me.butonpanel.ColumnCount = 7
        Me.anapanel.SetColumnSpan(Me.butonpanel, 2)
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66611!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66611!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66611!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66611!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66611!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66944!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 0.0!))
        Me.butonpanel.Controls.Add(Me.YS_RED, 0, 0)
        Me.butonpanel.Controls.Add(Me.ONCEKI_SIPARIS, 4, 0)
        Me.butonpanel.Controls.Add(Me.YENI, 3, 0)
        Me.butonpanel.Controls.Add(Me.PAKET_AKTAR, 2, 0)
        Me.butonpanel.Controls.Add(Me.BEKLET, 1, 0)
        Me.butonpanel.Controls.Add(Me.Tekrarla, 6, 0)
        Me.butonpanel.Controls.Add(Me.SONRAKI_SIPARIS, 5, 0)
        Me.butonpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butonpanel.Location = New System.Drawing.Point(0, 272)
        Me.butonpanel.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.butonpanel.Name = "butonpanel"
        Me.butonpanel.RowCount = 1
        Me.butonpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.butonpanel.Size = New System.Drawing.Size(644, 62)
        Me.butonpanel.TabIndex = 5
        '
        'YS_RED
        '
        Me.YS_RED.BackColor = System.Drawing.Color.Black
        Me.YS_RED.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YS_RED.FlatAppearance.BorderSize = 0
        Me.YS_RED.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YS_RED.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.YS_RED.ForeColor = System.Drawing.Color.White
        Me.YS_RED.Location = New System.Drawing.Point(0, 0)
        Me.YS_RED.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.YS_RED.Name = "YS_RED"
        Me.YS_RED.Size = New System.Drawing.Size(106, 61)
        Me.YS_RED.TabIndex = 6
        Me.YS_RED.TabStop = False
        Me.YS_RED.Text = "YS RED"
        Me.YS_RED.UseVisualStyleBackColor = False
        '
        'ONCEKI_SIPARIS
        '
        Me.ONCEKI_SIPARIS.BackColor = System.Drawing.Color.SaddleBrown
        Me.ONCEKI_SIPARIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ONCEKI_SIPARIS.FlatAppearance.BorderSize = 0
        Me.ONCEKI_SIPARIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ONCEKI_SIPARIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ONCEKI_SIPARIS.ForeColor = System.Drawing.Color.White
        Me.ONCEKI_SIPARIS.Image = My.Resources.arrow_left
        Me.ONCEKI_SIPARIS.Location = New System.Drawing.Point(428, 0)
        Me.ONCEKI_SIPARIS.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.ONCEKI_SIPARIS.Name = "ONCEKI_SIPARIS"
        Me.ONCEKI_SIPARIS.Size = New System.Drawing.Size(106, 61)
        Me.ONCEKI_SIPARIS.TabIndex = 3
        Me.ONCEKI_SIPARIS.TabStop = False
        Me.ONCEKI_SIPARIS.UseVisualStyleBackColor = False
        '
        'YENI
        '
        Me.YENI.BackColor = System.Drawing.Color.CornflowerBlue
        Me.YENI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YENI.FlatAppearance.BorderSize = 0
        Me.YENI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YENI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.YENI.ForeColor = System.Drawing.Color.White
        Me.YENI.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.YENI.Location = New System.Drawing.Point(321, 0)
        Me.YENI.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.YENI.Name = "YENI"
        Me.YENI.Size = New System.Drawing.Size(106, 61)
        Me.YENI.TabIndex = 5
        Me.YENI.TabStop = False
        Me.YENI.Text = "Yeni"
        Me.YENI.UseVisualStyleBackColor = False
        '
        'PAKET_AKTAR
        '
        Me.PAKET_AKTAR.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.PAKET_AKTAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAKET_AKTAR.FlatAppearance.BorderSize = 0
        Me.PAKET_AKTAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PAKET_AKTAR.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.PAKET_AKTAR.ForeColor = System.Drawing.Color.White
        Me.PAKET_AKTAR.Location = New System.Drawing.Point(214, 0)
        Me.PAKET_AKTAR.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.PAKET_AKTAR.Name = "PAKET_AKTAR"
        Me.PAKET_AKTAR.Size = New System.Drawing.Size(106, 61)
        Me.PAKET_AKTAR.TabIndex = 1
        Me.PAKET_AKTAR.TabStop = False
        Me.PAKET_AKTAR.Text = "paketeaktar"
        Me.PAKET_AKTAR.UseVisualStyleBackColor = False
        '
        'BEKLET
        '
        Me.BEKLET.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BEKLET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BEKLET.FlatAppearance.BorderSize = 0
        Me.BEKLET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BEKLET.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BEKLET.ForeColor = System.Drawing.Color.White
        Me.BEKLET.Location = New System.Drawing.Point(107, 0)
        Me.BEKLET.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.BEKLET.Name = "BEKLET"
        Me.BEKLET.Size = New System.Drawing.Size(106, 61)
        Me.BEKLET.TabIndex = 2
        Me.BEKLET.TabStop = False
        Me.BEKLET.Text = "beklet"
        Me.BEKLET.UseVisualStyleBackColor = False
        '
        'Tekrarla
        '
        Me.Tekrarla.BackColor = System.Drawing.Color.SaddleBrown
        Me.Tekrarla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tekrarla.FlatAppearance.BorderSize = 0
        Me.Tekrarla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tekrarla.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Tekrarla.ForeColor = System.Drawing.Color.White
        Me.Tekrarla.Location = New System.Drawing.Point(643, 0)
        Me.Tekrarla.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.Tekrarla.Name = "Tekrarla"
        Me.Tekrarla.Size = New System.Drawing.Size(1, 61)
        Me.Tekrarla.TabIndex = 7
        Me.Tekrarla.TabStop = False
        Me.Tekrarla.UseVisualStyleBackColor = False
        Me.Tekrarla.Visible = False
        '
        'SONRAKI_SIPARIS
        '
        Me.SONRAKI_SIPARIS.BackColor = System.Drawing.Color.SaddleBrown
        Me.SONRAKI_SIPARIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SONRAKI_SIPARIS.FlatAppearance.BorderSize = 0
        Me.SONRAKI_SIPARIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SONRAKI_SIPARIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SONRAKI_SIPARIS.ForeColor = System.Drawing.Color.White
        Me.SONRAKI_SIPARIS.Image = My.Resources.arrow_right
        Me.SONRAKI_SIPARIS.Location = New System.Drawing.Point(535, 0)
        Me.SONRAKI_SIPARIS.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.SONRAKI_SIPARIS.Name = "SONRAKI_SIPARIS"
        Me.SONRAKI_SIPARIS.Size = New System.Drawing.Size(107, 61)
        Me.SONRAKI_SIPARIS.TabIndex = 4
        Me.SONRAKI_SIPARIS.TabStop = False
        Me.SONRAKI_SIPARIS.UseVisualStyleBackColor = False
        '
        'sayi
        '
        Me.sayi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sayi.EditValue = "30"
        Me.sayi.Location = New System.Drawing.Point(347, 232)
        Me.sayi.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.sayi.Name = "sayi"
        Me.sayi.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 18.25!, System.Drawing.FontStyle.Bold)
        Me.sayi.Properties.Appearance.Options.UseFont = True
        Me.sayi.Properties.Appearance.Options.UseTextOptions = True
        Me.sayi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.sayi.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.sayi.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.sayi.Size = New System.Drawing.Size(294, 36)
        Me.sayi.TabIndex = 22
        '
        'ComingCall
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(644, 334)
        Me.ControlBox = False
        Me.Controls.Add(Me.anapanel)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ComingCall"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.anapanel.ResumeLayout(False)
        Me.anapanel.PerformLayout()
        Me.adEditPanel.ResumeLayout(False)
        Me.baslikPanel.ResumeLayout(False)
        Me.baslikPanel.PerformLayout()
        Me.telefonGrup.ResumeLayout(False)
        Me.telefonGrup.PerformLayout()
        Me.butonpanel.ResumeLayout(False)
        CType(Me.sayi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TELEFON_TXT As Label
    Friend WithEvents cariAdi As Label
    Friend WithEvents VAZGEC As Button
    Friend WithEvents PAKET_AKTAR As Button
    Friend WithEvents BEKLET As Button
    Friend WithEvents PaketBilgisi As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SONRAKI_SIPARIS As Button
    Friend WithEvents ONCEKI_SIPARIS As Button
    Friend WithEvents YS_RED As Button
    Friend WithEvents FK_ARAMA As DevExpress.XtraEditors.LabelControl
    Friend WithEvents adres0 As RadioButton
    Friend WithEvents adres1 As RadioButton
    Friend WithEvents adres2 As RadioButton
    Friend WithEvents adEditPanel As MyTableLayoutPanel
    Friend WithEvents DUZELET As Button
    Friend WithEvents anapanel As MyTableLayoutPanel
    Friend WithEvents butonpanel As MyTableLayoutPanel
    Friend WithEvents baslikPanel As MyTableLayoutPanel
    Friend WithEvents telefonGrup As MyTableLayoutPanel
    Friend WithEvents grupAdi As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Minimize As Button
    Friend WithEvents Tekrarla As Button
    Friend WithEvents Liste As ListBox
    Friend WithEvents YENI As Button
    Friend WithEvents sayi As DevExpress.XtraEditors.TextEdit
End Class
