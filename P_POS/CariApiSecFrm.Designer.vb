<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CariApiSecFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CariApiSecFrm))
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.CARI_PANEL = New P_POS.MyTableLayoutPanel()
        Me.LISTE_PANEL = New P_POS.MyTableLayoutPanel()
        Me.CARI_GRD = New P_POS.DXSample.MyGridControl()
        Me.CARI_GW = New P_POS.DXSample.MyGridView()
        Me.BAKIYE = New System.Windows.Forms.Label()
        Me.SON_TAHSILAT_X = New System.Windows.Forms.Label()
        Me.BUTONLAR_PANEL = New P_POS.MyTableLayoutPanel()
        Me.KLAVYE_X = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.baslikPanel = New P_POS.MyTableLayoutPanel()
        Me.OBBEVEX = New P_POS.MyBaslik()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.anaPanel.SuspendLayout()
        Me.CARI_PANEL.SuspendLayout()
        Me.LISTE_PANEL.SuspendLayout()
        CType(Me.CARI_GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CARI_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BUTONLAR_PANEL.SuspendLayout()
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
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(889, 768)
        Me.anaPanel.TabIndex = 4
        '
        'CARI_PANEL
        '
        Me.CARI_PANEL.BackColor = System.Drawing.Color.White
        Me.CARI_PANEL.ColumnCount = 2
        Me.CARI_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CARI_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.CARI_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.CARI_PANEL.Controls.Add(Me.LISTE_PANEL, 0, 0)
        Me.CARI_PANEL.Controls.Add(Me.BUTONLAR_PANEL, 1, 0)
        Me.CARI_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_PANEL.Location = New System.Drawing.Point(0, 55)
        Me.CARI_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.CARI_PANEL.Name = "CARI_PANEL"
        Me.CARI_PANEL.RowCount = 1
        Me.CARI_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CARI_PANEL.Size = New System.Drawing.Size(889, 713)
        Me.CARI_PANEL.TabIndex = 10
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
        Me.LISTE_PANEL.Location = New System.Drawing.Point(0, 0)
        Me.LISTE_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.LISTE_PANEL.Name = "LISTE_PANEL"
        Me.LISTE_PANEL.RowCount = 4
        Me.LISTE_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LISTE_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.LISTE_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.LISTE_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.LISTE_PANEL.Size = New System.Drawing.Size(809, 713)
        Me.LISTE_PANEL.TabIndex = 13
        '
        'CARI_GRD
        '
        Me.CARI_GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CARI_GRD.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_GRD.Location = New System.Drawing.Point(0, 0)
        Me.CARI_GRD.MainView = Me.CARI_GW
        Me.CARI_GRD.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.CARI_GRD.Name = "CARI_GRD"
        Me.CARI_GRD.Size = New System.Drawing.Size(808, 651)
        Me.CARI_GRD.TabIndex = 11
        Me.CARI_GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.CARI_GW})
        '
        'CARI_GW
        '
        Me.CARI_GW.Appearance.Preview.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_GW.Appearance.Preview.Options.UseFont = True
        Me.CARI_GW.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CARI_GW.Appearance.Row.Options.UseFont = True
        Me.CARI_GW.ColumnPanelRowHeight = 35
        Me.CARI_GW.GridControl = Me.CARI_GRD
        Me.CARI_GW.Name = "CARI_GW"
        Me.CARI_GW.OptionsBehavior.Editable = False
        Me.CARI_GW.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDownFocused
        Me.CARI_GW.OptionsView.ShowAutoFilterRow = True
        Me.CARI_GW.OptionsView.ShowGroupPanel = False
        '
        'BAKIYE
        '
        Me.BAKIYE.AutoSize = True
        Me.BAKIYE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BAKIYE.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BAKIYE.ForeColor = System.Drawing.Color.White
        Me.BAKIYE.Location = New System.Drawing.Point(0, 682)
        Me.BAKIYE.Margin = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.BAKIYE.Name = "BAKIYE"
        Me.BAKIYE.Size = New System.Drawing.Size(808, 28)
        Me.BAKIYE.TabIndex = 12
        Me.BAKIYE.Text = "0,00"
        Me.BAKIYE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SON_TAHSILAT_X
        '
        Me.SON_TAHSILAT_X.AutoSize = True
        Me.SON_TAHSILAT_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SON_TAHSILAT_X.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.SON_TAHSILAT_X.Location = New System.Drawing.Point(3, 651)
        Me.SON_TAHSILAT_X.Name = "SON_TAHSILAT_X"
        Me.SON_TAHSILAT_X.Size = New System.Drawing.Size(803, 30)
        Me.SON_TAHSILAT_X.TabIndex = 13
        Me.SON_TAHSILAT_X.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BUTONLAR_PANEL
        '
        Me.BUTONLAR_PANEL.BackColor = System.Drawing.Color.White
        Me.BUTONLAR_PANEL.ColumnCount = 1
        Me.BUTONLAR_PANEL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BUTONLAR_PANEL.Controls.Add(Me.KLAVYE_X, 0, 0)
        Me.BUTONLAR_PANEL.Controls.Add(Me.OK, 0, 1)
        Me.BUTONLAR_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BUTONLAR_PANEL.Location = New System.Drawing.Point(809, 0)
        Me.BUTONLAR_PANEL.Margin = New System.Windows.Forms.Padding(0)
        Me.BUTONLAR_PANEL.Name = "BUTONLAR_PANEL"
        Me.BUTONLAR_PANEL.RowCount = 10
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999999!))
        Me.BUTONLAR_PANEL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BUTONLAR_PANEL.Size = New System.Drawing.Size(80, 713)
        Me.BUTONLAR_PANEL.TabIndex = 0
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
        Me.KLAVYE_X.Size = New System.Drawing.Size(79, 70)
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
        Me.OK.Location = New System.Drawing.Point(0, 71)
        Me.OK.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.OK.Name = "OK"
        Me.BUTONLAR_PANEL.SetRowSpan(Me.OK, 2)
        Me.OK.Size = New System.Drawing.Size(79, 141)
        Me.OK.TabIndex = 2
        Me.OK.TabStop = False
        Me.OK.UseVisualStyleBackColor = False
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 2
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.baslikPanel.Controls.Add(Me.OBBEVEX, 0, 0)
        Me.baslikPanel.Controls.Add(Me.CANCEL, 1, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(889, 55)
        Me.baslikPanel.TabIndex = 11
        '
        'OBBEVEX
        '
        Me.OBBEVEX.BackColor = System.Drawing.Color.White
        Me.OBBEVEX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OBBEVEX.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.OBBEVEX.ForeColor = System.Drawing.Color.Crimson
        Me.OBBEVEX.Location = New System.Drawing.Point(0, 0)
        Me.OBBEVEX.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.OBBEVEX.Name = "OBBEVEX"
        Me.OBBEVEX.Size = New System.Drawing.Size(809, 54)
        Me.OBBEVEX.TabIndex = 0
        Me.OBBEVEX.Text = "Üye bilgileri"
        Me.OBBEVEX.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CANCEL.Location = New System.Drawing.Point(809, 0)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(0)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(80, 55)
        Me.CANCEL.TabIndex = 3
        Me.CANCEL.TabStop = False
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'CariApiSecFrm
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
        Me.Name = "CariApiSecFrm"
        Me.Text = "Müşteri Seçimi"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.anaPanel.ResumeLayout(False)
        Me.CARI_PANEL.ResumeLayout(False)
        Me.LISTE_PANEL.ResumeLayout(False)
        Me.LISTE_PANEL.PerformLayout()
        CType(Me.CARI_GRD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CARI_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BUTONLAR_PANEL.ResumeLayout(False)
        Me.baslikPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KLAVYE_X As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents CANCEL As System.Windows.Forms.Button
    Friend WithEvents OBBEVEX As P_POS.MyBaslik
    Friend WithEvents LISTE_PANEL As P_POS.MyTableLayoutPanel
    Friend WithEvents BAKIYE As System.Windows.Forms.Label
    Friend WithEvents SON_TAHSILAT_X As System.Windows.Forms.Label
    Friend WithEvents CARI_GRD As P_POS.DXSample.MyGridControl
    Friend WithEvents CARI_GW As P_POS.DXSample.MyGridView
    Friend WithEvents anaPanel As P_POS.MyTableLayoutPanel
    Friend WithEvents CARI_PANEL As MyTableLayoutPanel
    Friend WithEvents BUTONLAR_PANEL As MyTableLayoutPanel
    Friend WithEvents baslikPanel As MyTableLayoutPanel
End Class
