<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rapor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Rapor))
        Me.RAPOR_GRD = New P_POS.DXSample.MyGridControl()
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HUCRE_DEGERINI_KOPYALA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GORUNUM_KAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.RAPOR_GW = New P_POS.DXSample.MyGridView()
        Me.anapnl = New MyTableLayoutPanel()
        Me.TableLayoutPanel1 = New MyTableLayoutPanel()
        Me.ustpanel = New MyTableLayoutPanel()
        Me.Menux = New System.Windows.Forms.Button()
        Me.FK_FIS_ICERIGI = New System.Windows.Forms.Button()
        Me.Z_URUNSUZ_GRUPSUZ = New DevExpress.XtraEditors.LabelControl()
        Me.DIZAYN_XX = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem()
        Me.X_URUNSUZ_GRUPSUZ = New DevExpress.XtraEditors.LabelControl()
        Me.BUGUN = New System.Windows.Forms.Button()
        Me.CIKIS = New System.Windows.Forms.Button()
        CType(Me.RAPOR_GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAG_MENU.SuspendLayout()
        CType(Me.RAPOR_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.anapnl.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ustpanel.SuspendLayout()
        Me.DIZAYN_XX.SuspendLayout()
        Me.SuspendLayout()
        '
        'RAPOR_GRD
        '
        Me.RAPOR_GRD.ContextMenuStrip = Me.SAG_MENU
        Me.RAPOR_GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RAPOR_GRD.Location = New System.Drawing.Point(0, 55)
        Me.RAPOR_GRD.MainView = Me.RAPOR_GW
        Me.RAPOR_GRD.Margin = New System.Windows.Forms.Padding(0)
        Me.RAPOR_GRD.Name = "RAPOR_GRD"
        Me.RAPOR_GRD.Size = New System.Drawing.Size(953, 562)
        Me.RAPOR_GRD.TabIndex = 5
        Me.RAPOR_GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.RAPOR_GW})
        '
        'SAG_MENU
        '
        Me.SAG_MENU.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HUCRE_DEGERINI_KOPYALA, Me.ToolStripMenuItem1, Me.GORUNUM_KAYDET})
        Me.SAG_MENU.Name = "ContextMenuStrip1"
        Me.SAG_MENU.Size = New System.Drawing.Size(354, 78)
        '
        'HUCRE_DEGERINI_KOPYALA
        '
        Me.HUCRE_DEGERINI_KOPYALA.Name = "HUCRE_DEGERINI_KOPYALA"
        Me.HUCRE_DEGERINI_KOPYALA.Size = New System.Drawing.Size(353, 34)
        Me.HUCRE_DEGERINI_KOPYALA.Text = "HUCRE_DEGERINI_KOPYALA"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(350, 6)
        '
        'GORUNUM_KAYDET
        '
        Me.GORUNUM_KAYDET.Name = "GORUNUM_KAYDET"
        Me.GORUNUM_KAYDET.Size = New System.Drawing.Size(353, 34)
        Me.GORUNUM_KAYDET.Text = "GORUNUM_KAYDET"
        '
        'RAPOR_GW
        '
        Me.RAPOR_GW.ColumnPanelRowHeight = 30
        Me.RAPOR_GW.GridControl = Me.RAPOR_GRD
        Me.RAPOR_GW.Name = "RAPOR_GW"
        Me.RAPOR_GW.OptionsBehavior.Editable = False
        Me.RAPOR_GW.OptionsView.ColumnAutoWidth = False
        '
        'anapnl
        '
        Me.anapnl.BackColor = System.Drawing.Color.White
        Me.anapnl.ColumnCount = 1
        Me.anapnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapnl.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.anapnl.Controls.Add(Me.RAPOR_GRD, 0, 1)
        Me.anapnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapnl.Location = New System.Drawing.Point(0, 0)
        Me.anapnl.Margin = New System.Windows.Forms.Padding(0)
        Me.anapnl.Name = "anapnl"
        Me.anapnl.RowCount = 2
        Me.anapnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapnl.Size = New System.Drawing.Size(953, 617)
        Me.anapnl.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ustpanel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CIKIS, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(953, 55)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'ustpanel
        '
        Me.ustpanel.ColumnCount = 5
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.ustpanel.Controls.Add(Me.Menux, 0, 0)
        Me.ustpanel.Controls.Add(Me.FK_FIS_ICERIGI, 2, 0)
        Me.ustpanel.Controls.Add(Me.Z_URUNSUZ_GRUPSUZ, 3, 0)
        Me.ustpanel.Controls.Add(Me.X_URUNSUZ_GRUPSUZ, 4, 0)
        Me.ustpanel.Controls.Add(Me.BUGUN, 1, 0)
        Me.ustpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ustpanel.Location = New System.Drawing.Point(0, 0)
        Me.ustpanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ustpanel.Name = "ustpanel"
        Me.ustpanel.RowCount = 1
        Me.ustpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ustpanel.Size = New System.Drawing.Size(853, 55)
        Me.ustpanel.TabIndex = 3
        '
        'Menux
        '
        Me.Menux.BackColor = System.Drawing.Color.Black
        Me.Menux.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Menux.FlatAppearance.BorderSize = 0
        Me.Menux.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Menux.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Menux.ForeColor = System.Drawing.Color.White
        Me.Menux.Image = CType(resources.GetObject("Menux.Image"), System.Drawing.Image)
        Me.Menux.Location = New System.Drawing.Point(0, 0)
        Me.Menux.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.Menux.Name = "Menux"
        Me.Menux.Size = New System.Drawing.Size(99, 55)
        Me.Menux.TabIndex = 20
        Me.Menux.UseVisualStyleBackColor = False
        '
        'FK_FIS_ICERIGI
        '
        Me.FK_FIS_ICERIGI.BackColor = System.Drawing.Color.OrangeRed
        Me.FK_FIS_ICERIGI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_FIS_ICERIGI.FlatAppearance.BorderSize = 0
        Me.FK_FIS_ICERIGI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FK_FIS_ICERIGI.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FK_FIS_ICERIGI.ForeColor = System.Drawing.Color.White
        Me.FK_FIS_ICERIGI.Location = New System.Drawing.Point(325, 0)
        Me.FK_FIS_ICERIGI.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.FK_FIS_ICERIGI.Name = "FK_FIS_ICERIGI"
        Me.FK_FIS_ICERIGI.Size = New System.Drawing.Size(224, 55)
        Me.FK_FIS_ICERIGI.TabIndex = 12
        Me.FK_FIS_ICERIGI.Text = "Fişi içeriği"
        Me.FK_FIS_ICERIGI.UseVisualStyleBackColor = False
        '
        'Z_URUNSUZ_GRUPSUZ
        '
        Me.Z_URUNSUZ_GRUPSUZ.AllowHtmlString = True
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.BackColor = System.Drawing.Color.RoyalBlue
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.ForeColor = System.Drawing.Color.White
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.Options.UseBackColor = True
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.Options.UseBorderColor = True
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.Options.UseFont = True
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.Options.UseForeColor = True
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.Options.UseImageAlign = True
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.Options.UseTextOptions = True
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Z_URUNSUZ_GRUPSUZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.Z_URUNSUZ_GRUPSUZ.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Z_URUNSUZ_GRUPSUZ.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Z_URUNSUZ_GRUPSUZ.ContextMenuStrip = Me.DIZAYN_XX
        Me.Z_URUNSUZ_GRUPSUZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Z_URUNSUZ_GRUPSUZ.Location = New System.Drawing.Point(550, 0)
        Me.Z_URUNSUZ_GRUPSUZ.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.Z_URUNSUZ_GRUPSUZ.Name = "Z_URUNSUZ_GRUPSUZ"
        Me.Z_URUNSUZ_GRUPSUZ.Padding = New System.Windows.Forms.Padding(1)
        Me.Z_URUNSUZ_GRUPSUZ.Size = New System.Drawing.Size(149, 55)
        Me.Z_URUNSUZ_GRUPSUZ.TabIndex = 19
        Me.Z_URUNSUZ_GRUPSUZ.Tag = ""
        Me.Z_URUNSUZ_GRUPSUZ.Text = "Z"
        '
        'DIZAYN_XX
        '
        Me.DIZAYN_XX.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.DIZAYN_XX.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DIZAYN})
        Me.DIZAYN_XX.Name = "ContextMenuStrip1"
        Me.DIZAYN_XX.Size = New System.Drawing.Size(160, 38)
        '
        'DIZAYN
        '
        Me.DIZAYN.Name = "DIZAYN"
        Me.DIZAYN.Size = New System.Drawing.Size(159, 34)
        Me.DIZAYN.Text = "DIZAYN"
        '
        'X_URUNSUZ_GRUPSUZ
        '
        Me.X_URUNSUZ_GRUPSUZ.AllowHtmlString = True
        Me.X_URUNSUZ_GRUPSUZ.Appearance.BackColor = System.Drawing.Color.OliveDrab
        Me.X_URUNSUZ_GRUPSUZ.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.X_URUNSUZ_GRUPSUZ.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.X_URUNSUZ_GRUPSUZ.Appearance.ForeColor = System.Drawing.Color.White
        Me.X_URUNSUZ_GRUPSUZ.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.X_URUNSUZ_GRUPSUZ.Appearance.Options.UseBackColor = True
        Me.X_URUNSUZ_GRUPSUZ.Appearance.Options.UseBorderColor = True
        Me.X_URUNSUZ_GRUPSUZ.Appearance.Options.UseFont = True
        Me.X_URUNSUZ_GRUPSUZ.Appearance.Options.UseForeColor = True
        Me.X_URUNSUZ_GRUPSUZ.Appearance.Options.UseImageAlign = True
        Me.X_URUNSUZ_GRUPSUZ.Appearance.Options.UseTextOptions = True
        Me.X_URUNSUZ_GRUPSUZ.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.X_URUNSUZ_GRUPSUZ.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.X_URUNSUZ_GRUPSUZ.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.X_URUNSUZ_GRUPSUZ.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.X_URUNSUZ_GRUPSUZ.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.X_URUNSUZ_GRUPSUZ.ContextMenuStrip = Me.DIZAYN_XX
        Me.X_URUNSUZ_GRUPSUZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.X_URUNSUZ_GRUPSUZ.Location = New System.Drawing.Point(700, 0)
        Me.X_URUNSUZ_GRUPSUZ.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.X_URUNSUZ_GRUPSUZ.Name = "X_URUNSUZ_GRUPSUZ"
        Me.X_URUNSUZ_GRUPSUZ.Padding = New System.Windows.Forms.Padding(1)
        Me.X_URUNSUZ_GRUPSUZ.Size = New System.Drawing.Size(152, 55)
        Me.X_URUNSUZ_GRUPSUZ.TabIndex = 14
        Me.X_URUNSUZ_GRUPSUZ.Tag = ""
        Me.X_URUNSUZ_GRUPSUZ.Text = "X"
        '
        'BUGUN
        '
        Me.BUGUN.BackColor = System.Drawing.Color.OliveDrab
        Me.BUGUN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BUGUN.FlatAppearance.BorderSize = 0
        Me.BUGUN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BUGUN.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BUGUN.ForeColor = System.Drawing.Color.White
        Me.BUGUN.Location = New System.Drawing.Point(100, 0)
        Me.BUGUN.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.BUGUN.Name = "BUGUN"
        Me.BUGUN.Size = New System.Drawing.Size(224, 55)
        Me.BUGUN.TabIndex = 11
        Me.BUGUN.Text = "Bugün"
        Me.BUGUN.UseVisualStyleBackColor = False
        '
        'CIKIS
        '
        Me.CIKIS.BackColor = System.Drawing.Color.White
        Me.CIKIS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CIKIS.FlatAppearance.BorderSize = 0
        Me.CIKIS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CIKIS.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CIKIS.ForeColor = System.Drawing.Color.White
        Me.CIKIS.Image = My.Resources.Resources.kapat
        Me.CIKIS.Location = New System.Drawing.Point(853, 0)
        Me.CIKIS.Margin = New System.Windows.Forms.Padding(0)
        Me.CIKIS.Name = "CIKIS"
        Me.CIKIS.Size = New System.Drawing.Size(100, 55)
        Me.CIKIS.TabIndex = 9
        Me.CIKIS.UseVisualStyleBackColor = False
        '
        'Rapor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(953, 617)
        Me.Controls.Add(Me.anapnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Rapor"
        Me.Text = "Rapor"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RAPOR_GRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAG_MENU.ResumeLayout(False)
        CType(Me.RAPOR_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.anapnl.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ustpanel.ResumeLayout(False)
        Me.ustpanel.PerformLayout()
        Me.DIZAYN_XX.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
