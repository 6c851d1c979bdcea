<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FK_olivettiFormu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FK_olivettiFormu))
        Me.TAB_KONTROL = New DevExpress.XtraTab.XtraTabControl()
        Me.Z_X = New DevExpress.XtraTab.XtraTabPage()
        Me.Z = New System.Windows.Forms.Button()
        Me.X = New System.Windows.Forms.Button()
        Me.NO_ARALIKLI_RAPOR = New DevExpress.XtraTab.XtraTabPage()
        Me.PANEL_NO_ARALIKLI = New P_POS.MyTableLayoutPanel()
        Me.ILK_ZNO = New System.Windows.Forms.Label()
        Me.SON_ZNO = New System.Windows.Forms.Label()
        Me.RAPOR_AL = New System.Windows.Forms.Button()
        Me.Z1 = New System.Windows.Forms.NumericUpDown()
        Me.Z2 = New System.Windows.Forms.NumericUpDown()
        Me.TARIH_ARALIKLI_RAPOR = New DevExpress.XtraTab.XtraTabPage()
        Me.PANEL_TARIH_ARALIKLI = New P_POS.MyTableLayoutPanel()
        Me.ILK_TARIH = New System.Windows.Forms.Label()
        Me.SON_TARIH = New System.Windows.Forms.Label()
        Me.FK_RAPOR_AL = New System.Windows.Forms.Button()
        Me.T1 = New DevExpress.XtraEditors.DateEdit()
        Me.T2 = New DevExpress.XtraEditors.DateEdit()
        Me.FIS_BASLIGI = New DevExpress.XtraTab.XtraTabPage()
        Me.TableLayoutPanel2 = New P_POS.MyTableLayoutPanel()
        Me.B1 = New DevExpress.XtraEditors.TextEdit()
        Me.B2 = New DevExpress.XtraEditors.TextEdit()
        Me.B3 = New DevExpress.XtraEditors.TextEdit()
        Me.B4 = New DevExpress.XtraEditors.TextEdit()
        Me.B5 = New DevExpress.XtraEditors.TextEdit()
        Me.B6 = New DevExpress.XtraEditors.TextEdit()
        Me.B7 = New DevExpress.XtraEditors.TextEdit()
        Me.B8 = New DevExpress.XtraEditors.TextEdit()
        Me.FIS_BASLIKLARI = New System.Windows.Forms.Label()
        Me.FIS_ALTI_NOTLAR = New System.Windows.Forms.Label()
        Me.F1 = New DevExpress.XtraEditors.TextEdit()
        Me.F2 = New DevExpress.XtraEditors.TextEdit()
        Me.YAZ = New System.Windows.Forms.Button()
        Me.BANKA_VARMI = New System.Windows.Forms.CheckBox()
        Me.DIGER = New DevExpress.XtraTab.XtraTabPage()
        Me.SERVIS = New System.Windows.Forms.Button()
        Me.AYARLAR = New System.Windows.Forms.Button()
        Me.PANEL_ANA = New P_POS.MyTableLayoutPanel()
        Me.DURUM = New System.Windows.Forms.ListBox()
        Me.TableLayoutPanel3 = New P_POS.MyTableLayoutPanel()
        Me.CIKIS = New System.Windows.Forms.Button()
        Me.klavye = New System.Windows.Forms.Button()
        CType(Me.TAB_KONTROL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_KONTROL.SuspendLayout()
        Me.Z_X.SuspendLayout()
        Me.NO_ARALIKLI_RAPOR.SuspendLayout()
        Me.PANEL_NO_ARALIKLI.SuspendLayout()
        CType(Me.Z1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Z2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TARIH_ARALIKLI_RAPOR.SuspendLayout()
        Me.PANEL_TARIH_ARALIKLI.SuspendLayout()
        CType(Me.T1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FIS_BASLIGI.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.B1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DIGER.SuspendLayout()
        Me.PANEL_ANA.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TAB_KONTROL
        '
        Me.TAB_KONTROL.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TAB_KONTROL.AppearancePage.Header.Options.UseFont = True
        Me.TAB_KONTROL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_KONTROL.Location = New System.Drawing.Point(3, 3)
        Me.TAB_KONTROL.Name = "TAB_KONTROL"
        Me.TAB_KONTROL.SelectedTabPage = Me.Z_X
        Me.TAB_KONTROL.Size = New System.Drawing.Size(834, 374)
        Me.TAB_KONTROL.TabIndex = 0
        Me.TAB_KONTROL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Z_X, Me.NO_ARALIKLI_RAPOR, Me.TARIH_ARALIKLI_RAPOR, Me.FIS_BASLIGI, Me.DIGER})
        '
        'Z_X
        '
        Me.Z_X.Controls.Add(Me.Z)
        Me.Z_X.Controls.Add(Me.X)
        Me.Z_X.Name = "Z_X"
        Me.Z_X.Size = New System.Drawing.Size(832, 330)
        Me.Z_X.Text = "X_Z"
        '
        'Z
        '
        Me.Z.BackColor = System.Drawing.Color.Crimson
        Me.Z.FlatAppearance.BorderSize = 0
        Me.Z.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Z.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z.ForeColor = System.Drawing.Color.White
        Me.Z.Location = New System.Drawing.Point(459, 111)
        Me.Z.Name = "Z"
        Me.Z.Size = New System.Drawing.Size(125, 125)
        Me.Z.TabIndex = 3
        Me.Z.Text = "Z"
        Me.Z.UseVisualStyleBackColor = False
        '
        'X
        '
        Me.X.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.X.FlatAppearance.BorderSize = 0
        Me.X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.X.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.X.ForeColor = System.Drawing.Color.White
        Me.X.Location = New System.Drawing.Point(309, 110)
        Me.X.Margin = New System.Windows.Forms.Padding(100)
        Me.X.Name = "X"
        Me.X.Size = New System.Drawing.Size(125, 125)
        Me.X.TabIndex = 4
        Me.X.Text = "X"
        Me.X.UseVisualStyleBackColor = False
        '
        'NO_ARALIKLI_RAPOR
        '
        Me.NO_ARALIKLI_RAPOR.Controls.Add(Me.PANEL_NO_ARALIKLI)
        Me.NO_ARALIKLI_RAPOR.Name = "NO_ARALIKLI_RAPOR"
        Me.NO_ARALIKLI_RAPOR.Size = New System.Drawing.Size(832, 330)
        Me.NO_ARALIKLI_RAPOR.Text = "NO_ARALIKLI_RAPOR"
        '
        'PANEL_NO_ARALIKLI
        '
        Me.PANEL_NO_ARALIKLI.BackColor = System.Drawing.Color.White
        Me.PANEL_NO_ARALIKLI.ColumnCount = 2
        Me.PANEL_NO_ARALIKLI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.PANEL_NO_ARALIKLI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.ILK_ZNO, 0, 0)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.SON_ZNO, 0, 1)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.RAPOR_AL, 1, 2)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.Z1, 1, 0)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.Z2, 1, 1)
        Me.PANEL_NO_ARALIKLI.Location = New System.Drawing.Point(306, 75)
        Me.PANEL_NO_ARALIKLI.Margin = New System.Windows.Forms.Padding(3, 20, 5, 3)
        Me.PANEL_NO_ARALIKLI.Name = "PANEL_NO_ARALIKLI"
        Me.PANEL_NO_ARALIKLI.RowCount = 4
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PANEL_NO_ARALIKLI.Size = New System.Drawing.Size(300, 200)
        Me.PANEL_NO_ARALIKLI.TabIndex = 4
        '
        'ILK_ZNO
        '
        Me.ILK_ZNO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ILK_ZNO.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ILK_ZNO.Location = New System.Drawing.Point(3, 0)
        Me.ILK_ZNO.Name = "ILK_ZNO"
        Me.ILK_ZNO.Size = New System.Drawing.Size(144, 40)
        Me.ILK_ZNO.TabIndex = 0
        Me.ILK_ZNO.Text = "ILK_ZNO"
        Me.ILK_ZNO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SON_ZNO
        '
        Me.SON_ZNO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SON_ZNO.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SON_ZNO.Location = New System.Drawing.Point(3, 40)
        Me.SON_ZNO.Name = "SON_ZNO"
        Me.SON_ZNO.Size = New System.Drawing.Size(144, 40)
        Me.SON_ZNO.TabIndex = 1
        Me.SON_ZNO.Text = "SON_ZNO"
        Me.SON_ZNO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RAPOR_AL
        '
        Me.RAPOR_AL.BackColor = System.Drawing.Color.Crimson
        Me.RAPOR_AL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RAPOR_AL.FlatAppearance.BorderSize = 0
        Me.RAPOR_AL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RAPOR_AL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.RAPOR_AL.ForeColor = System.Drawing.Color.White
        Me.RAPOR_AL.Location = New System.Drawing.Point(151, 81)
        Me.RAPOR_AL.Margin = New System.Windows.Forms.Padding(1)
        Me.RAPOR_AL.Name = "RAPOR_AL"
        Me.RAPOR_AL.Size = New System.Drawing.Size(148, 38)
        Me.RAPOR_AL.TabIndex = 2
        Me.RAPOR_AL.Text = "Raporla"
        Me.RAPOR_AL.UseVisualStyleBackColor = False
        '
        'Z1
        '
        Me.Z1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Z1.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z1.Location = New System.Drawing.Point(153, 3)
        Me.Z1.Maximum = New Decimal(New Integer() {3650, 0, 0, 0})
        Me.Z1.Name = "Z1"
        Me.Z1.Size = New System.Drawing.Size(144, 35)
        Me.Z1.TabIndex = 4
        Me.Z1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Z2
        '
        Me.Z2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Z2.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z2.Location = New System.Drawing.Point(153, 43)
        Me.Z2.Maximum = New Decimal(New Integer() {3650, 0, 0, 0})
        Me.Z2.Name = "Z2"
        Me.Z2.Size = New System.Drawing.Size(144, 35)
        Me.Z2.TabIndex = 5
        Me.Z2.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'TARIH_ARALIKLI_RAPOR
        '
        Me.TARIH_ARALIKLI_RAPOR.Controls.Add(Me.PANEL_TARIH_ARALIKLI)
        Me.TARIH_ARALIKLI_RAPOR.Name = "TARIH_ARALIKLI_RAPOR"
        Me.TARIH_ARALIKLI_RAPOR.Size = New System.Drawing.Size(832, 330)
        Me.TARIH_ARALIKLI_RAPOR.Text = "TARIH_ARALIKLI_RAPOR"
        '
        'PANEL_TARIH_ARALIKLI
        '
        Me.PANEL_TARIH_ARALIKLI.BackColor = System.Drawing.Color.White
        Me.PANEL_TARIH_ARALIKLI.ColumnCount = 2
        Me.PANEL_TARIH_ARALIKLI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.PANEL_TARIH_ARALIKLI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.ILK_TARIH, 0, 0)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.SON_TARIH, 0, 1)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.FK_RAPOR_AL, 1, 2)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.T1, 1, 0)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.T2, 1, 1)
        Me.PANEL_TARIH_ARALIKLI.Location = New System.Drawing.Point(264, 67)
        Me.PANEL_TARIH_ARALIKLI.Margin = New System.Windows.Forms.Padding(5, 20, 3, 3)
        Me.PANEL_TARIH_ARALIKLI.Name = "PANEL_TARIH_ARALIKLI"
        Me.PANEL_TARIH_ARALIKLI.RowCount = 4
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_TARIH_ARALIKLI.Size = New System.Drawing.Size(300, 200)
        Me.PANEL_TARIH_ARALIKLI.TabIndex = 4
        '
        'ILK_TARIH
        '
        Me.ILK_TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ILK_TARIH.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ILK_TARIH.Location = New System.Drawing.Point(3, 0)
        Me.ILK_TARIH.Name = "ILK_TARIH"
        Me.ILK_TARIH.Size = New System.Drawing.Size(144, 38)
        Me.ILK_TARIH.TabIndex = 0
        Me.ILK_TARIH.Text = "ILK_TARIH"
        Me.ILK_TARIH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SON_TARIH
        '
        Me.SON_TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SON_TARIH.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SON_TARIH.Location = New System.Drawing.Point(3, 38)
        Me.SON_TARIH.Name = "SON_TARIH"
        Me.SON_TARIH.Size = New System.Drawing.Size(144, 38)
        Me.SON_TARIH.TabIndex = 1
        Me.SON_TARIH.Text = "SON_TARIH"
        Me.SON_TARIH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FK_RAPOR_AL
        '
        Me.FK_RAPOR_AL.BackColor = System.Drawing.Color.Crimson
        Me.FK_RAPOR_AL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_RAPOR_AL.FlatAppearance.BorderSize = 0
        Me.FK_RAPOR_AL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_RAPOR_AL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_RAPOR_AL.ForeColor = System.Drawing.Color.White
        Me.FK_RAPOR_AL.Location = New System.Drawing.Point(151, 77)
        Me.FK_RAPOR_AL.Margin = New System.Windows.Forms.Padding(1)
        Me.FK_RAPOR_AL.Name = "FK_RAPOR_AL"
        Me.FK_RAPOR_AL.Size = New System.Drawing.Size(148, 38)
        Me.FK_RAPOR_AL.TabIndex = 2
        Me.FK_RAPOR_AL.Text = "Raporla"
        Me.FK_RAPOR_AL.UseVisualStyleBackColor = False
        '
        'T1
        '
        Me.T1.EditValue = New Date(2018, 2, 6, 13, 55, 51, 557)
        Me.T1.Location = New System.Drawing.Point(153, 3)
        Me.T1.Name = "T1"
        Me.T1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.T1.Properties.Appearance.Options.UseFont = True
        Me.T1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.T1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.T1.Size = New System.Drawing.Size(144, 32)
        Me.T1.TabIndex = 5
        Me.T1.Tag = "T1"
        '
        'T2
        '
        Me.T2.EditValue = New Date(2018, 2, 6, 13, 55, 51, 557)
        Me.T2.Location = New System.Drawing.Point(153, 41)
        Me.T2.Name = "T2"
        Me.T2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.T2.Properties.Appearance.Options.UseFont = True
        Me.T2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.T2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.T2.Size = New System.Drawing.Size(144, 32)
        Me.T2.TabIndex = 6
        Me.T2.Tag = "T2"
        '
        'FIS_BASLIGI
        '
        Me.FIS_BASLIGI.Controls.Add(Me.TableLayoutPanel2)
        Me.FIS_BASLIGI.Name = "FIS_BASLIGI"
        Me.FIS_BASLIGI.Size = New System.Drawing.Size(832, 330)
        Me.FIS_BASLIGI.Text = "FIS_BASLIGI"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.B1, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.B2, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.B3, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.B4, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.B5, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.B6, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.B7, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.B8, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.FIS_BASLIKLARI, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.FIS_ALTI_NOTLAR, 1, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.F1, 1, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.F2, 1, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.YAZ, 1, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.BANKA_VARMI, 1, 12)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 15
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(832, 330)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'B1
        '
        Me.B1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B1.Location = New System.Drawing.Point(294, 25)
        Me.B1.Name = "B1"
        Me.B1.Properties.MaxLength = 40
        Me.B1.Size = New System.Drawing.Size(244, 20)
        Me.B1.TabIndex = 0
        '
        'B2
        '
        Me.B2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B2.Location = New System.Drawing.Point(294, 47)
        Me.B2.Name = "B2"
        Me.B2.Properties.MaxLength = 40
        Me.B2.Size = New System.Drawing.Size(244, 20)
        Me.B2.TabIndex = 1
        '
        'B3
        '
        Me.B3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B3.Location = New System.Drawing.Point(294, 69)
        Me.B3.Name = "B3"
        Me.B3.Properties.MaxLength = 40
        Me.B3.Size = New System.Drawing.Size(244, 20)
        Me.B3.TabIndex = 2
        '
        'B4
        '
        Me.B4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B4.Location = New System.Drawing.Point(294, 91)
        Me.B4.Name = "B4"
        Me.B4.Properties.MaxLength = 40
        Me.B4.Size = New System.Drawing.Size(244, 20)
        Me.B4.TabIndex = 3
        '
        'B5
        '
        Me.B5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B5.Location = New System.Drawing.Point(294, 113)
        Me.B5.Name = "B5"
        Me.B5.Properties.MaxLength = 40
        Me.B5.Size = New System.Drawing.Size(244, 20)
        Me.B5.TabIndex = 4
        '
        'B6
        '
        Me.B6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B6.Location = New System.Drawing.Point(294, 135)
        Me.B6.Name = "B6"
        Me.B6.Properties.MaxLength = 40
        Me.B6.Size = New System.Drawing.Size(244, 20)
        Me.B6.TabIndex = 5
        '
        'B7
        '
        Me.B7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B7.Location = New System.Drawing.Point(294, 157)
        Me.B7.Name = "B7"
        Me.B7.Properties.MaxLength = 40
        Me.B7.Size = New System.Drawing.Size(244, 20)
        Me.B7.TabIndex = 6
        '
        'B8
        '
        Me.B8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B8.Location = New System.Drawing.Point(294, 179)
        Me.B8.Name = "B8"
        Me.B8.Properties.MaxLength = 40
        Me.B8.Size = New System.Drawing.Size(244, 20)
        Me.B8.TabIndex = 7
        '
        'FIS_BASLIKLARI
        '
        Me.FIS_BASLIKLARI.AutoSize = True
        Me.FIS_BASLIKLARI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FIS_BASLIKLARI.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FIS_BASLIKLARI.Location = New System.Drawing.Point(294, 0)
        Me.FIS_BASLIKLARI.Name = "FIS_BASLIKLARI"
        Me.FIS_BASLIKLARI.Size = New System.Drawing.Size(244, 22)
        Me.FIS_BASLIKLARI.TabIndex = 8
        Me.FIS_BASLIKLARI.Text = "Fiş başlıkları"
        Me.FIS_BASLIKLARI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FIS_ALTI_NOTLAR
        '
        Me.FIS_ALTI_NOTLAR.AutoSize = True
        Me.FIS_ALTI_NOTLAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FIS_ALTI_NOTLAR.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FIS_ALTI_NOTLAR.Location = New System.Drawing.Point(294, 198)
        Me.FIS_ALTI_NOTLAR.Name = "FIS_ALTI_NOTLAR"
        Me.FIS_ALTI_NOTLAR.Size = New System.Drawing.Size(244, 22)
        Me.FIS_ALTI_NOTLAR.TabIndex = 9
        Me.FIS_ALTI_NOTLAR.Text = "Fiş altı notları"
        Me.FIS_ALTI_NOTLAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F1
        '
        Me.F1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.F1.Location = New System.Drawing.Point(294, 223)
        Me.F1.Name = "F1"
        Me.F1.Properties.MaxLength = 40
        Me.F1.Size = New System.Drawing.Size(244, 20)
        Me.F1.TabIndex = 10
        '
        'F2
        '
        Me.F2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.F2.Location = New System.Drawing.Point(294, 245)
        Me.F2.Name = "F2"
        Me.F2.Properties.MaxLength = 40
        Me.F2.Size = New System.Drawing.Size(244, 20)
        Me.F2.TabIndex = 11
        '
        'YAZ
        '
        Me.YAZ.BackColor = System.Drawing.Color.Crimson
        Me.YAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.YAZ.FlatAppearance.BorderSize = 0
        Me.YAZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YAZ.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.YAZ.ForeColor = System.Drawing.Color.White
        Me.YAZ.Location = New System.Drawing.Point(294, 289)
        Me.YAZ.Name = "YAZ"
        Me.YAZ.Size = New System.Drawing.Size(244, 44)
        Me.YAZ.TabIndex = 12
        Me.YAZ.Text = "YAZ"
        Me.YAZ.UseVisualStyleBackColor = False
        '
        'BANKA_VARMI
        '
        Me.BANKA_VARMI.AutoSize = True
        Me.BANKA_VARMI.Location = New System.Drawing.Point(294, 267)
        Me.BANKA_VARMI.Name = "BANKA_VARMI"
        Me.BANKA_VARMI.Size = New System.Drawing.Size(92, 16)
        Me.BANKA_VARMI.TabIndex = 13
        Me.BANKA_VARMI.Tag = "BANKA_VARMI"
        Me.BANKA_VARMI.Text = "Banka varmı ?"
        Me.BANKA_VARMI.UseVisualStyleBackColor = True
        '
        'DIGER
        '
        Me.DIGER.Controls.Add(Me.SERVIS)
        Me.DIGER.Controls.Add(Me.AYARLAR)
        Me.DIGER.Name = "DIGER"
        Me.DIGER.Size = New System.Drawing.Size(832, 330)
        Me.DIGER.Text = "Diğer"
        '
        'SERVIS
        '
        Me.SERVIS.BackColor = System.Drawing.Color.Crimson
        Me.SERVIS.FlatAppearance.BorderSize = 0
        Me.SERVIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SERVIS.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SERVIS.ForeColor = System.Drawing.Color.White
        Me.SERVIS.Location = New System.Drawing.Point(430, 105)
        Me.SERVIS.Name = "SERVIS"
        Me.SERVIS.Size = New System.Drawing.Size(125, 125)
        Me.SERVIS.TabIndex = 8
        Me.SERVIS.Text = "Servis"
        Me.SERVIS.UseVisualStyleBackColor = False
        '
        'AYARLAR
        '
        Me.AYARLAR.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.AYARLAR.FlatAppearance.BorderSize = 0
        Me.AYARLAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AYARLAR.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.AYARLAR.ForeColor = System.Drawing.Color.White
        Me.AYARLAR.Location = New System.Drawing.Point(277, 105)
        Me.AYARLAR.Name = "AYARLAR"
        Me.AYARLAR.Size = New System.Drawing.Size(125, 125)
        Me.AYARLAR.TabIndex = 7
        Me.AYARLAR.Text = "Ayarlar"
        Me.AYARLAR.UseVisualStyleBackColor = False
        '
        'PANEL_ANA
        '
        Me.PANEL_ANA.BackColor = System.Drawing.Color.White
        Me.PANEL_ANA.ColumnCount = 2
        Me.PANEL_ANA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_ANA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.PANEL_ANA.Controls.Add(Me.TAB_KONTROL, 0, 0)
        Me.PANEL_ANA.Controls.Add(Me.DURUM, 0, 1)
        Me.PANEL_ANA.Controls.Add(Me.TableLayoutPanel3, 1, 0)
        Me.PANEL_ANA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_ANA.Location = New System.Drawing.Point(0, 0)
        Me.PANEL_ANA.Name = "PANEL_ANA"
        Me.PANEL_ANA.RowCount = 2
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.PANEL_ANA.Size = New System.Drawing.Size(900, 500)
        Me.PANEL_ANA.TabIndex = 1
        '
        'DURUM
        '
        Me.DURUM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DURUM.FormattingEnabled = True
        Me.DURUM.Location = New System.Drawing.Point(3, 383)
        Me.DURUM.Name = "DURUM"
        Me.DURUM.Size = New System.Drawing.Size(834, 114)
        Me.DURUM.TabIndex = 2
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.CIKIS, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.klavye, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(840, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.PANEL_ANA.SetRowSpan(Me.TableLayoutPanel3, 2)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(60, 500)
        Me.TableLayoutPanel3.TabIndex = 15
        '
        'CIKIS
        '
        Me.CIKIS.BackColor = System.Drawing.Color.Crimson
        Me.CIKIS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CIKIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CIKIS.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.CIKIS.FlatAppearance.BorderSize = 0
        Me.CIKIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CIKIS.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CIKIS.ForeColor = System.Drawing.Color.White
        Me.CIKIS.Image = My.Resources.Resources.frmKapat
        Me.CIKIS.Location = New System.Drawing.Point(0, 60)
        Me.CIKIS.Margin = New System.Windows.Forms.Padding(0)
        Me.CIKIS.Name = "CIKIS"
        Me.CIKIS.Size = New System.Drawing.Size(60, 440)
        Me.CIKIS.TabIndex = 14
        Me.CIKIS.TabStop = False
        Me.CIKIS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CIKIS.UseVisualStyleBackColor = False
        '
        'klavye
        '
        Me.klavye.BackColor = System.Drawing.Color.Crimson
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderSize = 0
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = CType(resources.GetObject("klavye.Image"), System.Drawing.Image)
        Me.klavye.Location = New System.Drawing.Point(0, 0)
        Me.klavye.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.klavye.Name = "klavye"
        Me.klavye.Size = New System.Drawing.Size(60, 59)
        Me.klavye.TabIndex = 15
        Me.klavye.UseVisualStyleBackColor = False
        '
        'FK_olivettiFormu
        '
        Me.ClientSize = New System.Drawing.Size(900, 500)
        Me.Controls.Add(Me.PANEL_ANA)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FK_olivettiFormu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FK_olivetti"
        CType(Me.TAB_KONTROL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_KONTROL.ResumeLayout(False)
        Me.Z_X.ResumeLayout(False)
        Me.NO_ARALIKLI_RAPOR.ResumeLayout(False)
        Me.PANEL_NO_ARALIKLI.ResumeLayout(False)
        CType(Me.Z1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Z2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TARIH_ARALIKLI_RAPOR.ResumeLayout(False)
        Me.PANEL_TARIH_ARALIKLI.ResumeLayout(False)
        CType(Me.T1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FIS_BASLIGI.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.B1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DIGER.ResumeLayout(False)
        Me.PANEL_ANA.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Z As Button
    Friend WithEvents X As Button
End Class
