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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RezervasyonListeFrm))
        Me.anapnl = New P_POS.MyTableLayoutPanel()
        Me.ustpanel = New P_POS.MyTableLayoutPanel()
        Me.REZERVASYONU_SIL = New System.Windows.Forms.Button()
        Me.REZERVASYONU_AC = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.REZERVASYON_LISTESI = New System.Windows.Forms.Label()
        Me.GRD = New P_POS.DXSample.MyGridControl()
        Me.SAG_MENU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GORUNUM_KAYDET = New System.Windows.Forms.ToolStripMenuItem()
        Me.GW = New P_POS.DXSample.MyGridView()
        Me.anapnl.SuspendLayout()
        Me.ustpanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SAG_MENU.SuspendLayout()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.anapnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anapnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.anapnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anapnl.Size = New System.Drawing.Size(1020, 512)
        Me.anapnl.TabIndex = 0
        '
        'ustpanel
        '
        Me.ustpanel.ColumnCount = 2
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ustpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ustpanel.Controls.Add(Me.REZERVASYONU_SIL, 0, 0)
        Me.ustpanel.Controls.Add(Me.REZERVASYONU_AC, 0, 0)
        Me.ustpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ustpanel.Location = New System.Drawing.Point(0, 40)
        Me.ustpanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ustpanel.Name = "ustpanel"
        Me.ustpanel.RowCount = 1
        Me.ustpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ustpanel.Size = New System.Drawing.Size(1020, 50)
        Me.ustpanel.TabIndex = 3
        '
        'REZERVASYONU_SIL
        '
        Me.REZERVASYONU_SIL.BackColor = System.Drawing.Color.CornflowerBlue
        Me.REZERVASYONU_SIL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.REZERVASYONU_SIL.FlatAppearance.BorderSize = 0
        Me.REZERVASYONU_SIL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.REZERVASYONU_SIL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.REZERVASYONU_SIL.ForeColor = System.Drawing.Color.White
        Me.REZERVASYONU_SIL.Location = New System.Drawing.Point(510, 1)
        Me.REZERVASYONU_SIL.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.REZERVASYONU_SIL.Name = "REZERVASYONU_SIL"
        Me.REZERVASYONU_SIL.Size = New System.Drawing.Size(509, 49)
        Me.REZERVASYONU_SIL.TabIndex = 6
        Me.REZERVASYONU_SIL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.REZERVASYONU_SIL.UseVisualStyleBackColor = False
        '
        'REZERVASYONU_AC
        '
        Me.REZERVASYONU_AC.BackColor = System.Drawing.Color.CornflowerBlue
        Me.REZERVASYONU_AC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.REZERVASYONU_AC.FlatAppearance.BorderSize = 0
        Me.REZERVASYONU_AC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.REZERVASYONU_AC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.REZERVASYONU_AC.ForeColor = System.Drawing.Color.White
        Me.REZERVASYONU_AC.Location = New System.Drawing.Point(0, 1)
        Me.REZERVASYONU_AC.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.REZERVASYONU_AC.Name = "REZERVASYONU_AC"
        Me.REZERVASYONU_AC.Size = New System.Drawing.Size(509, 49)
        Me.REZERVASYONU_AC.TabIndex = 5
        Me.REZERVASYONU_AC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.REZERVASYONU_AC.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.KAPAT, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.REZERVASYON_LISTESI, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1020, 40)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.Crimson
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = My.Resources.Resources.frmKapat
        Me.KAPAT.Location = New System.Drawing.Point(940, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(80, 40)
        Me.KAPAT.TabIndex = 7
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'REZERVASYON_LISTESI
        '
        Me.REZERVASYON_LISTESI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.REZERVASYON_LISTESI.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.REZERVASYON_LISTESI.ForeColor = System.Drawing.Color.Black
        Me.REZERVASYON_LISTESI.Location = New System.Drawing.Point(0, 0)
        Me.REZERVASYON_LISTESI.Margin = New System.Windows.Forms.Padding(0)
        Me.REZERVASYON_LISTESI.Name = "REZERVASYON_LISTESI"
        Me.REZERVASYON_LISTESI.Size = New System.Drawing.Size(940, 40)
        Me.REZERVASYON_LISTESI.TabIndex = 5
        Me.REZERVASYON_LISTESI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GRD
        '
        Me.GRD.ContextMenuStrip = Me.SAG_MENU
        Me.GRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD.Location = New System.Drawing.Point(3, 93)
        Me.GRD.MainView = Me.GW
        Me.GRD.Name = "GRD"
        Me.GRD.Size = New System.Drawing.Size(1014, 416)
        Me.GRD.TabIndex = 5
        Me.GRD.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GW})
        '
        'SAG_MENU
        '
        Me.SAG_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GORUNUM_KAYDET})
        Me.SAG_MENU.Name = "SAG_MENU"
        Me.SAG_MENU.Size = New System.Drawing.Size(274, 38)
        '
        'GORUNUM_KAYDET
        '
        Me.GORUNUM_KAYDET.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GORUNUM_KAYDET.Name = "GORUNUM_KAYDET"
        Me.GORUNUM_KAYDET.Size = New System.Drawing.Size(273, 34)
        Me.GORUNUM_KAYDET.Text = "GORUNUM_KAYDET"
        '
        'GW
        '
        Me.GW.ColumnPanelRowHeight = 30
        Me.GW.GridControl = Me.GRD
        Me.GW.Name = "GW"
        Me.GW.OptionsBehavior.Editable = False
        Me.GW.RowHeight = 30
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
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.GRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SAG_MENU.ResumeLayout(False)
        CType(Me.GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents REZERVASYONU_AC As System.Windows.Forms.Button
    Friend WithEvents GW As P_POS.DXSample.MyGridView
End Class
