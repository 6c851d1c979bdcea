<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaketPersonelTahasilati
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
        Me.anaPAnel = New MyTableLayoutPanel()
        Me.paketciAdi = New DevExpress.XtraEditors.LabelControl()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.tahsilatTiplari = New P_POS.DXSample.MyGridControl()
        Me.gw = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TableLayoutPanel1 = New MyTableLayoutPanel()
        Me.alinanTutar = New System.Windows.Forms.Label()
        Me.toplamTutar = New System.Windows.Forms.Label()
        Me.dAlinanTutar = New System.Windows.Forms.Label()
        Me.dToplamTutar = New System.Windows.Forms.Label()
        Me.kalanTutar = New System.Windows.Forms.Label()
        Me.dKalanTutar = New System.Windows.Forms.Label()
        Me.onlineTahsilatTutar = New System.Windows.Forms.Label()
        Me.dOnlineTahsilatTutar = New System.Windows.Forms.Label()
        Me.tahsilatAl = New System.Windows.Forms.Button()
        Me.anaPAnel.SuspendLayout()
        CType(Me.tahsilatTiplari, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'anaPAnel
        '
        Me.anaPAnel.ColumnCount = 2
        Me.anaPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPAnel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        Me.anaPAnel.Controls.Add(Me.paketciAdi, 0, 0)
        Me.anaPAnel.Controls.Add(Me.KAPAT, 1, 0)
        Me.anaPAnel.Controls.Add(Me.tahsilatTiplari, 0, 1)
        Me.anaPAnel.Controls.Add(Me.TableLayoutPanel1, 0, 2)
        Me.anaPAnel.Controls.Add(Me.tahsilatAl, 1, 2)
        Me.anaPAnel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPAnel.Location = New System.Drawing.Point(0, 0)
        Me.anaPAnel.Name = "anaPAnel"
        Me.anaPAnel.RowCount = 3
        Me.anaPAnel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.anaPAnel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPAnel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 112.0!))
        Me.anaPAnel.Size = New System.Drawing.Size(800, 600)
        Me.anaPAnel.TabIndex = 0
        '
        'paketciAdi
        '
        Me.paketciAdi.AllowHtmlString = True
        Me.paketciAdi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.paketciAdi.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.paketciAdi.Appearance.ForeColor = System.Drawing.Color.Crimson
        Me.paketciAdi.Appearance.Options.UseBackColor = True
        Me.paketciAdi.Appearance.Options.UseFont = True
        Me.paketciAdi.Appearance.Options.UseForeColor = True
        Me.paketciAdi.Appearance.Options.UseTextOptions = True
        Me.paketciAdi.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.paketciAdi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paketciAdi.Location = New System.Drawing.Point(10, 0)
        Me.paketciAdi.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.paketciAdi.Name = "paketciAdi"
        Me.paketciAdi.Size = New System.Drawing.Size(709, 50)
        Me.paketciAdi.TabIndex = 2
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.White
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = My.Resources.Resources.kapat
        Me.KAPAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAPAT.Location = New System.Drawing.Point(720, 0)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(79, 49)
        Me.KAPAT.TabIndex = 20
        Me.KAPAT.TabStop = False
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'tahsilatTiplari
        '
        Me.tahsilatTiplari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tahsilatTiplari.Location = New System.Drawing.Point(3, 53)
        Me.tahsilatTiplari.MainView = Me.gw
        Me.tahsilatTiplari.Name = "tahsilatTiplari"
        Me.tahsilatTiplari.Size = New System.Drawing.Size(713, 432)
        Me.tahsilatTiplari.TabIndex = 21
        Me.tahsilatTiplari.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gw})
        '
        'gw
        '
        Me.gw.ColumnPanelRowHeight = 35
        Me.gw.GridControl = Me.tahsilatTiplari
        Me.gw.Name = "gw"
        Me.gw.OptionsView.ShowGroupPanel = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 73.07153!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.92847!))
        Me.TableLayoutPanel1.Controls.Add(Me.alinanTutar, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.toplamTutar, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dAlinanTutar, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dToplamTutar, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.kalanTutar, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.dKalanTutar, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.onlineTahsilatTutar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dOnlineTahsilatTutar, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 491)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.99813!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.00062!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(713, 106)
        Me.TableLayoutPanel1.TabIndex = 22
        '
        'alinanTutar
        '
        Me.alinanTutar.AutoSize = True
        Me.alinanTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.alinanTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.alinanTutar.Location = New System.Drawing.Point(3, 26)
        Me.alinanTutar.Name = "alinanTutar"
        Me.alinanTutar.Size = New System.Drawing.Size(515, 26)
        Me.alinanTutar.TabIndex = 0
        Me.alinanTutar.Text = "alinanTutar"
        Me.alinanTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'toplamTutar
        '
        Me.toplamTutar.AutoSize = True
        Me.toplamTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.toplamTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.toplamTutar.Location = New System.Drawing.Point(3, 52)
        Me.toplamTutar.Name = "toplamTutar"
        Me.toplamTutar.Size = New System.Drawing.Size(515, 26)
        Me.toplamTutar.TabIndex = 1
        Me.toplamTutar.Text = "toplamTutar"
        Me.toplamTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dAlinanTutar
        '
        Me.dAlinanTutar.AutoSize = True
        Me.dAlinanTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dAlinanTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dAlinanTutar.Location = New System.Drawing.Point(524, 26)
        Me.dAlinanTutar.Name = "dAlinanTutar"
        Me.dAlinanTutar.Size = New System.Drawing.Size(186, 26)
        Me.dAlinanTutar.TabIndex = 2
        Me.dAlinanTutar.Text = "0.00"
        Me.dAlinanTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dToplamTutar
        '
        Me.dToplamTutar.AutoSize = True
        Me.dToplamTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dToplamTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dToplamTutar.Location = New System.Drawing.Point(524, 52)
        Me.dToplamTutar.Name = "dToplamTutar"
        Me.dToplamTutar.Size = New System.Drawing.Size(186, 26)
        Me.dToplamTutar.TabIndex = 3
        Me.dToplamTutar.Text = "0.00"
        Me.dToplamTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'kalanTutar
        '
        Me.kalanTutar.AutoSize = True
        Me.kalanTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kalanTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.kalanTutar.Location = New System.Drawing.Point(3, 78)
        Me.kalanTutar.Name = "kalanTutar"
        Me.kalanTutar.Size = New System.Drawing.Size(515, 28)
        Me.kalanTutar.TabIndex = 4
        Me.kalanTutar.Text = "kalanTutar"
        Me.kalanTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dKalanTutar
        '
        Me.dKalanTutar.AutoSize = True
        Me.dKalanTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dKalanTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dKalanTutar.Location = New System.Drawing.Point(524, 78)
        Me.dKalanTutar.Name = "dKalanTutar"
        Me.dKalanTutar.Size = New System.Drawing.Size(186, 28)
        Me.dKalanTutar.TabIndex = 5
        Me.dKalanTutar.Text = "0.00"
        Me.dKalanTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'onlineTahsilatTutar
        '
        Me.onlineTahsilatTutar.AutoSize = True
        Me.onlineTahsilatTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.onlineTahsilatTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold)
        Me.onlineTahsilatTutar.Location = New System.Drawing.Point(3, 0)
        Me.onlineTahsilatTutar.Name = "onlineTahsilatTutar"
        Me.onlineTahsilatTutar.Size = New System.Drawing.Size(515, 26)
        Me.onlineTahsilatTutar.TabIndex = 6
        Me.onlineTahsilatTutar.Text = "onlineTahsilatTutar"
        Me.onlineTahsilatTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dOnlineTahsilatTutar
        '
        Me.dOnlineTahsilatTutar.AutoSize = True
        Me.dOnlineTahsilatTutar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dOnlineTahsilatTutar.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold)
        Me.dOnlineTahsilatTutar.Location = New System.Drawing.Point(524, 0)
        Me.dOnlineTahsilatTutar.Name = "dOnlineTahsilatTutar"
        Me.dOnlineTahsilatTutar.Size = New System.Drawing.Size(186, 26)
        Me.dOnlineTahsilatTutar.TabIndex = 7
        Me.dOnlineTahsilatTutar.Text = "0.00"
        Me.dOnlineTahsilatTutar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tahsilatAl
        '
        Me.tahsilatAl.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.tahsilatAl.Dock = System.Windows.Forms.DockStyle.Top
        Me.tahsilatAl.FlatAppearance.BorderSize = 0
        Me.tahsilatAl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.tahsilatAl.Image = My.Resources.Resources.ok
        Me.tahsilatAl.Location = New System.Drawing.Point(722, 491)
        Me.tahsilatAl.Name = "tahsilatAl"
        Me.tahsilatAl.Size = New System.Drawing.Size(75, 63)
        Me.tahsilatAl.TabIndex = 24
        Me.tahsilatAl.UseVisualStyleBackColor = False
        '
        'PaketPersonelTahasilati
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.anaPAnel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PaketPersonelTahasilati"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.anaPAnel.ResumeLayout(False)
        Me.anaPAnel.PerformLayout()
        CType(Me.tahsilatTiplari, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
