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
        Me.panelAna = New P_POS.MyTableLayoutPanel()
        Me.sagpanel = New P_POS.MyTableLayoutPanel()
        Me.sagicalt = New P_POS.MyTableLayoutPanel()
        Me.YENI = New System.Windows.Forms.Button()
        Me.KAYIT = New System.Windows.Forms.Button()
        Me.sagicust = New P_POS.MyTableLayoutPanel()
        Me.AD = New System.Windows.Forms.Label()
        Me.TELEFON = New System.Windows.Forms.Label()
        Me.TELEFON_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.TARIH = New System.Windows.Forms.Label()
        Me.SAAT_DAKIKA = New System.Windows.Forms.Label()
        Me.NOTU = New System.Windows.Forms.Label()
        Me.TARIH_TXT = New DevExpress.XtraEditors.DateEdit()
        Me.CARI = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.CariText = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SearchLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.YeniCariEklee = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New P_POS.MyTableLayoutPanel()
        Me.SAAT_TXT = New System.Windows.Forms.NumericUpDown()
        Me.DAKIKA_TXT = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel3 = New P_POS.MyTableLayoutPanel()
        Me.KlayveButonu = New System.Windows.Forms.Button()
        Me.AD_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.NotuText = New DevExpress.XtraEditors.MemoEdit()
        Me.buton = New P_POS.MyTableLayoutPanel()
        Me.MASA_CIKAR = New DevExpress.XtraEditors.LabelControl()
        Me.MASA_EKLE = New DevExpress.XtraEditors.LabelControl()
        Me.BASLIK_PANEL = New P_POS.MyTableLayoutPanel()
        Me.REZERVASYON = New P_POS.MyBaslik()
        Me.KAPAT = New System.Windows.Forms.Label()
        Me.SECILANLER = New System.Windows.Forms.ListBox()
        Me.excolPAnel = New P_POS.MyTableLayoutPanel()
        Me.TumunuKapat = New DevExpress.XtraEditors.LabelControl()
        Me.TumunuAc = New DevExpress.XtraEditors.LabelControl()
        Me.TW = New System.Windows.Forms.TreeView()
        Me.panelAna.SuspendLayout()
        Me.sagpanel.SuspendLayout()
        Me.sagicalt.SuspendLayout()
        Me.sagicust.SuspendLayout()
        CType(Me.TELEFON_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TARIH_TXT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TARIH_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.CariText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.SAAT_TXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DAKIKA_TXT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.AD_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NotuText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.buton.SuspendLayout()
        Me.BASLIK_PANEL.SuspendLayout()
        Me.excolPAnel.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelAna
        '
        Me.panelAna.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.panelAna.ColumnCount = 3
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.5!))
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.5!))
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.panelAna.Controls.Add(Me.excolPAnel, 0, 1)
        Me.panelAna.Controls.Add(Me.sagpanel, 2, 1)
        Me.panelAna.Controls.Add(Me.buton, 1, 1)
        Me.panelAna.Controls.Add(Me.BASLIK_PANEL, 0, 0)
        Me.panelAna.Controls.Add(Me.SECILANLER, 1, 2)
        Me.panelAna.Controls.Add(Me.TW, 0, 2)
        Me.panelAna.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAna.Location = New System.Drawing.Point(0, 0)
        Me.panelAna.Margin = New System.Windows.Forms.Padding(0)
        Me.panelAna.Name = "panelAna"
        Me.panelAna.RowCount = 3
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAna.Size = New System.Drawing.Size(1295, 768)
        Me.panelAna.TabIndex = 25
        '
        'sagpanel
        '
        Me.sagpanel.ColumnCount = 1
        Me.sagpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.sagpanel.Controls.Add(Me.sagicalt, 0, 1)
        Me.sagpanel.Controls.Add(Me.sagicust, 0, 0)
        Me.sagpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sagpanel.Location = New System.Drawing.Point(583, 57)
        Me.sagpanel.Margin = New System.Windows.Forms.Padding(0)
        Me.sagpanel.Name = "sagpanel"
        Me.sagpanel.RowCount = 2
        Me.panelAna.SetRowSpan(Me.sagpanel, 2)
        Me.sagpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.sagpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.sagpanel.Size = New System.Drawing.Size(711, 710)
        Me.sagpanel.TabIndex = 26
        '
        'sagicalt
        '
        Me.sagicalt.ColumnCount = 2
        Me.sagicalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.sagicalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.sagicalt.Controls.Add(Me.YENI, 0, 0)
        Me.sagicalt.Controls.Add(Me.KAYIT, 1, 0)
        Me.sagicalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sagicalt.Location = New System.Drawing.Point(0, 675)
        Me.sagicalt.Margin = New System.Windows.Forms.Padding(0)
        Me.sagicalt.Name = "sagicalt"
        Me.sagicalt.RowCount = 1
        Me.sagicalt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.sagicalt.Size = New System.Drawing.Size(711, 35)
        Me.sagicalt.TabIndex = 29
        '
        'YENI
        '
        Me.YENI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YENI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YENI.Location = New System.Drawing.Point(0, 0)
        Me.YENI.Margin = New System.Windows.Forms.Padding(0)
        Me.YENI.Name = "YENI"
        Me.YENI.Size = New System.Drawing.Size(355, 35)
        Me.YENI.TabIndex = 0
        Me.YENI.TabStop = False
        Me.YENI.Text = "Yeni"
        Me.YENI.UseVisualStyleBackColor = True
        '
        'KAYIT
        '
        Me.KAYIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAYIT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAYIT.Location = New System.Drawing.Point(355, 0)
        Me.KAYIT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAYIT.Name = "KAYIT"
        Me.KAYIT.Size = New System.Drawing.Size(356, 35)
        Me.KAYIT.TabIndex = 1
        Me.KAYIT.TabStop = False
        Me.KAYIT.Text = "Kayıt"
        Me.KAYIT.UseVisualStyleBackColor = True
        '
        'sagicust
        '
        Me.sagicust.ColumnCount = 2
        Me.sagicust.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 171.0!))
        Me.sagicust.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.sagicust.Controls.Add(Me.AD, 0, 1)
        Me.sagicust.Controls.Add(Me.TELEFON, 0, 2)
        Me.sagicust.Controls.Add(Me.TELEFON_TXT, 1, 2)
        Me.sagicust.Controls.Add(Me.TARIH, 0, 3)
        Me.sagicust.Controls.Add(Me.SAAT_DAKIKA, 0, 4)
        Me.sagicust.Controls.Add(Me.NOTU, 0, 5)
        Me.sagicust.Controls.Add(Me.TARIH_TXT, 1, 3)
        Me.sagicust.Controls.Add(Me.CARI, 0, 0)
        Me.sagicust.Controls.Add(Me.TableLayoutPanel1, 1, 0)
        Me.sagicust.Controls.Add(Me.TableLayoutPanel2, 1, 4)
        Me.sagicust.Controls.Add(Me.TableLayoutPanel3, 1, 1)
        Me.sagicust.Controls.Add(Me.NotuText, 1, 5)
        Me.sagicust.Dock = System.Windows.Forms.DockStyle.Top
        Me.sagicust.Location = New System.Drawing.Point(0, 0)
        Me.sagicust.Margin = New System.Windows.Forms.Padding(0)
        Me.sagicust.Name = "sagicust"
        Me.sagicust.RowCount = 7
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.32665!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.32665!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.32665!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.32665!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.32665!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 28.36676!))
        Me.sagicust.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.sagicust.Size = New System.Drawing.Size(711, 236)
        Me.sagicust.TabIndex = 0
        '
        'AD
        '
        Me.AD.AutoSize = True
        Me.AD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD.Location = New System.Drawing.Point(0, 33)
        Me.AD.Margin = New System.Windows.Forms.Padding(0)
        Me.AD.Name = "AD"
        Me.AD.Size = New System.Drawing.Size(171, 33)
        Me.AD.TabIndex = 1
        Me.AD.Text = "ADI"
        Me.AD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELEFON
        '
        Me.TELEFON.AutoSize = True
        Me.TELEFON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TELEFON.Location = New System.Drawing.Point(0, 66)
        Me.TELEFON.Margin = New System.Windows.Forms.Padding(0)
        Me.TELEFON.Name = "TELEFON"
        Me.TELEFON.Size = New System.Drawing.Size(171, 33)
        Me.TELEFON.TabIndex = 2
        Me.TELEFON.Text = "TELEFONU"
        Me.TELEFON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELEFON_TXT
        '
        Me.TELEFON_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON_TXT.Location = New System.Drawing.Point(172, 67)
        Me.TELEFON_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        Me.TELEFON_TXT.Name = "TELEFON_TXT"
        Me.TELEFON_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TELEFON_TXT.Properties.Appearance.Options.UseFont = True
        Me.TELEFON_TXT.Properties.MaxLength = 14
        Me.TELEFON_TXT.Size = New System.Drawing.Size(539, 32)
        Me.TELEFON_TXT.TabIndex = 8
        '
        'TARIH
        '
        Me.TARIH.AutoSize = True
        Me.TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TARIH.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TARIH.Location = New System.Drawing.Point(0, 99)
        Me.TARIH.Margin = New System.Windows.Forms.Padding(0)
        Me.TARIH.Name = "TARIH"
        Me.TARIH.Size = New System.Drawing.Size(171, 33)
        Me.TARIH.TabIndex = 3
        Me.TARIH.Text = "TARIH"
        Me.TARIH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SAAT_DAKIKA
        '
        Me.SAAT_DAKIKA.AutoSize = True
        Me.SAAT_DAKIKA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SAAT_DAKIKA.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SAAT_DAKIKA.Location = New System.Drawing.Point(0, 132)
        Me.SAAT_DAKIKA.Margin = New System.Windows.Forms.Padding(0)
        Me.SAAT_DAKIKA.Name = "SAAT_DAKIKA"
        Me.SAAT_DAKIKA.Size = New System.Drawing.Size(171, 33)
        Me.SAAT_DAKIKA.TabIndex = 4
        Me.SAAT_DAKIKA.Text = "SAAT"
        Me.SAAT_DAKIKA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NOTU
        '
        Me.NOTU.AutoSize = True
        Me.NOTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NOTU.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.NOTU.Location = New System.Drawing.Point(0, 165)
        Me.NOTU.Margin = New System.Windows.Forms.Padding(0)
        Me.NOTU.Name = "NOTU"
        Me.NOTU.Size = New System.Drawing.Size(171, 66)
        Me.NOTU.TabIndex = 5
        Me.NOTU.Text = "NOTU"
        Me.NOTU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TARIH_TXT
        '
        Me.TARIH_TXT.EditValue = Nothing
        Me.TARIH_TXT.Location = New System.Drawing.Point(172, 100)
        Me.TARIH_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.TARIH_TXT.Name = "TARIH_TXT"
        Me.TARIH_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TARIH_TXT.Properties.Appearance.Options.UseFont = True
        Me.TARIH_TXT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TARIH_TXT.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TARIH_TXT.Size = New System.Drawing.Size(198, 32)
        Me.TARIH_TXT.TabIndex = 9
        Me.TARIH_TXT.Tag = "0"
        '
        'CARI
        '
        Me.CARI.AutoSize = True
        Me.CARI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI.Location = New System.Drawing.Point(0, 0)
        Me.CARI.Margin = New System.Windows.Forms.Padding(0)
        Me.CARI.Name = "CARI"
        Me.CARI.Size = New System.Drawing.Size(171, 33)
        Me.CARI.TabIndex = 0
        Me.CARI.Text = "Cari"
        Me.CARI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CariText, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.YeniCariEklee, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(171, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(540, 33)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'CariText
        '
        Me.CariText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CariText.EditValue = "Yükleniyor"
        Me.CariText.Location = New System.Drawing.Point(1, 2)
        Me.CariText.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.CariText.Name = "CariText"
        Me.CariText.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CariText.Properties.Appearance.Options.UseFont = True
        Me.CariText.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CariText.Properties.NullText = "Yükleniyor"
        Me.CariText.Properties.View = Me.SearchLookUpEdit1View
        Me.CariText.Size = New System.Drawing.Size(493, 28)
        Me.CariText.TabIndex = 0
        Me.CariText.TabStop = False
        '
        'SearchLookUpEdit1View
        '
        Me.SearchLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchLookUpEdit1View.Name = "SearchLookUpEdit1View"
        Me.SearchLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'YeniCariEklee
        '
        Me.YeniCariEklee.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YeniCariEklee.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.YeniCariEklee.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.YeniCariEklee.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.YeniCariEklee.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YeniCariEklee.Image = CType(resources.GetObject("YeniCariEklee.Image"), System.Drawing.Image)
        Me.YeniCariEklee.Location = New System.Drawing.Point(498, 3)
        Me.YeniCariEklee.Name = "YeniCariEklee"
        Me.YeniCariEklee.Size = New System.Drawing.Size(39, 27)
        Me.YeniCariEklee.TabIndex = 1
        Me.YeniCariEklee.TabStop = False
        Me.YeniCariEklee.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.5!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 71.5!))
        Me.TableLayoutPanel2.Controls.Add(Me.SAAT_TXT, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.DAKIKA_TXT, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(171, 132)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 33)
        Me.TableLayoutPanel2.TabIndex = 10
        '
        'SAAT_TXT
        '
        Me.SAAT_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SAAT_TXT.Location = New System.Drawing.Point(1, 1)
        Me.SAAT_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.SAAT_TXT.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.SAAT_TXT.Name = "SAAT_TXT"
        Me.SAAT_TXT.Size = New System.Drawing.Size(55, 32)
        Me.SAAT_TXT.TabIndex = 0
        Me.SAAT_TXT.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'DAKIKA_TXT
        '
        Me.DAKIKA_TXT.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DAKIKA_TXT.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.DAKIKA_TXT.Location = New System.Drawing.Point(58, 1)
        Me.DAKIKA_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.DAKIKA_TXT.Maximum = New Decimal(New Integer() {55, 0, 0, 0})
        Me.DAKIKA_TXT.Name = "DAKIKA_TXT"
        Me.DAKIKA_TXT.Size = New System.Drawing.Size(55, 32)
        Me.DAKIKA_TXT.TabIndex = 1
        Me.DAKIKA_TXT.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.KlayveButonu, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.AD_TXT, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(171, 33)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(540, 33)
        Me.TableLayoutPanel3.TabIndex = 7
        '
        'KlayveButonu
        '
        Me.KlayveButonu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KlayveButonu.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.KlayveButonu.FlatAppearance.BorderSize = 0
        Me.KlayveButonu.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.KlayveButonu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.KlayveButonu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KlayveButonu.Image = My.Resources.Resources.keyboard
        Me.KlayveButonu.Location = New System.Drawing.Point(498, 3)
        Me.KlayveButonu.Name = "KlayveButonu"
        Me.KlayveButonu.Size = New System.Drawing.Size(39, 27)
        Me.KlayveButonu.TabIndex = 1
        Me.KlayveButonu.TabStop = False
        Me.KlayveButonu.UseVisualStyleBackColor = True
        '
        'AD_TXT
        '
        Me.AD_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AD_TXT.Location = New System.Drawing.Point(1, 1)
        Me.AD_TXT.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.AD_TXT.Name = "AD_TXT"
        Me.AD_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AD_TXT.Properties.Appearance.Options.UseFont = True
        Me.AD_TXT.Properties.MaxLength = 150
        Me.AD_TXT.Size = New System.Drawing.Size(493, 32)
        Me.AD_TXT.TabIndex = 0
        '
        'NotuText
        '
        Me.NotuText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotuText.EditValue = ""
        Me.NotuText.Location = New System.Drawing.Point(172, 166)
        Me.NotuText.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.NotuText.Name = "NotuText"
        Me.NotuText.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.NotuText.Properties.Appearance.Options.UseFont = True
        Me.NotuText.Size = New System.Drawing.Size(538, 65)
        Me.NotuText.TabIndex = 11
        '
        'buton
        '
        Me.buton.ColumnCount = 2
        Me.buton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.buton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.buton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.buton.Controls.Add(Me.MASA_CIKAR, 1, 0)
        Me.buton.Controls.Add(Me.MASA_EKLE, 0, 0)
        Me.buton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buton.Location = New System.Drawing.Point(292, 57)
        Me.buton.Margin = New System.Windows.Forms.Padding(0)
        Me.buton.Name = "buton"
        Me.buton.RowCount = 1
        Me.buton.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.buton.Size = New System.Drawing.Size(290, 40)
        Me.buton.TabIndex = 1
        '
        'MASA_CIKAR
        '
        Me.MASA_CIKAR.Appearance.BackColor = System.Drawing.Color.White
        Me.MASA_CIKAR.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MASA_CIKAR.Appearance.ForeColor = System.Drawing.Color.White
        Me.MASA_CIKAR.Appearance.Image = CType(resources.GetObject("MASA_CIKAR.Appearance.Image"), System.Drawing.Image)
        Me.MASA_CIKAR.Appearance.Options.UseBackColor = True
        Me.MASA_CIKAR.Appearance.Options.UseFont = True
        Me.MASA_CIKAR.Appearance.Options.UseForeColor = True
        Me.MASA_CIKAR.Appearance.Options.UseImage = True
        Me.MASA_CIKAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MASA_CIKAR.Location = New System.Drawing.Point(155, 3)
        Me.MASA_CIKAR.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.MASA_CIKAR.Name = "MASA_CIKAR"
        Me.MASA_CIKAR.Size = New System.Drawing.Size(125, 34)
        Me.MASA_CIKAR.TabIndex = 1
        '
        'MASA_EKLE
        '
        Me.MASA_EKLE.Appearance.BackColor = System.Drawing.Color.White
        Me.MASA_EKLE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MASA_EKLE.Appearance.ForeColor = System.Drawing.Color.White
        Me.MASA_EKLE.Appearance.Image = CType(resources.GetObject("MASA_EKLE.Appearance.Image"), System.Drawing.Image)
        Me.MASA_EKLE.Appearance.Options.UseBackColor = True
        Me.MASA_EKLE.Appearance.Options.UseFont = True
        Me.MASA_EKLE.Appearance.Options.UseForeColor = True
        Me.MASA_EKLE.Appearance.Options.UseImage = True
        Me.MASA_EKLE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MASA_EKLE.Location = New System.Drawing.Point(10, 3)
        Me.MASA_EKLE.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.MASA_EKLE.Name = "MASA_EKLE"
        Me.MASA_EKLE.Size = New System.Drawing.Size(125, 34)
        Me.MASA_EKLE.TabIndex = 0
        '
        'BASLIK_PANEL
        '
        Me.BASLIK_PANEL.ColumnCount = 2
        Me.panelAna.SetColumnSpan(Me.BASLIK_PANEL, 3)
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BASLIK_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.BASLIK_PANEL.Controls.Add(Me.REZERVASYON, 0, 0)
        Me.BASLIK_PANEL.Controls.Add(Me.KAPAT, 1, 0)
        Me.BASLIK_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BASLIK_PANEL.Location = New System.Drawing.Point(1, 1)
        Me.BASLIK_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.BASLIK_PANEL.Name = "BASLIK_PANEL"
        Me.BASLIK_PANEL.RowCount = 1
        Me.BASLIK_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BASLIK_PANEL.Size = New System.Drawing.Size(1293, 55)
        Me.BASLIK_PANEL.TabIndex = 27
        '
        'REZERVASYON
        '
        Me.REZERVASYON.BackColor = System.Drawing.Color.White
        Me.REZERVASYON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.REZERVASYON.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.REZERVASYON.ForeColor = System.Drawing.Color.Crimson
        Me.REZERVASYON.Location = New System.Drawing.Point(0, 0)
        Me.REZERVASYON.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.REZERVASYON.Name = "REZERVASYON"
        Me.REZERVASYON.Size = New System.Drawing.Size(1233, 54)
        Me.REZERVASYON.TabIndex = 0
        Me.REZERVASYON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAPAT
        '
        Me.KAPAT.AutoSize = True
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.Image = My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(1233, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(60, 55)
        Me.KAPAT.TabIndex = 1
        Me.KAPAT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SECILANLER
        '
        Me.SECILANLER.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SECILANLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SECILANLER.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SECILANLER.FormattingEnabled = True
        Me.SECILANLER.ItemHeight = 21
        Me.SECILANLER.Location = New System.Drawing.Point(292, 98)
        Me.SECILANLER.Margin = New System.Windows.Forms.Padding(0)
        Me.SECILANLER.Name = "SECILANLER"
        Me.SECILANLER.Size = New System.Drawing.Size(290, 669)
        Me.SECILANLER.TabIndex = 3
        Me.SECILANLER.TabStop = False
        '
        'excolPAnel
        '
        Me.excolPAnel.ColumnCount = 2
        Me.excolPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.excolPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 246.0!))
        Me.excolPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.excolPAnel.Controls.Add(Me.TumunuKapat, 0, 0)
        Me.excolPAnel.Controls.Add(Me.TumunuAc, 1, 0)
        Me.excolPAnel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.excolPAnel.Location = New System.Drawing.Point(1, 57)
        Me.excolPAnel.Margin = New System.Windows.Forms.Padding(0)
        Me.excolPAnel.Name = "excolPAnel"
        Me.excolPAnel.RowCount = 1
        Me.excolPAnel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.excolPAnel.Size = New System.Drawing.Size(290, 40)
        Me.excolPAnel.TabIndex = 28
        '
        'TumunuKapat
        '
        Me.TumunuKapat.Appearance.Image = CType(resources.GetObject("TumunuKapat.Appearance.Image"), System.Drawing.Image)
        Me.TumunuKapat.Appearance.Options.UseImage = True
        Me.TumunuKapat.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TumunuKapat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TumunuKapat.Location = New System.Drawing.Point(1, 3)
        Me.TumunuKapat.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.TumunuKapat.Name = "TumunuKapat"
        Me.TumunuKapat.Size = New System.Drawing.Size(36, 34)
        Me.TumunuKapat.TabIndex = 1
        '
        'TumunuAc
        '
        Me.TumunuAc.Appearance.Image = CType(resources.GetObject("TumunuAc.Appearance.Image"), System.Drawing.Image)
        Me.TumunuAc.Appearance.Options.UseImage = True
        Me.TumunuAc.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.TumunuAc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TumunuAc.Dock = System.Windows.Forms.DockStyle.Left
        Me.TumunuAc.Location = New System.Drawing.Point(43, 3)
        Me.TumunuAc.Name = "TumunuAc"
        Me.TumunuAc.Size = New System.Drawing.Size(38, 34)
        Me.TumunuAc.TabIndex = 0
        '
        'TW
        '
        Me.TW.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TW.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TW.Location = New System.Drawing.Point(1, 98)
        Me.TW.Margin = New System.Windows.Forms.Padding(0)
        Me.TW.Name = "TW"
        Me.TW.Size = New System.Drawing.Size(290, 669)
        Me.TW.TabIndex = 0
        Me.TW.TabStop = False
        '
        'rezervasyonFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1295, 768)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelAna)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "rezervasyonFrm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.panelAna.ResumeLayout(False)
        Me.sagpanel.ResumeLayout(False)
        Me.sagicalt.ResumeLayout(False)
        Me.sagicust.ResumeLayout(False)
        Me.sagicust.PerformLayout()
        CType(Me.TELEFON_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TARIH_TXT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TARIH_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.CariText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.SAAT_TXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DAKIKA_TXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.AD_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NotuText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.buton.ResumeLayout(False)
        Me.buton.PerformLayout()
        Me.BASLIK_PANEL.ResumeLayout(False)
        Me.BASLIK_PANEL.PerformLayout()
        Me.excolPAnel.ResumeLayout(False)
        Me.excolPAnel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TARIH As System.Windows.Forms.Label
    Friend WithEvents SAAT_DAKIKA As System.Windows.Forms.Label
End Class
