<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_MALI_RAPORLARFORMU
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_MALI_RAPORLARFORMU))
        Me.PANEL_TARIH_ARALIKLI = New P_POS.MyTableLayoutPanel()
        Me.ILK_TARIH = New System.Windows.Forms.Label()
        Me.SON_TARIH = New System.Windows.Forms.Label()
        Me.FK_RAPOR_AL = New System.Windows.Forms.Button()
        Me.D2 = New System.Windows.Forms.CheckBox()
        Me.T1 = New DevExpress.XtraEditors.DateEdit()
        Me.T2 = New DevExpress.XtraEditors.DateEdit()
        Me.Z = New System.Windows.Forms.Button()
        Me.TAB_KONTROL = New DevExpress.XtraTab.XtraTabControl()
        Me.Z_X = New DevExpress.XtraTab.XtraTabPage()
        Me.X = New System.Windows.Forms.Button()
        Me.NO_ARALIKLI_RAPOR = New DevExpress.XtraTab.XtraTabPage()
        Me.PANEL_NO_ARALIKLI = New P_POS.MyTableLayoutPanel()
        Me.ILK_ZNO = New System.Windows.Forms.Label()
        Me.SON_ZNO = New System.Windows.Forms.Label()
        Me.RAPOR_AL = New System.Windows.Forms.Button()
        Me.D1 = New System.Windows.Forms.CheckBox()
        Me.Z1 = New System.Windows.Forms.NumericUpDown()
        Me.Z2 = New System.Windows.Forms.NumericUpDown()
        Me.TARIH_ARALIKLI_RAPOR = New DevExpress.XtraTab.XtraTabPage()
        Me.PANEL_ANA = New P_POS.MyTableLayoutPanel()
        Me.SAG_PANEL = New P_POS.MyTableLayoutPanel()
        Me.klavye = New System.Windows.Forms.Button()
        Me.CIKIS = New System.Windows.Forms.Button()
        Me.PANEL_TARIH_ARALIKLI.SuspendLayout()
        CType(Me.T1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_KONTROL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_KONTROL.SuspendLayout()
        Me.Z_X.SuspendLayout()
        Me.NO_ARALIKLI_RAPOR.SuspendLayout()
        Me.PANEL_NO_ARALIKLI.SuspendLayout()
        CType(Me.Z1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Z2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TARIH_ARALIKLI_RAPOR.SuspendLayout()
        Me.PANEL_ANA.SuspendLayout()
        Me.SAG_PANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'PANEL_TARIH_ARALIKLI
        '
        Me.PANEL_TARIH_ARALIKLI.ColumnCount = 2
        Me.PANEL_TARIH_ARALIKLI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.PANEL_TARIH_ARALIKLI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.ILK_TARIH, 0, 0)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.SON_TARIH, 0, 1)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.FK_RAPOR_AL, 1, 3)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.D2, 1, 2)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.T1, 1, 0)
        Me.PANEL_TARIH_ARALIKLI.Controls.Add(Me.T2, 1, 1)
        Me.PANEL_TARIH_ARALIKLI.Location = New System.Drawing.Point(200, 120)
        Me.PANEL_TARIH_ARALIKLI.Margin = New System.Windows.Forms.Padding(5, 20, 3, 3)
        Me.PANEL_TARIH_ARALIKLI.Name = "PANEL_TARIH_ARALIKLI"
        Me.PANEL_TARIH_ARALIKLI.RowCount = 5
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_TARIH_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PANEL_TARIH_ARALIKLI.Size = New System.Drawing.Size(304, 200)
        Me.PANEL_TARIH_ARALIKLI.TabIndex = 3
        '
        'ILK_TARIH
        '
        Me.ILK_TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ILK_TARIH.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ILK_TARIH.Location = New System.Drawing.Point(3, 0)
        Me.ILK_TARIH.Name = "ILK_TARIH"
        Me.ILK_TARIH.Size = New System.Drawing.Size(144, 40)
        Me.ILK_TARIH.TabIndex = 0
        Me.ILK_TARIH.Text = "ILK_TARIH"
        Me.ILK_TARIH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SON_TARIH
        '
        Me.SON_TARIH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SON_TARIH.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SON_TARIH.Location = New System.Drawing.Point(3, 40)
        Me.SON_TARIH.Name = "SON_TARIH"
        Me.SON_TARIH.Size = New System.Drawing.Size(144, 40)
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
        Me.FK_RAPOR_AL.Location = New System.Drawing.Point(151, 121)
        Me.FK_RAPOR_AL.Margin = New System.Windows.Forms.Padding(1)
        Me.FK_RAPOR_AL.Name = "FK_RAPOR_AL"
        Me.FK_RAPOR_AL.Size = New System.Drawing.Size(152, 38)
        Me.FK_RAPOR_AL.TabIndex = 2
        Me.FK_RAPOR_AL.Text = "Raporla"
        Me.FK_RAPOR_AL.UseVisualStyleBackColor = False
        '
        'D2
        '
        Me.D2.AutoSize = True
        Me.D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D2.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.D2.Location = New System.Drawing.Point(153, 83)
        Me.D2.Name = "D2"
        Me.D2.Size = New System.Drawing.Size(148, 34)
        Me.D2.TabIndex = 3
        Me.D2.Text = "Detaylı"
        Me.D2.UseVisualStyleBackColor = True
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
        Me.T1.Size = New System.Drawing.Size(148, 32)
        Me.T1.TabIndex = 4
        Me.T1.Tag = "T1"
        '
        'T2
        '
        Me.T2.EditValue = New Date(2018, 2, 6, 13, 55, 37, 378)
        Me.T2.Location = New System.Drawing.Point(153, 43)
        Me.T2.Name = "T2"
        Me.T2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.T2.Properties.Appearance.Options.UseFont = True
        Me.T2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.T2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.T2.Size = New System.Drawing.Size(148, 32)
        Me.T2.TabIndex = 5
        Me.T2.Tag = "T2"
        '
        'Z
        '
        Me.Z.BackColor = System.Drawing.Color.Crimson
        Me.Z.FlatAppearance.BorderSize = 0
        Me.Z.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Z.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z.ForeColor = System.Drawing.Color.White
        Me.Z.Location = New System.Drawing.Point(439, 122)
        Me.Z.Name = "Z"
        Me.Z.Size = New System.Drawing.Size(150, 150)
        Me.Z.TabIndex = 1
        Me.Z.Text = "Z"
        Me.Z.UseVisualStyleBackColor = False
        '
        'TAB_KONTROL
        '
        Me.TAB_KONTROL.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.TAB_KONTROL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TAB_KONTROL.Appearance.Options.UseBackColor = True
        Me.TAB_KONTROL.Appearance.Options.UseFont = True
        Me.TAB_KONTROL.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TAB_KONTROL.AppearancePage.Header.Options.UseFont = True
        Me.TAB_KONTROL.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TAB_KONTROL.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TAB_KONTROL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_KONTROL.Location = New System.Drawing.Point(1, 1)
        Me.TAB_KONTROL.Margin = New System.Windows.Forms.Padding(1)
        Me.TAB_KONTROL.Name = "TAB_KONTROL"
        Me.PANEL_ANA.SetRowSpan(Me.TAB_KONTROL, 2)
        Me.TAB_KONTROL.SelectedTabPage = Me.Z_X
        Me.TAB_KONTROL.Size = New System.Drawing.Size(837, 487)
        Me.TAB_KONTROL.TabIndex = 1
        Me.TAB_KONTROL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Z_X, Me.NO_ARALIKLI_RAPOR, Me.TARIH_ARALIKLI_RAPOR})
        '
        'Z_X
        '
        Me.Z_X.Appearance.PageClient.Options.UseBackColor = True
        Me.Z_X.Controls.Add(Me.Z)
        Me.Z_X.Controls.Add(Me.X)
        Me.Z_X.Name = "Z_X"
        Me.Z_X.Size = New System.Drawing.Size(835, 443)
        Me.Z_X.Text = "Z"
        '
        'X
        '
        Me.X.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.X.FlatAppearance.BorderSize = 0
        Me.X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.X.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.X.ForeColor = System.Drawing.Color.White
        Me.X.Location = New System.Drawing.Point(256, 122)
        Me.X.Margin = New System.Windows.Forms.Padding(100)
        Me.X.Name = "X"
        Me.X.Size = New System.Drawing.Size(150, 150)
        Me.X.TabIndex = 2
        Me.X.Text = "X"
        Me.X.UseVisualStyleBackColor = False
        '
        'NO_ARALIKLI_RAPOR
        '
        Me.NO_ARALIKLI_RAPOR.Appearance.PageClient.Options.UseBackColor = True
        Me.NO_ARALIKLI_RAPOR.Controls.Add(Me.PANEL_NO_ARALIKLI)
        Me.NO_ARALIKLI_RAPOR.Name = "NO_ARALIKLI_RAPOR"
        Me.NO_ARALIKLI_RAPOR.Size = New System.Drawing.Size(835, 443)
        Me.NO_ARALIKLI_RAPOR.Text = "No aralıklı"
        '
        'PANEL_NO_ARALIKLI
        '
        Me.PANEL_NO_ARALIKLI.ColumnCount = 2
        Me.PANEL_NO_ARALIKLI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.PANEL_NO_ARALIKLI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.ILK_ZNO, 0, 0)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.SON_ZNO, 0, 1)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.RAPOR_AL, 1, 3)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.D1, 1, 2)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.Z1, 1, 0)
        Me.PANEL_NO_ARALIKLI.Controls.Add(Me.Z2, 1, 1)
        Me.PANEL_NO_ARALIKLI.Location = New System.Drawing.Point(200, 120)
        Me.PANEL_NO_ARALIKLI.Margin = New System.Windows.Forms.Padding(3, 20, 5, 3)
        Me.PANEL_NO_ARALIKLI.Name = "PANEL_NO_ARALIKLI"
        Me.PANEL_NO_ARALIKLI.RowCount = 5
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PANEL_NO_ARALIKLI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_NO_ARALIKLI.Size = New System.Drawing.Size(300, 200)
        Me.PANEL_NO_ARALIKLI.TabIndex = 3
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
        Me.RAPOR_AL.Location = New System.Drawing.Point(151, 121)
        Me.RAPOR_AL.Margin = New System.Windows.Forms.Padding(1)
        Me.RAPOR_AL.Name = "RAPOR_AL"
        Me.RAPOR_AL.Size = New System.Drawing.Size(148, 38)
        Me.RAPOR_AL.TabIndex = 2
        Me.RAPOR_AL.Text = "Raporla"
        Me.RAPOR_AL.UseVisualStyleBackColor = False
        '
        'D1
        '
        Me.D1.AutoSize = True
        Me.D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D1.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.D1.Location = New System.Drawing.Point(153, 83)
        Me.D1.Name = "D1"
        Me.D1.Size = New System.Drawing.Size(144, 34)
        Me.D1.TabIndex = 3
        Me.D1.Text = "Detaylı"
        Me.D1.UseVisualStyleBackColor = True
        '
        'Z1
        '
        Me.Z1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Z1.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z1.Location = New System.Drawing.Point(153, 3)
        Me.Z1.Maximum = New Decimal(New Integer() {3650, 0, 0, 0})
        Me.Z1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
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
        Me.Z2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Z2.Name = "Z2"
        Me.Z2.Size = New System.Drawing.Size(144, 35)
        Me.Z2.TabIndex = 5
        Me.Z2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TARIH_ARALIKLI_RAPOR
        '
        Me.TARIH_ARALIKLI_RAPOR.Appearance.PageClient.Options.UseBackColor = True
        Me.TARIH_ARALIKLI_RAPOR.Controls.Add(Me.PANEL_TARIH_ARALIKLI)
        Me.TARIH_ARALIKLI_RAPOR.Name = "TARIH_ARALIKLI_RAPOR"
        Me.TARIH_ARALIKLI_RAPOR.Size = New System.Drawing.Size(835, 443)
        Me.TARIH_ARALIKLI_RAPOR.Text = "tarih aralıklı"
        '
        'PANEL_ANA
        '
        Me.PANEL_ANA.ColumnCount = 2
        Me.PANEL_ANA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PANEL_ANA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.PANEL_ANA.Controls.Add(Me.TAB_KONTROL, 0, 0)
        Me.PANEL_ANA.Controls.Add(Me.SAG_PANEL, 1, 0)
        Me.PANEL_ANA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_ANA.Location = New System.Drawing.Point(0, 0)
        Me.PANEL_ANA.Name = "PANEL_ANA"
        Me.PANEL_ANA.RowCount = 2
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.588957!))
        Me.PANEL_ANA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 91.41104!))
        Me.PANEL_ANA.Size = New System.Drawing.Size(899, 489)
        Me.PANEL_ANA.TabIndex = 2
        '
        'SAG_PANEL
        '
        Me.SAG_PANEL.ColumnCount = 1
        Me.SAG_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SAG_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SAG_PANEL.Controls.Add(Me.klavye, 0, 0)
        Me.SAG_PANEL.Controls.Add(Me.CIKIS, 0, 1)
        Me.SAG_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SAG_PANEL.Location = New System.Drawing.Point(839, 0)
        Me.SAG_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.SAG_PANEL.Name = "SAG_PANEL"
        Me.SAG_PANEL.RowCount = 2
        Me.PANEL_ANA.SetRowSpan(Me.SAG_PANEL, 2)
        Me.SAG_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.SAG_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SAG_PANEL.Size = New System.Drawing.Size(60, 489)
        Me.SAG_PANEL.TabIndex = 14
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
        Me.klavye.TabIndex = 16
        Me.klavye.UseVisualStyleBackColor = False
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
        Me.CIKIS.Size = New System.Drawing.Size(60, 429)
        Me.CIKIS.TabIndex = 13
        Me.CIKIS.TabStop = False
        Me.CIKIS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CIKIS.UseVisualStyleBackColor = False
        '
        'F_MALI_RAPORLARFORMU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 489)
        Me.ControlBox = False
        Me.Controls.Add(Me.PANEL_ANA)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "F_MALI_RAPORLARFORMU"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.PANEL_TARIH_ARALIKLI.ResumeLayout(False)
        Me.PANEL_TARIH_ARALIKLI.PerformLayout()
        CType(Me.T1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_KONTROL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_KONTROL.ResumeLayout(False)
        Me.Z_X.ResumeLayout(False)
        Me.NO_ARALIKLI_RAPOR.ResumeLayout(False)
        Me.PANEL_NO_ARALIKLI.ResumeLayout(False)
        Me.PANEL_NO_ARALIKLI.PerformLayout()
        CType(Me.Z1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Z2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TARIH_ARALIKLI_RAPOR.ResumeLayout(False)
        Me.PANEL_ANA.ResumeLayout(False)
        Me.SAG_PANEL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Z As Button
    Friend WithEvents X As Button
End Class
