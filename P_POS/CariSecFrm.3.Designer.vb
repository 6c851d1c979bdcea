<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CariSecFrm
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CariSecFrm))
        Me.anaPanel = New System.Windows.Forms.TableLayoutPanel
        Me.CARI_PANEL = New System.Windows.Forms.TableLayoutPanel
        Me.BUTONLAR_PANEL = New System.Windows.Forms.TableLayoutPanel
        Me.DUZELET = New System.Windows.Forms.Button
        Me.YENI = New System.Windows.Forms.Button
        Me.KLAVYE_X = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.FK_TAHSILAT = New System.Windows.Forms.Button
        Me.BOSALT = New System.Windows.Forms.Button
        Me.EXTRE = New System.Windows.Forms.Button
        Me.DIZAYN_XX = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem
        Me.EXTREDETAY = New System.Windows.Forms.Button
        Me.FK_YENILE = New System.Windows.Forms.Button
        Me.HARFLER = New System.Windows.Forms.TableLayoutPanel
        Me.LISTE_PANEL = New System.Windows.Forms.TableLayoutPanel
        Me.CARI_GRD = New P_POS.DXSample.MyGridControl
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GORUNUM_KAYDET = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.YENILE = New System.Windows.Forms.ToolStripMenuItem
        Me.CARI_GW = New P_POS.DXSample.MyGridView
        Me.BAKIYE = New System.Windows.Forms.Label
        Me.SON_TAHSILAT_X = New System.Windows.Forms.Label
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.CARI_LISTE = New System.Windows.Forms.Label
        Me.CANCEL = New System.Windows.Forms.Button
        Me.anaPanel.SuspendLayout()
        Me.CARI_PANEL.SuspendLayout()
        Me.BUTONLAR_PANEL.SuspendLayout()
        Me.DIZAYN_XX.SuspendLayout()
        Me.LISTE_PANEL.SuspendLayout()
        CType(Me.CARI_GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAG_MENU.SuspendLayout()
        CType(Me.CARI_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.baslikPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.BackColor = System.Drawing.Color.White
        Me.anaPanel.ColumnCount = 1
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Controls.Add(Me.CARI_PANEL, 0, 1)
        Me.anaPanel.Controls.Add(Me.baslikPanel, 0, 0)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 2
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(889, 768)
        Me.anaPanel.TabIndex = 4
        '
        'CARI_PANEL
        '
        Me.CARI_PANEL.BackColor = System.Drawing.Color.White
        Me.CARI_PANEL.ColumnCount = 3
        Me.CARI_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.CARI_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.CARI_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CARI_PANEL.Controls.Add(Me.BUTONLAR_PANEL, 0, 0)
        Me.CARI_PANEL.Controls.Add(Me.HARFLER, 1, 0)
        Me.CARI_PANEL.Controls.Add(Me.LISTE_PANEL, 2, 0)
        Me.CARI_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_PANEL.Location = New System.Drawing.Point(0, 40)
        Me.CARI_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.CARI_PANEL.Name = "CARI_PANEL"
        Me.CARI_PANEL.RowCount = 1
        Me.CARI_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CARI_PANEL.Size = New System.Drawing.Size(889, 728)
        Me.CARI_PANEL.TabIndex = 10
        '
        'BUTONLAR_PANEL
        '
        Me.BUTONLAR_PANEL.BackColor = System.Drawing.Color.White
        Me.BUTONLAR_PANEL.ColumnCount = 1
        Me.BUTONLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BUTONLAR_PANEL.Controls.Add(Me.DUZELET, 0, 4)
        Me.BUTONLAR_PANEL.Controls.Add(Me.YENI, 0, 3)
        Me.BUTONLAR_PANEL.Controls.Add(Me.KLAVYE_X, 0, 0)
        Me.BUTONLAR_PANEL.Controls.Add(Me.OK, 0, 1)
        Me.BUTONLAR_PANEL.Controls.Add(Me.FK_TAHSILAT, 0, 5)
        Me.BUTONLAR_PANEL.Controls.Add(Me.BOSALT, 0, 6)
        Me.BUTONLAR_PANEL.Controls.Add(Me.EXTRE, 0, 7)
        Me.BUTONLAR_PANEL.Controls.Add(Me.EXTREDETAY, 0, 8)
        Me.BUTONLAR_PANEL.Controls.Add(Me.FK_YENILE, 0, 9)
        Me.BUTONLAR_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BUTONLAR_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.BUTONLAR_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.BUTONLAR_PANEL.Name = "BUTONLAR_PANEL"
        Me.BUTONLAR_PANEL.RowCount = 11
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BUTONLAR_PANEL.Size = New System.Drawing.Size(80, 728)
        Me.BUTONLAR_PANEL.TabIndex = 0
        '
        'DUZELET
        '
        Me.DUZELET.BackColor = System.Drawing.Color.Chocolate
        Me.DUZELET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DUZELET.FlatAppearance.BorderSize = 0
        Me.DUZELET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DUZELET.ForeColor = System.Drawing.Color.White
        Me.DUZELET.Image = CType(resources.GetObject("DUZELET.Image"), System.Drawing.Image)
        Me.DUZELET.Location = New System.Drawing.Point(0, 205)
        Me.DUZELET.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.DUZELET.Name = "DUZELET"
        Me.DUZELET.Size = New System.Drawing.Size(79, 54)
        Me.DUZELET.TabIndex = 7
        Me.DUZELET.TabStop = False
        Me.DUZELET.UseVisualStyleBackColor = False
        '
        'YENI
        '
        Me.YENI.BackColor = System.Drawing.Color.Black
        Me.YENI.FlatAppearance.BorderSize = 0
        Me.YENI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.YENI.ForeColor = System.Drawing.Color.White
        Me.YENI.Image = CType(resources.GetObject("YENI.Image"), System.Drawing.Image)
        Me.YENI.Location = New System.Drawing.Point(0, 150)
        Me.YENI.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.YENI.Name = "YENI"
        Me.YENI.Size = New System.Drawing.Size(79, 54)
        Me.YENI.TabIndex = 1
        Me.YENI.TabStop = False
        Me.YENI.UseVisualStyleBackColor = False
        '
        'KLAVYE_X
        '
        Me.KLAVYE_X.BackColor = System.Drawing.Color.Black
        Me.KLAVYE_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KLAVYE_X.FlatAppearance.BorderSize = 0
        Me.KLAVYE_X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KLAVYE_X.ForeColor = System.Drawing.Color.White
        Me.KLAVYE_X.Image = CType(resources.GetObject("KLAVYE_X.Image"), System.Drawing.Image)
        Me.KLAVYE_X.Location = New System.Drawing.Point(0, 0)
        Me.KLAVYE_X.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.KLAVYE_X.Name = "KLAVYE_X"
        Me.KLAVYE_X.Size = New System.Drawing.Size(79, 59)
        Me.KLAVYE_X.TabIndex = 0
        Me.KLAVYE_X.TabStop = False
        Me.KLAVYE_X.UseVisualStyleBackColor = False
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(0, 60)
        Me.OK.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.OK.Name = "OK"
        Me.BUTONLAR_PANEL.SetRowSpan(Me.OK, 2)
        Me.OK.Size = New System.Drawing.Size(79, 89)
        Me.OK.TabIndex = 2
        Me.OK.TabStop = False
        Me.OK.UseVisualStyleBackColor = False
        '
        'FK_TAHSILAT
        '
        Me.FK_TAHSILAT.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.FK_TAHSILAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_TAHSILAT.FlatAppearance.BorderSize = 0
        Me.FK_TAHSILAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_TAHSILAT.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_TAHSILAT.ForeColor = System.Drawing.Color.White
        Me.FK_TAHSILAT.Location = New System.Drawing.Point(0, 260)
        Me.FK_TAHSILAT.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.FK_TAHSILAT.Name = "FK_TAHSILAT"
        Me.FK_TAHSILAT.Size = New System.Drawing.Size(79, 54)
        Me.FK_TAHSILAT.TabIndex = 8
        Me.FK_TAHSILAT.TabStop = False
        Me.FK_TAHSILAT.Text = "Tahsilat"
        Me.FK_TAHSILAT.UseVisualStyleBackColor = False
        '
        'BOSALT
        '
        Me.BOSALT.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BOSALT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BOSALT.FlatAppearance.BorderSize = 0
        Me.BOSALT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BOSALT.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BOSALT.ForeColor = System.Drawing.Color.White
        Me.BOSALT.Location = New System.Drawing.Point(0, 315)
        Me.BOSALT.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.BOSALT.Name = "BOSALT"
        Me.BOSALT.Size = New System.Drawing.Size(79, 54)
        Me.BOSALT.TabIndex = 4
        Me.BOSALT.TabStop = False
        Me.BOSALT.Text = "Boşalt"
        Me.BOSALT.UseVisualStyleBackColor = False
        '
        'EXTRE
        '
        Me.EXTRE.BackColor = System.Drawing.Color.DarkOrange
        Me.EXTRE.ContextMenuStrip = Me.DIZAYN_XX
        Me.EXTRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EXTRE.FlatAppearance.BorderSize = 0
        Me.EXTRE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EXTRE.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EXTRE.ForeColor = System.Drawing.Color.White
        Me.EXTRE.Location = New System.Drawing.Point(0, 370)
        Me.EXTRE.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.EXTRE.Name = "EXTRE"
        Me.EXTRE.Size = New System.Drawing.Size(79, 54)
        Me.EXTRE.TabIndex = 5
        Me.EXTRE.TabStop = False
        Me.EXTRE.Text = "Ekstre"
        Me.EXTRE.UseVisualStyleBackColor = False
        '
        'DIZAYN_XX
        '
        Me.DIZAYN_XX.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DIZAYN})
        Me.DIZAYN_XX.Name = "ContextMenuStrip1"
        Me.DIZAYN_XX.Size = New System.Drawing.Size(116, 26)
        '
        'DIZAYN
        '
        Me.DIZAYN.Name = "DIZAYN"
        Me.DIZAYN.Size = New System.Drawing.Size(115, 22)
        Me.DIZAYN.Text = "DIZAYN"
        '
        'EXTREDETAY
        '
        Me.EXTREDETAY.BackColor = System.Drawing.Color.OrangeRed
        Me.EXTREDETAY.ContextMenuStrip = Me.DIZAYN_XX
        Me.EXTREDETAY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EXTREDETAY.FlatAppearance.BorderSize = 0
        Me.EXTREDETAY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EXTREDETAY.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.EXTREDETAY.ForeColor = System.Drawing.Color.White
        Me.EXTREDETAY.Location = New System.Drawing.Point(0, 425)
        Me.EXTREDETAY.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.EXTREDETAY.Name = "EXTREDETAY"
        Me.EXTREDETAY.Size = New System.Drawing.Size(79, 54)
        Me.EXTREDETAY.TabIndex = 6
        Me.EXTREDETAY.TabStop = False
        Me.EXTREDETAY.Text = "Ekstre detaylı"
        Me.EXTREDETAY.UseVisualStyleBackColor = False
        '
        'FK_YENILE
        '
        Me.FK_YENILE.BackColor = System.Drawing.Color.ForestGreen
        Me.FK_YENILE.ContextMenuStrip = Me.DIZAYN_XX
        Me.FK_YENILE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_YENILE.FlatAppearance.BorderSize = 0
        Me.FK_YENILE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_YENILE.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_YENILE.ForeColor = System.Drawing.Color.White
        Me.FK_YENILE.Image = CType(resources.GetObject("FK_YENILE.Image"), System.Drawing.Image)
        Me.FK_YENILE.Location = New System.Drawing.Point(0, 480)
        Me.FK_YENILE.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.FK_YENILE.Name = "FK_YENILE"
        Me.FK_YENILE.Size = New System.Drawing.Size(79, 80)
        Me.FK_YENILE.TabIndex = 9
        Me.FK_YENILE.TabStop = False
        Me.FK_YENILE.Text = "Yenile"
        Me.FK_YENILE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FK_YENILE.UseVisualStyleBackColor = False
        '
        'HARFLER
        '
        Me.HARFLER.BackColor = System.Drawing.Color.White
        Me.HARFLER.ColumnCount = 2
        Me.HARFLER.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.HARFLER.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.HARFLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HARFLER.Location = New System.Drawing.Point(81, 0)
        Me.HARFLER.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.HARFLER.Name = "HARFLER"
        Me.HARFLER.RowCount = 1
        Me.HARFLER.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.HARFLER.Size = New System.Drawing.Size(148, 728)
        Me.HARFLER.TabIndex = 12
        '
        'LISTE_PANEL
        '
        Me.LISTE_PANEL.BackColor = System.Drawing.Color.White
        Me.LISTE_PANEL.ColumnCount = 1
        Me.LISTE_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LISTE_PANEL.Controls.Add(Me.CARI_GRD, 0, 0)
        Me.LISTE_PANEL.Controls.Add(Me.BAKIYE, 0, 2)
        Me.LISTE_PANEL.Controls.Add(Me.SON_TAHSILAT_X, 0, 1)
        Me.LISTE_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LISTE_PANEL.Location = New System.Drawing.Point(230, 0)
        Me.LISTE_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.LISTE_PANEL.Name = "LISTE_PANEL"
        Me.LISTE_PANEL.RowCount = 3
        Me.LISTE_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LISTE_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.LISTE_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.LISTE_PANEL.Size = New System.Drawing.Size(659, 728)
        Me.LISTE_PANEL.TabIndex = 13
        '
        'CARI_GRD
        '
        Me.CARI_GRD.ContextMenuStrip = Me.SAG_MENU
        Me.CARI_GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_GRD.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_GRD.Location = New System.Drawing.Point(0, 0)
        Me.CARI_GRD.MainView = Me.CARI_GW
        Me.CARI_GRD.Margin = New System.Windows.Forms.Padding(0)
        Me.CARI_GRD.Name = "CARI_GRD"
        Me.CARI_GRD.Size = New System.Drawing.Size(659, 668)
        Me.CARI_GRD.TabIndex = 11
        Me.CARI_GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.CARI_GW})
        '
        'SAG_MENU
        '
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GORUNUM_KAYDET, Me.ToolStripMenuItem1, Me.YENILE})
        Me.SAG_MENU.Name = "SAG_MENU"
        Me.SAG_MENU.Size = New System.Drawing.Size(182, 54)
        '
        'GORUNUM_KAYDET
        '
        Me.GORUNUM_KAYDET.Name = "GORUNUM_KAYDET"
        Me.GORUNUM_KAYDET.Size = New System.Drawing.Size(181, 22)
        Me.GORUNUM_KAYDET.Text = "GORUNUM_KAYDET"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(178, 6)
        '
        'YENILE
        '
        Me.YENILE.Name = "YENILE"
        Me.YENILE.Size = New System.Drawing.Size(181, 22)
        Me.YENILE.Text = "YENILE"
        '
        'CARI_GW
        '
        Me.CARI_GW.Appearance.Preview.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_GW.Appearance.Preview.Options.UseFont = True
        Me.CARI_GW.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_GW.Appearance.Row.Options.UseFont = True
        Me.CARI_GW.ColumnPanelRowHeight = 40
        Me.CARI_GW.GridControl = Me.CARI_GRD
        Me.CARI_GW.Name = "CARI_GW"
        Me.CARI_GW.OptionsBehavior.Editable = False
        Me.CARI_GW.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDownFocused
        Me.CARI_GW.OptionsView.ShowAutoFilterRow = True
        Me.CARI_GW.OptionsView.ShowGroupPanel = False
        Me.CARI_GW.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.CARI_GW.OptionsView.ShowIndicator = False
        Me.CARI_GW.RowHeight = 40
        '
        'BAKIYE
        '
        Me.BAKIYE.AutoSize = True
        Me.BAKIYE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BAKIYE.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BAKIYE.ForeColor = System.Drawing.Color.White
        Me.BAKIYE.Location = New System.Drawing.Point(0, 699)
        Me.BAKIYE.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.BAKIYE.Name = "BAKIYE"
        Me.BAKIYE.Size = New System.Drawing.Size(658, 28)
        Me.BAKIYE.TabIndex = 12
        Me.BAKIYE.Text = "0,00"
        Me.BAKIYE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SON_TAHSILAT_X
        '
        Me.SON_TAHSILAT_X.AutoSize = True
        Me.SON_TAHSILAT_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SON_TAHSILAT_X.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SON_TAHSILAT_X.Location = New System.Drawing.Point(3, 668)
        Me.SON_TAHSILAT_X.Name = "SON_TAHSILAT_X"
        Me.SON_TAHSILAT_X.Size = New System.Drawing.Size(653, 30)
        Me.SON_TAHSILAT_X.TabIndex = 13
        Me.SON_TAHSILAT_X.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 2
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.baslikPanel.Controls.Add(Me.CARI_LISTE, 0, 0)
        Me.baslikPanel.Controls.Add(Me.CANCEL, 1, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(889, 40)
        Me.baslikPanel.TabIndex = 11
        '
        'CARI_LISTE
        '
        Me.CARI_LISTE.BackColor = System.Drawing.Color.White
        Me.CARI_LISTE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_LISTE.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.CARI_LISTE.ForeColor = System.Drawing.Color.Black
        Me.CARI_LISTE.Location = New System.Drawing.Point(0, 0)
        Me.CARI_LISTE.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.CARI_LISTE.Name = "CARI_LISTE"
        Me.CARI_LISTE.Size = New System.Drawing.Size(809, 39)
        Me.CARI_LISTE.TabIndex = 11
        Me.CARI_LISTE.Text = "..."
        Me.CARI_LISTE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.Crimson
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = My.Resources.Resources.frmKapat
        Me.CANCEL.Location = New System.Drawing.Point(809, 0)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(0)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(80, 40)
        Me.CANCEL.TabIndex = 3
        Me.CANCEL.TabStop = False
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'CariSecFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(889, 768)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPanel)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CariSecFrm"
        Me.Opacity = 0.99
        Me.Text = "Müşteri Seçimi"
        Me.anaPanel.ResumeLayout(False)
        Me.CARI_PANEL.ResumeLayout(False)
        Me.BUTONLAR_PANEL.ResumeLayout(False)
        Me.DIZAYN_XX.ResumeLayout(False)
        Me.LISTE_PANEL.ResumeLayout(False)
        Me.LISTE_PANEL.PerformLayout()
        CType(Me.CARI_GRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAG_MENU.ResumeLayout(False)
        CType(Me.CARI_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.baslikPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
