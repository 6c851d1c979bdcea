<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StokAramafrm
    Inherits System.Windows.Forms.Form

    'Form, bileşen listesini temizlemek için dispose'u geçersiz kılar.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form Tasarımcısı için gerekli

    'NOT: Aşağıdaki yordam Windows Form Tasarımcısı için gereklidir.
    'Windows Form Tasarımcısı kullanılarak değiştirilebilir.  
    'Kod düzenleyici kullanılarak değiştirmeyin.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StokAramafrm))
        Me.grd = New P_POS.DXSample.MyGridControl()
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GORUNUM_KAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIKTARLI_LISTEYI_GOSTER_TIRE = New System.Windows.Forms.ToolStripSeparator()
        Me.MIKTARLI_LISTEYI_GOSTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.STOK = New P_POS.DXSample.MyGridView()
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.HARFLER = New P_POS.MyTableLayoutPanel()
        Me.panelArama = New P_POS.MyTableLayoutPanel()
        Me.ARAMA_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.KLAVYE_X = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.MIKTAR = New System.Windows.Forms.Button()
        Me.SATILIR = New System.Windows.Forms.Button()
        Me.captionPanel = New P_POS.MyTableLayoutPanel()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.STOK_LISTESI = New P_POS.MyBaslik()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAG_MENU.SuspendLayout()
        CType(Me.STOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.anaPanel.SuspendLayout()
        Me.panelArama.SuspendLayout()
        CType(Me.ARAMA_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.captionPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'grd
        '
        Me.grd.ContextMenuStrip = Me.SAG_MENU
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(2, 34)
        Me.grd.MainView = Me.STOK
        Me.grd.Margin = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(821, 632)
        Me.grd.TabIndex = 0
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.STOK})
        '
        'SAG_MENU
        '
        Me.SAG_MENU.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GORUNUM_KAYDET, Me.MIKTARLI_LISTEYI_GOSTER_TIRE, Me.MIKTARLI_LISTEYI_GOSTER})
        Me.SAG_MENU.Name = "SAG_MENU"
        Me.SAG_MENU.Size = New System.Drawing.Size(336, 100)
        '
        'GORUNUM_KAYDET
        '
        Me.GORUNUM_KAYDET.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GORUNUM_KAYDET.Name = "GORUNUM_KAYDET"
        Me.GORUNUM_KAYDET.Size = New System.Drawing.Size(335, 34)
        Me.GORUNUM_KAYDET.Text = "GORUNUM_KAYDET"
        '
        'MIKTARLI_LISTEYI_GOSTER_TIRE
        '
        Me.MIKTARLI_LISTEYI_GOSTER_TIRE.Name = "MIKTARLI_LISTEYI_GOSTER_TIRE"
        Me.MIKTARLI_LISTEYI_GOSTER_TIRE.Size = New System.Drawing.Size(332, 6)
        '
        'MIKTARLI_LISTEYI_GOSTER
        '
        Me.MIKTARLI_LISTEYI_GOSTER.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MIKTARLI_LISTEYI_GOSTER.Name = "MIKTARLI_LISTEYI_GOSTER"
        Me.MIKTARLI_LISTEYI_GOSTER.Size = New System.Drawing.Size(335, 34)
        Me.MIKTARLI_LISTEYI_GOSTER.Text = "MIKTARLI_LISTEYI_GOSTER"
        '
        'STOK
        '
        Me.STOK.ColumnPanelRowHeight = 35
        Me.STOK.GridControl = Me.grd
        Me.STOK.Name = "STOK"
        Me.STOK.OptionsBehavior.Editable = False
        Me.STOK.OptionsSelection.CheckBoxSelectorColumnWidth = 25
        Me.STOK.OptionsSelection.MultiSelect = True
        Me.STOK.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.STOK.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.STOK.OptionsView.ShowAutoFilterRow = True
        Me.STOK.OptionsView.ShowGroupPanel = False
        '
        'anaPanel
        '
        Me.anaPanel.BackColor = System.Drawing.Color.White
        Me.anaPanel.ColumnCount = 3
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.anaPanel.Controls.Add(Me.HARFLER, 0, 1)
        Me.anaPanel.Controls.Add(Me.panelArama, 1, 1)
        Me.anaPanel.Controls.Add(Me.KLAVYE_X, 2, 1)
        Me.anaPanel.Controls.Add(Me.OK, 2, 2)
        Me.anaPanel.Controls.Add(Me.MIKTAR, 2, 4)
        Me.anaPanel.Controls.Add(Me.SATILIR, 2, 5)
        Me.anaPanel.Controls.Add(Me.captionPanel, 0, 0)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 7
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(1004, 721)
        Me.anaPanel.TabIndex = 1
        '
        'HARFLER
        '
        Me.HARFLER.ColumnCount = 2
        Me.HARFLER.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.HARFLER.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.HARFLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HARFLER.Location = New System.Drawing.Point(1, 55)
        Me.HARFLER.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.HARFLER.Name = "HARFLER"
        Me.HARFLER.RowCount = 1
        Me.anaPanel.SetRowSpan(Me.HARFLER, 6)
        Me.HARFLER.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.HARFLER.Size = New System.Drawing.Size(98, 666)
        Me.HARFLER.TabIndex = 13
        '
        'panelArama
        '
        Me.panelArama.ColumnCount = 1
        Me.panelArama.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelArama.Controls.Add(Me.ARAMA_TXT, 0, 0)
        Me.panelArama.Controls.Add(Me.grd, 0, 1)
        Me.panelArama.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelArama.Location = New System.Drawing.Point(100, 55)
        Me.panelArama.Margin = New System.Windows.Forms.Padding(0)
        Me.panelArama.Name = "panelArama"
        Me.panelArama.RowCount = 2
        Me.anaPanel.SetRowSpan(Me.panelArama, 6)
        Me.panelArama.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.panelArama.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelArama.Size = New System.Drawing.Size(824, 666)
        Me.panelArama.TabIndex = 17
        '
        'ARAMA_TXT
        '
        Me.ARAMA_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ARAMA_TXT.Location = New System.Drawing.Point(2, 2)
        Me.ARAMA_TXT.Margin = New System.Windows.Forms.Padding(2, 2, 1, 2)
        Me.ARAMA_TXT.Name = "ARAMA_TXT"
        Me.ARAMA_TXT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ARAMA_TXT.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.ARAMA_TXT.Properties.Appearance.Options.UseFont = True
        Me.ARAMA_TXT.Properties.Appearance.Options.UseForeColor = True
        Me.ARAMA_TXT.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ARAMA_TXT.Properties.Mask.BeepOnError = True
        Me.ARAMA_TXT.Size = New System.Drawing.Size(821, 30)
        Me.ARAMA_TXT.TabIndex = 0
        '
        'KLAVYE_X
        '
        Me.KLAVYE_X.BackColor = System.Drawing.Color.Black
        Me.KLAVYE_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KLAVYE_X.FlatAppearance.BorderSize = 0
        Me.KLAVYE_X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KLAVYE_X.ForeColor = System.Drawing.Color.White
        Me.KLAVYE_X.Image = CType(resources.GetObject("KLAVYE_X.Image"), System.Drawing.Image)
        Me.KLAVYE_X.Location = New System.Drawing.Point(925, 57)
        Me.KLAVYE_X.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.KLAVYE_X.Name = "KLAVYE_X"
        Me.KLAVYE_X.Size = New System.Drawing.Size(78, 97)
        Me.KLAVYE_X.TabIndex = 5
        Me.KLAVYE_X.TabStop = False
        Me.KLAVYE_X.UseVisualStyleBackColor = False
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK.FlatAppearance.BorderSize = 0
        Me.OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Image = My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(925, 155)
        Me.OK.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(78, 149)
        Me.OK.TabIndex = 2
        Me.OK.TabStop = False
        Me.OK.UseVisualStyleBackColor = False
        '
        'MIKTAR
        '
        Me.MIKTAR.BackColor = System.Drawing.Color.Firebrick
        Me.MIKTAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MIKTAR.FlatAppearance.BorderSize = 0
        Me.MIKTAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.MIKTAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MIKTAR.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MIKTAR.ForeColor = System.Drawing.Color.White
        Me.MIKTAR.Location = New System.Drawing.Point(925, 305)
        Me.MIKTAR.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.MIKTAR.Name = "MIKTAR"
        Me.MIKTAR.Size = New System.Drawing.Size(78, 99)
        Me.MIKTAR.TabIndex = 15
        Me.MIKTAR.TabStop = False
        Me.MIKTAR.UseVisualStyleBackColor = False
        '
        'SATILIR
        '
        Me.SATILIR.BackColor = System.Drawing.Color.CornflowerBlue
        Me.SATILIR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SATILIR.FlatAppearance.BorderSize = 0
        Me.SATILIR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.SATILIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SATILIR.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SATILIR.ForeColor = System.Drawing.Color.White
        Me.SATILIR.Location = New System.Drawing.Point(925, 405)
        Me.SATILIR.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.SATILIR.Name = "SATILIR"
        Me.SATILIR.Size = New System.Drawing.Size(78, 99)
        Me.SATILIR.TabIndex = 14
        Me.SATILIR.TabStop = False
        Me.SATILIR.UseVisualStyleBackColor = False
        '
        'captionPanel
        '
        Me.captionPanel.ColumnCount = 2
        Me.anaPanel.SetColumnSpan(Me.captionPanel, 3)
        Me.captionPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.captionPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.captionPanel.Controls.Add(Me.CANCEL, 1, 0)
        Me.captionPanel.Controls.Add(Me.STOK_LISTESI, 0, 0)
        Me.captionPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.captionPanel.Location = New System.Drawing.Point(0, 0)
        Me.captionPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.captionPanel.Name = "captionPanel"
        Me.captionPanel.RowCount = 1
        Me.captionPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.captionPanel.Size = New System.Drawing.Size(1004, 55)
        Me.captionPanel.TabIndex = 16
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.White
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = My.Resources.Resources.kapat
        Me.CANCEL.Location = New System.Drawing.Point(925, 0)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(78, 54)
        Me.CANCEL.TabIndex = 3
        Me.CANCEL.TabStop = False
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'STOK_LISTESI
        '
        Me.STOK_LISTESI.BackColor = System.Drawing.Color.White
        Me.STOK_LISTESI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.STOK_LISTESI.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.STOK_LISTESI.ForeColor = System.Drawing.Color.Crimson
        Me.STOK_LISTESI.Location = New System.Drawing.Point(0, 0)
        Me.STOK_LISTESI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.STOK_LISTESI.Name = "STOK_LISTESI"
        Me.STOK_LISTESI.Size = New System.Drawing.Size(924, 54)
        Me.STOK_LISTESI.TabIndex = 4
        Me.STOK_LISTESI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StokAramafrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 721)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "StokAramafrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAG_MENU.ResumeLayout(False)
        CType(Me.STOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.anaPanel.ResumeLayout(False)
        Me.panelArama.ResumeLayout(False)
        CType(Me.ARAMA_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.captionPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
