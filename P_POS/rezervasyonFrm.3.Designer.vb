<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rezervasyonFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rezervasyonFrm))
        Me.TW = New System.Windows.Forms.TreeView()
        Me.sagicalt = New P_POS.MyTableLayoutPanel()
        Me.YENI = New System.Windows.Forms.Button()
        Me.KAYIT = New System.Windows.Forms.Button()
        Me.sagicust = New P_POS.MyTableLayoutPanel()
        Me.DAKIKA_TXT = New System.Windows.Forms.NumericUpDown()
        Me.AD = New System.Windows.Forms.Label()
        Me.AD_TXT = New System.Windows.Forms.TextBox()
        Me.TELEFON = New System.Windows.Forms.Label()
        Me.TELEFON_TXT = New System.Windows.Forms.TextBox()
        Me.TARIH = New System.Windows.Forms.Label()
        Me.SAAT = New System.Windows.Forms.Label()
        Me.DAKIKA = New System.Windows.Forms.Label()
        Me.SAAT_TXT = New System.Windows.Forms.NumericUpDown()
        Me.TARIH_TXT = New DevExpress.XtraEditors.DateEdit()
        Me.MASA_EKLE = New System.Windows.Forms.Button()
        Me.MASA_CIKAR = New System.Windows.Forms.Button()
        Me.SECILANLER = New System.Windows.Forms.ListBox()
        Me.anapanel = New P_POS.MyTableLayoutPanel()
        Me.sagpanel = New P_POS.MyTableLayoutPanel()
        Me.buton = New P_POS.MyTableLayoutPanel()
        Me.BASLIK_PANEL = New P_POS.MyTableLayoutPanel()
        Me.REZERVASYON = New System.Windows.Forms.Label()
        Me.KAPAT = New System.Windows.Forms.Label()
        Me.sagicalt.SuspendLayout()
        Me.sagicust.SuspendLayout()
        CType(Me.DAKIKA_TXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SAAT_TXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TARIH_TXT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TARIH_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.anapanel.SuspendLayout()
        Me.sagpanel.SuspendLayout()
        Me.buton.SuspendLayout()
        Me.BASLIK_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'TW
        '
        Me.TW.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TW.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TW.Location = New System.Drawing.Point(1, 42)
        Me.TW.Margin = New System.Windows.Forms.Padding(0)
        Me.TW.Name = "TW"
        Me.anapanel.SetRowSpan(Me.TW, 2)
        Me.TW.Size = New System.Drawing.Size(191, 517)
        Me.TW.TabIndex = 8
        Me.TW.TabStop = False
        '
        'sagicalt
        '
        Me.sagicalt.ColumnCount = 2
        Me.sagicalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.sagicalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.sagicalt.Controls.Add(Me.YENI, 0, 0)
        Me.sagicalt.Controls.Add(Me.KAYIT, 1, 0)
        Me.sagicalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sagicalt.Location = New System.Drawing.Point(0, 482)
        Me.sagicalt.Margin = New System.Windows.Forms.Padding(0)
        Me.sagicalt.Name = "sagicalt"
        Me.sagicalt.RowCount = 1
        Me.sagicalt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.sagicalt.Size = New System.Drawing.Size(471, 35)
        Me.sagicalt.TabIndex = 29
        '
        'YENI
        '
        Me.YENI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YENI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YENI.Location = New System.Drawing.Point(0, 0)
        Me.YENI.Margin = New System.Windows.Forms.Padding(0)
        Me.YENI.Name = "YENI"
        Me.YENI.Size = New System.Drawing.Size(235, 35)
        Me.YENI.TabIndex = 5
        Me.YENI.Text = "Yeni"
        Me.YENI.UseVisualStyleBackColor = True
        '
        'KAYIT
        '
        Me.KAYIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAYIT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAYIT.Location = New System.Drawing.Point(235, 0)
        Me.KAYIT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAYIT.Name = "KAYIT"
        Me.KAYIT.Size = New System.Drawing.Size(236, 35)
        Me.KAYIT.TabIndex = 6
        Me.KAYIT.Text = "Kayıt"
        Me.KAYIT.UseVisualStyleBackColor = True
        '
        'sagicust
        '
        Me.sagicust.ColumnCount = 2
        Me.sagicust.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 171.0!))
        Me.sagicust.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.sagicust.Controls.Add(Me.DAKIKA_TXT, 1, 4)
        Me.sagicust.Controls.Add(Me.AD, 0, 0)
        Me.sagicust.Controls.Add(Me.AD_TXT, 1, 0)
        Me.sagicust.Controls.Add(Me.TELEFON, 0, 1)
        Me.sagicust.Controls.Add(Me.TELEFON_TXT, 1, 1)
        Me.sagicust.Controls.Add(Me.TARIH, 0, 2)
        Me.sagicust.Controls.Add(Me.SAAT, 0, 3)
        Me.sagicust.Controls.Add(Me.DAKIKA, 0, 4)
        Me.sagicust.Controls.Add(Me.SAAT_TXT, 1, 3)
        Me.sagicust.Controls.Add(Me.TARIH_TXT, 1, 2)
        Me.sagicust.Dock = System.Windows.Forms.DockStyle.Top
        Me.sagicust.Location = New System.Drawing.Point(0, 0)
        Me.sagicust.Margin = New System.Windows.Forms.Padding(0)
        Me.sagicust.Name = "sagicust"
        Me.sagicust.RowCount = 6
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.sagicust.Size = New System.Drawing.Size(471, 208)
        Me.sagicust.TabIndex = 0
        '
        'DAKIKA_TXT
        '
        Me.DAKIKA_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DAKIKA_TXT.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.DAKIKA_TXT.Location = New System.Drawing.Point(172, 165)
        Me.DAKIKA_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.DAKIKA_TXT.Maximum = New Decimal(New Integer() {55, 0, 0, 0})
        Me.DAKIKA_TXT.Name = "DAKIKA_TXT"
        Me.DAKIKA_TXT.Size = New System.Drawing.Size(55, 39)
        Me.DAKIKA_TXT.TabIndex = 4
        '
        'AD
        '
        Me.AD.AutoSize = True
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD.Location = New System.Drawing.Point(0, 0)
        Me.AD.Margin = New System.Windows.Forms.Padding(0)
        Me.AD.Name = "AD"
        Me.AD.Size = New System.Drawing.Size(171, 41)
        Me.AD.TabIndex = 0
        Me.AD.Text = "ADI"
        Me.AD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AD_TXT
        '
        Me.AD_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD_TXT.Location = New System.Drawing.Point(172, 1)
        Me.AD_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.AD_TXT.MaxLength = 150
        Me.AD_TXT.Name = "AD_TXT"
        Me.AD_TXT.Size = New System.Drawing.Size(298, 39)
        Me.AD_TXT.TabIndex = 0
        '
        'TELEFON
        '
        Me.TELEFON.AutoSize = True
        Me.TELEFON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TELEFON.Location = New System.Drawing.Point(0, 41)
        Me.TELEFON.Margin = New System.Windows.Forms.Padding(0)
        Me.TELEFON.Name = "TELEFON"
        Me.TELEFON.Size = New System.Drawing.Size(171, 41)
        Me.TELEFON.TabIndex = 2
        Me.TELEFON.Text = "TELEFONU"
        Me.TELEFON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELEFON_TXT
        '
        Me.TELEFON_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TELEFON_TXT.Location = New System.Drawing.Point(172, 42)
        Me.TELEFON_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        Me.TELEFON_TXT.MaxLength = 14
        Me.TELEFON_TXT.Name = "TELEFON_TXT"
        Me.TELEFON_TXT.Size = New System.Drawing.Size(299, 39)
        Me.TELEFON_TXT.TabIndex = 1
        '
        'TARIH
        '
        Me.TARIH.AutoSize = True
        Me.TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TARIH.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TARIH.Location = New System.Drawing.Point(0, 82)
        Me.TARIH.Margin = New System.Windows.Forms.Padding(0)
        Me.TARIH.Name = "TARIH"
        Me.TARIH.Size = New System.Drawing.Size(171, 41)
        Me.TARIH.TabIndex = 4
        Me.TARIH.Text = "TARIH"
        Me.TARIH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SAAT
        '
        Me.SAAT.AutoSize = True
        Me.SAAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SAAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SAAT.Location = New System.Drawing.Point(0, 123)
        Me.SAAT.Margin = New System.Windows.Forms.Padding(0)
        Me.SAAT.Name = "SAAT"
        Me.SAAT.Size = New System.Drawing.Size(171, 41)
        Me.SAAT.TabIndex = 266
        Me.SAAT.Text = "SAAT"
        Me.SAAT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DAKIKA
        '
        Me.DAKIKA.AutoSize = True
        Me.DAKIKA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DAKIKA.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DAKIKA.Location = New System.Drawing.Point(0, 164)
        Me.DAKIKA.Margin = New System.Windows.Forms.Padding(0)
        Me.DAKIKA.Name = "DAKIKA"
        Me.DAKIKA.Size = New System.Drawing.Size(171, 41)
        Me.DAKIKA.TabIndex = 268
        Me.DAKIKA.Text = "DAKIKA"
        Me.DAKIKA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SAAT_TXT
        '
        Me.SAAT_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SAAT_TXT.Location = New System.Drawing.Point(172, 124)
        Me.SAAT_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.SAAT_TXT.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.SAAT_TXT.Name = "SAAT_TXT"
        Me.SAAT_TXT.Size = New System.Drawing.Size(55, 39)
        Me.SAAT_TXT.TabIndex = 3
        '
        'TARIH_TXT
        '
        Me.TARIH_TXT.EditValue = Nothing
        Me.TARIH_TXT.Location = New System.Drawing.Point(172, 83)
        Me.TARIH_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.TARIH_TXT.Name = "TARIH_TXT"
        Me.TARIH_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TARIH_TXT.Properties.Appearance.Options.UseFont = True
        Me.TARIH_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TARIH_TXT.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TARIH_TXT.Size = New System.Drawing.Size(198, 38)
        Me.TARIH_TXT.TabIndex = 269
        Me.TARIH_TXT.Tag = "0"
        '
        'MASA_EKLE
        '
        Me.MASA_EKLE.BackColor = System.Drawing.Color.White
        Me.MASA_EKLE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MASA_EKLE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MASA_EKLE.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MASA_EKLE.ForeColor = System.Drawing.Color.White
        Me.MASA_EKLE.Image = CType(resources.GetObject("MASA_EKLE.Image"), System.Drawing.Image)
        Me.MASA_EKLE.Location = New System.Drawing.Point(3, 3)
        Me.MASA_EKLE.Name = "MASA_EKLE"
        Me.MASA_EKLE.Size = New System.Drawing.Size(89, 58)
        Me.MASA_EKLE.TabIndex = 15
        Me.MASA_EKLE.TabStop = False
        Me.MASA_EKLE.UseVisualStyleBackColor = False
        '
        'MASA_CIKAR
        '
        Me.MASA_CIKAR.BackColor = System.Drawing.Color.White
        Me.MASA_CIKAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MASA_CIKAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MASA_CIKAR.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MASA_CIKAR.ForeColor = System.Drawing.Color.White
        Me.MASA_CIKAR.Image = CType(resources.GetObject("MASA_CIKAR.Image"), System.Drawing.Image)
        Me.MASA_CIKAR.Location = New System.Drawing.Point(98, 3)
        Me.MASA_CIKAR.Name = "MASA_CIKAR"
        Me.MASA_CIKAR.Size = New System.Drawing.Size(90, 58)
        Me.MASA_CIKAR.TabIndex = 14
        Me.MASA_CIKAR.UseVisualStyleBackColor = False
        '
        'SECILANLER
        '
        Me.SECILANLER.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SECILANLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SECILANLER.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SECILANLER.FormattingEnabled = True
        Me.SECILANLER.ItemHeight = 21
        Me.SECILANLER.Location = New System.Drawing.Point(193, 107)
        Me.SECILANLER.Margin = New System.Windows.Forms.Padding(0)
        Me.SECILANLER.Name = "SECILANLER"
        Me.SECILANLER.Size = New System.Drawing.Size(191, 452)
        Me.SECILANLER.TabIndex = 0
        Me.SECILANLER.TabStop = False
        '
        'anapanel
        '
        Me.anapanel.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.anapanel.ColumnCount = 3
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.5!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.5!))
        Me.anapanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.anapanel.Controls.Add(Me.sagpanel, 2, 1)
        Me.anapanel.Controls.Add(Me.SECILANLER, 1, 2)
        Me.anapanel.Controls.Add(Me.TW, 0, 1)
        Me.anapanel.Controls.Add(Me.buton, 1, 1)
        Me.anapanel.Controls.Add(Me.BASLIK_PANEL, 0, 0)
        Me.anapanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapanel.Location = New System.Drawing.Point(0, 0)
        Me.anapanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anapanel.Name = "anapanel"
        Me.anapanel.RowCount = 3
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.43781!))
        Me.anapanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 87.56219!))
        Me.anapanel.Size = New System.Drawing.Size(857, 560)
        Me.anapanel.TabIndex = 25
        '
        'sagpanel
        '
        Me.sagpanel.ColumnCount = 1
        Me.sagpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.sagpanel.Controls.Add(Me.sagicalt, 0, 1)
        Me.sagpanel.Controls.Add(Me.sagicust, 0, 0)
        Me.sagpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sagpanel.Location = New System.Drawing.Point(385, 42)
        Me.sagpanel.Margin = New System.Windows.Forms.Padding(0)
        Me.sagpanel.Name = "sagpanel"
        Me.sagpanel.RowCount = 2
        Me.anapanel.SetRowSpan(Me.sagpanel, 2)
        Me.sagpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.sagpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.sagpanel.Size = New System.Drawing.Size(471, 517)
        Me.sagpanel.TabIndex = 26
        '
        'buton
        '
        Me.buton.ColumnCount = 2
        Me.buton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.buton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.buton.Controls.Add(Me.MASA_CIKAR, 1, 0)
        Me.buton.Controls.Add(Me.MASA_EKLE, 0, 0)
        Me.buton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buton.Location = New System.Drawing.Point(193, 42)
        Me.buton.Margin = New System.Windows.Forms.Padding(0)
        Me.buton.Name = "buton"
        Me.buton.RowCount = 1
        Me.buton.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.buton.Size = New System.Drawing.Size(191, 64)
        Me.buton.TabIndex = 9
        '
        'BASLIK_PANEL
        '
        Me.BASLIK_PANEL.ColumnCount = 2
        Me.anapanel.SetColumnSpan(Me.BASLIK_PANEL, 3)
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.BASLIK_PANEL.Controls.Add(Me.REZERVASYON, 0, 0)
        Me.BASLIK_PANEL.Controls.Add(Me.KAPAT, 1, 0)
        Me.BASLIK_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BASLIK_PANEL.Location = New System.Drawing.Point(1, 1)
        Me.BASLIK_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.BASLIK_PANEL.Name = "BASLIK_PANEL"
        Me.BASLIK_PANEL.RowCount = 1
        Me.BASLIK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BASLIK_PANEL.Size = New System.Drawing.Size(855, 40)
        Me.BASLIK_PANEL.TabIndex = 27
        '
        'REZERVASYON
        '
        Me.REZERVASYON.AutoSize = True
        Me.REZERVASYON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.REZERVASYON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.REZERVASYON.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.REZERVASYON.ForeColor = System.Drawing.Color.Black
        Me.REZERVASYON.Location = New System.Drawing.Point(0, 0)
        Me.REZERVASYON.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.REZERVASYON.Name = "REZERVASYON"
        Me.REZERVASYON.Size = New System.Drawing.Size(774, 40)
        Me.REZERVASYON.TabIndex = 0
        Me.REZERVASYON.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'KAPAT
        '
        Me.KAPAT.AutoSize = True
        Me.KAPAT.BackColor = System.Drawing.Color.Crimson
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.Image = My.Resources.Resources.frmKapat
        Me.KAPAT.Location = New System.Drawing.Point(775, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(80, 40)
        Me.KAPAT.TabIndex = 1
        Me.KAPAT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rezervasyonFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(857, 560)
        Me.ControlBox = False
        Me.Controls.Add(Me.anapanel)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "rezervasyonFrm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.sagicalt.ResumeLayout(False)
        Me.sagicust.ResumeLayout(False)
        Me.sagicust.PerformLayout()
        CType(Me.DAKIKA_TXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SAAT_TXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TARIH_TXT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TARIH_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.anapanel.ResumeLayout(False)
        Me.sagpanel.ResumeLayout(False)
        Me.buton.ResumeLayout(False)
        Me.BASLIK_PANEL.ResumeLayout(False)
        Me.BASLIK_PANEL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SAAT As System.Windows.Forms.Label
    Friend WithEvents DAKIKA As System.Windows.Forms.Label
    Friend WithEvents anapanel As System.Windows.Forms.TableLayoutPanel
End Class
