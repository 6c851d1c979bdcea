<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StokAramafrm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StokAramafrm))
        Me.grd = New P_POS.DXSample.MyGridControl()
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GORUNUM_KAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.STOK = New P_POS.DXSample.MyGridView()
        Me.ANAPANEL = New P_POS.MyTableLayoutPanel()
        Me.HARFLER = New P_POS.MyTableLayoutPanel()
        Me.OK = New System.Windows.Forms.Button()
        Me.KLAVYE_X = New System.Windows.Forms.Button()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.MIKTAR = New System.Windows.Forms.Button()
        Me.SATILIR = New System.Windows.Forms.Button()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAG_MENU.SuspendLayout()
        CType(Me.STOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ANAPANEL.SuspendLayout()
        Me.SuspendLayout()
        '
        'grd
        '
        Me.grd.ContextMenuStrip = Me.SAG_MENU
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(230, 0)
        Me.grd.MainView = Me.STOK
        Me.grd.Margin = New System.Windows.Forms.Padding(0)
        Me.grd.Name = "grd"
        Me.ANAPANEL.SetRowSpan(Me.grd, 6)
        Me.grd.Size = New System.Drawing.Size(774, 721)
        Me.grd.TabIndex = 0
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.STOK})
        '
        'SAG_MENU
        '
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GORUNUM_KAYDET})
        Me.SAG_MENU.Name = "SAG_MENU"
        Me.SAG_MENU.Size = New System.Drawing.Size(182, 26)
        '
        'GORUNUM_KAYDET
        '
        Me.GORUNUM_KAYDET.Name = "GORUNUM_KAYDET"
        Me.GORUNUM_KAYDET.Size = New System.Drawing.Size(181, 22)
        Me.GORUNUM_KAYDET.Text = "GORUNUM_KAYDET"
        '
        'STOK
        '
        Me.STOK.ColumnPanelRowHeight = 50
        Me.STOK.GridControl = Me.grd
        Me.STOK.Name = "STOK"
        Me.STOK.OptionsBehavior.Editable = False
        Me.STOK.OptionsSelection.CheckBoxSelectorColumnWidth = 25
        Me.STOK.OptionsSelection.MultiSelect = True
        Me.STOK.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.STOK.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.STOK.OptionsView.ShowAutoFilterRow = True
        Me.STOK.OptionsView.ShowGroupPanel = False
        Me.STOK.OptionsView.ShowIndicator = False
        Me.STOK.RowHeight = 28
        '
        'ANAPANEL
        '
        Me.ANAPANEL.BackColor = System.Drawing.Color.White
        Me.ANAPANEL.ColumnCount = 3
        Me.ANAPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ANAPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.ANAPANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANAPANEL.Controls.Add(Me.grd, 2, 0)
        Me.ANAPANEL.Controls.Add(Me.HARFLER, 1, 0)
        Me.ANAPANEL.Controls.Add(Me.OK, 0, 1)
        Me.ANAPANEL.Controls.Add(Me.KLAVYE_X, 0, 0)
        Me.ANAPANEL.Controls.Add(Me.CANCEL, 0, 2)
        Me.ANAPANEL.Controls.Add(Me.MIKTAR, 0, 3)
        Me.ANAPANEL.Controls.Add(Me.SATILIR, 0, 4)
        Me.ANAPANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANAPANEL.Location = New System.Drawing.Point(0, 0)
        Me.ANAPANEL.Name = "ANAPANEL"
        Me.ANAPANEL.RowCount = 6
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ANAPANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ANAPANEL.Size = New System.Drawing.Size(1004, 721)
        Me.ANAPANEL.TabIndex = 1
        '
        'HARFLER
        '
        Me.HARFLER.ColumnCount = 2
        Me.HARFLER.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.HARFLER.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.HARFLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HARFLER.Location = New System.Drawing.Point(81, 1)
        Me.HARFLER.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.HARFLER.Name = "HARFLER"
        Me.HARFLER.RowCount = 1
        Me.ANAPANEL.SetRowSpan(Me.HARFLER, 6)
        Me.HARFLER.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.HARFLER.Size = New System.Drawing.Size(148, 720)
        Me.HARFLER.TabIndex = 13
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
        Me.OK.Image = Global.P_POS.My.Resources.Resources.ok
        Me.OK.Location = New System.Drawing.Point(1, 80)
        Me.OK.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(78, 119)
        Me.OK.TabIndex = 2
        Me.OK.TabStop = False
        Me.OK.UseVisualStyleBackColor = False
        '
        'KLAVYE_X
        '
        Me.KLAVYE_X.BackColor = System.Drawing.Color.Black
        Me.KLAVYE_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KLAVYE_X.FlatAppearance.BorderSize = 0
        Me.KLAVYE_X.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KLAVYE_X.ForeColor = System.Drawing.Color.White
        Me.KLAVYE_X.Image = CType(resources.GetObject("KLAVYE_X.Image"), System.Drawing.Image)
        Me.KLAVYE_X.Location = New System.Drawing.Point(1, 1)
        Me.KLAVYE_X.Margin = New System.Windows.Forms.Padding(1)
        Me.KLAVYE_X.Name = "KLAVYE_X"
        Me.KLAVYE_X.Size = New System.Drawing.Size(78, 78)
        Me.KLAVYE_X.TabIndex = 5
        Me.KLAVYE_X.TabStop = False
        Me.KLAVYE_X.UseVisualStyleBackColor = False
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.Crimson
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = Global.P_POS.My.Resources.Resources.frmKapat
        Me.CANCEL.Location = New System.Drawing.Point(1, 200)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(78, 79)
        Me.CANCEL.TabIndex = 3
        Me.CANCEL.TabStop = False
        Me.CANCEL.UseVisualStyleBackColor = False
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
        Me.MIKTAR.Location = New System.Drawing.Point(1, 280)
        Me.MIKTAR.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.MIKTAR.Name = "MIKTAR"
        Me.MIKTAR.Size = New System.Drawing.Size(78, 79)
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
        Me.SATILIR.Location = New System.Drawing.Point(1, 360)
        Me.SATILIR.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.SATILIR.Name = "SATILIR"
        Me.SATILIR.Size = New System.Drawing.Size(78, 79)
        Me.SATILIR.TabIndex = 14
        Me.SATILIR.TabStop = False
        Me.SATILIR.UseVisualStyleBackColor = False
        '
        'StokAramafrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 721)
        Me.ControlBox = False
        Me.Controls.Add(Me.ANAPANEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "StokAramafrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAG_MENU.ResumeLayout(False)
        CType(Me.STOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ANAPANEL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
