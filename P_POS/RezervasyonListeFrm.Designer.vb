<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RezervasyonListeFrm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RezervasyonListeFrm))
        Me.anapnl = New P_POS.MyTableLayoutPanel()
        Me.ustpanel = New P_POS.MyTableLayoutPanel()
        Me.geri = New System.Windows.Forms.Button()
        Me.tarih = New DevExpress.XtraEditors.DateEdit()
        Me.ileri = New System.Windows.Forms.Button()
        Me.txtArama = New DevExpress.XtraEditors.TextEdit()
        Me.klavye = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.REZERVASYON_LISTESI = New P_POS.MyBaslik()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.REZERVASYONU_SIL = New System.Windows.Forms.Button()
        Me.GRD = New P_POS.DXSample.MyGridControl()
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GORUNUM_KAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.REZERVASYON_GW = New P_POS.DXSample.MyGridView()
        Me.anapnl.SuspendLayout()
        Me.ustpanel.SuspendLayout()
        CType(Me.tarih.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tarih.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArama.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAG_MENU.SuspendLayout()
        CType(Me.REZERVASYON_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'anapnl
        '
        Me.anapnl.BackColor = System.Drawing.Color.White
        Me.anapnl.ColumnCount = 1
        Me.anapnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapnl.Controls.Add(Me.ustpanel, 0, 1)
        Me.anapnl.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.anapnl.Controls.Add(Me.GRD, 0, 2)
        Me.anapnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anapnl.Location = New System.Drawing.Point(0, 0)
        Me.anapnl.Margin = New System.Windows.Forms.Padding(0)
        Me.anapnl.Name = "anapnl"
        Me.anapnl.RowCount = 3
        Me.anapnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anapnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.anapnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapnl.Size = New System.Drawing.Size(1020, 512)
        Me.anapnl.TabIndex = 0
        '
        'ustpanel
        '
        Me.ustpanel.ColumnCount = 5
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ustpanel.Controls.Add(Me.geri, 0, 0)
        Me.ustpanel.Controls.Add(Me.tarih, 1, 0)
        Me.ustpanel.Controls.Add(Me.ileri, 2, 0)
        Me.ustpanel.Controls.Add(Me.txtArama, 3, 0)
        Me.ustpanel.Controls.Add(Me.klavye, 4, 0)
        Me.ustpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ustpanel.Location = New System.Drawing.Point(0, 55)
        Me.ustpanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ustpanel.Name = "ustpanel"
        Me.ustpanel.RowCount = 1
        Me.ustpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ustpanel.Size = New System.Drawing.Size(1020, 45)
        Me.ustpanel.TabIndex = 3
        '
        'geri
        '
        Me.geri.BackColor = System.Drawing.Color.CornflowerBlue
        Me.geri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.geri.FlatAppearance.BorderSize = 0
        Me.geri.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.geri.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.geri.ForeColor = System.Drawing.Color.White
        Me.geri.Image = Global.P_POS.My.Resources.Resources.arrow_left
        Me.geri.Location = New System.Drawing.Point(1, 1)
        Me.geri.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.geri.Name = "geri"
        Me.geri.Size = New System.Drawing.Size(78, 44)
        Me.geri.TabIndex = 8
        Me.geri.UseVisualStyleBackColor = False
        '
        'tarih
        '
        Me.tarih.EditValue = Nothing
        Me.tarih.Location = New System.Drawing.Point(81, 1)
        Me.tarih.Margin = New System.Windows.Forms.Padding(1)
        Me.tarih.Name = "tarih"
        Me.tarih.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 21.0!, System.Drawing.FontStyle.Bold)
        Me.tarih.Properties.Appearance.Options.UseFont = True
        Me.tarih.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.tarih.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.tarih.Size = New System.Drawing.Size(198, 44)
        Me.tarih.TabIndex = 7
        Me.tarih.Tag = "999"
        '
        'ileri
        '
        Me.ileri.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ileri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ileri.FlatAppearance.BorderSize = 0
        Me.ileri.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ileri.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.ileri.ForeColor = System.Drawing.Color.White
        Me.ileri.Image = Global.P_POS.My.Resources.Resources.arrow_right
        Me.ileri.Location = New System.Drawing.Point(281, 1)
        Me.ileri.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.ileri.Name = "ileri"
        Me.ileri.Size = New System.Drawing.Size(78, 44)
        Me.ileri.TabIndex = 9
        Me.ileri.UseVisualStyleBackColor = False
        '
        'txtArama
        '
        Me.txtArama.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtArama.EditValue = ""
        Me.txtArama.Location = New System.Drawing.Point(361, 1)
        Me.txtArama.Margin = New System.Windows.Forms.Padding(1)
        Me.txtArama.Name = "txtArama"
        Me.txtArama.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtArama.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtArama.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 21.0!, System.Drawing.FontStyle.Bold)
        Me.txtArama.Properties.Appearance.Options.UseBackColor = True
        Me.txtArama.Properties.Appearance.Options.UseFont = True
        Me.txtArama.Properties.NullText = "REZERVASYON_ARAMA"
        Me.txtArama.Properties.NullValuePrompt = "REZERVASYON_ARAMA"
        Me.txtArama.Properties.NullValuePromptShowForEmptyValue = True
        Me.txtArama.Properties.ShowNullValuePromptWhenFocused = True
        Me.txtArama.Size = New System.Drawing.Size(598, 44)
        Me.txtArama.TabIndex = 10
        '
        'klavye
        '
        Me.klavye.BackColor = System.Drawing.Color.White
        Me.klavye.Dock = System.Windows.Forms.DockStyle.Fill
        Me.klavye.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.klavye.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.klavye.Image = Global.P_POS.My.Resources.Resources.keyboard
        Me.klavye.Location = New System.Drawing.Point(961, 1)
        Me.klavye.Margin = New System.Windows.Forms.Padding(1)
        Me.klavye.Name = "klavye"
        Me.klavye.Size = New System.Drawing.Size(58, 43)
        Me.klavye.TabIndex = 11
        Me.klavye.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.REZERVASYON_LISTESI, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.KAPAT, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.REZERVASYONU_SIL, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1020, 55)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'REZERVASYON_LISTESI
        '
        Me.REZERVASYON_LISTESI.BackColor = System.Drawing.Color.White
        Me.REZERVASYON_LISTESI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.REZERVASYON_LISTESI.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.REZERVASYON_LISTESI.ForeColor = System.Drawing.Color.Crimson
        Me.REZERVASYON_LISTESI.Location = New System.Drawing.Point(0, 0)
        Me.REZERVASYON_LISTESI.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.REZERVASYON_LISTESI.Name = "REZERVASYON_LISTESI"
        Me.REZERVASYON_LISTESI.Size = New System.Drawing.Size(860, 54)
        Me.REZERVASYON_LISTESI.TabIndex = 0
        Me.REZERVASYON_LISTESI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(960, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(60, 55)
        Me.KAPAT.TabIndex = 7
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'REZERVASYONU_SIL
        '
        Me.REZERVASYONU_SIL.BackColor = System.Drawing.Color.CornflowerBlue
        Me.REZERVASYONU_SIL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.REZERVASYONU_SIL.FlatAppearance.BorderSize = 0
        Me.REZERVASYONU_SIL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.REZERVASYONU_SIL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.REZERVASYONU_SIL.ForeColor = System.Drawing.Color.White
        Me.REZERVASYONU_SIL.Location = New System.Drawing.Point(860, 1)
        Me.REZERVASYONU_SIL.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.REZERVASYONU_SIL.Name = "REZERVASYONU_SIL"
        Me.REZERVASYONU_SIL.Size = New System.Drawing.Size(69, 54)
        Me.REZERVASYONU_SIL.TabIndex = 6
        Me.REZERVASYONU_SIL.UseVisualStyleBackColor = False
        '
        'GRD
        '
        Me.GRD.ContextMenuStrip = Me.SAG_MENU
        Me.GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD.Location = New System.Drawing.Point(3, 103)
        Me.GRD.MainView = Me.REZERVASYON_GW
        Me.GRD.Name = "GRD"
        Me.GRD.Size = New System.Drawing.Size(1014, 406)
        Me.GRD.TabIndex = 5
        Me.GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.REZERVASYON_GW})
        '
        'SAG_MENU
        '
        Me.SAG_MENU.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GORUNUM_KAYDET})
        Me.SAG_MENU.Name = "SAG_MENU"
        Me.SAG_MENU.Size = New System.Drawing.Size(276, 38)
        '
        'GORUNUM_KAYDET
        '
        Me.GORUNUM_KAYDET.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GORUNUM_KAYDET.Name = "GORUNUM_KAYDET"
        Me.GORUNUM_KAYDET.Size = New System.Drawing.Size(275, 34)
        Me.GORUNUM_KAYDET.Text = "GORUNUM_KAYDET"
        '
        'REZERVASYON_GW
        '
        Me.REZERVASYON_GW.Appearance.FixedLine.BackColor = System.Drawing.Color.Gainsboro
        Me.REZERVASYON_GW.Appearance.FixedLine.Options.UseBackColor = True
        Me.REZERVASYON_GW.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.REZERVASYON_GW.Appearance.HeaderPanel.Options.UseFont = True
        Me.REZERVASYON_GW.Appearance.HorzLine.BackColor = System.Drawing.Color.White
        Me.REZERVASYON_GW.Appearance.HorzLine.Options.UseBackColor = True
        Me.REZERVASYON_GW.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.REZERVASYON_GW.Appearance.Row.Options.UseFont = True
        Me.REZERVASYON_GW.Appearance.VertLine.BackColor = System.Drawing.Color.White
        Me.REZERVASYON_GW.Appearance.VertLine.Options.UseBackColor = True
        Me.REZERVASYON_GW.ColumnPanelRowHeight = 30
        Me.REZERVASYON_GW.FixedLineWidth = 1
        Me.REZERVASYON_GW.GridControl = Me.GRD
        Me.REZERVASYON_GW.Name = "REZERVASYON_GW"
        Me.REZERVASYON_GW.OptionsBehavior.Editable = False
        Me.REZERVASYON_GW.OptionsView.ColumnAutoWidth = False
        Me.REZERVASYON_GW.OptionsView.ShowGroupPanel = False
        '
        'RezervasyonListeFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1020, 512)
        Me.Controls.Add(Me.anapnl)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RezervasyonListeFrm"
        Me.Text = "rezervasyon_liste"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.anapnl.ResumeLayout(False)
        Me.ustpanel.ResumeLayout(False)
        CType(Me.tarih.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tarih.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArama.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAG_MENU.ResumeLayout(False)
        CType(Me.REZERVASYON_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents REZERVASYON_LISTESI As MyBaslik
    Friend WithEvents REZERVASYONU_SIL As System.Windows.Forms.Button
    Friend WithEvents KAPAT As System.Windows.Forms.Button
    Friend WithEvents SAG_MENU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GORUNUM_KAYDET As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRD As P_POS.DXSample.MyGridControl
    Friend WithEvents REZERVASYON_GW As P_POS.DXSample.MyGridView
    Friend WithEvents anapnl As P_POS.MyTableLayoutPanel
    Friend WithEvents ustpanel As P_POS.MyTableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As P_POS.MyTableLayoutPanel
    Friend WithEvents geri As Button
    Friend WithEvents tarih As DevExpress.XtraEditors.DateEdit
    Friend WithEvents ileri As Button
    Friend WithEvents txtArama As DevExpress.XtraEditors.TextEdit
    Friend WithEvents klavye As Button
End Class
